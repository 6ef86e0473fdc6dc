''' <summary>
''' Builds a REF segment holding a tax ID. TaxIDType picks the qualifier, TaxID stores the number,
''' and Transaction joins them with the configured separators. Any value not yet set joins as empty
''' text.
''' </summary>
Friend Class REF_EI_or_SY
    Dim _REF As Object
    Dim REF01 As Object
    Dim REF02 As Object
    Dim BILLING_TAXID_TYPE As Object
    Dim M_Seperator = My.Settings.M_Seperator
    Dim M_LineSeperator = My.Settings.M_LineSeperator
    Property Transaction() As String
        Get
            _REF = "REF" & M_Seperator & REF01 & M_Seperator & REF02 & M_LineSeperator
            Return _REF
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property TaxIDType() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Only "EIN" after trimming gives EI, and any other value, including empty, gives SY.
            If Trim(value) = "EIN" Then
                REF01 = "EI"
            Else
                REF01 = "SY"
            End If
        End Set
    End Property
    Property TaxID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Dashes are removed, so "12-3456789" is stored as "123456789".
            REF02 = Trim(Replace(value, "-", ""))
        End Set
    End Property
End Class
