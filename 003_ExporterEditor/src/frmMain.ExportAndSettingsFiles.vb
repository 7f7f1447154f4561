' Runs the profile's SQL query against SQL Server or an ODBC source, either showing the rows in a
' preview grid or writing them to a delimited text file, and manages the XML settings files that
' define those profiles. GetSettings is the shared lookup every step relies on: it reads the
' selected profile's row from MainSettings.xml and falls back to GeneralSettings.xml. The profile
' list lives in FileSettings.xml and cmboSettings, and most table lookups pick the DataSet table
' named after the selected profile. New profiles come from the frmSource wizard, which fills
' modMain fields that CreateNewSettingfile then copies into each settings DataSet before saving
' them.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub btnPreviewSql_Click(sender As Object, e As EventArgs) Handles btnPreviewSql.Click
        Try
            Dim dt As DataTable
            ' The SQL DataSet holds one table per profile; with only one table it is used whatever
            ' profile is selected. Row 0 keeps the connection string in column 0 and the SQL text
            ' in column 1.
            If dsSQL.Tables.Count = 1 Then dt = dsSQL.Tables(0) Else dt = dsSQL.Tables(cmboSettings.SelectedItem.ToString())
            Dim sSql As String = CType(dt.Rows(0).Item(1), String)

            ' With sqlparams set to 1, each $$$name$$$ token is replaced by that parameter's value
            ' from the profile's table in sqlparams.xml; for example parameter region with value
            ' north turns WHERE r='$$$region$$$' into WHERE r='north'.
            If GetSettings("sqlparams") = "1" Then
                Dim dsParams As New DataSet()
                dsParams.ReadXml(AppDomain.CurrentDomain.BaseDirectory + "sqlparams.xml")
                Dim parameterTable As DataTable = dsParams.Tables(cmboSettings.SelectedItem.ToString())


                For Each paramrow As DataRow In parameterTable.Rows
                    Dim sParam As String = paramrow.Item("parameter").ToString().Trim().Replace(vbNewLine, "")
                    Dim sVal As String = paramrow.Item("value").ToString().Trim().Replace(vbNewLine, "")

                    sSql = sSql.Replace("$$$" + sParam + "$$$", sVal)
                Next
            End If

            Dim sConnection As String
            ' A non-empty connection setting takes precedence over the connection string stored
            ' with the SQL, so the preview can run against a different database than the export
            ' does.
            If GetSettings("connection") = "" Then sConnection = dt.Rows(0).Item(0) Else sConnection = GetSettings("connection")
            If sConnection = "" Or sSql = "" Then
                MsgBox("Fill in SQL statement and connection string!")
                Exit Sub
            End If

            Dim frm As New frmPreview()
            frm.dgPreview.AllowUserToAddRows = False
            frm.dgPreview.AllowUserToDeleteRows = False
            frm.dgPreview.AllowUserToAddRows = False

            ' bind data grid view to data table
            frm.dgPreview.DataSource = GetDataTable(sSql, sConnection)
            frm.Show()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the command through SqlClient when cmboDbType is at index 0 and through ODBC at index
    ''' 1; any other selection only shows a message and returns an empty table. Constraints are
    ''' switched off so DataTable.Load does not reject rows against keys it infers from the reader's
    ''' schema.
    ''' </summary>
    Private Function GetDataTable(ByVal sqlCommand As String, ByVal connectionString As String) As DataTable
        Dim retDataSet As New DataSet
        Dim retDataTable As New DataTable()
        retDataSet.Tables.Add(retDataTable)
        retDataSet.EnforceConstraints = False
        Dim connection As IDbConnection = Nothing
        Try
            If cmboDbType.SelectedIndex = 0 Then
                Dim sqlCmd As New SqlCommand(sqlCommand, New SqlConnection(connectionString))
                connection = sqlCmd.Connection
                ' The commandtimeout setting is in seconds and defaults to 300 when blank; IIf
                ' evaluates both branches and the string is converted to Integer implicitly, so a
                ' non-numeric value raises an exception here.
                sqlCmd.CommandTimeout = IIf(GetSettings("commandtimeout") = "", 300, GetSettings("commandtimeout"))
                sqlCmd.Connection.Open()
                retDataTable.Load(sqlCmd.ExecuteReader())
                sqlCmd.Connection.Close()
            ElseIf cmboDbType.SelectedIndex = 1 Then
                Dim odbcCmd As New OdbcCommand(sqlCommand, New OdbcConnection(connectionString))
                connection = odbcCmd.Connection
                odbcCmd.CommandTimeout = IIf(GetSettings("commandtimeout") = "", 300, GetSettings("commandtimeout"))
                odbcCmd.Connection.Open()
                retDataTable.Load(odbcCmd.ExecuteReader(), LoadOption.OverwriteChanges)
                odbcCmd.Connection.Close()
            Else
                MsgBox("You need to add AND SAVE sql=1 or odbc=1 to the Main Settings.")
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block closes the connection even when Open or ExecuteReader throws;
            ' closing an already closed ADO.NET connection does nothing.
            If connection IsNot Nothing Then connection.Close()
        End Try
        Return retDataTable
    End Function

    ''' <summary>
    ''' Writes a header line of column names and then one line per row, joined by the character
    ''' whose code is in the delim setting, so 9 gives a tab and 44 gives a comma. The file is
    ''' overwritten, never appended to, and the filename passed in is returned unchanged.
    ''' </summary>
    Function DataTable2CSV_Change(ByVal table As DataTable, ByVal filename As String) As String
        Dim delimCode As String = IIf(GetSettings("delim") = "", "9", GetSettings("delim"))

        Dim writer As StreamWriter

        ' With no encoding-out setting the file uses Encoding.Default; otherwise the name is
        ' passed to Encoding.GetEncoding, which throws for an unknown encoding name.
        If GetSettings("encoding-out") = "" Then
            writer = New StreamWriter(filename, False, System.Text.Encoding.Default)
        Else
            writer = New StreamWriter(filename, False, System.Text.Encoding.GetEncoding(GetSettings("encoding-out")))
        End If


        Dim sep As String = ""
        Dim builder As New System.Text.StringBuilder()

        For Each col As DataColumn In table.Columns

            builder.Append(sep).Append(col.ColumnName)
            sep = Chr(CInt(delimCode))
        Next
        writer.WriteLine(builder.ToString())
        ' output Rows
        For Each row As DataRow In table.Rows
            Try
                sep = ""
                builder = New System.Text.StringBuilder()

                For Each col As DataColumn In table.Columns
                    Dim sToFill As String = ""
                    ' DBNull fields become empty strings, and other values go through VB's String
                    ' conversion, so numbers and dates take the current culture's format.
                    If Not IsDBNull(row.Item(col.ColumnName)) Then sToFill = CType(row.Item(col.ColumnName), String) Else sToFill = ""


                    ' Line breaks are removed from values rather than quoted, so every record
                    ' stays on exactly one line; CRLF pairs go first, then any lone LF or CR.
                    If sToFill.IndexOf(Environment.NewLine) > -1 Then sToFill = sToFill.Replace(Environment.NewLine, "")


                    If sToFill.IndexOf(ControlChars.Lf) > -1 Or sToFill.IndexOf(ControlChars.Cr) > -1 Then sToFill = sToFill.Replace(vbLf, "").Replace(vbCr, "")


                    ' A field containing the delimiter or a double quote is wrapped in double
                    ' quotes, with its own quotes doubled. The jump skips the quote check so the
                    ' field is not wrapped twice.
                    If sToFill.IndexOf(Chr(CInt(delimCode))) > -1 Then sToFill = """" + sToFill.Replace("""", """""") + """" : GoTo NextCol
                    ' For example, with delimiter 44 the value a,"b" is written as "a,""b""", and
                    ' say "hi" becomes "say ""hi""" even though it holds no comma.
                    If sToFill.IndexOf(Chr(34)) > -1 Then sToFill = """" + sToFill.Replace("""", """""") + """"

NextCol:

                    builder.Append(sep).Append(sToFill)
                    sep = Chr(CInt(delimCode))
                Next
                writer.WriteLine(builder.ToString())

            Catch ex As Exception
                ' When a row fails, its values are joined into the exception message to identify
                ' it, and the writer is closed so the partly written file is released.
                Dim sTmp As String
                For Each xItem As Object In row.ItemArray
                    sTmp = sTmp & vbCrLf & xItem.ToString()
                Next
                writer.Close()
                Throw New Exception("exception while writing row" + vbCrLf + sTmp)
            End Try
        Next

        If Not writer Is Nothing Then writer.Close()

        Return filename
    End Function


    ''' <summary>
    ''' Returns the trimmed value for sKey with line breaks removed, or "" when the key is missing,
    ''' its value is null, or MainSettings.xml does not exist. A blank or missing value in
    ''' MainSettings.xml is looked up again in GeneralSettings.xml, and any failure is rethrown as a
    ''' single generic configuration error.
    ''' </summary>
    Public Function GetSettings(ByVal sKey As String) As String

        Dim sRootPath As String = AppDomain.CurrentDomain.BaseDirectory
        Dim sRetValue As String = ""

        Try
            If IO.File.Exists(sRootPath + "\MainSettings.xml") Then
                ' MainSettings.xml is read and its view built only on the first call; later calls
                ' reuse dvSettings, so the profile selected at that first call decides which table
                ' is searched until dsSettings is cleared.
                If dsSettings Is Nothing Then
                    dsSettings = New DataSet
                    dsSettings.ReadXml(sRootPath + "\MainSettings.xml")

                    If dsSettings.Tables.Count = 1 Then dtSettings = dsSettings.Tables(0) Else dtSettings = dsSettings.Tables(cmboSettings.SelectedItem.ToString())
                    ' The DataView is sorted on key so that Find can look up a key directly,
                    ' returning the row index or -1.
                    dvSettings = New DataView(dtSettings, "", "key", DataViewRowState.CurrentRows)
                    Dim iFind As Integer = dvSettings.Find(sKey)
                    If iFind > -1 Then
                        If Not IsDBNull(dvSettings.Item(iFind)("value")) Then sRetValue = dvSettings.Item(iFind)("value").Replace(vbNewLine, "").Trim() Else sRetValue = ""

                    End If

                Else
                    Dim iFind As Integer = dvSettings.Find(sKey)
                    If iFind > -1 Then
                        If Not IsDBNull(dvSettings.Item(iFind)("value")) Then sRetValue = dvSettings.Item(iFind)("value").Replace(vbNewLine, "").Trim() Else sRetValue = ""
                    End If
                End If


                ' GeneralSettings.xml is reread on every call that finds no profile value, and
                ' only its first table is searched.
                If sRetValue = "" And IO.File.Exists(sRootPath + "\GeneralSettings.xml") Then
                    dsSettingsGeneral = New DataSet
                    dsSettingsGeneral.ReadXml(sRootPath + "\GeneralSettings.xml")
                    dtGeneral = dsSettingsGeneral.Tables(0)
                    dvGeneral = New DataView(dtGeneral, "", "key", DataViewRowState.CurrentRows)
                    Dim iFind As Integer = dvGeneral.Find(sKey)
                    If iFind > -1 Then sRetValue = CType(dvGeneral.Item(iFind)("value").Replace(vbNewLine, "").Trim(), String)
                End If

            End If
        Catch ex As Exception
            Throw New Exception("MISSING CONFIG OR MAINSETTINGS FILE OR IS DEFECTED!!")
        End Try

        Return sRetValue
    End Function

    ''' <summary>
    ''' Searches the in-memory dsMainSettings instead of the file, so it sees edits that have not
    ''' been saved yet; the table is chosen by the selected profile just as in GetSettings.
    ''' </summary>
    Public Function GetUnSavedMainSettings(ByVal sKey As String) As String
        Dim dt As DataTable
        If dsMainSettings.Tables.Count = 1 Then dt = dsMainSettings.Tables(0) Else dt = dsMainSettings.Tables(cmboSettings.SelectedItem.ToString())

        Dim sRetValue As String = ""

        Dim dvSettings As New DataView(dt, "", "key", DataViewRowState.CurrentRows)
        Dim iFind As Integer = dvSettings.Find(sKey)
        If iFind > -1 Then
            If Not IsDBNull(dvSettings.Item(iFind)("value")) Then sRetValue = dvSettings.Item(iFind)("value").Replace(vbNewLine, "").Trim() Else sRetValue = ""
        End If
        Return sRetValue
    End Function
    ''' <summary>
    ''' Unlike the preview, the export uses the connection string stored with the SQL and does not
    ''' substitute sqlparams tokens.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try


            Dim dt As DataTable
            If dsSQL.Tables.Count = 1 Then dt = dsSQL.Tables(0) Else dt = dsSQL.Tables(cmboSettings.SelectedItem.ToString())

            Dim sSql As String = CType(dt.Rows(0).Item(1), String)
            Dim sConnection As String = CType(dt.Rows(0).Item(0), String)

            ' The name is prefix, then the current time in sortable format with T changed to _ and
            ' the colons removed, giving yyyy-MM-dd_HHmmss, then _ and the filename setting; it
            ' has no directory, so the file is written to the current working directory.
            Dim sFilename As String = GetSettings("prefix") & DateTime.Now.ToString("s").Replace("T", "_").Replace(":", "") & "_" & GetSettings("filename")

            DataTable2CSV_Change(GetDataTable(sSql, sConnection), sFilename)


            ' The finished file is opened with whichever application the shell associates with its
            ' extension.
            Diagnostics.Process.Start(sFilename)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnSaveUnion_Click(sender As Object, e As EventArgs) Handles btnSaveUnion.Click
        SaveDataSet(dsUnion, sXMLUnion)
    End Sub

    ''' <summary>
    ''' On first run, without FileSettings.xml, the wizard is shown again and again until it creates
    ''' a profile; answering Yes to the exit prompt ends the whole application. Otherwise the saved
    ''' profile names fill cmboSettings, and each tab is loaded for the first profile.
    ''' </summary>
    Public Sub LoadFilesAndDataSets()

        If Not File.Exists(AppDomain.CurrentDomain.BaseDirectory & "FileSettings.xml") Then
            While Not modMain.isCreateNewSettings
                CreateNewSettingfile(True)
                If Not modMain.isCreateNewSettings Then
                    If MsgBox("Do you want to exit?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then End
                End If
            End While
            ' cmboDbType's index 0 is SQL Server and index 1 is ODBC.
            Select Case modMain.srcType
                Case modMain.SourceType.SQL
                    cmboDbType.SelectedIndex = 0
                Case modMain.SourceType.ODBC
                    cmboDbType.SelectedIndex = 1

            End Select


        Else
            dsFileSettings = New DataSet()
            dsFileSettings.ReadXml(AppDomain.CurrentDomain.BaseDirectory + "FileSettings.xml")

            cmboSettings.Items.Clear()
            For Each dr As DataRow In dsFileSettings.Tables(0).Rows

                cmboSettings.Items.Add(dr.Item("name"))


            Next


            ' Selecting index 0 raises SelectedIndexChanged, which loads the current tab, before
            ' the loop below loads every tab; it fails if FileSettings.xml contains no profiles.
            cmboSettings.SelectedIndex = 0

            For Each mainTabPage As TabPage In TabControl1.TabPages

                HandleSelectedTab(mainTabPage.Name)
            Next
        End If


        LoadGeneralFile()
    End Sub


    Private Sub btnAddSettings_Click(sender As Object, e As EventArgs) Handles btnAddSettings.Click
        CreateNewSettingfile(False)

    End Sub

    ''' <summary>
    ''' Resets the shared wizard fields, shows frmSource modally and reads back what it stored in
    ''' modMain. With newFile set, the profile list starts as a new DataSet; otherwise the name is
    ''' added to the existing one. Cancelling the wizard or leaving the name blank changes nothing.
    ''' </summary>
    Private Sub CreateNewSettingfile(ByVal newFile As Boolean)
        modMain.strSettingID = ""
        modMain.isCreateNewSettings = False
        frmSource.ShowDialog()

        If modMain.isCreateNewSettings Then
            modMain.strSettingID = modMain.strSettingID.Replace(vbLf, "").Replace(vbCr, "").Trim()
            If modMain.strSettingID = "" Then modMain.isCreateNewSettings = False : Exit Sub
            If modMain.strSettingID <> "" Then
                If newFile Then
                    ' The DataSet and table names files and file, with a single name column, make
                    ' up the FileSettings.xml layout that LoadFilesAndDataSets reads back.
                    dsFileSettings = New DataSet("files")
                    dsFileSettings.Tables.Add("file")
                    dsFileSettings.Tables(0).Columns.Add("name")
                End If

                cmboSettings.Items.Add(modMain.strSettingID)


                Dim dr As DataRow = dsFileSettings.Tables(0).Rows.Add()
                dr.Item("name") = modMain.strSettingID
                SaveSettingsFile()
                If newFile Then cmboSettings.SelectedIndex = 0

            End If

            ' Every tab is loaded here before colDataset is used, so the loops below go through
            ' the DataSets the tabs have just registered.
            For Each mainTabPage As TabPage In TabControl1.TabPages
                HandleSelectedTab(mainTabPage.Name)
            Next

            If newFile Then
                ' For a first profile, each DataSet's only table is renamed after the profile and
                ' saved without a prompt; a failure on any one DataSet is ignored so the rest are
                ' still saved.
                For Each s As String In colDataset.Keys
                    Try
                        Dim tempds As DataSet = colDataset.Item(s)
                        tempds.Tables(0).TableName = cmboSettings.SelectedItem.ToString()
                        SaveDataSet(tempds, s, False)
                    Catch ce As Exception

                    End Try
                Next

            Else
                For Each s As String In colDataset.Keys
                    AddNewTableToDs(colDataset.Item(s), modMain.strSettingID, s)
                Next

                cmboSettings.SelectedIndex = cmboSettings.FindStringExact(modMain.strSettingID)

            End If
            ' The type box is set only now that the new profile is selected, since its change
            ' handler writes the type into the selected profile's main settings.
            Try
                ' FindStringExact returns -1 when no entry matches, which clears the selection.
                ' Any exception here is ignored so the wizard still goes on.
                cmboTypes.SelectedIndex = cmboTypes.FindStringExact(modMain.strObjectType)
            Catch ex As Exception

            End Try


            ' Which keys are written depends on the source type the wizard returned; text sources
            ' store file, delimiter, qualifier and header details, while database sources only
            ' flag sql or odbc and switch to the SQL tab.
            Select Case modMain.srcType
                Case SourceType.TXT_DELIM
                    UpdateMainSettings("source", modMain.strSource, True)
                    UpdateMainSettings("datatype", modMain.strObjectType, True)
                    UpdateMainSettings("delim", modMain.strDelimIn, True)
                    UpdateMainSettings("text_qualifier_in", modMain.strQualifierIn, True)
                    UpdateMainSettings("headers", modMain.strHasHeader, True)
                    UpdateMainSettings("sql", "", True)
                    UpdateMainSettings("odbc", "", True)
                Case SourceType.TXT_FIXED
                    UpdateMainSettings("source", modMain.strSource, True)
                    UpdateMainSettings("datatype", modMain.strObjectType, True)
                    UpdateMainSettings("text_qualifier_in", modMain.strQualifierIn, True)
                    UpdateMainSettings("headers", modMain.strHasHeader, True)
                    UpdateMainSettings("fixed_cols", modMain.strFixedWidth, True)
                    UpdateMainSettings("sql", "", True)
                    UpdateMainSettings("odbc", "", True)
                Case SourceType.SQL
                    UpdateMainSettings("sql", "1", True)
                    UpdateMainSettings("odbc", "", True)
                    GetSettings("odbc")
                    TabControl1.SelectedTab = tabSQL


                Case SourceType.ODBC
                    UpdateMainSettings("sql", "", True)
                    UpdateMainSettings("odbc", "1", True)
                    TabControl1.SelectedTab = tabSQL


                Case SourceType.EXCEL
                    UpdateMainSettings("source", modMain.strSource, True)
                    UpdateMainSettings("datatype", modMain.strObjectType, True)

            End Select


        End If
    End Sub
    ''' <summary>
    ''' Adds to tempds an empty table for the new profile with the same columns as its first table,
    ''' then accepts and saves it without a prompt. MainSettings receives the full key list and
    ''' every other DataSet one blank row. If the profile already has a table, the add is skipped
    ''' but the file is still rewritten.
    ''' </summary>
    Private Sub AddNewTableToDs(ByVal tempds As DataSet, ByVal profileName As String, ByVal filename As String)
        ' Copy and then Clear keeps the schema but removes the copied rows.
        Dim newT As DataTable = tempds.Tables(0).Copy
        newT.Clear()
        newT.TableName = profileName
        If tempds.DataSetName = "MainSettings" Then
            AddMainSettingsKeys(newT, tempds.Tables(0))
        Else
            newT.Rows.Add()
        End If

        For Each dr As DataRow In newT.Rows

            For Each dc As DataColumn In dr.Table.Columns
                ' Null fields, including main settings keys not found in the source table, are
                ' stored as empty strings.
                If IsDBNull(dr.Item(dc.ColumnName)) Then dr.Item(dc.ColumnName) = ""
            Next
        Next

        Try
            tempds.Tables.Add(newT)
        Catch ex As DuplicateNameException

        End Try

        tempds.AcceptChanges()
        SaveDataSet(tempds, filename, False)

    End Sub

    ''' <summary>
    ''' Keys given sourceTbl copy their value from the first profile's table; all other keys receive
    ''' the defaults from AddMainTblKey.
    ''' </summary>
    Private Sub AddMainSettingsKeys(ByVal mainTbl As DataTable, ByVal sourceTbl As DataTable)
        AddMainTblKey(mainTbl, "change")
        AddMainTblKey(mainTbl, "remove")
        AddMainTblKey(mainTbl, "join")
        AddMainTblKey(mainTbl, "pivot")
        AddMainTblKey(mainTbl, "exp")
        AddMainTblKey(mainTbl, "format")
        AddMainTblKey(mainTbl, "delim", sourceTbl)
        AddMainTblKey(mainTbl, "newdelim", sourceTbl)
        AddMainTblKey(mainTbl, "headers", sourceTbl)
        AddMainTblKey(mainTbl, "filter")
        AddMainTblKey(mainTbl, "encoding-in", sourceTbl)
        AddMainTblKey(mainTbl, "encoding-out", sourceTbl)
        AddMainTblKey(mainTbl, "text_qualifier_in", sourceTbl)
        AddMainTblKey(mainTbl, "text_qualifier_out", sourceTbl)
        AddMainTblKey(mainTbl, "case-sensitive")
        AddMainTblKey(mainTbl, "skipstart")
        AddMainTblKey(mainTbl, "skipend")
        AddMainTblKey(mainTbl, "source")
        AddMainTblKey(mainTbl, "prefix")
        AddMainTblKey(mainTbl, "replace")
        AddMainTblKey(mainTbl, "expfirst")
        AddMainTblKey(mainTbl, "rowbulks")
        AddMainTblKey(mainTbl, "orderby")
        AddMainTblKey(mainTbl, "removecols")
        AddMainTblKey(mainTbl, "TextQualifier", sourceTbl)
        AddMainTblKey(mainTbl, "RemoveChar")
        AddMainTblKey(mainTbl, "reversecols")
        AddMainTblKey(mainTbl, "reversecolseng")
        AddMainTblKey(mainTbl, "reversecolsheb")
        AddMainTblKey(mainTbl, "auto")
        AddMainTblKey(mainTbl, "staticfile")
        AddMainTblKey(mainTbl, "union")
        AddMainTblKey(mainTbl, "sql", sourceTbl)
        AddMainTblKey(mainTbl, "odbc", sourceTbl)
        AddMainTblKey(mainTbl, "datatype")
        AddMainTblKey(mainTbl, "mappingtype")
        AddMainTblKey(mainTbl, "remap")
        AddMainTblKey(mainTbl, "continueonerror")
        AddMainTblKey(mainTbl, "cols_to_rows")
        AddMainTblKey(mainTbl, "remove_duplicates")
        AddMainTblKey(mainTbl, "autonum_groupby")
        AddMainTblKey(mainTbl, "auto_prefix")

        AddMainTblKey(mainTbl, "pivot_text")
        AddMainTblKey(mainTbl, "run_exe_path")

    End Sub
    ''' <summary>
    ''' Appends one key row. With a source table, the value is copied when the key exists there and
    ''' otherwise left null; without one, staticfile defaults to the table name plus .csv, delim and
    ''' newdelim to 44, headers to 1, and anything else to "".
    ''' </summary>
    Private Sub AddMainTblKey(ByVal mainTbl As DataTable, ByVal keyName As String, Optional ByVal sourceTbl As DataTable = Nothing)
        Dim dr As DataRow = mainTbl.Rows.Add()
        dr.Item("key") = keyName
        If Not sourceTbl Is Nothing Then
            Dim dvSettings As New DataView(sourceTbl, "", "key", DataViewRowState.CurrentRows)
            Dim iFind As Integer = dvSettings.Find(keyName)
            If iFind > -1 Then dr.Item("value") = dvSettings.Item(iFind)("value")


        Else
            If dr.Item("key") = "staticfile" Then
                dr.Item("value") = mainTbl.TableName() + ".csv"
            ElseIf dr.Item("key") = "delim" Then
                dr.Item("value") = "44"
            ElseIf dr.Item("key") = "newdelim" Then
                dr.Item("value") = "44"
            ElseIf dr.Item("key") = "headers" Then
                dr.Item("value") = "1"
            Else
                dr.Item("value") = ""
            End If

        End If
        ' Accepting after each add leaves the rows Unchanged, so later edits can be told apart
        ' from the defaults.
        mainTbl.AcceptChanges()
    End Sub
    Private Sub AddGeneralKeys(ByVal mainTbl As DataTable, ByVal keyName As String, Optional ByVal sValue As String = "")
        Dim dr As DataRow = mainTbl.Rows.Add()
        dr.Item("key") = keyName
        dr.Item("value") = sValue
        mainTbl.AcceptChanges()
    End Sub


    ''' <summary>
    ''' InputBox returns "" on Cancel, so a cancelled or blank entry adds nothing and "" is returned
    ''' to the caller.
    ''' </summary>
    Private Function SelectFileName()
        Dim sName As String
        sName = InputBox("Please type in file settings name", "Settings name")
        sName = sName.Replace(vbLf, "").Replace(vbCr, "").Trim()
        If sName <> "" Then


            cmboSettings.Items.Add(sName)


            Dim dr As DataRow = dsFileSettings.Tables(0).Rows.Add()
            dr.Item("name") = sName
            SaveSettingsFile()
        End If
        Return sName
    End Function


    Private Sub SaveSettingsFile()

        dsFileSettings.AcceptChanges()
        ' The schema is written with the data so table and column names survive the reload in
        ' LoadFilesAndDataSets.
        dsFileSettings.WriteXml(AppDomain.CurrentDomain.BaseDirectory + "FileSettings.xml", XmlWriteMode.WriteSchema)

    End Sub

    Private Sub cmboSettings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboSettings.SelectedIndexChanged

        ' Changing the profile reloads only the tab that is currently shown. Mono, unlike .NET, also
        ' raises this with no selection when Rename or Delete removes the selected profile.
        If cmboSettings.SelectedIndex = -1 Then Return
        HandleSelectedTab(TabControl1.SelectedTab.Name)
    End Sub

    ''' <summary>
    ''' Writes ds with its schema to filename.xml in the application folder, optionally confirming
    ''' with a message box.
    ''' </summary>
    Private Sub SaveDataSet(ByVal ds As DataSet, ByVal filename As String, Optional isPromptSuccess As Boolean = True)

        For Each dt As DataTable In ds.Tables
            For Each dr As DataRow In dt.Rows
                ' Fields of deleted rows cannot be read, so those rows are skipped; every other
                ' null becomes "" so it is written as an empty element and not left out of the
                ' XML.
                If dr.RowState = DataRowState.Deleted Then Continue For
                For Each dc As DataColumn In dt.Columns
                    If IsDBNull(dr.Item(dc.ColumnName)) Then dr.Item(dc.ColumnName) = ""
                Next

            Next

        Next
        ds.WriteXml(AppDomain.CurrentDomain.BaseDirectory + filename + ".xml", XmlWriteMode.WriteSchema)
        If isPromptSuccess Then MsgBox("Saved successfully To : " + AppDomain.CurrentDomain.BaseDirectory + "\" + filename + ".xml")
    End Sub
End Class
