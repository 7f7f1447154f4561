Imports System.Configuration
Imports Mono.Data.Sqlite
Imports Newtonsoft.Json.Linq

' The tests share the wizard's default forms and the files beside it, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the wizard's steps on the test thread as the program joins them (its default form
''' instances, its App.config settings pointed at the stand-ins of tests/run.sh); UiDriver hands each
''' newly shown form, a step or a message box, to the test, which acts as a user would.
''' </summary>
Friend Module Wizard
    Private settingsLoaded As Boolean

    Public ReadOnly Property Steps As Global.SAP_Setup_Wizard.My.MyProject.MyForms
        Get
            Return Global.SAP_Setup_Wizard.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>The wizard's settings, in the test runner's own configuration, where the wizard reads them.</summary>
    Public Sub LoadSettings()
        If settingsLoaded Then Return
        Dim runner As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.BaseDirectory & "SAPSetupWizard.exe.config"}
        Dim wizard As Configuration = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
        Dim webApi As String = If(Environment.GetEnvironmentVariable("WEBAPI_URL"), "http://127.0.0.1:18080")
        For Each key As String In wizard.AppSettings.Settings.AllKeys
            runner.AppSettings.Settings.Remove(key)
            runner.AppSettings.Settings.Add(key, wizard.AppSettings.Settings(key).Value.Replace("http://127.0.0.1:18080", webApi))
        Next
        runner.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection("appSettings")
        settingsLoaded = True
    End Sub

    ''' <summary>The requests that the web API stand-in recorded whose path ends with this.</summary>
    Public Function Requests(ByVal ending As String) As List(Of JObject)
        Return File.ReadAllLines(Path.Combine(Environment.GetEnvironmentVariable("WEBAPI_DIR"), "requests.log")).Select(Function(l) JObject.Parse(l)).Where(Function(r) r("Path").ToString.EndsWith(ending)).ToList()
    End Function

    ''' <summary>Runs SQL on a database of the SQL Server stand-in's data folder.</summary>
    Public Sub Sql(ByVal database As String, ByVal text As String)
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(Environment.GetEnvironmentVariable("SQLSERVER_DATA"), database & ".db"))
            connection.Open()
            Using command As New SqliteCommand(text, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module

''' <summary>Each test starts from a fresh wizard: no form open, no exit confirmed, nothing collected.</summary>
Public MustInherit Class WizardTest
    Implements IDisposable

    Public Sub New()
        LoadSettings()
        isExitConfirmed = False
        SharedSettingsDictionary.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing a step asks to exit the wizard; the exit is confirmed here so that nothing asks.
        isExitConfirmed = True
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' The last step's close uploads the log and then ends the program: not in the test runner.
            If TypeOf f Is frmMain_5 Then CType(f, frmMain_5).BackgroundWorker1 = Nothing
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub
End Class
