' Offers OK and Cancel handlers that set DialogResult and close the form, plus a Next handler that
' sets the shared isCreateNewSettings flag, selects index 1 in frmMain's cmboDbType, then shows
' frmSourceFinish modally before closing itself.
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class frmSourceODBC
    Private Sub OK_Button_Click(sender As Object, e As EventArgs)
        ' Setting DialogResult before Close lets a caller that opened this form with ShowDialog
        ' tell OK from Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub RadioFixed_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub RadioDelimited_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub RadioExcel_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub RadioODBC_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub RadioSQL_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' The flag and the combo selection are set first, so both are already in place while the
        ' finish dialog is open.
        isCreateNewSettings = True
        frmMain.cmboDbType.SelectedIndex = 1
        ' ShowDialog blocks until frmSourceFinish closes, so this form closes only after that.
        frmSourceFinish.ShowDialog()
        Me.Close()

    End Sub

End Class
