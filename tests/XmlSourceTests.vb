Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' The XML job: the claims of XML files, laid into the columns of the Access database that the
''' configuration file names.
''' </summary>
Public Class XmlSourceTests

    ''' <summary>
    ''' Names a schema-only Access stand-in in the configuration file, puts the XML file in a
    ''' folder and asks for the HIGHMARK file from that folder.
    ''' </summary>
    Private Shared Function FromXml(ByVal work As WorkFolder, ByVal claims As XDocument) As Boolean
        Dim component As New VALVIRIAComponent()
        component.LoadConfigurations(work.Config)
        component.setAccessDbSourcePath(work.MakeDatabase({}, "schema.mdb"))
        Dim folder = Directory.CreateDirectory(Path.Combine(work.Folder, "xml")).FullName
        claims.Save(Path.Combine(folder, "claims.xml"))
        Return New EDImain().EdiMainClassFunctionCall("Std837X098", "XMLFile", "", folder, component.getXmlFileList(folder), "", "", "", "", work.Output, "HIGHMARK")
    End Function

    Private Shared Function SampleXml() As XDocument
        Return XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "claims.xml"))
    End Function

    <Fact>
    Public Sub XmlClaimsGiveTheClaimFile()
        Using work As New WorkFolder()
            Assert.True(FromXml(work, SampleXml()))

            ClaimFile.AssertSampleClaims(work.Segments("BCBS_EDI_0001.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub RecordOutOfOrderReturnsFalseAndWritesNothing()
        Using work As New WorkFolder()
            Dim claims = SampleXml()
            claims.Root.Elements().Last().Element("MIDDLE_NAME").Remove()

            Assert.False(FromXml(work, claims))

            Assert.Contains("Exception: StrategyForXmlDataSource -> Execute:", work.Log())
            Assert.Empty(Directory.GetFiles(work.Output))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyXmlSourcePathReturnsFalse()
        Using work As New WorkFolder()
            Assert.False(New EDImain().EdiMainClassFunctionCall("Std837X098", "XMLFile", "", "", New ArrayList(), "", "", "", "", work.Output, "HIGHMARK"))

            Assert.Contains("StrategyForXmlDataSource -> Please specified XMLDataSource first", work.Log())
            Assert.Empty(Directory.GetFiles(work.Output))
        End Using
    End Sub
End Class
