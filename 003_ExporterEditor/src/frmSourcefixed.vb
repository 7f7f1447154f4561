''' <summary>
''' Collects settings for a fixed-width source and hands off to frmSourceFinish. On Next, it stores
''' the header flag as "1" or "0" in strHasHeader. It stores the qualifier text, or the literal
''' "null" when the box is unchecked, in strQualifierIn, and the column index text in strFixedWidth.
''' It then sets isCreateNewSettings, shows frmSourceFinish modally and closes once that dialog
''' returns. Cancel closes with a Cancel result.
''' </summary>
Public Class frmSourceFixed

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RadioFixed_CheckedChanged(sender As System.Object, e As EventArgs)
    End Sub

    Private Sub RadioDelimited_CheckedChanged(sender As System.Object, e As EventArgs)
    End Sub

    Private Sub RadioExcel_CheckedChanged(sender As System.Object, e As EventArgs)

    End Sub

    Private Sub RadioODBC_CheckedChanged(sender As System.Object, e As EventArgs)

    End Sub

    Private Sub RadioSQL_CheckedChanged(sender As System.Object, e As EventArgs)

    End Sub

    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click

        If Not chckHeaders.Checked Then strHasHeader = "0" Else strHasHeader = "1"

        If chkQualifier.Checked Then strQualifierIn = txtQalifier.Text Else strQualifierIn = "null"

        strFixedWidth = txtColIndex.Text
        isCreateNewSettings = True
        Call frmSourceFinish.ShowDialog()
        Me.Close()

    End Sub
End Class
