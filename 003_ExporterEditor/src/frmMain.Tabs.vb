' Edits the per-tab export settings of the main form. Selecting a tab builds an XML skeleton for
' that tab's settings name, hands it to LoadFile with the tab's DataSet, and binds the result to
' the tab's grid. Each save button writes one DataSet back through SaveDataSet. cmboSettings names
' the table to show or edit whenever a DataSet holds more than one table, so it needs a selection
' before most tabs load. General settings come from GeneralSettings.xml next to the executable or,
' when that file is missing, from defaults built and saved here; the SQL tab moves a connection
' string between its text boxes, SqlConnectionStringBuilder and those general settings.
Imports GenericParsing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds dsGeneral from the file when it exists, replacing any previous DataSet and its
    ''' unsaved edits on every call; otherwise it fills default keys and saves them.
    ''' </summary>
    Sub LoadGeneralFile()
        If IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml") Then
            dsGeneral = New DataSet()
            dsGeneral.ReadXml(AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
            ' Marks the rows read from the file as unchanged, so only later edits count as pending
            ' changes.
            dsGeneral.AcceptChanges()

        Else
            ' The single empty key/value row makes ReadXml infer a table with key and value
            ' columns. That first row is reused for the ftp entry below rather than added again.
            Dim sContent As String = "<?xml version='1.0' encoding='utf-8' ?><GeneralSettings><row><key></key><value></value></row></GeneralSettings>"
            dsGeneral.ReadXml(New IO.StringReader(sContent))
            Dim dtGeneral As DataTable = dsGeneral.Tables(0)
            With dtGeneral
                .Rows(0)("key") = "ftp"
                .Rows(0)("value") = "ftp://erp.exporthost.example/Prod_Input"

                ' The remaining defaults go through AddGeneralKeys as key/value pairs on the same
                ' table. Numbers such as timeouts, buffer size and intervals are stored as digit
                ' strings, not numeric values.
                AddGeneralKeys(dtGeneral, "filename", "Distributor_")
                AddGeneralKeys(dtGeneral, "user", "")
                AddGeneralKeys(dtGeneral, "pass", "")
                AddGeneralKeys(dtGeneral, "request_timeout", "20000")
                AddGeneralKeys(dtGeneral, "write_timeout", "3600000")
                AddGeneralKeys(dtGeneral, "webapi", "1")
                AddGeneralKeys(dtGeneral, "apiuser", "")
                AddGeneralKeys(dtGeneral, "apipass", "")
                AddGeneralKeys(dtGeneral, "connection", "")
                AddGeneralKeys(dtGeneral, "sql", "")
                AddGeneralKeys(dtGeneral, "odbc", "")
                AddGeneralKeys(dtGeneral, "commandtimeout", "300")
                Dim protocol, env As String
                If GetSettings("ssl") = "1" Then
                    protocol = "https://"
                Else
                    protocol = "http://"
                End If
                If GetSettings("stage") = "" Then
                    env = ""
                Else
                    env = GetSettings("stage") & "."
                End If
                AddGeneralKeys(dtGeneral, "api_timeout", "1000000")

                ' All seven endpoint URLs share the protocol and env prefix computed above, so
                ' changing ssl or stage affects them only when these defaults are built again.
                AddGeneralKeys(dtGeneral, "uploadurl", protocol & env & "erpapi.exporthost.example/BellatroIntegAPI.Data.svc/V1/CreateUploadDataJob")
                AddGeneralKeys(dtGeneral, "getstatusurl", protocol & env & "erpapi.exporthost.example/BellatroIntegAPI.Data.svc/V1/GetUploadDataJobStatus")
                AddGeneralKeys(dtGeneral, "mappingurl", protocol & env & "erpapi.exporthost.example/BellatroIntegAPI.Setup.svc/V1/SetMyOrganizationMapping")
                AddGeneralKeys(dtGeneral, "settingurl", protocol & env & "erpapi.exporthost.example/BellatroIntegAPI.Setup.svc/V1/UpdateMyOrganizationSettings")
                AddGeneralKeys(dtGeneral, "categoriesurl", protocol & env & "erpapi.exporthost.example/BellatroIntegAPI.Setup.svc/V1/CreateMainCategories")
                AddGeneralKeys(dtGeneral, "filtersurl", protocol & env & "erpapi.exporthost.example/BellatroIntegAPI.Setup.svc/V1/CreateFilters")
                AddGeneralKeys(dtGeneral, "authorizeurl", protocol & env & "erpapi.exporthost.example/BellatroIntegAPI.Setup.svc/V1/AuthorizeUser")

                AddGeneralKeys(dtGeneral, "reconfig", "0")
                AddGeneralKeys(dtGeneral, "remap", "0")
                AddGeneralKeys(dtGeneral, "create_categories", "0")
                AddGeneralKeys(dtGeneral, "create_filters", "0")
                AddGeneralKeys(dtGeneral, "prepare_filters", "0")
                AddGeneralKeys(dtGeneral, "maxbuffer", "4096")
                AddGeneralKeys(dtGeneral, "api_delimiter", "44")
                AddGeneralKeys(dtGeneral, "api_culture", "en-US")
                AddGeneralKeys(dtGeneral, "api_dateformat", "MM/dd/yyyy HH:mm:ss")
                AddGeneralKeys(dtGeneral, "api_pricing_edit", "Yes")
                AddGeneralKeys(dtGeneral, "api_pricing_type", "Price")
                AddGeneralKeys(dtGeneral, "api_missingitems_mode", "HideInCatalog")
                AddGeneralKeys(dtGeneral, "min2wait4upload", "2")
                AddGeneralKeys(dtGeneral, "keepsource", "1")
                AddGeneralKeys(dtGeneral, "backup", "\backup")
                AddGeneralKeys(dtGeneral, "backupdays", "14")
                AddGeneralKeys(dtGeneral, "makezip", "")
                AddGeneralKeys(dtGeneral, "timerinterval", "20000")
                AddGeneralKeys(dtGeneral, "plugin", "")
                AddGeneralKeys(dtGeneral, "donotsend", "")
                ' Unlike the tab save buttons, which pass True, this call passes False as the
                ' third argument.
                SaveDataSet(dsGeneral, "GeneralSettings", False)
            End With

        End If

    End Sub

    ''' <summary>
    ''' Fills blank "new" cells from "old" in the selected changer table, then saves it. A row with
    ''' old "Qty" and new DBNull ends with new "Qty"; a row whose old is blank or DBNull keeps an
    ''' empty new. AcceptChanges runs first, so the fills made by the loop are the only pending
    ''' changes when SaveDataSet is called.
    ''' </summary>
    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim dtTemp As DataTable

        ' The table is looked up only by the selected name, with no single-table fallback like the
        ' one in LoadDataGrig.
        dtTemp = dsChanger.Tables(cmboSettings.SelectedItem.ToString)
        dtTemp.AcceptChanges()
        For Each Row As DataRow In dtTemp.Rows
            ' DBNull is replaced with "" first so the trimmed text comparison below works on a
            ' string.
            If IsDBNull(Row("new")) Then
                Row("new") = ""
            End If
            If Row("new").ToString.Trim = "" Then
                If Not IsDBNull(Row("old")) Then
                    If Row("old").ToString.Trim <> "" Then
                        Row("new") = Row("old")
                    End If
                End If
            End If
        Next
        SaveDataSet(dsChanger, sXMLChanger, True)
    End Sub

    ''' <summary>
    ''' Opens a sample delimited file and offers its column names as choices in the grid's "old"
    ''' column. The delimiter box must hold a numeric character code, because its text goes through
    ''' Chr; text that cannot convert to a number fails there.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("SELECT DELIMETER!!")
            TextBox1.Focus()
            Exit Sub
        End If
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            sFile = OpenFileDialog1.FileName
            parser.SetDataSource(sFile)
            parser.ColumnDelimiter = Chr(TextBox1.Text)
            parser.TrimResults = True
            ' CheckState converts to Boolean, so both Checked and Indeterminate mean the first row
            ' holds headers.
            parser.FirstRowHasHeader = ChkHeaders.CheckState
            ' Only the column names are needed for the combo items, so reading is capped at 100
            ' rows; the same capped table is what Preview shows.
            parser.MaxRows = 100
            ' On the first load, the plain "old" column is replaced by a combo column bound to the
            ' same data property and placed first. Later loads only refresh the item list.
            ' dtChanger is not reassigned in that branch, so Preview keeps showing the table from
            ' the first file loaded.
            If cmb Is Nothing Then
                cmb = New DataGridViewComboBoxColumn
                cmb.HeaderText = "old"
                dtChanger = parser.GetDataTable
                cmb.DataPropertyName = "old"
                For Each c As DataColumn In dtChanger.Columns
                    cmb.Items.Add(c.ColumnName)
                Next
                ' Removing by name expects the grid to already contain a column called "old", as
                ' the changer skeleton defines one.
                DataGridView1.Columns.Remove("old")
                cmb.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                cmb.ValueMember = "old"
                DataGridView1.Columns.Insert(0, cmb)
            Else
                Dim dtTemp As DataTable = parser.GetDataTable
                cmb.Items.Clear()
                For Each c As DataColumn In dtTemp.Columns
                    cmb.Items.Add(c.ColumnName)
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Pairs each settings name with its DataSet in colDataset. The same names serve as XML root
    ''' elements in HandleSelectedTab and as the names passed to LoadFile and SaveDataSet, so
    ''' renaming one changes which stored settings are read and written.
    ''' </summary>
    Private Sub InitFileNames()
        sXMLChanger = "changer"
        colDataset.Add(sXMLChanger, dsChanger)
        sXMLJoin = "join"
        colDataset.Add(sXMLJoin, dsJoin)
        sXMLPivot = "pivot"
        colDataset.Add(sXMLPivot, dsPivot)
        sXMLExp = "exp"
        colDataset.Add(sXMLExp, dsExp)
        sXMLExplFirst = "expfirst"
        colDataset.Add(sXMLExplFirst, dsExpFirst)
        sXMLReplace = "replace"
        colDataset.Add(sXMLReplace, dsReplace)
        sXMLMainSettings = "MainSettings"
        colDataset.Add(sXMLMainSettings, dsMainSettings)
        sXMLFormat = "format"
        colDataset.Add(sXMLFormat, dsFormat)
        sXMLSQL = "sql"
        colDataset.Add(sXMLSQL, dsSQL)
        sXMLUnion = "union"
        colDataset.Add(sXMLUnion, dsUnion)
        sXMLSplit = "split"
        colDataset.Add(sXMLSplit, dsSplit)
        sXMLSqlParams = "sqlparams"
        colDataset.Add(sXMLSqlParams, dsSqlParams)
    End Sub

    ''' <summary>
    ''' A DataSet with exactly one table is shown whatever its name. For example, a file holding
    ''' only table "A" still shows "A" while the combo says "B". With several tables, the selected
    ''' combo text picks one by name.
    ''' </summary>
    Private Sub LoadDataGrig(dgTemp As DataGridView, dsTemp As DataSet)
        If dsTemp.Tables.Count = 1 Then
            dgTemp.DataSource = dsTemp.Tables(0)
        Else
            dgTemp.DataSource = dsTemp.Tables(cmboSettings.SelectedItem.ToString)
        End If
    End Sub

    ''' <summary>
    ''' After the tab's data is loaded, four tabs also set dgCurrent and curFileSettings. Selecting
    ''' any other tab leaves both holding the values from the last of those four tabs visited.
    ''' </summary>
    Private Sub TabControl1_Selected(sender As System.Object, e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        HandleSelectedTab(e.TabPage.Name)
        Select Case e.TabPage.Name
            Case Is = "tabReplace"
                dgCurrent = DataGridView4
                curFileSettings = sXMLReplace
            Case Is = "tabMain"
                dgCurrent = dgMainSettings
                curFileSettings = sXMLMainSettings
            Case Is = "tabFormat"
                dgCurrent = dgFormat
                curFileSettings = sXMLFormat
            Case Is = "tabSQLParameters"
                dgCurrent = dgSqlParams
                curFileSettings = sXMLSqlParams
        End Select
    End Sub

    ''' <summary>
    ''' For each tab, builds an XML skeleton whose root is the settings name and whose child element
    ''' is named after the selected combo item, with the tab's columns as empty elements. For item
    ''' "Orders" on tabReplace this is replace/Orders/{col, old, new}, which a DataSet reads as a
    ''' table "Orders" with those three columns. The combo text therefore has to be a valid XML
    ''' element name.
    ''' </summary>
    Private Sub HandleSelectedTab(ByVal selectedTab As String)
        Dim sData As String
        Select Case selectedTab
            Case Is = "tabChange"
                sData = "<?xml version='1.0' standalone='yes'?><" & sXMLChanger & "><" & cmboSettings.SelectedItem.ToString & "><old></old><new></new><bellatro></bellatro></" & cmboSettings.SelectedItem.ToString & "></" & sXMLChanger & ">"
                LoadFile(sXMLChanger, dsChanger, sData)
                LoadDataGrig(DataGridView1, dsChanger)
            Case Is = "tabJoin"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLJoin & "><" & cmboSettings.SelectedItem.ToString & "><file></file><colsJoin></colsJoin><key></key></" & cmboSettings.SelectedItem.ToString & "></" & sXMLJoin & ">"
                LoadFile(sXMLJoin, dsJoin, sData)
                LoadDataGrig(DataGridView2, dsJoin)
            Case Is = "tabExpression"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLExp & "><" & cmboSettings.SelectedItem.ToString & "><type>System.String</type><exp></exp><newcol></newcol></" & cmboSettings.SelectedItem.ToString & "></" & sXMLExp & ">"
                LoadFile(sXMLExp, dsExp, sData)
                LoadDataGrig(DataGridView3, dsExp)
                ' Columns(0) is the type column in the skeleton's order. Giving it a default makes
                ' new grid rows start as System.String. Any failure, such as no table with the
                ' selected name, is ignored and leaves the grid without that default.
                Try
                    If dsExp.Tables.Count = 1 Then
                        dsExp.Tables(0).Columns(0).DefaultValue = "System.String"
                    Else
                        dsExp.Tables(cmboSettings.SelectedItem.ToString).Columns(0).DefaultValue = "System.String"
                    End If
                Catch ex As Exception

                End Try
            Case Is = "tabReplace"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLReplace & "><" & cmboSettings.SelectedItem.ToString & "><col></col><old></old><new></new></" & cmboSettings.SelectedItem.ToString & "></" & sXMLReplace & ">"
                LoadFile(sXMLReplace, dsReplace, sData)
                LoadDataGrig(DataGridView4, dsReplace)
            Case Is = "tabExpFirst"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLExplFirst & "><" & cmboSettings.SelectedItem.ToString & "><type>System.String</type><exp></exp><newcol></newcol></" & cmboSettings.SelectedItem.ToString & "></" & sXMLExplFirst & ">"
                LoadFile(sXMLExplFirst, dsExpFirst, sData)
                LoadDataGrig(DataGridView5, dsExpFirst)
                Try
                    If dsExpFirst.Tables.Count = 1 Then
                        dsExpFirst.Tables(0).Columns(0).DefaultValue = "System.String"
                    Else
                        dsExpFirst.Tables(cmboSettings.SelectedItem.ToString).Columns(0).DefaultValue = "System.String"
                    End If
                Catch ex As Exception

                End Try
            Case Is = "tabMain"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLMainSettings & "><" & cmboSettings.SelectedItem.ToString & "><key></key><value></value></" & cmboSettings.SelectedItem.ToString & "></" & sXMLMainSettings & ">"
                LoadFile(sXMLMainSettings, dsMainSettings, sData)
                LoadDataGrig(dgMainSettings, dsMainSettings)

            Case Is = "tabFormat"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLFormat & "><" & cmboSettings.SelectedItem.ToString & "><col></col><format-num></format-num><format-date></format-date><case></case></" & cmboSettings.SelectedItem.ToString & "></" & sXMLFormat & ">"
                LoadFile(sXMLFormat, dsFormat, sData)
                LoadDataGrig(dgFormat, dsFormat)
            Case Is = "tabSQL"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLSQL & "><" & cmboSettings.SelectedItem.ToString & "><connection></connection><statement></statement></" & cmboSettings.SelectedItem.ToString & "></" & sXMLSQL & ">"
                LoadFile(sXMLSQL, dsSQL, sData)
                LoadDataGrig(dgSQL, dsSQL)

                ' The SQL tab also copies the stored connection and statement into its dedicated
                ' editors.
                LoadSqlTab()

            Case Is = "tabUnion"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLUnion & "><" & cmboSettings.SelectedItem.ToString & "><file></file></" & cmboSettings.SelectedItem.ToString & "></" & sXMLUnion & ">"
                LoadFile(sXMLUnion, dsUnion, sData)
                LoadDataGrig(dgUnion, dsUnion)

            Case Is = "tabPivot"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLPivot & "><" & cmboSettings.SelectedItem.ToString & "><file></file><sql></sql><pivotcolumn></pivotcolumn><pivotvalue></pivotvalue><functions></functions><key></key><map></map></" & cmboSettings.SelectedItem.ToString & "></" & sXMLPivot & ">"
                LoadFile(sXMLPivot, dsPivot, sData)
                LoadDataGrig(dgPivot, dsPivot)
            Case Is = "tabSplit"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLSplit & "><" & cmboSettings.SelectedItem.ToString & "><column></column><char></char><new_columns></new_columns></" & cmboSettings.SelectedItem.ToString & "></" & sXMLSplit & ">"
                LoadFile(sXMLSplit, dsSplit, sData)
                LoadDataGrig(dgSplit, dsSplit)
            Case Is = "tabSQLParameters"
                sData = "<?xml version='1.0' encoding='utf-8' ?><" & sXMLSqlParams & "><" & cmboSettings.SelectedItem.ToString & "><parameter></parameter><value></value></" & cmboSettings.SelectedItem.ToString & "></" & sXMLSqlParams & ">"
                LoadFile(sXMLSqlParams, dsSqlParams, sData)
                LoadDataGrig(dgSqlParams, dsSqlParams)
        End Select
    End Sub

    ''' <summary>
    ''' First copies the connection and statement from row 0 of the selected SQL table into the
    ''' editors. It then reloads the general settings and falls back to their connection when the
    ''' box is still empty. The "sql" and "odbc" flags decide how the connection text is shown; when
    ''' neither is "1", cmboDbType keeps its current selection.
    ''' </summary>
    Private Sub LoadSqlTab()
        Dim dtSql As DataTable
        If Not dsSQL Is Nothing Then
            If dsSQL.Tables.Count > 0 Then
                If dsSQL.Tables.Count = 1 Then
                    dtSql = dsSQL.Tables(0)
                Else
                    dtSql = dsSQL.Tables(cmboSettings.SelectedItem.ToString)
                End If
                If dtSql.Rows.Count > 0 Then
                    If Not IsDBNull(dtSql.Rows(0)("connection")) Then
                        txtConStr.Text = dtSql.Rows(0)("connection").ToString
                    End If

                    If Not IsDBNull(dtSql.Rows(0)("statement")) Then
                        richTextSQL.Text = dtSql.Rows(0)("statement").ToString
                    End If
                End If
            End If
        End If

        LoadGeneralFile()
        If txtConStr.Text = "" Then
            txtConStr.Text = GetSettings("connection")
        End If
        If GetSettings("sql") = "1" Then
            Dim builder As New Data.SqlClient.SqlConnectionStringBuilder
            ' The ConnectionString setter throws on malformed text; that error is ignored, and the
            ' fields below then show whatever the builder holds, blank for a builder that parsed
            ' nothing.
            Try
                builder.ConnectionString = txtConStr.Text
            Catch ex As Exception
            End Try
            txtServer.Text = builder.DataSource
            chkWin.Checked = builder.IntegratedSecurity
            txtDB.Text = builder.InitialCatalog
            txtUser.Text = builder.UserID
            txtPass.Text = builder.Password
            ' Index 0 is the SqlClient type and index 1 is ODBC; the save code maps the same
            ' indexes to the "sql" and "odbc" flags.
            cmboDbType.SelectedIndex = 0
        ElseIf GetSettings("odbc") = "1" Then
            If txtConStr.Text = "" Then
                txtConStr.Text = "Driver={any odbc driver's name};OdbcKey1=someValue;OdbcKey2=someValue;"
            End If
            cmboDbType.SelectedIndex = 1
        End If
        ' Credentials are editable only without Windows authentication; chkWin itself is set only
        ' in the sql branch above.
        txtUser.Enabled = Not chkWin.Checked
        txtPass.Enabled = Not chkWin.Checked
    End Sub

    Private Sub SaveToXML(dsTemp As DataSet, stype As String)
    End Sub

    ''' <summary>
    ''' Each save button below writes only its own tab's DataSet under that tab's settings name;
    ''' edits on other tabs stay in memory until their own button is used.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        SaveDataSet(dsJoin, sXMLJoin, True)
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        SaveDataSet(dsExp, sXMLExp, True)
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        SaveDataSet(dsReplace, sXMLReplace, True)
    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        SaveDataSet(dsExpFirst, sXMLExplFirst, True)
    End Sub

    Private Sub btnSaveSplit_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveSplit.Click

        SaveDataSet(dsSplit, sXMLSplit, True)

    End Sub

    Private Sub btnSaveMainSettings_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveMainSettings.Click
        SaveDataSet(dsMainSettings, sXMLMainSettings, True)
    End Sub

    ''' <summary>
    ''' Does nothing until a sample file has been loaded through Button1, because dtChanger is set
    ''' there.
    ''' </summary>
    Private Sub btnPreview_Click(sender As System.Object, e As System.EventArgs) Handles btnPreview.Click
        If dtChanger Is Nothing Then
        Else
            frmPreview.dgPreview.DataSource = dtChanger
            frmPreview.Show()
        End If

    End Sub

    Private Sub btnSaveFormat_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveFormat.Click
        SaveDataSet(dsFormat, sXMLFormat, True)
    End Sub

    Private Sub btnSavePivot_Click(sender As System.Object, e As System.EventArgs) Handles btnSavePivot.Click
        SaveDataSet(dsPivot, sXMLPivot, True)
    End Sub

    ''' <summary>
    ''' When the connection text differs from the general setting, asks whether to copy it there
    ''' too. dsSQL is then saved as it stands; this handler does not copy the text boxes into its
    ''' row, which SaveSqlDataSet does.
    ''' </summary>
    Private Sub btnSaveSql_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveSql.Click
        If txtConStr.Text <> GetSettings("connection") Then
            Dim result As DialogResult = MessageBox.Show("Do you want to save this also to global settings?",
                              "General Settings", MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If result = Windows.Forms.DialogResult.Yes Then
                SaveSettings("connection", txtConStr.Text, AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                ' With no connection type selected, only the connection string is written and the
                ' sql/odbc flags keep their previous values.
                If cmboDbType.SelectedIndex > -1 Then
                    If cmboDbType.SelectedIndex = 0 Then
                        SaveSettings("sql", "1", AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                        SaveSettings("odbc", "", AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                    ElseIf cmboDbType.SelectedIndex = 1 Then
                        SaveSettings("sql", "", AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                        SaveSettings("odbc", "1", AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                    End If
                End If
            End If
        End If
        SaveDataSet(dsSQL, sXMLSQL, True)
        SaveDataSet(dsMainSettings, sXMLMainSettings, True)
    End Sub

    ''' <summary>
    ''' Returns False only when no connection type is selected, and in that case changes nothing.
    ''' Otherwise it writes the type flags to the main settings through UpdateMainSettings, makes
    ''' sure row 0 exists, and stores the connection and statement there.
    ''' </summary>
    Private Function SaveSqlDataSet() As Boolean
        Dim dtSql As DataTable
        If dsSQL.Tables.Count = 1 Then
            dtSql = dsSQL.Tables(0)
        Else
            dtSql = dsSQL.Tables(cmboSettings.SelectedItem.ToString)
        End If
        If cmboDbType.SelectedIndex > -1 Then
            If cmboDbType.SelectedIndex = 0 Then
                UpdateMainSettings("sql", "1", True)
                UpdateMainSettings("odbc", "", True)
            ElseIf cmboDbType.SelectedIndex = 1 Then
                UpdateMainSettings("sql", "", True)
                UpdateMainSettings("odbc", "1", True)
            End If
        Else
            MsgBox("Select Connection Type!")
            cmboDbType.Focus()
            Return False
        End If
        ' A blank row is added to an empty table so the Rows(0) writes below always have a target.
        If dtSql.Rows.Count = 0 Then
            Dim drSql As DataRow
            drSql = dtSql.NewRow
            drSql("connection") = ""
            drSql("statement") = ""
            dtSql.Rows.Add(drSql)
            dsSQL.AcceptChanges()
        End If
        ' If any connection field has text, the connection may be built and the user may be asked
        ' about global settings. If all fields are blank, the else branch stores the blank
        ' connection and the statement without asking.
        If Not txtConStr.Text.Trim = "" Or
            Not txtServer.Text.Trim = "" Or
            Not txtDB.Text.Trim = "" Or
            Not txtUser.Text.Trim = "" Or
            Not txtPass.Text.Trim = "" Then
            ' A typed connection string wins; the separate fields are used only when it is blank.
            ' For example, server "srv", database "db" and Windows auth checked produce a builder
            ' string that is also written back into txtConStr.
            If txtConStr.Text.Trim = "" Then
                Dim builder As New Data.SqlClient.SqlConnectionStringBuilder
                builder.DataSource = txtServer.Text.Trim
                builder.IntegratedSecurity = chkWin.Checked
                builder.InitialCatalog = txtDB.Text.Trim
                builder.UserID = txtUser.Text.Trim
                builder.Password = txtPass.Text.Trim
                txtConStr.Text = builder.ConnectionString
            End If

            dtSql.Rows(0)("connection") = txtConStr.Text
            dtSql.Rows(0)("statement") = richTextSQL.Text
            dsSQL.AcceptChanges()

            If txtConStr.Text <> GetSettings("connection") Then
                Dim result As DialogResult = MessageBox.Show("Do you want to save this also to global settings?",
                                  "General Settings", MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then
                    SaveSettings("connection", txtConStr.Text, AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                    ' The flags follow the connection type chosen above, so only one of them is "1".
                    SaveSettings("sql", If(cmboDbType.SelectedIndex = 0, "1", ""), AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                    SaveSettings("odbc", If(cmboDbType.SelectedIndex = 1, "1", ""), AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml")
                End If
            End If
        Else
            ' Reached only when every field trims to empty, so the stored connection is blank
            ' apart from any whitespace that was typed.
            dtSql.Rows(0)("connection") = txtConStr.Text
            dtSql.Rows(0)("statement") = richTextSQL.Text
            dsSQL.AcceptChanges()
        End If
        ' True means a connection type was selected and row 0 now holds the editor values.
        Return True
    End Function

End Class
