Imports System.Xml.Linq

''' <summary>The rules and branches that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub OnlineDraftStatusAsTheWizardSavesItMakesADraftOfTheOrder()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd')")
        Edit("pushed/order.xml", "<value>Regular</value>", "<value>Draft</value>")

        Run(Pushed("order.xml")).Dispose()

        Assert.Equal({"C100|" & CInt(TorneVoCOM.BoObjectTypes.oOrders)}, Sql("SELECT CardCode, DocObjectCode FROM ODRF"))
        Assert.Empty(Sql("SELECT * FROM ORDR"))
        Assert.Equal("OnlineResponse_Success", Reply().Element("Result").Value)
    End Sub

    <Fact>
    Public Sub OnlineOrderPushedAgainIsNotAddedTwice()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd')")
        File.Copy(Dir & "pushed/order.xml", Dir & "pushed/again.xml")

        Run(Pushed("order.xml")).Dispose()
        Run(Pushed("again.xml")).Dispose()

        Assert.Equal({"1"}, Sql("SELECT DocEntry FROM ORDR"))
        Assert.Equal("1", Reply().Element("TxnNumber").Value)
        Assert.Contains("Transaction <b><u>already exists</u></b> in SAP Business One!", Reply().Element("Message").Value)
    End Sub

    <Fact>
    Public Sub OnlineOrderWhoseTakenNumberHasEightDigitsIsNumberedByTheCompany()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd'); INSERT INTO ORDR(DocEntry, DocNum, CardCode) VALUES (1, 12345678, 'C100')")
        Edit("pushed/order.xml", "<CardCode>C100", "<DocNum>12345678</DocNum><CardCode>C100", "<header_map_table><source>@*CardCode",
             "<header_map_table><source>@*DocNum*@</source><target>DocNum</target></header_map_table><header_map_table><source>@*CardCode")

        Run(Pushed("order.xml")).Dispose()

        Assert.Equal({"1|12345678", "2|12345679"}, Sql("SELECT DocEntry, DocNum FROM ORDR ORDER BY DocEntry"))
        Assert.Equal("OnlineResponse_Success", Reply().Element("Result").Value)
        Assert.Equal("12345679", Reply().Element("TxnNumber").Value)
    End Sub

    <Fact>
    Public Sub SchedulerFailedOrderGoesToFailedWithItsReasonAndANotification()
        LayOut("ORDER_1001.xml")

        Run().Dispose()

        Assert.Equal({"ORDER_1001.xml"}, Names("failed"))
        Dim failed As New DataSet()
        failed.ReadXml(Dir & "failed/ORDER_1001.xml")
        Assert.Equal("Business partner not found: C100", failed.Tables(0).Rows(1)("ErrorMessage"))
        Assert.Contains("""message"":""Order update NOT commited. file name: " & Dir & "in/ORDER_1001.xml Error Description: Business partner not found: C100"",""level"":""Error""", Posted("/Notification").Last())
        Assert.Empty(Sql("SELECT * FROM ORDR"))
    End Sub

    <Fact>
    Public Sub SchedulerWithoutCompanyKeepsTheOrderForTheNextRunButFailsTheAccount()
        LayOut()
        File.Delete(Dir & "in/ACTV_1.xml")
        File.Delete(Dir & "in/CONT_1.xml")
        File.Delete(Dir & "company/SBODEMO.db")

        Run().Dispose()

        Assert.Equal({"ORDER_1001.xml"}, Names("in"))
        Assert.Equal({"Account_C100.xml"}, Names("failed"))
    End Sub

    <Fact>
    Public Sub SchedulerUpdatesAnExistingAccountAndItsAddressesInPlace()
        LayOut()
        Run().Dispose()
        File.WriteAllText(Dir & "in/Account_C100.xml", File.ReadAllText(Dir & "examples/in/Account_C100.xml").Replace("Acme Ltd", "Acme Group").Replace("Haifa", "Akko"))

        Run().Dispose()

        Assert.Equal({"C100|Acme Group"}, Sql("SELECT CardCode, CardName FROM OCRD"))
        Assert.Equal({"Pep.Addresses.ShipTo|Akko", "Pep.Addresses.BillTo|Akko"}, Sql("SELECT AddressName, City FROM CRD1 ORDER BY LineNum"))
    End Sub

    <Fact>
    Public Sub SchedulerUpdatesTheActivityItsFileNames()
        LayOut()
        Run().Dispose()
        File.WriteAllText(Dir & "in/ACTV_2.xml", File.ReadAllText(Dir & "examples/in/ACTV_1.xml").Replace("<ExternalID></ExternalID>", "<ExternalID>1</ExternalID>").Replace("Quarterly visit", "Visit moved"))

        Run().Dispose()

        Assert.Equal({"1|Visit moved"}, Sql("SELECT ClgCode, Notes FROM OCLG"))
    End Sub

    <Fact>
    Public Sub SchedulerInOnlineModeLeavesDocumentFilesToTheServer()
        LayOut()
        Edit("MainSettings.xml", "<settings><key>print</key>", "<settings><key>online_mode</key><value>1</value></settings><settings><key>print</key>")

        Run().Dispose()

        Assert.Equal({"ORDER_1001.xml"}, Names("in"))
        Assert.Equal({"ACTV_1.xml", "Account_C100.xml", "CONT_1.xml"}, Names("processed"))
    End Sub

    ''' <summary>The files of \in but the order, printing off, and the partner C100 in the company.</summary>
    Private Sub OrderAlone()
        LayOut("ORDER_1001.xml")
        Edit("MainSettings.xml", "<key>print</key><value>1</value>", "<key>print</key><value>0</value>")
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd')")
    End Sub

    <Fact>
    Public Sub SchedulerDraftStockTransferIsADraftAlsoWhenTheFileNamesItsKind()
        OrderAlone()
        Edit("sapheaders.xml", "<kind>Sales Order</kind><status>Regular</status>", "<kind>Stock Transfer</kind><status>Draft</status>")

        Run().Dispose()
        File.WriteAllText(Dir & "in/ORDER_1002.xml", File.ReadAllText(Dir & "examples/in/ORDER_1001.xml").Replace("<WrntyID>", "<Type>Stock Transfer</Type><WrntyID>"))
        Edit("sapheaders.xml", "<kind>Stock Transfer</kind>", "<kind>Changing</kind>")
        Run().Dispose()

        Dim transfer As String = "C100|" & CInt(TorneVoCOM.BoObjectTypes.oStockTransfer)
        Assert.Equal({transfer, transfer}, Sql("SELECT CardCode, DocObjectCode FROM ODRF"))
        Assert.Empty(Sql("SELECT * FROM OWTR"))
    End Sub

    <Fact>
    Public Sub SchedulerInvoiceKeepsItsNumberUnlessItsOwnTableHoldsItAndTakesAnAlphanumericTaxCode()
        OrderAlone()
        Sql("INSERT INTO ORDR(DocEntry, DocNum, CardCode) VALUES (1, 1001, 'C100'); INSERT INTO OINV(DocEntry, DocNum, CardCode) VALUES (1, 1002, 'C100')")
        Edit("sapheaders.xml", "<kind>Sales Order</kind>", "<kind>Invoice</kind>", "<headers><source>@*CardCode*@",
             "<headers><source>@*WrntyID*@</source><target>DocNum</target></headers><headers><source>'VAT17'</source><target>TaxCode</target></headers><headers><source>@*CardCode*@")
        File.WriteAllText(Dir & "in/ORDER_1002.xml", File.ReadAllText(Dir & "examples/in/ORDER_1001.xml").Replace("1001", "1002"))

        Run().Dispose()

        ' The order's 1001 is no reason to renumber an invoice; the invoice 1002 already there is.
        Assert.Equal({"1001", "1002"}, Sql("SELECT DocNum FROM OINV WHERE DocNum IN (1001, 1002) ORDER BY DocNum"))
        Assert.Equal({"3"}, Sql("SELECT COUNT(*) FROM OINV"))
        Assert.Equal({"VAT17", "VAT17"}, Sql("SELECT TaxCode FROM INV3"))
    End Sub
    <Fact>
    Public Sub SchedulerLineTakesNoForUseBaseUnitsAndDeferredTax()
        OrderAlone()
        Edit("in/ORDER_1001.xml", "<Price>12.5</Price>", "<Price>12.5</Price><Base>0</Base>", "<Price>40</Price>", "<Price>40</Price><Base>1</Base>")
        Edit("sapitems.xml", "</NewDataSet>", "<map><source>@*Base*@</source><target>UseBaseUnits</target></map><map><source>@*Base*@</source><target>DeferredTax</target></map></NewDataSet>")

        Run().Dispose()

        Assert.Equal({"A100|0|0", "B200|1|1"}, Sql("SELECT ItemCode, UseBaseUnits, DeferredTax FROM RDR1 ORDER BY LineNum"))
    End Sub

    <Fact>
    Public Sub SchedulerOlderActivityPathSetsContactDateHandlerPriorityAndDocumentKind()
        LayOut()
        Edit("MainSettings.xml", "<settings><key>print</key>", "<settings><key>activity_new_ver</key><value>0</value></settings><settings><key>print</key>",
             "<key>print</key><value>1</value>", "<key>print</key><value>0</value>")
        Edit("in/ACTV_1.xml", "<Details>", "<Date>2026-12-20</Date><Owner>3</Owner><Urgency>High</Urgency><DocKind>17</DocKind><Details>")
        Edit("sapactivity.xml", "</NewDataSet>", String.Concat({"Date", "ContactDate", "Owner", "HandledBy", "Urgency", "Priority", "DocKind", "DocTypeEx"}.
            Select(Function(v, i) If(i Mod 2 = 0, "<map><source>@*" & v & "*@</source>", "<target>" & v & "</target></map>"))) & "</NewDataSet>")

        Run().Dispose()

        Assert.Equal({"C100|2026-12-20|3|" & CInt(TorneVoCOM.BoMsgPriorities.pr_High) & "|17|Quarterly visit"}, Sql("SELECT CardCode, date(ActivityDate), HandledBy, Priority, DocTypeEx, Notes FROM OCLG"))
        Assert.Contains("ACTV_1.xml", Names("processed"))
    End Sub

    <Fact>
    Public Sub SchedulerAccountGoesToFailedWhenTheCompanyRefusesItsAddressOrItsUpdate()
        LayOut("Account_C100.xml")
        Sql("CREATE TRIGGER served BEFORE INSERT ON CRD1 WHEN NEW.City = 'Haifa' BEGIN SELECT RAISE(ABORT, 'Haifa is not served'); END")

        Run().Dispose()
        Assert.Equal({"Account_C100.xml"}, Names("failed"))
        Assert.Empty(Sql("SELECT * FROM CRD1"))

        ' The card is there now, without addresses; its update is refused and no address is mapped.
        File.Delete(Dir & "failed/Account_C100.xml")
        File.WriteAllText(Dir & "in/Account_C100.xml", File.ReadAllText(Dir & "examples/in/Account_C100.xml").Replace("Acme Ltd", "Acme Group"))
        File.WriteAllLines(Dir & "sapaccounts.xml", File.ReadAllLines(Dir & "sapaccounts.xml").Where(Function(line) Not line.Contains("<target>Addresses.")))
        Sql("CREATE TRIGGER renamed BEFORE INSERT ON OCRD WHEN NEW.CardName = 'Acme Group' BEGIN SELECT RAISE(ABORT, 'Name is locked'); END")
        Run().Dispose()

        Assert.Equal({"Account_C100.xml"}, Names("failed"))
        Assert.Equal({"C100|Acme Ltd"}, Sql("SELECT CardCode, CardName FROM OCRD"))
        Assert.Empty(Names("processed"))
    End Sub

    <Fact>
    Public Sub SchedulerAddsTheMissingBillToAddressBesideTheShipToOne()
        LayOut("Account_C100.xml")
        Sql("INSERT INTO OCRD(CardCode, CardName, Free_Text, ShipToDef) VALUES ('C100', 'Acme Ltd', '5001', 'Main'); INSERT INTO CRD1(CardCode, LineNum, AddressName, AddressType) VALUES ('C100', 0, 'Main', " & CInt(TorneVoCOM.BoAddressType.bo_ShipTo) & ")")

        Run().Dispose()

        Assert.Equal({"Pep.Addresses.ShipTo|" & CInt(TorneVoCOM.BoAddressType.bo_ShipTo) & "|Haifa", "Pep.Addresses.BillTo|" & CInt(TorneVoCOM.BoAddressType.bo_BillTo) & "|Haifa"},
                     Sql("SELECT AddressName, AddressType, City FROM CRD1 ORDER BY LineNum"))
    End Sub

    <Fact>
    Public Sub SchedulerAddsAContactBesideTheAccountsOnlyOne()
        LayOut("CONT_1.xml")
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd'); INSERT INTO OCPR(CntctCode, CardCode, LineNum, Name) VALUES (1, 'C100', 0, 'Avi Cohen')")

        Run().Dispose()

        Assert.Equal({"1|Avi Cohen", "2|Dana Levi"}, Sql("SELECT CntctCode, Name FROM OCPR ORDER BY CntctCode"))
    End Sub

    <Fact>
    Public Sub SchedulerArchivesUnderAFolderBesideItOverAnEarlierCopy()
        OrderAlone()
        Edit("MainSettings.xml", "<value>\processed</value>", "<value>.\processed</value>")
        File.WriteAllText(Dir & "processed/ORDER_1001.xml", "<NewDataSet />")

        Run().Dispose()

        Assert.Empty(Names("in"))
        Assert.Contains("Deliver before noon", File.ReadAllText(Dir & "processed/ORDER_1001.xml"))
        Assert.Equal({"C100|65"}, Sql("SELECT CardCode, DocTotal FROM ORDR"))
    End Sub

    <Fact>
    Public Sub SchedulerMovesAFileThatIsNoXmlToFailedAndGoesOn()
        OrderAlone()
        File.WriteAllText(Dir & "in/BROKEN_1.xml", "order 1002: A100 x 2")

        Run().Dispose()

        Assert.Equal({"BROKEN_1.xml"}, Names("failed"))
        Assert.Equal("order 1002: A100 x 2", File.ReadAllText(Dir & "failed/BROKEN_1.xml"))
        Assert.Equal({"ORDER_1001.xml"}, Names("processed"))
    End Sub
End Class
