Imports System.IO

''' <summary>
''' VALVIRIAComponent's jobs, called as the loading program calls them.
''' </summary>
Public Class ComponentTests

    <Fact>
    Public Sub LoadConfigurationsFillsOnlyTheBlankPaths()
        Using work As New WorkFolder()
            Dim component As New VALVIRIAComponent()
            ' The first load fills every blank path; after one path is blanked and another set,
            ' the second load must refill only the blanked one.
            component.LoadConfigurations(work.Config)
            component.SetValue("gvFileOutputPath", "")
            component.SetValue("AccessDbSourcePath", "/data/kept.mdb")

            component.LoadConfigurations(work.Config)

            Dim folder = Directory.GetCurrentDirectory()
            ' Defaults are built from the current directory, the work folder, with literal
            ' backslashes whatever the platform separator.
            Assert.Equal(folder & "\Submits\", component.GetValue("gvFileOutputPath"))
            Assert.Equal("/data/kept.mdb", component.GetValue("AccessDbSourcePath"))
            ' The XML default ends without a backslash, unlike the output path.
            Assert.Equal(folder & "\XmlSource", component.GetValue("xmlSourcePath"))
        End Using
    End Sub

    <Fact>
    Public Sub SettersStoreEachValueInTheFileAndInMySettings()
        Using work As New WorkFolder()
            Dim component As New VALVIRIAComponent()
            component.LoadConfigurations(work.Config)

            component.setOutputPath("/data/out")
            component.setAccessDbSourcePath("/data/claims.mdb")
            component.setXmlSourcePath("/data/xml")
            component.setSqlSourceInfo("127.0.0.1,1433", "claims", "biller", "secret")
            component.setSourceType("DataBase")
            component.setEDIStandard("Std837X098")
            component.setDatabaseType("SQL")

            ' MySettings.Default is one shared instance, so the values set here stay for the rest
            ' of the process.
            Dim settings = Global.EDICL.My.MySettings.Default
            ' Item1 is the key in the config file, Item2 the stored value and Item3 the MySettings
            ' value, read when the array is built after all setters ran; the output path gains a
            ' trailing backslash, and three keys have other names in MySettings.
            For Each stored In {("gvFileOutputPath", "/data/out\", settings.gvFilePathRoot),
                                ("AccessDbSourcePath", "/data/claims.mdb", settings.AccessDbSourcePath),
                                ("xmlSourcePath", "/data/xml", settings.xmlSourcePath),
                                ("DbServerName", "127.0.0.1,1433", settings.DbServerName),
                                ("DbName", "claims", settings.DbName),
                                ("DbUserName", "biller", settings.DbUserName),
                                ("DbPassword", "secret", settings.DbPassword),
                                ("selectedSource", "DataBase", settings.selectedSource),
                                ("EDIStandard", "Std837X098", settings.EDIStandardFlag),
                                ("databaseType", "SQL", settings.dbType)}
                Assert.Equal(stored.Item2, component.GetValue(stored.Item1))
                Assert.Equal(stored.Item2, stored.Item3)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BlankValuesAndUnknownKeysAreLoggedAndNotStored()
        Using work As New WorkFolder()
            Dim component As New VALVIRIAComponent()
            component.LoadConfigurations(work.Config)
            ' Valid values first, so the blank call below has stored values it must not overwrite.
            component.setSqlSourceInfo("server", "claims", "biller", "secret")
            Dim before = File.ReadAllText(work.Config)

            component.setOutputPath(" ")
            component.setAccessDbSourcePath("")
            component.setXmlSourcePath(Nothing)
            ' Only "other" is non-blank, so the file must differ from before just in the server
            ' value, written in double quotes.
            component.setSqlSourceInfo("other", " ", "", Nothing)

            Assert.Equal(before.Replace("""server""", """other"""), File.ReadAllText(work.Config))
            ' MySettings also keeps the old database name.
            Assert.Equal("claims", Global.EDICL.My.MySettings.Default.DbName)
            ' One message per blank argument; a space counts as blank like "" and Nothing, and the
            ' stored server gets none.
            For Each message In {"setOutputPath: OutputPath is not specified",
                                 "setAccessDbSourcePath: AccessSourcePath is not specified",
                                 "setXmlSourcePath: xmlSourcePath is not specified",
                                 "setSqlSourceInfo: database-name is not specified",
                                 "setSqlSourceInfo: user-name is not specified",
                                 "setSqlSourceInfo: dbuser-password is not specified"}
                Assert.Contains("VALVIRIAComponent -> " & message, work.Log())
            Next

            ' A key absent from the file gives False and an exception line; a present key gives
            ' True and reads back.
            Assert.False(component.SetValue("NoSuchKey", "value"))
            Assert.Contains("Exception: VALVIRIAComponent -> SetValue: Cannot find node: NoSuchKey", work.Log())
            Assert.True(component.SetValue("DbName", "archive"))
            Assert.Equal("archive", component.GetValue("DbName"))
        End Using
    End Sub

    <Fact>
    Public Sub LogFolderIsMadeOnceAndLoggingAppends()
        Using work As New WorkFolder()
            Dim component As New VALVIRIAComponent()
            Dim application = Path.Combine(work.Folder, "application")
            Dim log = Path.Combine(application, "Log", "VALVIRIAGeneratorLog.txt")

            ' The first call makes application/Log and the log file; the second must find them and
            ' keep what was written.
            Assert.True(component.CreateLogDirectoryAndFile(application))
            Assert.True(File.Exists(log))
            File.WriteAllText(log, "earlier entries")
            Assert.True(component.CreateLogDirectoryAndFile(application))
            Assert.Equal("earlier entries", File.ReadAllText(log))

            ' Logging writes VALVIRIAComponentLog.txt, which work.Log reads, not the generator log
            ' made above.
            component.Logging("first entry")
            component.Logging("second entry")
            Dim logged = work.Log()
            ' The first entry must be found and come no later than the second; if the second were
            ' missing, its index -1 would make the range 0 to -1 and fail.
            Assert.InRange(logged.IndexOf("first entry"), 0, logged.IndexOf("second entry"))
        End Using
    End Sub

    <Fact>
    Public Sub XmlFileListHoldsOnlyTheXmlFiles()
        Using work As New WorkFolder()
            Dim folder = Directory.CreateDirectory(Path.Combine(work.Folder, "xml")).FullName
            ' The extension decides: b.XML counts despite its case, while d.xml.bak and c.txt do
            ' not.
            For Each name In {"a.xml", "b.XML", "c.txt", "d.xml.bak"}
                File.WriteAllText(Path.Combine(folder, name), "")
            Next
            Dim component As New VALVIRIAComponent()

            Dim files = component.getXmlFileList(folder).Cast(Of String)().Select(AddressOf Path.GetFileName)
            ' Sorted ordinally because the listing order is not fixed.
            Assert.Equal({"a.xml", "b.XML"}, files.OrderBy(Function(f) f, StringComparer.Ordinal))
            ' A folder that does not exist gives Nothing, not an empty list.
            Assert.Null(component.getXmlFileList(Path.Combine(work.Folder, "missing")))
        End Using
    End Sub
End Class
