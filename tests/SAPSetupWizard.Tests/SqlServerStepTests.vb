Imports Newtonsoft.Json.Linq

''' <summary>The SQL Server connection step (frmMain_2), against the SQL Server stand-in.</summary>
Public Class SqlServerStepTests
    Inherits WizardTest

    Friend Shared ReadOnly Server As String = "127.0.0.1," & Environment.GetEnvironmentVariable("SQLSERVER_PORT")

    ''' <summary>Fills the step as a user would, with the stand-in's SQL login wizard/wizpass.</summary>
    Friend Shared Function Fill(ByVal password As String) As frmMain_2
        Sql("master", "CREATE TABLE IF NOT EXISTS logins(name, password); INSERT INTO logins SELECT 'wizard', 'wizpass' WHERE NOT EXISTS (SELECT 1 FROM logins WHERE name = 'wizard')")
        Dim sqlStep As frmMain_2 = Steps.frmMain_2
        sqlStep.Show()
        sqlStep.txtServer.Text = Server
        sqlStep.txtSqlUser.Text = "wizard"
        sqlStep.txtSqlPass.Text = password
        Return sqlStep
    End Function

    ''' <summary>Clicks Next and waits for the next step or a message, which it answers and returns.</summary>
    Friend Shared Function NextStep(ByVal button As Button, ByVal nextForm As Form) As String
        Dim shown As String = Nothing
        Until(AddressOf button.PerformClick, Function() nextForm.Visible OrElse shown IsNot Nothing, Sub(f)
                                                                                                         If Message(f) IsNot Nothing Then shown = Message(f) : Answer(f, "OK")
                                                                                                     End Sub)
        Return shown
    End Function

    <Fact>
    Public Sub ConnectsAndSavesTheServerToTheCloud()
        Dim sqlStep As frmMain_2 = Fill("wizpass")
        Assert.Equal("SQL Server Authentication", sqlStep.cmboSqlAuth.SelectedItem)
        Assert.Null(NextStep(sqlStep.btnNext, sqlStep.frmSapCon))
        Assert.True(sqlStep.frmSapCon.Visible)
        Assert.False(sqlStep.Visible)
        Assert.Equal("2016", frmMain_2.strServerType)
        Dim body As JObject = JObject.Parse(Requests("/SaveSettings").Last()("Body").ToString)
        Assert.Equal(Server, body("server").ToString)
        Assert.Equal("wizard", body("dbuser").ToString)
        Assert.Equal("wizpass", body("dbpass").ToString)
        Assert.Equal("false", body("wintrusted").ToString)
        Assert.Equal("2016", body("servertype").ToString)
    End Sub

    <Fact>
    Public Sub WindowsAuthenticationSavesTrusted()
        Dim sqlStep As frmMain_2 = Fill("")
        sqlStep.cmboSqlAuth.SelectedItem = "Windows Authentication"
        Assert.Null(NextStep(sqlStep.btnNext, sqlStep.frmSapCon))
        Assert.Equal("true", JObject.Parse(Requests("/SaveSettings").Last()("Body").ToString)("wintrusted").ToString)
    End Sub

    <Fact>
    Public Sub RefusedLoginIsShownAndTheStepStays()
        Dim sqlStep As frmMain_2 = Fill("wrong")
        Dim saves As Integer = Requests("/SaveSettings").Count
        Dim shown As String = NextStep(sqlStep.btnNext, sqlStep.frmSapCon)
        Assert.StartsWith("Problem with connection to SQL Server." & vbNewLine, shown)
        Assert.True(sqlStep.Visible)
        Assert.True(sqlStep.btnNext.Enabled)
        Assert.False(sqlStep.frmSapCon.Visible)
        Assert.Equal(saves, Requests("/SaveSettings").Count)
    End Sub
End Class
