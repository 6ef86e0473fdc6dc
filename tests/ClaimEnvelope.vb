''' <summary>
''' What every claim file must hold: a 106-character ISA whose ISA13 equals IEA02, ST02 equal to
''' SE02, and SE01 equal to the number of segments from ST to SE.
''' </summary>
Public Class ClaimEnvelope
    Public Shared Sub AssertWellFormed(ByVal segments() As String)
        Dim isa = segments(0).Split("*"c)
        Assert.Equal("ISA", isa(0))
        Assert.Equal(106, (segments(0) & "~").Length)
        Dim iea = segments(segments.Length - 1).Split("*"c)
        Assert.Equal({"IEA", "1", isa(13)}, iea)
        Dim st = Array.FindIndex(segments, Function(s) s.StartsWith("ST*"))
        Dim se = Array.FindIndex(segments, Function(s) s.StartsWith("SE*"))
        Assert.Equal(segments(st).Split("*"c)(2), segments(se).Split("*"c)(2))
        Assert.Equal(CStr(se - st + 1), segments(se).Split("*"c)(1))
    End Sub
End Class
