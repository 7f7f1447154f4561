Imports ExporterEditor

Public Class RunTests
    <Fact>
    Public Sub RunSavesAllAndStartsExporterWithTheProfile()
        Dim main As frmMain = FirstRun("P1", "Items", "Delimited")
        Click(main.btnAddSettings, Wizard("P2", "Accounts", "Excel"))
        File.Delete(Dir & "Exporter.log")
        main.dgMainSettings.Rows(0).Cells(1).Value = "1"
        Click(main.btnRun, Sub(f) Answer(f, "No"))
        Assert.Equal("", Keys("MainSettings", "P2")("change"))

        Dim messages As New List(Of String)
        Click(main.btnRun, Sub(f)
                               messages.Add(Message(f))
                               Answer(f, If(messages.Count = 1, "Yes", "OK"))
                           End Sub)
        Assert.Equal({"Save all changes and Run Exporter?", "Saved All Settings Successfully!"}, messages)
        Assert.Equal("1", Keys("MainSettings", "P2")("change"))
        Assert.True(Until(Sub()
                          End Sub, Function() File.Exists(Dir & "Exporter.log"), Sub(f)
                                                                                  End Sub))
        Dim record As String = File.ReadAllText(Dir & "Exporter.log")
        Assert.Contains(" $P2 ", record)
        Assert.Contains(" change=1 ", record)
        Assert.Contains(" source=P2.txt ", record)
        main.Close()
    End Sub
End Class
