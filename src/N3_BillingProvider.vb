''' <summary>
''' Builds an N3 address segment from one or two address lines and stores both values exactly as
''' given, without trimming. Reading Transaction writes the second element only when Address2 holds
''' non-blank text.
''' </summary>
Friend Class N3_BillingProvider
    Dim BILL_L2010AA_N3, L2010AA_N301, L2010AA_N302 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' A Nothing or whitespace-only Address2 drops both the value and its separator, so no
            ' empty trailing element is written. With only Address1 set, the result is N3, a
            ' separator, line one and the terminator.
            If L2010AA_N302 = Nothing Or Trim(L2010AA_N302) = "" Then
                BILL_L2010AA_N3 = "N3" & M_Seperator & L2010AA_N301 & M_LineSeperator
            Else
                BILL_L2010AA_N3 = "N3" & M_Seperator & L2010AA_N301 & M_Seperator & L2010AA_N302 & M_LineSeperator
            End If
            Return BILL_L2010AA_N3
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AA_N301 = value
        End Set
    End Property
    Public Property Address2() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010AA_N302 = value
        End Set
    End Property
End Class
