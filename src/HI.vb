Class HI

    Private PAT_L2300_HI, pv_diag1, pv_diag2, pv_diag3, pv_diag4, Tag As Object
    Private M_Seperator, M_LineSeperator As Object
    Dim Utility As DataUtility

    Sub New()
        M_Seperator = My.Settings.M_Seperator
        M_LineSeperator = My.Settings.M_LineSeperator
        Utility = New DataUtility
    End Sub
    Public Property Transaction() As String
        Get
            ' Reset so that a read never returns an earlier result.
            PAT_L2300_HI = ""
            ' The Medicare path stops at the first blank code. A later code is written only when
            ' every earlier code is present.
            If Tag = "MEDICARE" Then
                PAT_L2300_HI = "HI" & M_Seperator & "BK:" & Utility.FunDiagTran(pv_diag1)
                ' Trim and Len treat Nothing as empty, so unset codes count as blank.
                If Len(Trim(pv_diag2)) > 0 Then
                    PAT_L2300_HI = PAT_L2300_HI & M_Seperator & "BF:" & Utility.FunDiagTran(pv_diag2)
                    If Len(Trim(pv_diag3)) > 0 Then
                        PAT_L2300_HI = PAT_L2300_HI & M_Seperator & "BF:" & Utility.FunDiagTran(pv_diag3)
                        If Len(Trim(pv_diag4)) > 0 Then
                            PAT_L2300_HI = PAT_L2300_HI & M_Seperator & "BF:" & Utility.FunDiagTran(pv_diag4) & M_LineSeperator
                        Else
                            PAT_L2300_HI = PAT_L2300_HI & M_LineSeperator
                        End If
                    Else
                        PAT_L2300_HI = PAT_L2300_HI & M_LineSeperator
                    End If
                Else
                    PAT_L2300_HI = PAT_L2300_HI & M_LineSeperator
                End If
            Else
                ' l1 always starts with "BK:", so the principal code is written even when Diag1 is
                ' blank. Later codes use "BF:".
                Dim l1 As Object = "", l11, l12 As Object
                Dim l2 As Object = "", l21, l22 As Object
                Dim l3 As Object = "", l31, l32 As Object
                Dim l4 As Object = ""
                l11 = "BK:"
                l12 = Utility.FunDiagTran(pv_diag1)
                l1 = l11 & l12

                If Len(Trim(pv_diag2)) > 0 Then
                    l21 = "BF:"
                    l22 = Utility.FunDiagTran(pv_diag2)
                    l2 = l21 & l22
                End If

                If Len(Trim(pv_diag3)) > 0 Then
                    l31 = "BF:"
                    l32 = Utility.FunDiagTran(pv_diag3)
                    l3 = l31 & l32
                End If

                If Len(Trim(pv_diag4)) > 0 Then
                    Dim l41, l42 As Object
                    l41 = "BF:"
                    l42 = Utility.FunDiagTran(pv_diag4)
                    l4 = l41 & l42
                End If

                ' As on the Medicare path, the codes are written up to the first blank one, so
                ' Diag2 blank and Diag3 set gives Diag1 alone.
                If l1 <> "" And l2 <> "" And l3 <> "" And l4 <> "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & l1 & M_Seperator & l2 & M_Seperator & l3 & M_Seperator & l4 & M_LineSeperator
                ElseIf l1 <> "" And l2 <> "" And l3 <> "" And l4 = "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & l1 & M_Seperator & l2 & M_Seperator & l3 & M_LineSeperator
                ElseIf l1 <> "" And l2 <> "" And l3 = "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & l1 & M_Seperator & l2 & M_LineSeperator
                ElseIf l1 <> "" And l2 = "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & l1 & M_LineSeperator
                End If
            End If

            Return PAT_L2300_HI
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Property HITag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            Tag = value
        End Set
    End Property
    Public Property Diag1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag1 = value
        End Set
    End Property

    Public Property Diag2() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag2 = value
        End Set
    End Property

    Public Property Diag3() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag3 = value
        End Set
    End Property

    Public Property Diag4() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag4 = value
        End Set
    End Property
End Class
