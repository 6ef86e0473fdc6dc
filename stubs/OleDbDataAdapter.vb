' Stand-in for the Jet OLE DB provider's data adapter: runs the SQL, as given, on the SQLite file
' of an open stand-in OleDbConnection.
Friend Class OleDbDataAdapter
    Private adapter As Mono.Data.Sqlite.SqliteDataAdapter

    Public Sub New()
    End Sub

    Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
        adapter = New Mono.Data.Sqlite.SqliteDataAdapter(sql, connection.Connection)
    End Sub

    Public Function Fill(ByVal table As DataTable) As Integer
        Return adapter.Fill(table)
    End Function
End Class
