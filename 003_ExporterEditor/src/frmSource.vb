''' <summary>
''' Collects a file setting ID, an optional object type and a source file path. It stores them in
''' the shared fields of modMain, then opens the follow-up dialog for the chosen source kind.
''' Delimited and fixed-width text go to their own detail dialogs. SQL, ODBC and Excel set
''' isCreateNewSettings and open frmSourceFinish directly. Checking a source radio button shows or
''' hides the path box and browse button and moves them onto that button's row. The form closes once
''' the follow-up dialog returns.
''' </summary>
Public Class frmSource

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) _
      Handles btnCancel.Click
        ' Setting DialogResult ends a modal ShowDialog; the Close call also covers the form being
        ' shown modelessly.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub Next_Button_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        Dim retvalue As Microsoft.VisualBasic.MsgBoxResult

        ' A blank or whitespace-only ID stops here, before any shared field is written.
        If txtSettingsID.Text.Trim() = "" Then
            MessageBox.Show("Please type in File Setting ID")
            Exit Sub
        End If


        ' A missing object type is accepted after a Yes answer; strObjectType is then left with
        ' whatever it held before, since only the final Else assigns it.
        If cmbObject.SelectedItem Is Nothing Then
            retvalue = MsgBox("Are you sure you don't want to select object type?", _
                  MsgBoxStyle.YesNo, "Object Type Missing")
            If retvalue = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If cmbObject.SelectedItem.ToString() = "" Then
                retvalue = MsgBox("Are you sure you don't want to select object type?", _
                 MsgBoxStyle.YesNo, "Object Type Missing")
                If retvalue = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                ' frmMain shows this type once the new profile is selected (CreateNewSettingfile).
                strObjectType = cmbObject.SelectedItem.ToString()
            End If
        End If


        ' The ID is checked trimmed above but stored as typed, including any surrounding spaces.
        strSettingID = txtSettingsID.Text()
        strSource = txtSourceFile.Text
        ' If no radio button is checked, no follow-up dialog opens, srcType keeps its previous
        ' value, and the form simply closes.
        If RadioDelimited.Checked Then
            srcType = SourceType.TXT_DELIM
            ' The text branches leave isCreateNewSettings unchanged, unlike the SQL, ODBC and
            ' Excel branches.
            frmSourceText.ShowDialog()

        ElseIf RadioSQL.Checked Then
            srcType = SourceType.SQL
            isCreateNewSettings = True
            frmSourceFinish.ShowDialog()

        ElseIf RadioODBC.Checked Then
            isCreateNewSettings = True
            srcType = SourceType.ODBC
            frmSourceFinish.ShowDialog()
        ElseIf RadioExcel.Checked Then

            srcType = SourceType.EXCEL
            isCreateNewSettings = True
            frmSourceFinish.ShowDialog()

        ElseIf RadioFixed.Checked Then
            srcType = SourceType.TXT_FIXED
            frmSourceFixed.ShowDialog()
        End If

        Me.Close()

    End Sub

    Private Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click
        OpenFileDialog1.Multiselect = False
        ' Excel files are filtered; any other source shows all files.
        If RadioExcel.Checked Then
            OpenFileDialog1.Filter = "Excel files (*.xls or .xlsx)|*.xls;*.xlsx"
        Else
            OpenFileDialog1.Filter = ""
        End If
        OpenFileDialog1.FileName = ""
        ' With name validation off, the dialog does not reject file names that it would otherwise
        ' treat as invalid.
        OpenFileDialog1.ValidateNames = False
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtSourceFile.Text = OpenFileDialog1.FileName

        End If
    End Sub


    Private Sub RadioExcel_CheckedChanged(sender As Object, e As EventArgs) Handles RadioExcel.CheckedChanged
        HandleTxtFileOpen(RadioExcel.Location.Y)

    End Sub

    Private Sub RadioDelimited_CheckedChanged(sender As Object, e As EventArgs) Handles RadioDelimited.CheckedChanged
        HandleTxtFileOpen(RadioDelimited.Location.Y)

    End Sub

    Private Sub RadioODBC_CheckedChanged(sender As Object, e As EventArgs) Handles RadioODBC.CheckedChanged
        txtSourceFile.Visible = False
        btnOpenFile.Visible = False


    End Sub

    ''' <summary>
    ''' Keeps each control's X position and moves both to the given Y, so the path box and browse
    ''' button sit on the row of the checked radio button.
    ''' </summary>
    Private Sub HandleTxtFileOpen(y As Integer)
        txtSourceFile.Visible = True
        btnOpenFile.Visible = True


        Dim pointS As Point = New Point(txtSourceFile.Location.X, y)
        Dim pointB As Point = New Point(btnOpenFile.Location.X, y)
        txtSourceFile.Location = pointS
        btnOpenFile.Location = pointB

    End Sub

    Private Sub RadioFixed_CheckedChanged(sender As Object, e As EventArgs) Handles RadioFixed.CheckedChanged
        HandleTxtFileOpen(RadioFixed.Location.Y)
    End Sub

    Private Sub RadioSQL_CheckedChanged(sender As Object, e As EventArgs) Handles RadioSQL.CheckedChanged
        txtSourceFile.Visible = False
        btnOpenFile.Visible = False

    End Sub

    ''' <summary>
    ''' Both text boxes are cleared each time the form loads, so values typed earlier are not shown
    ''' again.
    ''' </summary>
    Private Sub frmSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtSettingsID.Text = ""
        txtSourceFile.Text = ""
    End Sub
End Class
