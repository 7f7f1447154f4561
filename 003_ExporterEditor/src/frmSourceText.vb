''' <summary>
''' Reads the header, qualifier and delimiter choices into shared strings and flags new settings,
''' then shows frmSourceFinish modally and closes only after it returns; Cancel closes with a Cancel
''' result.
''' </summary>
Public Class frmSourceText
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If chckHeaders.Checked = False Then
            strHasHeader = "0"
        Else
            strHasHeader = "1"
        End If
        If chkQualifier.Checked = True Then
            strQualifierIn = txtQalifier.Text

        Else
            strQualifierIn = "null"
        End If

        If RadioComma.Checked Then
            ' Preset delimiters are stored as character codes (44 comma, 59 semicolon, 9 tab),
            ' while Other stores the typed text itself; if no option is checked, the earlier value
            ' stays.
            strDelimIn = "44"
        ElseIf RadioSemiColon.Checked Then
            strDelimIn = "59"
        ElseIf RadioTab.Checked Then
            strDelimIn = "9"
        ElseIf RadioOther.Checked Then
            strDelimIn = txtDelim.Text
        End If

        isCreateNewSettings = True
        frmSourceFinish.ShowDialog()
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
