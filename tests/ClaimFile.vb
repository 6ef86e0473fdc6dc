''' <summary>
''' What a claim file must hold.
''' </summary>
Public Class ClaimFile
    ''' <summary>
    ''' A 106-character ISA whose ISA13 equals IEA02, ST02 equal to SE02, and SE01 equal to the
    ''' number of segments from ST to SE.
    ''' </summary>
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

    ''' <summary>
    ''' The sample's claims, well formed: one billing provider with its two patients, in account
    ''' order, LX restarting for each claim.
    ''' </summary>
    Public Shared Sub AssertSampleClaims(ByVal segments() As String)
        AssertWellFormed(segments)
        Assert.Equal({"HL*1**20*1", "HL*2*1*22*0", "HL*3*1*22*0"}, segments.Where(Function(s) s.StartsWith("HL*")))
        Assert.Equal({"CLM*CL1001", "CLM*CL1002"}, segments.Where(Function(s) s.StartsWith("CLM*")).Select(Function(s) s.Substring(0, 10)))
        Assert.Equal({"LX*1", "LX*2", "LX*1"}, segments.Where(Function(s) s.StartsWith("LX*")))
    End Sub
End Class
