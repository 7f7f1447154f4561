Imports ExporterEditor

Public Class TabsTests
    <Fact>
    Public Sub EachTabEditsTheSelectedProfilesTableAndSaveWritesThemAll()
        Dim main As frmMain = FirstRun("P1", "Items", "Delimited")
        Click(main.btnAddSettings, Wizard("P2", "Items", "Excel"))
        Dim edited As New Dictionary(Of String, DataTable)
        Dim values As New Dictionary(Of String, Object)
        For Each tab As TabPage In main.TabControl1.TabPages
            main.TabControl1.SelectedTab = tab
            For Each grid In tab.Controls.OfType(Of DataGridView)().Where(Function(g) g.Visible)
                ' The value goes in the table's last column; on the Columns tab that is bellatro, a
                ' list of the data type's API fields.
                Dim table As DataTable = CType(grid.DataSource, DataTable)
                Dim column As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = table.Columns(table.Columns.Count - 1).ColumnName)
                Dim cell As DataGridViewCell = grid.Rows(0).Cells(column.Index)
                values(tab.Text) = If(TypeOf cell Is DataGridViewComboBoxCell, CType(cell, DataGridViewComboBoxCell).Items(1), "v-" & tab.Text)
                cell.Value = values(tab.Text)
                edited(tab.Text) = table
            Next
        Next
        Dim message As String = Nothing
        Click(main.btnSaveAllSettings, Sub(f)
                                           message = UiDriver.Message(f)
                                           Answer(f, "OK")
                                       End Sub)

        Assert.Equal("Saved All Settings Successfully!", message)
        Assert.Equal(11, edited.Count)
        For Each entry In edited
            Dim file As String = entry.Value.DataSet.DataSetName
            Dim ds As New DataSet()
            ds.ReadXml(Dir & file & ".xml")
            Assert.Equal(file, ds.DataSetName)
            Dim saved As DataRow = ds.Tables("P2").Rows(0)
            Assert.Equal(values(entry.Key), saved(saved.Table.Columns.Count - 1))
            Assert.DoesNotContain(values(entry.Key), ds.Tables("P1").Rows(0).ItemArray)
        Next
        main.Close()
    End Sub
End Class
