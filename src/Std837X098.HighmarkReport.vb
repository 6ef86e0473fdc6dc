' Builds one 837 claim file as a single string from the rows of My.Settings.tblEDI, one row per
' pass of the loop, starting at My.Settings.curRowIndex. Each row first loads its values through
' AssingDbValues and then requests segments from GetSegment. The header runs from ISA to NM1_40
' and is written only for the first row. A billing-provider block is written whenever the provider
' number changes, and a subscriber and claim block whenever the patient or facility changes. Every
' row writes a service line, and the row whose number equals mRowCount also writes the SE/GE/IEA
' trailer. Counters kept in My.Settings (M_LineCount, M_HLSubCtr, M_HLCtr, M_CPT_No, M_ProvNum,
' M_PatientId) carry state from one row to the next, and the tag fields DTPTag, AMTTag and REFTag
' are set just before the GetSegment calls they go with.
Imports System.IO
Partial Friend Class Std837X098

#Region " HighMark 837 File Format"
    ''' <summary>
    ''' Returns True once every row is appended and the combined text is handed to
    ''' Utility.edi_segment. Any exception is logged and returns False, and then nothing is handed
    ''' on.
    ''' </summary>
    Public Function GenerateHighmarkEDIReport() As Boolean
        Try
            ' Both buffers are emptied so a repeated call does not carry text from an earlier run.
            strClaimSegment = ""
            strAllBatchCliams = ""
            RefreshGlobalVariables()

            My.Settings.Header_Val = 0
            My.Settings.M_Ref1 = 1 ' Isa Tag Control 
            My.Settings.M_Var1 = 1 'GE Tag Control
            My.Settings.M_Rows = 1  ' Current  Claims 
            My.Settings.M_Test_Val = 129 ' Combine Claims 
            My.Settings.M_EDIFileName = "BCBS_EDI_"
            ' The HL counter starts at 0, so the first billing HL gets number 1 and its first
            ' subscriber HL gets number 2.
            My.Settings.M_HLSubCtr = 0

            M_Seperator = My.Settings.M_Seperator
            M_LineSeperator = My.Settings.M_LineSeperator

            ' Each pass handles exactly one row and moves curRowIndex on only at the end, so an
            ' exception leaves curRowIndex on the row that failed.
            While My.Settings.curRowIndex < My.Settings.tblEDI.Rows.Count
                RefreshDbVariables()
                RefreshAppVariables()

                ' These locals hold the values stored at the end of the previous row, which the
                ' provider and patient checks below compare against.
                M_PatientID = My.Settings.M_PatientId
                M_CPT_No = My.Settings.M_CPT_No
                M_LineCount = My.Settings.M_LineCount

                ' M_Col1 holds the previous row's value and is then forced to 1, so the ISA to
                ' NM1_40 header block is written only for the first row of a run;
                ' RefreshGlobalVariables has set it to 0 before that row.
                Dim HeaderFlag = My.Settings.M_Col1
                My.Settings.M_Col1 = 1

                ' The system date is taken again for every row rather than once per file.
                m_SysDate = Date.Now
                'Refresh variables used for latest batch claim
                AssingDbValues(My.Settings.tblEDI.Rows(My.Settings.curRowIndex))

                ' This block adds six to M_LineCount, one for each segment from ST through NM1_40.
                ' ISA and GS are appended without being counted.
                If HeaderFlag <> 1 Then
                    strClaimSegment = strClaimSegment & GetSegment("ISA")
                    strClaimSegment = strClaimSegment & GetSegment("GS")
                    strClaimSegment = strClaimSegment & GetSegment("ST")

                    'BHT |  0019  | 00 | Atching15  |  20100126   |  1524   |  CH
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("BHT")

                    'REF | 87  |  004010X098  |  |
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("REF_87")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("NM1_41")
                    'NM1 | 40 | 2 | KANSAS INSURANCE DEPARTMENT | | | | | 46 | 200101
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("PER")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("NM1_40")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                End If

                ' The stored provider number is compared with this row's rendering provider. For
                ' rows with providers A, A, B, the billing block is written for the first and
                ' third rows only.
                Dim M_ProvNum As Object = My.Settings.M_ProvNum
                If M_ProvNum <> ren_doc_pnum Then
                    M_ProvNum = ren_doc_pnum
                    My.Settings.M_ProvNum = M_ProvNum
                    ' A new provider always opens its own subscriber and claim block below.
                    M_PatientID = String.Empty
                    ' M_HLCtr takes this billing HL's number, and the subscriber HLs that follow
                    ' continue from M_HLSubCtr. For example, provider HL 1 is followed by
                    ' subscribers 2 and 3, and the next provider gets HL 4 with M_HLCtr set to 4.
                    My.Settings.M_HLSubCtr = My.Settings.M_HLSubCtr + 1
                    My.Settings.M_HLCtr = My.Settings.M_HLSubCtr
                    strClaimSegment = strClaimSegment & GetSegment("HL") '' Policy Holder
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    ' With PRACTICE_TYPEID 1 the billing PRV segment is skipped. Any other value
                    ' writes it.
                    If PRACTICE_TYPEID <> 1 Then
                        strClaimSegment = strClaimSegment & GetSegment("PRV_BI") 'Billing
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If

                    ' The facility is stored here, so on a provider change the new claim below is
                    ' triggered by the emptied patient ID, not by the facility comparison.
                    My.Settings.M_LastSrvFacility = facility_Name
                    strClaimSegment = strClaimSegment & GetSegment("NM1_85")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("N3_BillingProvider")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("N4_BillingProvider")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    Dim BillingREF1B = GetSegment("REF_1B")
                    ' REF_EI_or_SY is requested here with REFTag empty and again in the claim
                    ' block with REFTag "SecondIteration"; the tag is the only thing set
                    ' differently between the two calls.
                    REFTag = ""
                    strClaimSegment = strClaimSegment & GetSegment("REF_EI_or_SY")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                End If


                ' A new provider, patient or facility opens a new claim; the billing block above has
                ' emptied M_PatientID for a new provider.
                If M_PatientID <> patient_id Or My.Settings.M_LastSrvFacility <> facility_Name Then
                    My.Settings.M_LastSrvFacility = facility_Name
                    M_PatientID = patient_id
                    My.Settings.M_PatientId = M_PatientID

                    'New Hierarchical Struct
                    My.Settings.M_HLSubCtr = My.Settings.M_HLSubCtr + 1
                    ' Service-line numbering restarts at 1 for each new claim, so the first LX
                    ' after this CLM is 1.
                    My.Settings.M_CPT_No = 1
                    strClaimSegment = strClaimSegment & GetSegment("HL_Subscrbr") 'Subscriber

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("SBR")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("NM1_IL") 'Patient
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("N3_Subscrbr")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("N4_Subscrbr")
                    'DMG |  D8  |  19490610  |  M  
                    'NM1 | PR | 2 | KANSAS INSURANCE DEPARTMENT | | | | | PI
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("DMG")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("NM1_PR")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    'CLM|Cl97268-8|0000395.72|||11::1|AS|Y|A|Y|Y`
                    strClaimSegment = strClaimSegment & GetSegment("CLM")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    'DTP*431*D8*20090101         Date of Illness
                    'DTP*438*D8*20090201         Date of Same or Similar Illness
                    If (Illness_date <> Nothing And Trim(Illness_date) <> "") And (same_illness_date <> Nothing And Trim(same_illness_date) <> "") Then
                        DTPTag = "431"
                        strClaimSegment = strClaimSegment & GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                        DTPTag = "438"
                        strClaimSegment = strClaimSegment & GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If

                    If (from_disability_date <> Nothing And Trim(from_disability_date) <> "") And (to_disability_date <> Nothing And Trim(to_disability_date) <> "") Then
                        DTPTag = "360"
                        strClaimSegment = strClaimSegment & GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                        DTPTag = "361"
                        strClaimSegment = strClaimSegment & GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If
                    If (pv_from_hosp_date <> Nothing And Trim(pv_from_hosp_date) <> "") And (pv_to_hosp_date <> Nothing And Trim(pv_to_hosp_date) <> "") Then
                        DTPTag = "435"
                        strClaimSegment = strClaimSegment & GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                        DTPTag = "096"
                        strClaimSegment = strClaimSegment & GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If


                    'AMT*F5*0.00
                    'AMT*NE*30.00         Total Charges
                    AMTTag = "F5"
                    strClaimSegment = strClaimSegment & GetSegment("AMT")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    If Trim(outside_lab) = "1" Then
                        If lab_charges > 0 Then
                            AMTTag = "NE"
                            strClaimSegment = strClaimSegment & GetSegment("AMT")
                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        End If
                    End If

                    ' The authorization type stays 0 for a blank number. The validator's result
                    ' picks the segment: 2 writes REF_G1, 1 writes REF_X4, and any other value
                    ' writes neither.
                    Dim v_AuthtorizationType As Object = 0
                    If Prior_Auth_Number <> Nothing And Trim(Prior_Auth_Number) <> "" Then
                        v_AuthtorizationType = Utility.Validate_PriorAuthNum(Prior_Auth_Number)
                    End If

                    If (Prior_Auth_Number <> Nothing And Trim(Prior_Auth_Number) <> "") And v_AuthtorizationType = 2 Then
                        'REF*G1*13124817890*05	Prior Authorization Number
                        strClaimSegment = strClaimSegment & GetSegment("REF_G1")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If

                    If (Prior_Auth_Number <> Nothing And Trim(Prior_Auth_Number) <> "") And v_AuthtorizationType = 1 Then
                        'REF | X4 | 20091443335 |
                        strClaimSegment = strClaimSegment & GetSegment("REF_X4")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If

                    ' The claim-level note is written for any non-blank bill_notes, including
                    ' "None". The same text is checked again for each service line further down.
                    If bill_notes <> Nothing And Trim(bill_notes) <> "" Then
                        'NTE|ADD|This is a bill note of the day'
                        strClaimSegment = strClaimSegment & GetSegment("NTE")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If

                    'HI |  ABK:49300  
                    strClaimSegment = strClaimSegment & GetSegment("HI")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    strClaimSegment = strClaimSegment & GetSegment("NM1_DN")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    'Refrenced Provider Secondary Identification (Segment REF02 code): UPIN
                    If Trim(ref_doc_Upin) <> Nothing And Trim(ref_doc_Upin) <> "" Then
                        Dim UpinREF1G = GetSegment("REF_1G")
                    End If

                    strClaimSegment = strClaimSegment & GetSegment("NM1_82")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    'PRV * PE * ZZ * 208000000X
                    If PRACTICE_TYPEID <> 0 Then
                        strClaimSegment = strClaimSegment & GetSegment("PRV_PE") 'Rendering
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    End If

                    ' The flag is set before the second REF_EI_or_SY call so it differs from the
                    ' empty value used in the billing block.
                    REFTag = "SecondIteration"
                    Dim RenderingREF1B = GetSegment("REF_1B")
                    strClaimSegment = strClaimSegment & GetSegment("REF_EI_or_SY")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    'NM1*FA*Facility Name
                    '    N3*Facility Address(1)
                    '    N4*Facility City * State * Zip
                    If (Len(Trim(facility_Number)) > 0) And Trim(facility_Number <> "") Then
                        Dim FacilityN3, FacilityN4, FacilityNM1 As Object
                        If Len(Trim(facility_Number)) > 0 Then
                            If Trim(facility_Name) = (Trim(Left(BILLING_NAME, 35))) Then
                                FacilityNM1 = GetSegment("NM1_FA_WithoutFacilityName")
                            Else
                                FacilityNM1 = GetSegment("NM1_FA_WithFacilityName")
                            End If
                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        ElseIf Not (facility_Name = Nothing) And facility_Name <> "" Then
                            If Trim(facility_Name) = (Trim(Left(BILLING_NAME, 35))) Then
                                FacilityNM1 = GetSegment("NM1_FA_WithoutFacilityName")
                            Else
                                FacilityNM1 = GetSegment("NM1_FA_WithFacilityName")
                            End If
                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        Else
                            FacilityNM1 = "NM1" & M_Seperator & "FA" & M_Seperator & "2" & M_LineSeperator
                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        End If

                        strClaimSegment = strClaimSegment & FacilityNM1
                        FacilityN3 = GetSegment("N3_Facility")
                        ' N3 and N4 are counted only when GetSegment returns non-blank text, so an
                        ' empty address adds nothing to M_LineCount.
                        If Trim(FacilityN3) <> "" Then
                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        End If
                        strClaimSegment = strClaimSegment & FacilityN3 'N3 part
                        FacilityN4 = GetSegment("N4_Facility")
                        If Trim(FacilityN4) <> "" Then
                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        End If
                        strClaimSegment = strClaimSegment & FacilityN4 'N4 part

                        Dim FacilityREF = GetSegment("REF_Facility")

                    End If
                End If

                ' The current number is read before being bumped. The first line of a claim uses 1
                ' and stores 2 for the next row of the same claim.
                M_CPT_No = My.Settings.M_CPT_No

                ' LX, SV1 and DTP_472 are written for every row, so each row becomes one service
                ' line under the most recent claim.
                strClaimSegment = strClaimSegment & GetSegment("LX")
                My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                My.Settings.M_CPT_No = M_CPT_No + 1

                strClaimSegment = strClaimSegment & GetSegment("SV1")
                My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                strClaimSegment = strClaimSegment & GetSegment("DTP_472")
                My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                'NTE|ADD|This is a bill note of each charge'
                If Trim(bill_notes) <> "" And bill_notes <> Nothing And Trim(bill_notes) <> "None" Then
                    strClaimSegment = strClaimSegment & GetSegment("NTE")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                End If

                'Must be the last line.
                If Trim(My.Settings.M_Rows) <> Trim(mRowCount) Then
                Else
                    ' SE is appended before GE and IEA add to M_LineCount, so those two are
                    ' counted after SE is built.
                    strClaimSegment = strClaimSegment & GetSegment("SE")
                    strClaimSegment = strClaimSegment & GetSegment("GE")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    strClaimSegment = strClaimSegment & GetSegment("IEA")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                End If

                My.Settings.M_Rows = My.Settings.M_Rows + 1
                My.Settings.curRowIndex = My.Settings.curRowIndex + 1

                ' The row's text joins the batch and the row buffer is emptied, so each row's
                ' segments appear exactly once and in row order.
                strAllBatchCliams = strAllBatchCliams & strClaimSegment
                strClaimSegment = ""
            End While

            ' The whole batch is trimmed and passed on once, after the last row.
            Utility.edi_segment(0, Trim(strAllBatchCliams))
        Catch ex As Exception
            ' Only the message text is logged. The caller sees False, and curRowIndex stays on the
            ' failing row.
            Utility.Logging("Exception: " & "Std837X098 -> GenerateHighMarkEDIReport - " & ex.Message)
            Return False
        End Try
        Return True
    End Function
#End Region

End Class
