''' <summary>
''' Builds the claim information segment. CLM05 is the place of service with facility code
''' qualifier B (shown as the empty middle part) and frequency 1 (original claim).
''' </summary>
Friend Class CLM
    Dim PAT_L2300_CLM As Object
    Dim L2300_CLM01 As Object
    Dim L2300_CLM02 As Object
    Dim L2300_CLM05 As Object
    Dim report_Tag As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' HIGHMARK pads the amount to seven digits before the point, so 395.72 becomes
            ' 0000395.72; MEDICARE writes it plainly with two decimals, e.g. 395.72.
            Dim amount As String
            If report_Tag = "HIGHMARK" Then
                amount = CDbl(L2300_CLM02).ToString("0000000.00", Globalization.CultureInfo.InvariantCulture)
            Else
                amount = CDbl(L2300_CLM02).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
            End If
            ' The three separators after the amount leave CLM03 and CLM04 empty; CLM06 to CLM09
            ' are fixed: signature on file, assigned, benefits assigned, release of information.
            PAT_L2300_CLM = "CLM" & M_Seperator & L2300_CLM01 & M_Seperator & amount & M_Seperator & M_Seperator & _
             M_Seperator & L2300_CLM05 & "::1" & M_Seperator & "Y" & M_Seperator & "A" & M_Seperator & "Y" & _
             M_Seperator & "Y" & M_LineSeperator
            Return PAT_L2300_CLM
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property CLMTag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            report_Tag = value
        End Set
    End Property
    Property ParentType() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' The claim's account number, by which the rows are ordered.
            L2300_CLM01 = Trim(value)
        End Set
    End Property
    Property TotalClaim() As Double
        Get
            Return 0
        End Get
        Set(ByVal value As Double)
            L2300_CLM02 = value
        End Set
    End Property
    Property PosCode() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2300_CLM05 = Trim(value)
        End Set
    End Property
End Class
