<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain_1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain_1))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnApproveImport = New System.Windows.Forms.Button()
        Me.btnApproveExport = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lnkNewTrial = New System.Windows.Forms.LinkLabel()
        Me.lnkForgot = New System.Windows.Forms.LinkLabel()
        Me.chkPass = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.picProgress = New System.Windows.Forms.PictureBox()
        Me.panelImage = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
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
        Me.btnBack.Enabled = False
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
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(105, 114)
        Me.txtPass.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Size = New System.Drawing.Size(472, 22)
        Me.txtPass.TabIndex = 5
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(105, 53)
        Me.txtUser.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(472, 22)
        Me.txtUser.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lnkNewTrial)
        Me.GroupBox1.Controls.Add(Me.lnkForgot)
        Me.GroupBox1.Controls.Add(Me.chkPass)
        Me.GroupBox1.Controls.Add(Me.txtPass)
        Me.GroupBox1.Controls.Add(Me.txtUser)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(327, 102)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(591, 207)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Zendanor User and Password"
        '
        'lnkNewTrial
        '
        Me.lnkNewTrial.AutoSize = True
        Me.lnkNewTrial.Location = New System.Drawing.Point(433, 170)
        Me.lnkNewTrial.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkNewTrial.Name = "lnkNewTrial"
        Me.lnkNewTrial.Size = New System.Drawing.Size(111, 17)
        Me.lnkNewTrial.TabIndex = 19
        Me.lnkNewTrial.TabStop = True
        Me.lnkNewTrial.Text = "Create new Trial"
        Me.lnkNewTrial.Visible = False
        '
        'lnkForgot
        '
        Me.lnkForgot.AutoSize = True
        Me.lnkForgot.Location = New System.Drawing.Point(259, 170)
        Me.lnkForgot.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkForgot.Name = "lnkForgot"
        Me.lnkForgot.Size = New System.Drawing.Size(153, 17)
        Me.lnkForgot.TabIndex = 17
        Me.lnkForgot.TabStop = True
        Me.lnkForgot.Text = "Forgot your password?"
        '
        'chkPass
        '
        Me.chkPass.AutoSize = True
        Me.chkPass.Location = New System.Drawing.Point(105, 169)
        Me.chkPass.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPass.Name = "chkPass"
        Me.chkPass.Size = New System.Drawing.Size(130, 21)
        Me.chkPass.TabIndex = 6
        Me.chkPass.Text = "Hide characters"
        Me.chkPass.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 118)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Password:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 57)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Email:"
        '
        'BackgroundWorker1
        '
        '
        'BackgroundWorker2
        '
        '
        'picProgress
        '
        Me.picProgress.BackColor = System.Drawing.Color.Transparent
        Me.picProgress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picProgress.Image = CType(resources.GetObject("picProgress.Image"), System.Drawing.Image)
        Me.picProgress.Location = New System.Drawing.Point(535, 322)
        Me.picProgress.Margin = New System.Windows.Forms.Padding(4)
        Me.picProgress.Name = "picProgress"
        Me.picProgress.Size = New System.Drawing.Size(115, 106)
        Me.picProgress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picProgress.TabIndex = 15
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
        'frmMain_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(933, 489)
        Me.Controls.Add(Me.picProgress)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.panelImage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMain_1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zendanor for SAP Setup Wizard"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents panelImage As System.Windows.Forms.Panel
    Friend WithEvents btnApproveImport As System.Windows.Forms.Button
    Friend WithEvents btnApproveExport As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkPass As System.Windows.Forms.CheckBox
    Friend WithEvents picProgress As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lnkForgot As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkNewTrial As System.Windows.Forms.LinkLabel
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
End Class
