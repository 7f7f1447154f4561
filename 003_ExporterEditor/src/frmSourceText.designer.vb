<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSourceText
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkQualifier = New System.Windows.Forms.CheckBox()
        Me.txtQalifier = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioOther = New System.Windows.Forms.RadioButton()
        Me.RadioTab = New System.Windows.Forms.RadioButton()
        Me.RadioSemiColon = New System.Windows.Forms.RadioButton()
        Me.RadioComma = New System.Windows.Forms.RadioButton()
        Me.chckHeaders = New System.Windows.Forms.CheckBox()
        Me.txtDelim = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkQualifier)
        Me.GroupBox1.Controls.Add(Me.txtQalifier)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.chckHeaders)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(551, 299)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Delimited Options:"
        '
        'chkQualifier
        '
        Me.chkQualifier.AutoSize = True
        Me.chkQualifier.Checked = True
        Me.chkQualifier.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQualifier.Location = New System.Drawing.Point(19, 101)
        Me.chkQualifier.Name = "chkQualifier"
        Me.chkQualifier.Size = New System.Drawing.Size(191, 21)
        Me.chkQualifier.TabIndex = 4
        Me.chkQualifier.Text = "My data has text qualifier."
        Me.chkQualifier.UseVisualStyleBackColor = True
        '
        'txtQalifier
        '
        Me.txtQalifier.Location = New System.Drawing.Point(115, 146)
        Me.txtQalifier.Name = "txtQalifier"
        Me.txtQalifier.Size = New System.Drawing.Size(38, 22)
        Me.txtQalifier.TabIndex = 3
        Me.txtQalifier.Text = """"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Text qualifier:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDelim)
        Me.GroupBox2.Controls.Add(Me.RadioOther)
        Me.GroupBox2.Controls.Add(Me.RadioTab)
        Me.GroupBox2.Controls.Add(Me.RadioSemiColon)
        Me.GroupBox2.Controls.Add(Me.RadioComma)
        Me.GroupBox2.Location = New System.Drawing.Point(250, 65)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(285, 184)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Delimeter"
        '
        'RadioOther
        '
        Me.RadioOther.AutoSize = True
        Me.RadioOther.Location = New System.Drawing.Point(15, 148)
        Me.RadioOther.Name = "RadioOther"
        Me.RadioOther.Size = New System.Drawing.Size(65, 21)
        Me.RadioOther.TabIndex = 3
        Me.RadioOther.Text = "Other"
        Me.RadioOther.UseVisualStyleBackColor = True
        '
        'RadioTab
        '
        Me.RadioTab.AutoSize = True
        Me.RadioTab.Location = New System.Drawing.Point(15, 108)
        Me.RadioTab.Name = "RadioTab"
        Me.RadioTab.Size = New System.Drawing.Size(54, 21)
        Me.RadioTab.TabIndex = 2
        Me.RadioTab.Text = "Tab"
        Me.RadioTab.UseVisualStyleBackColor = True
        '
        'RadioSemiColon
        '
        Me.RadioSemiColon.AutoSize = True
        Me.RadioSemiColon.Location = New System.Drawing.Point(15, 72)
        Me.RadioSemiColon.Name = "RadioSemiColon"
        Me.RadioSemiColon.Size = New System.Drawing.Size(94, 21)
        Me.RadioSemiColon.TabIndex = 1
        Me.RadioSemiColon.Text = "Semicolon"
        Me.RadioSemiColon.UseVisualStyleBackColor = True
        '
        'RadioComma
        '
        Me.RadioComma.AutoSize = True
        Me.RadioComma.Checked = True
        Me.RadioComma.Location = New System.Drawing.Point(15, 35)
        Me.RadioComma.Name = "RadioComma"
        Me.RadioComma.Size = New System.Drawing.Size(76, 21)
        Me.RadioComma.TabIndex = 0
        Me.RadioComma.TabStop = True
        Me.RadioComma.Text = "Comma"
        Me.RadioComma.UseVisualStyleBackColor = True
        '
        'chckHeaders
        '
        Me.chckHeaders.AutoSize = True
        Me.chckHeaders.Checked = True
        Me.chckHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chckHeaders.Location = New System.Drawing.Point(19, 65)
        Me.chckHeaders.Name = "chckHeaders"
        Me.chckHeaders.Size = New System.Drawing.Size(167, 21)
        Me.chckHeaders.TabIndex = 0
        Me.chckHeaders.Text = "My data has headers."
        Me.chckHeaders.UseVisualStyleBackColor = True
        '
        'txtDelim
        '
        Me.txtDelim.Location = New System.Drawing.Point(107, 147)
        Me.txtDelim.Name = "txtDelim"
        Me.txtDelim.Size = New System.Drawing.Size(41, 22)
        Me.txtDelim.TabIndex = 5
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnBack, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNext, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(305, 339)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(258, 36)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'btnBack
        '
        Me.btnBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnBack.Enabled = False
        Me.btnBack.Location = New System.Drawing.Point(88, 4)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(76, 28)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "<&Back"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.Location = New System.Drawing.Point(4, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 28)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        '
        'btnNext
        '
        Me.btnNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNext.Location = New System.Drawing.Point(172, 4)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(82, 28)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Text = "&Next>"
        '
        'frmSourceText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 388)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSourceText"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Data Source"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkQualifier As System.Windows.Forms.CheckBox
    Friend WithEvents txtQalifier As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioOther As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTab As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSemiColon As System.Windows.Forms.RadioButton
    Friend WithEvents RadioComma As System.Windows.Forms.RadioButton
    Friend WithEvents chckHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents txtDelim As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
End Class
