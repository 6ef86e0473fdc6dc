Imports System.IO

''' <summary>
''' The 837 files from an Access stand-in database, asked for through EDImain as a caller does.
''' </summary>
Public Class ClaimFileTests

    ''' <summary>
    ''' Both file types run the same sample rows; the cases differ in the one file name expected and
    ''' in how the second claim's CLM amount is written.
    ''' </summary>
    <Theory>
    <InlineData("MEDICARE", "MEDI_EDI_0001.txt")>
    <InlineData("HIGHMARK", "BCBS_EDI_0001.txt")>
    Public Sub WritesTheClaimFileOfItsType(ByVal fileType As String, ByVal fileName As String)
        Using work As New WorkFolder()
            Assert.True(work.FromAccess(work.MakeDatabase(WorkFolder.SampleRows()), fileType))

            Assert.Equal({fileName}, Directory.GetFiles(work.Output).Select(AddressOf Path.GetFileName))
            Dim segments = work.Segments(fileName)
            ClaimFile.AssertSampleClaims(segments)
            ' The second claim's 80 is written as 80.00 for MEDICARE and zero-padded to ten
            ' characters, 0000080.00, for HIGHMARK.
            Assert.Contains("CLM*CL1002*" & If(fileType = "MEDICARE", "80.00", "0000080.00") & "***11::1*Y*A*Y*Y", segments)
        End Using
    End Sub

    <Fact>
    Public Sub RequestsTheCodeRefusesReturnFalseAndAreLogged()
        Using work As New WorkFolder()
            Dim database = work.MakeDatabase(WorkFolder.SampleRows())

            ' Log returns the whole log file, so each Contains also sees earlier calls' messages;
            ' since the messages differ, each check still ties to its own call.
            Assert.False(work.FromAccess(database, "MEDICARE", dbType:="ORACLE"))
            Assert.Contains("StrategyForDBDataSource -> Execute - Fail to fetch data from database", work.Log())
            ' MakeDatabase never made missing.mdb, so opening it fails and FetchDbData logs that
            ' the file could not be found.
            Assert.False(work.FromAccess(Path.Combine(work.Folder, "missing.mdb"), "MEDICARE"))
            Assert.Contains("Exception: ConnectionManager -> FetchDbData):Could not find file", work.Log())
            Assert.False(work.FromAccess(database, "MEDICARE", standard:="Std834X098"))
            Assert.Contains("EdiMainClassFunctionCall -> Selected standard is not supported", work.Log())
            Assert.False(work.FromAccess(database, "MEDICARE", standard:=""))
            Assert.Contains("EdiMainClassFunctionCall -> Select a standard first", work.Log())
            ' A source type of FTP, called directly rather than through FromAccess, must also give
            ' False; no log text is checked for it.
            Assert.False(New EDImain().EdiMainClassFunctionCall("Std837X098", "FTP", "ACCESS", database, New ArrayList(), "", "", "", "", work.Output, "MEDICARE"))
            ' A table without one of the columns that a claim is read from.
            Dim lacking = work.MakeDatabase(WorkFolder.SampleRows(), "lacking.mdb")
            ' The column is dropped after the rows are inserted, so the table keeps every sample
            ' row but lacks FACILITY_NUMBER.
            Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lacking), drop As New Mono.Data.Sqlite.SqliteCommand("ALTER TABLE edisubmit DROP COLUMN FACILITY_NUMBER", connection)
                connection.Open()
                drop.ExecuteNonQuery()
            End Using
            Assert.False(work.FromAccess(lacking, "HIGHMARK"))
            Assert.Contains("Exception: Std837X098 -> AssingDbValues:", work.Log())

            ' None of the refused calls above may leave a file in Output.
            Assert.Empty(Directory.GetFiles(work.Output))
        End Using
    End Sub

    ''' <summary>Runs the sample with the second patient's claim changed as given.</summary>
    Private Shared Function SecondClaimAs(ByVal work As WorkFolder, ByVal fileType As String, ByVal column As String, ByVal value As String, Optional ByVal column2 As String = Nothing, Optional ByVal value2 As String = Nothing) As String()
        ' SampleRows reads the CSV again on each call, so these edits touch only this run's rows.
        Dim rows = WorkFolder.SampleRows()
        ' Index 2 is the third CSV row; the SV1 checks below show it is the second claim's only
        ' service line.
        rows(2)(column) = value
        If column2 IsNot Nothing Then rows(2)(column2) = value2
        ' Assigning a key that SampleRows left out adds it, so MakeDatabase inserts that column;
        ' an empty string is stored as given.
        Assert.True(work.FromAccess(work.MakeDatabase(rows), fileType))
        Return work.Segments(Directory.GetFiles(work.Output).Single())
    End Function

    <Theory>
    <InlineData("MEDICARE")>
    <InlineData("HIGHMARK")>
    Public Sub PriorAuthorizationNumberGivesX4WhenValidAndG1Otherwise(ByVal fileType As String)
        Using work As New WorkFolder()
            Dim segments = SecondClaimAs(work, fileType, "PRIOR_AUTH_NUMBER", "12345")

            ' Where keeps file order: the first claim's REF*X4 must come before the G1 that 12345
            ' on the second claim produces.
            Assert.Equal({"REF*X4*12A4567890", "REF*G1*12345"}, segments.Where(Function(s) s.StartsWith("REF*X4") Or s.StartsWith("REF*G1")))
            ClaimFile.AssertWellFormed(segments)
        End Using
    End Sub

    <Theory>
    <InlineData("MEDICARE")>
    <InlineData("HIGHMARK")>
    Public Sub ServiceLinesPointAtTheFilledDiagnoses(ByVal fileType As String)
        Using work As New WorkFolder()
            Dim segments = SecondClaimAs(work, fileType, "PV_DIAG3", "401.9")

            ' Element 7 of SV1 is the diagnosis pointer: "SV1*HC:99212*80*UN*1***1" splits into
            ' eight parts, the last being 1.
            Dim pointers = segments.Where(Function(s) s.StartsWith("SV1*")).Select(Function(s) s.Split("*"c)(7))
            ' Only the changed third line moves, to 1:3, the first and third diagnoses, passing
            ' over the blank second one.
            Assert.Equal({"1:2", "1:2", "1:3"}, pointers)
            ' HI stops at the blank second diagnosis.
            Assert.Equal({"HI*BK:25000*BF:4019", "HI*BK:V700"}, segments.Where(Function(s) s.StartsWith("HI*")))
            ClaimFile.AssertWellFormed(segments)
        End Using
    End Sub

    <Theory>
    <InlineData("MEDICARE")>
    <InlineData("HIGHMARK")>
    Public Sub ASecondRenderingDoctorTakesTheNextHLNumbers(ByVal fileType As String)
        Using work As New WorkFolder()
            ' The first claim's patient, under a doctor whose number begins with a letter.
            Dim segments = SecondClaimAs(work, fileType, "REN_DOC_PNUM", "A999999", "PATIENT_ID", "P001")

            ' The repeated patient under another doctor opens a new parentless HL*20 numbered 3,
            ' and that patient's HL*4 points to it.
            Assert.Equal({"HL*1**20*1", "HL*2*1*22*0", "HL*3**20*1", "HL*4*3*22*0"}, segments.Where(Function(s) s.StartsWith("HL*")))
            ClaimFile.AssertWellFormed(segments)
        End Using
    End Sub

    <Fact>
    Public Sub BillNoteFollowsItsServiceLine()
        Using work As New WorkFolder()
            Assert.True(work.FromAccess(work.MakeDatabase(WorkFolder.SampleRows()), "MEDICARE"))

            Dim segments = work.Segments("MEDI_EDI_0001.txt")
            ' If the note were missing, IndexOf gives -1 and Skip(-4) skips nothing, so the first
            ' three segments are compared and the assert still fails.
            Dim note = Array.IndexOf(segments, "NTE*ADD*FOLLOW UP IN TWO WEEKS")
            ' The note must come straight after the second claim's only service line: its LX, SV1
            ' and DTP*472 service date.
            Assert.Equal({"LX*1", "SV1*HC:99212*80*UN*1***1", "DTP*472*D8*20240201"}, segments.Skip(note - 3).Take(3))
            ClaimFile.AssertWellFormed(segments)
        End Using
    End Sub

    <Fact>
    Public Sub MedicareServiceLineHasItsOwnModifiersAndEmergency()
        Using work As New WorkFolder()
            Dim segments = SecondClaimAs(work, "MEDICARE", "MODIFIER2", "59", "EMERGENCY", "1")

            ' The third SV1 gains :59 and Y in element 9 while the first claim keeps its :25, so
            ' modifiers and emergency come from each row.
            Assert.Equal({"SV1*HC:99213:25*125*UN*1***1:2", "SV1*HC:93000*270.72*UN*1***1:2", "SV1*HC:99212:59*80*UN*1***1**Y"}, segments.Where(Function(s) s.StartsWith("SV1*")))
            ClaimFile.AssertWellFormed(segments)
        End Using
    End Sub

    <Theory>
    <InlineData("MEDICARE")>
    <InlineData("HIGHMARK")>
    Public Sub FacilityWithoutAnAddressHasNoN3(ByVal fileType As String)
        Using work As New WorkFolder()
            ' An empty string rather than a missing key, so the column holds "" instead of being
            ' left out as blank CSV values are.
            Dim segments = SecondClaimAs(work, fileType, "FACILITY_ADDRESS1", "")

            Assert.DoesNotContain("N3*", segments)
            ClaimFile.AssertWellFormed(segments)
        End Using
    End Sub

    <Theory>
    <InlineData("MEDICARE")>
    <InlineData("HIGHMARK")>
    Public Sub ClaimDatePairsNeedBothDates(ByVal fileType As String)
        Using work As New WorkFolder()
            ' The first claim has both illness dates; the second only the date of illness and the
            ' admission date.
            Dim segments = SecondClaimAs(work, fileType, "ILLNESS_DATE", "2024-01-20", "PV_FROM_HOSP_DATE", "2024-01-30")

            ' D8 dates are CCYYMMDD; both segments here are the first claim's, and the second
            ' claim's lone 2024-01-20 gives no DTP*431 of its own.
            Assert.Equal({"DTP*431*D8*20240102", "DTP*438*D8*20231120"}, segments.Where(Function(s) s.StartsWith("DTP*43")))
            Assert.DoesNotContain(segments, Function(s) s.StartsWith("DTP*096"))
            ClaimFile.AssertWellFormed(segments)
        End Using
    End Sub

    <Fact>
    Public Sub MedicarePayerIdFollowsThePayerState()
        Using work As New WorkFolder()
            Dim segments = SecondClaimAs(work, "MEDICARE", "PRINSSTATE", "OH")

            ' Each claim carries its own payer ID: the second claim's OH state gives 00805 while
            ' the first keeps 00865.
            Assert.Equal({"NM1*PR*2*MEDICARE*****PI*00865", "NM1*PR*2*MEDICARE*****PI*00805"}, segments.Where(Function(s) s.StartsWith("NM1*PR")))
        End Using
    End Sub
End Class
