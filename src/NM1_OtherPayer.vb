''' <summary>
''' Builds the other payer name segment: a non-person entity (2) identified by a payer ID (PI).
''' </summary>
Friend Class NM1_OtherPayer
    Dim OTH_L2330B_NM1 As Object
    Dim L2330B_NM103 As Object
    Dim L2330B_NM109 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' Entity code PR marks a payer; five separators after NM103 leave NM104 to NM107 empty
            ' before the PI qualifier, e.g. NM1*PR*2*PAYER*****PI*12345~ with * and ~ as
            ' separators.
            OTH_L2330B_NM1 = "NM1" & M_Seperator & "PR" & M_Seperator & "2" & M_Seperator & L2330B_NM103 & _
             M_Seperator & M_Seperator & M_Seperator & M_Seperator & M_Seperator & "PI" & M_Seperator & L2330B_NM109 & M_LineSeperator
            Return OTH_L2330B_NM1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property SECINS_NAME() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2330B_NM103 = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Write-only; the trimmed payer ID becomes NM109, and if it is never set the segment ends with
    ''' PI and an empty NM109.
    ''' </summary>
    Property INSNUM() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2330B_NM109 = Trim(value)
        End Set
    End Property
End Class
