' The loading program's part, and no more: run in a working folder that holds
' VALVIRIAGenerator.exe.config, it stores the command line's choices through VALVIRIAComponent
' and asks EDImain for the claim file.
'
'   Example.exe <standard> <MEDICARE|HIGHMARK> DataBase ACCESS <mdb file> <output folder>
'   Example.exe <standard> <MEDICARE|HIGHMARK> DataBase SQL <server> <database> <user> <password> <output folder>
'   Example.exe <standard> <MEDICARE|HIGHMARK> XMLFile <xml folder> <output folder>
Module Program
    Function Main(ByVal args() As String) As Integer
        Dim folder As String = IO.Directory.GetCurrentDirectory()
        Dim component As New EDICL.VALVIRIAComponent()
        component.LoadConfigurations(IO.Path.Combine(folder, "VALVIRIAGenerator.exe.config"))
        component.CreateLogDirectoryAndFile(folder)

        Dim standard As String = args(0), fileType As String = args(1), source As String = args(2)
        Dim dbType As String = "", sourcePath As String = "", xmlFiles As New ArrayList()
        component.setEDIStandard(standard)
        component.setSourceType(source)
        If source = "XMLFile" Then
            sourcePath = args(3)
            component.setXmlSourcePath(sourcePath)
            xmlFiles = component.getXmlFileList(sourcePath)
        Else
            dbType = args(3)
            component.setDatabaseType(dbType)
            If dbType = "SQL" Then
                component.setSqlSourceInfo(args(4), args(5), args(6), args(7))
            Else
                sourcePath = args(4)
                component.setAccessDbSourcePath(sourcePath)
            End If
        End If
        Dim outputFolder As String = args(args.Length - 1)
        IO.Directory.CreateDirectory(outputFolder)
        component.setOutputPath(outputFolder)
        Dim output As String = component.GetValue("gvFileOutputPath")

        Dim done As Boolean = New EDICL.EDImain().EdiMainClassFunctionCall(standard, source, dbType, sourcePath, xmlFiles,
            component.GetValue("DbServerName"), component.GetValue("DbName"), component.GetValue("DbUserName"),
            component.GetValue("DbPassword"), output, fileType)
        Console.WriteLine("Result: " & done)
        If done Then
            ' The file is named after ST02 of the claims, so the newest claim file is the one written.
            Dim written = New IO.DirectoryInfo(outputFolder).GetFiles("*_EDI_*.txt").OrderBy(Function(f) f.LastWriteTimeUtc).Last()
            Console.WriteLine("Written: " & written.FullName)
        End If
        Console.WriteLine("Log: " & IO.Path.Combine(folder, "Log", "VALVIRIAComponentLog.txt"))
        Return If(done, 0, 1)
    End Function
End Module
