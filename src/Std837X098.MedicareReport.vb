' Builds a Medicare 837 claim batch as one string by walking the rows of My.Settings.tblEDI, one
' service line per row, and then passes the batch to Utility.edi_segment. Each row is first loaded
' into shared fields by AssingDbValues. GetSegment then formats each named segment from those
' fields, so the tag and helper fields set just before a GetSegment call are part of its input.
' The envelope headers are built once. A billing-provider block is built when the rendering
' provider number changes, a subscriber and claim block when the patient or facility changes, and
' trailers on the last row. Counters for rows, hierarchical levels, segment lines and service-line
' numbers live in My.Settings and carry over from row to row.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail

Partial Class Std837X098

    ''' <summary>
    ''' Returns True once the whole table has been walked and the batch handed to
    ''' Utility.edi_segment. Any exception is logged with its message and yields False, and in that
    ''' case Utility.edi_segment is never reached.
    ''' </summary>
    Public Function GenerateMedicareEDIReport() As Boolean
        Try

            '------------------------------------------------------
            '------------------------------------------------------
            Dim iPriorAthCd As Object
            Dim iDTP2300SgnCnt As Integer
            Dim idtp2300sgn1cnt As Integer
            Dim idtp2300sgn2cnt As Integer
            ' Marks the run as the Medicare report and stores the output file name prefix in
            ' settings before any row is read.
            curReport = "MEDICARE"
            My.Settings.M_EDIFileName = "MEDI_EDI_"

            '=======================================================
            'This is to initialize the variable the holds the 837 claim
            strClaimSegment = ""
            '-------------------------------------------------------
            strAllBatchCliams = ""
            ' The separators are copied into fields once, after RefreshGlobalVariables; nothing
            ' inside the loop changes them.
            RefreshGlobalVariables()
            M_Seperator = My.Settings.M_Seperator
            M_LineSeperator = My.Settings.M_LineSeperator

            ' The loop resumes at the stored row index rather than at zero. It advances that index
            ' only near the bottom of each pass, so a row that throws ends the run at that row.
            While My.Settings.curRowIndex < My.Settings.tblEDI.Rows.Count()
                RefreshDbVariables()
                RefreshAppVariables()

                ' Working copies are reloaded from settings on every pass because the settings,
                ' not these fields, carry the counters and the last provider and patient between
                ' rows.
                M_CPT_No = My.Settings.M_CPT_No
                M_PatientID = My.Settings.M_PatientId
                M_ProvNum = My.Settings.M_ProvNum
                M_ProvHL_No = My.Settings.M_ProvHL_No
                M_HLFlag = My.Settings.M_HLFlag
                M_LineCount = My.Settings.M_LineCount
                M_HeaderFlag = My.Settings.M_Col1
                M_HL_Ctr = My.Settings.M_HLCtr

                ' Copies the current row's columns into the fields that every comparison and
                ' GetSegment call below reads, so it must run before any of them.
                AssingDbValues(My.Settings.tblEDI.Rows(My.Settings.curRowIndex))

                '-----------------------------------------------------
                'This generates the header info
                If M_HeaderFlag <> 1 Then
                    ' M_Col1 is set to 1 at once so that the envelope and submitter segments are
                    ' built for the first row only.
                    My.Settings.M_Col1 = 1
                    m_SysDate = DateTime.Now()

                    M_Rows = My.Settings.M_Rows
                    ' Pads each trimmed ID with spaces to a width of 15, so "ABC" becomes "ABC"
                    ' followed by 12 spaces. An ID longer than 15 characters gives Space a
                    ' negative count, which throws and ends the run with False.
                    M_SourceID = Trim(SOURCE_ID) & Space(15 - Len(Trim(SOURCE_ID)))
                    M_CarrierID = Trim(CARRIER_ID) & Space(15 - Len(Trim(CARRIER_ID)))
                    M_ISAHeader = GetSegment("ISA")
                    M_GSHeader = GetSegment("GS")
                    M_STHeader = GetSegment("ST")
                    '----------------------------------------------------
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_BHT = GetSegment("BHT")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1


                    M_TTI_Ref87 = GetSegment("REF_87")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_SubmitName_NM41 = GetSegment("NM1_41")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_SubmitContact_PERIC = GetSegment("PER")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_RecvrName_NM40 = GetSegment("NM1_40")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    ' SEGMENT1 holds the envelope, BHT and REF text, and SEGMENT2 holds the
                    ' submitter and receiver names; both are joined into the row's output at the
                    ' bottom of the loop.
                    SEGMENT1 = Trim(M_ISAHeader) & Trim(M_GSHeader) & Trim(M_STHeader) & _
                             Trim(M_BHT) & Trim(M_TTI_Ref87)

                    SEGMENT2 = Trim(M_SubmitName_NM41) & Trim(M_SubmitContact_PERIC) & Trim(M_RecvrName_NM40)
                End If

                ' A change in the rendering provider number between consecutive rows opens a new
                ' billing-provider level. Rows of one provider that are not adjacent therefore
                ' produce separate provider blocks.
                If M_ProvNum <> ren_doc_pnum Then
                    M_ProvNum = ren_doc_pnum
                    My.Settings.M_ProvNum = M_ProvNum
                    ' A new provider always opens its own subscriber and claim block below.
                    M_PatientID = String.Empty

                    ' One HL counter serves both provider and subscriber levels. For example, the
                    ' first provider is HL 1, its subscribers are HL 2 and HL 3, and the next
                    ' provider is HL 4. The provider's number is stored in settings so it survives
                    ' to later rows.
                    My.Settings.M_HLCtr = My.Settings.M_HLCtr + 1
                    My.Settings.M_HLFlag = 0
                    M_HLFlag = My.Settings.M_HLFlag

                    M_BillHL1 = GetSegment("HL")

                    My.Settings.M_ProvHL_No = My.Settings.M_HLCtr
                    M_ProvHL_No = My.Settings.M_HLCtr

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    If M_HLFlag = 0 Then
                        My.Settings.M_HLFlag = 1
                        M_HLFlag = My.Settings.M_HLFlag

                        ' PRACTICE_TYPEID controls two optional groups. Any value other than 1
                        ' adds the billing PRV segment here, and any value other than 0 adds the
                        ' rendering-provider segments in the claim block. Type 0 gets only the
                        ' first group, type 1 only the second, and any other value gets both.
                        If PRACTICE_TYPEID <> 1 Then
                            M_BilSplty_PRV = GetSegment("PRV_BI")
                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        End If

                        ' The "XX" qualifier is set immediately before the billing NM1 segment is
                        ' built, and again before the pay-to NM1 segment.
                        M_Billing_Identity = "XX"

                        M_BilPrvName_NM85 = GetSegment("NM1_85")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        M_BilPrvAdd_N3 = GetSegment("N3_BillingProvider")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        M_BilPrvCSZ_N4 = GetSegment("N4_BillingProvider")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        M_Billing_SecIdentity2 = GetSegment("REF_EI_or_SY")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                        M_PAY2PROV_Identity = "XX"

                        M_Pay2Prov_Name = GetSegment("NM1_87")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        M_Pay2PrvAdd_N3 = GetSegment("N3_PayToProdiver")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        M_Pay2ProvCSZ_N4 = GetSegment("N4_PayToProdiver")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    Else
                        M_BilSplty_PRV = ""
                        M_BilPrvName_NM85 = ""
                        M_BilPrvAdd_N3 = ""
                        M_BilPrvCSZ_N4 = ""
                        M_Billing_SecIdentity = ""
                        M_Billing_SecIdentity2 = ""
                        M_Pay2Prov_Name = ""
                        M_Pay2PrvAdd_N3 = ""
                        M_Pay2ProvCSZ_N4 = ""
                    End If

                    ' REF_EI_or_SY is built a second time here for the pay-to provider, outside
                    ' the flag test, and it closes SEGMENT4.
                    M_Pay2Prov_SecIdentity = GetSegment("REF_EI_or_SY")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    SEGMENT3 = Trim(M_BillHL1) & Trim(M_BilSplty_PRV) & Trim(M_BilPrvName_NM85) & Trim(M_BilPrvAdd_N3) & Trim(M_BilPrvCSZ_N4)

                    SEGMENT4 = Trim(M_Billing_SecIdentity2) _
                                & Trim(M_Pay2Prov_Name) _
                                & Trim(M_Pay2PrvAdd_N3) _
                                & Trim(M_Pay2ProvCSZ_N4) _
                                & Trim(M_Pay2Prov_SecIdentity)
                End If

                ' A new subscriber and claim block starts when the provider, the patient or the
                ' service facility changes. The same patient at two facilities gives two claims.
                If M_PatientID <> patient_id Or My.Settings.M_LastSrvFacility <> facility_Name Then
                    My.Settings.M_LastSrvFacility = facility_Name
                    M_PatientID = patient_id
                    My.Settings.M_PatientId = M_PatientID
                    My.Settings.M_CPT_No = 1

                    ' Each new claim takes the next HL number. M_CPT_No was reset to 1 just above,
                    ' so LX numbering restarts for every claim.
                    My.Settings.M_HLCtr = My.Settings.M_HLCtr + 1
                    M_HL_Ctr = My.Settings.M_HLCtr
                    M_Subscbr_HL2 = GetSegment("HL_Subscrbr")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    ' Maps marital status before the SBR segment is built: Married becomes M,
                    ' Single becomes I, and anything else, including an empty value, becomes K.
                    If maritalstatus = "Married" Then
                        m_MarStatus = "M"
                    ElseIf maritalstatus = "Single" Then
                        m_MarStatus = "I"
                    Else
                        m_MarStatus = "K"
                    End If

                    M_SubscbrInfo_SBRP = GetSegment("SBR")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    M_SubscbrName_NMIL = GetSegment("NM1_IL")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_SubscbrAdd_N3 = GetSegment("N3_Subscrbr")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_SubscbrCSZ_N4 = GetSegment("N4_Subscrbr")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_SubscbrDMG_D8 = GetSegment("DMG")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    M_PayrName_NM = GetSegment("NM1_PR")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    M_RespPrtyAdd_N3 = ""
                    M_RespPrtyCSZ_N4 = ""

                    ' Maps relationship text to numeric codes: Self 18, Spouse 1, Child 19, and
                    ' any other text 21. M_Relation1 comes from Utility.GetRelation1 instead.
                    If relation2 = "Self" Then
                        M_Relation2 = 18
                    ElseIf relation2 = "Spouse" Then
                        M_Relation2 = 1
                    ElseIf relation2 = "Child" Then
                        M_Relation2 = 19
                    Else
                        M_Relation2 = 21
                    End If
                    M_Relation1 = Utility.GetRelation1(relation1)

                    ' After CLM, each of the three date pairs below is built only when both of its
                    ' dates are present, and M_LineCount rises by 2 for that pair.
                    M_PatClaim_CLM = GetSegment("CLM")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    If Illness_date = Nothing Or same_illness_date = Nothing Then
                        iDTP2300SgnCnt = 0
                    Else
                        ' DTPTag is set before each GetSegment("DTP") call because one segment
                        ' name serves every date qualifier: 431 and 438 here, 360 and 361 for
                        ' disability, and 435 and 096 for hospitalisation.
                        DTPTag = "431"
                        M_Current_Illness_Date = GetSegment("DTP")
                        DTPTag = "438"
                        M_Similar_Illness_Date = GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 2
                    End If

                    If from_disability_date = Nothing Or to_disability_date = Nothing Then
                        idtp2300sgn1cnt = 0
                    Else
                        DTPTag = "360"
                        M_From_Disability_Date = GetSegment("DTP")
                        DTPTag = "361"
                        M_To_Disability_Date = GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 2
                    End If

                    If pv_from_hosp_date = Nothing Or pv_to_hosp_date = Nothing Then
                        idtp2300sgn2cnt = 0
                    Else
                        ' M_HospitalDate is set before each of the two hospital DTP calls, admission
                        ' first and then discharge.
                        M_HospitalDate = pv_from_hosp_date
                        DTPTag = "435"
                        M_AdmissionDt_DTP435 = GetSegment("DTP")
                        M_HospitalDate = pv_to_hosp_date
                        DTPTag = "096"
                        M_DischargeDt_DTP096 = GetSegment("DTP")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 2
                    End If

                    ' AMTTag selects the amount qualifier. F5 is used with total_amtrecd only when
                    ' it is above zero. NE is used with lab_charges only when outside_lab is "1"
                    ' and the charge is above zero.
                    AMTTag = "F5"
                    If total_amtrecd > 0 Then
                        M_AmtRecd = GetSegment("AMT")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    Else
                        M_AmtRecd = ""
                    End If

                    AMTTag = "NE"
                    If Trim(outside_lab) = "1" Then
                        If lab_charges > 0 Then
                            M_LabCharges = GetSegment("AMT")

                            My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                        Else
                            M_LabCharges = ""
                        End If
                    End If

                    ' The prior-auth code is reset to 0 for each claim, and the result of
                    ' Utility.Validate_PriorAuthNum then picks the REF. A result of 2 builds
                    ' REF_G1 and 1 builds REF_X4 from the same number. Any other result, or a
                    ' blank number, builds neither.
                    iPriorAthCd = 0
                    If Prior_Auth_Number <> Nothing And Prior_Auth_Number <> "" Then
                        iPriorAthCd = Utility.Validate_PriorAuthNum(Prior_Auth_Number)
                    End If

                    If Prior_Auth_Number <> Nothing And Prior_Auth_Number <> "" And iPriorAthCd = 2 Then
                        M_PriorAuthNum = GetSegment("REF_G1")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    Else
                        M_PriorAuthNum = ""
                    End If

                    If Prior_Auth_Number <> Nothing And Prior_Auth_Number <> "" And iPriorAthCd = 1 Then
                        M_CLIA_2300 = GetSegment("REF_X4")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    Else
                        M_CLIA_2300 = ""
                    End If

                    ' The HI diagnosis segment and the referring NM1_DN segment are built for
                    ' every claim, one line each.
                    M_Diagnosis_HI = GetSegment("HI")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    M_RefDocName_NMDN = GetSegment("NM1_DN")

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    If Trim(ref_doc_Upin) <> Nothing And Trim(ref_doc_Upin) <> "" Then
                    End If

                    If PRACTICE_TYPEID <> 0 Then

                        M_RenDocName_NM82 = GetSegment("NM1_82")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                        M_RenSplty_PRVPE = GetSegment("PRV_PE")

                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                        M_RenProv_SecIdentity = GetSegment("REF_1C")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                        M_RenProv_SecIdentity2 = GetSegment("REF_EI_or_SY")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    End If

                    ' The facility NM1 uses the named form when a facility number or a facility
                    ' name is present, and the unnamed form only when both are blank.
                    ' M_LastSrvFacility is refreshed in every branch.
                    If Len(Trim(facility_Number)) > 0 Then
                        M_SrvFac_Location = GetSegment("NM1_FA_WithFacilityName")
                        My.Settings.M_LastSrvFacility = facility_Name
                    ElseIf facility_Name <> Nothing And facility_Name <> "" Then
                        M_SrvFac_Location = GetSegment("NM1_FA_WithFacilityName")
                        My.Settings.M_LastSrvFacility = facility_Name
                    Else
                        M_SrvFac_Location = GetSegment("NM1_FA_WithoutFacilityName")
                        My.Settings.M_LastSrvFacility = facility_Name
                    End If

                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                    ' The N3 facility segment needs a first address line, and the one-line and
                    ' two-line cases make the same call. With no first line, the segment is left
                    ' empty and not counted.
                    If (facility_Address1 <> Nothing And facility_Address1 <> "") And (facility_Address2 = Nothing Or facility_Address2 = "") Then
                        M_SrvFac_Address = GetSegment("N3_Facility")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    ElseIf facility_Address1 <> Nothing And facility_Address1 <> "" And facility_Address2 <> Nothing And facility_Address2 <> "" Then
                        M_SrvFac_Address = GetSegment("N3_Facility")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    Else
                        M_SrvFac_Address = ""
                    End If

                    ' N4 needs city, state and zip all present; if any one is blank, the segment
                    ' and its line count are both dropped.
                    If facility_City <> Nothing And facility_City <> "" And facility_state_id <> Nothing And facility_state_id <> "" And facility_Zip <> Nothing And facility_Zip <> "" Then
                        M_SrvFacCSZ_N4 = GetSegment("N4_Facility")
                        My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    Else
                        M_SrvFacCSZ_N4 = ""
                    End If

                    M_SrvFac_SecIdentity = ""

                    M_OthPayrName_NM = ""

                    ' SEGMENT5 to SEGMENT8 hold this claim's subscriber, payer, claim, and
                    ' provider and facility text. Any field set to an empty string above adds
                    ' nothing to them.
                    SEGMENT5 = Trim(M_Subscbr_HL2) & Trim(M_SubscbrInfo_SBRP) & Trim(M_SubscbrName_NMIL) & Trim(M_SubscbrAdd_N3) & Trim(M_SubscbrCSZ_N4)
                    SEGMENT6 = Trim(M_SubscbrDMG_D8) & Trim(M_PayrName_NM) & Trim(M_RespPrtyAdd_N3) & Trim(M_RespPrtyCSZ_N4)
                    SEGMENT7 = Trim(M_PatClaim_CLM) & Trim(M_Current_Illness_Date) & _
                        Trim(M_Similar_Illness_Date) & Trim(M_From_Disability_Date) & _
                        Trim(M_To_Disability_Date) & Trim(M_AdmissionDt_DTP435) & _
                        Trim(M_DischargeDt_DTP096) & Trim(M_AmtRecd) & Trim(M_LabCharges) & _
                        Trim(M_PriorAuthNum) & Trim(M_CLIA_2300) & Trim(M_Diagnosis_HI)

                    '=========Checking for Repetition
                    SEGMENT8 = Trim(M_RefDocName_NMDN) & Trim(M_RenDocName_NM82) & Trim(M_RenSplty_PRVPE) & _
                        M_RenProv_SecIdentity & M_RenProv_SecIdentity2 & Trim(M_SrvFac_Location) & _
                        Trim(M_SrvFac_Address) & Trim(M_SrvFacCSZ_N4) & Trim(M_SrvFac_SecIdentity)
                End If

                ' The service-line work from here on runs for every row, whether or not a new
                ' claim was opened above.
                M_ServiceDt_Frm = Utility.GetDate(from_Date)
                M_ServiceDt_To = Utility.GetDate(to_Date)
                '-------------------------------
                M_ServiceDt_DTP472 = GetSegment("DTP_472")
                My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                ' LX takes the claim's current line number from settings, and settings then hold
                ' the next number. For example, a claim spanning three rows gets LX 1, 2 and 3.
                M_CPT_No = My.Settings.M_CPT_No
                M_ServiceLine_LX = GetSegment("LX")


                My.Settings.M_CPT_No = M_CPT_No + 1
                My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                ' M_ICD lists which of the four diagnosis slots are filled, joined by colons. If
                ' diag1 and diag3 are filled the result is "1:3", if only diag2 is filled it is
                ' "2", and if none are filled it stays an empty string.
                M_ICD = ""

                If Len(pv_diag1) > 0 Then
                    M_ICD = "1"
                End If

                If Len(pv_diag2) > 0 Then
                    If Len(M_ICD) > 0 Then
                        M_ICD = M_ICD & ":2"
                    Else
                        M_ICD = "2"
                    End If
                End If

                If Len(pv_diag3) > 0 Then
                    If Len(M_ICD) > 0 Then
                        M_ICD = M_ICD & ":3"
                    Else
                        M_ICD = "3"
                    End If
                End If

                If Len(pv_diag4) > 0 Then
                    If Len(M_ICD) > 0 Then
                        M_ICD = M_ICD & ":4"
                    Else
                        M_ICD = "4"
                    End If
                End If

                ' The emergency indicator becomes "Y" for any nonzero value and stays empty
                ' otherwise.
                If emergency <> 0 And emergency <> Nothing Then
                    M_Emergency_Indicator = "Y"
                Else
                    M_Emergency_Indicator = ""
                End If

                ' Each branch of this chain makes the same call, building SV1 and adding one line
                ' to M_LineCount.
                If (modifier1 <> "" Or modifier1 <> Nothing) And (modifier2 <> "" Or modifier2 <> Nothing) And (modifier3 <> "" Or modifier3 <> Nothing) And (modifier4 <> "" Or modifier4 <> Nothing) Then
                    M_Service = GetSegment("SV1")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1

                ElseIf (modifier1 <> "" Or modifier1 <> Nothing) And (modifier2 <> "" Or modifier2 <> Nothing) And (modifier3 <> "" Or modifier3 <> Nothing) And (modifier4 = "" Or modifier4 = Nothing) Then
                    M_Service = GetSegment("SV1")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                ElseIf (modifier1 <> "" Or modifier1 <> Nothing) And (modifier2 <> "" Or modifier2 <> Nothing) And (modifier3 = "" Or modifier3 = Nothing) And (modifier4 = "" Or modifier4 = Nothing) Then
                    M_Service = GetSegment("SV1")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                ElseIf (modifier1 <> "" Or modifier1 <> Nothing) And (modifier2 = "" Or modifier2 = Nothing) And (modifier3 = "" Or modifier3 = Nothing) And (modifier4 = "" Or modifier4 = Nothing) Then
                    M_Service = GetSegment("SV1")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                Else
                    M_Service = GetSegment("SV1")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                End If

                ' A line note is built only when bill_notes is not blank and is not the word
                ' "None". The same test then decides whether the note is appended to the LX text.
                If (Trim(bill_notes <> "") And bill_notes <> Nothing) And Not (Trim(bill_notes) = "None") Then
                    M_LineNote = GetSegment("NTE")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                End If

                If (Trim(bill_notes <> "") And bill_notes <> Nothing) And Not (Trim(bill_notes) = "None") Then
                    M_LXSegment = Trim(M_ServiceLine_LX) & Trim(M_Service) & Trim(M_ServiceDt_DTP472) & Trim(M_LineNote)
                Else
                    M_LXSegment = Trim(M_ServiceLine_LX) & Trim(M_Service) & Trim(M_ServiceDt_DTP472)
                End If

                ' Trim turns both counters into text before they are compared. On every row except
                ' the one where M_Rows equals mrowcount, SEGMENT9 takes this service line and
                ' SEGMENT10 is cleared before the trailer test below can fill it.
                If Trim(My.Settings.M_Rows) <> Trim(mrowcount) Then
                    SEGMENT9 = M_LXSegment
                    SEGMENT10 = ""
                End If

                ' Trailers go on the row where M_Rows + 1 equals mrowcount. For example, with
                ' mrowcount 3 the rows are numbered 0, 1 and 2, so SE, GE and IEA are built on row
                ' 2. Only SE adds to M_LineCount.
                If Trim(My.Settings.M_Rows + 1) = Trim(mrowcount) Then

                    M_SETrailer = GetSegment("SE")
                    My.Settings.M_LineCount = My.Settings.M_LineCount + 1
                    M_GETrailer = GetSegment("GE")
                    M_IEATrailer = GetSegment("IEA")

                    SEGMENT10 = Trim(M_SETrailer) & Trim(M_GETrailer) & Trim(M_IEATrailer)

                End If

                ' Both counters advance before the row's text is joined, so the next pass reads
                ' the next table row.
                My.Settings.M_Rows = My.Settings.M_Rows + 1

                My.Settings.curRowIndex = My.Settings.curRowIndex + 1

                ' The row's text is all ten segment groups in order. It is appended to the batch,
                ' and strClaimSegment is cleared for the next pass.
                strClaimSegment = SEGMENT1 & SEGMENT2 & SEGMENT3 & SEGMENT4 & SEGMENT5 & SEGMENT6 & SEGMENT7 & SEGMENT8 & SEGMENT9 & SEGMENT10

                strAllBatchCliams = strAllBatchCliams & strClaimSegment
                strClaimSegment = ""

            End While

            ' The whole batch is trimmed and handed over in one call, only after the loop has
            ' finished every row.
            Utility.edi_segment(0, Trim(strAllBatchCliams))
            '----------------------------------------------------
            'END STD 837 FILE CREATION
            '_____________________________________________________

        Catch ex As Exception
            ' The exception message is logged under the class and method name, and the False
            ' return tells the caller the batch was not produced.
            Utility.Logging("Exception: Std837X098 -> GenerateMedicareEDIReport - " & ex.Message)
            Return False
        End Try

        Return True
    End Function

End Class
