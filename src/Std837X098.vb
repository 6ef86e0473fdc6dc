Imports System.IO
Imports System.Data.SqlClient

Partial Friend Class Std837X098
    ''' <summary>
    ''' Every field lives as long as the instance, so a value set for one claim stays in place for
    ''' the next unless it is reassigned. Per-claim fields need to be overwritten or cleared before
    ''' each claim is built. Fields declared with Dim are private to the class and hold Nothing
    ''' until set.
    ''' </summary>
    Private Utility As New DataUtility
    ''' <summary>
    ''' curReport is the only String field. Every other field is Object and accepts any value
    ''' without conversion when assigned, so a wrong type only shows up where the value is used.
    ''' </summary>
    Private curReport As String = ""

    Dim DTPTag As Object
    Dim AMTTag As Object
    Dim REFTag As Object
    Dim strClaimSegment As Object
    Dim strAllBatchCliams As Object
    Dim m_SysDate As Object
    Dim M_CPT_No As Object
    ''' <summary>
    ''' In X12 the element separator and the segment terminator must never occur inside an element
    ''' value, so any value written between them has to be free of both characters, or a reader will
    ''' split the segment at the wrong place.
    ''' </summary>
    Dim M_Seperator As Object
    Dim M_LineSeperator As Object
    Dim M_SourceID As Object
    Dim M_CarrierID As Object
    Dim ins_id2 As Object
    Dim First_Name As Object
    Dim Middle_Name As Object
    Dim Last_Name As Object
    Dim credentials As Object
    Dim SSN_Number As Object
    Dim birth_date As Object
    Dim sex As Object
    Dim Address1 As Object
    Dim Address2 As Object
    Dim city As Object
    Dim state As Object
    Dim zip_code As Object
    Dim phone1 As Object
    Dim parent_type As Object
    Dim pv_visit_date As Object
    Dim pv_to_hosp_date As Object
    Dim pv_from_hosp_date As Object
    ''' <summary>
    ''' Only four diagnosis slots are held per claim.
    ''' </summary>
    Dim pv_diag1 As Object
    Dim pv_diag2 As Object
    Dim pv_diag3 As Object
    Dim pv_diag4 As Object
    Dim cpt_code As Object
    Dim cpt_charges As Object
    Dim doc_fname As Object
    Dim doc_lname As Object
    Dim doc_cred As Object
    Dim doc_ssn As Object
    Dim doc_add1 As Object
    Dim doc_add2 As Object
    Dim doc_city As Object
    Dim doc_state As Object
    Dim doc_zip As Object
    Dim doc_phone1 As Object
    Dim i_name As Object
    Dim i_address1 As Object
    Dim i_address2 As Object
    Dim i_city As Object
    Dim i_state As Object
    Dim i_zipcode As Object
    Dim i_phone1 As Object
    Dim i_phone2 As Object
    Dim pos_code As Object
    Dim mrowcount As Object
    Dim lab_charges As Object
    ''' <summary>
    ''' CLM02 must equal the sum of the claim's line charges, so lines of 100.00 and 50.00 give
    ''' 150.00. These fields are Object, and Visual Basic's + joins two String values rather than
    ''' adding them, so "100" + "50" would give "10050". Amounts have to be numeric before they are
    ''' summed.
    ''' </summary>
    Dim total_claim As Object
    Dim total_amtrecd As Object
    Dim prinsname As Object
    Dim prinsadd1 As Object
    Dim prinsadd2 As Object
    Dim prinscity As Object
    Dim prinsstate As Object
    Dim prinsphone1 As Object
    Dim prinszip As Object
    ''' <summary>
    ''' The second-payer group here and in ins_plan2, policy_num2 and the sub_*2 fields is not
    ''' cleared between claims. A claim with no second payer still finds the previous claim's values
    ''' unless they are reset first.
    ''' </summary>
    Dim secinsname As Object
    Dim secinsadd1 As Object
    Dim secinsadd2 As Object
    Dim secinscity As Object
    Dim secinsstate As Object
    Dim secinsphone1 As Object
    Dim secinszip As Object
    Dim maritalstatus As Object
    Dim ins_num As Object
    Dim ins_type As Object
    Dim ins_plan As Object
    Dim ins_num1 As Object
    Dim policy_num As Object
    Dim pat_ins_id2 As Object
    Dim ins_plan2 As Object
    Dim ins_num2 As Object
    Dim policy_num2 As Object
    Dim relation1 As Object
    Dim sub_fname1 As Object
    Dim sub_mname1 As Object
    Dim sub_lname1 As Object
    Dim sub1_add1 As Object
    Dim sub1_add2 As Object
    Dim sub_city1 As Object
    Dim sub_state1 As Object
    Dim sub_zip1 As Object
    Dim sub_phone1 As Object
    Dim sub_ssn1 As Object
    Dim sub_dob1 As Object
    Dim sub_sex1 As Object
    Dim sub_marital1 As Object
    Dim patient_id As Object
    Dim relation2 As Object
    Dim sub_fname2 As Object
    Dim sub_mname2 As Object
    Dim sub_lname2 As Object
    Dim sub2_add1 As Object
    Dim sub2_add2 As Object
    Dim sub_city2 As Object
    Dim sub_state2 As Object
    Dim sub_zip2 As Object
    Dim sub_phone2 As Object
    Dim sub_ssn2 As Object
    Dim sub_dob2 As Object
    Dim sub_sex2 As Object
    Dim sub_marital2 As Object

    Dim ref_doc_lname As Object
    Dim ref_doc_fname As Object
    Dim ref_doc_mname As Object
    Dim ref_doc_Upin As Object
    Dim ren_doc_lname As Object
    Dim ren_doc_fname As Object
    Dim ren_doc_mname As Object
    Dim ren_doc_pnum As Object
    Dim ren_splty As Object
    Dim from_Date As Object
    Dim to_Date As Object
    Dim units As Object
    Dim emergency As Object
    Dim auto_acc_state As Object
    Dim Illness_date As Object
    Dim release_of_info_date As Object
    Dim related_cause1 As Object
    Dim related_cause2 As Object
    Dim related_cause3 As Object
    Dim release_of_pay As Object
    Dim accept_assign As Object
    Dim release_of_info As Object
    Dim Prior_Auth_Number As Object


    '-----------------File variables---------------------
    Dim BATCH_ID As Object
    Dim SOURCE_ID As Object
    Dim CARRIER_ID As Object
    Dim FILE_CREATION_DATE As Object
    Dim FILE_CREATION_TIME As Object
    Dim INTERCHANGE_NUMBER As Object
    Dim TEST_INDICATOR As Object
    Dim TRANSACTION_SET_NUMBER As Object
    Dim SUBMISSION_NUMBER As Object
    Dim SUBMITTER_NAME As Object
    Dim SUBMITTER_ADDRESS1 As Object
    Dim SUBMITTER_ADDRESS2 As Object
    Dim SUBMITTER_CITY As Object
    Dim SUBMITTER_STATE As Object
    Dim SUBMITTER_ZIP_CODE As Object
    Dim SUBMITTER_PHONE As Object
    Dim RECEIVER_NAME As Object
    Dim BILLING_PROVIDER_NUM As Object
    Dim BILLING_TAXID_TYPE As Object
    Dim BILLING_TAXID As Object
    Dim BILLING_NAME As Object
    Dim BILLING_ADDRESS1 As Object
    Dim BILLING_ADDRESS2 As Object
    Dim BILLING_CITY As Object
    Dim BILLING_STATE As Object
    Dim BILLING_ZIP_CODE As Object
    Dim BILLING_SPECIALTY As Object
    Dim BILLING_PHONE As Object
    Dim FORMAT_TYPE As Object
    Dim TAG_TYPE As Object
    Dim EDI_STAT As Object
    Dim STATUS As Object
    '--------------------------------------------


    '----------------Practice variables-------------------
    Dim PAY2PROVIDER_NAME As Object
    Dim PAY2PROVIDER_ADDRESS1 As Object
    Dim PAY2PROVIDER_ADDRESS2 As Object
    Dim PAY2PROVIDER_NUM As Object
    Dim PAY2PROVIDER_CITY As Object
    Dim PAY2PROVIDER_STATE As Object
    Dim PAY2PROVIDER_ZIP_CODE As Object
    Dim PAY2PROVIDER_TAXID_TYPE As Object
    Dim PAY2PROVIDER_TAXID As Object

    Dim RENDERING_UPIN As Object
    Dim PRACTICE_TYPEID As Object
    Dim facility_Id As Object
    Dim facility_Name As Object
    Dim facility_Address1 As Object
    Dim facility_Address2 As Object
    Dim facility_City As Object
    Dim facility_state_id As Object
    Dim facility_Zip As Object
    Dim facility_Number As Object
    ''' <summary>
    ''' Four modifier slots are held per procedure line.
    ''' </summary>
    Dim modifier1 As Object
    Dim modifier2 As Object
    Dim modifier3 As Object
    Dim modifier4 As Object
    Dim bill_notes As Object
    Dim from_disability_date As Object
    Dim to_disability_date As Object
    Dim same_illness_date As Object
    Dim outside_lab As Object
    Dim edi_userid As Object
    '-----------------------------------------------------


    Dim REF_PHY_NPI As Object
    Dim BILL_PROVIDER_NPI As Object
    Dim REN_PHY_NPI As Object
    Dim SRV_FACILITY_NPI As Object

    '---X12 Declarations---
    Dim M_ISAHeader As Object
    Dim M_GSHeader As Object
    Dim M_STHeader As Object
    Dim M_BHT As Object

    Dim M_TTI_Ref87 As Object

    Dim M_SubmitName_NM41 As Object
    Dim M_SubmitContact_PERIC As Object

    Dim M_RecvrName_NM40 As Object

    Dim M_BilProv_PRV As Object
    ''' <summary>
    ''' In the usual 837 tree the billing provider is HL 1 with no parent and the subscriber is HL 2
    ''' with parent 1. When the patient is not the subscriber, the patient is HL 3 with parent 2.
    ''' Level codes 20, 22 and 23 mark those three kinds of level.
    ''' </summary>
    Dim M_BillHL1 As Object
    Dim M_BilSplty_PRV As Object
    Dim M_BilPrvName_NM85 As Object
    Dim M_BilPrvAdd_N3 As Object
    Dim M_BilPrvCSZ_N4 As Object

    Dim M_Subscbr_HL2 As Object
    Dim M_SubscbrInfo_SBRP As Object
    Dim M_SubscbrName_NMIL As Object
    Dim M_SubscbrAdd_N3 As Object
    Dim M_SubscbrCSZ_N4 As Object
    Dim M_SubscbrDMG_D8 As Object

    Dim M_PayrName_NM As Object
    Dim M_RespPrtyAdd_N3 As Object
    Dim M_RespPrtyCSZ_N4 As Object

    Dim M_SubsHL_HL3 As Object
    Dim M_PatHL_PAT01 As Object
    Dim M_PatName_NM1QC As Object
    Dim M_PatAdd_N3 As Object
    Dim M_PatCSZ_N4 As Object
    Dim M_PatDOB As Object
    Dim m_MarStatus As Object
    ''' <summary>
    ''' CLM opens a claim loop, and the segments that follow, service lines included, belong to that
    ''' claim until the next CLM or HL starts.
    ''' </summary>
    Dim M_PatClaim_CLM As Object
    Dim M_AdmissionDt_DTP435 As Object
    Dim M_DischargeDt_DTP440 As Object
    Dim M_ROIDt_DTP440 As Object

    Dim M_RefDocName_NMDN As Object
    Dim M_RenDocName_NM82 As Object

    Dim M_SPLocADD_N3 As Object
    Dim M_SPLocCSZ_N4 As Object

    Dim M_LineNote As Object
    Dim M_Relation1 As Object
    Dim M_HospitalDate As Object
    Dim M_Relation2 As Object
    ''' <summary>
    ''' A DTP date uses qualifier D8 for one CCYYMMDD value and RD8 for a range of two such values
    ''' joined by a hyphen. A service whose from and to dates are equal can be sent as D8, while
    ''' differing dates need RD8.
    ''' </summary>
    Dim M_ServiceDt_DTP472 As Object
    Dim M_Ref_Var As Object
    Dim M_Ref3 As Object

    Dim M_ServiceLine_LX As Object
    Dim M_ICD As Object
    Dim M_Service As Object
    ''' <summary>
    ''' Service lines point to diagnoses by their position in HI, so the order of pv_diag1 to
    ''' pv_diag4 decides what pointers 1 to 4 mean. Swapping two slots changes which diagnosis each
    ''' line cites.
    ''' </summary>
    Dim M_Diagnosis_HI As Object


    Dim M_AmtRecd As Object
    Dim M_LabCharges As Object

    Dim M_LAD_DTP573 As Object
    Dim M_PriorAuthNum As Object

    ''' <summary>
    ''' IEA01 counts the GS groups in the interchange and IEA02 must repeat the control number in
    ''' ISA13. Without both, the interchange envelope does not close correctly.
    ''' </summary>
    Dim M_IEATrailer As Object
    ''' <summary>
    ''' GE01 counts the ST sets in the group, and GE02 must equal the group control number in GS06.
    ''' A group holding three transaction sets ends with GE01 equal to 3.
    ''' </summary>
    Dim M_GETrailer As Object
    ''' <summary>
    ''' SE01 must equal the count of segments from ST through SE inclusive, so adding or dropping
    ''' any segment changes it. For example, ST, BHT, 20 more segments and SE give 23.
    ''' </summary>
    Dim M_SETrailer As Object
    '-----------Custom variable used in loops-----------
    Dim M_LXLoopCtr As Object
    Dim M_Pay2Prov_Name As Object
    Dim M_Billing_SecIdentity As Object

    Dim M_Pay2PrvAdd_N3 As Object
    Dim M_Pay2ProvCSZ_N4 As Object
    Dim M_Pay2Prov_SecIdentity As Object

    Dim M_LXSegment As Object

    Dim M_OthPayrName_NM As Object
    Dim M_RenProv_SecIdentity As Object
    Dim M_Doc_identity As Object
    Dim M_PAY2PROV_Identity As Object
    Dim M_RenSplty_PRVPE As Object

    Dim M_Emergency_Indicator As Object

    Dim M_Billing_Identity As Object
    Dim M_Payr_Identity As Object
    Dim M_RefProv_SecIdentity As Object
    Dim M_HeaderFlag As Object
    Dim M_Rows As Object

    Dim M_LineCount As Object
    Dim M_PatientID As Object
    Dim M_SubsDOB As Object
    Dim M_ProvNum As Object
    Dim M_HLFlag As Object
    Dim M_ProvHL_No As Object
    Dim pos_id As Object

    Dim M_From_Disability_Date As Object
    Dim M_To_Disability_Date As Object


    Dim M_SrvFac_Location As Object
    Dim M_SrvFac_Address As Object
    Dim M_SrvFacCSZ_N4 As Object
    Dim M_SrvFac_SecIdentity As Object
    Dim M_ref_phy_npi As Object
    Dim M_bill_provider_npi As Object
    Dim M_ren_phy_npi As Object
    Dim M_srv_facility_npi As Object
    Dim M_Billing_SecIdentity2 As Object
    Dim M_RenProv_SecIdentity2 As Object
    Dim M_RefType As Object

    ''' <summary>
    ''' HL numbers must be unique and increasing within a transaction set. Each child HL carries its
    ''' parent's number, so a parent level must be written before its children.
    ''' </summary>
    Dim M_HL_Ctr As Object

    Dim M_Current_Illness_Date As Object

    Dim M_Similar_Illness_Date As Object

    ''' <summary>
    ''' The DTP01 qualifier, such as 096, 435 or 472, decides what kind of date a DTP carries. A
    ''' date written under the wrong qualifier is read as a different date, even if its value is
    ''' correct.
    ''' </summary>
    Dim M_DischargeDt_DTP096 As Object
    Dim M_CLIA_2300 As Object
    Dim M_ServiceDt_Frm As Object
    Dim M_ServiceDt_To As Object

    Dim SEGMENT1 As Object
    Dim SEGMENT2 As Object
    Dim SEGMENT3 As Object
    Dim SEGMENT4 As Object
    Dim SEGMENT5 As Object
    Dim SEGMENT6 As Object
    Dim SEGMENT7 As Object
    Dim SEGMENT8 As Object
    Dim SEGMENT9 As Object
    Dim SEGMENT10 As Object

End Class
