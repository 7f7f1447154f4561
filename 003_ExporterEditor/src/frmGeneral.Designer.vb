<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeneral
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnTestCon = New System.Windows.Forms.Button()
        Me.dgViewGeneral = New System.Windows.Forms.DataGridView()
        Me.btnTestApi = New System.Windows.Forms.Button()
        CType(Me.dgViewGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(16, 4)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(131, 54)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnTestCon
        '
        Me.btnTestCon.Location = New System.Drawing.Point(166, 4)
        Me.btnTestCon.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnTestCon.Name = "btnTestCon"
        Me.btnTestCon.Size = New System.Drawing.Size(161, 54)
        Me.btnTestCon.TabIndex = 2
        Me.btnTestCon.Text = "Test FTP Connection"
        Me.btnTestCon.UseVisualStyleBackColor = True
        '
        'dgViewGeneral
        '
        Me.dgViewGeneral.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgViewGeneral.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgViewGeneral.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgViewGeneral.Location = New System.Drawing.Point(16, 65)
        Me.dgViewGeneral.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgViewGeneral.Name = "dgViewGeneral"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgViewGeneral.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgViewGeneral.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgViewGeneral.Size = New System.Drawing.Size(653, 480)
        Me.dgViewGeneral.TabIndex = 14
        '
        'btnTestApi
        '
        Me.btnTestApi.Location = New System.Drawing.Point(335, 4)
        Me.btnTestApi.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnTestApi.Name = "btnTestApi"
        Me.btnTestApi.Size = New System.Drawing.Size(168, 54)
        Me.btnTestApi.TabIndex = 15
        Me.btnTestApi.Text = "Check Plugin License"
        Me.btnTestApi.UseVisualStyleBackColor = True
        '
        'frmGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 554)
        Me.Controls.Add(Me.btnTestApi)
        Me.Controls.Add(Me.dgViewGeneral)
        Me.Controls.Add(Me.btnTestCon)
        Me.Controls.Add(Me.btnSave)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmGeneral"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "General Settings"
        CType(Me.dgViewGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnTestCon As System.Windows.Forms.Button
    Friend WithEvents dgViewGeneral As System.Windows.Forms.DataGridView
    Friend WithEvents btnTestApi As System.Windows.Forms.Button
End Class
