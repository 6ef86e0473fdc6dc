''' <summary>
''' Builds the pay-to provider name segment: a non-person entity (2) with the billing provider's
''' NPI (XX).
''' </summary>
Friend Class NM1_87
    Dim PAY_L2010AB_NM1 As Object
    Dim L2010AB_NM103 As Object
    Dim L2010AB_NM109 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' NM108 is fixed to XX rather than set by a caller as in the billing provider segment;
            ' five separators after NM103 leave NM104 to NM107 empty, e.g.
            ' NM1*87*2*CLINIC*****XX*1234567890~ with * and ~.
            PAY_L2010AB_NM1 = "NM1" & M_Seperator & "87" & M_Seperator & "2" & M_Seperator & L2010AB_NM103 & _
             M_Seperator & M_Seperator & M_Seperator & M_Seperator & M_Seperator & "XX" & M_Seperator & L2010AB_NM109 & M_LineSeperator
            Return PAY_L2010AB_NM1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property Pay2ProviderName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AB_NM103 = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Write-only: the getter returns an empty string, and the trimmed NPI appears only as NM109 in
    ''' Transaction.
    ''' </summary>
    Property BillProviderNpi() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AB_NM109 = Trim(value)
        End Set
    End Property
End Class
