''' <summary>
''' Builds the service-date DTP line, always tagged "472". Reading Transaction compares the stored
''' From and To values and writes either one date with "D8" or a "from-to" range with "RD8".
''' FromDate and ToDate must both be set before the read.
''' </summary>
Class DTP_472

    Private M_ServiceDt_Frm, M_ServiceDt_To As Object
    Private PAT_L2400_DTP, L2400_DTP01, L2400_DTP02, L2400_DTP03 As Object
    Private M_Seperator, M_LineSeperator As Object
    Dim Utility As DataUtility

    Sub New()
        M_Seperator = My.Settings.M_Seperator
        M_LineSeperator = My.Settings.M_LineSeperator
        Utility = New DataUtility
    End Sub

    'L2400_DTP01 - We are using 472 (472=Date-Service Date Period)'
    Public Property Transaction() As String
        Get
            L2400_DTP01 = "472"
            ' From "A" and To "A" give "472", "D8", "A", while From "A" and To "B" give "472",
            ' "RD8", "A-B". The dates are joined unchanged, so their format is whatever the caller
            ' supplies.
            If M_ServiceDt_Frm = M_ServiceDt_To Then
                L2400_DTP02 = "D8"
                L2400_DTP03 = M_ServiceDt_To
            Else
                L2400_DTP02 = "RD8"
                L2400_DTP03 = M_ServiceDt_Frm & "-" & M_ServiceDt_To
            End If
            PAT_L2400_DTP = "DTP" & M_Seperator & L2400_DTP01 & M_Seperator & L2400_DTP02 & M_Seperator & L2400_DTP03 & M_LineSeperator
            Return PAT_L2400_DTP
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Property ToDate() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            M_ServiceDt_To = value
        End Set
    End Property
    Public Property FromDate() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            M_ServiceDt_Frm = value
        End Set
    End Property

End Class
