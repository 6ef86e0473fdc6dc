''' <summary>
''' Builds the billing provider name segment: a non-person entity (2) with its NPI.
''' </summary>
Friend Class NM1_85
    Dim BILL_L2010AA_NM1 As Object
    Dim L2010AA_NM103 As Object
    Dim L2010AA_NM108 As Object
    Dim L2010AA_NM109 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' Unlike the other name segments here, NM108 is not fixed but taken from
            ' BillingIdentity; five separators after NM103 leave NM104 to NM107 empty, e.g.
            ' NM1*85*2*CLINIC*****XX*1234567890~ with * and ~.
            BILL_L2010AA_NM1 = "NM1" & M_Seperator & "85" & M_Seperator & "2" & M_Seperator & L2010AA_NM103 & _
             M_Seperator & M_Seperator & M_Seperator & M_Seperator & M_Seperator & L2010AA_NM108 & M_Seperator & L2010AA_NM109 & M_LineSeperator
            Return BILL_L2010AA_NM1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property BillingName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AA_NM103 = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, without Trim unlike the name and NPI, so any spaces passed in reach NM108
    ''' unchanged.
    ''' </summary>
    Property BillingIdentity() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' XX is the qualifier of a National Provider Identifier.
            L2010AA_NM108 = value
        End Set
    End Property
    ''' <summary>
    ''' Write-only like the others: the value is read back only through Transaction, as NM109.
    ''' </summary>
    Property BillingProviderNpi() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AA_NM109 = Trim(value)
        End Set
    End Property
End Class
