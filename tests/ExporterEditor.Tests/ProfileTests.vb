Imports ExporterEditor

Public Class ProfileTests
    Private ReadOnly dataFiles As String() = {"changer", "join", "pivot", "exp", "expfirst", "replace", "MainSettings", "format", "sql", "union", "split", "sqlparams"}

    <Fact>
    Public Sub FirstRunSqlProfileKeepsObjectTypeAndConnectionType()
        Dim main As frmMain = FirstRun("Sql1", "Accounts", "SQL")
        Dim values = Keys("MainSettings", "Sql1")
        Assert.Equal("1", values("sql"))
        Assert.Equal("", values("odbc"))
        Assert.Equal("Accounts", values("datatype"))
        Assert.Equal("SQL Server", main.cmboDbType.Text)
        Assert.Same(main.tabSQL, main.TabControl1.SelectedTab)
        main.Close()
    End Sub

    <Fact>
    Public Sub AddProfileOfEachFileSourceType()
        Dim main As frmMain = FirstRun("P1", "Items", "Delimited")
        Click(main.btnAddSettings, Wizard("Fixed1", "Items", "Fixed"))
        Click(main.btnAddSettings, Wizard("Excel1", "Accounts", "Excel", enter:=True))
        Click(main.btnAddSettings, Wizard("Gone", "Items", "Fixed", cancel:=True))

        Assert.Equal({"P1", "Fixed1", "Excel1"}, main.cmboSettings.Items.Cast(Of String)())
        Assert.Equal("Excel1", main.cmboSettings.Text)
        Dim names = Table("FileSettings", "file").Rows.Cast(Of DataRow).Select(Function(r) r("name").ToString())
        Assert.Equal({"P1", "Fixed1", "Excel1"}, names)
        For Each name As String In dataFiles
            Dim ds As New DataSet()
            ds.ReadXml(Dir & name & ".xml")
            Assert.Equal({"P1", "Fixed1", "Excel1"}, ds.Tables.Cast(Of DataTable).Select(Function(t) t.TableName))
        Next
        Dim fixedKeys = Keys("MainSettings", "Fixed1")
        Assert.Equal("Fixed1.txt", fixedKeys("source"))
        Assert.Equal("8,12", fixedKeys("fixed_cols"))
        Assert.Equal("1", fixedKeys("headers"))
        Assert.Equal("Items", fixedKeys("datatype"))
        Dim excelKeys = Keys("MainSettings", "Excel1")
        Assert.Equal("Excel1.txt", excelKeys("source"))
        Assert.Equal("Accounts", excelKeys("datatype"))
        Assert.Equal("", excelKeys("sql") & excelKeys("odbc"))
        main.Close()
    End Sub

    <Fact>
    Public Sub RenameDeleteAndReorderProfiles()
        Dim main As frmMain = FirstRun("P1", "Items", "Delimited")
        Click(main.btnAddSettings, Wizard("P2", "Items", "Excel"))
        Click(main.btnAddSettings, Wizard("P3", "Items", "Excel"))
        Dim messages As New List(Of String)
        Dim reply As String = "Yes"
        Dim dialogs As Action(Of Form) = Sub(f)
                                             If Message(f) IsNot Nothing Then messages.Add(Message(f))
                                             If f.Text = "Settings name" Then Answer(f, "OK", "Renamed") Else Answer(f, If(Message(f).StartsWith("Cannot"), "OK", reply))
                                         End Sub

        main.cmboSettings.SelectedItem = "P1"
        Click(main.btnChangeName, dialogs)
        Assert.Equal({"P2", "P3", "Renamed"}, main.cmboSettings.Items.Cast(Of String)())
        Assert.Equal({"P2", "P3", "Renamed"}, Table("FileSettings", "file").Rows.Cast(Of DataRow).Select(Function(r) r("name").ToString()))
        Assert.Equal("P1.txt", Keys("MainSettings", "Renamed")("source"))
        Assert.Null(Table("changer", "P1"))

        reply = "No"
        Click(main.btnDeleteSettings, dialogs)
        Assert.Equal(3, main.cmboSettings.Items.Count)
        reply = "Yes"
        Click(main.btnDeleteSettings, dialogs)
        Assert.Equal({"P2", "P3"}, main.cmboSettings.Items.Cast(Of String)())
        Assert.Equal({"P2", "P3"}, Table("FileSettings", "file").Rows.Cast(Of DataRow).Select(Function(r) r("name").ToString()))
        Assert.Null(Table("MainSettings", "Renamed"))

        Click(main.btnReorder, Sub(f)
                                   Dim reorder = CType(f, frmReorder)
                                   ' What a drag of the last name onto the first does.
                                   Dim last = reorder.ListBox1.Items(1)
                                   reorder.ListBox1.Items.Remove(last)
                                   reorder.ListBox1.Items.Insert(0, last)
                                   reorder.OK_Button.PerformClick()
                               End Sub)
        Assert.Equal({"P3", "P2"}, main.cmboSettings.Items.Cast(Of String)())
        Assert.Equal({"P3", "P2"}, Table("FileSettings", "file").Rows.Cast(Of DataRow).Select(Function(r) r("name").ToString()))

        Click(main.btnDeleteSettings, dialogs)
        Click(main.btnDeleteSettings, dialogs)
        Assert.Equal({"P2"}, main.cmboSettings.Items.Cast(Of String)())
        Assert.StartsWith("Cannot delete this settings.", messages.Last())
        main.Close()
    End Sub
End Class
