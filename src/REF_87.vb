''' <summary>
''' Builds one REF segment with qualifier 87, whose second element is one of two fixed codes chosen
''' by the report tag and the test indicator. Transaction reads both values each time it is called,
''' so TestIndicator and ReportTag must be set first. Elements are joined with M_Seperator and the
''' segment ends with M_LineSeperator.
''' </summary>
Friend Class REF_87
    Dim HEADER_REF As Object
    Dim REF01 As Object
    Dim REF02 As Object
    Dim TEST_INDICATOR As Object
    Dim report_Tag As Object
    Dim M_Seperator = My.Settings.M_Seperator
    Dim M_LineSeperator = My.Settings.M_LineSeperator
    Property Transaction() As String
        Get
            REF01 = "87"
            ' For "MEDICARE", a trimmed indicator of "P" gives the DA1 code and anything else
            ' gives the A1 code, and every other tag reverses this. An unset tag takes the
            ' non-MEDICARE branch, so with indicator "P" it yields "004010X098A1".
            If report_Tag = "MEDICARE" Then
                If Trim(TEST_INDICATOR) = "P" Then
                    REF02 = "004010X098DA1"
                Else
                    REF02 = "004010X098A1"
                End If
            Else
                If Trim(TEST_INDICATOR) = "P" Then
                    REF02 = "004010X098A1"
                Else
                    REF02 = "004010X098DA1"
                End If
            End If
            HEADER_REF = "REF" & M_Seperator & REF01 & M_Seperator & REF02 & M_LineSeperator
            Return HEADER_REF
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property TestIndicator() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            TEST_INDICATOR = value
        End Set
    End Property
    Property ReportTag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            report_Tag = value
        End Set
    End Property

End Class
