''' <summary>
''' Builds a prior-authorization REF segment: REFTag supplies the qualifier and PriorAuthNumber the
''' number, both write-only, and reading Transaction joins them with separators taken from
''' application settings.
''' </summary>
Friend Class REF_G1_or_X4
    Dim PAT_L2300_REF_Prior_Auth
    Dim L2300_PA_REF01
    Dim L2300_PA_REF02
    Dim L2300_PA_REF03
    Dim M_Seperator = My.Settings.M_Seperator
    Dim M_LineSeperator = My.Settings.M_LineSeperator
    Property Transaction() As String
        Get
            'Prior Authorization Number
            PAT_L2300_REF_Prior_Auth = "REF" & M_Seperator & L2300_PA_REF01 & M_Seperator & L2300_PA_REF02 & M_LineSeperator
            ' The segment is rebuilt on every read; an unset qualifier or number appears as an
            ' empty element rather than raising an error.
            Return PAT_L2300_REF_Prior_Auth
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property PriorAuthNumber() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' The number is trimmed but the qualifier set through REFTag is used exactly as given.
            L2300_PA_REF02 = Trim(value)
        End Set
    End Property
    Property REFTag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2300_PA_REF01 = value
        End Set
    End Property
End Class
