Imports System.IO
Imports System.Text

' Stand-in for SQL Server: writes the TDS tokens of a reply, little-endian as TDS has them.
Friend Class TdsWriter
    Private ReadOnly buffer As New MemoryStream()
    Private ReadOnly writer As New BinaryWriter(buffer)

    Public Function ToArray() As Byte()
        writer.Flush()
        Return buffer.ToArray()
    End Function

    ''' <summary>B_VARCHAR: a length in characters in one byte, then UTF-16.</summary>
    Private Sub ShortText(ByVal text As String)
        writer.Write(CByte(text.Length))
        writer.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    Public Sub EnvChangeDatabase(ByVal name As String)
        writer.Write(CByte(&HE3))
        writer.Write(CUShort(1 + 1 + 2 * name.Length + 1 + 2 * "master".Length))
        writer.Write(CByte(1))
        ShortText(name)
        ShortText("master")
    End Sub

    Public Sub LoginAck()
        ' Unlike SQL Server, which reports its own name and version in LOGINACK, this stub always
        ' sends this name and the fixed bytes below.
        Const program As String = "SqlServerStandIn"
        writer.Write(CByte(&HAD))
        writer.Write(CUShort(1 + 4 + 1 + 2 * program.Length + 4))
        writer.Write(CByte(1))
        writer.Write(New Byte() {&H74, 0, 0, 4})
        ShortText(program)
        writer.Write(New Byte() {12, 0, 7, &HD0})
    End Sub

    Public Sub ErrorToken(ByVal number As Integer, ByVal severity As Byte, ByVal message As String)
        Const server As String = "SqlServerStandIn"
        writer.Write(CByte(&HAA))
        writer.Write(CUShort(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 4))
        writer.Write(number)
        ' The state here is always 1, the procedure name empty and the line number 1, where SQL
        ' Server sends the raised error's own values.
        writer.Write(CByte(1))
        writer.Write(severity)
        writer.Write(CUShort(message.Length))
        writer.Write(Encoding.Unicode.GetBytes(message))
        ShortText(server)
        ShortText("")
        writer.Write(1)
    End Sub

    Public Sub Done(ByVal status As UShort, ByVal command As UShort, ByVal rows As Long)
        writer.Write(CByte(&HFD))
        writer.Write(status)
        writer.Write(command)
        writer.Write(rows)
    End Sub

    ''' <summary>Every column is a nullable NVARCHAR(4000) with the Latin1_General collation.</summary>
    Public Sub ColumnMetadata(ByVal names As IEnumerable(Of String))
        writer.Write(CByte(&H81))
        writer.Write(CUShort(names.Count()))
        For Each name In names
            writer.Write(0UI)
            writer.Write(CUShort(1))
            writer.Write(CByte(&HE7))
            writer.Write(CUShort(8000))
            writer.Write(New Byte() {&H9, &H4, &HD0, 0, &H34})
            ShortText(name)
        Next
    End Sub

    ''' <summary>One ROW: each value's length in bytes, FFFF for NULL, then UTF-16.</summary>
    Public Sub Row(ByVal values As IEnumerable(Of String))
        writer.Write(CByte(&HD1))
        For Each value In values
            If value Is Nothing Then
                writer.Write(UShort.MaxValue)
            Else
                Dim bytes = Encoding.Unicode.GetBytes(value)
                writer.Write(CUShort(bytes.Length))
                writer.Write(bytes)
            End If
        Next
    End Sub
End Class
