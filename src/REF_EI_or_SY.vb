Friend Class REF_EI_or_SY
    Dim _REF2 As Object
    Dim REF012 As Object
    Dim REF022 As Object
    Dim BILLING_TAXID_TYPE As Object
    Dim M_Seperator = My.Settings.M_Seperator
    Dim M_LineSeperator = My.Settings.M_LineSeperator
    Property Transaction() As String
        Get
            _REF2 = "REF" & M_Seperator & REF012 & M_Seperator & REF022 & M_LineSeperator
            Return _REF2
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property TaxIDType() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            REF012 = ""
            ' Only the trimmed text "EIN" yields "EI"; anything else, including empty, yields
            ' "SY".
            If Trim(value) = "EIN" Then
                REF012 = "EI"
            Else
                REF012 = "SY"
            End If
        End Set
    End Property
    Property TaxID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Dashes are removed and the result trimmed, so "12-3456789" becomes "123456789".
            REF022 = Trim(Replace(value, "-", ""))
        End Set
    End Property
End Class
