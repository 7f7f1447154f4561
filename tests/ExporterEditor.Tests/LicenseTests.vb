Imports ExporterEditor
Imports Newtonsoft.Json.Linq

Public Class LicenseTests
    ''' <summary>The licence check asks the web API stand-in (WEBAPI_URL), which always refuses.</summary>
    <Fact>
    Public Sub CheckLicenseReportsRefusalOfWebApi()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim row As String = "<row><key>{0}</key><value>{1}</value></row>"
        File.WriteAllText(dir & "GeneralSettings.xml", "<GeneralSettings>" &
            String.Format(row, "authorizeurl", Environment.GetEnvironmentVariable("WEBAPI_URL") & "/BellatroIntegAPI.Setup.svc/V1/AuthorizeUser") &
            String.Format(row, "apiuser", "a") & String.Format(row, "apipass", "b") & "</GeneralSettings>")
        Global.ExporterEditor.My.MyProject.Forms.frmMain.LoadGeneralFile()

        Dim result As String = Global.ExporterEditor.My.MyProject.Forms.frmGeneral.CheckLicense()

        Assert.Equal("This account does not have Plugin License." & vbNewLine & "Please contact BELLATRO.", result)
        Dim lines As String() = File.ReadAllLines(Path.Combine(Environment.GetEnvironmentVariable("WEBAPI_DIR"), "requests.log"))
        Dim request As JObject = JObject.Parse(lines(lines.Length - 1))
        Assert.Equal("GET", request.Value(Of String)("Method"))
        Assert.Equal("/BellatroIntegAPI.Setup.svc/V1/AuthorizeUser", request.Value(Of String)("Path"))
        Assert.Equal("pluginId=generic", request.Value(Of String)("Query"))
        Assert.Equal("Basic YTpi", request.Value(Of String)("Authorization"))
    End Sub
End Class
