' Copies the caller's run parameters into My.Settings, which the rest of the generator reads as
' shared state. It then runs the matching data-source strategy through a Context and returns
' FileGenerationStatusFlag as it stands after the run.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class EDImain

    Public Function EdiMainClassFunctionCall(ByVal ediStandard As String, ByVal Source As String, ByVal dbType As String, ByVal sourcePath As String, ByVal xmlFiles As ArrayList, ByVal DbServerName As String, ByVal DbName As String, ByVal DbUserName As String, ByVal DbPassword As String, ByVal outputFilePath As String, ByVal ediFileType As String) As Boolean
        Dim oUtility As New DataUtility()
        ' The flag is reset first, so the result is False unless something during this run sets it
        ' to True.
        My.Settings.FileGenerationStatusFlag = False
        My.Settings.gvFilePathRoot = outputFilePath
        My.Settings.dbType = dbType
        My.Settings.EDIStandardFlag = ediStandard
        My.Settings.selectedSource = Source
        My.Settings.ediFileType = ediFileType
        ' Only Std837X098 runs a strategy. Std834X098 and an empty standard are only logged, and
        ' any other string falls through, so all of them return False.
        Select Case ediStandard
            Case "Std837X098"
                ' A Source other than these two runs nothing.
                Select Case Source
                    Case "DataBase"
                        ' Here sourcePath is the Access file, but in the XMLFile branch it is the
                        ' XML folder. ConnectionManager builds its connection strings from these
                        ' settings.
                        My.Settings.AccessDbSourcePath = sourcePath
                        My.Settings.DbServerName = DbServerName
                        My.Settings.DbName = DbName
                        My.Settings.DbUserName = DbUserName
                        My.Settings.DbPassword = DbPassword
                        Dim dbStrategy = New Context(New StrategyForDBDataSource) : dbStrategy.Execute()
                    Case "XMLFile"
                        My.Settings.xmlSourcePath = sourcePath
                        My.Settings.xmlFileList = xmlFiles
                        Dim xmlStrategy = New Context(New StrategyForXmlDataSource) : xmlStrategy.Execute()
                End Select
            Case "Std834X098"
                oUtility.Logging(" EdiMainClassFunctionCall -> Selected standard is not supported")
            Case ""
                oUtility.Logging(" EdiMainClassFunctionCall -> Select a standard first")
        End Select
        Return My.Settings.FileGenerationStatusFlag
    End Function

End Class
