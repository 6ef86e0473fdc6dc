' Builds one outgoing segment line at a time for the 837 claim file: the caller passes a segment
' name, and the matching Case creates that segment's builder object, copies values from this
' class's fields into it and returns the object's Transaction string. Every value comes from state
' shared across the partial class (curReport, the claim, provider and patient fields, and the
' DTPTag, AMTTag and REFTag selectors), so callers must load those fields before asking for a
' segment. Most cases branch on curReport = "MEDICARE" to pick different sources or tags. A few
' cases also write to My.Settings, so the order in which segments are requested matters. Option
' Strict Off lets the literal -111 and the Utility.GetDate results convert implicitly to whatever
' types the segment properties declare.
Option Strict Off
Option Explicit On
Partial Class Std837X098

    ''' <summary>
    ''' Returns the text built by the chosen segment object's Transaction property; it never throws
    ''' for an unknown name and instead logs and returns a message string.
    ''' </summary>
    Private Function GetSegment(ByVal className As String) As String

        Select Case className
            Case "ISA"
                Dim isaSeg As New ISA        ' ---- ISA segment
                ' The MEDICARE interchange uses M_SourceID and M_CarrierID with qualifier "27".
                ' Any other report uses edi_userid and CARRIER_ID padded to 15 characters, with
                ' qualifier "33".
                If curReport = "MEDICARE" Then
                    ' These IDs are assigned as they are, without the 15-character padding the
                    ' other branch applies.
                    isaSeg.InterChangeSenderID = M_SourceID      ' Interchange Sender ID
                    isaSeg.InterChangeReceiverID = M_CarrierID   ' Interchange Receiver ID
                    '****************************************************************************************
                    '   Description    : Indicator to designate whether EDI data is test, production,
                    '                  : or information
                    '   Value Id       : T (Test)
                    '   Max            : P (Production)
                    '                  : I (Information)
                    '   Length         : 1/1
                    '****************************************************************************************
                    isaSeg.UsageIndicator = TEST_INDICATOR
                    ' The usage indicator, control number, version "00401" and date are the same
                    ' in both branches; only the IDs and the qualifier differ.
                    isaSeg.InterchangeNumber = INTERCHANGE_NUMBER ' Interchange Control Number
                    isaSeg.InterchangeQualifier = "27"            ' Interchange ID Qualifier
                    isaSeg.InterchangeVersion = "00401"           ' Interchange Control Version Number
                    isaSeg.InterchangeDate = m_SysDate
                Else

                    ' Pads the trimmed ID on the right to exactly 15 characters: a 5-character
                    ' "ABC12" gets Space(10). The trimmed value must be 15 characters or fewer,
                    ' because Space raises an exception for a negative count.
                    isaSeg.InterChangeSenderID = Trim(edi_userid) & Space(15 - Len(Trim(edi_userid)))
                    isaSeg.InterChangeReceiverID = Trim(CARRIER_ID) & Space(15 - Len(Trim(CARRIER_ID)))  ' Interchange Receiver ID
                    '****************************************************************************************
                    '   Description : Indicator to designate whether EDI data is test, production,
                    '               : or information
                    '   Value Id    : T (Test)
                    '   Max         : P (Production)
                    '               : I (Information)
                    '   Length      : 1/1
                    '****************************************************************************************
                    isaSeg.UsageIndicator = TEST_INDICATOR
                    isaSeg.InterchangeNumber = INTERCHANGE_NUMBER ' Interchange Control Number
                    isaSeg.InterchangeQualifier = "33"            ' Interchange ID Qualifier
                    isaSeg.InterchangeVersion = "00401"           ' Interchange Control Version Number
                    isaSeg.InterchangeDate = m_SysDate
                End If
                ' Both branches end here, so any property left unset in a branch reaches
                ' Transaction with its default value.
                GetSegment = isaSeg.Transaction

            Case "GS"
                Dim gsSeg As New GS        '----   GS segment
                gsSeg.GSSourceID = SOURCE_ID          '       Application Sender's Code
                gsSeg.GSCarrierID = CARRIER_ID        '       Application Receiver's Code
                gsSeg.GSDate = m_SysDate              '       Date
                ' The GS builder receives the same m_SysDate as the envelope header, so the dates
                ' match within one run.
                GetSegment = gsSeg.Transaction

            Case "ST"
                Dim stSeg As New ST        '----    ST Segment
                ' The same TRANSACTION_SET_NUMBER is used again by the SE case, which keeps the
                ' opening and closing numbers in step.
                stSeg.TransactionSetNum = TRANSACTION_SET_NUMBER  '   Transaction Set Control Number
                GetSegment = stSeg.Transaction

            Case "BHT"
                Dim bhtSeg As New BHT      '----    BHT Segment
                bhtSeg.TransactionDate = m_SysDate                '   Date
                GetSegment = bhtSeg.Transaction

            Case "REF_87"
                Dim ref_87Seg As New REF_87        '---- REF*87 Segment
                ' This segment always carries TEST_INDICATOR. For reports other than MEDICARE,
                ' ReportTag is set to an empty string.
                ref_87Seg.TestIndicator = TEST_INDICATOR
                If curReport = "MEDICARE" Then
                    ref_87Seg.ReportTag = "MEDICARE"
                Else
                    ref_87Seg.ReportTag = ""
                End If
                GetSegment = ref_87Seg.Transaction

            Case "NM1_41"
                Dim nm1_41Seg As New NM1_41         '----    NM1_41 Segment
                nm1_41Seg.SubmitterName = SUBMITTER_NAME  '   Organization Name
                nm1_41Seg.SubmitterSourceId = SOURCE_ID
                GetSegment = nm1_41Seg.Transaction

            Case "PER"
                Dim perSeg As New PER        '----    PER Segment
                perSeg.SubmitterName = SUBMITTER_NAME
                perSeg.SubmitterPhone = SUBMITTER_PHONE
                GetSegment = perSeg.Transaction

            Case "NM1_40"
                Dim nm1_40Seg As New NM1_40        '----    NM1_40 Segment
                nm1_40Seg.ReceiverName = RECEIVER_NAME           ' Organization Name
                nm1_40Seg.CarrierID = CARRIER_ID                 ' Identification Code
                GetSegment = nm1_40Seg.Transaction

            Case "HL"
                Dim hlSeg As New HL        '----    HL Segment
                ' The HL counter is read from My.Settings, not from a field, so whatever advances
                ' it must store the new value there before this call. HL_Subscrbr later reads the
                ' same setting as its parent number.
                hlSeg.M_HL_Ctr = My.Settings.M_HLCtr
                GetSegment = hlSeg.Transaction

            Case "PRV_BI"
                Dim prvSeg As New PRV      '---- PRV Segment
                ' PRV_BI and PRV_PE share the PRV class and doc_ssn; only PRVTag ("BI" or "PE")
                ' tells them apart.
                prvSeg.DocSSN = doc_ssn
                prvSeg.PRVTag = "BI"
                GetSegment = prvSeg.Transaction

            Case "NM1_85"
                Dim nm1_85Seg As New NM1_85        '----    NM1_85 Segment
                nm1_85Seg.BillingName = BILLING_NAME            ' Last or Organizational Name
                nm1_85Seg.BillingProviderNpi = BILL_PROVIDER_NPI   'Identification Code
                ' The entity qualifier is fixed at "XX" for every billing provider, whatever the
                ' report.
                nm1_85Seg.BillingIdentity = "XX"                ' Entity Identifier Code
                GetSegment = nm1_85Seg.Transaction

            Case "N3_BillingProvider"
                Dim n3Seg As New N3_BillingProvider        '----    N3_BillingProvider Segment
                n3Seg.Address1 = BILLING_ADDRESS1            '      Billing Provider Address
                n3Seg.Address2 = BILLING_ADDRESS2            '      Billing Provider additional Address
                GetSegment = n3Seg.Transaction

            Case "N4_BillingProvider"
                Dim n4Seg As New N4_BillingProvider        '----    N4_BillingProvider Segment

                n4Seg.City = BILLING_CITY                  ' Billing Provider City name
                n4Seg.State = BILLING_STATE                '  Billing Provider State code
                n4Seg.ZipCode = BILLING_ZIP_CODE           '  Billing Provider Zipcode
                GetSegment = n4Seg.Transaction

            Case "REF_1C"
                ' REF_1C and REF_1B share the REF class. The only differences are the qualifier
                ' and, for 1B, how PracticeTypeId is chosen.
                Dim ref_1cSeg As New REF      '---- REF*1C Segment
                ref_1cSeg.RefIdentQualifer = "1C"
                ref_1cSeg.PracticeTypeId = PRACTICE_TYPEID
                ref_1cSeg.BillingProVNum = BILLING_PROVIDER_NUM
                ref_1cSeg.RenDocNum = ren_doc_pnum
                GetSegment = ref_1cSeg.Transaction

            Case "REF_1B"
                Dim ref_1bSeg As New REF      '---- REF*1B Segment
                ref_1bSeg.RefIdentQualifer = "1B"
                ' When REFTag is empty, the real PRACTICE_TYPEID is passed. Any non-empty REFTag
                ' replaces it with the fixed value -111, which the REF class then receives.
                If REFTag = "" Then
                    ref_1bSeg.PracticeTypeId = PRACTICE_TYPEID
                Else
                    ref_1bSeg.PracticeTypeId = -111
                End If
                ref_1bSeg.BillingProVNum = BILLING_PROVIDER_NUM
                ref_1bSeg.RenDocNum = ren_doc_pnum
                GetSegment = ref_1bSeg.Transaction

            Case "REF_EI_or_SY"
                Dim refSeg As New REF_EI_or_SY
                ' The tax ID and its type are passed as a pair; the REF_EI_or_SY class receives
                ' BILLING_TAXID_TYPE as well as the number.
                refSeg.TaxID = BILLING_TAXID
                refSeg.TaxIDType = BILLING_TAXID_TYPE
                GetSegment = refSeg.Transaction

            Case "NM1_87"
                Dim nm1_87Seg As New NM1_87
                nm1_87Seg.Pay2ProviderName = PAY2PROVIDER_NAME
                ' The pay-to segment reuses BILL_PROVIDER_NPI, so the pay-to and billing providers
                ' carry the same NPI.
                nm1_87Seg.BillProviderNpi = BILL_PROVIDER_NPI
                GetSegment = nm1_87Seg.Transaction

            Case "N3_PayToProdiver"
                ' This Case label and class name must match the spelling "Prodiver" exactly,
                ' because Select Case compares the strings literally.
                Dim n3Seg As New N3_PayToProdiver        '----    N3_PayToProdiver Segment
                n3Seg.Address1 = PAY2PROVIDER_ADDRESS1            '      Pay-to Provider Address
                n3Seg.Address2 = PAY2PROVIDER_ADDRESS2            '      Pay-to Provider additional Address
                GetSegment = n3Seg.Transaction

            Case "N4_PayToProdiver"
                Dim n4Seg As New N4_PayToProdiver

                n4Seg.City = PAY2PROVIDER_CITY                  ' Pay-to Provider City name
                n4Seg.State = PAY2PROVIDER_STATE                '  Pay-to Provider State code
                n4Seg.ZipCode = PAY2PROVIDER_ZIP_CODE           '  Pay-to Provider Zipcode

                GetSegment = n4Seg.Transaction

            Case "HL_Subscrbr"
                Dim hlSubScSeg As New HL_Subscrbr         '----    HL Segment for Subscriber
                ' For MEDICARE, the subscriber's ID and parent come from the class fields M_HL_Ctr
                ' and M_ProvHL_No. Otherwise they come from My.Settings, so the parent is the same
                ' M_HLCtr value that the HL case last emitted.
                If curReport = "MEDICARE" Then
                    hlSubScSeg.HL01 = M_HL_Ctr               '             Hierarchical ID Number
                    hlSubScSeg.HL02 = M_ProvHL_No            '             Provider HL Parent No
                Else
                    hlSubScSeg.HL01 = My.Settings.M_HLSubCtr       '             Hierarchical ID Number
                    hlSubScSeg.HL02 = My.Settings.M_HLCtr          '             Provider HL Parent No
                End If

                GetSegment = hlSubScSeg.Transaction

            Case "SBR"
                Dim sbrSeg As New SBR        '----    SBR Segment
                If curReport = "MEDICARE" Then
                    ' SBR09 is the only value set here: "MB" for MEDICARE and "BL" for every other
                    ' report.
                    sbrSeg.SBR09 = "MB"

                Else
                    sbrSeg.SBR09 = "BL"
                End If
                GetSegment = sbrSeg.Transaction

            Case "NM1_IL"
                Dim nm1_ilSeg As New NM1_IL       '----    NM1_IL Segment
                nm1_ilSeg.LastName = Last_Name
                nm1_ilSeg.FirstName = First_Name
                nm1_ilSeg.MiddletName = Middle_Name
                ' ins_num is also sent as INSNUM in NM1_OtherPayer, so the subscriber and
                ' other-payer segments share one insurance number.
                nm1_ilSeg.InsNumber = ins_num
                GetSegment = nm1_ilSeg.Transaction

            Case "N3_Subscrbr"
                Dim n3_SCSeg As New N3_Subscrbr         '----    N3_Subscriber Segment
                n3_SCSeg.Address1 = Address1
                n3_SCSeg.Address2 = Address2
                GetSegment = n3_SCSeg.Transaction

            Case "N4_Subscrbr"
                Dim n4_Scseg As New N4_Subscrbr  '----   N4_Subscriber Segment
                n4_Scseg.City = city
                n4_Scseg.State = state
                n4_Scseg.ZipCode = zip_code
                GetSegment = n4_Scseg.Transaction

            Case "DMG"
                Dim dmgSeg As New DMG          '----    DMG Segment
                ' The birth date passes through Utility.GetDate, the same conversion applied to
                ' every date field in this method.
                dmgSeg.Sub_dob1 = Utility.GetDate(sub_dob1)
                dmgSeg.SexIndicator = sex
                GetSegment = dmgSeg.Transaction

            Case "NM1_PR"
                Dim nm1_prSeg As New NM1_PR    '----    NM1_PR Segment
                ' The name comes from prinsname in both branches. The identification code is
                ' prinsstate for MEDICARE and CARRIER_ID otherwise.
                If curReport = "MEDICARE" Then
                    nm1_prSeg.NM103 = prinsname   ' Last or Organizational Name
                    nm1_prSeg.NM109 = prinsstate 'Identification Code
                    nm1_prSeg.Tag = "MEDICARE"
                Else
                    nm1_prSeg.NM103 = prinsname '  Last or Organizational Name
                    nm1_prSeg.NM109 = CARRIER_ID   ' Identification Code
                    nm1_prSeg.Tag = "HIGHMARK"
                End If

                GetSegment = nm1_prSeg.Transaction

            Case "CLM"
                Dim clmSeg As New CLM        '----    CLM Segment
                ' CLMTag only chooses the report tag; parent_type, total_claim and pos_code are
                ' set the same way for every report.
                If curReport = "MEDICARE" Then
                    clmSeg.CLMTag = "MEDICARE"
                Else
                    clmSeg.CLMTag = "HIGHMARK"
                End If

                clmSeg.ParentType = parent_type
                clmSeg.TotalClaim = total_claim
                clmSeg.PosCode = pos_code

                GetSegment = clmSeg.Transaction

            Case "DTP"
                Dim dtpSeg As New DTP            '  DTP Segment
                ' The tag is set before the date is chosen. A DTPTag outside the six listed codes
                ' still sends its tag but leaves DTP_Date unassigned. For example, "435" takes
                ' pv_from_hosp_date and "096" takes pv_to_hosp_date.
                dtpSeg.DTP_TAG = DTPTag
                If DTPTag = "431" Then 'accident Date or onset Date
                    dtpSeg.DTP_Date = Utility.GetDate(Illness_date)
                ElseIf DTPTag = "435" Then
                    dtpSeg.DTP_Date = Utility.GetDate(pv_from_hosp_date)
                ElseIf DTPTag = "438" Then
                    dtpSeg.DTP_Date = Utility.GetDate(same_illness_date)
                ElseIf DTPTag = "360" Then
                    dtpSeg.DTP_Date = Utility.GetDate(from_disability_date)
                ElseIf DTPTag = "361" Then
                    dtpSeg.DTP_Date = Utility.GetDate(to_disability_date)
                ElseIf DTPTag = "096" Then
                    dtpSeg.DTP_Date = Utility.GetDate(pv_to_hosp_date)
                End If
                GetSegment = dtpSeg.Transaction


            Case "AMT"
                Dim amtSeg As New AMT           '  AMT Segment
                ' F5 always uses total_amtrecd. NE uses lab_charges for MEDICARE and total_amtrecd
                ' otherwise. Any other AMTTag leaves AMT_VALUE unassigned.
                amtSeg.AMT_TAG = AMTTag
                If AMTTag = "F5" Then
                    amtSeg.AMT_VALUE = total_amtrecd 'patient amount paid
                ElseIf AMTTag = "NE" Then
                    If curReport = "MEDICARE" Then
                        amtSeg.AMT_VALUE = lab_charges 'patient lab_charges
                    Else
                        amtSeg.AMT_VALUE = total_amtrecd
                    End If
                End If
                GetSegment = amtSeg.Transaction

            Case "REF_G1"
                Dim ref_G1 As New REF_G1_or_X4        '  REF_G1_or_X4 Segment
                ' REF_G1 and REF_X4 both send Prior_Auth_Number through the same class; only
                ' REFTag differs.
                ref_G1.PriorAuthNumber = Prior_Auth_Number
                ref_G1.REFTag = "G1"
                GetSegment = ref_G1.Transaction

            Case "REF_X4"
                Dim ref_x4 As New REF_G1_or_X4        '  REF_G1_or_X4 Segment
                ref_x4.PriorAuthNumber = Prior_Auth_Number
                ref_x4.REFTag = "X4"
                GetSegment = ref_x4.Transaction

            Case "HI"
                Dim hiSeg As New HI          '  HI Segment
                hiSeg.Diag1 = pv_diag1
                hiSeg.Diag2 = pv_diag2
                hiSeg.Diag3 = pv_diag3
                hiSeg.Diag4 = pv_diag4
                ' The four diagnosis codes are set the same way for both reports; the tag only
                ' picks the report variant inside HI.
                If curReport = "MEDICARE" Then
                    hiSeg.HITag = "MEDICARE"
                Else
                    hiSeg.HITag = "HIGHMARK"
                End If
                GetSegment = hiSeg.Transaction

            Case "NM1_DN"
                Dim nm1_dnSeg As New NM1_DN        '  NM1_DN Segment
                nm1_dnSeg.RefDocLname = ref_doc_lname
                nm1_dnSeg.RefDocFname = ref_doc_fname
                nm1_dnSeg.RefPhyNpi = REF_PHY_NPI
                If curReport = "MEDICARE" Then
                    nm1_dnSeg.NM1Tag = "MEDICARE"
                Else
                    nm1_dnSeg.NM1Tag = "HIGHMARK"
                End If
                GetSegment = nm1_dnSeg.Transaction

            Case "REF_1G"
                ' Only the qualifier "1G" and RefDocUpin are set here. The practice type, billing
                ' number and rendering-doctor fields that the other REF cases fill stay at their
                ' defaults.
                Dim ref_1g As New REF
                ref_1g.RefIdentQualifer = "1G"
                ref_1g.RefDocUpin = ref_doc_Upin
                GetSegment = ref_1g.Transaction

            Case "NM1_82"
                Dim nm1_82Seg As New NM1_82         '----    NM1_82 Segment
                nm1_82Seg.RenDocLname = ren_doc_lname
                nm1_82Seg.RenDocFname = ren_doc_fname
                nm1_82Seg.RenPhyNpi = REN_PHY_NPI
                GetSegment = nm1_82Seg.Transaction


            Case "PRV_PE"
                Dim prvSeg As New PRV      '---- PRV Segment
                prvSeg.DocSSN = doc_ssn
                prvSeg.PRVTag = "PE"
                GetSegment = prvSeg.Transaction

            Case "NM1_FA_WithFacilityName"
                Dim nm1_faSeg As New NM1_FA        '  NM1_FA Segment
                ' Both branches import the facility name. The non-MEDICARE branch also sends
                ' SRV_FACILITY_NPI and saves the name in My.Settings.M_LastSrvFacility for later
                ' use.
                If curReport = "MEDICARE" Then
                    nm1_faSeg.ImportFacilityName = "YES"
                    nm1_faSeg.FacilityName = facility_Name
                    nm1_faSeg.facilityReportTag = "MEDICARE"
                Else
                    nm1_faSeg.ImportFacilityName = "YES"
                    nm1_faSeg.FacilityName = facility_Name
                    nm1_faSeg.FacilityNumber = SRV_FACILITY_NPI
                    My.Settings.M_LastSrvFacility = facility_Name
                    nm1_faSeg.facilityReportTag = "HIGHMARK"
                End If
                GetSegment = nm1_faSeg.Transaction

            Case "NM1_FA_WithoutFacilityName"
                Dim nm1_faSeg As New NM1_FA        '  NM1_FA Segment
                ' For reports other than MEDICARE, the billing name stands in for the facility,
                ' cut to 35 characters. Left returns the whole string when it is shorter, so a
                ' 50-character name becomes 35 characters and a 20-character name is unchanged.
                ' That same value is saved to M_LastSrvFacility.
                If curReport = "MEDICARE" Then

                    nm1_faSeg.ImportFacilityName = "NO"
                    nm1_faSeg.FacilityName = facility_Name
                    nm1_faSeg.facilityReportTag = "MEDICARE"
                Else
                    nm1_faSeg.ImportFacilityName = "NO"
                    nm1_faSeg.FacilityName = Left(BILLING_NAME, 35)
                    My.Settings.M_LastSrvFacility = Left(BILLING_NAME, 35)
                    nm1_faSeg.facilityReportTag = "HIGHMARK"
                End If
                GetSegment = nm1_faSeg.Transaction

            Case "N3_Facility"
                Dim n3_fa As New N3_Facility        '      N3_Facility Segment
                n3_fa.Address1 = facility_Address1
                n3_fa.Address2 = facility_Address2
                GetSegment = n3_fa.Transaction

            Case "N4_Facility"
                Dim n4_fa As New N4_Facility        '      N4_Facility Segment
                n4_fa.City = facility_City
                n4_fa.State = facility_state_id
                n4_fa.ZipCode = facility_Zip
                GetSegment = n4_fa.Transaction

            Case "REF_Facility"
                Dim Ref_fa As New REF_Facility         ' REF_Facility Segment
                ' Both reports send facility_Number. The non-MEDICARE branch also passes the
                ' billing provider number, practice type and rendering-doctor number.
                If curReport = "MEDICARE" Then
                    Ref_fa.FacilityNum = facility_Number
                    Ref_fa.FaciltyReportTag = "MEDICARE"
                Else
                    Ref_fa.FaciltyReportTag = "HIGHMARK"
                    Ref_fa.FacilityNum = facility_Number
                    Ref_fa.FaciltyBillingPrvNum = BILLING_PROVIDER_NUM
                    Ref_fa.FaciltyPracticeTypeID = PRACTICE_TYPEID
                    Ref_fa.FaciltyRenDocPNum = ren_doc_pnum
                End If
                GetSegment = Ref_fa.Transaction

            Case "DTP_472"
                Dim dtp_fa As New DTP_472         '  DTP Segment for Facility
                ' The service range is converted from from_Date and to_Date separately; nothing
                ' here checks that they are in order.
                dtp_fa.FromDate = Utility.GetDate(from_Date)
                dtp_fa.ToDate = Utility.GetDate(to_Date)
                GetSegment = dtp_fa.Transaction

            Case "LX"
                Dim lxSeg As New LX                  '  LX Segment
                ' The line number is taken from M_CPT_No, so the caller must advance it between
                ' service lines.
                lxSeg.CPT_NO = M_CPT_No
                GetSegment = lxSeg.Transaction

            Case "SV1"
                Dim sv1Seg As New SV1                '  SV1 Segment
                ' MEDICARE lines pass M_ICD and M_Emergency_Indicator. Other reports pass the four
                ' claim diagnoses and emergency instead. Modifiers, units, code and charges are
                ' the same in both branches.
                If curReport = "MEDICARE" Then
                    sv1Seg.Modifier_1 = modifier1
                    sv1Seg.Modifier_2 = modifier2
                    sv1Seg.Modifier_3 = modifier3
                    sv1Seg.Modifier_4 = modifier4
                    sv1Seg.TotalUnits = units
                    sv1Seg.CptCode = cpt_code
                    sv1Seg.CptCharges = cpt_charges
                    sv1Seg.ICD = M_ICD
                    sv1Seg.EmergencyIndicator = M_Emergency_Indicator
                    sv1Seg.SV1ReportTag = "MEDICARE"
                Else
                    sv1Seg.Diag_1 = pv_diag1
                    sv1Seg.Diag_2 = pv_diag2
                    sv1Seg.Diag_3 = pv_diag3
                    sv1Seg.Diag_4 = pv_diag4

                    sv1Seg.Modifier_1 = modifier1   '       Modifier 1
                    sv1Seg.Modifier_2 = modifier2   '       Modifier 2
                    sv1Seg.Modifier_3 = modifier3   '       Modifier 3
                    sv1Seg.Modifier_4 = modifier4   '       Modifier 4

                    sv1Seg.TotalUnits = units
                    sv1Seg.CptCode = cpt_code
                    sv1Seg.CptCharges = cpt_charges
                    sv1Seg.EmergencyIndicator = emergency
                    sv1Seg.SV1ReportTag = "HIGHMARK"
                End If
                GetSegment = sv1Seg.Transaction

            Case "NM1_OtherPayer"
                Dim nm1_secIns As New NM1_OtherPayer          '  NM1_OtherPayer Segment
                nm1_secIns.INSNUM = ins_num
                nm1_secIns.SECINS_NAME = secinsname
                GetSegment = nm1_secIns.Transaction
            Case "NTE"
                Dim nteSeg As New NTE
                nteSeg.BillNotes = bill_notes
                GetSegment = nteSeg.Transaction

            Case "SE"
                Dim seSeg As New SE               '---- SE segment
                ' The line count is read from My.Settings.M_LineCount, so it must already include
                ' every segment written before this one.
                seSeg.LineCount = My.Settings.M_LineCount
                seSeg.TransactionSetNo = TRANSACTION_SET_NUMBER
                ' Each SE request appends TRANSACTION_SET_NUMBER to the stored file name. If the
                ' name is "CLM" and the number is "0001", it becomes "CLM0001", and a second SE
                ' call would append the number again.
                My.Settings.M_EDIFileName = My.Settings.M_EDIFileName & TRANSACTION_SET_NUMBER
                GetSegment = seSeg.Transaction

            Case "GE"
                Dim geSeg As New GE
                ' GE is built with no properties assigned, so everything it emits comes from its
                ' own defaults.
                GetSegment = geSeg.Transaction

            Case "IEA"
                Dim ieaSeg As New IEA
                ' The closing number reuses INTERCHANGE_NUMBER, the same value the ISA case sends,
                ' so the two agree.
                ieaSeg.InterchangeNumber = INTERCHANGE_NUMBER
                GetSegment = ieaSeg.Transaction

            Case Else
                ' Unknown names are logged and answered with a plain message string. Callers that
                ' write the result straight to the file would write this message as a segment.
                Utility.Logging("Std837X098 -> GetSegment - " & className & " - Unsupported segment encountered")
                GetSegment = "RequiredSegment is not supported (implemented) in this version"
        End Select
    End Function

End Class
