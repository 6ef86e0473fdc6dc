' Stand-in for the Windows Script runtime's Scripting.FileSystemObject, which Mono has no COM to
' give. CreateObject("Scripting.FileSystemObject") finds this class by its ProgId. Only the two
' members that DataUtility.edi_segment calls are here.
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Friend Class FileSystemObject
    ''' <summary>
    ''' Creates the file, or fails when it exists and overwrite is False.
    ''' </summary>
    Public Function CreateTextFile(ByVal path As String, ByVal overwrite As Boolean) As TextStream
        Return New TextStream(New IO.FileStream(path, If(overwrite, IO.FileMode.Create, IO.FileMode.CreateNew), IO.FileAccess.Write))
    End Function

    ''' <summary>
    ''' Opens the file for appending (mode 8) or for writing (mode 2). A missing file is created
    ''' only when create is True.
    ''' </summary>
    Public Function OpenTextFile(ByVal path As String, ByVal iomode As Integer, ByVal create As Boolean) As TextStream
        If Not create And Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("File not found", path)
        Return New TextStream(New IO.FileStream(path, If(iomode = 8, IO.FileMode.Append, IO.FileMode.Create), IO.FileAccess.Write))
    End Function
End Class
