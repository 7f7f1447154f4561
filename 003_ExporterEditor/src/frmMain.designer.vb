Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabMain = New System.Windows.Forms.TabPage()
        Me.btnMainApplyAll = New System.Windows.Forms.Button()
        Me.btnSaveMainSettings = New System.Windows.Forms.Button()
        Me.dgMainSettings = New System.Windows.Forms.DataGridView()
        Me.tabSQL = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmboDbType = New System.Windows.Forms.ComboBox()
        Me.chkWin = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.richTextSQL = New System.Windows.Forms.RichTextBox()
        Me.txtDB = New System.Windows.Forms.TextBox()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.txtConStr = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnPreviewSql = New System.Windows.Forms.Button()
        Me.btnSaveSql = New System.Windows.Forms.Button()
        Me.dgSQL = New System.Windows.Forms.DataGridView()
        Me.tabSQLParameters = New System.Windows.Forms.TabPage()
        Me.btnSqlParamApplyAll = New System.Windows.Forms.Button()
        Me.btnSaveParams = New System.Windows.Forms.Button()
        Me.dgSqlParams = New System.Windows.Forms.DataGridView()
        Me.tabChange = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmboTypes = New System.Windows.Forms.ComboBox()
        Me.ChkHeaders = New System.Windows.Forms.CheckBox()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tabExpression = New System.Windows.Forms.TabPage()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.tabJoin = New System.Windows.Forms.TabPage()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.tabPivot = New System.Windows.Forms.TabPage()
        Me.btnSavePivot = New System.Windows.Forms.Button()
        Me.dgPivot = New System.Windows.Forms.DataGridView()
        Me.tabReplace = New System.Windows.Forms.TabPage()
        Me.btnReplacApplyAll = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.tabFormat = New System.Windows.Forms.TabPage()
        Me.btnFormatApplyAll = New System.Windows.Forms.Button()
        Me.btnSaveFormat = New System.Windows.Forms.Button()
        Me.dgFormat = New System.Windows.Forms.DataGridView()
        Me.tabSplit = New System.Windows.Forms.TabPage()
        Me.btnSaveSplit = New System.Windows.Forms.Button()
        Me.dgSplit = New System.Windows.Forms.DataGridView()
        Me.tabExpFirst = New System.Windows.Forms.TabPage()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.tabUnion = New System.Windows.Forms.TabPage()
        Me.btnSaveUnion = New System.Windows.Forms.Button()
        Me.dgUnion = New System.Windows.Forms.DataGridView()
        Me.cmboSettings = New System.Windows.Forms.ComboBox()
        Me.btnSaveAllSettings = New System.Windows.Forms.Button()
        Me.RunToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteSettings = New System.Windows.Forms.Button()
        Me.btnChangeName = New System.Windows.Forms.Button()
        Me.btnAddSettings = New System.Windows.Forms.Button()
        Me.btnGeneral = New System.Windows.Forms.Button()
        Me.btnReorder = New System.Windows.Forms.Button()
        Me.btnClients = New System.Windows.Forms.Button()
        Me.btnRun = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tabMain.SuspendLayout()
        CType(Me.dgMainSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSQL.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSQLParameters.SuspendLayout()
        CType(Me.dgSqlParams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabChange.SuspendLayout()
        Me.tabExpression.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJoin.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPivot.SuspendLayout()
        CType(Me.dgPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReplace.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFormat.SuspendLayout()
        CType(Me.dgFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSplit.SuspendLayout()
        CType(Me.dgSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabExpFirst.SuspendLayout()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUnion.SuspendLayout()
        CType(Me.dgUnion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Location = New System.Drawing.Point(5, 36)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Size = New System.Drawing.Size(1095, 477)
        Me.DataGridView1.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabMain)
        Me.TabControl1.Controls.Add(Me.tabSQL)
        Me.TabControl1.Controls.Add(Me.tabSQLParameters)
        Me.TabControl1.Controls.Add(Me.tabChange)
        Me.TabControl1.Controls.Add(Me.tabExpression)
        Me.TabControl1.Controls.Add(Me.tabJoin)
        Me.TabControl1.Controls.Add(Me.tabPivot)
        Me.TabControl1.Controls.Add(Me.tabReplace)
        Me.TabControl1.Controls.Add(Me.tabFormat)
        Me.TabControl1.Controls.Add(Me.tabSplit)
        Me.TabControl1.Controls.Add(Me.tabExpFirst)
        Me.TabControl1.Controls.Add(Me.tabUnion)
        Me.TabControl1.Location = New System.Drawing.Point(5, 58)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1074, 529)
        Me.TabControl1.TabIndex = 6
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.btnMainApplyAll)
        Me.tabMain.Controls.Add(Me.btnSaveMainSettings)
        Me.tabMain.Controls.Add(Me.dgMainSettings)
        Me.tabMain.Location = New System.Drawing.Point(46, 4)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(4)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(1024, 521)
        Me.tabMain.TabIndex = 0
        Me.tabMain.Text = "Main Settings"
        Me.tabMain.UseVisualStyleBackColor = True
        '
        'btnMainApplyAll
        '
        Me.btnMainApplyAll.Location = New System.Drawing.Point(209, 11)
        Me.btnMainApplyAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnMainApplyAll.Name = "btnMainApplyAll"
        Me.btnMainApplyAll.Size = New System.Drawing.Size(83, 27)
        Me.btnMainApplyAll.TabIndex = 15
        Me.btnMainApplyAll.Text = "Apply All"
        Me.btnMainApplyAll.UseVisualStyleBackColor = True
        Me.btnMainApplyAll.Visible = False
        '
        'btnSaveMainSettings
        '
        Me.btnSaveMainSettings.Location = New System.Drawing.Point(21, 11)
        Me.btnSaveMainSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveMainSettings.Name = "btnSaveMainSettings"
        Me.btnSaveMainSettings.Size = New System.Drawing.Size(169, 28)
        Me.btnSaveMainSettings.TabIndex = 14
        Me.btnSaveMainSettings.Text = "Save to MainSettings"
        Me.btnSaveMainSettings.UseVisualStyleBackColor = True
        Me.btnSaveMainSettings.Visible = False
        '
        'dgMainSettings
        '
        Me.dgMainSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMainSettings.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgMainSettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMainSettings.Location = New System.Drawing.Point(4, 4)
        Me.dgMainSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.dgMainSettings.Name = "dgMainSettings"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMainSettings.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgMainSettings.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgMainSettings.Size = New System.Drawing.Size(1016, 513)
        Me.dgMainSettings.TabIndex = 13
        '
        'tabSQL
        '
        Me.tabSQL.Controls.Add(Me.Label8)
        Me.tabSQL.Controls.Add(Me.cmboDbType)
        Me.tabSQL.Controls.Add(Me.chkWin)
        Me.tabSQL.Controls.Add(Me.Label7)
        Me.tabSQL.Controls.Add(Me.Label6)
        Me.tabSQL.Controls.Add(Me.Label5)
        Me.tabSQL.Controls.Add(Me.Label4)
        Me.tabSQL.Controls.Add(Me.richTextSQL)
        Me.tabSQL.Controls.Add(Me.txtDB)
        Me.tabSQL.Controls.Add(Me.txtPass)
        Me.tabSQL.Controls.Add(Me.txtUser)
        Me.tabSQL.Controls.Add(Me.txtServer)
        Me.tabSQL.Controls.Add(Me.txtConStr)
        Me.tabSQL.Controls.Add(Me.Label3)
        Me.tabSQL.Controls.Add(Me.btnExport)
        Me.tabSQL.Controls.Add(Me.btnPreviewSql)
        Me.tabSQL.Controls.Add(Me.btnSaveSql)
        Me.tabSQL.Controls.Add(Me.dgSQL)
        Me.tabSQL.Location = New System.Drawing.Point(46, 4)
        Me.tabSQL.Margin = New System.Windows.Forms.Padding(4)
        Me.tabSQL.Name = "tabSQL"
        Me.tabSQL.Padding = New System.Windows.Forms.Padding(4)
        Me.tabSQL.Size = New System.Drawing.Size(1024, 521)
        Me.tabSQL.TabIndex = 6
        Me.tabSQL.Text = "SQL"
        Me.tabSQL.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(490, 17)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 17)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Type:"
        '
        'cmboDbType
        '
        Me.cmboDbType.FormattingEnabled = True
        Me.cmboDbType.Items.AddRange(New Object() {"SQL Server", "ODBC Driver"})
        Me.cmboDbType.Location = New System.Drawing.Point(537, 12)
        Me.cmboDbType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmboDbType.Name = "cmboDbType"
        Me.cmboDbType.Size = New System.Drawing.Size(187, 24)
        Me.cmboDbType.TabIndex = 33
        '
        'chkWin
        '
        Me.chkWin.AutoSize = True
        Me.chkWin.Location = New System.Drawing.Point(364, 59)
        Me.chkWin.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWin.Name = "chkWin"
        Me.chkWin.Size = New System.Drawing.Size(120, 21)
        Me.chkWin.TabIndex = 32
        Me.chkWin.Text = "Windows User"
        Me.chkWin.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(734, 15)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 17)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "DataBase:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(733, 63)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 17)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Password:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(492, 60)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 17)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "User:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 60)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 17)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Server:"
        '
        'richTextSQL
        '
        Me.richTextSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.richTextSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.richTextSQL.Location = New System.Drawing.Point(8, 130)
        Me.richTextSQL.Margin = New System.Windows.Forms.Padding(4)
        Me.richTextSQL.Name = "richTextSQL"
        Me.richTextSQL.Size = New System.Drawing.Size(1083, 383)
        Me.richTextSQL.TabIndex = 27
        Me.richTextSQL.Text = ""
        '
        'txtDB
        '
        Me.txtDB.Location = New System.Drawing.Point(816, 11)
        Me.txtDB.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDB.Name = "txtDB"
        Me.txtDB.Size = New System.Drawing.Size(186, 22)
        Me.txtDB.TabIndex = 26
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(816, 58)
        Me.txtPass.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Size = New System.Drawing.Size(186, 22)
        Me.txtPass.TabIndex = 25
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(537, 57)
        Me.txtUser.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(187, 22)
        Me.txtUser.TabIndex = 24
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(71, 57)
        Me.txtServer.Margin = New System.Windows.Forms.Padding(4)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(272, 22)
        Me.txtServer.TabIndex = 23
        '
        'txtConStr
        '
        Me.txtConStr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConStr.Location = New System.Drawing.Point(133, 98)
        Me.txtConStr.Margin = New System.Windows.Forms.Padding(4)
        Me.txtConStr.Name = "txtConStr"
        Me.txtConStr.Size = New System.Drawing.Size(957, 22)
        Me.txtConStr.TabIndex = 22
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 102)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Connection String:"
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(340, 11)
        Me.btnExport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(111, 28)
        Me.btnExport.TabIndex = 20
        Me.btnExport.Text = "Export to file"
        Me.btnExport.UseVisualStyleBackColor = True
        Me.btnExport.Visible = False
        '
        'btnPreviewSql
        '
        Me.btnPreviewSql.Location = New System.Drawing.Point(14, 12)
        Me.btnPreviewSql.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPreviewSql.Name = "btnPreviewSql"
        Me.btnPreviewSql.Size = New System.Drawing.Size(130, 28)
        Me.btnPreviewSql.TabIndex = 19
        Me.btnPreviewSql.Text = "Preview"
        Me.btnPreviewSql.UseVisualStyleBackColor = True
        '
        'btnSaveSql
        '
        Me.btnSaveSql.Location = New System.Drawing.Point(155, 11)
        Me.btnSaveSql.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveSql.Name = "btnSaveSql"
        Me.btnSaveSql.Size = New System.Drawing.Size(169, 28)
        Me.btnSaveSql.TabIndex = 17
        Me.btnSaveSql.Text = "Save to SQL config File"
        Me.btnSaveSql.UseVisualStyleBackColor = True
        '
        'dgSQL
        '
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSQL.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgSQL.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgSQL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSQL.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgSQL.Location = New System.Drawing.Point(27, 670)
        Me.dgSQL.Margin = New System.Windows.Forms.Padding(4)
        Me.dgSQL.Name = "dgSQL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSQL.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgSQL.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgSQL.Size = New System.Drawing.Size(1323, 37)
        Me.dgSQL.TabIndex = 16
        Me.dgSQL.Visible = False
        '
        'tabSQLParameters
        '
        Me.tabSQLParameters.Controls.Add(Me.btnSqlParamApplyAll)
        Me.tabSQLParameters.Controls.Add(Me.btnSaveParams)
        Me.tabSQLParameters.Controls.Add(Me.dgSqlParams)
        Me.tabSQLParameters.Location = New System.Drawing.Point(46, 4)
        Me.tabSQLParameters.Name = "tabSQLParameters"
        Me.tabSQLParameters.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSQLParameters.Size = New System.Drawing.Size(1024, 521)
        Me.tabSQLParameters.TabIndex = 10
        Me.tabSQLParameters.Text = "SQL Parameters"
        Me.tabSQLParameters.UseVisualStyleBackColor = True
        '
        'btnSqlParamApplyAll
        '
        Me.btnSqlParamApplyAll.Location = New System.Drawing.Point(212, 8)
        Me.btnSqlParamApplyAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSqlParamApplyAll.Name = "btnSqlParamApplyAll"
        Me.btnSqlParamApplyAll.Size = New System.Drawing.Size(83, 27)
        Me.btnSqlParamApplyAll.TabIndex = 17
        Me.btnSqlParamApplyAll.Text = "Apply All"
        Me.btnSqlParamApplyAll.UseVisualStyleBackColor = True
        Me.btnSqlParamApplyAll.Visible = False
        '
        'btnSaveParams
        '
        Me.btnSaveParams.Location = New System.Drawing.Point(19, 7)
        Me.btnSaveParams.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveParams.Name = "btnSaveParams"
        Me.btnSaveParams.Size = New System.Drawing.Size(169, 28)
        Me.btnSaveParams.TabIndex = 16
        Me.btnSaveParams.Text = "Save Parameters"
        Me.btnSaveParams.UseVisualStyleBackColor = True
        Me.btnSaveParams.Visible = False
        '
        'dgSqlParams
        '
        Me.dgSqlParams.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSqlParams.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgSqlParams.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSqlParams.Location = New System.Drawing.Point(7, 4)
        Me.dgSqlParams.Margin = New System.Windows.Forms.Padding(4)
        Me.dgSqlParams.Name = "dgSqlParams"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSqlParams.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgSqlParams.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgSqlParams.Size = New System.Drawing.Size(1094, 510)
        Me.dgSqlParams.TabIndex = 15
        '
        'tabChange
        '
        Me.tabChange.Controls.Add(Me.Label2)
        Me.tabChange.Controls.Add(Me.cmboTypes)
        Me.tabChange.Controls.Add(Me.ChkHeaders)
        Me.tabChange.Controls.Add(Me.btnPreview)
        Me.tabChange.Controls.Add(Me.Button2)
        Me.tabChange.Controls.Add(Me.Label1)
        Me.tabChange.Controls.Add(Me.TextBox1)
        Me.tabChange.Controls.Add(Me.Button1)
        Me.tabChange.Controls.Add(Me.DataGridView1)
        Me.tabChange.Location = New System.Drawing.Point(46, 4)
        Me.tabChange.Margin = New System.Windows.Forms.Padding(4)
        Me.tabChange.Name = "tabChange"
        Me.tabChange.Padding = New System.Windows.Forms.Padding(4)
        Me.tabChange.Size = New System.Drawing.Size(1024, 521)
        Me.tabChange.TabIndex = 0
        Me.tabChange.Text = "Columns"
        Me.tabChange.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 10)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Data Type:"
        '
        'cmboTypes
        '
        Me.cmboTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmboTypes.FormattingEnabled = True
        Me.cmboTypes.Items.AddRange(New Object() {"Items", "Accounts", "Contacts", "Balance Details", "Sales History", "Accounts Catalogs", ""})
        Me.cmboTypes.Location = New System.Drawing.Point(86, 4)
        Me.cmboTypes.Margin = New System.Windows.Forms.Padding(4)
        Me.cmboTypes.Name = "cmboTypes"
        Me.cmboTypes.Size = New System.Drawing.Size(239, 28)
        Me.cmboTypes.TabIndex = 13
        '
        'ChkHeaders
        '
        Me.ChkHeaders.AutoSize = True
        Me.ChkHeaders.Checked = True
        Me.ChkHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkHeaders.Location = New System.Drawing.Point(823, 9)
        Me.ChkHeaders.Margin = New System.Windows.Forms.Padding(4)
        Me.ChkHeaders.Name = "ChkHeaders"
        Me.ChkHeaders.Size = New System.Drawing.Size(109, 21)
        Me.ChkHeaders.TabIndex = 12
        Me.ChkHeaders.Text = "HasHeaders"
        Me.ChkHeaders.UseVisualStyleBackColor = True
        Me.ChkHeaders.Visible = False
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(1233, 4)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(111, 32)
        Me.btnPreview.TabIndex = 11
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.UseVisualStyleBackColor = True
        Me.btnPreview.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(27, 2)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(169, 33)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Save to Changer XML"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(933, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 17)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Delimeter:"
        Me.Label1.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(1013, 6)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(49, 22)
        Me.TextBox1.TabIndex = 8
        Me.TextBox1.Text = "44"
        Me.TextBox1.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1072, 4)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(153, 32)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Load Old Columns"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'tabExpression
        '
        Me.tabExpression.Controls.Add(Me.Button5)
        Me.tabExpression.Controls.Add(Me.DataGridView3)
        Me.tabExpression.Location = New System.Drawing.Point(46, 4)
        Me.tabExpression.Margin = New System.Windows.Forms.Padding(4)
        Me.tabExpression.Name = "tabExpression"
        Me.tabExpression.Size = New System.Drawing.Size(1024, 521)
        Me.tabExpression.TabIndex = 2
        Me.tabExpression.Text = "Expressions"
        Me.tabExpression.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(21, 5)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(169, 28)
        Me.Button5.TabIndex = 13
        Me.Button5.Text = "Save to Exp XML"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'DataGridView3
        '
        Me.DataGridView3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView3.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Location = New System.Drawing.Point(4, 5)
        Me.DataGridView3.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView3.Name = "DataGridView3"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView3.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView3.Size = New System.Drawing.Size(1100, 512)
        Me.DataGridView3.TabIndex = 12
        '
        'tabJoin
        '
        Me.tabJoin.Controls.Add(Me.Button4)
        Me.tabJoin.Controls.Add(Me.DataGridView2)
        Me.tabJoin.Location = New System.Drawing.Point(46, 4)
        Me.tabJoin.Margin = New System.Windows.Forms.Padding(4)
        Me.tabJoin.Name = "tabJoin"
        Me.tabJoin.Padding = New System.Windows.Forms.Padding(4)
        Me.tabJoin.Size = New System.Drawing.Size(1024, 521)
        Me.tabJoin.TabIndex = 1
        Me.tabJoin.Text = "Join"
        Me.tabJoin.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(21, 1)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(169, 28)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Save to Join XML"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'DataGridView2
        '
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView2.Name = "DataGridView2"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DataGridView2.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridView2.Size = New System.Drawing.Size(1096, 513)
        Me.DataGridView2.TabIndex = 2
        '
        'tabPivot
        '
        Me.tabPivot.Controls.Add(Me.btnSavePivot)
        Me.tabPivot.Controls.Add(Me.dgPivot)
        Me.tabPivot.Location = New System.Drawing.Point(46, 4)
        Me.tabPivot.Margin = New System.Windows.Forms.Padding(4)
        Me.tabPivot.Name = "tabPivot"
        Me.tabPivot.Padding = New System.Windows.Forms.Padding(4)
        Me.tabPivot.Size = New System.Drawing.Size(1024, 521)
        Me.tabPivot.TabIndex = 8
        Me.tabPivot.Text = "Pivot"
        Me.tabPivot.UseVisualStyleBackColor = True
        '
        'btnSavePivot
        '
        Me.btnSavePivot.Location = New System.Drawing.Point(15, 6)
        Me.btnSavePivot.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSavePivot.Name = "btnSavePivot"
        Me.btnSavePivot.Size = New System.Drawing.Size(169, 28)
        Me.btnSavePivot.TabIndex = 13
        Me.btnSavePivot.Text = "Save to Pivot XML"
        Me.btnSavePivot.UseVisualStyleBackColor = True
        Me.btnSavePivot.Visible = False
        '
        'dgPivot
        '
        Me.dgPivot.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPivot.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgPivot.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPivot.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgPivot.Location = New System.Drawing.Point(4, 4)
        Me.dgPivot.Margin = New System.Windows.Forms.Padding(4)
        Me.dgPivot.Name = "dgPivot"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPivot.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgPivot.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.dgPivot.Size = New System.Drawing.Size(1100, 513)
        Me.dgPivot.TabIndex = 12
        '
        'tabReplace
        '
        Me.tabReplace.Controls.Add(Me.btnReplacApplyAll)
        Me.tabReplace.Controls.Add(Me.Button9)
        Me.tabReplace.Controls.Add(Me.DataGridView4)
        Me.tabReplace.Location = New System.Drawing.Point(46, 4)
        Me.tabReplace.Margin = New System.Windows.Forms.Padding(4)
        Me.tabReplace.Name = "tabReplace"
        Me.tabReplace.Padding = New System.Windows.Forms.Padding(4)
        Me.tabReplace.Size = New System.Drawing.Size(1024, 521)
        Me.tabReplace.TabIndex = 3
        Me.tabReplace.Text = "Replace"
        Me.tabReplace.UseVisualStyleBackColor = True
        '
        'btnReplacApplyAll
        '
        Me.btnReplacApplyAll.Location = New System.Drawing.Point(215, 12)
        Me.btnReplacApplyAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnReplacApplyAll.Name = "btnReplacApplyAll"
        Me.btnReplacApplyAll.Size = New System.Drawing.Size(83, 27)
        Me.btnReplacApplyAll.TabIndex = 18
        Me.btnReplacApplyAll.Text = "Apply All"
        Me.btnReplacApplyAll.UseVisualStyleBackColor = True
        Me.btnReplacApplyAll.Visible = False
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(21, 12)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(169, 28)
        Me.Button9.TabIndex = 16
        Me.Button9.Text = "Save to Replace XML"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Visible = False
        '
        'DataGridView4
        '
        Me.DataGridView4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView4.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView4.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView4.Name = "DataGridView4"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView4.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridView4.Size = New System.Drawing.Size(1016, 513)
        Me.DataGridView4.TabIndex = 15
        '
        'tabFormat
        '
        Me.tabFormat.Controls.Add(Me.btnFormatApplyAll)
        Me.tabFormat.Controls.Add(Me.btnSaveFormat)
        Me.tabFormat.Controls.Add(Me.dgFormat)
        Me.tabFormat.Location = New System.Drawing.Point(46, 4)
        Me.tabFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.tabFormat.Name = "tabFormat"
        Me.tabFormat.Size = New System.Drawing.Size(1024, 521)
        Me.tabFormat.TabIndex = 5
        Me.tabFormat.Text = "Format"
        Me.tabFormat.UseVisualStyleBackColor = True
        '
        'btnFormatApplyAll
        '
        Me.btnFormatApplyAll.Location = New System.Drawing.Point(206, 11)
        Me.btnFormatApplyAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnFormatApplyAll.Name = "btnFormatApplyAll"
        Me.btnFormatApplyAll.Size = New System.Drawing.Size(83, 27)
        Me.btnFormatApplyAll.TabIndex = 18
        Me.btnFormatApplyAll.Text = "Apply All"
        Me.btnFormatApplyAll.UseVisualStyleBackColor = True
        Me.btnFormatApplyAll.Visible = False
        '
        'btnSaveFormat
        '
        Me.btnSaveFormat.Location = New System.Drawing.Point(15, 10)
        Me.btnSaveFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveFormat.Name = "btnSaveFormat"
        Me.btnSaveFormat.Size = New System.Drawing.Size(169, 28)
        Me.btnSaveFormat.TabIndex = 17
        Me.btnSaveFormat.Text = "Save to format XML"
        Me.btnSaveFormat.UseVisualStyleBackColor = True
        Me.btnSaveFormat.Visible = False
        '
        'dgFormat
        '
        Me.dgFormat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFormat.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgFormat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFormat.Location = New System.Drawing.Point(4, 4)
        Me.dgFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.dgFormat.Name = "dgFormat"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgFormat.RowHeadersDefaultCellStyle = DataGridViewCellStyle21
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgFormat.RowsDefaultCellStyle = DataGridViewCellStyle22
        Me.dgFormat.Size = New System.Drawing.Size(1016, 513)
        Me.dgFormat.TabIndex = 16
        '
        'tabSplit
        '
        Me.tabSplit.Controls.Add(Me.btnSaveSplit)
        Me.tabSplit.Controls.Add(Me.dgSplit)
        Me.tabSplit.Location = New System.Drawing.Point(46, 4)
        Me.tabSplit.Margin = New System.Windows.Forms.Padding(4)
        Me.tabSplit.Name = "tabSplit"
        Me.tabSplit.Size = New System.Drawing.Size(1024, 521)
        Me.tabSplit.TabIndex = 9
        Me.tabSplit.Text = "Split"
        Me.tabSplit.UseVisualStyleBackColor = True
        '
        'btnSaveSplit
        '
        Me.btnSaveSplit.Location = New System.Drawing.Point(15, 11)
        Me.btnSaveSplit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveSplit.Name = "btnSaveSplit"
        Me.btnSaveSplit.Size = New System.Drawing.Size(169, 28)
        Me.btnSaveSplit.TabIndex = 19
        Me.btnSaveSplit.Text = "Save to split XML"
        Me.btnSaveSplit.UseVisualStyleBackColor = True
        Me.btnSaveSplit.Visible = False
        '
        'dgSplit
        '
        Me.dgSplit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSplit.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgSplit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSplit.Location = New System.Drawing.Point(4, 4)
        Me.dgSplit.Margin = New System.Windows.Forms.Padding(4)
        Me.dgSplit.Name = "dgSplit"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSplit.RowHeadersDefaultCellStyle = DataGridViewCellStyle23
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgSplit.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgSplit.Size = New System.Drawing.Size(1016, 513)
        Me.dgSplit.TabIndex = 18
        '
        'tabExpFirst
        '
        Me.tabExpFirst.Controls.Add(Me.Button11)
        Me.tabExpFirst.Controls.Add(Me.DataGridView5)
        Me.tabExpFirst.Location = New System.Drawing.Point(46, 4)
        Me.tabExpFirst.Margin = New System.Windows.Forms.Padding(4)
        Me.tabExpFirst.Name = "tabExpFirst"
        Me.tabExpFirst.Padding = New System.Windows.Forms.Padding(4)
        Me.tabExpFirst.Size = New System.Drawing.Size(1024, 521)
        Me.tabExpFirst.TabIndex = 4
        Me.tabExpFirst.Text = "Exp First"
        Me.tabExpFirst.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(21, 12)
        Me.Button11.Margin = New System.Windows.Forms.Padding(4)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(169, 28)
        Me.Button11.TabIndex = 16
        Me.Button11.Text = "Save to Expfirst XML"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'DataGridView5
        '
        Me.DataGridView5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView5.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView5.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView5.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView5.Name = "DataGridView5"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView5.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView5.RowsDefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridView5.Size = New System.Drawing.Size(1016, 513)
        Me.DataGridView5.TabIndex = 15
        '
        'tabUnion
        '
        Me.tabUnion.Controls.Add(Me.btnSaveUnion)
        Me.tabUnion.Controls.Add(Me.dgUnion)
        Me.tabUnion.Location = New System.Drawing.Point(46, 4)
        Me.tabUnion.Margin = New System.Windows.Forms.Padding(4)
        Me.tabUnion.Name = "tabUnion"
        Me.tabUnion.Size = New System.Drawing.Size(1024, 521)
        Me.tabUnion.TabIndex = 7
        Me.tabUnion.Text = "Union"
        Me.tabUnion.UseVisualStyleBackColor = True
        '
        'btnSaveUnion
        '
        Me.btnSaveUnion.Location = New System.Drawing.Point(15, 9)
        Me.btnSaveUnion.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveUnion.Name = "btnSaveUnion"
        Me.btnSaveUnion.Size = New System.Drawing.Size(169, 28)
        Me.btnSaveUnion.TabIndex = 16
        Me.btnSaveUnion.Text = "Save to Union XML"
        Me.btnSaveUnion.UseVisualStyleBackColor = True
        Me.btnSaveUnion.Visible = False
        '
        'dgUnion
        '
        Me.dgUnion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgUnion.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgUnion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgUnion.Location = New System.Drawing.Point(4, 4)
        Me.dgUnion.Margin = New System.Windows.Forms.Padding(4)
        Me.dgUnion.Name = "dgUnion"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUnion.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgUnion.RowsDefaultCellStyle = DataGridViewCellStyle28
        Me.dgUnion.Size = New System.Drawing.Size(1016, 513)
        Me.dgUnion.TabIndex = 15
        '
        'cmboSettings
        '
        Me.cmboSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmboSettings.FormattingEnabled = True
        Me.cmboSettings.Location = New System.Drawing.Point(28, 10)
        Me.cmboSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.cmboSettings.Name = "cmboSettings"
        Me.cmboSettings.Size = New System.Drawing.Size(243, 37)
        Me.cmboSettings.TabIndex = 7
        '
        'btnSaveAllSettings
        '
        Me.btnSaveAllSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSaveAllSettings.Location = New System.Drawing.Point(825, 12)
        Me.btnSaveAllSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveAllSettings.Name = "btnSaveAllSettings"
        Me.btnSaveAllSettings.Size = New System.Drawing.Size(96, 40)
        Me.btnSaveAllSettings.TabIndex = 11
        Me.btnSaveAllSettings.Text = "Save"
        Me.btnSaveAllSettings.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDeleteSettings)
        Me.GroupBox1.Controls.Add(Me.btnChangeName)
        Me.GroupBox1.Controls.Add(Me.btnAddSettings)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(278, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 49)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Setting Files"
        '
        'btnDeleteSettings
        '
        Me.btnDeleteSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnDeleteSettings.Location = New System.Drawing.Point(173, 14)
        Me.btnDeleteSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDeleteSettings.Name = "btnDeleteSettings"
        Me.btnDeleteSettings.Size = New System.Drawing.Size(76, 28)
        Me.btnDeleteSettings.TabIndex = 13
        Me.btnDeleteSettings.Text = "Delete"
        Me.btnDeleteSettings.UseVisualStyleBackColor = True
        '
        'btnChangeName
        '
        Me.btnChangeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnChangeName.Location = New System.Drawing.Point(86, 14)
        Me.btnChangeName.Margin = New System.Windows.Forms.Padding(4)
        Me.btnChangeName.Name = "btnChangeName"
        Me.btnChangeName.Size = New System.Drawing.Size(84, 28)
        Me.btnChangeName.TabIndex = 12
        Me.btnChangeName.Text = "Rename"
        Me.btnChangeName.UseVisualStyleBackColor = True
        '
        'btnAddSettings
        '
        Me.btnAddSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnAddSettings.Location = New System.Drawing.Point(11, 14)
        Me.btnAddSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAddSettings.Name = "btnAddSettings"
        Me.btnAddSettings.Size = New System.Drawing.Size(72, 28)
        Me.btnAddSettings.TabIndex = 11
        Me.btnAddSettings.Text = "Add"
        Me.btnAddSettings.UseVisualStyleBackColor = True
        '
        'btnGeneral
        '
        Me.btnGeneral.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnGeneral.Location = New System.Drawing.Point(543, 17)
        Me.btnGeneral.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGeneral.Name = "btnGeneral"
        Me.btnGeneral.Size = New System.Drawing.Size(151, 28)
        Me.btnGeneral.TabIndex = 12
        Me.btnGeneral.Text = "General Settings"
        Me.btnGeneral.UseVisualStyleBackColor = True
        '
        'btnReorder
        '
        Me.btnReorder.Image = My.Resources.Resources.sort
        Me.btnReorder.Location = New System.Drawing.Point(3, 9)
        Me.btnReorder.Name = "btnReorder"
        Me.btnReorder.Size = New System.Drawing.Size(24, 38)
        Me.btnReorder.TabIndex = 16
        Me.btnReorder.UseVisualStyleBackColor = True
        '
        'btnClients
        '
        Me.btnClients.BackgroundImage = My.Resources.Resources.GDM_Icon_User_Client_Round
        Me.btnClients.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnClients.Location = New System.Drawing.Point(957, 6)
        Me.btnClients.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClients.Name = "btnClients"
        Me.btnClients.Size = New System.Drawing.Size(49, 43)
        Me.btnClients.TabIndex = 14
        Me.btnClients.UseVisualStyleBackColor = True
        '
        'btnRun
        '
        Me.btnRun.BackgroundImage = CType(resources.GetObject("btnRun.BackgroundImage"), System.Drawing.Image)
        Me.btnRun.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnRun.Location = New System.Drawing.Point(712, 12)
        Me.btnRun.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(96, 40)
        Me.btnRun.TabIndex = 13
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1088, 597)
        Me.Controls.Add(Me.btnReorder)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnClients)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnGeneral)
        Me.Controls.Add(Me.btnSaveAllSettings)
        Me.Controls.Add(Me.cmboSettings)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exporter Editor"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        CType(Me.dgMainSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSQL.ResumeLayout(False)
        Me.tabSQL.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSQLParameters.ResumeLayout(False)
        CType(Me.dgSqlParams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabChange.ResumeLayout(False)
        Me.tabChange.PerformLayout()
        Me.tabExpression.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJoin.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPivot.ResumeLayout(False)
        CType(Me.dgPivot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReplace.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFormat.ResumeLayout(False)
        CType(Me.dgFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSplit.ResumeLayout(False)
        CType(Me.dgSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabExpFirst.ResumeLayout(False)
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUnion.ResumeLayout(False)
        CType(Me.dgUnion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
