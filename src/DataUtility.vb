' Reads fixed-layout record files into a shared table, writes a text output file and supplies
' small formatting and validation helpers. getXmlFileList picks out the .xml paths in one folder;
' each path can be passed to readXmlFile, which walks the file with a forward-only reader and
' appends one row per record to the DataTable kept in My.Settings.tblEDI. edi_segment writes lines
' to a file whose folder and name also come from My.Settings: flag 0 starts the file over and flag
' 1 appends, so building a file from scratch takes one 0 call followed by 1 calls. The date, time,
' phone, code and relationship helpers work on their arguments alone, except that one
' GetHourMinute overload reads the clock. copyDirectory reports failures only by calling Logging,
' which in turn swallows its own errors.
Imports System.IO
Imports System.Xml
''' <summary>
''' The class keeps no state of its own beyond connMng. The table it fills and the output file's
''' folder and name all live in My.Settings, which is one shared instance, so every DataUtility
''' object works on the same table and the same file.
''' </summary>
Friend Class DataUtility
    ''' <summary>
    ''' Each DataUtility creates its own ConnectionManager when it is constructed and exposes it as
    ''' a public field.
    ''' </summary>
    Public connMng As New ConnectionManager

    ''' <summary>
    ''' The parameter is untyped, so any value that Directory.Exists and Directory.GetFiles accept
    ''' as a path string works here. A missing folder returns Nothing rather than an empty list, so
    ''' callers must test for Nothing before counting or looping. An existing folder with no
    ''' matching files gives an empty list. Subfolders are not searched.
    ''' </summary>
    Public Function getXmlFileList(ByVal path) As ArrayList
        Dim result As ArrayList = New ArrayList
        If Directory.Exists(path) Then
            ' GetFiles returns each file prefixed with the path that was passed in, so the list
            ' holds paths that readXmlFile can open directly. Their order is whatever the file
            ' system returns, not sorted.
            Dim files = Directory.GetFiles(path)
            For Each fl As Object In files
                ' Upper-casing the extension before comparing accepts .xml, .XML and .Xml alike. A
                ' name such as data.xml.bak has the extension .bak and is left out, and a file
                ' with no extension gives an empty extension, which never matches.
                If System.IO.Path.GetExtension(fl).ToUpper = ".XML" Then
                    result.Add(fl)
                End If
            Next
            Return result
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Expects a root element whose children are records, each record holding exactly the child
    ''' elements read below, in that order, each with text-only content. One row is built per record
    ''' and added to tblEDI only after its last field is read. A failure midway therefore leaves
    ''' that record out but keeps the rows added before it. The table is never cleared here, so
    ''' repeated calls keep appending.
    ''' </summary>
    Public Sub readXmlFile(ByVal filePath As String)
        ' Any exception, including malformed XML, unexpected element order, a value a column
        ' rejects or a missing or locked file, is thrown on to the caller, and the file is closed.
        Dim sReader As XmlTextReader = Nothing
        Try
            ' DrRow is set to a fresh row at the start of every record, so no field value carries
            ' over from the previous record.
            Dim DrRow As DataRow
            sReader = New XmlTextReader(filePath)
            ' With XmlResolver set to Nothing, the reader does not fetch any external DTD or
            ' entity that the file refers to.
            sReader.XmlResolver = Nothing
            Dim xFIRST_NAME As String, xContent As String
            ' With whitespace nodes dropped, Read and IsStartElement meet only markup and text, so
            ' indentation between elements does not shift the cursor.
            sReader.WhitespaceHandling = WhitespaceHandling.None
            ' The two reads step over one leading node, such as the XML declaration, and land on
            ' the root element. The file therefore needs exactly one node before the root. Without
            ' it the cursor ends up one level too deep, and the first ReadElementString below
            ' throws.
            sReader.Read()
            sReader.Read()

            ' The first pass starts on the root, and each later pass starts on the previous
            ' record's end tag. Either way, one Read moves to the next record's start tag. When
            ' that Read reaches the root's end tag instead, IsStartElement is False and Exit Do
            ' ends the loop, which is how a well-formed file normally finishes.
            Do While Not sReader.EOF
                sReader.Read()
                ' IsStartElement first calls MoveToContent, so comments and processing
                ' instructions between records are skipped before the test.
                If Not sReader.IsStartElement Then
                    Exit Do
                Else
                    ' NewRow returns a detached row that has tblEDI's columns. Every column name
                    ' used below must exist in tblEDI, because indexing a row by an unknown name
                    ' throws.
                    DrRow = My.Settings.tblEDI.NewRow()
                    ' This Read moves from the record's start tag onto its first child, which
                    ' ReadElementString expects to be FIRST_NAME.
                    sReader.Read()
                    ' ReadElementString checks the current element's name (XML names are
                    ' case-sensitive), returns its text and leaves the cursor on the next sibling.
                    ' That is why the fields must be read in exactly the document's order. A
                    ' missing, misspelled or reordered element, or one that contains child
                    ' elements, throws.
                    xFIRST_NAME = sReader.ReadElementString("FIRST_NAME")

                    ' Text that is empty or all spaces is stored as DBNull. Any other text is
                    ' stored untrimmed, so surrounding spaces survive: "  " becomes DBNull, while
                    ' " X " is stored as " X ". The same rule is applied to every field that
                    ' follows.
                    If Trim(xFIRST_NAME) = "" Then DrRow("FIRST_NAME") = DBNull.Value Else DrRow("FIRST_NAME") = xFIRST_NAME

                    ' xContent is a scratch variable reused for MIDDLE_NAME, BILL_PROVIDER_NPI and
                    ' BILL_NOTES. Each use overwrites it before the value is tested, so nothing
                    ' leaks between those fields.
                    xContent = sReader.ReadElementString("MIDDLE_NAME")

                    If Trim(xContent) = "" Then DrRow("MIDDLE_NAME") = DBNull.Value Else DrRow("MIDDLE_NAME") = xContent

                    Dim xLast_Name As String
                    xLast_Name = sReader.ReadElementString("LAST_NAME")

                    If Trim(xLast_Name) = "" Then DrRow("LAST_NAME") = DBNull.Value Else DrRow("LAST_NAME") = xLast_Name

                    Dim xSex As String
                    xSex = sReader.ReadElementString("SEX")
                    If Trim(xSex) = "" Then DrRow("SEX") = DBNull.Value Else DrRow("SEX") = xSex

                    Dim xAddress1 As String
                    xAddress1 = sReader.ReadElementString("ADDRESS1")

                    If Trim(xAddress1) = "" Then DrRow("ADDRESS1") = DBNull.Value Else DrRow("ADDRESS1") = xAddress1
                    Dim xAddress2 As String
                    xAddress2 = sReader.ReadElementString("ADDRESS2")

                    If Trim(xAddress2) = "" Then DrRow("ADDRESS2") = DBNull.Value Else DrRow("ADDRESS2") = xAddress2

                    Dim xCity As String
                    xCity = sReader.ReadElementString("CITY")

                    If Trim(xCity) = "" Then DrRow("CITY") = DBNull.Value Else DrRow("CITY") = xCity

                    Dim xState As String
                    xState = sReader.ReadElementString("STATE")

                    If Trim(xState) = "" Then DrRow("STATE") = DBNull.Value Else DrRow("STATE") = xState

                    Dim xZip As String
                    xZip = sReader.ReadElementString("ZIP_CODE")

                    If Trim(xZip) = "" Then DrRow("ZIP_CODE") = DBNull.Value Else DrRow("ZIP_CODE") = xZip

                    Dim xPhone As String
                    ' Phone text is stored exactly as received; FunPhoneChrTran is not applied
                    ' here, so parentheses and hyphens in the XML reach the table.
                    xPhone = sReader.ReadElementString("PHONE1")

                    If Trim(xPhone) = "" Then DrRow("PHONE1") = DBNull.Value Else DrRow("PHONE1") = xPhone

                    ' From this point element names and column names start to diverge. Some
                    ' elements carry a FU_ prefix that the column name drops, so renaming a column
                    ' or an element means changing only its own side of each pair.
                    Dim xPARENT_TYPE As String
                    xPARENT_TYPE = sReader.ReadElementString("PARENT_TYPE")
                    If Trim(xPARENT_TYPE) = "" Then DrRow("PARENT_TYPE") = DBNull.Value Else DrRow("PARENT_TYPE") = xPARENT_TYPE
                    Dim xPV_VISIT_DATE As String
                    ' FU_PV_VISIT_DATE is the only prefixed element in the PV group;
                    ' PV_FROM_HOSP_DATE and PV_TO_HOSP_DATE below are matched without the prefix.
                    xPV_VISIT_DATE = sReader.ReadElementString("FU_PV_VISIT_DATE")
                    ' The date is passed on as text. Whether it becomes a date value depends on
                    ' the type of the PV_VISIT_DATE column in tblEDI, which this method neither
                    ' sets nor checks.
                    If Trim(xPV_VISIT_DATE) = "" Then DrRow("PV_VISIT_DATE") = DBNull.Value Else DrRow("PV_VISIT_DATE") = xPV_VISIT_DATE
                    Dim xPV_FROM_HOSP_DATE As String
                    xPV_FROM_HOSP_DATE = sReader.ReadElementString("PV_FROM_HOSP_DATE")
                    If Trim(xPV_FROM_HOSP_DATE) = "" Then DrRow("PV_FROM_HOSP_DATE") = DBNull.Value Else DrRow("PV_FROM_HOSP_DATE") = xPV_FROM_HOSP_DATE
                    Dim xPV_TO_HOSP_DATE As String
                    xPV_TO_HOSP_DATE = sReader.ReadElementString("PV_TO_HOSP_DATE")
                    If Trim(xPV_TO_HOSP_DATE) = "" Then DrRow("PV_TO_HOSP_DATE") = DBNull.Value Else DrRow("PV_TO_HOSP_DATE") = xPV_TO_HOSP_DATE
                    ' The four diagnosis fields are stored as received. FunDiagTran is not applied
                    ' here, so any dots, hyphens or spaces in the XML reach the table unchanged.
                    Dim xPV_DIAG1 As String
                    xPV_DIAG1 = sReader.ReadElementString("PV_DIAG1")
                    If Trim(xPV_DIAG1) = "" Then DrRow("PV_DIAG1") = DBNull.Value Else DrRow("PV_DIAG1") = xPV_DIAG1
                    Dim xPV_DIAG2 As String
                    xPV_DIAG2 = sReader.ReadElementString("PV_DIAG2")
                    If Trim(xPV_DIAG2) = "" Then DrRow("PV_DIAG2") = DBNull.Value Else DrRow("PV_DIAG2") = xPV_DIAG2
                    Dim xPV_DIAG3 As String
                    xPV_DIAG3 = sReader.ReadElementString("PV_DIAG3")
                    If Trim(xPV_DIAG3) = "" Then DrRow("PV_DIAG3") = DBNull.Value Else DrRow("PV_DIAG3") = xPV_DIAG3
                    Dim xPV_DIAG4 As String
                    xPV_DIAG4 = sReader.ReadElementString("PV_DIAG4")
                    If Trim(xPV_DIAG4) = "" Then DrRow("PV_DIAG4") = DBNull.Value Else DrRow("PV_DIAG4") = xPV_DIAG4

                    ' MODIFIER1 to MODIFIER4 are read in numeric order. All four elements must be
                    ' present even when unused: an empty element such as <MODIFIER3/> yields an
                    ' empty string and so DBNull, while a missing one throws.
                    Dim xMODIFIER1 As String
                    xMODIFIER1 = sReader.ReadElementString("MODIFIER1")
                    If Trim(xMODIFIER1) = "" Then DrRow("MODIFIER1") = DBNull.Value Else DrRow("MODIFIER1") = xMODIFIER1
                    Dim xMODIFIER2 As String
                    xMODIFIER2 = sReader.ReadElementString("MODIFIER2")
                    If Trim(xMODIFIER2) = "" Then DrRow("MODIFIER2") = DBNull.Value Else DrRow("MODIFIER2") = xMODIFIER2
                    Dim xMODIFIER3 As String
                    xMODIFIER3 = sReader.ReadElementString("MODIFIER3")
                    If Trim(xMODIFIER3) = "" Then DrRow("MODIFIER3") = DBNull.Value Else DrRow("MODIFIER3") = xMODIFIER3
                    Dim xMODIFIER4 As String
                    xMODIFIER4 = sReader.ReadElementString("MODIFIER4")
                    If Trim(xMODIFIER4) = "" Then DrRow("MODIFIER4") = DBNull.Value Else DrRow("MODIFIER4") = xMODIFIER4

                    Dim xCPT_CODE As String
                    xCPT_CODE = sReader.ReadElementString("CPT_CODE")

                    If Trim(xCPT_CODE) = "" Then DrRow("CPT_CODE") = DBNull.Value Else DrRow("CPT_CODE") = xCPT_CODE

                    Dim xCPT_CHARGES As String
                    xCPT_CHARGES = sReader.ReadElementString("CPT_CHARGES")


                    If Trim(xCPT_CHARGES) = "" Then DrRow("CPT_CHARGES") = DBNull.Value Else DrRow("CPT_CHARGES") = xCPT_CHARGES

                    Dim xUNITS As String
                    xUNITS = sReader.ReadElementString("UNITS")
                    If Trim(xUNITS) = "" Then DrRow("UNITS") = DBNull.Value Else DrRow("UNITS") = xUNITS

                    ' DOC_FNAME, DOC_LNAME, REF_PHY_NPI and DOC_SSN are matched by their plain
                    ' names. The doctor's address, city, state, zip and phone that follow come
                    ' from FU_-prefixed elements instead.
                    Dim xDOC_FNAME As String
                    xDOC_FNAME = sReader.ReadElementString("DOC_FNAME")

                    If Trim(xDOC_FNAME) = "" Then DrRow("DOC_FNAME") = DBNull.Value Else DrRow("DOC_FNAME") = xDOC_FNAME

                    Dim xDOC_LNAME As String
                    xDOC_LNAME = sReader.ReadElementString("DOC_LNAME")

                    If Trim(xDOC_LNAME) = "" Then DrRow("DOC_LNAME") = DBNull.Value Else DrRow("DOC_LNAME") = xDOC_LNAME

                    Dim xREF_PHY_NPI As String
                    xREF_PHY_NPI = sReader.ReadElementString("REF_PHY_NPI")


                    If Trim(xREF_PHY_NPI) = "" Then DrRow("REF_PHY_NPI") = DBNull.Value Else DrRow("REF_PHY_NPI") = xREF_PHY_NPI

                    Dim xDOC_SSN As String
                    xDOC_SSN = sReader.ReadElementString("DOC_SSN")

                    If Trim(xDOC_SSN) = "" Then DrRow("DOC_SSN") = DBNull.Value Else DrRow("DOC_SSN") = xDOC_SSN
                    Dim xDOC_ADD1 As String
                    xDOC_ADD1 = sReader.ReadElementString("FU_DOC_ADD1")
                    If Trim(xDOC_ADD1) = "" Then DrRow("DOC_ADD1") = DBNull.Value Else DrRow("DOC_ADD1") = xDOC_ADD1
                    Dim xDOC_ADD2 As String
                    xDOC_ADD2 = sReader.ReadElementString("FU_DOC_ADD2")
                    If Trim(xDOC_ADD2) = "" Then DrRow("DOC_ADD2") = DBNull.Value Else DrRow("DOC_ADD2") = xDOC_ADD2
                    Dim xDOC_CITY As String
                    xDOC_CITY = sReader.ReadElementString("FU_DOC_CITY")
                    If Trim(xDOC_CITY) = "" Then DrRow("DOC_CITY") = DBNull.Value Else DrRow("DOC_CITY") = xDOC_CITY
                    Dim xDOC_STATE As String
                    xDOC_STATE = sReader.ReadElementString("FU_DOC_STATE")
                    If Trim(xDOC_STATE) = "" Then DrRow("DOC_STATE") = DBNull.Value Else DrRow("DOC_STATE") = xDOC_STATE
                    Dim xDOC_ZIP As String
                    xDOC_ZIP = sReader.ReadElementString("FU_DOC_ZIP")
                    If Trim(xDOC_ZIP) = "" Then DrRow("DOC_ZIP") = DBNull.Value Else DrRow("DOC_ZIP") = xDOC_ZIP
                    Dim xDOC_PHONE1 As String
                    xDOC_PHONE1 = sReader.ReadElementString("FU_DOC_PHONE1")
                    If Trim(xDOC_PHONE1) = "" Then DrRow("DOC_PHONE1") = DBNull.Value Else DrRow("DOC_PHONE1") = xDOC_PHONE1
                    ' I_NAME through I_PHONE2 are all read from FU_-prefixed elements, while
                    ' INS_NUM immediately after them has no prefix.
                    Dim xI_NAME As String
                    xI_NAME = sReader.ReadElementString("FU_I_NAME")

                    If Trim(xI_NAME) = "" Then DrRow("I_NAME") = DBNull.Value Else DrRow("I_NAME") = xI_NAME

                    Dim xI_ADDRESS1 As String
                    xI_ADDRESS1 = sReader.ReadElementString("FU_I_ADDRESS1")

                    If Trim(xI_ADDRESS1) = "" Then DrRow("I_ADDRESS1") = DBNull.Value Else DrRow("I_ADDRESS1") = xI_ADDRESS1

                    Dim xI_ADDRESS2 As String
                    xI_ADDRESS2 = sReader.ReadElementString("FU_I_ADDRESS2")

                    If Trim(xI_ADDRESS2) = "" Then DrRow("I_ADDRESS2") = DBNull.Value Else DrRow("I_ADDRESS2") = xI_ADDRESS2
                    Dim xI_CITY As String
                    xI_CITY = sReader.ReadElementString("FU_I_CITY")

                    If Trim(xI_CITY) = "" Then DrRow("I_CITY") = DBNull.Value Else DrRow("I_CITY") = xI_CITY
                    Dim xI_STATE As String
                    xI_STATE = sReader.ReadElementString("FU_I_STATE")
                    If Trim(xI_STATE) = "" Then DrRow("I_STATE") = DBNull.Value Else DrRow("I_STATE") = xI_STATE

                    Dim xI_ZIPCODE As String
                    xI_ZIPCODE = sReader.ReadElementString("FU_I_ZIPCODE")
                    If Trim(xI_ZIPCODE) = "" Then DrRow("I_ZIPCODE") = DBNull.Value Else DrRow("I_ZIPCODE") = xI_ZIPCODE

                    Dim xI_PHONE1 As String
                    xI_PHONE1 = sReader.ReadElementString("FU_I_PHONE1")
                    If Trim(xI_PHONE1) = "" Then DrRow("I_PHONE1") = DBNull.Value Else DrRow("I_PHONE1") = xI_PHONE1

                    Dim xI_PHONE2 As String
                    xI_PHONE2 = sReader.ReadElementString("FU_I_PHONE2")

                    If Trim(xI_PHONE2) = "" Then DrRow("I_PHONE2") = DBNull.Value Else DrRow("I_PHONE2") = xI_PHONE2

                    ' INS_NUM here, and INS_NUM1 and INS_NUM2 later, are three separate columns
                    ' filled from three separate elements.
                    Dim xINS_NUM As String
                    xINS_NUM = sReader.ReadElementString("INS_NUM")

                    If Trim(xINS_NUM) = "" Then DrRow("INS_NUM") = DBNull.Value Else DrRow("INS_NUM") = xINS_NUM

                    Dim xPOS_CODE As String
                    xPOS_CODE = sReader.ReadElementString("POS_CODE")

                    If Trim(xPOS_CODE) = "" Then DrRow("POS_CODE") = DBNull.Value Else DrRow("POS_CODE") = xPOS_CODE

                    ' MROWCOUNT is copied as received; nothing in this method counts records or
                    ' compares the count against it.
                    Dim xMROWCOUNT As String
                    xMROWCOUNT = sReader.ReadElementString("MROWCOUNT")

                    If Trim(xMROWCOUNT) = "" Then DrRow("MROWCOUNT") = DBNull.Value Else DrRow("MROWCOUNT") = xMROWCOUNT

                    ' LAB_CHARGES, TOTAL_CLAIM and TOTAL_AMTRECD are read as text, like every
                    ' field here. Any conversion to a number happens when the string is assigned
                    ' to a column of another type.
                    Dim xLAB_CHARGES As String
                    xLAB_CHARGES = sReader.ReadElementString("LAB_CHARGES")
                    If Trim(xLAB_CHARGES) = "" Then DrRow("LAB_CHARGES") = DBNull.Value Else DrRow("LAB_CHARGES") = xLAB_CHARGES

                    Dim xTOTAL_CLAIM As String
                    xTOTAL_CLAIM = sReader.ReadElementString("TOTAL_CLAIM")
                    If Trim(xTOTAL_CLAIM) = "" Then DrRow("TOTAL_CLAIM") = DBNull.Value Else DrRow("TOTAL_CLAIM") = xTOTAL_CLAIM

                    Dim xTOTAL_AMTRECD As String
                    xTOTAL_AMTRECD = sReader.ReadElementString("TOTAL_AMTRECD")
                    If Trim(xTOTAL_AMTRECD) = "" Then DrRow("TOTAL_AMTRECD") = DBNull.Value Else DrRow("TOTAL_AMTRECD") = xTOTAL_AMTRECD

                    ' PRINSNAME and PRINSSTATE use plain element names, while the other
                    ' primary-insurer fields come from FU_ elements. The prefix pattern varies per
                    ' field, not per group.
                    Dim xPRINSNAME As String
                    xPRINSNAME = sReader.ReadElementString("PRINSNAME")
                    If Trim(xPRINSNAME) = "" Then DrRow("PRINSNAME") = DBNull.Value Else DrRow("PRINSNAME") = xPRINSNAME

                    Dim xPRINSADD1 As String
                    xPRINSADD1 = sReader.ReadElementString("FU_PRINSADD1")
                    If Trim(xPRINSADD1) = "" Then DrRow("PRINSADD1") = DBNull.Value Else DrRow("PRINSADD1") = xPRINSADD1

                    Dim xPRINSADD2 As String
                    xPRINSADD2 = sReader.ReadElementString("FU_PRINSADD2")
                    If Trim(xPRINSADD2) = "" Then DrRow("PRINSADD2") = DBNull.Value Else DrRow("PRINSADD2") = xPRINSADD2

                    Dim xPRINSCITY As String
                    xPRINSCITY = sReader.ReadElementString("FU_PRINSCITY")
                    If Trim(xPRINSCITY) = "" Then DrRow("PRINSCITY") = DBNull.Value Else DrRow("PRINSCITY") = xPRINSCITY

                    Dim xPRINSSTATE As String
                    xPRINSSTATE = sReader.ReadElementString("PRINSSTATE")
                    If Trim(xPRINSSTATE) = "" Then DrRow("PRINSSTATE") = DBNull.Value Else DrRow("PRINSSTATE") = xPRINSSTATE

                    Dim xPRINSZIP As String
                    xPRINSZIP = sReader.ReadElementString("FU_PRINSZIP")
                    If Trim(xPRINSZIP) = "" Then DrRow("PRINSZIP") = DBNull.Value Else DrRow("PRINSZIP") = xPRINSZIP

                    Dim xPRINSPHONE1 As String
                    xPRINSPHONE1 = sReader.ReadElementString("FU_PRINSPHONE1")
                    If Trim(xPRINSPHONE1) = "" Then DrRow("PRINSPHONE1") = DBNull.Value Else DrRow("PRINSPHONE1") = xPRINSPHONE1

                    ' Every secondary-insurer field, including the name, is read from a
                    ' FU_-prefixed element.
                    Dim xSECINSNAME As String
                    xSECINSNAME = sReader.ReadElementString("FU_SECINSNAME")
                    If Trim(xSECINSNAME) = "" Then DrRow("SECINSNAME") = DBNull.Value Else DrRow("SECINSNAME") = xSECINSNAME

                    Dim xSECINSADD1 As String
                    xSECINSADD1 = sReader.ReadElementString("FU_SECINSADD1")
                    If Trim(xSECINSADD1) = "" Then DrRow("SECINSADD1") = DBNull.Value Else DrRow("SECINSADD1") = xSECINSADD1

                    Dim xSECINSADD2 As String
                    xSECINSADD2 = sReader.ReadElementString("FU_SECINSADD2")
                    If Trim(xSECINSADD2) = "" Then DrRow("SECINSADD2") = DBNull.Value Else DrRow("SECINSADD2") = xSECINSADD2

                    Dim xSECINSCITY As String
                    xSECINSCITY = sReader.ReadElementString("FU_SECINSCITY")
                    If Trim(xSECINSCITY) = "" Then DrRow("SECINSCITY") = DBNull.Value Else DrRow("SECINSCITY") = xSECINSCITY

                    Dim xSECINSSTATE As String
                    xSECINSSTATE = sReader.ReadElementString("FU_SECINSSTATE")
                    If Trim(xSECINSSTATE) = "" Then DrRow("SECINSSTATE") = DBNull.Value Else DrRow("SECINSSTATE") = xSECINSSTATE

                    ' In this group the phone element comes before the zip element, whereas the
                    ' primary-insurer group reads zip before phone. The XML must follow each
                    ' group's own order.
                    Dim xSECINSPHONE1 As String
                    xSECINSPHONE1 = sReader.ReadElementString("FU_SECINSPHONE1")
                    If Trim(xSECINSPHONE1) = "" Then DrRow("SECINSPHONE1") = DBNull.Value Else DrRow("SECINSPHONE1") = xSECINSPHONE1

                    Dim xSECINSZIP As String
                    xSECINSZIP = sReader.ReadElementString("FU_SECINSZIP")
                    If Trim(xSECINSZIP) = "" Then DrRow("SECINSZIP") = DBNull.Value Else DrRow("SECINSZIP") = xSECINSZIP

                    ' MARITALSTATUS keeps its plain name; the insurance type, plan, number and
                    ' policy fields after it all use FU_ elements.
                    Dim xMARITALSTATUS As String
                    xMARITALSTATUS = sReader.ReadElementString("MARITALSTATUS")
                    If Trim(xMARITALSTATUS) = "" Then DrRow("MARITALSTATUS") = DBNull.Value Else DrRow("MARITALSTATUS") = xMARITALSTATUS

                    Dim xINS_TYPE As String
                    xINS_TYPE = sReader.ReadElementString("FU_INS_TYPE")
                    If Trim(xINS_TYPE) = "" Then DrRow("INS_TYPE") = DBNull.Value Else DrRow("INS_TYPE") = xINS_TYPE

                    Dim xINS_PLAN As String
                    xINS_PLAN = sReader.ReadElementString("FU_INS_PLAN")
                    If Trim(xINS_PLAN) = "" Then DrRow("INS_PLAN") = DBNull.Value Else DrRow("INS_PLAN") = xINS_PLAN

                    Dim xINS_NUM1 As String
                    xINS_NUM1 = sReader.ReadElementString("FU_INS_NUM1")
                    If Trim(xINS_NUM1) = "" Then DrRow("INS_NUM1") = DBNull.Value Else DrRow("INS_NUM1") = xINS_NUM1

                    Dim xPOLICY_NUM As String
                    xPOLICY_NUM = sReader.ReadElementString("FU_POLICY_NUM")
                    If Trim(xPOLICY_NUM) = "" Then DrRow("POLICY_NUM") = DBNull.Value Else DrRow("POLICY_NUM") = xPOLICY_NUM

                    Dim xPAT_INS_ID2 As String
                    xPAT_INS_ID2 = sReader.ReadElementString("FU_PAT_INS_ID2")
                    If Trim(xPAT_INS_ID2) = "" Then DrRow("PAT_INS_ID2") = DBNull.Value Else DrRow("PAT_INS_ID2") = xPAT_INS_ID2

                    Dim xINS_PLAN2 As String
                    xINS_PLAN2 = sReader.ReadElementString("FU_INS_PLAN2")
                    If Trim(xINS_PLAN2) = "" Then DrRow("INS_PLAN2") = DBNull.Value Else DrRow("INS_PLAN2") = xINS_PLAN2

                    Dim xINS_NUM2 As String
                    xINS_NUM2 = sReader.ReadElementString("FU_INS_NUM2")
                    If Trim(xINS_NUM2) = "" Then DrRow("INS_NUM2") = DBNull.Value Else DrRow("INS_NUM2") = xINS_NUM2

                    Dim xPOLICY_NUM2 As String
                    xPOLICY_NUM2 = sReader.ReadElementString("FU_POLICY_NUM2")
                    If Trim(xPOLICY_NUM2) = "" Then DrRow("POLICY_NUM2") = DBNull.Value Else DrRow("POLICY_NUM2") = xPOLICY_NUM2

                    ' RELATION1 is stored as the raw label text; GetRelation1 is not applied here.
                    ' Unlike the second subscriber's RELATION2, which comes from FU_RELATION2,
                    ' this element has no prefix.
                    Dim xRELATION1 As String
                    xRELATION1 = sReader.ReadElementString("RELATION1")
                    If Trim(xRELATION1) = "" Then DrRow("RELATION1") = DBNull.Value Else DrRow("RELATION1") = xRELATION1

                    Dim xSUB_FNAME1 As String
                    xSUB_FNAME1 = sReader.ReadElementString("FU_SUB_FNAME1")
                    If Trim(xSUB_FNAME1) = "" Then DrRow("SUB_FNAME1") = DBNull.Value Else DrRow("SUB_FNAME1") = xSUB_FNAME1

                    Dim xSUB_MNAME1 As String
                    xSUB_MNAME1 = sReader.ReadElementString("FU_SUB_MNAME1")
                    If Trim(xSUB_MNAME1) = "" Then DrRow("SUB_MNAME1") = DBNull.Value Else DrRow("SUB_MNAME1") = xSUB_MNAME1

                    Dim xSUB_LNAME1 As String
                    xSUB_LNAME1 = sReader.ReadElementString("FU_SUB_LNAME1")
                    If Trim(xSUB_LNAME1) = "" Then DrRow("SUB_LNAME1") = DBNull.Value Else DrRow("SUB_LNAME1") = xSUB_LNAME1

                    Dim xSUB1_ADD1 As String
                    xSUB1_ADD1 = sReader.ReadElementString("FU_SUB1_ADD1")
                    If Trim(xSUB1_ADD1) = "" Then DrRow("SUB1_ADD1") = DBNull.Value Else DrRow("SUB1_ADD1") = xSUB1_ADD1

                    Dim xSUB1_ADD2 As String
                    xSUB1_ADD2 = sReader.ReadElementString("FU_SUB1_ADD2")
                    If Trim(xSUB1_ADD2) = "" Then DrRow("SUB1_ADD2") = DBNull.Value Else DrRow("SUB1_ADD2") = xSUB1_ADD2

                    Dim xSUB_CITY1 As String
                    xSUB_CITY1 = sReader.ReadElementString("FU_SUB_CITY1")
                    If Trim(xSUB_CITY1) = "" Then DrRow("SUB_CITY1") = DBNull.Value Else DrRow("SUB_CITY1") = xSUB_CITY1

                    Dim xSUB_STATE1 As String
                    xSUB_STATE1 = sReader.ReadElementString("FU_SUB_STATE1")
                    If Trim(xSUB_STATE1) = "" Then DrRow("SUB_STATE1") = DBNull.Value Else DrRow("SUB_STATE1") = xSUB_STATE1

                    Dim xSUB_ZIP1 As String
                    xSUB_ZIP1 = sReader.ReadElementString("FU_SUB_ZIP1")
                    If Trim(xSUB_ZIP1) = "" Then DrRow("SUB_ZIP1") = DBNull.Value Else DrRow("SUB_ZIP1") = xSUB_ZIP1

                    Dim xSUB_PHONE1 As String
                    xSUB_PHONE1 = sReader.ReadElementString("FU_SUB_PHONE1")
                    If Trim(xSUB_PHONE1) = "" Then DrRow("SUB_PHONE1") = DBNull.Value Else DrRow("SUB_PHONE1") = xSUB_PHONE1

                    Dim xSUB_SSN1 As String
                    xSUB_SSN1 = sReader.ReadElementString("FU_SUB_SSN1")
                    If Trim(xSUB_SSN1) = "" Then DrRow("SUB_SSN1") = DBNull.Value Else DrRow("SUB_SSN1") = xSUB_SSN1

                    ' SUB_DOB1 is the one first-subscriber field read without the FU_ prefix; the
                    ' matching second-subscriber field comes from FU_SUB_DOB2.
                    Dim xSUB_DOB1 As String
                    xSUB_DOB1 = sReader.ReadElementString("SUB_DOB1")
                    If Trim(xSUB_DOB1) = "" Then DrRow("SUB_DOB1") = DBNull.Value Else DrRow("SUB_DOB1") = xSUB_DOB1

                    Dim xSUB_SEX1 As String
                    xSUB_SEX1 = sReader.ReadElementString("FU_SUB_SEX1")
                    If Trim(xSUB_SEX1) = "" Then DrRow("SUB_SEX1") = DBNull.Value Else DrRow("SUB_SEX1") = xSUB_SEX1

                    Dim xSUB_MARITAL1 As String
                    xSUB_MARITAL1 = sReader.ReadElementString("FU_SUB_MARITAL1")
                    If Trim(xSUB_MARITAL1) = "" Then DrRow("SUB_MARITAL1") = DBNull.Value Else DrRow("SUB_MARITAL1") = xSUB_MARITAL1

                    ' PATIENT_ID sits between the two subscriber groups, so in the file it must
                    ' come after FU_SUB_MARITAL1 and before FU_RELATION2.
                    Dim xPATIENT_ID As String
                    xPATIENT_ID = sReader.ReadElementString("FU_PATIENT_ID")
                    If Trim(xPATIENT_ID) = "" Then DrRow("PATIENT_ID") = DBNull.Value Else DrRow("PATIENT_ID") = xPATIENT_ID

                    Dim xRELATION2 As String
                    xRELATION2 = sReader.ReadElementString("FU_RELATION2")
                    If Trim(xRELATION2) = "" Then DrRow("RELATION2") = DBNull.Value Else DrRow("RELATION2") = xRELATION2

                    Dim xSUB_FNAME2 As String
                    xSUB_FNAME2 = sReader.ReadElementString("FU_SUB_FNAME2")
                    If Trim(xSUB_FNAME2) = "" Then DrRow("SUB_FNAME2") = DBNull.Value Else DrRow("SUB_FNAME2") = xSUB_FNAME2

                    Dim xSUB_MNAME2 As String
                    xSUB_MNAME2 = sReader.ReadElementString("FU_SUB_MNAME2")
                    If Trim(xSUB_MNAME2) = "" Then DrRow("SUB_MNAME2") = DBNull.Value Else DrRow("SUB_MNAME2") = xSUB_MNAME2

                    Dim xSUB_LNAME2 As String
                    xSUB_LNAME2 = sReader.ReadElementString("FU_SUB_LNAME2")
                    If Trim(xSUB_LNAME2) = "" Then DrRow("SUB_LNAME2") = DBNull.Value Else DrRow("SUB_LNAME2") = xSUB_LNAME2

                    Dim xSUB2_ADD1 As String
                    xSUB2_ADD1 = sReader.ReadElementString("FU_SUB2_ADD1")
                    If Trim(xSUB2_ADD1) = "" Then DrRow("SUB2_ADD1") = DBNull.Value Else DrRow("SUB2_ADD1") = xSUB2_ADD1

                    Dim xSUB2_ADD2 As String
                    xSUB2_ADD2 = sReader.ReadElementString("FU_SUB2_ADD2")
                    If Trim(xSUB2_ADD2) = "" Then DrRow("SUB2_ADD2") = DBNull.Value Else DrRow("SUB2_ADD2") = xSUB2_ADD2

                    Dim xSUB_CITY2 As String
                    xSUB_CITY2 = sReader.ReadElementString("FU_SUB_CITY2")
                    If Trim(xSUB_CITY2) = "" Then DrRow("SUB_CITY2") = DBNull.Value Else DrRow("SUB_CITY2") = xSUB_CITY2

                    Dim xSUB_STATE2 As String
                    xSUB_STATE2 = sReader.ReadElementString("FU_SUB_STATE2")
                    If Trim(xSUB_STATE2) = "" Then DrRow("SUB_STATE2") = DBNull.Value Else DrRow("SUB_STATE2") = xSUB_STATE2

                    Dim xSUB_ZIP2 As String
                    xSUB_ZIP2 = sReader.ReadElementString("FU_SUB_ZIP2")
                    If Trim(xSUB_ZIP2) = "" Then DrRow("SUB_ZIP2") = DBNull.Value Else DrRow("SUB_ZIP2") = xSUB_ZIP2

                    Dim xSUB_PHONE2 As String
                    xSUB_PHONE2 = sReader.ReadElementString("FU_SUB_PHONE2")
                    If Trim(xSUB_PHONE2) = "" Then DrRow("SUB_PHONE2") = DBNull.Value Else DrRow("SUB_PHONE2") = xSUB_PHONE2

                    Dim xSUB_SSN2 As String
                    xSUB_SSN2 = sReader.ReadElementString("FU_SUB_SSN2")
                    If Trim(xSUB_SSN2) = "" Then DrRow("SUB_SSN2") = DBNull.Value Else DrRow("SUB_SSN2") = xSUB_SSN2

                    Dim xSUB_DOB2 As String
                    xSUB_DOB2 = sReader.ReadElementString("FU_SUB_DOB2")
                    If Trim(xSUB_DOB2) = "" Then DrRow("SUB_DOB2") = DBNull.Value Else DrRow("SUB_DOB2") = xSUB_DOB2

                    Dim xSUB_SEX2 As String
                    xSUB_SEX2 = sReader.ReadElementString("FU_SUB_SEX2")
                    If Trim(xSUB_SEX2) = "" Then DrRow("SUB_SEX2") = DBNull.Value Else DrRow("SUB_SEX2") = xSUB_SEX2

                    Dim xSUB_MARITAL2 As String
                    xSUB_MARITAL2 = sReader.ReadElementString("FU_SUB_MARITAL2")
                    If Trim(xSUB_MARITAL2) = "" Then DrRow("SUB_MARITAL2") = DBNull.Value Else DrRow("SUB_MARITAL2") = xSUB_MARITAL2

                    ' The referring-doctor fields are read last name first. Only the middle name
                    ' comes from a FU_ element.
                    Dim xREF_DOC_LNAME As String
                    xREF_DOC_LNAME = sReader.ReadElementString("REF_DOC_LNAME")
                    If Trim(xREF_DOC_LNAME) = "" Then DrRow("REF_DOC_LNAME") = DBNull.Value Else DrRow("REF_DOC_LNAME") = xREF_DOC_LNAME

                    Dim xREF_DOC_FNAME As String
                    xREF_DOC_FNAME = sReader.ReadElementString("REF_DOC_FNAME")
                    If Trim(xREF_DOC_FNAME) = "" Then DrRow("REF_DOC_FNAME") = DBNull.Value Else DrRow("REF_DOC_FNAME") = xREF_DOC_FNAME

                    Dim xREF_DOC_MNAME As String
                    xREF_DOC_MNAME = sReader.ReadElementString("FU_REF_DOC_MNAME")
                    If Trim(xREF_DOC_MNAME) = "" Then DrRow("REF_DOC_MNAME") = DBNull.Value Else DrRow("REF_DOC_MNAME") = xREF_DOC_MNAME

                    Dim xREF_DOC_UPIN As String
                    xREF_DOC_UPIN = sReader.ReadElementString("REF_DOC_UPIN")
                    If Trim(xREF_DOC_UPIN) = "" Then DrRow("REF_DOC_UPIN") = DBNull.Value Else DrRow("REF_DOC_UPIN") = xREF_DOC_UPIN

                    ' The rendering-doctor fields follow the same layout as the referring ones,
                    ' with a provider number in place of the UPIN and a FU_ specialty element
                    ' added.
                    Dim xREN_DOC_LNAME As String
                    xREN_DOC_LNAME = sReader.ReadElementString("REN_DOC_LNAME")
                    If Trim(xREN_DOC_LNAME) = "" Then DrRow("REN_DOC_LNAME") = DBNull.Value Else DrRow("REN_DOC_LNAME") = xREN_DOC_LNAME

                    Dim xREN_DOC_FNAME As String
                    xREN_DOC_FNAME = sReader.ReadElementString("REN_DOC_FNAME")
                    If Trim(xREN_DOC_FNAME) = "" Then DrRow("REN_DOC_FNAME") = DBNull.Value Else DrRow("REN_DOC_FNAME") = xREN_DOC_FNAME

                    Dim xREN_DOC_MNAME As String
                    xREN_DOC_MNAME = sReader.ReadElementString("FU_REN_DOC_MNAME")
                    If Trim(xREN_DOC_MNAME) = "" Then DrRow("REN_DOC_MNAME") = DBNull.Value Else DrRow("REN_DOC_MNAME") = xREN_DOC_MNAME

                    Dim xREN_DOC_PNUM As String
                    xREN_DOC_PNUM = sReader.ReadElementString("REN_DOC_PNUM")
                    If Trim(xREN_DOC_PNUM) = "" Then DrRow("REN_DOC_PNUM") = DBNull.Value Else DrRow("REN_DOC_PNUM") = xREN_DOC_PNUM

                    Dim xREN_SPLTY As String
                    xREN_SPLTY = sReader.ReadElementString("FU_REN_SPLTY")
                    If Trim(xREN_SPLTY) = "" Then DrRow("REN_SPLTY") = DBNull.Value Else DrRow("REN_SPLTY") = xREN_SPLTY

                    ' FROM_DATE and TO_DATE, like the other dates here, are passed through as text
                    ' and left to the column type to interpret.
                    Dim xFROM_DATE As String
                    xFROM_DATE = sReader.ReadElementString("FROM_DATE")

                    If Trim(xFROM_DATE) = "" Then DrRow("FROM_DATE") = DBNull.Value Else DrRow("FROM_DATE") = xFROM_DATE

                    Dim xTO_DATE As String
                    xTO_DATE = sReader.ReadElementString("TO_DATE")

                    If Trim(xTO_DATE) = "" Then DrRow("TO_DATE") = DBNull.Value Else DrRow("TO_DATE") = xTO_DATE

                    Dim xEMERGENCY As String
                    xEMERGENCY = sReader.ReadElementString("EMERGENCY")

                    If Trim(xEMERGENCY) = "" Then DrRow("EMERGENCY") = DBNull.Value Else DrRow("EMERGENCY") = xEMERGENCY

                    Dim xAUTO_ACC_STATE As String
                    xAUTO_ACC_STATE = sReader.ReadElementString("FU_AUTO_ACC_STATE")

                    If Trim(xAUTO_ACC_STATE) = "" Then DrRow("AUTO_ACC_STATE") = DBNull.Value Else DrRow("AUTO_ACC_STATE") = xAUTO_ACC_STATE

                    ' ILLNESS_DATE has a plain element name, while the release-of-information date
                    ' and the three related-cause fields after it come from FU_ elements.
                    Dim xILLNESS_DATE As String
                    xILLNESS_DATE = sReader.ReadElementString("ILLNESS_DATE")
                    If Trim(xILLNESS_DATE) = "" Then DrRow("ILLNESS_DATE") = DBNull.Value Else DrRow("ILLNESS_DATE") = xILLNESS_DATE

                    Dim xRELEASE_OF_INFO_DATE As String
                    xRELEASE_OF_INFO_DATE = sReader.ReadElementString("FU_RELEASE_OF_INFO_DATE")

                    If Trim(xRELEASE_OF_INFO_DATE) = "" Then DrRow("RELEASE_OF_INFO_DATE") = DBNull.Value Else DrRow("RELEASE_OF_INFO_DATE") = xRELEASE_OF_INFO_DATE

                    Dim xRELATED_CAUSE1 As String
                    xRELATED_CAUSE1 = sReader.ReadElementString("FU_RELATED_CAUSE1")

                    If Trim(xRELATED_CAUSE1) = "" Then DrRow("RELATED_CAUSE1") = DBNull.Value Else DrRow("RELATED_CAUSE1") = xRELATED_CAUSE1

                    Dim xRELATED_CAUSE2 As String
                    xRELATED_CAUSE2 = sReader.ReadElementString("FU_RELATED_CAUSE2")

                    If Trim(xRELATED_CAUSE2) = "" Then DrRow("RELATED_CAUSE2") = DBNull.Value Else DrRow("RELATED_CAUSE2") = xRELATED_CAUSE2

                    Dim xRELATED_CAUSE3 As String
                    xRELATED_CAUSE3 = sReader.ReadElementString("FU_RELATED_CAUSE3")

                    If Trim(xRELATED_CAUSE3) = "" Then DrRow("RELATED_CAUSE3") = DBNull.Value Else DrRow("RELATED_CAUSE3") = xRELATED_CAUSE3
                    Dim xRELEASE_OF_PAY As String
                    xRELEASE_OF_PAY = sReader.ReadElementString("FU_RELEASE_OF_PAY")
                    If Trim(xRELEASE_OF_PAY) = "" Then DrRow("RELEASE_OF_PAY") = DBNull.Value Else DrRow("RELEASE_OF_PAY") = xRELEASE_OF_PAY
                    ' The local variable is named xACCEPTS_ASSIGN, but the element is
                    ' FU_ACCEPT_ASSIGN and the column ACCEPT_ASSIGN, both without the S. Any
                    ' rename must follow the element and column names, not the variable.
                    Dim xACCEPTS_ASSIGN As String
                    xACCEPTS_ASSIGN = sReader.ReadElementString("FU_ACCEPT_ASSIGN")

                    If Trim(xACCEPTS_ASSIGN) = "" Then DrRow("ACCEPT_ASSIGN") = DBNull.Value Else DrRow("ACCEPT_ASSIGN") = xACCEPTS_ASSIGN

                    Dim xRELEASE_OF_INFO As String
                    xRELEASE_OF_INFO = sReader.ReadElementString("FU_RELEASE_OF_INFO")

                    If Trim(xRELEASE_OF_INFO) = "" Then DrRow("RELEASE_OF_INFO") = DBNull.Value Else DrRow("RELEASE_OF_INFO") = xRELEASE_OF_INFO
                    ' The prior authorization number is stored without the checks that
                    ' Validate_PriorAuthNum applies, so any text is accepted here.
                    Dim xPRIOR_AUTH_NUMBER As String
                    xPRIOR_AUTH_NUMBER = sReader.ReadElementString("PRIOR_AUTH_NUMBER")
                    If Trim(xPRIOR_AUTH_NUMBER) = "" Then DrRow("PRIOR_AUTH_NUMBER") = DBNull.Value Else DrRow("PRIOR_AUTH_NUMBER") = xPRIOR_AUTH_NUMBER
                    ' BATCH_ID through TRANSACTION_SET_NUMBER are read under plain names. The
                    ' submission number after them switches back to a FU_ element.
                    Dim xBATCH_ID As String
                    xBATCH_ID = sReader.ReadElementString("BATCH_ID")

                    If Trim(xBATCH_ID) = "" Then DrRow("BATCH_ID") = DBNull.Value Else DrRow("BATCH_ID") = xBATCH_ID

                    Dim xSOURCE_ID As String
                    xSOURCE_ID = sReader.ReadElementString("SOURCE_ID")
                    If Trim(xSOURCE_ID) = "" Then DrRow("SOURCE_ID") = DBNull.Value Else DrRow("SOURCE_ID") = xSOURCE_ID
                    Dim xCARRIER_ID As String
                    xCARRIER_ID = sReader.ReadElementString("CARRIER_ID")
                    If Trim(xCARRIER_ID) = "" Then DrRow("CARRIER_ID") = DBNull.Value Else DrRow("CARRIER_ID") = xCARRIER_ID
                    ' FILE_CREATION_DATE and FILE_CREATION_TIME are stored as separate text
                    ' columns; nothing here combines them or checks their format.
                    Dim xFILE_CREATION_DATE As String
                    xFILE_CREATION_DATE = sReader.ReadElementString("FILE_CREATION_DATE")
                    If Trim(xFILE_CREATION_DATE) = "" Then DrRow("FILE_CREATION_DATE") = DBNull.Value Else DrRow("FILE_CREATION_DATE") = xFILE_CREATION_DATE
                    Dim xFILE_CREATION_TIME As String
                    xFILE_CREATION_TIME = sReader.ReadElementString("FILE_CREATION_TIME")
                    If Trim(xFILE_CREATION_TIME) = "" Then DrRow("FILE_CREATION_TIME") = DBNull.Value Else DrRow("FILE_CREATION_TIME") = xFILE_CREATION_TIME
                    Dim xINTERCHANGE_NUMBER As String
                    xINTERCHANGE_NUMBER = sReader.ReadElementString("INTERCHANGE_NUMBER")
                    If Trim(xINTERCHANGE_NUMBER) = "" Then DrRow("INTERCHANGE_NUMBER") = DBNull.Value Else DrRow("INTERCHANGE_NUMBER") = xINTERCHANGE_NUMBER
                    Dim xTEST_INDICATOR As String
                    xTEST_INDICATOR = sReader.ReadElementString("TEST_INDICATOR")
                    If Trim(xTEST_INDICATOR) = "" Then DrRow("TEST_INDICATOR") = DBNull.Value Else DrRow("TEST_INDICATOR") = xTEST_INDICATOR
                    Dim xTRANSACTION_SET_NUMBER As String
                    xTRANSACTION_SET_NUMBER = sReader.ReadElementString("TRANSACTION_SET_NUMBER")
                    If Trim(xTRANSACTION_SET_NUMBER) = "" Then DrRow("TRANSACTION_SET_NUMBER") = DBNull.Value Else DrRow("TRANSACTION_SET_NUMBER") = xTRANSACTION_SET_NUMBER
                    Dim xSUBMISSION_NUMBER As String
                    xSUBMISSION_NUMBER = sReader.ReadElementString("FU_SUBMISSION_NUMBER")
                    If Trim(xSUBMISSION_NUMBER) = "" Then DrRow("SUBMISSION_NUMBER") = DBNull.Value Else DrRow("SUBMISSION_NUMBER") = xSUBMISSION_NUMBER
                    ' SUBMITTER_NAME and SUBMITTER_PHONE are plain, while the submitter's address
                    ' lines, city, state and zip between them come from FU_ elements.
                    Dim xSUBMITTER_NAME As String
                    xSUBMITTER_NAME = sReader.ReadElementString("SUBMITTER_NAME")
                    If Trim(xSUBMITTER_NAME) = "" Then DrRow("SUBMITTER_NAME") = DBNull.Value Else DrRow("SUBMITTER_NAME") = xSUBMITTER_NAME
                    Dim xSUBMITTER_ADDRESS1 As String
                    xSUBMITTER_ADDRESS1 = sReader.ReadElementString("FU_SUBMITTER_ADDRESS1")
                    If Trim(xSUBMITTER_ADDRESS1) = "" Then DrRow("SUBMITTER_ADDRESS1") = DBNull.Value Else DrRow("SUBMITTER_ADDRESS1") = xSUBMITTER_ADDRESS1
                    Dim xSUBMITTER_ADDRESS2 As String
                    xSUBMITTER_ADDRESS2 = sReader.ReadElementString("FU_SUBMITTER_ADDRESS2")
                    If Trim(xSUBMITTER_ADDRESS2) = "" Then DrRow("SUBMITTER_ADDRESS2") = DBNull.Value Else DrRow("SUBMITTER_ADDRESS2") = xSUBMITTER_ADDRESS2
                    Dim xSUBMITTER_CITY As String
                    xSUBMITTER_CITY = sReader.ReadElementString("FU_SUBMITTER_CITY")
                    If Trim(xSUBMITTER_CITY) = "" Then DrRow("SUBMITTER_CITY") = DBNull.Value Else DrRow("SUBMITTER_CITY") = xSUBMITTER_CITY
                    Dim xSUBMITTER_STATE As String
                    xSUBMITTER_STATE = sReader.ReadElementString("FU_SUBMITTER_STATE")
                    If Trim(xSUBMITTER_STATE) = "" Then DrRow("SUBMITTER_STATE") = DBNull.Value Else DrRow("SUBMITTER_STATE") = xSUBMITTER_STATE
                    Dim xSUBMITTER_ZIP_CODE As String
                    xSUBMITTER_ZIP_CODE = sReader.ReadElementString("FU_SUBMITTER_ZIP_CODE")
                    If Trim(xSUBMITTER_ZIP_CODE) = "" Then DrRow("SUBMITTER_ZIP_CODE") = DBNull.Value Else DrRow("SUBMITTER_ZIP_CODE") = xSUBMITTER_ZIP_CODE
                    Dim xSUBMITTER_PHONE As String
                    xSUBMITTER_PHONE = sReader.ReadElementString("SUBMITTER_PHONE")
                    If Trim(xSUBMITTER_PHONE) = "" Then DrRow("SUBMITTER_PHONE") = DBNull.Value Else DrRow("SUBMITTER_PHONE") = xSUBMITTER_PHONE

                    Dim xRECEIVER_NAME As String
                    xRECEIVER_NAME = sReader.ReadElementString("RECEIVER_NAME")
                    If Trim(xRECEIVER_NAME) = "" Then DrRow("RECEIVER_NAME") = DBNull.Value Else DrRow("RECEIVER_NAME") = xRECEIVER_NAME

                    ' The billing-provider fields keep plain names up to the zip code. Specialty
                    ' and phone come from FU_ elements, and the NPI after them is read into the
                    ' reused xContent.
                    Dim xBILLING_PROVIDER_NUM As String
                    xBILLING_PROVIDER_NUM = sReader.ReadElementString("BILLING_PROVIDER_NUM")
                    If Trim(xBILLING_PROVIDER_NUM) = "" Then DrRow("BILLING_PROVIDER_NUM") = DBNull.Value Else DrRow("BILLING_PROVIDER_NUM") = xBILLING_PROVIDER_NUM

                    Dim xBILLING_TAXID_TYPE As String
                    xBILLING_TAXID_TYPE = sReader.ReadElementString("BILLING_TAXID_TYPE")
                    If Trim(xBILLING_TAXID_TYPE) = "" Then DrRow("BILLING_TAXID_TYPE") = DBNull.Value Else DrRow("BILLING_TAXID_TYPE") = xBILLING_TAXID_TYPE

                    Dim xBILLING_TAXID As String
                    xBILLING_TAXID = sReader.ReadElementString("BILLING_TAXID")
                    If Trim(xBILLING_TAXID) = "" Then DrRow("BILLING_TAXID") = DBNull.Value Else DrRow("BILLING_TAXID") = xBILLING_TAXID

                    Dim xBILLING_NAME As String
                    xBILLING_NAME = sReader.ReadElementString("BILLING_NAME")
                    If Trim(xBILLING_NAME) = "" Then DrRow("BILLING_NAME") = DBNull.Value Else DrRow("BILLING_NAME") = xBILLING_NAME

                    Dim xBILLING_ADDRESS1 As String
                    xBILLING_ADDRESS1 = sReader.ReadElementString("BILLING_ADDRESS1")
                    If Trim(xBILLING_ADDRESS1) = "" Then DrRow("BILLING_ADDRESS1") = DBNull.Value Else DrRow("BILLING_ADDRESS1") = xBILLING_ADDRESS1

                    Dim xBILLING_ADDRESS2 As String
                    xBILLING_ADDRESS2 = sReader.ReadElementString("BILLING_ADDRESS2")
                    If Trim(xBILLING_ADDRESS2) = "" Then DrRow("BILLING_ADDRESS2") = DBNull.Value Else DrRow("BILLING_ADDRESS2") = xBILLING_ADDRESS2

                    Dim xBILLING_CITY As String
                    xBILLING_CITY = sReader.ReadElementString("BILLING_CITY")
                    If Trim(xBILLING_CITY) = "" Then DrRow("BILLING_CITY") = DBNull.Value Else DrRow("BILLING_CITY") = xBILLING_CITY

                    Dim xBILLING_STATE As String
                    xBILLING_STATE = sReader.ReadElementString("BILLING_STATE")
                    If Trim(xBILLING_STATE) = "" Then DrRow("BILLING_STATE") = DBNull.Value Else DrRow("BILLING_STATE") = xBILLING_STATE

                    Dim xBILLING_ZIP_CODE As String
                    xBILLING_ZIP_CODE = sReader.ReadElementString("BILLING_ZIP_CODE")
                    If Trim(xBILLING_ZIP_CODE) = "" Then DrRow("BILLING_ZIP_CODE") = DBNull.Value Else DrRow("BILLING_ZIP_CODE") = xBILLING_ZIP_CODE

                    Dim xBILLING_SPECIALTY As String
                    xBILLING_SPECIALTY = sReader.ReadElementString("FU_BILLING_SPECIALTY")
                    If Trim(xBILLING_SPECIALTY) = "" Then DrRow("BILLING_SPECIALTY") = DBNull.Value Else DrRow("BILLING_SPECIALTY") = xBILLING_SPECIALTY

                    Dim xBILLING_PHONE As String
                    xBILLING_PHONE = sReader.ReadElementString("FU_BILLING_PHONE")
                    If Trim(xBILLING_PHONE) = "" Then DrRow("BILLING_PHONE") = DBNull.Value Else DrRow("BILLING_PHONE") = xBILLING_PHONE
                    ' BILL_PROVIDER_NPI must appear after FU_BILLING_PHONE and before
                    ' FU_FORMAT_TYPE in the file.
                    xContent = sReader.ReadElementString("BILL_PROVIDER_NPI")
                    If Trim(xContent) = "" Then DrRow("BILL_PROVIDER_NPI") = DBNull.Value Else DrRow("BILL_PROVIDER_NPI") = xContent
                    Dim xFORMAT_TYPE As String
                    xFORMAT_TYPE = sReader.ReadElementString("FU_FORMAT_TYPE")
                    If Trim(xFORMAT_TYPE) = "" Then DrRow("FORMAT_TYPE") = DBNull.Value Else DrRow("FORMAT_TYPE") = xFORMAT_TYPE
                    Dim xTAG_TYPE As String
                    xTAG_TYPE = sReader.ReadElementString("FU_TAG_TYPE")
                    If Trim(xTAG_TYPE) = "" Then DrRow("TAG_TYPE") = DBNull.Value Else DrRow("TAG_TYPE") = xTAG_TYPE
                    Dim xEDI_STAT As String
                    xEDI_STAT = sReader.ReadElementString("FU_EDI_STAT")
                    If Trim(xEDI_STAT) = "" Then DrRow("EDI_STAT") = DBNull.Value Else DrRow("EDI_STAT") = xEDI_STAT
                    Dim xSTATUS As String
                    xSTATUS = sReader.ReadElementString("FU_STATUS")
                    If Trim(xSTATUS) = "" Then DrRow("STATUS") = DBNull.Value Else DrRow("STATUS") = xSTATUS
                    ' The pay-to-provider fields are plain except the tax ID type and tax ID,
                    ' which come from FU_ elements; the rendering UPIN after them is prefixed too.
                    Dim xPAY2PROVIDER_NAME As String
                    xPAY2PROVIDER_NAME = sReader.ReadElementString("PAY2PROVIDER_NAME")
                    If Trim(xPAY2PROVIDER_NAME) = "" Then DrRow("PAY2PROVIDER_NAME") = DBNull.Value Else DrRow("PAY2PROVIDER_NAME") = xPAY2PROVIDER_NAME
                    Dim xPAY2PROVIDER_ADDRESS1 As String
                    xPAY2PROVIDER_ADDRESS1 = sReader.ReadElementString("PAY2PROVIDER_ADDRESS1")
                    If Trim(xPAY2PROVIDER_ADDRESS1) = "" Then DrRow("PAY2PROVIDER_ADDRESS1") = DBNull.Value Else DrRow("PAY2PROVIDER_ADDRESS1") = xPAY2PROVIDER_ADDRESS1
                    Dim xPAY2PROVIDER_ADDRESS2 As String
                    xPAY2PROVIDER_ADDRESS2 = sReader.ReadElementString("PAY2PROVIDER_ADDRESS2")
                    If Trim(xPAY2PROVIDER_ADDRESS2) = "" Then DrRow("PAY2PROVIDER_ADDRESS2") = DBNull.Value Else DrRow("PAY2PROVIDER_ADDRESS2") = xPAY2PROVIDER_ADDRESS2
                    Dim xPAY2PROVIDER_NUM As String
                    xPAY2PROVIDER_NUM = sReader.ReadElementString("PAY2PROVIDER_NUM")
                    If Trim(xPAY2PROVIDER_NUM) = "" Then DrRow("PAY2PROVIDER_NUM") = DBNull.Value Else DrRow("PAY2PROVIDER_NUM") = xPAY2PROVIDER_NUM
                    Dim xPAY2PROVIDER_CITY As String
                    xPAY2PROVIDER_CITY = sReader.ReadElementString("PAY2PROVIDER_CITY")
                    If Trim(xPAY2PROVIDER_CITY) = "" Then DrRow("PAY2PROVIDER_CITY") = DBNull.Value Else DrRow("PAY2PROVIDER_CITY") = xPAY2PROVIDER_CITY
                    Dim xPAY2PROVIDER_STATE As String
                    xPAY2PROVIDER_STATE = sReader.ReadElementString("PAY2PROVIDER_STATE")
                    If Trim(xPAY2PROVIDER_STATE) = "" Then DrRow("PAY2PROVIDER_STATE") = DBNull.Value Else DrRow("PAY2PROVIDER_STATE") = xPAY2PROVIDER_STATE
                    Dim xPAY2PROVIDER_ZIP_CODE As String
                    xPAY2PROVIDER_ZIP_CODE = sReader.ReadElementString("PAY2PROVIDER_ZIP_CODE")
                    If Trim(xPAY2PROVIDER_ZIP_CODE) = "" Then DrRow("PAY2PROVIDER_ZIP_CODE") = DBNull.Value Else DrRow("PAY2PROVIDER_ZIP_CODE") = xPAY2PROVIDER_ZIP_CODE
                    Dim xPAY2PROVIDER_TAXID_TYPE As String
                    xPAY2PROVIDER_TAXID_TYPE = sReader.ReadElementString("FU_PAY2PROVIDER_TAXID_TYPE")
                    If Trim(xPAY2PROVIDER_TAXID_TYPE) = "" Then DrRow("PAY2PROVIDER_TAXID_TYPE") = DBNull.Value Else DrRow("PAY2PROVIDER_TAXID_TYPE") = xPAY2PROVIDER_TAXID_TYPE
                    Dim xPAY2PROVIDER_TAXID As String
                    xPAY2PROVIDER_TAXID = sReader.ReadElementString("FU_PAY2PROVIDER_TAXID")
                    If Trim(xPAY2PROVIDER_TAXID) = "" Then DrRow("PAY2PROVIDER_TAXID") = DBNull.Value Else DrRow("PAY2PROVIDER_TAXID") = xPAY2PROVIDER_TAXID
                    Dim xRENDERING_UPIN As String
                    xRENDERING_UPIN = sReader.ReadElementString("FU_RENDERING_UPIN")
                    If Trim(xRENDERING_UPIN) = "" Then DrRow("RENDERING_UPIN") = DBNull.Value Else DrRow("RENDERING_UPIN") = xRENDERING_UPIN
                    ' PRACTICE_TYPEID and the whole facility group, including FACILITY_STATE_ID
                    ' and SRV_FACILITY_NPI, are matched under their column names with no prefix.
                    Dim xPRACTICE_TYPEID As String
                    xPRACTICE_TYPEID = sReader.ReadElementString("PRACTICE_TYPEID")
                    If Trim(xPRACTICE_TYPEID) = "" Then DrRow("PRACTICE_TYPEID") = DBNull.Value Else DrRow("PRACTICE_TYPEID") = xPRACTICE_TYPEID
                    Dim xFACILITY_ID As String
                    xFACILITY_ID = sReader.ReadElementString("FACILITY_ID")
                    If Trim(xFACILITY_ID) = "" Then DrRow("FACILITY_ID") = DBNull.Value Else DrRow("FACILITY_ID") = xFACILITY_ID
                    Dim xFACILITY_NAME As String
                    xFACILITY_NAME = sReader.ReadElementString("FACILITY_NAME")
                    If Trim(xFACILITY_NAME) = "" Then DrRow("FACILITY_NAME") = DBNull.Value Else DrRow("FACILITY_NAME") = xFACILITY_NAME
                    Dim xFACILITY_ADDRESS1 As String
                    xFACILITY_ADDRESS1 = sReader.ReadElementString("FACILITY_ADDRESS1")
                    If Trim(xFACILITY_ADDRESS1) = "" Then DrRow("FACILITY_ADDRESS1") = DBNull.Value Else DrRow("FACILITY_ADDRESS1") = xFACILITY_ADDRESS1
                    Dim xFACILITY_ADDRESS2 As String
                    xFACILITY_ADDRESS2 = sReader.ReadElementString("FACILITY_ADDRESS2")
                    If Trim(xFACILITY_ADDRESS2) = "" Then DrRow("FACILITY_ADDRESS2") = DBNull.Value Else DrRow("FACILITY_ADDRESS2") = xFACILITY_ADDRESS2
                    Dim xFACILITY_CITY As String
                    xFACILITY_CITY = sReader.ReadElementString("FACILITY_CITY")
                    If Trim(xFACILITY_CITY) = "" Then DrRow("FACILITY_CITY") = DBNull.Value Else DrRow("FACILITY_CITY") = xFACILITY_CITY
                    Dim xFACILITY_STATE_ID As String
                    xFACILITY_STATE_ID = sReader.ReadElementString("FACILITY_STATE_ID")
                    If Trim(xFACILITY_STATE_ID) = "" Then DrRow("FACILITY_STATE_ID") = DBNull.Value Else DrRow("FACILITY_STATE_ID") = xFACILITY_STATE_ID
                    Dim xFACILITY_ZIP As String
                    xFACILITY_ZIP = sReader.ReadElementString("FACILITY_ZIP")
                    If Trim(xFACILITY_ZIP) = "" Then DrRow("FACILITY_ZIP") = DBNull.Value Else DrRow("FACILITY_ZIP") = xFACILITY_ZIP
                    Dim xFACILITY_NUMBER As String
                    xFACILITY_NUMBER = sReader.ReadElementString("FACILITY_NUMBER")
                    If Trim(xFACILITY_NUMBER) = "" Then DrRow("FACILITY_NUMBER") = DBNull.Value Else DrRow("FACILITY_NUMBER") = xFACILITY_NUMBER
                    Dim xSRV_FACILITY_NPI As String
                    xSRV_FACILITY_NPI = sReader.ReadElementString("SRV_FACILITY_NPI")

                    If Trim(xSRV_FACILITY_NPI) = "" Then DrRow("SRV_FACILITY_NPI") = DBNull.Value Else DrRow("SRV_FACILITY_NPI") = xSRV_FACILITY_NPI

                    ' BILL_NOTES can hold free text, but ReadElementString still needs text-only
                    ' content. Any markup inside the notes must be escaped in the XML, or the read
                    ' throws.
                    xContent = sReader.ReadElementString("BILL_NOTES")
                    If Trim(xContent) = "" Then DrRow("BILL_NOTES") = DBNull.Value Else DrRow("BILL_NOTES") = xContent
                    Dim xFROM_DISABILITY_DATE As String
                    xFROM_DISABILITY_DATE = sReader.ReadElementString("FROM_DISABILITY_DATE")
                    If Trim(xFROM_DISABILITY_DATE) = "" Then DrRow("FROM_DISABILITY_DATE") = DBNull.Value Else DrRow("FROM_DISABILITY_DATE") = xFROM_DISABILITY_DATE
                    Dim xTO_DISABILITY_DATE As String
                    xTO_DISABILITY_DATE = sReader.ReadElementString("TO_DISABILITY_DATE")
                    If Trim(xTO_DISABILITY_DATE) = "" Then DrRow("TO_DISABILITY_DATE") = DBNull.Value Else DrRow("TO_DISABILITY_DATE") = xTO_DISABILITY_DATE
                    Dim xSAME_ILLNESS_DATE As String
                    xSAME_ILLNESS_DATE = sReader.ReadElementString("SAME_ILLNESS_DATE")
                    If Trim(xSAME_ILLNESS_DATE) = "" Then DrRow("SAME_ILLNESS_DATE") = DBNull.Value Else DrRow("SAME_ILLNESS_DATE") = xSAME_ILLNESS_DATE
                    Dim xOUTSIDE_LAB As String
                    xOUTSIDE_LAB = sReader.ReadElementString("OUTSIDE_LAB")
                    If Trim(xOUTSIDE_LAB) = "" Then DrRow("OUTSIDE_LAB") = DBNull.Value Else DrRow("OUTSIDE_LAB") = xOUTSIDE_LAB
                    Dim xEDI_USERID As String
                    xEDI_USERID = sReader.ReadElementString("EDI_USERID")
                    If Trim(xEDI_USERID) = "" Then DrRow("EDI_USERID") = DBNull.Value Else DrRow("EDI_USERID") = xEDI_USERID
                    Dim xREN_PHY_NPI As String
                    xREN_PHY_NPI = sReader.ReadElementString("REN_PHY_NPI")
                    If Trim(xREN_PHY_NPI) = "" Then DrRow("REN_PHY_NPI") = DBNull.Value Else DrRow("REN_PHY_NPI") = xREN_PHY_NPI
                    ' SSN_NUMBER, BIRTH_DATE, INS_ID1, INS_ID2 and CREDENTIALS all come from FU_
                    ' elements and close the record.
                    Dim xSSN_NUMBER As String
                    xSSN_NUMBER = sReader.ReadElementString("FU_SSN_NUMBER")
                    If Trim(xSSN_NUMBER) = "" Then DrRow("SSN_NUMBER") = DBNull.Value Else DrRow("SSN_NUMBER") = xSSN_NUMBER
                    Dim xBIRTH_DATE As String
                    xBIRTH_DATE = sReader.ReadElementString("FU_BIRTH_DATE")
                    If Trim(xBIRTH_DATE) = "" Then DrRow("BIRTH_DATE") = DBNull.Value Else DrRow("BIRTH_DATE") = xBIRTH_DATE
                    Dim xINS_ID1 As String
                    xINS_ID1 = sReader.ReadElementString("FU_INS_ID1")
                    If Trim(xINS_ID1) = "" Then DrRow("INS_ID1") = DBNull.Value Else DrRow("INS_ID1") = xINS_ID1

                    Dim xINS_ID2 As String
                    xINS_ID2 = sReader.ReadElementString("FU_INS_ID2")
                    If Trim(xINS_ID2) = "" Then DrRow("INS_ID2") = DBNull.Value Else DrRow("INS_ID2") = xINS_ID2
                    ' CREDENTIALS must be the record's last child. If another element followed it,
                    ' the loop's next Read would land inside or past that element instead of on
                    ' the next record start. Reading would then end early without error, dropping
                    ' the remaining records, or throw.
                    Dim xCREDENTIALS As String
                    xCREDENTIALS = sReader.ReadElementString("FU_CREDENTIALS")
                    If Trim(xCREDENTIALS) = "" Then DrRow("CREDENTIALS") = DBNull.Value Else DrRow("CREDENTIALS") = xCREDENTIALS

                    ' The row joins tblEDI only here, after every field has been read. Constraints
                    ' declared on the table, such as a unique key, are checked at this point, so a
                    ' duplicate key value fails only after the whole record has been parsed.
                    My.Settings.tblEDI.Rows.Add(DrRow)

                End If
            Loop

            ' Closes the reader after the last record. The Finally block closes it again on this
            ' path, and is the only close when an exception escapes.
            sReader.Close()
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception and keeps its original stack
            ' trace.
            Throw
        Finally
            If sReader IsNot Nothing Then sReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures that a Log folder and an empty VALVIRIAGeneratorLog.txt exist. Returns False instead
    ''' of throwing on any failure, such as missing write access or an invalid path.
    ''' </summary>
    Public Function CreateLogDirectoryAndFile(ByVal path As String) As Boolean
        Dim result As Boolean
        Try
            ' EndsWith is case-sensitive, so a path ending in "log", or in "Log\" with a trailing
            ' separator, gets "\Log" appended: "App\Log\" becomes "App\Log\\Log", a Log folder
            ' nested inside Log. "AppLog" is kept as is because it already ends with "Log". A
            ' Nothing path throws here and the method returns False.
            If Not path.EndsWith("Log") Then
                path += "\Log"
            End If
            ' CreateDirectory also creates any missing parent folders and does nothing when the
            ' folder already exists, so repeated calls succeed.
            Directory.CreateDirectory(path)
            ' An existing log file is left untouched with its contents. File.Create returns an
            ' open stream, which is closed at once so the file is not held locked for later
            ' writers.
            If Not File.Exists(path + "\VALVIRIAGeneratorLog.txt") Then File.Create(path + "\VALVIRIAGeneratorLog.txt").Close()
            result = True
        Catch ex As Exception
            result = False
        End Try
        Return result

    End Function

    'This Function copies folder,files,sub folder and sub files recursively from
    'one location to another location
    Public Sub copyDirectory(ByVal Src, ByVal Dst)
        ' After copying, every source entry and then the source folder itself are deleted, so the
        ' net effect is a move of Src into Dst. An exception at any depth is caught and logged by
        ' the call in which it happens. A failing subfolder therefore stops only its own recursive
        ' call, and the outer call carries on.
        Dim String_Files() As String
        Dim StringFile, StringFolder
        Try
            ' Dst is untyped, so Dst(Dst.Length - 1) reads its last character. A trailing
            ' separator is added so names can be appended directly: "out" plus "a.txt" gives
            ' "out\a.txt" on Windows. An empty Dst makes the index -1, which throws and is logged.
            If Dst(Dst.Length - 1) <> Path.DirectorySeparatorChar Then Dst = Dst & Path.DirectorySeparatorChar
            If Not Directory.Exists(Dst) Then Directory.CreateDirectory(Dst)
            ' GetFileSystemEntries returns both files and subfolders, with full paths, in one
            ' array that both loops below reuse.
            String_Files = Directory.GetFileSystemEntries(Src)

            For Each StringFolder In String_Files
                ' For a subfolder the method recurses with the matching target path. That call
                ' moves the subfolder's contents and then deletes the emptied subfolder itself.
                If Directory.Exists(StringFolder) Then
                    copyDirectory(StringFolder, Dst + Path.GetFileName(StringFolder))
                Else
                    ' With overwrite set to True, a file of the same name already in Dst is
                    ' replaced.
                    File.Copy(StringFolder, Dst + Path.GetFileName(StringFolder), True)
                End If
            Next

            ' This loop also visits the subfolder paths. By then recursion has removed them, and
            ' File.Delete on a path that no longer exists does not throw.
            For Each StringFile In String_Files
                File.Delete(StringFile)
            Next

            ' Directory.Delete without the recursive flag succeeds only on an empty folder, which
            ' holds once both loops above have finished.
            Directory.Delete(Src)

        Catch ex As Exception
            ' Failures go only to the log. Nothing is thrown or returned, so the caller cannot
            ' tell whether the move was complete or partial.
            Logging("Exception: DataUtility -> copyDirectory" + ex.Message)
        End Try

    End Sub

    Public Sub Logging(ByVal errorDescription As String)
        Dim fs As FileStream
        Dim objWriter As StreamWriter = Nothing
        Try
            ' The path comes from the current working directory, not the executable's folder, and
            ' names VALVIRIAComponentLog.txt rather than the file CreateLogDirectoryAndFile
            ' creates. If this Log folder does not exist, opening fails and the entry is dropped
            ' without notice.
            Dim Path = Directory.GetCurrentDirectory() + "\Log\VALVIRIAComponentLog.txt"

            ' FileMode.Append creates the file when it is missing and starts writing at its end.
            ' This mode requires FileAccess.Write, which is the access passed here.
            fs = New FileStream(Path, FileMode.Append, FileAccess.Write)
            objWriter = New StreamWriter(fs)
            objWriter.BaseStream.Seek(0, SeekOrigin.End)
            ' Each entry is a banner line with the current local time in the culture's default
            ' format, then the description, then a blank line that separates it from the next
            ' entry.
            objWriter.WriteLine("!!!_______________ " & System.DateTime.Now & " _________________________!!!")
            objWriter.WriteLine(errorDescription)
            objWriter.WriteLine("")
            ' Closing the writer flushes its buffer and closes the underlying FileStream as well.
            objWriter.Close()

        Catch ex As Exception
            ' Any failure while opening or writing is swallowed, so Logging never throws to its
            ' caller, including copyDirectory's Catch block.
            If objWriter IsNot Nothing Then objWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' flg and xContent are untyped. The path is gvFilePathRoot joined directly to the trimmed
    ''' M_EDIFileName plus ".txt", so gvFilePathRoot must end with a separator: root "out\" and name
    ''' " batch " give "out\batch.txt". A flg other than 0 or 1 writes nothing.
    ''' </summary>
    Public Sub edi_segment(ByVal flg, ByVal xContent)
        Dim fso
        Dim fleEDI, m_Filename
        ' Scripting.FileSystemObject is a COM object created by late binding, so its members are
        ' resolved only at run time and the component must be registered on the machine.
        fso = CreateObject("Scripting.FileSystemObject")
        If flg = 0 Then
            m_Filename = Trim(My.Settings.M_EDIFileName) + ".txt"
            ' CreateTextFile with True overwrites an existing file, so a call with flg 0 starts
            ' the file over and discards whatever earlier calls wrote.
            fleEDI = fso.CreateTextFile(My.Settings.gvFilePathRoot & m_Filename, True)
            ' WriteLine ends the content with a line break, so each call adds one line, or several
            ' if xContent itself contains line breaks.
            fleEDI.WriteLine(xContent)
            fleEDI.Close()
        ElseIf flg = 1 Then
            ' Mode 8 opens the file for appending, and True creates it if missing. The name is
            ' built as for flg 0, so both write the same file.
            m_Filename = Trim(My.Settings.M_EDIFileName) + ".txt"
            fleEDI = fso.OpenTextFile(My.Settings.gvFilePathRoot & m_Filename, 8, True)
            fleEDI.WriteLine(xContent)
            fleEDI.Close()
        End If
        ' Clearing the references lets the COM objects be released. The file has already been
        ' closed in whichever branch ran.
        fso = Nothing
        fleEDI = Nothing
    End Sub
    ''' <summary>
    ''' Builds a yyyyMMdd-style string: the year as is, then month and day each padded to two
    ''' digits. Month 3 and day 5 give the year followed by "0305". The year is not padded, so a
    ''' year below 1000 yields fewer than eight characters. m_Date starts as the Integer year and
    ''' becomes a String at the first &amp;.
    ''' </summary>
    Public Function GetDate(ByVal m_SysDate As Date) As String

        Dim m_Date

        m_Date = m_SysDate.Year

        ' Padding keeps month and day at two characters each so the parts cannot run together.
        ' Without it, month 1 with day 12 and month 11 with day 2 would both give "112".
        If m_SysDate.Month < 10 Then
            m_Date = m_Date & "0" & m_SysDate.Month
        Else
            m_Date = m_Date & m_SysDate.Month
        End If

        If m_SysDate.Day < 10 Then
            m_Date = m_Date & "0" & m_SysDate.Day
        Else
            m_Date = m_Date & m_SysDate.Day
        End If
        Return m_Date
    End Function

    ''' <summary>
    ''' Returns the current local time as four digits, hhmm, on a 24-hour clock: 9:05 gives "0905"
    ''' and 13:40 gives "1340". The overload below formats a given time the same way.
    ''' </summary>
    Public Function GetHourMinute() As String

        Dim m_Hour, m_Minute, m_Time
        ' Now is read once, and both hour and minute come from that single value. This keeps them
        ' consistent even if the clock crosses a minute boundary.
        m_Time = DateTime.Now
        m_Hour = DateAndTime.Hour(m_Time)
        ' m_Hour is untyped and holds an Integer, so "0" & m_Hour turns 7 into "07". Values from
        ' 10 to 23 are already two digits and are used as they are.
        If m_Hour <= 9 Then
            m_Hour = "0" & m_Hour
        End If

        m_Minute = DateAndTime.Minute(m_Time)
        If m_Minute <= 9 Then
            m_Minute = "0" & m_Minute
        End If

        ' Hour 0 to 23 and minute 0 to 59, each padded to two digits, make the result always
        ' exactly four characters; Trim finds no spaces to remove.
        Return Trim(m_Hour) & Trim(m_Minute)

    End Function
    ''' <summary>
    ''' Uses the same formatting as the parameterless overload, applied to tTime instead of the
    ''' clock. Seconds are dropped, not rounded, so 14:59:59 gives "1459".
    ''' </summary>
    Public Function GetHourMinute(ByVal tTime As Date) As String

        Dim m_Hour, m_Minute, m_Time
        m_Time = tTime

        m_Hour = DateAndTime.Hour(m_Time)
        If m_Hour <= 9 Then
            m_Hour = "0" & m_Hour
        End If

        m_Minute = DateAndTime.Minute(m_Time)
        If m_Minute <= 9 Then
            m_Minute = "0" & m_Minute
        End If

        Return Trim(m_Hour) & Trim(m_Minute)

    End Function
    ''' <summary>
    ''' Removes separators from a code-like string: hyphens first through Replace, then commas,
    ''' periods, slashes, semicolons, colons and spaces one character at a time. Everything else is
    ''' kept in order, and letters are neither changed nor upper-cased. "A1.2/3 4" becomes "A1234".
    ''' </summary>
    Public Function FunDiagTran(ByVal M_String As String) As String
        Dim m_StringB, TestNum, CountStr
        m_StringB = ""
        M_String = Replace(M_String, "-", "")
        ' Len of an empty or Nothing string is 0, so the loop is skipped and the empty string is
        ' returned.
        CountStr = Len(M_String)

        For TestNum = 1 To CountStr Step 1
            Dim TestLetter = Mid(M_String, TestNum, 1)
            If TestLetter = "," Or TestLetter = "." Or TestLetter = "/" Or TestLetter = "-" _
                Or TestLetter = ";" Or TestLetter = ":" Or TestLetter = " " Then
                ' Appending an empty string is how a separator character is skipped.
                m_StringB = m_StringB & ""
            Else
                m_StringB = m_StringB & TestLetter
            End If
        Next

        m_StringB = Trim(m_StringB)
        Return m_StringB

    End Function
    ''' <summary>
    ''' Maps a relationship label to a code string. Integer literals turn into their decimal text
    ''' when assigned to the String variable, so "Self" returns "18" and "Spouse" returns "1".
    ''' Paired labels such as "Grandson" and "Granddaughter" share one code.
    ''' </summary>
    Public Function GetRelation1(ByVal M_Relate As String) As String

        Dim m_relation As String = ""

        ' Labels are compared with =, which is case-sensitive unless the project sets Option
        ' Compare Text, so "self" does not match "Self". The chain stops at the first match, and
        ' because every label is distinct, the order of the tests does not change any result.
        If M_Relate = "Self" Then
            m_relation = 18
        ElseIf M_Relate = "Spouse" Then
            m_relation = 1
        ElseIf M_Relate = "Grandson" Or M_Relate = "Granddaughter" Then
            m_relation = 5
        ElseIf M_Relate = "Nephew" Or M_Relate = "Niece" Then
            m_relation = 7
        ElseIf M_Relate = "Adopted Child" Then
            m_relation = 9
        ElseIf M_Relate = "Foster Child" Then
            m_relation = 10
        ElseIf M_Relate = "Ward" Then
            m_relation = 15
        ElseIf M_Relate = "Stepson" Or M_Relate = "Stepdaughter" Then
            m_relation = 17
        ElseIf M_Relate = "Child" Then
            m_relation = 19
        ElseIf M_Relate = "Employee" Then
            m_relation = 20
        ElseIf M_Relate = "Unknown" Then
            m_relation = 21
        ElseIf M_Relate = "Handicapped Dependent" Then
            m_relation = 22
        ElseIf M_Relate = "Sponsored Dependent" Then
            m_relation = 23
        ElseIf M_Relate = "Dependent of a Minor Dependent" Then
            m_relation = 24
        ElseIf M_Relate = "Significant Other" Then
            m_relation = 29
        ElseIf M_Relate = "Mother" Then
            m_relation = 32
        ElseIf M_Relate = "Father" Then
            m_relation = 33
        ElseIf M_Relate = "Other Adult" Then
            m_relation = 34
        ElseIf M_Relate = "Emancipated Minor" Then
            m_relation = 36
        ElseIf M_Relate = "Organ Donor" Then
            m_relation = 39
        ElseIf M_Relate = "Cadaver Donor" Then
            m_relation = 40
        ElseIf M_Relate = "Injured Plaintiff" Then
            m_relation = 41
        ElseIf M_Relate = "Child Where Insured Has No Financial Responsibility" Then
            m_relation = 43
        ElseIf M_Relate = "Life Partner" Then
            m_relation = 53
        ElseIf M_Relate = "Other Relationship" Then
            ' "Other Relationship" is the one label whose code is a text literal rather than a
            ' number.
            m_relation = "G8"
        End If

        ' m_relation starts as the empty string, so any unlisted label, including Nothing, returns
        ' "" rather than Nothing, and callers must handle "".
        Return m_relation

    End Function
    ''' <summary>
    ''' Returns 1 when the value is exactly ten characters, with an uppercase letter A to Z in
    ''' position 3 and a numeric character in every other position; otherwise it returns 2.
    ''' "12A4567890" gives 1, while "12a4567890", "123456789A" and any nine-character value give 2.
    ''' </summary>
    Public Function Validate_PriorAuthNum(ByVal strAuthnum As String) As Integer
        Dim state, tmp, retval
        Dim i As Integer

        state = 0
        If Len(strAuthnum) = 10 Then
            For i = 1 To Len(strAuthnum) Step 1
                tmp = Mid(strAuthnum, i, 1)
                ' Passing position 3 sets state to 1, but a later position can still set it to 2.
                ' Positions 1 and 2 exit with 2 before reaching position 3, so 1 survives only if
                ' all ten characters pass.
                If i = 3 Then
                    ' Asc values 65 to 90 are "A" to "Z", so lowercase letters, digits and
                    ' accented letters all fail this position.
                    If Asc(tmp) >= 65 And Asc(tmp) <= 90 Then
                        state = 1
                    Else
                        state = 2
                        Exit For
                    End If
                Else
                    ' IsNumeric is applied to one character at a time, so each of the other nine
                    ' positions must be a single digit; a letter in any of them fails.
                    If Not IsNumeric(tmp) Then
                        state = 2
                        Exit For
                    End If
                End If
            Next i
        Else
            ' Any length other than ten, including an empty or Nothing value, fails without the
            ' characters being examined.
            state = 2
        End If
        If state = 1 Then
            retval = 1
        ElseIf state = 2 Then
            retval = 2
        Else
            retval = 0
        End If

        ' Assigning to the function name sets the return value, the same as Return retval.
        Validate_PriorAuthNum = retval
    End Function
    ''' <summary>
    ''' Removes parentheses and hyphens only. Spaces, dots and plus signs stay, so "(12) 34-56"
    ''' becomes "12 3456".
    ''' </summary>
    Public Function FunPhoneChrTran(ByVal M_String As String) As String
        M_String = Replace(M_String, "(", "")
        M_String = Replace(M_String, ")", "")
        M_String = Replace(M_String, "-", "")
        Return M_String
    End Function

End Class
