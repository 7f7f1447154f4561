Imports System.Diagnostics
Imports System.Reflection
Imports System.Xml.Linq

''' <summary>The program's jobs, each from its start on the example files.</summary>
Public Class JobTests

    <Fact>
    Public Sub SchedulerImportsEachFileKindPrintsTheOrderAndClosesItself()
        LayOut()
        Dim pdfs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim printed As Integer = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs).Length, 0)
        Edit("MainSettings.xml", "<value>3000</value>", "<value>500</value>")

        Using program As Process = Process.Start(New ProcessStartInfo("mono", "SAPImporter.exe") With {.UseShellExecute = False, .WorkingDirectory = Dir})
            Assert.True(program.WaitForExit(60000))
        End Using

        Assert.Equal({"C100|Acme Ltd|5001|04-8123456"}, Sql("SELECT CardCode, CardName, Free_Text, Phone1 FROM OCRD"))
        Assert.Equal({"Pep.Addresses.ShipTo|1 Harbour St|Haifa", "Pep.Addresses.BillTo|1 Harbour St|Haifa"}, Sql("SELECT AddressName, Street, City FROM CRD1 ORDER BY LineNum"))
        Assert.Equal({"C100|Dana Levi|dana@acme.example"}, Sql("SELECT CardCode, Name, E_Mail FROM OCPR"))
        Assert.Equal({"C100|1|Quarterly visit"}, Sql("SELECT CardCode, Activity, Notes FROM OCLG"))
        Assert.Equal({"C100|65|Deliver before noon"}, Sql("SELECT CardCode, DocTotal, Comments FROM ORDR"))
        Assert.Equal({"A100|2|12.5", "B200|1|40"}, Sql("SELECT ItemCode, Quantity, Price FROM RDR1 ORDER BY LineNum"))
        Assert.Equal({"ACTV_1.xml", "Account_C100.xml", "CONT_1.xml", "ORDER_1001.xml"}, Names("processed"))
        Assert.Empty(Names("in"))
        For i As Integer = 1 To 100
            If Directory.Exists(pdfs) AndAlso Directory.GetFiles(pdfs).Length > printed Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.Equal(printed + 1, Directory.GetFiles(pdfs).Length)
    End Sub

    <Fact>
    Public Sub OnlineOrderIsCreatedAndRepliedWithItsNumberAndTotal()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd')")

        Run(Pushed("order.xml")).Dispose()

        Assert.Equal({"1|C100|37.5"}, Sql("SELECT DocNum, CardCode, DocTotal FROM ORDR"))
        Assert.Equal({"A100|3"}, Sql("SELECT ItemCode, Quantity FROM RDR1"))
        Dim answer As XElement = Reply()
        Assert.Equal("order", answer.Element("PepperiID").Value)
        Assert.Equal("OnlineResponse_Success", answer.Element("Result").Value)
        Assert.Equal("1", answer.Element("TxnNumber").Value)
        Assert.Contains("Transaction created successfully in SAP Business One! </font><br><br> Transaction Type: SALES ORDER<br>SAP Document Number: 1<br>Tax Amount: 0.00<br><font color=green><u>Total including Tax: 37.50", answer.Element("Message").Value)
        Assert.Equal({"order.xml"}, Names("processed"))
    End Sub

    <Fact>
    Public Sub OnlineAccountIsAddedWithItsAddressesAndRepliedWithItsCode()
        LayOut()

        Run(Pushed("account.xml")).Dispose()

        Assert.Equal({"C200|Beta Stores|6001"}, Sql("SELECT CardCode, CardName, Free_Text FROM OCRD"))
        Assert.Equal({"1|5 Market Sq|", "0||Eilat"}, Sql("SELECT AddressType, Street, City FROM CRD1 ORDER BY LineNum"))
        Assert.Equal("C200", Reply().Element("TxnNumber").Value)
        Assert.Equal("OnlineResponse_Success", Reply().Element("Result").Value)
    End Sub

    <Fact>
    Public Sub OnlineActivityIsAddedAndRepliedWithItsCode()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd')")

        Run(Pushed("activity.xml")).Dispose()

        Assert.Equal({"1|C100|2|Call back about delivery"}, Sql("SELECT ClgCode, CardCode, Activity, Notes FROM OCLG"))
        Assert.Equal("1", Reply().Element("TxnNumber").Value)
        Assert.Equal("activity", Reply().Element("PepperiID").Value)
    End Sub

    <Fact>
    Public Sub OnlinePaymentIsAddedWithItsCheckAndRepliedWithItsCode()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd')")

        Run(Pushed("payment.xml")).Dispose()

        Assert.Equal({"1|C100|Paid by cheque"}, Sql("SELECT DocEntry, CardCode, Remarks FROM ORCT"))
        Assert.Equal({"1|774|65"}, Sql("SELECT PaymentEntry, CheckNumber, CheckSum FROM RCT1"))
        Assert.Equal("1", Reply().Element("TxnNumber").Value)
        Assert.Equal("payment", Reply().Element("PepperiID").Value)
    End Sub

    <Fact>
    Public Sub OnlineCheckSqlGateLetsTheApprovedOrderInAndRepliesTheRefusal()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C100', 'Acme Ltd')")
        Dim data As String = Environment.GetEnvironmentVariable("SQLSERVER_DATA")
        Sql("CREATE TABLE IF NOT EXISTS logins(name, password); INSERT INTO logins SELECT 'importer', 'imppass' WHERE NOT EXISTS (SELECT 1 FROM logins WHERE name = 'importer')", Path.Combine(data, "master.db"))
        File.Create(Path.Combine(data, "Gate.db")).Dispose()
        File.WriteAllText(Path.Combine(data, "CheckCredit.sql"), "SELECT CASE WHEN EXISTS (SELECT 1 FROM lines WHERE c1 = 'C999') THEN 0 ELSE 1 END AS approved, 'Customer is on credit hold' AS html;")
        Dim gate As String = "<settings_table><key>check_sql</key><value>1</value></settings_table>" & String.Concat(
            {"sql_connection", "Data Source=127.0.0.1," & Environment.GetEnvironmentVariable("SQLSERVER_PORT") & ";Initial Catalog=Gate;User ID=importer;Password=imppass",
             "sponline_name", "CheckCredit", "sponline_table_fields", "CardCode,Quantity", "sponline_table_param", "lines",
             "sponline_approved_param", "approved", "sponline_html_param", "html"}.Select(Function(v, i) If(i Mod 2 = 0, "<settings_table><key>" & v & "</key>", "<value>" & v & "</value></settings_table>")))
        Edit("pushed/order.xml", "<settings_table><key>trn_type", gate & "<settings_table><key>trn_type")
        File.WriteAllText(Dir & "pushed/refused.xml", File.ReadAllText(Dir & "pushed/order.xml").Replace("<CardCode>C100", "<CardCode>C999"))

        Run(Pushed("order.xml")).Dispose()
        Assert.Equal("OnlineResponse_Success", Reply().Element("Result").Value)
        Run(Pushed("refused.xml")).Dispose()

        Dim answer As XElement = Reply()
        Assert.Equal("refused", answer.Element("PepperiID").Value)
        Assert.Equal("OnlineResponse_Failure", answer.Element("Result").Value)
        Assert.Equal("Customer is on credit hold", answer.Element("Message").Value)
        Assert.Equal({"C100"}, Sql("SELECT CardCode FROM ORDR"))
        Assert.Contains("refused.xml", Names("pushed"))
    End Sub

    <Fact>
    Public Sub OnlineCheckSqlQueryGateRepliesTheRefusalOfItsStatement()
        LayOut()
        Sql("INSERT INTO OCRD(CardCode, CardName) VALUES ('C999', 'On hold')")
        Edit("pushed/order.xml", "<CardCode>C100", "<CardCode>C999", "<settings_table><key>trn_type",
             "<settings_table><key>check_sql_query</key><value>1</value></settings_table>" &
             "<settings_table><key>fields_place_holder_1</key><value>[[</value></settings_table><settings_table><key>fields_place_holder_2</key><value>]]</value></settings_table>" &
             "<sql_settings><statement>SELECT CASE WHEN '[[CardCode]]' = 'C999' THEN 0 ELSE 1 END, 'Customer [[CardCode]] is on credit hold'</statement>" &
             "<connection>Driver=SQLite3;Database=" & Dir & "company/gate.db</connection><client_type>ODBC</client_type></sql_settings>" &
             "<settings_table><key>trn_type")

        Run(Pushed("order.xml")).Dispose()

        Assert.Equal("OnlineResponse_Failure", Reply().Element("Result").Value)
        Assert.Equal("Customer C999 is on credit hold", Reply().Element("Message").Value)
        Assert.Empty(Sql("SELECT * FROM ORDR"))
    End Sub

    <Fact>
    Public Sub OnlineFailureRepliesTheReasonAndMovesTheFileToFailed()
        LayOut()

        Run(Pushed("order.xml")).Dispose()

        Dim answer As XElement = Reply()
        Assert.Equal("OnlineResponse_Failure", answer.Element("Result").Value)
        Assert.Equal("<h1><br><br><font color=red>SAP update failed.</font><br> Reason: <br>Business partner not found: C100</h1>", answer.Element("Message").Value)
        Assert.Equal({"order.xml"}, Names("failed"))
        Dim failed As New DataSet()
        failed.ReadXml(Dir & "failed/order.xml")
        Assert.Equal("Business partner not found: C100", failed.Tables("trn_table").Rows(0)("ErrorMessage"))
    End Sub

    <Fact>
    Public Sub TrayWindowShowsTheLogAndProgressHidesOnCloseAndReturnsFromTheIcon()
        LayOut()
        CommandLine()
        Using form As New frmMain()
            form.Show()
            Assert.False(form.Visible)
            Dim until As Date = Now.AddSeconds(60)
            While Not form.Timer1.Enabled And Now < until
                Application.DoEvents()
            End While
            ' The timer would end the process after timerinterval: the test keeps it.
            form.Timer1.Enabled = False

            Assert.Contains("connection is OK.....", form.RichTextBox1.Text)
            Assert.Contains("finished processing...closing app within 3 seconds.....", form.RichTextBox1.Text)
            Assert.Equal(100, form.ProgressBar1.Value)
            GetType(NotifyIcon).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            Assert.True(form.Visible)
            Assert.Equal(FormWindowState.Normal, form.WindowState)
            form.Close()
            Assert.False(form.Visible)
            Assert.False(form.IsDisposed)
            ' A shutdown or logoff is not held up by the tray window.
            Dim shutdown As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
            GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {shutdown})
            Assert.False(shutdown.Cancel)
        End Using
    End Sub
End Class
