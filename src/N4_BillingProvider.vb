''' <summary>
''' Builds a city, state and ZIP segment from three untrimmed values. It writes all three elements
''' whenever Transaction is read.
''' </summary>
Friend Class N4_BillingProvider
    Dim BILL_L2010AA_N4, L2010AA_N401, L2010AA_N402, L2010AA_N403 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' No element is skipped. For example, an unset or empty State leaves two separators
            ' side by side, which keeps City and ZIP in their fixed positions.
            BILL_L2010AA_N4 = "N4" & M_Seperator & L2010AA_N401 & M_Seperator & L2010AA_N402 & M_Seperator & L2010AA_N403 & M_LineSeperator
            Return BILL_L2010AA_N4
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property City() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AA_N401 = value
        End Set
    End Property
    Public Property State() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AA_N402 = value
        End Set
    End Property
    Public Property ZipCode() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AA_N403 = value
        End Set
    End Property
End Class
