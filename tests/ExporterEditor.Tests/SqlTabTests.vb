Imports System.Data.Odbc
Imports ExporterEditor

Public Class SqlTabTests
    <Fact>
    Public Sub OdbcPreviewFillsParametersAndSaveKeepsTheConnection()
        Dim main As frmMain = FirstRun("Odbc1", "Items", "ODBC")
        Dim connection As String = "Driver=SQLite3;Database=" & Dir & "odbc.db"
        File.Delete(Dir & "odbc.db")
        Sqlite(Dir & "odbc.db", "CREATE TABLE items (code TEXT, qty INT)", "INSERT INTO items VALUES ('A', 3), ('B', 7), ('C', 9)")
        Assert.Equal("ODBC Driver", main.cmboDbType.Text)

        ' Typing in a box and leaving it is what stores the connection and the statement.
        main.ActiveControl = main.txtConStr
        main.txtConStr.Text = connection
        main.ActiveControl = main.richTextSQL
        main.richTextSQL.Text = "SELECT code, qty FROM items WHERE qty > $$$min$$$ ORDER BY code"
        main.ActiveControl = main.btnPreviewSql
        main.TabControl1.SelectedTab = main.tabSQLParameters
        main.dgSqlParams.Rows(0).Cells(0).Value = "min"
        main.dgSqlParams.Rows(0).Cells(1).Value = "5"
        main.TabControl1.SelectedTab = main.tabMain
        CType(main.dgMainSettings.DataSource, DataTable).Rows.Add("sqlparams", "1")
        Click(main.btnSaveAllSettings, Sub(f) Answer(f, "OK"))

        main.TabControl1.SelectedTab = main.tabSQL
        Dim preview As frmPreview = Nothing
        Assert.True(Until(AddressOf main.btnPreviewSql.PerformClick, Function() preview IsNot Nothing, Sub(f) preview = TryCast(f, frmPreview)))
        Dim rows = CType(preview.dgPreview.DataSource, DataTable).Rows.Cast(Of DataRow)
        Assert.Equal({"B", "C"}, rows.Select(Function(r) r("code").ToString()))

        Dim messages As New List(Of String)
        Click(main.btnSaveSql, Sub(f)
                                   messages.Add(Message(f))
                                   Answer(f, If(messages.Count = 1, "Yes", "OK"))
                               End Sub)
        Assert.Equal("Do you want to save this also to global settings?", messages(0))
        Dim saved As DataRow = Table("sql", "Odbc1").Rows(0)
        Assert.Equal(connection, saved("connection"))
        Assert.Equal(main.richTextSQL.Text, saved("statement"))
        Dim general = Keys("GeneralSettings", "row")
        Assert.Equal(connection, general("connection"))
        Assert.Equal("1", general("odbc"))
        Assert.Equal("", general("sql"))
        main.Close()
    End Sub

    <Fact>
    Public Sub SqlServerPreviewUsesTheConnectionBuiltFromItsFields()
        Dim main As frmMain = FirstRun("Sql1", "Items", "SQL")
        Dim data As String = Environment.GetEnvironmentVariable("SQLSERVER_DATA")
        Sqlite(Path.Combine(data, "master.db"), "CREATE TABLE IF NOT EXISTS logins(name, password)",
               "INSERT INTO logins SELECT 'editor', 'secret' WHERE NOT EXISTS (SELECT 1 FROM logins WHERE name = 'editor')")
        File.Delete(Path.Combine(data, "EditorPreview.db"))
        Sqlite(Path.Combine(data, "EditorPreview.db"), "CREATE TABLE items (code NVARCHAR(20), qty INT)", "INSERT INTO items VALUES ('A', 3), ('B', 7)")

        main.ActiveControl = main.txtServer
        main.txtServer.Text = "127.0.0.1," & Environment.GetEnvironmentVariable("SQLSERVER_PORT")
        main.txtDB.Text = "EditorPreview"
        main.txtUser.Text = "editor"
        main.txtPass.Text = "secret"
        main.ActiveControl = main.richTextSQL
        main.richTextSQL.Text = "SELECT code, qty FROM items ORDER BY code"
        main.ActiveControl = main.btnPreviewSql
        Dim preview As frmPreview = Nothing
        Dim message As String = Nothing
        Assert.True(Until(AddressOf main.btnPreviewSql.PerformClick, Function() preview IsNot Nothing OrElse message IsNot Nothing,
                          Sub(f)
                              preview = TryCast(f, frmPreview)
                              message = UiDriver.Message(f)
                          End Sub))
        Assert.Null(message)
        Dim rows = CType(preview.dgPreview.DataSource, DataTable).Rows.Cast(Of DataRow)
        Assert.Equal({"A:3", "B:7"}, rows.Select(Function(r) r("code") & ":" & r("qty")))
        Dim built As New SqlClient.SqlConnectionStringBuilder(main.txtConStr.Text)
        Assert.Equal("EditorPreview", built.InitialCatalog)
        Assert.Equal("editor", built.UserID)
        main.Close()
    End Sub

    <Fact>
    Public Sub ExportQuotesFieldsThatHoldTheDelimiterOrAQuote()
        Dim main As frmMain = FirstRun("Odbc1", "Items", "ODBC")
        Dim table As New DataTable()
        table.Columns.Add("code")
        table.Columns.Add("note")
        table.Rows.Add("A", "12"" pipe")
        table.Rows.Add("B", "red, large")
        main.DataTable2CSV_Change(table, Dir & "export.csv")
        Assert.Equal({"code,note", "A,""12"""" pipe""", "B,""red, large"""}, File.ReadAllLines(Dir & "export.csv"))
        main.Close()
    End Sub

    Private Sub Sqlite(ByVal file As String, ParamArray ByVal statements As String())
        Using con As New OdbcConnection("Driver=SQLite3;Database=" & file)
            con.Open()
            For Each statement In statements
                Call New OdbcCommand(statement, con).ExecuteNonQuery()
            Next
        End Using
    End Sub
End Class
