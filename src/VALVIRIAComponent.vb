' Keeps application settings in an EditConfiguration and copies most of them into My.Settings, and
' passes logging, log-folder creation and XML file listing to a DataUtility. LoadConfigurations
' must run first, because config stays Nothing until then. Every public member wraps its work in
' Try and sends failures to Logging, so callers get False, an empty string or Nothing instead of
' an exception.
Imports EDICL.EDICLBusinessObjects
Imports EDICL.ConnectionMng
Imports EDICL.DataQueryExecuter
Imports EDICL.DirectoryDetails
Imports EDICL.DbObjects
Imports EDICL.SqlStringBuilder
Imports EDICL.MappedBusinessObjects
Imports EDICL.ConfigurationEditor
Imports System.IO


Public Class VALVIRIAComponent
    ''' <summary>
    ''' One DataUtility instance does all logging, log-folder creation and XML file listing for this
    ''' component.
    ''' </summary>
    Dim utility As DataUtility = New DataUtility
    Dim connMng As New ConnectionManager
    ''' <summary>
    ''' Nothing until LoadConfigurations runs. A setter called earlier throws inside its Try and the
    ''' failure is logged, and My.Settings is left unchanged because the config write comes first.
    ''' </summary>
    Dim config As EditConfiguration
    Sub New()
    End Sub
    Public Sub setOutputPath(ByVal path As String)
        Try
            ' VB treats Nothing as an empty string here, and Trim(Nothing) returns "". So Nothing,
            ' empty and whitespace-only paths all reach the logging branch, and the And cannot
            ' throw.
            If (path <> Nothing) And (Trim(path) <> "") Then
                ' Adds a trailing backslash so file names can be appended directly, e.g. "C:\Out"
                ' becomes "C:\Out\".
                If Not (path.ToString.EndsWith("\")) Then
                    path = path + "\"
                End If
                Me.config.SetValue("gvFileOutputPath", path)
                ' The same path is stored under a different settings name, gvFilePathRoot.
                My.Settings.gvFilePathRoot = path
            Else
                Logging("VALVIRIAComponent -> setOutputPath: OutputPath is not specified")
            End If
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setOutputPath: " & ex.Message)
        End Try
    End Sub
    Public Sub setAccessDbSourcePath(ByVal path As String)
        Try
            If (path <> Nothing) And (Trim(path) <> "") Then
                ' Unlike the output path, no trailing backslash is added here.
                Me.config.SetValue("AccessDbSourcePath", path)
                My.Settings.AccessDbSourcePath = path
            Else
                Logging("VALVIRIAComponent -> setAccessDbSourcePath: AccessSourcePath is not specified")
            End If
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setAccessDbSourcePath: " & ex.Message)
        End Try
    End Sub

    Public Sub setXmlSourcePath(ByVal path As String)
        Try
            If (path <> Nothing) And (Trim(path) <> "") Then
                Me.config.SetValue("xmlSourcePath", path)
                My.Settings.xmlSourcePath = path
            Else
                Logging("VALVIRIAComponent -> setXmlSourcePath: xmlSourcePath is not specified")
            End If
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setXmlSourcePath: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the four values is checked on its own. A blank one is logged and skipped while the
    ''' others are still stored, so a partial update can happen.
    ''' </summary>
    Public Sub setSqlSourceInfo(ByVal serverName As String, ByVal dbName As String, ByVal userName As String, ByVal userPassword As String)
        Try
            If (serverName <> Nothing) And (Trim(serverName) <> "") Then
                setDbServerName(serverName)
            Else
                Logging("VALVIRIAComponent -> setSqlSourceInfo: server-name is not specified")
            End If
            If (dbName <> Nothing) And (Trim(dbName) <> "") Then
                setDbName(dbName)
            Else
                Logging("VALVIRIAComponent -> setSqlSourceInfo: database-name is not specified")
            End If
            If (userName <> Nothing) And (Trim(userName) <> "") Then
                setDbUserName(userName)
            Else
                Logging("VALVIRIAComponent -> setSqlSourceInfo: user-name is not specified")
            End If
            If (userPassword <> Nothing) And (Trim(userPassword) <> "") Then
                setDbPassword(userPassword)
            Else
                Logging("VALVIRIAComponent -> setSqlSourceInfo: dbuser-password is not specified")
            End If
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setSqlSourceInfo: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike setSqlSourceInfo, this and the other single-value setters do not check for blanks, so
    ''' empty or Nothing values are stored as given.
    ''' </summary>
    Public Sub setDbServerName(ByVal serverName As String)
        Try
            Me.config.SetValue("DbServerName", serverName)
            My.Settings.DbServerName = serverName
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setDbServerName: " & ex.Message)
        End Try
    End Sub

    Public Sub setDbName(ByVal dbName As String)
        Try
            Me.config.SetValue("DbName", dbName)
            My.Settings.DbName = dbName
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setDbName: " & ex.Message)
        End Try
    End Sub
    Public Sub setDbUserName(ByVal userName As String)
        Try
            Me.config.SetValue("DbUserName", userName)
            My.Settings.DbUserName = userName
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setDbUserName: " & ex.Message)
        End Try
    End Sub
    Public Sub setDbPassword(ByVal pswd As String)
        Try
            Me.config.SetValue("DbPassword", pswd)
            My.Settings.DbPassword = pswd
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setDbPassword: " & ex.Message)
        End Try
    End Sub

    Public Sub setSourceType(ByVal srcType As String)
        Try
            ' The value is stored without checking that it names a known source.
            Me.config.SetValue("selectedSource", srcType)
            My.Settings.selectedSource = srcType
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setSourceType: " & ex.Message)
        End Try
    End Sub
    Public Sub setEDIStandard(ByVal stndrd As String)
        Try
            ' The config key "EDIStandard" maps to the settings name EDIStandardFlag, so the two
            ' stores use different names for this value.
            Me.config.SetValue("EDIStandard", stndrd)
            My.Settings.EDIStandardFlag = stndrd
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setEDIStandard: " & ex.Message)
        End Try
    End Sub
    Public Sub setDatabaseType(ByVal dbType As String)
        Try
            ' Here too the key names differ: "databaseType" in config and dbType in My.Settings.
            Me.config.SetValue("databaseType", dbType)
            My.Settings.dbType = dbType
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> setDatabaseType: " & ex.Message)
        End Try
    End Sub
    Public Function CreateLogDirectoryAndFile(ByVal path As String) As Boolean
        Try
            ' The folder is built by appending "\Log", e.g. "C:\App" gives "C:\App\Log". A path
            ' that already ends in a backslash gives a doubled separator.
            CreateLogDirectoryAndFile = utility.CreateLogDirectoryAndFile(path + "\Log")
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> CreateLogDirectoryAndFile: " & ex.Message)
            CreateLogDirectoryAndFile = False
        End Try

    End Function

    Public Sub Logging(ByVal errorDescription As String)
        Try
            ' If logging fails, it is tried once more through the same utility. If that call also
            ' throws, the exception leaves this method, and it can escape the Catch blocks of the
            ' callers.
            utility.Logging(errorDescription)

        Catch ex As Exception
            utility.Logging("Exception: VALVIRIAComponent -> LogError: " & ex.Message)
        End Try
    End Sub

    Public Function getXmlFileList(ByVal path As String) As ArrayList
        Try
            getXmlFileList = utility.getXmlFileList(path)
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> getXmlFileList: " & ex.Message)
            ' Nothing on failure, so callers must check the result before using it.
            getXmlFileList = Nothing
        End Try
    End Function


    '----------------------------------------------------------------VALVIRIA CONFIGURATION RELATED FUNCTION ------------------------------------------------------------


    Function GetValue(ByVal tag As String) As String
        Try
            GetValue = config.GetValue(tag)
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> GetValue: " & ex.Message)
            ' A failed read returns "", which looks the same as a value that is stored but empty.
            GetValue = ""
        End Try
    End Function
    Function SetValue(ByVal tag As String, ByVal val As String) As Boolean
        Try
            ' Writes only to config. Unlike the named setters, this does not update My.Settings.
            SetValue = config.SetValue(tag, val)
        Catch ex As Exception
            Logging("Exception: VALVIRIAComponent -> SetValue: " & ex.Message)
            SetValue = False
        End Try
    End Function
    Public Sub LoadConfigurations(ByVal path As String)
        Try
            ' Replaces any earlier configuration. The defaults below are written only to config,
            ' not to My.Settings.
            config = New EditConfiguration(path)
            ' Defaults are filled in only when the stored value is blank and are based on the
            ' working directory at call time, e.g. "C:\App" gives "C:\App\Submits\".
            If (Trim(config.GetValue("gvFileOutputPath")) = "") Then
                config.SetValue("gvFileOutputPath", Directory.GetCurrentDirectory + "\Submits\")
            End If
            If (Trim(config.GetValue("AccessDbSourcePath")) = "") Then
                ' This default names a database file, while the XML default below names a folder
                ' with no trailing backslash.
                config.SetValue("AccessDbSourcePath", Directory.GetCurrentDirectory + "\AccessSource\MyDatabase.mdb")
            End If
            If (Trim(config.GetValue("xmlSourcePath")) = "") Then
                config.SetValue("xmlSourcePath", Directory.GetCurrentDirectory + "\XmlSource")
            End If
        Catch ex As Exception
            Logging("Exception: Exception: VALVIRIAComponent -> LoadConfigurations: " & ex.Message)
        End Try
    End Sub
End Class
