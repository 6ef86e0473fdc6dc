' Stand-in for the Jet OLE DB provider's connection, which Mono does not have. An "Access
' database" here is a SQLite file: the connection opens the file that Data Source names through
' Mono.Data.Sqlite. Being in the root namespace, this class is found before System.Data.OleDb's.
Friend Class OleDbConnection
    Friend Connection As Mono.Data.Sqlite.SqliteConnection
    Private connectString As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal connectString As String)
        Me.connectString = connectString
    End Sub

    ''' <summary>
    ''' Fails, as Jet does, when the file does not exist; SQLite would make an empty one instead.
    ''' </summary>
    Public Sub Open()
        Dim builder As New Data.Common.DbConnectionStringBuilder()
        builder.ConnectionString = connectString
        ' Jet takes Windows paths, so a backslash is read as the folder separator.
        Dim path As String = CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
        If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Could not find file '" & path & "'.", path)
        Connection = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & path)
        Connection.Open()
    End Sub

    Public Sub Close()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub
End Class
