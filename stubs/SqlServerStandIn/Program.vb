' Stand-in for SQL Server: a small TDS 7.4 server on 127.0.0.1 that runs the SQL it receives on a
' SQLite file, so that EDICL's dbType "SQL" can be run where no SQL Server can be had.
'
'   SqlServerStandIn.exe <port, 0 for any free one> <SQLite file> <database> <user> <password>
Module Program
    Sub Main(ByVal args() As String)
        Dim server As New SqlServer(args(1), args(2), args(3), args(4))
        server.Start(CInt(args(0)))
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & server.Port & " (stop it with Ctrl+C)")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
