''' <summary>
''' Runs EDI claim-file generation through a strategy: Context holds an IStrategy and forwards
''' Execute to it. The database strategy chooses Medicare or Highmark output from the ediFileType
''' setting and stores the result in FileGenerationStatusFlag. It takes its data from the XML-backed
''' table when xmlTableFlag is set, or from a database fetch otherwise. The XML strategy points the
''' settings at an Access database named in the config file, reads every listed XML file, and raises
''' xmlTableFlag around its generation call. It then restores the saved settings. The factory
''' classes declare no members.
''' </summary>
Class FactoryContext
End Class
Class FactoryForDBInputSource
    Inherits FactoryContext
End Class

Class  FactoryForXmlFileDataSource
    Inherits FactoryContext
End Class

Class Context
    Private strategy As IStrategy
    Public Sub New(ByVal strategy As IStrategy)
        Me.strategy = strategy
    End Sub
    Public Sub Execute()
        strategy.Execute()
    End Sub

End Class

Class StrategyForDBDataSource
    Implements IStrategy
    Dim Utility As New DataUtility
    Private conMgr As New ConnectionManager
    Public Sub Execute() Implements IStrategy.Execute

        
        ' In the shown code, xmlTableFlag is set to True only while StrategyForXmlDataSource makes
        ' its generation call. In that case this branch skips the database fetch.
        If My.Settings.xmlTableFlag Then      'generate edi claim file from xml document data
            Dim stdObj As New Std837X098
            Try
                If My.Settings.ediFileType = "MEDICARE" Then    'generation of edi claims 
                    My.Settings.FileGenerationStatusFlag = stdObj.GenerateMedicareEDIReport()
                Else
                    My.Settings.FileGenerationStatusFlag = stdObj.GenerateHighmarkEDIReport()
                End If

            Catch ex As Exception
                Utility.Logging("Exception: " & "StrategyForDBDataSource -> " & "Execute: " & ex.Message)
            End Try
        Else
            If conMgr.FetchDbData() = True Then      'generate edi claim file from database data
                Dim stdObj As New Std837X098
                Try
                    If My.Settings.ediFileType = "MEDICARE" Then    'generation of edi claims 
                        My.Settings.FileGenerationStatusFlag = stdObj.GenerateMedicareEDIReport()
                    Else
                        My.Settings.FileGenerationStatusFlag = stdObj.GenerateHighmarkEDIReport()
                    End If
                Catch ex As Exception
                    Utility.Logging("Exception: " & "StrategyForDBDataSource -> " & "Execute: " & ex.Message)
                End Try
            Else
                Utility.Logging("StrategyForDBDataSource -> Execute - " & "Fail to fetch data from database")
            End If
        End If

        ' A caught exception or a failed fetch leaves FileGenerationStatusFlag unassigned, so this
        ' message reflects whatever value the flag already held.
        If My.Settings.FileGenerationStatusFlag = True Then
            Utility.Logging("StrategyForDBDataSource -> " & "Execute: - " & "EDI claims file successfully generated")
        Else
            Utility.Logging("StrategyForDBDataSource -> " & "Execute: - " & "Fail to generate EDI claims file ")
        End If


    End Sub

End Class

Class StrategyForXmlDataSource
    Implements IStrategy
    Dim ediMainObj As New EDImain
    Dim Utility As New DataUtility
    Public connMng As New ConnectionManager
    ''' <summary>
    ''' The config path is built from the current working directory, not from the executable's
    ''' folder.
    ''' </summary>
    Private EDIConfiguration As New EditConfiguration(System.IO.Directory.GetCurrentDirectory & "\VALVIRIAGenerator.exe.config")
    Public Sub Execute() Implements IStrategy.Execute
        Try
            If My.Settings.xmlSourcePath = "" Then
                Utility.Logging("StrategyForXmlDataSource -> " & "Please specified XMLDataSource first")
                Return
            End If
            Dim xmlfilelist As Object = My.Settings.xmlFileList
            Dim indexArray As Integer = 0
            Dim currentFile As String
            Dim savedDbType As Object = My.Settings.dbType
            Dim savedAccessDbSourcePath As Object = My.Settings.AccessDbSourcePath
            ' The values saved just above are put back only after generation finishes without an
            ' exception.
            My.Settings.dbType = "ACCESS"
            My.Settings.AccessDbSourcePath = EDIConfiguration.GetValue("AccessDbSourcePath")
            ' tblEDI is cleared only when the Access fetch succeeds, before the XML files are
            ' read.
            If connMng.FetchDbData() Then
                My.Settings.tblEDI.Clear()
            End If

            ' xmlFileList is used late-bound, so count and Item are resolved at run time. Files
            ' are read in list order.
            While (indexArray < xmlfilelist.count)  'fetch data from multiple xml files
                currentFile = xmlfilelist.Item(indexArray)
                indexArray = indexArray + 1
                Utility.readXmlFile(currentFile)
            End While

            'set the setting "xmlTableFlag" to true so that flag is used to specify that data is getting fetched from xml document

            Utility.Logging("StrategyForXmlDataSource - " & "Start ")
            Dim noXmlFiles As New ArrayList
            My.Settings.xmlTableFlag = True


            ediMainObj.EdiMainClassFunctionCall(My.Settings.EDIStandardFlag, "DataBase", My.Settings.dbType, My.Settings.AccessDbSourcePath, noXmlFiles, "", "", "", "", My.Settings.gvFilePathRoot, My.Settings.ediFileType)
            My.Settings.xmlTableFlag = False
            Utility.Logging("StrategyForXmlDataSource - " & "End ")
            My.Settings.dbType = savedDbType
            My.Settings.AccessDbSourcePath = savedAccessDbSourcePath
        Catch ex As Exception
            Utility.Logging("Exception: " & "StrategyForXmlDataSource -> " & "Execute:" & ex.Message)
        End Try


    End Sub
End Class
