<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain_2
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain_2))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.cmboSqlAuth = New System.Windows.Forms.ComboBox()
        Me.txtSqlUser = New System.Windows.Forms.TextBox()
        Me.txtSqlPass = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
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
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(167, 41)
        Me.btnNext.TabIndex = 4
        Me.btnNext.Text = "&Next >"
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Location = New System.Drawing.Point(589, 443)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(167, 41)
        Me.btnBack.TabIndex = 5
        Me.btnBack.Text = "< &Back"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(300, 443)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(167, 41)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtServer)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmboSqlAuth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSqlUser)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtSqlPass)
        Me.GroupBox1.Location = New System.Drawing.Point(325, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(592, 229)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SQL Server connection"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "SQL Server:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(209, 44)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(323, 22)
        Me.txtServer.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Authentication:"
        '
        'cmboSqlAuth
        '
        Me.cmboSqlAuth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboSqlAuth.Items.AddRange(New Object() {"SQL Server Authentication", "Windows Authentication"})
        Me.cmboSqlAuth.Location = New System.Drawing.Point(209, 88)
        Me.cmboSqlAuth.Name = "cmboSqlAuth"
        Me.cmboSqlAuth.Size = New System.Drawing.Size(323, 24)
        Me.cmboSqlAuth.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(43, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "SQL User Name:"
        '
        'txtSqlUser
        '
        Me.txtSqlUser.Location = New System.Drawing.Point(209, 149)
        Me.txtSqlUser.Name = "txtSqlUser"
        Me.txtSqlUser.Size = New System.Drawing.Size(323, 22)
        Me.txtSqlUser.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(43, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "SQL Password:"
        '
        'txtSqlPass
        '
        Me.txtSqlPass.Location = New System.Drawing.Point(209, 188)
        Me.txtSqlPass.Name = "txtSqlPass"
        Me.txtSqlPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSqlPass.Size = New System.Drawing.Size(323, 22)
        Me.txtSqlPass.TabIndex = 3
        '
        'picProgress
        '
        Me.picProgress.BackColor = System.Drawing.Color.Transparent
        Me.picProgress.Image = CType(resources.GetObject("picProgress.Image"), System.Drawing.Image)
        Me.picProgress.Location = New System.Drawing.Point(529, 330)
        Me.picProgress.Name = "picProgress"
        Me.picProgress.Size = New System.Drawing.Size(115, 106)
        Me.picProgress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picProgress.TabStop = False
        Me.picProgress.Visible = False
        '
        'panelImage
        '
        Me.panelImage.BackgroundImage = CType(resources.GetObject("panelImage.BackgroundImage"), System.Drawing.Image)
        Me.panelImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panelImage.Location = New System.Drawing.Point(8, 7)
        Me.panelImage.Name = "panelImage"
        Me.panelImage.Size = New System.Drawing.Size(284, 412)
        '
        'frmMain_2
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
        Me.MaximizeBox = False
        Me.Name = "frmMain_2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zendanor for SAP Setup Wizard"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents cmboSqlAuth As System.Windows.Forms.ComboBox
    Friend WithEvents txtSqlUser As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlPass As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents picProgress As System.Windows.Forms.PictureBox
    Friend WithEvents panelImage As System.Windows.Forms.Panel
End Class
