Imports Newtonsoft.Json.Linq

''' <summary>
''' The company step (frmMain_2_1): the company list from SBO-COMMON on the SQL Server
''' stand-in, and Connect through the TorneVoCOM stand-in, which serves the same data folder.
''' </summary>
Public Class CompanyStepTests
    Inherits WizardTest

    Private ReadOnly home As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>SBO-COMMON with one company, the interop that the wizard installs, and the SQL step filled in.</summary>
    Private Function Open(ByVal dbName As String) As frmMain_2_1
        Sql("SBO-COMMON", "CREATE TABLE IF NOT EXISTS SRGC(dbName NVARCHAR(100), cmpName NVARCHAR(100), versStr NVARCHAR(20), LOC NVARCHAR(10));" &
            "CREATE TABLE IF NOT EXISTS SLSD(defLang INT, Name NVARCHAR(10)); CREATE TABLE IF NOT EXISTS SLIC(LSRV NVARCHAR(100));" &
            "DELETE FROM SRGC; INSERT INTO SRGC VALUES ('" & dbName & "', 'Wizard Demo', '920.00.110', 'WZ');" &
            "DELETE FROM SLSD; INSERT INTO SLSD VALUES (3, 'WZ'); DELETE FROM SLIC; INSERT INTO SLIC VALUES ('licence-host:40000')")
        Environment.SetEnvironmentVariable("TORNEVOCOM_DATA", Environment.GetEnvironmentVariable("SQLSERVER_DATA"))
        Directory.CreateDirectory(home & "sap_dlls/9")
        File.Copy(home & "Interop.TorneVoCOM.dll", home & "sap_dlls/9/Interop.TorneVoCOM.dll", True)
        Directory.CreateDirectory(home & "SAPImporter")
        File.Delete(home & "SAPImporter/Interop.TorneVoCOM.dll")
        Dim sqlStep As frmMain_2 = SqlServerStepTests.Fill("wizpass")
        sqlStep.Visible = False
        Dim company As frmMain_2_1 = sqlStep.frmSapCon
        company.Show()
        ' Opening the list reads the companies; choosing one reads its language and licence server.
        company.cmboSapComp.DroppedDown = True
        company.cmboSapComp.DroppedDown = False
        company.cmboSapComp.SelectedItem = "Wizard Demo"
        company.txtSapUser.Text = "manager"
        company.txtSapPass.Text = "1234"
        Return company
    End Function

    <Fact>
    Public Sub ConnectsToTheChosenCompanyAndSavesIt()
        Sql("WIZDEMO", "SELECT 1")
        Dim company As frmMain_2_1 = Open("WIZDEMO")
        Assert.Equal("WIZDEMO. Version: 920.00.110. Lang: 3,WZ. License SRV: licence-host:40000. SQL Ver: " & frmMain_2.strServerType, company.txtCompDB.Text)
        Assert.True(File.Exists(home & "SAPImporter/Interop.TorneVoCOM.dll"))
        Assert.Null(SqlServerStepTests.NextStep(company.btnNext, Steps.frmMain_3))
        Assert.True(Steps.frmMain_3.Visible)
        Dim general As New DataSet
        general.ReadXml(home & "GeneralSettings.xml")
        Assert.Contains("Initial Catalog=WIZDEMO", general.Tables(0).Select("key = 'connection'")(0)("value").ToString)
        Dim body As JObject = JObject.Parse(Requests("/SaveSettings").Last()("Body").ToString)
        Assert.Equal("WIZDEMO", body("companydb").ToString)
        Assert.Equal("manager", body("companyuser").ToString)
        Assert.Equal("1234", body("companypass").ToString)
        Assert.Equal("3", body("companylang").ToString)
        Assert.Equal("licence-host:40000", body("licenseserver").ToString)
        Assert.Contains("Initial Catalog=WIZDEMO", body("sql_connection").ToString)
    End Sub

    ''' <summary>A failed connect saves nothing, here or in the cloud.</summary>
    <Fact>
    Public Sub FailedConnectIsShownAndTheStepStays()
        Dim company As frmMain_2_1 = Open("NOSUCHCOMPANY")
        Dim saves As Integer = Requests("/SaveSettings").Count
        Dim general As Func(Of String) = Function() If(File.Exists(home & "GeneralSettings.xml"), File.ReadAllText(home & "GeneralSettings.xml"), "")
        Dim generalBefore As String = general()
        Dim shown As String = SqlServerStepTests.NextStep(company.btnNext, Steps.frmMain_3)
        Assert.StartsWith("Problem with connection to SAP. error code=-1" & vbNewLine, shown)
        Assert.True(company.Visible)
        Assert.False(Steps.frmMain_3.Visible)
        Assert.Equal(saves, Requests("/SaveSettings").Count)
        Assert.Equal(generalBefore, general())
    End Sub

    ''' <summary>A company whose licence server SBO-COMMON does not name: Next shows why and stays.</summary>
    <Fact>
    Public Sub FailedCompanyLookupIsShownOnNext()
        Sql("WIZDEMO", "SELECT 1")
        Dim company As frmMain_2_1 = Open("WIZDEMO")
        Sql("SBO-COMMON", "DELETE FROM SLIC")
        company.cmboSapComp.DroppedDown = True
        company.cmboSapComp.DroppedDown = False
        company.cmboSapComp.SelectedItem = "Wizard Demo"
        Dim shown As String = SqlServerStepTests.NextStep(company.btnNext, Steps.frmMain_3)
        Assert.Contains("There is no row at position 0", shown)
        Assert.True(company.Visible)
        Assert.False(Steps.frmMain_3.Visible)
    End Sub
End Class
