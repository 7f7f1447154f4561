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

    <Fact>
    Public Sub DataTypeIsStoredInASingleMainSettingsTableOfAnotherName()
        FirstRun("P1", "Items", "Delimited").Close()
        ' One table serves every profile, whatever its name.
        Dim ds As New DataSet()
        ds.ReadXml(Dir & "MainSettings.xml")
        ds.Tables(0).TableName = "Shared"
        ds.WriteXml(Dir & "MainSettings.xml", XmlWriteMode.WriteSchema)
        Dim main As frmMain = Global.ExporterEditor.My.MyProject.Forms.frmMain
        Assert.True(Until(AddressOf main.Show, Function() main.Visible, Sub(f)
                                                                          End Sub))

        main.TabControl1.SelectedTab = main.tabChange
        main.cmboTypes.SelectedItem = "Accounts"
        Click(main.btnSaveAllSettings, Sub(f) Answer(f, "OK"))

        Assert.Equal("Accounts", Keys("MainSettings", "Shared")("datatype"))
        main.Close()
    End Sub
End Class
