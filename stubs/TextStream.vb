' Stand-in for the Windows Script runtime's TextStream that FileSystemObject hands out: ASCII
' text, each line ended with CR LF.
Friend Class TextStream
    Private writer As IO.StreamWriter

    Public Sub New(ByVal stream As IO.Stream)
        writer = New IO.StreamWriter(stream, Text.Encoding.ASCII)
        writer.NewLine = vbCrLf
    End Sub

    Public Sub WriteLine(ByVal text As String)
        writer.WriteLine(text)
    End Sub

    Public Sub Close()
        writer.Close()
    End Sub
End Class
