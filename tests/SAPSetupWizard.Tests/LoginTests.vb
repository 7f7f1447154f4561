''' <summary>The login step (frmMain_1): the licence check always refuses through the web API stand-in.</summary>
Public Class LoginTests
    Inherits WizardTest

    <Fact>
    Public Sub LicenceRefusalIsShown()
        Dim login As frmMain_1 = Steps.frmMain_1
        login.Show()
        login.chkPass.Checked = True
        Assert.Equal("*"c, login.txtPass.PasswordChar)
        login.chkPass.Checked = False
        Assert.Equal(ChrW(0), login.txtPass.PasswordChar)
        login.txtUser.Text = "user@example.com"
        login.txtPass.Text = "secret"
        Dim shown As String = Nothing
        Until(AddressOf login.btnNext.PerformClick, Function() shown IsNot Nothing, Sub(f)
                                                                                     If Message(f) IsNot Nothing Then shown = Message(f) : Answer(f, "OK")
                                                                                 End Sub)
        Assert.Equal("This account does not have Plugin License." & vbNewLine & "Please contact BELLATRO.", shown)
        Dim request = Requests("/AuthorizeUser").Last()
        Assert.Equal("pluginId=sap", request("Query").ToString)
        Assert.Equal("Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("user@example.com:secret")), request("Authorization").ToString)
        Assert.True(login.Visible)
        Assert.False(Steps.frmMain_2.Visible)
    End Sub

    <Fact>
    Public Sub CancelAsksBeforeExit()
        Dim login As frmMain_1 = Steps.frmMain_1
        login.Show()
        Dim reply As String = "No"
        Dim asked As Integer = 0
        Dim onBox = Sub(f As Form)
                        If Message(f) IsNot Nothing Then asked += 1 : Answer(f, reply)
                    End Sub
        Until(AddressOf login.btnCancel.PerformClick, Function() asked = 1, onBox)
        Assert.False(isExitConfirmed)
        Assert.True(login.Visible)
        reply = "Yes"
        Until(AddressOf login.btnCancel.PerformClick, Function() login.IsDisposed, onBox)
        Assert.True(isExitConfirmed)
        Assert.Equal(2, asked)
    End Sub
End Class
