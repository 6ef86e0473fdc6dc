''' <summary>
''' Builds the HI diagnosis line from up to four codes stored through Diag1 to Diag4. Each code is
''' converted by Utility.FunDiagTran and prefixed "BK:" if it is the first, or "BF:" otherwise.
''' HITag selects the branch: "MEDICARE" appends codes through nested checks, while any other value,
''' including none, first builds all four pieces and then matches a pattern. Both branches give the
''' same text for the same inputs.
''' </summary>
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
            PAT_L2300_HI = ""
            If Tag = "MEDICARE" Then
                ' Diag1 is written with no blank check, so a blank first code still yields "BK:"
                ' followed by whatever FunDiagTran returns for it.
                PAT_L2300_HI = "HI" & M_Seperator & "BK:" & Utility.FunDiagTran(pv_diag1)
                ' Trim makes a value of only spaces count as blank. Each deeper code is checked
                ' only after the previous one passed, and the line separator is appended exactly
                ' once, at whichever level the chain stops.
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
                ' code1 always starts with "BK:", so the principal code is written even when Diag1
                ' is blank. Later codes use "BF:".
                Dim code1 As Object = "BK:" & Utility.FunDiagTran(pv_diag1)
                Dim code2 As Object = "", code3 As Object = "", code4 As Object = ""

                If Len(Trim(pv_diag2)) > 0 Then
                    code2 = "BF:" & Utility.FunDiagTran(pv_diag2)
                End If

                If Len(Trim(pv_diag3)) > 0 Then
                    code3 = "BF:" & Utility.FunDiagTran(pv_diag3)
                End If

                If Len(Trim(pv_diag4)) > 0 Then
                    code4 = "BF:" & Utility.FunDiagTran(pv_diag4)
                End If

                ' As on the Medicare path, the codes are written up to the first blank one, so
                ' Diag2 blank and Diag3 set gives Diag1 alone.
                If code1 <> "" And code2 <> "" And code3 <> "" And code4 <> "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & code1 & M_Seperator & code2 & M_Seperator & code3 & M_Seperator & code4 & M_LineSeperator
                ElseIf code1 <> "" And code2 <> "" And code3 <> "" And code4 = "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & code1 & M_Seperator & code2 & M_Seperator & code3 & M_LineSeperator
                ElseIf code1 <> "" And code2 <> "" And code3 = "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & code1 & M_Seperator & code2 & M_LineSeperator
                ElseIf code1 <> "" And code2 = "" Then
                    PAT_L2300_HI = "HI" & M_Seperator & code1 & M_LineSeperator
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
            ' Compared with "MEDICARE" only when Transaction is read. Any other value takes the
            ' general path, which produces the same output.
            Tag = value
        End Set
    End Property
    Public Property Diag1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Stored as given. Trimming for the blank test and conversion by FunDiagTran happen
            ' only when Transaction is read.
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
