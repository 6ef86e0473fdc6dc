' Builds database connections from application settings and loads the edisubmit table into the
' shared settings table tblEDI. FetchDbData picks the provider from the dbType setting, gets an
' unopened connection from GetSqlDBConnection or GetAccessDBConnection, then opens it, fills the
' table and closes it. Errors are logged through DataUtility and returned as Nothing or False
' instead of being thrown.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb


Class ConnectionManager

    ''' <summary>
    ''' Each method replaces this with a new DataUtility, and it is used here only to log
    ''' exceptions.
    ''' </summary>
    Public Utility As DataUtility

    Public Function GetAccessDBConnection() As OleDbConnection

        Utility = New DataUtility
        Dim oAccessConnection As OleDbConnection = Nothing
        Try
            ' The connection is built from the configured file path and returned unopened, so the
            ' caller must open and close it.
            Dim connectString As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.AccessDbSourcePath
            oAccessConnection = New OleDbConnection(connectString)
            Return oAccessConnection
        Catch ex As Exception
            Utility.Logging("Exception: ConnectionManager -> GetAccessDBConnection:" + ex.Message)
            oAccessConnection = Nothing
            Return oAccessConnection
        End Try
    End Function

    Public Function GetSqlDBConnection() As SqlConnection
        Utility = New DataUtility
        Dim oSqlConnection As SqlConnection = Nothing
        Try
            Dim connectString As String
            ' The comparison ignores case. A user name and password of "express" in any casing
            ' select the local SQLEXPRESS instance with integrated security, and any other pair
            ' becomes a login string for the configured server.
            If My.Settings.DbUserName.ToUpper = "EXPRESS" And My.Settings.DbPassword.ToUpper = "EXPRESS" Then
                connectString = "data source=(local)\SQLEXPRESS;  initial catalog=" & My.Settings.DbName & ";integrated security=SSPI;"
            Else
                connectString = "Server=" & My.Settings.DbServerName & ";Database=" & My.Settings.DbName & ";Uid=" & My.Settings.DbUserName & ";Pwd=" & My.Settings.DbPassword & ";"
            End If
            oSqlConnection = New SqlConnection(connectString)
        Catch ex As Exception
            Utility.Logging("Exception: ConnectionManager -> GetSqlDBConnection:" + ex.Message)
            oSqlConnection = Nothing
        End Try

        Return oSqlConnection
    End Function

    Public Function FetchDbData() As Boolean
        Utility = New DataUtility
        Dim fetchSql As String = "SELECT * FROM edisubmit ORDER BY ren_doc_pnum, parent_type, facility_Name"
        ' Replacing the table before each fetch means rows from an earlier call never remain.
        My.Settings.tblEDI = Nothing
        My.Settings.tblEDI = New DataTable
        ' The match ignores case, so "sql" or "Access" also work. Any other value returns False
        ' and leaves tblEDI empty.
        Select Case My.Settings.dbType.ToString.ToUpper
            Case "SQL"
                Dim oConnection As New SqlConnection
                Dim da As New SqlDataAdapter()
                Try
                    oConnection = GetSqlDBConnection()
                    oConnection.Open()
                    da = New SqlDataAdapter(fetchSql, oConnection)
                    da.Fill(My.Settings.tblEDI)
                    oConnection.Close()
                    Return True
                Catch ex As Exception
                    Utility.Logging("Exception: ConnectionManager -> FetchDbData):" + ex.Message)
                    ' If GetSqlDBConnection returned Nothing, Open throws and control lands here,
                    ' where the null check skips Close.
                    If oConnection IsNot Nothing Then oConnection.Close()
                    Return False
                End Try
            Case "ACCESS"
                Dim oConnection As New OleDbConnection
                Dim da As New OleDbDataAdapter()
                Try
                    oConnection = GetAccessDBConnection()
                    oConnection.Open()
                    da = New OleDbDataAdapter(fetchSql, oConnection)
                    da.Fill(My.Settings.tblEDI)
                    oConnection.Close()
                    Return True
                Catch ex As Exception
                    Utility.Logging("Exception: ConnectionManager -> FetchDbData):" + ex.Message)
                    If oConnection IsNot Nothing Then oConnection.Close()
                    Return False
                End Try
            Case Else
                Return False
        End Select
    End Function

End Class
