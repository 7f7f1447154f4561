<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain_5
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain_5))
        Me.btnFinish = New System.Windows.Forms.Button
        Me.btnApproveImport = New System.Windows.Forms.Button
        Me.btnApproveExport = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkOpenBO = New System.Windows.Forms.CheckBox
        Me.lnkZendesk = New System.Windows.Forms.LinkLabel
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.panelImage = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.Location = New System.Drawing.Point(764, 443)
        Me.btnFinish.Margin = New System.Windows.Forms.Padding(4)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(167, 41)
        Me.btnFinish.TabIndex = 4
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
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
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(300, 443)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(167, 41)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Enabled = False
        Me.btnBack.Location = New System.Drawing.Point(589, 443)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(167, 41)
        Me.btnBack.TabIndex = 11
        Me.btnBack.Text = "< &Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.Location = New System.Drawing.Point(312, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(446, 25)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Zendanor for SAP B1 Setup Wizard Completed"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(313, 82)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(552, 89)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "The Zendanor Wizard has successfully installed and configured Zendanor for SAP B1. " & _
            "Click Finish to exit the wizard." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Images from SAP ar" & _
            "e uploaded now in the back ground."
        '
        'chkOpenBO
        '
        Me.chkOpenBO.AutoSize = True
        Me.chkOpenBO.Checked = True
        Me.chkOpenBO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOpenBO.Location = New System.Drawing.Point(367, 210)
        Me.chkOpenBO.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOpenBO.Name = "chkOpenBO"
        Me.chkOpenBO.Size = New System.Drawing.Size(212, 21)
        Me.chkOpenBO.TabIndex = 15
        Me.chkOpenBO.Text = "Launch Zendanor's back office"
        Me.chkOpenBO.UseVisualStyleBackColor = True
        '
        'lnkZendesk
        '
        Me.lnkZendesk.AutoSize = True
        Me.lnkZendesk.Location = New System.Drawing.Point(363, 278)
        Me.lnkZendesk.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkZendesk.Name = "lnkZendesk"
        Me.lnkZendesk.Size = New System.Drawing.Size(388, 17)
        Me.lnkZendesk.TabIndex = 16
        Me.lnkZendesk.TabStop = True
        Me.lnkZendesk.Text = "Read more about advanced configuration of the SAP Plugin."
        '
        'BackgroundWorker1
        '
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
        'frmMain_5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(933, 489)
        Me.Controls.Add(Me.lnkZendesk)
        Me.Controls.Add(Me.chkOpenBO)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.panelImage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMain_5"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zendanor for SAP Setup Wizard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents panelImage As System.Windows.Forms.Panel
    Friend WithEvents btnApproveImport As System.Windows.Forms.Button
    Friend WithEvents btnApproveExport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOpenBO As System.Windows.Forms.CheckBox
    Friend WithEvents lnkZendesk As System.Windows.Forms.LinkLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
