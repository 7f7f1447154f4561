<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain_2_1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain_2_1))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnApproveImport = New System.Windows.Forms.Button()
        Me.btnApproveExport = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCompDB = New System.Windows.Forms.RichTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmboSapComp = New System.Windows.Forms.ComboBox()
        Me.txtSapPass = New System.Windows.Forms.TextBox()
        Me.txtSapUser = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.picProgress = New System.Windows.Forms.PictureBox()
        Me.panelImage = New System.Windows.Forms.Panel()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(764, 443)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(167, 41)
        Me.btnNext.TabIndex = 4
        Me.btnNext.Text = "&Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnApproveImport
        '
        Me.btnApproveImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnApproveImport.Location = New System.Drawing.Point(91, 169)
        Me.btnApproveImport.Name = "btnApproveImport"
        Me.btnApproveImport.Size = New System.Drawing.Size(301, 92)
        Me.btnApproveImport.TabIndex = 1
        Me.btnApproveImport.Text = "Approve import to QuickBooks"
        Me.btnApproveImport.UseVisualStyleBackColor = True
        '
        'btnApproveExport
        '
        Me.btnApproveExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnApproveExport.Location = New System.Drawing.Point(91, 44)
        Me.btnApproveExport.Name = "btnApproveExport"
        Me.btnApproveExport.Size = New System.Drawing.Size(301, 92)
        Me.btnApproveExport.TabIndex = 0
        Me.btnApproveExport.Text = "Approve export from QuickBooks"
        Me.btnApproveExport.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Location = New System.Drawing.Point(589, 443)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(167, 41)
        Me.btnBack.TabIndex = 8
        Me.btnBack.Text = "< &Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(300, 443)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(167, 41)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCompDB)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmboSapComp)
        Me.GroupBox2.Controls.Add(Me.txtSapPass)
        Me.GroupBox2.Controls.Add(Me.txtSapUser)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Location = New System.Drawing.Point(325, 94)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(592, 229)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "SAP Business One connection"
        '
        'txtCompDB
        '
        Me.txtCompDB.Location = New System.Drawing.Point(209, 81)
        Me.txtCompDB.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCompDB.Name = "txtCompDB"
        Me.txtCompDB.ReadOnly = True
        Me.txtCompDB.Size = New System.Drawing.Size(323, 51)
        Me.txtCompDB.TabIndex = 12
        Me.txtCompDB.Text = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(43, 89)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(101, 17)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "DataBase Info:"
        '
        'cmboSapComp
        '
        Me.cmboSapComp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboSapComp.FormattingEnabled = True
        Me.cmboSapComp.Location = New System.Drawing.Point(209, 44)
        Me.cmboSapComp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmboSapComp.Name = "cmboSapComp"
        Me.cmboSapComp.Size = New System.Drawing.Size(323, 24)
        Me.cmboSapComp.TabIndex = 10
        '
        'txtSapPass
        '
        Me.txtSapPass.Location = New System.Drawing.Point(209, 188)
        Me.txtSapPass.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSapPass.Name = "txtSapPass"
        Me.txtSapPass.Size = New System.Drawing.Size(323, 22)
        Me.txtSapPass.TabIndex = 9
        '
        'txtSapUser
        '
        Me.txtSapUser.Location = New System.Drawing.Point(209, 149)
        Me.txtSapUser.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSapUser.Name = "txtSapUser"
        Me.txtSapUser.Size = New System.Drawing.Size(323, 22)
        Me.txtSapUser.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(43, 156)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 17)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "SAP User Name:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(43, 191)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 17)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "SAP Password:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(43, 48)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 17)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Company Name"
        '
        'picProgress
        '
        Me.picProgress.BackColor = System.Drawing.Color.Transparent
        Me.picProgress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picProgress.Image = CType(resources.GetObject("picProgress.Image"), System.Drawing.Image)
        Me.picProgress.Location = New System.Drawing.Point(529, 330)
        Me.picProgress.Margin = New System.Windows.Forms.Padding(4)
        Me.picProgress.Name = "picProgress"
        Me.picProgress.Size = New System.Drawing.Size(115, 106)
        Me.picProgress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picProgress.TabIndex = 17
        Me.picProgress.TabStop = False
        Me.picProgress.Visible = False
        '
        'panelImage
        '
        Me.panelImage.BackgroundImage = CType(resources.GetObject("panelImage.BackgroundImage"), System.Drawing.Image)
        Me.panelImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panelImage.Location = New System.Drawing.Point(8, 7)
        Me.panelImage.Margin = New System.Windows.Forms.Padding(4)
        Me.panelImage.Name = "panelImage"
        Me.panelImage.Size = New System.Drawing.Size(284, 412)
        Me.panelImage.TabIndex = 5
        '
        'frmMain_2_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(933, 489)
        Me.Controls.Add(Me.picProgress)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.panelImage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMain_2_1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zendanor for SAP Setup Wizard"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.picProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents panelImage As System.Windows.Forms.Panel
    Friend WithEvents btnApproveImport As System.Windows.Forms.Button
    Friend WithEvents btnApproveExport As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmboSapComp As System.Windows.Forms.ComboBox
    Friend WithEvents txtSapPass As System.Windows.Forms.TextBox
    Friend WithEvents txtSapUser As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCompDB As System.Windows.Forms.RichTextBox
    Friend WithEvents picProgress As System.Windows.Forms.PictureBox
End Class
