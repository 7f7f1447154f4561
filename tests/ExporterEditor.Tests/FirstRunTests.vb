Imports ExporterEditor

Public Class FirstRunTests
    <Fact>
    Public Sub FirstRunWizardCreatesDelimitedProfile()
        ClearBaseDirectory()
        Dim main As frmMain = Global.ExporterEditor.My.MyProject.Forms.frmMain
        Dim finished As Boolean = False
        Until(AddressOf main.Show, Function() finished, Sub(f)
                                       If TypeOf f Is frmSource Then
                                           Dim src = CType(f, frmSource)
                                           src.txtSettingsID.Text = "Prof1"
                                           src.cmbObject.SelectedItem = "Items"
                                           src.RadioDelimited.Checked = True
                                           src.txtSourceFile.Text = "in.csv"
                                           src.btnNext.PerformClick()
                                       ElseIf TypeOf f Is frmSourceText Then
                                           CType(f, frmSourceText).RadioSemiColon.Checked = True
                                           CType(f, frmSourceText).btnNext.PerformClick()
                                       ElseIf TypeOf f Is frmSourceFinish Then
                                           CType(f, frmSourceFinish).btnDone.PerformClick()
                                       ElseIf f Is main Then
                                           finished = True
                                       End If
                                   End Sub)
        Assert.True(finished)
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim files As New DataSet()
        files.ReadXml(dir & "FileSettings.xml")
        Assert.Equal("Prof1", files.Tables(0).Rows(0)("name"))
        For Each name As String In {"changer", "join", "pivot", "exp", "expfirst", "replace", "MainSettings", "format", "sql", "union", "split", "sqlparams"}
            Dim ds As New DataSet()
            ds.ReadXml(dir & name & ".xml")
            Assert.True(ds.Tables.Contains("Prof1"), name)
        Next
        Dim settings As New DataSet()
        settings.ReadXml(dir & "MainSettings.xml")
        Dim values As New Dictionary(Of String, String)
        For Each row As DataRow In settings.Tables("Prof1").Rows
            values(row("key").ToString()) = row("value").ToString()
        Next
        Assert.Equal("in.csv", values("source"))
        Assert.Equal("Items", values("datatype"))
        Assert.Equal("59", values("delim"))
        Assert.True(File.Exists(dir & "GeneralSettings.xml"))
        main.Close()
    End Sub
End Class
