''' <summary>
''' Closing dialog that shows the shared strSettingID value in lblConfigFile when it loads, and
''' closes when btnDone is clicked.
''' </summary>
Public Class frmSourceFinish
    Private Sub Next_Button_Click(sender As Object, e As EventArgs) Handles btnDone.Click
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub frmSourceFinish_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblConfigFile.Text = strSettingID

    End Sub
End Class
