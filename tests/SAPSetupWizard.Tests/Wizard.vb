Imports System.Configuration
Imports System.Reflection
Imports Mono.Data.Sqlite
Imports Newtonsoft.Json.Linq

' The tests share the wizard's default forms and the files beside it, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the wizard's steps on the test thread as the program joins them (its default form
''' instances, its App.config settings pointed at the stand-ins of tests/run.sh), with a timer that
''' hands each newly shown form, a step or a message box, to the test, which acts as a user would.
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

    Public Function Until(ByVal start As Action, ByVal done As Func(Of Boolean), ByVal onForm As Action(Of Form), Optional ByVal seconds As Integer = 30) As Boolean
        Dim seen As Form = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim active As Form = Nothing
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible Then active = f
                                   Next
                                   If active IsNot Nothing AndAlso active IsNot seen Then
                                       seen = active
                                       ' Acting later from the message loop, not inside Tick, lets
                                       ' the timer go on ticking while a dialog that it opens is modal.
                                       active.BeginInvoke(onForm, active)
                                   End If
                               End Sub
        timer.Start()
        ' As in the program's message loop, a worker's RunWorkerCompleted then runs on this thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        start()
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        timer.Stop()
        Return done()
    End Function

    ''' <summary>The text of a message box (Mono's MessageBox form keeps it in a private field), else Nothing.</summary>
    Public Function Message(ByVal box As Form) As String
        Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Return Nothing
        Return CStr(field.GetValue(box))
    End Function

    Public Sub Answer(ByVal box As Form, ByVal button As String)
        For Each c As Control In box.Controls
            If TypeOf c Is Button AndAlso c.Text = button Then CType(c, Button).PerformClick() : Return
        Next
        Throw New InvalidOperationException("no button " & button & " on " & box.Text)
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
