Imports System.Runtime.InteropServices
Imports System.Web.Script.Serialization
Imports System.Xml.Linq
Imports Mono.Data.Sqlite

''' <summary>
''' Lays the program's examples beside it (the test folder is its folder) and runs its processing in
''' this process as its start does, with the command line that ProcessFiles reads set first.
''' </summary>
Public Module Importer
    Public ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory

    ' Mono keeps the command line that Environment.GetCommandLineArgs answers; this sets it anew.
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv As String()) As Integer
    End Function

    ''' <summary>
    ''' The settings and mappings beside the program, the example input files in \in, the pushed
    ''' files in \pushed (all pointed at the web API stand-in) and a company SBODEMO with the items
    ''' A100 and B200.
    ''' </summary>
    Public Sub LayOut()
        For Each folder In {"in", "processed", "failed", "pushed", "company"}
            If Directory.Exists(Dir & folder) Then Directory.Delete(Dir & folder, True)
            Directory.CreateDirectory(Dir & folder)
        Next
        File.Delete(Dir & "trn_wrntyid.xml")
        For Each example In Directory.GetFiles(Dir & "examples", "*.xml", SearchOption.AllDirectories)
            Dim folder As String = Path.GetFileName(Path.GetDirectoryName(example)).Replace("examples", "").Replace("online", "pushed")
            File.WriteAllText(Path.Combine(Dir, folder, Path.GetFileName(example)),
                File.ReadAllText(example).Replace("http://127.0.0.1:18080", Environment.GetEnvironmentVariable("WEBAPI_URL")))
        Next
        Environment.SetEnvironmentVariable("TORNEVOCOM_DATA", Dir & "company")
        Dim company As New TorneVoCOM.Company With {.CompanyDB = "SBODEMO"}
        File.Create(Dir & "company/SBODEMO.db").Dispose()
        company.Connect()
        company.Disconnect()
        Sql("INSERT INTO OITM(ItemCode, ItemName) VALUES ('A100', 'Widget'), ('B200', 'Gadget')")
    End Sub

    ''' <summary>LayOut with only the input file kept in \in.</summary>
    Public Sub LayOut(ByVal kept As String)
        LayOut()
        For Each file In Directory.GetFiles(Dir & "in")
            If Path.GetFileName(file) <> kept Then IO.File.Delete(file)
        Next
    End Sub

    ''' <summary>Replaces each find with its replace in a file of the program's folder.</summary>
    Public Sub Edit(ByVal file As String, ByVal ParamArray findReplace As String())
        Dim text As String = IO.File.ReadAllText(Dir & file)
        For i As Integer = 0 To findReplace.Length - 1 Step 2
            text = text.Replace(findReplace(i), findReplace(i + 1))
        Next
        IO.File.WriteAllText(Dir & file, text)
    End Sub

    ''' <summary>The program's command line after its name: none is scheduler mode.</summary>
    Public Sub CommandLine(ByVal ParamArray args As String())
        Dim argv As String() = {Dir & "SAPImporter.exe"}.Concat(args).ToArray()
        mono_runtime_set_main_args(argv.Length, argv)
    End Sub

    ''' <summary>
    ''' Runs the processing that Load starts in its worker, after the trn_wrntyid file that Load
    ''' writes, and logs what it throws as the worker does (Marshal.ReleaseComObject refuses the
    ''' stand-in's documents).
    ''' </summary>
    Public Function Run(ByVal ParamArray args As String()) As frmMain
        CommandLine(args)
        Dim form As New frmMain()
        form.SaveWrntyIdFile("", "", "trn_wrntyidfile", "\trn_wrntyid.xml")
        Try
            form.ProcessFiles()
        Catch ex As Exception
            form.WriteErrorLog(ex.ToString())
        End Try
        Return form
    End Function

    ''' <summary>Online mode's argument for a pushed file: the Base64 of its path.</summary>
    Public Function Pushed(ByVal name As String) As String
        Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(Dir & "pushed/" & name))
    End Function

    ''' <summary>Runs SQL on the company; each row's values joined with |.</summary>
    Public Function Sql(ByVal text As String, Optional ByVal database As String = "") As List(Of String)
        Dim rows As New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & If(database = "", Dir & "company/SBODEMO.db", database))
            connection.Open()
            Using reader = New SqliteCommand(text, connection).ExecuteReader()
                While reader.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, reader.FieldCount).Select(Function(i) Convert.ToString(reader(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return rows
    End Function

    Public Function Names(ByVal folder As String) As String()
        Return Directory.GetFiles(Dir & folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>The bodies that the web API stand-in got on a path, oldest first.</summary>
    Public Function Posted(ByVal path As String) As List(Of String)
        Dim json As New JavaScriptSerializer()
        Return File.ReadAllLines(IO.Path.Combine(Environment.GetEnvironmentVariable("WEBAPI_DIR"), "requests.log")).
            Select(Function(line) json.Deserialize(Of Dictionary(Of String, String))(line)).
            Where(Function(r) r("Path") = path).Select(Function(r) r("Body")).ToList()
    End Function

    ''' <summary>The last reply posted to signalr_response_url.</summary>
    Public Function Reply() As XElement
        Return XDocument.Parse(Posted("/TransactionResponse").Last()).Root
    End Function
End Module
