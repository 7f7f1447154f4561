''' <summary>The step after the document type: sends what the steps collected to the cloud, then shows the last step.</summary>
Public Class frmMain_3_1
    ''' <summary>
    ''' An empty string means success. Anything else is shown to the user by RunWorkerCompleted.
    ''' </summary>
    Public strResult As String

    Private Sub frmMain_3_1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If isExitConfirmed = True Then
            Application.Exit()
        End If
    End Sub
    Private Sub frmMain_3_1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If ConfirmMessage() = True Then
            isExitConfirmed = True
        Else
            e.Cancel = True
        End If
    End Sub
    Private Sub frmMain_3_1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        WriteWizardLog("5th form loaded")
    End Sub
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        strResult = ""
        picProgress.Visible = True
        btnNext.Enabled = False
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Me.Visible = False
        frmMain_3.Show()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        If ConfirmMessage() = True Then
            isExitConfirmed = True
            Application.Exit()
        End If
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        WriteWizardLog("saving settings to cloud")
        Dim cloudRes As PostResult = SaveSettingsToCloud(SharedSettingsDictionary)
        If cloudRes.Success = False Then
            strResult = "Could not save setttings to server. reason: " & cloudRes.Message
        End If
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        picProgress.Visible = False
        btnNext.Enabled = True
        If strResult = "" Then
            Me.Visible = False
            frmMain_5.Show()
        Else
            ShowMessage(strResult)
        End If
    End Sub
End Class
