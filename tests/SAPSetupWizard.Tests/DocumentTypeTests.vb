Imports Newtonsoft.Json.Linq

''' <summary>The document type and status (frmMain_3) go to the cloud from frmMain_3_1.</summary>
Public Class DocumentTypeTests
    Inherits WizardTest

    Private Function SaveFrom(ByVal docType As frmMain_3) As JObject
        docType.btnNext.PerformClick()
        Dim save As frmMain_3_1 = Steps.frmMain_3_1
        Assert.True(save.Visible)
        Assert.False(docType.Visible)
        Assert.Null(SqlServerStepTests.NextStep(save.btnNext, Steps.frmMain_5))
        Assert.True(Steps.frmMain_5.Visible)
        Return JObject.Parse(Requests("/SaveSettings").Last()("Body").ToString)
    End Function

    <Fact>
    Public Sub ChosenTypeAndStatusAreSentToTheCloud()
        Dim docType As frmMain_3 = Steps.frmMain_3
        docType.Show()
        Assert.True(docType.btnNext.Enabled)
        docType.cmboTranType.SelectedItem = "Invoice"
        docType.cmboStatus.SelectedItem = "Draft"
        Dim body As JObject = SaveFrom(docType)
        Assert.Equal("102", body("force_trn_type").ToString)
        Assert.Equal("Draft", body("trn_status").ToString)
    End Sub

    <Fact>
    Public Sub NoStatusIsRegular()
        Dim docType As frmMain_3 = Steps.frmMain_3
        docType.Show()
        docType.cmboTranType.SelectedItem = "Return"
        Dim body As JObject = SaveFrom(docType)
        Assert.Equal("96", body("force_trn_type").ToString)
        Assert.Equal("Regular", body("trn_status").ToString)
    End Sub
End Class
