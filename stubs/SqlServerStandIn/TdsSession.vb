Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Mono.Data.Sqlite

' Stand-in for SQL Server: one client's conversation in as much of TDS 7.4 as SqlClient needs.
' PRELOGIN is answered with encryption not supported, so LOGIN7 arrives in clear; a login to the
' server's database with its user and password is acknowledged, any other one refused with error
' 18456. Each SQL batch then runs, as given, on the SQLite file, and its rows come back as
' NVARCHAR columns, NULL kept as NULL.
Friend Class TdsSession
    Private Const PreLogin As Byte = &H12, Login7 As Byte = &H10, SqlBatch As Byte = &H1, Reply As Byte = &H4
    Private Const PacketSize As Integer = 4096
    Private ReadOnly client As TcpClient
    Private ReadOnly server As SqlServer
    Private ReadOnly stream As NetworkStream
    Private database As SqliteConnection
    Private packetId As Byte

    Public Sub New(ByVal client As TcpClient, ByVal server As SqlServer)
        Me.client = client
        Me.server = server
        stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Dim type As Byte, message As Byte()
            Do
                message = ReadMessage(type)
                If message Is Nothing Then Exit Do
                If type = PreLogin Then
                    Send(PreLoginReply())
                ElseIf type = Login7 Then
                    If Not LogIn(message) Then Exit Do
                ElseIf type = SqlBatch And database IsNot Nothing Then
                    Send(RunBatch(message))
                End If
            Loop
        Catch ex As IOException
            ' The client went away.
        Finally
            If database IsNot Nothing Then database.Close()
            client.Close()
        End Try
    End Sub

    ''' <summary>Reads the packets of one message up to the one marked end of message.</summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadFully(header) Then Return Nothing
            type = header(0)
            Dim data((header(2) * 256 + header(3)) - 9) As Byte
            If Not ReadFully(data) Then Return Nothing
            body.Write(data, 0, data.Length)
        Loop Until (header(1) And 1) = 1
        Return body.ToArray()
    End Function

    Private Function ReadFully(ByVal buffer As Byte()) As Boolean
        Dim done As Integer = 0
        While done < buffer.Length
            Dim count = stream.Read(buffer, done, buffer.Length - done)
            If count = 0 Then Return False
            done += count
        End While
        Return True
    End Function

    ''' <summary>Sends a reply in packets of at most PacketSize bytes, the last marked end of message.</summary>
    Private Sub Send(ByVal payload As Byte())
        Dim sent As Integer = 0
        Do
            Dim size = Math.Min(PacketSize - 8, payload.Length - sent)
            Dim last = sent + size = payload.Length
            Dim length = size + 8
            packetId = CByte((packetId + 1) Mod 256)
            stream.Write({Reply, CByte(If(last, 1, 0)), CByte(length \ 256), CByte(length Mod 256), 0, 0, packetId, 0}, 0, 8)
            stream.Write(payload, sent, size)
            sent += size
        Loop Until sent = payload.Length
    End Sub

    Private Shared Function PreLoginReply() As Byte()
        ' Options VERSION, ENCRYPTION (2: not supported), INSTOPT and MARS, each a token, a
        ' big-endian offset and length, then their data after the terminator.
        Return {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                12, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    ''' <summary>A LOGIN7 string: its offset and length in characters stand at the given place.</summary>
    Private Shared Function LoginField(ByVal message As Byte(), ByVal at As Integer) As Byte()
        Dim offset = BitConverter.ToUInt16(message, at), length = BitConverter.ToUInt16(message, at + 2) * 2
        Dim field(length - 1) As Byte
        Array.Copy(message, offset, field, 0, length)
        Return field
    End Function

    Private Function LogIn(ByVal message As Byte()) As Boolean
        Dim user = Encoding.Unicode.GetString(LoginField(message, 40))
        Dim password = LoginField(message, 44)
        For i = 0 To password.Length - 1
            ' The client XORs each byte with A5 after swapping its nibbles; this undoes both.
            Dim b = password(i) Xor &HA5
            password(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim catalog = Encoding.Unicode.GetString(LoginField(message, 68))

        Dim reply As New TdsWriter()
        If String.Equals(user, server.UserName, StringComparison.OrdinalIgnoreCase) And
           Encoding.Unicode.GetString(password) = server.Password And
           String.Equals(catalog, server.DatabaseName, StringComparison.OrdinalIgnoreCase) Then
            database = New SqliteConnection("Data Source=" & server.DatabaseFile)
            database.Open()
            reply.EnvChangeDatabase(server.DatabaseName)
            reply.LoginAck()
            reply.Done(0, 0, 0)
            Send(reply.ToArray())
            Return True
        End If
        reply.ErrorToken(18456, 14, "Login failed for user '" & user & "'.")
        reply.Done(2, 0, 0)
        Send(reply.ToArray())
        Return False
    End Function

    Private Function RunBatch(ByVal message As Byte()) As Byte()
        ' ALL_HEADERS comes first; its first four bytes are its own length.
        Dim headers = BitConverter.ToInt32(message, 0)
        Dim sql = Encoding.Unicode.GetString(message, headers, message.Length - headers)
        Dim reply As New TdsWriter()
        Try
            Using command As New SqliteCommand(sql, database), reader = command.ExecuteReader()
                If reader.FieldCount = 0 Then
                    reply.Done(&H10, 0, reader.RecordsAffected)
                    Return reply.ToArray()
                End If
                reply.ColumnMetadata(Enumerable.Range(0, reader.FieldCount).Select(AddressOf reader.GetName))
                Dim rows As Long = 0
                While reader.Read()
                    reply.Row(Enumerable.Range(0, reader.FieldCount).Select(Function(i) AsText(reader.GetValue(i))))
                    rows += 1
                End While
                reply.Done(&H10, &HC1, rows)
            End Using
        Catch ex As Exception
            reply = New TdsWriter()
            reply.ErrorToken(50000, 16, ex.Message)
            reply.Done(2, 0, 0)
        End Try
        Return reply.ToArray()
    End Function

    ''' <summary>A value as NVARCHAR text: Nothing for NULL, dates and numbers culture-free.</summary>
    Private Shared Function AsText(ByVal value As Object) As String
        If IsDBNull(value) Then Return Nothing
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function
End Class
