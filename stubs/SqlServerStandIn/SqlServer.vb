Imports System.Net
Imports System.Net.Sockets

' Stand-in for SQL Server: listens on 127.0.0.1 and gives each client a TdsSession of its own.
' It knows one database, one user and one password, those it was started with.
Public Class SqlServer
    Friend ReadOnly DatabaseFile As String
    Friend ReadOnly DatabaseName As String
    Friend ReadOnly UserName As String
    Friend ReadOnly Password As String
    Private listener As TcpListener

    Public Sub New(ByVal databaseFile As String, ByVal databaseName As String, ByVal userName As String, ByVal password As String)
        Me.DatabaseFile = databaseFile
        Me.DatabaseName = databaseName
        Me.UserName = userName
        Me.Password = password
    End Sub

    ''' <summary>The port listened on; Start with port 0 takes any free one.</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start(ByVal port As Integer)
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim accepting As New Threading.Thread(AddressOf Accept) With {.IsBackground = True}
        accepting.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
    End Sub

    Private Sub Accept()
        Try
            Do
                Dim session As New TdsSession(listener.AcceptTcpClient(), Me)
                Dim answering As New Threading.Thread(AddressOf session.Run) With {.IsBackground = True}
                answering.Start()
            Loop
        Catch ex As SocketException
            ' Stop closes the listener, which ends the wait for the next client.
        Catch ex As ObjectDisposedException
        End Try
    End Sub
End Class
