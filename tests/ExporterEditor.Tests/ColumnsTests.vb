Imports ExporterEditor

Public Class ColumnsTests
    <Fact>
    Public Sub DataTypeListsItsApiFieldsInTheBellatroColumn()
        Dim main As frmMain = FirstRun("P1", "Items", "Delimited")
        main.TabControl1.SelectedTab = main.tabChange
        Dim fields = Function() CType(main.DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items.Cast(Of String)()

        main.cmboTypes.SelectedItem = "Accounts"
        Assert.Equal("bellatro", main.DataGridView1.Columns(2).DataPropertyName)
        Assert.Contains("ExternalAccountCode", fields())
        Assert.DoesNotContain("ItemCode", fields())
        main.DataGridView1.Rows(0).Cells(0).Value = "CardCode"
        main.DataGridView1.Rows(0).Cells(2).Value = "ExternalAccountCode"
        main.cmboTypes.SelectedItem = "Items"
        Assert.Contains("ItemCode", fields())
        Assert.DoesNotContain("ExternalAccountCode", fields())
        main.cmboTypes.SelectedItem = "Contacts"
        Assert.Empty(fields())
        Click(main.btnSaveAllSettings, Sub(f) Answer(f, "OK"))

        Assert.Equal("ExternalAccountCode", Table("changer", "P1").Rows(0)("bellatro"))
        Assert.Equal("Contacts", Keys("MainSettings", "P1")("datatype"))
        Assert.Equal("Contacts", Keys("MainSettings", "P1")("mappingtype"))
        main.Close()
    End Sub
End Class
