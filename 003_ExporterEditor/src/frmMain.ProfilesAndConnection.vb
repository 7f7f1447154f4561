' Edits per-profile exporter settings in a Windows Forms editor. Each named profile is a table of
' the same name inside every DataSet held in colDataset, so renaming, deleting or saving a profile
' walks every DataSet and writes it back through SaveDataSet. The profile list shown in
' cmboSettings is mirrored into dsFileSettings by RebuildSettingsFile and persisted by
' SaveSettingsFile. Key/value settings for the selected profile go through UpdateMainSettings into
' dsMainSettings, while the connection string and SQL text live in the first row of the profile's
' table in dsSQL and are refreshed whenever a connection control loses focus. Running saves
' everything first, then launches Exporter.exe with the selected profile name prefixed by "$".
Imports System.Web
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renames the selected profile in every DataSet; an empty InputBox result, which Cancel also
    ''' returns, changes nothing.
    ''' </summary>
    Private Sub btnChangeName_Click(sender As Object, e As EventArgs) Handles btnChangeName.Click
        Dim newname = InputBox("Please type in file settings name", "Settings name")
        If newname <> "" Then
            For Each sKey As String In colDataset.Keys
                Dim ds = CType(colDataset(sKey), DataSet)
                ' The old name is read from SelectedItem on every pass, so this must finish before
                ' the combo item is removed; every DataSet is expected to hold a table with that
                ' name.
                ds.Tables(cmboSettings.SelectedItem.ToString).TableName = newname
                SaveDataSet(ds, sKey, False)
            Next
            ' Removing and re-adding moves the renamed profile to the end of the list, and
            ' RebuildSettingsFile then saves that order before the selection is restored by exact
            ' match.
            cmboSettings.Items.Remove(cmboSettings.SelectedItem)
            cmboSettings.Items.Add(newname)
            RebuildSettingsFile()
            cmboSettings.SelectedIndex = cmboSettings.FindStringExact(newname)
        End If
    End Sub

    ''' <summary>
    ''' Shown runs after Load, so file names and DataSets are loaded once the form is visible; the
    ''' main settings grid and its file key become the default targets used by ApplyAll.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Text += "   Version: " + My.Application.Info.Version.ToString
        InitFileNames()
        btnClients.Visible = False
        LoadFilesAndDataSets()
        dgCurrent = dgMainSettings
        curFileSettings = sXMLMainSettings
    End Sub

    Private Sub btnDeleteSettings_Click(sender As Object, e As EventArgs) Handles btnDeleteSettings.Click
        ' At least one profile must remain, which also guarantees index 0 exists after a deletion.
        If cmboSettings.Items.Count = 1 Then
            MsgBox("Cannot delete this settings. There should be at least one settings. ")
            Return
        End If
        If MsgBox("Are you sure you want to delete this settings?", MsgBoxStyle.YesNo, "Delete settings") = MsgBoxResult.Yes Then 'User chose Yes. 
            For Each sKey As String In colDataset.Keys
                Dim ds = CType(colDataset(sKey), DataSet)
                ' Unlike rename, delete tolerates DataSets that lack the profile's table, yet
                ' every DataSet is still written back.
                If ds.Tables.Contains(cmboSettings.SelectedItem.ToString) Then
                    ds.Tables.Remove(cmboSettings.SelectedItem.ToString)
                End If
                SaveDataSet(ds, sKey, False)
            Next
            cmboSettings.Items.Remove(cmboSettings.SelectedItem)
            cmboSettings.SelectedIndex = 0
            RebuildSettingsFile()
            SaveSettingsFile()
        Else
            Return
            ' User chose No. 
        End If
    End Sub

    ''' <summary>
    ''' Writes every DataSet in colDataset back under its own key, passing False as the third
    ''' argument each time.
    ''' </summary>
    Private Sub SaveAllSettings()
        For Each sKey As String In colDataset.Keys
            SaveDataSet(CType(colDataset(sKey), DataSet), sKey, False)
        Next
    End Sub

    Private Sub RebuildSettingsFile()
        ' Discards the old list and rebuilds it as DataSet "files" with table "file" and one
        ' "name" column, one row per combo item in display order, so the combo order becomes the
        ' saved profile order.
        dsFileSettings = New DataSet("files")
        dsFileSettings.Tables.Add("file")
        dsFileSettings.Tables(0).Columns.Add("name")
        For Each sVal In cmboSettings.Items
            Dim row = dsFileSettings.Tables(0).Rows.Add()
            row("name") = sVal.ToString
        Next
        SaveSettingsFile()
    End Sub

    Private Sub btnSaveAllSettings_Click(sender As Object, e As EventArgs) Handles btnSaveAllSettings.Click
        SaveAllSettings()
        MsgBox("Saved All Settings Successfully!")
    End Sub

    Private Sub btnGeneral_Click(sender As Object, e As EventArgs) Handles btnGeneral.Click
        ' Reloads the general file on every click so the dialog shows current on-disk values;
        ' ShowDialog blocks until the dialog closes.
        LoadGeneralFile()
        frmGeneral.dgViewGeneral.DataSource = dsGeneral.Tables(0)
        frmGeneral.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills the given combo column with the fixed target field names for "Items" or "Accounts";
    ''' any other type string leaves the column with no choices.
    ''' </summary>
    Private Sub SetAPIFields(combo As DataGridViewComboBoxColumn, sType As String)
        cmbApiFields.Items.Clear()
        Select Case sType
            Case "Items"
                combo.Items.Add("ItemCode")
                combo.Items.Add("Name")
                combo.Items.Add("LongDescription")
                combo.Items.Add("MainCategory")
                combo.Items.Add("ItemSecondaryCode")
                combo.Items.Add("Barcode")
                combo.Items.Add("Price")
                combo.Items.Add("SecondaryPrice")
                combo.Items.Add("PriceLevel")
                combo.Items.Add("Cost")
                combo.Items.Add("CaseQuantity")
                combo.Items.Add("MinimumOrderQuantity")
                combo.Items.Add("InStockQuantity")
                combo.Items.Add("FutureAvailability")
                combo.Items.Add("FutureAvailabilityDate")
                combo.Items.Add("UOM")
                combo.Items.Add("Property")
                combo.Items.Add("Filter(Property)")
                combo.Items.Add("Attribute")
                combo.Items.Add("Boolean")
                combo.Items.Add("Inactive")
                combo.Items.Add("ParentCode")
                combo.Items.Add("ParentName")
                combo.Items.Add("Dimension1Name")
                combo.Items.Add("Dimension1Code")
                combo.Items.Add("Dimension2Name")
                combo.Items.Add("Dimension2Code")
                combo.Items.Add("Dimension2Group")
            Case "Accounts"
                combo.Items.Add("ExternalAccountCode")
                combo.Items.Add("BellatroAccountCode")
                combo.Items.Add("Name")
                combo.Items.Add("SalesRepCode")
                combo.Items.Add("Country")
                combo.Items.Add("State")
                combo.Items.Add("City")
                combo.Items.Add("Address")
                combo.Items.Add("ZipCode")
                combo.Items.Add("Phone")
                combo.Items.Add("Mobile")
                combo.Items.Add("Email")
                combo.Items.Add("Fax")
                combo.Items.Add("Note")
                combo.Items.Add("PriceLevel")
                combo.Items.Add("Property")
                combo.Items.Add("Attribute")
                combo.Items.Add("ExternalParentAccountCode")
                combo.Items.Add("AccountDiscount")
                combo.Items.Add("AccountSecondaryCode")
        End Select

    End Sub

    Private Sub FillComboFields()
        ' Nothing is rebuilt until a data type is chosen.
        If cmboTypes.Text = "" Then Return
        Try
            ' The mapping column sits at index 2; when the grid has fewer than three columns the
            ' removal throws and is ignored so the rebuild still proceeds.
            DataGridView1.Columns.Remove(DataGridView1.Columns.Item(2))
        Catch ex As Exception
        End Try
        ' A fresh column each time means choices from the previous data type never carry over.
        cmbApiFields = New DataGridViewComboBoxColumn
        SetAPIFields(cmbApiFields, cmboTypes.Text)
        Try
            cmbApiFields.HeaderText = "bellatro"
            ' This binds to the "bellatro" column of the grid's data source.
            cmbApiFields.DataPropertyName = "bellatro"
            cmbApiFields.ValueMember = "bellatro"
            cmbApiFields.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        Catch ex As Exception
        End Try
        Try
            ' Inserting at index 2 keeps the column where the next call's removal expects it.
            DataGridView1.Columns.Insert(2, cmbApiFields)
        Catch ex As Exception

        End Try
        ' The chosen type is recorded under both keys in memory only, since bSaveFile stays False.
        UpdateMainSettings("datatype", cmboTypes.Text)
        UpdateMainSettings("mappingtype", cmboTypes.Text)
    End Sub

    Private Sub cmboTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboTypes.SelectedIndexChanged
        FillComboFields()
    End Sub


    ''' <summary>
    ''' Upserts a key/value row into the selected profile's main settings table; when only one table
    ''' exists it is used whatever profile is selected.
    ''' </summary>
    Public Sub UpdateMainSettings(sKey As String, sValue As String, Optional bSaveFile As Boolean = False)
        Dim dt As DataTable
        If dsMainSettings.Tables.Count = 1 Then
            dt = dsMainSettings.Tables(0)
        Else
            dt = dsMainSettings.Tables(cmboSettings.SelectedItem.ToString)
        End If
        ' Sorting the view on "key" lets Find locate the row by key, returning -1 when absent;
        ' with "sql" present, UpdateMainSettings("sql", "1") overwrites it, otherwise a new row is
        ' appended.
        Dim dvMain = New DataView(dt, "", "key", DataViewRowState.CurrentRows)
        Dim iRow As Integer = dvMain.Find(sKey)
        If iRow > -1 Then
            ' Existing values are stripped of CRLF and trimmed, while new rows below keep the
            ' value as given.
            dvMain(iRow)("value") = sValue.Replace(vbCrLf, "").Trim
        Else
            Dim newRow As DataRow
            newRow = dt.NewRow()
            newRow.Item("key") = sKey
            newRow.Item("value") = sValue
            dt.Rows.Add(newRow)
        End If
        ' Committing row states means later XML writes contain plain current rows with no pending
        ' changes.
        dsMainSettings.AcceptChanges()
        ' dtSettings and dvSettings are rebuilt so code reading settings through them sees this
        ' change.
        dtSettings = dt
        dvSettings = New DataView(dtSettings, "", "key", DataViewRowState.CurrentRows)
        If bSaveFile Then
            dsMainSettings.WriteXml(AppDomain.CurrentDomain.BaseDirectory + "MainSettings.xml", XmlWriteMode.WriteSchema)
        End If
    End Sub


    ''' <summary>
    ''' Performs the same upsert as UpdateMainSettings but against a file on disk, using only its
    ''' first table, and rewrites the file with its schema; a missing file throws with the resolved
    ''' path.
    ''' </summary>
    Public Sub SaveSettings(ByVal sKey As String, sValue As String, strPath As String)
        strPath = GetFilePath(strPath)
        If IO.File.Exists(strPath) Then
            Dim dsMain = New DataSet
            dsMain.ReadXml(strPath)
            Dim dt = dsMain.Tables(0)
            Dim dvMain = New DataView(dt, "", "key", DataViewRowState.CurrentRows)
            Dim iRow As Integer = dvMain.Find(sKey)
            If iRow > -1 Then
                dvMain(iRow)("value") = sValue.Replace(vbCrLf, "").Trim
            Else
                Dim newRow As DataRow
                newRow = dsMain.Tables(0).NewRow()
                newRow.Item("key") = sKey
                newRow.Item("value") = sValue
                dsMain.Tables(0).Rows.Add(newRow)
            End If
            dsMain.AcceptChanges()
            dsMain.WriteXml(strPath, XmlWriteMode.WriteSchema)
        Else
            Throw New Exception("Settings file could not be found. file: " & strPath)

        End If
    End Sub

    ''' <summary>
    ''' Resolves paths against the application base directory; paths starting with neither a
    ''' backslash nor a dot are returned unchanged.
    ''' </summary>
    Public Function GetFilePath(strPath As String) As String
        If strPath.IndexOf("\") = 0 Then
            Return AppDomain.CurrentDomain.BaseDirectory + strPath.Substring(1, strPath.Length - 1)
        Else
            If strPath.IndexOf(".") = 0 Then
                ' Each leading dot strips one trailing directory: with base "C:\App\bin\",
                ' ".\cfg.xml" gives "C:\App\cfg.xml", and "..\cfg.xml" loses two levels, giving
                ' "C:\cfg.xml".
                Dim root = AppDomain.CurrentDomain.BaseDirectory
                ' The trailing backslash is dropped first so LastIndexOf finds the separator
                ' before the last directory name.
                root = root.Substring(0, root.Length - 1)
                While strPath.IndexOf(".") = 0
                    root = root.Substring(0, root.LastIndexOf("\"))
                    strPath = strPath.Substring(1, strPath.Length - 1)
                End While
                Return root + strPath
            End If
        End If
        Return strPath
    End Function

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        ' Everything is saved before launch so the exporter reads current files; Process.Start
        ' does not wait for it to finish.
        If MsgBox("Save all changes and Run Exporter?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SaveAllSettings()
            MsgBox("Saved All Settings Successfully!")
            System.Diagnostics.Process.Start(AppDomain.CurrentDomain.BaseDirectory + "Exporter.exe", "$" + cmboSettings.SelectedItem.ToString)
        End If
    End Sub

    Private Sub btnRun_MouseHover(sender As Object, e As EventArgs) Handles btnRun.MouseHover
        RunToolTip.Show("Click to Save and Run Exporter", btnRun)
    End Sub


    Private Sub cmboDbType_Leave(sender As Object, e As EventArgs) Handles cmboDbType.Leave
        SaveTempConnection()
    End Sub

    Private Sub cmboDbType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboDbType.SelectedIndexChanged
        ' Index 0, stored as the "sql" flag, uses the server, database and credential fields;
        ' index 1, stored as "odbc", disables them and leaves the connection string box as the
        ' only source.
        If cmboDbType.SelectedIndex = 0 Then
            txtDB.Enabled = True
            txtPass.Enabled = True
            txtServer.Enabled = True
            txtUser.Enabled = True
            chkWin.Enabled = True

        ElseIf cmboDbType.SelectedIndex = 1 Then
            txtDB.Enabled = False
            txtPass.Enabled = False
            txtServer.Enabled = False
            txtUser.Enabled = False
            chkWin.Enabled = False
        End If
    End Sub

    Private Sub chkWin_CheckedChanged(sender As Object, e As EventArgs) Handles chkWin.CheckedChanged
        ' Windows authentication needs no user or password, so those fields are disabled while it
        ' is checked.
        txtPass.Enabled = Not chkWin.Checked
        txtUser.Enabled = Not chkWin.Checked
    End Sub


    ''' <summary>
    ''' Copies the current grid row into every profile table of the current settings DataSet,
    ''' matching rows on the first column's value.
    ''' </summary>
    Private Sub ApplyAll()
        If MsgBox("Are you sure you want to apply this value to all setting files?", MsgBoxStyle.YesNo, "Apply settings") = MsgBoxResult.Yes Then 'User chose Yes.
            Dim dgRow As DataGridViewRow = dgCurrent.CurrentRow
            ' Requires a data-bound grid whose current row wraps a DataRowView.
            Dim dataRowView As DataRowView = dgRow.DataBoundItem
            Dim dataRow As DataRow = dataRowView.Row
            Dim firstFieldName As String = dataRow.Table.Columns.Item(0).ColumnName
            Dim firstFieldValue As String = dataRow.Item(0).ToString

            Dim dsCurrent As DataSet = colDataset(curFileSettings)
            For Each dt As DataTable In dsCurrent.Tables
                Try
                    ' Quotes are doubled for the filter syntax, so a value O'Neil becomes the
                    ' filter key='O''Neil'.
                    Dim rows As DataRow() = dt.Select(firstFieldName & "='" & firstFieldValue.Replace("'", "''") & "'")
                    If rows.Length > 0 Then
                        ' Only the first match is updated, deleted rows are skipped and read-only
                        ' columns keep their values; target column names are looked up in the
                        ' source row, so tables are expected to share a schema.
                        Dim row = rows(0)
                        If row.RowState <> DataRowState.Deleted Then
                            For Each col As DataColumn In dt.Columns
                                If Not col.ReadOnly Then
                                    row(col.ColumnName) = dataRow(col.ColumnName)
                                End If
                            Next
                        End If
                    Else
                        ' A lone row with an empty first field is treated as a placeholder and
                        ' removed before the copy is appended.
                        If dt.Rows.Count = 1 Then
                            If dt.Rows(0)(0).ToString() = "" Then
                                dt.Rows(0).Delete()
                                dt.AcceptChanges()
                            End If
                        End If
                        Dim newRow = dt.NewRow
                        For Each col As DataColumn In dt.Columns
                            If Not col.ReadOnly Then
                                newRow(col.ColumnName) = dataRow(col.ColumnName)
                            End If
                        Next
                        dt.Rows.Add(newRow)
                    End If
                Catch ex As Exception
                    ' An error stops the loop before the file is written, leaving tables already
                    ' processed changed only in memory.
                    MsgBox(ex.Message)
                    Return
                End Try
            Next
            dsCurrent.WriteXml(AppDomain.CurrentDomain.BaseDirectory + curFileSettings + ".xml", XmlWriteMode.WriteSchema)
            MsgBox("Saved successfully To : " & AppDomain.CurrentDomain.BaseDirectory + curFileSettings + ".xml")
        Else
            Return
            ' User chose No. 
        End If
    End Sub

    Private Sub btnReplacApplyAll_Click(sender As Object, e As EventArgs)
        ApplyAll()
    End Sub

    Private Sub btnMainApplyAll_Click(sender As Object, e As EventArgs)
        ApplyAll()
    End Sub

    Private Sub btnSqlParamApplyAll_Click(sender As Object, e As EventArgs)
        ApplyAll()
    End Sub

    Private Sub btnFormatApplyAll_Click(sender As Object, e As EventArgs)
        ApplyAll()
    End Sub

    Private Sub btnSaveParams_Click(sender As Object, e As EventArgs)
        SaveDataSet(dsSqlParams, sXMLSqlParams, True)
    End Sub

    ''' <summary>
    ''' Stores the SQL text in the profile's first row and also writes it to a .sql file named after
    ''' the profile; row 0 is expected to exist, which SaveTempConnection provides.
    ''' </summary>
    Private Sub richTextSQL_Leave(sender As Object, e As EventArgs) Handles richTextSQL.Leave
        Dim dt As DataTable
        If dsSQL.Tables.Count = 1 Then
            dt = dsSQL.Tables(0)
        Else
            dt = dsSQL.Tables(cmboSettings.SelectedItem.ToString)
        End If

        dt.Rows(0)("statement") = richTextSQL.Text
        IO.File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory + cmboSettings.SelectedItem.ToString + ".sql", richTextSQL.Text)
    End Sub

    Private Sub SaveTempConnection()
        Dim dt As DataTable
        If dsSQL.Tables.Count = 1 Then
            dt = dsSQL.Tables(0)
        Else
            dt = dsSQL.Tables(cmboSettings.SelectedItem.ToString)
        End If
        ' The "sql" and "odbc" flags are set as a pair, one "1" and the other empty; with no type
        ' selected the user is sent back to the combo before anything is stored.
        If cmboDbType.SelectedIndex > -1 Then
            If cmboDbType.SelectedIndex = 0 Then
                UpdateMainSettings("sql", "1")
                UpdateMainSettings("odbc", "")
            ElseIf cmboDbType.SelectedIndex = 1 Then
                UpdateMainSettings("sql", "")
                UpdateMainSettings("odbc", "1")
            End If
        Else
            MsgBox("Select Connection Type!")
            cmboDbType.Focus()
            Return
        End If
        ' Creates the single row that holds connection and statement so later code can address row
        ' 0.
        If dt.Rows.Count = 0 Then

            Dim newRow As DataRow
            newRow = dt.NewRow()
            newRow.Item("connection") = ""
            newRow.Item("statement") = ""
            dt.Rows.Add(newRow)
            dsSQL.AcceptChanges()
        End If

        ' A connection string is built from the separate fields only while the box is empty; once
        ' it holds text, later field edits no longer change it.
        If txtConStr.Text.Trim = "" Then
            Dim csb As Data.SqlClient.SqlConnectionStringBuilder = New Data.SqlClient.SqlConnectionStringBuilder

            csb.DataSource = txtServer.Text.Trim
            csb.IntegratedSecurity = chkWin.Checked
            csb.InitialCatalog = txtDB.Text.Trim
            csb.UserID = txtUser.Text.Trim
            csb.Password = txtPass.Text.Trim
            txtConStr.Text = csb.ConnectionString
        End If
        dt.Rows(0)("connection") = txtConStr.Text
    End Sub

    Private Sub txtUser_Leave(sender As Object, e As EventArgs) Handles txtUser.Leave
        SaveTempConnection()
    End Sub

    Private Sub txtPass_Leave(sender As Object, e As EventArgs) Handles txtPass.Leave
        SaveTempConnection()
    End Sub

    Private Sub txtDB_Leave(sender As Object, e As EventArgs) Handles txtDB.Leave
        SaveTempConnection()
    End Sub

    Private Sub txtServer_Leave(sender As Object, e As EventArgs) Handles txtServer.Leave
        SaveTempConnection()
    End Sub

    Private Sub txtConStr_Leave(sender As Object, e As EventArgs) Handles txtConStr.Leave
        SaveTempConnection()
    End Sub

    Private Sub chkWin_Leave(sender As Object, e As EventArgs) Handles chkWin.Leave
        SaveTempConnection()
    End Sub

    ''' <summary>
    ''' GetCommandLineArgs includes the executable path as element 0, so a length of 1 means no
    ''' arguments were passed.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim sCmdArgs() As String = Environment.GetCommandLineArgs()
            If sCmdArgs.Length = 1 And IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory + "ClientIdentitySettings.xml") Then
                btnClients.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnClients_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub btnReorder_Click(sender As Object, e As EventArgs) Handles btnReorder.Click
        Dim frmReorder As New frmReorder
        ' The dialog receives the profile table itself, so on OK the order it leaves there is
        ' saved and the combo is refilled from it.
        frmReorder.ListData = dsFileSettings.Tables(0)
        frmReorder.ShowDialog()
        If frmReorder.DialogResult = Windows.Forms.DialogResult.OK Then
            SaveSettingsFile()
            cmboSettings.Items.Clear()
            For Each row As DataRow In dsFileSettings.Tables(0).Rows
                cmboSettings.Items.Add(row("name"))
            Next
            cmboSettings.SelectedIndex = 0
        End If
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
