Imports System.Configuration

Public Class frmMain_5
    ''' <summary>
    ''' Every close, including the one in Finish, starts the log upload.
    ''' A second close while the worker is busy makes RunWorkerAsync throw, and that is caught here.
    ''' </summary>
    Private Sub frmMain_5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        isExitConfirmed = True
        If chkOpenBO.Checked Then
            WriteWizardLog("opening back office...")
            Dim sValue = GetSettings("apiuser", (System.AppDomain.CurrentDomain.BaseDirectory + "GeneralSettings.xml"))
            ' Base64 of the UTF-8 bytes, e.g. "abc" becomes "YWJj".
            Dim apiuser As String = System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(sValue))
            sValue = GetSettings("apipass", (System.AppDomain.CurrentDomain.BaseDirectory + "GeneralSettings.xml"))
            Dim apipass As String = System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(sValue))
            ' Only the masked form of the link is logged, so the encoded credentials stay out of
            ' the debug log.
            WriteDebugLog(Web.HttpUtility.UrlPathEncode(ConfigurationSettings.AppSettings("JalnoNorBO_Link") + "?a=***&b=***&StartPage=FilterManager"))
            System.Diagnostics.Process.Start(Web.HttpUtility.UrlPathEncode(ConfigurationSettings.AppSettings("JalnoNorBO_Link") + "?a=" + apiuser + "&b=" + apipass + "&StartPage=FilterManager"))
        End If
        WriteWizardLog("finished - exiting")
        ' Only this form closes: the hidden steps keep the message loop running until
        ' RunWorkerCompleted ends the program after the upload.
        Me.Close()
    End Sub

    Private Sub lnkZendesk_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkZendesk.LinkClicked
        Try
            System.Diagnostics.Process.Start(GetFilePath(ConfigurationSettings.AppSettings("PDF_Link")))
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        SendWizardLog()
    End Sub
    ''' <summary>
    ''' End stops the process at once, so the program only terminates after the log has been sent,
    ''' whether or not sending succeeded.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        End
    End Sub
    Private Sub frmMain_5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WriteWizardLog("7th form loaded")
    End Sub
End Class
