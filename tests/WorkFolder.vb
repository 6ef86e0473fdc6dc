Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' A fresh current folder for one test, as the loading program would run in: it holds Log\ and
''' VALVIRIAGenerator.exe.config, and Access stand-in databases are made in it from
''' src/edisubmit.sql and the sample rows of example/claims.csv.
''' </summary>
Public Class WorkFolder
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "edicl-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Output As String = Path.Combine(Folder, "out") & Path.DirectorySeparatorChar
    Private Shared ReadOnly Built As String = AppDomain.CurrentDomain.BaseDirectory

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "Log"))
        Directory.CreateDirectory(Output)
        File.Copy(Path.Combine(Built, "VALVIRIAGenerator.exe.config"), Config)
        Environment.CurrentDirectory = Folder
    End Sub

    Public ReadOnly Property Config As String
        Get
            Return Path.Combine(Folder, "VALVIRIAGenerator.exe.config")
        End Get
    End Property

    ''' <summary>What the library has logged so far in this folder.</summary>
    Public Function Log() As String
        Dim file = Path.Combine(Folder, "Log", "VALVIRIAComponentLog.txt")
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    ''' <summary>The rows of example/claims.csv, a column name to a value; blank values are left out.</summary>
    Public Shared Function SampleRows() As List(Of Dictionary(Of String, String))
        Dim rows As New List(Of Dictionary(Of String, String))
        Using parser As New FileIO.TextFieldParser(Path.Combine(Built, "claims.csv"))
            parser.SetDelimiters(",")
            Dim names = parser.ReadFields()
            While Not parser.EndOfData
                Dim values = parser.ReadFields()
                Dim row As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For i = 0 To names.Length - 1
                    If values(i) <> "" Then row(names(i)) = values(i)
                Next
                rows.Add(row)
            End While
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' Makes a SQLite file (the Access stand-in) with the edisubmit table and inserts the rows
    ''' through parameters; returns its path.
    ''' </summary>
    Public Function MakeDatabase(ByVal rows As IEnumerable(Of Dictionary(Of String, String)), Optional ByVal name As String = "claims.mdb") As String
        Dim file = Path.Combine(Folder, name)
        Using connection As New SqliteConnection("Data Source=" & file)
            connection.Open()
            Using create As New SqliteCommand(IO.File.ReadAllText(Path.Combine(Built, "edisubmit.sql")), connection)
                create.ExecuteNonQuery()
            End Using
            For Each row In rows
                Using insert As New SqliteCommand(connection)
                    insert.CommandText = "INSERT INTO edisubmit (" & String.Join(", ", row.Keys) & ") VALUES (" &
                        String.Join(", ", row.Keys.Select(Function(k) "@" & k)) & ")"
                    For Each pair In row
                        insert.Parameters.AddWithValue("@" & pair.Key, pair.Value)
                    Next
                    insert.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return file
    End Function

    ''' <summary>Asks for a claim file from an Access stand-in database, as a caller does.</summary>
    Public Function FromAccess(ByVal database As String, ByVal fileType As String, Optional ByVal standard As String = "Std837X098", Optional ByVal dbType As String = "ACCESS") As Boolean
        Return New EDImain().EdiMainClassFunctionCall(standard, "DataBase", dbType, database, New ArrayList(), "", "", "", "", Output, fileType)
    End Function

    ''' <summary>The segments of the one claim file written, without their terminators.</summary>
    Public Function Segments(ByVal fileName As String) As String()
        Dim text = File.ReadAllText(Path.Combine(Output, fileName))
        Assert.EndsWith("~" & vbCrLf, text)
        Return text.Substring(0, text.Length - 3).Split("~"c)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Folder, True)
    End Sub
End Class
