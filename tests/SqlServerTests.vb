''' <summary>
''' The claims read from SQL Server, here the stand-in in stubs/SqlServerStandIn, which each test
''' starts on a free port and stops.
''' </summary>
Public Class SqlServerTests

    Private Shared Function FromServer(ByVal work As WorkFolder, ByVal server As SqlServerStandIn.SqlServer, ByVal password As String) As Boolean
        Return New EDImain().EdiMainClassFunctionCall("Std837X098", "DataBase", "SQL", "", New ArrayList(), "127.0.0.1," & server.Port, "claims", "biller", password, work.Output, "HIGHMARK")
    End Function

    <Fact>
    Public Sub ClaimsComeFromTheServerInTheOrderOfTheQuery()
        Using work As New WorkFolder()
            ' Stored last claim first, so only the query's ORDER BY puts the first claim first.
            Dim rows = WorkFolder.SampleRows()
            rows.Reverse()
            Dim server As New SqlServerStandIn.SqlServer(work.MakeDatabase(rows), "claims", "biller", "secret")
            server.Start(0)
            Try
                Assert.True(FromServer(work, server, "secret"))
            Finally
                server.Stop()
            End Try

            ClaimFile.AssertSampleClaims(work.Segments("BCBS_EDI_0001.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Using work As New WorkFolder()
            Dim server As New SqlServerStandIn.SqlServer(work.MakeDatabase(WorkFolder.SampleRows()), "claims", "biller", "secret")
            server.Start(0)
            Try
                Assert.False(FromServer(work, server, "wrong"))
            Finally
                server.Stop()
            End Try

            Assert.Contains("Exception: ConnectionManager -> FetchDbData):Login failed for user 'biller'.", work.Log())
            Assert.Empty(IO.Directory.GetFiles(work.Output))
        End Using
    End Sub
End Class
