''' <summary>
''' Builds one REF segment whose content depends on the qualifier set through RefIdentQualifer and,
''' for 1B, on PracticeTypeId. For 1B, the code either fills the L2310B fields from the rendering
''' number or fills the L2010AA fields from the rendering or billing provider number. 1C uses the
''' rendering number and 1G the UPIN. Transaction reads only stored fields, so the relevant setters
''' must run first.
''' </summary>
Class REF

    Dim BILL_L2010AA_REF As Object
    Dim L2010AA_REF01 As Object
    Dim L2010AA_REF02 As Object
    Dim ren_doc_pnum As Object
    Dim BILLING_PROVIDER_NUM As Object
    Dim ref_doc_upin As Object
    Dim res As Object
    Dim PAT_L2310B_REF As Object
    Dim L2310B_REF01 As Object
    Dim L2310B_REF02 As Object
    ''' <summary>
    ''' Defaults to 0 when never set, which matches neither -111 nor 1 and so takes the
    ''' rendering-number path under 1B.
    ''' </summary>
    Dim PRACTICE_TYPEID As Integer

    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            If L2010AA_REF01 = "1B" Then
                If PRACTICE_TYPEID = -111 Then 'IDs of HOSPITAL Types
                    L2310B_REF01 = L2010AA_REF01
                    ' Only one zero is removed, so "00123" becomes "0123".
                    If Mid(ren_doc_pnum, 1, 1) = "0" Then ' IF 0 remove Zero as it reflects in AHA CCN
                        ' Mid starts at the second character, and a length past the end is
                        ' clamped, so "0123" yields "123".
                        L2310B_REF02 = Mid(Trim(ren_doc_pnum), 2, Len(Trim(ren_doc_pnum)))
                    Else
                        L2310B_REF02 = Trim(ren_doc_pnum)
                    End If
                    PAT_L2310B_REF = "REF" & M_Seperator & L2310B_REF01 & M_Seperator & L2310B_REF02 & M_LineSeperator
                    res = PAT_L2310B_REF
                Else
                    ' Every type other than -111 and 1 uses the rendering number. Type 1 switches
                    ' to the billing provider number.
                    If PRACTICE_TYPEID <> 1 Then ''MCR Has different License and Medicare Number
                        If Mid(ren_doc_pnum, 1, 1) = "0" Then ' IF 0 remove Zero as it reflects in Perimiter Pnumber
                            L2010AA_REF02 = Mid(Trim(ren_doc_pnum), 2, Len(Trim(ren_doc_pnum)))
                        Else
                            L2010AA_REF02 = Trim(ren_doc_pnum)
                        End If
                    Else
                        ' Unlike the rendering-number branches, both the check and the slice trim
                        ' here, so " 0456" yields "456".
                        If Mid(Trim(BILLING_PROVIDER_NUM), 1, 1) = "0" Then
                            L2010AA_REF02 = Mid(Trim(BILLING_PROVIDER_NUM), 2, Len(Trim(BILLING_PROVIDER_NUM)))
                        Else
                            L2010AA_REF02 = Trim(BILLING_PROVIDER_NUM)
                        End If
                    End If
                    BILL_L2010AA_REF = "REF" & M_Seperator & L2010AA_REF01 & M_Seperator & L2010AA_REF02 & M_LineSeperator
                    res = BILL_L2010AA_REF
                End If
                ' The 1B case returns here through res, so the shared return below only serves 1C,
                ' 1G and other qualifiers.
                Return res
            ElseIf (L2010AA_REF01 = "1C") Then
                L2010AA_REF02 = Trim(ren_doc_pnum)
                BILL_L2010AA_REF = "REF" & M_Seperator & L2010AA_REF01 & M_Seperator & L2010AA_REF02 & M_LineSeperator
            ElseIf (L2010AA_REF01 = "1G") Then
                L2010AA_REF02 = Trim(ref_doc_upin)
                BILL_L2010AA_REF = "REF" & M_Seperator & L2010AA_REF01 & M_Seperator & L2010AA_REF02 & M_LineSeperator

            End If
            ' For a qualifier other than 1B, 1C or 1G, this returns the segment left by an earlier
            ' read of this instance, or Nothing if none was built.
            Return BILL_L2010AA_REF
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property RenDocNum() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            ren_doc_pnum = Value
        End Set
    End Property
    Property BillingProVNum() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            BILLING_PROVIDER_NUM = Value
        End Set
    End Property
    Property RefIdentQualifer() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            L2010AA_REF01 = Value
        End Set
    End Property
    Property PracticeTypeId() As Integer
        Get
            Return 0
        End Get
        Set(ByVal Value As Integer)
            PRACTICE_TYPEID = Value
        End Set
    End Property
    Property RefDocUpin() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            ref_doc_upin = Value
        End Set
    End Property
End Class
