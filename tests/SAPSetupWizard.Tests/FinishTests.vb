''' <summary>The last step (frmMain_5): Finish uploads the step log, then the program ends.</summary>
Public Class FinishTests
    Inherits WizardTest

    ''' <summary>
    ''' The wizard ends itself (End), so Finish runs in a second test runner: there the login form is
    ''' the program's main form, hidden, as after a login, and the last step is shown. Debian's Mono
    ''' opens no link (its Process.Start refuses a URL), so the back-office box is cleared.
    ''' </summary>
    <Fact>
    Public Sub FinishUploadsTheLogThenEnds()
        If Environment.GetEnvironmentVariable("WIZARD_FINISH") = "1" Then
            Dim login As frmMain_1 = Steps.frmMain_1
            Dim last As frmMain_5 = Steps.frmMain_5
            AddHandler login.Shown, Sub()
                                        login.Visible = False
                                        last.Show()
                                        last.chkOpenBO.Checked = False
                                        last.BeginInvoke(New Action(AddressOf last.btnFinish.PerformClick))
                                    End Sub
            Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
            Application.Run(login)
            Assert.True(False, "the message loop ended before the log upload ended the program")
        End If
        Dim uploads As Integer = Requests("/WizardLog").Count
        Dim child As New ProcessStartInfo("mono", "xunit.console.exe SAPSetupWizard.Tests.dll -noappdomain -method SAPSetupWizard.Tests.FinishTests.FinishUploadsTheLogThenEnds") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        child.EnvironmentVariables("WIZARD_FINISH") = "1"
        Using wizard As Process = Process.Start(child)
            Dim output As String = wizard.StandardOutput.ReadToEnd()
            Assert.True(wizard.WaitForExit(60000))
            Assert.Equal(0, wizard.ExitCode)
            Assert.DoesNotContain("Finished:", output)
        End Using
        Assert.Equal(uploads + 1, Requests("/WizardLog").Count)
        Assert.Contains("finished - exiting", Requests("/WizardLog").Last()("Body").ToString)
    End Sub
End Class
