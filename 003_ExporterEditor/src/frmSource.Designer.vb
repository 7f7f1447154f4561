<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSource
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnOpenFile = New System.Windows.Forms.Button()
        Me.txtSourceFile = New System.Windows.Forms.TextBox()
        Me.RadioFixed = New System.Windows.Forms.RadioButton()
        Me.RadioDelimited = New System.Windows.Forms.RadioButton()
        Me.RadioExcel = New System.Windows.Forms.RadioButton()
        Me.RadioODBC = New System.Windows.Forms.RadioButton()
        Me.RadioSQL = New System.Windows.Forms.RadioButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtSettingsID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbObject = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(306, 337)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(258, 36)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnOpenFile)
        Me.GroupBox1.Controls.Add(Me.txtSourceFile)
        Me.GroupBox1.Controls.Add(Me.RadioFixed)
        Me.GroupBox1.Controls.Add(Me.RadioDelimited)
        Me.GroupBox1.Controls.Add(Me.RadioExcel)
        Me.GroupBox1.Controls.Add(Me.RadioODBC)
        Me.GroupBox1.Controls.Add(Me.RadioSQL)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(551, 220)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Data Source type:"
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(187, 124)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(28, 23)
        Me.btnOpenFile.TabIndex = 6
        Me.btnOpenFile.Text = "..."
        Me.btnOpenFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOpenFile.UseVisualStyleBackColor = True
        Me.btnOpenFile.Visible = False
        '
        'txtSourceFile
        '
        Me.txtSourceFile.Location = New System.Drawing.Point(215, 125)
        Me.txtSourceFile.Name = "txtSourceFile"
        Me.txtSourceFile.Size = New System.Drawing.Size(330, 22)
        Me.txtSourceFile.TabIndex = 5
        Me.txtSourceFile.Visible = False
        '
        'RadioFixed
        '
        Me.RadioFixed.AutoSize = True
        Me.RadioFixed.Location = New System.Drawing.Point(30, 198)
        Me.RadioFixed.Name = "RadioFixed"
        Me.RadioFixed.Size = New System.Drawing.Size(151, 21)
        Me.RadioFixed.TabIndex = 6
        Me.RadioFixed.TabStop = True
        Me.RadioFixed.Text = "Fixed width Text file"
        Me.RadioFixed.UseVisualStyleBackColor = True
        '
        'RadioDelimited
        '
        Me.RadioDelimited.AutoSize = True
        Me.RadioDelimited.Location = New System.Drawing.Point(30, 161)
        Me.RadioDelimited.Name = "RadioDelimited"
        Me.RadioDelimited.Size = New System.Drawing.Size(140, 21)
        Me.RadioDelimited.TabIndex = 5
        Me.RadioDelimited.TabStop = True
        Me.RadioDelimited.Text = "Delimited Text file"
        Me.RadioDelimited.UseVisualStyleBackColor = True
        '
        'RadioExcel
        '
        Me.RadioExcel.AutoSize = True
        Me.RadioExcel.Location = New System.Drawing.Point(30, 124)
        Me.RadioExcel.Name = "RadioExcel"
        Me.RadioExcel.Size = New System.Drawing.Size(112, 21)
        Me.RadioExcel.TabIndex = 4
        Me.RadioExcel.TabStop = True
        Me.RadioExcel.Text = "MS Excel File"
        Me.RadioExcel.UseVisualStyleBackColor = True
        '
        'RadioODBC
        '
        Me.RadioODBC.AutoSize = True
        Me.RadioODBC.Location = New System.Drawing.Point(30, 87)
        Me.RadioODBC.Name = "RadioODBC"
        Me.RadioODBC.Size = New System.Drawing.Size(68, 21)
        Me.RadioODBC.TabIndex = 3
        Me.RadioODBC.TabStop = True
        Me.RadioODBC.Text = "ODBC"
        Me.RadioODBC.UseVisualStyleBackColor = True
        '
        'RadioSQL
        '
        Me.RadioSQL.AutoSize = True
        Me.RadioSQL.Location = New System.Drawing.Point(30, 50)
        Me.RadioSQL.Name = "RadioSQL"
        Me.RadioSQL.Size = New System.Drawing.Size(126, 21)
        Me.RadioSQL.TabIndex = 2
        Me.RadioSQL.TabStop = True
        Me.RadioSQL.Text = "SQL Server DB"
        Me.RadioSQL.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtSettingsID
        '
        Me.txtSettingsID.Location = New System.Drawing.Point(134, 21)
        Me.txtSettingsID.Name = "txtSettingsID"
        Me.txtSettingsID.Size = New System.Drawing.Size(252, 22)
        Me.txtSettingsID.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 17)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "File Settings ID:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 17)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "WRNTY Object:"
        '
        'cmbObject
        '
        Me.cmbObject.FormattingEnabled = True
        Me.cmbObject.Items.AddRange(New Object() {"Items", "Accounts", "Contacts", "Balance Details", "Sales History", "Accounts Catalogs", "", ""})
        Me.cmbObject.Location = New System.Drawing.Point(134, 49)
        Me.cmbObject.Name = "cmbObject"
        Me.cmbObject.Size = New System.Drawing.Size(252, 24)
        Me.cmbObject.TabIndex = 1
        '
        'frmSource
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 388)
        Me.Controls.Add(Me.cmbObject)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSettingsID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSource"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Data Source"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioFixed As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDelimited As System.Windows.Forms.RadioButton
    Friend WithEvents RadioExcel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioODBC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSQL As System.Windows.Forms.RadioButton
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents txtSourceFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtSettingsID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbObject As System.Windows.Forms.ComboBox
End Class
