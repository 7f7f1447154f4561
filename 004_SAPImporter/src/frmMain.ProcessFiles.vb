' Imports one or more business records into the company database through the connected Company
' object, in one of two modes chosen by the command line. With no argument it runs as a scheduled
' job over a folder. Account_ files are imported first, then every file is routed by its name
' prefix to activity, contact or document import. With one argument it decodes a single file path,
' dispatches on the trn_type setting, and POSTs an XML success or failure reply. ProcessFiles
' leaves its results in the fields below and in sFailedReason and isDeadlockException, which
' SendSuccessToServer and HandleFailedFile then read, so these must be set before either is
' called.
Imports System.IO
Imports System.Runtime.InteropServices
Imports TorneVoCOM
Imports GPCommon
Imports System.Xml.Serialization

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only as the table name in the follow-up query after a new document; it must hold a
    ''' usable table name before a server-mode document import succeeds.
    ''' </summary>
    Private trnTable As String
    ''' <summary>
    ''' Filled from the follow-up query and turned into a number with CDbl when the transaction
    ''' reply is built, so it must hold numeric text by then.
    ''' </summary>
    Private sGrandTotal As String
    ''' <summary>
    ''' Cleared before GetNewObjectCode writes into it; if it is still empty afterwards, the reply
    ''' reports the transaction as already existing.
    ''' </summary>
    Private sDocEntry As String
    ''' <summary>
    ''' A non-empty value skips the document-number lookup entirely, and that value is returned as
    ''' TxnNumber.
    ''' </summary>
    Private sTxnNumber As String
    ''' <summary>
    ''' Taken from the fourth column of the follow-up query.
    ''' </summary>
    Private sTaxPercentage As String
    ''' <summary>
    ''' Like sGrandTotal, it goes through CDbl when the transaction reply is built.
    ''' </summary>
    Private sTaxAmount As String
    ''' <summary>
    ''' Sent back as both TxnNumber and Message in an activity reply.
    ''' </summary>
    Private ResponseActivityID As String
    ''' <summary>
    ''' Sent back as both TxnNumber and Message in a payment reply.
    ''' </summary>
    Private ResponsePaymentID As String

    ''' <summary>
    ''' Runs a whole import pass and records its stage in processStatus. The Finally block
    ''' disconnects and releases COM references on every exit path, including the early Exit Sub
    ''' returns.
    ''' </summary>
    Sub ProcessFiles()

        ' Assigning Nothing to an Integer gives 0, which every branch below treats as success.
        Dim err As Integer = Nothing

        Try

            Dim args() As String
            ' Element 0 is the program path, so a length above 1 means a real argument was passed.
            args = System.Environment.GetCommandLineArgs()

            If args.Length > 1 Then
                RunFromOnline = True
                Base64OriginalFileName = args(1)
                ' The argument is a Base64 string whose UTF-8 bytes form the data file path. Input
                ' that is not Base64 throws here, the outer Catch handles it, and the run ends in
                ' ErrorStop.
                CurrentOnlineFile = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(args(1)))
                OnlineFullDataSet = New DataSet()
                ' Loads the whole file, including settings_table and trn_table, into one data set.
                ' Every server-mode import and reply reads from this data set.
                OnlineFullDataSet.ReadXml(CurrentOnlineFile)
                WriteDebugLog("DataSet XML, Time of Transaction : " + DateTime.Now.ToString())
                Dim DatasetText As New StringWriter()
                OnlineFullDataSet.WriteXml(DatasetText)
                ' HTML-encoded so that markup in the data is logged as plain text.
                WriteDebugLog(System.Web.HttpUtility.HtmlEncode(DatasetText.ToString)) ' for debug only
                OnlineSettingsTbl = OnlineFullDataSet.Tables("settings_table")
                ' With the default empty value, no Case matches in the Select below, and the run
                ' is replied to as a failure.
                webhookObjectType = GetSettings("trn_type", "")
            End If


            ' The status moves through Begin, ConnectingToSap, ProcessingFiles and then Finish, or
            ' ends in ErrorStop.
            processStatus = statusCodes.Begin

            Dim sfile As FileInfo
            Dim ds As New DataSet
            Dim dsItems As DataSet
            Dim dsHeaders As DataSet
            Dim dsAccounts As DataSet

            If Not RunFromOnline Then  'run from scedueler

                ' Must run before Company.Connect in this branch.
                InitCompany()

                dsHeaders = New DataSet
                ' The header and item mappings are read once per run and shared by every document
                ' file.
                dsHeaders.ReadXml(AppDomain.CurrentDomain.BaseDirectory & "sapheaders.xml")
                dsItems = New DataSet
                dsItems.ReadXml(AppDomain.CurrentDomain.BaseDirectory & "sapitems.xml")

                ' When no file has the extension, the run never connects and only logs.
                If directory.GetFiles("*." & strExt).Length > 0 Then

                    processStatus = statusCodes.ConnectingToSap

                    WriteInfoLog("connecting to SAP ....." & vbCrLf)
                    ' A non-zero result is only logged; processing goes on, so each file then
                    ' fails on its own calls.
                    err = Company.Connect()
                    If err <> 0 Then
                        WriteInfoLog("NO connection! error code=" + err.ToString + vbCrLf)
                        WriteInfoLog("Error discription: " + Company.GetLastErrorDescription + vbCrLf)
                    Else
                        WriteInfoLog("connection is OK....." + vbCrLf)
                    End If

                    ' Accounts come first, and the second loop skips names beginning with
                    ' "Account_". Its listing is taken only after this loop ends.
                    processStatus = statusCodes.ProcessingFiles
                    'first look for & add /updatge accounts
                    For Each sfile In directory.GetFiles("Account_*." & strExt)

                        err = Nothing
                        ' Cleared so that a failure in this file is moved to the failed folder.
                        isDeadlockException = False
                        Try

                            dsAccounts = New DataSet
                            ' The account mapping is re-read for each account file.
                            dsAccounts.ReadXml(AppDomain.CurrentDomain.BaseDirectory & "sapaccounts.xml")

                            ds = New DataSet
                            ' InferTypedSchema gives columns typed values instead of plain
                            ' strings.
                            ds.ReadXml(sfile.FullName, XmlReadMode.InferTypedSchema)


                            ' The file on disk is rewritten with the ProcessDate stamp before the
                            ' import is tried, so a failed file keeps the stamp as well.
                            AddProcessDate(ds, sfile.FullName)
                            'get business partner
                            Dim oBPmaster As BusinessPartners
                            oBPmaster = Company.GetBusinessObject(BoObjectTypes.oBusinessPartners)

                            ' Returns 0 on success; any other value routes the file to the failed
                            ' path and to the notification below.
                            err = AddUpdateAccountFromDs(oBPmaster, ds, dsAccounts)

                            If err = 0 Then
                                HandleFileAfterProcess(sfile.FullName)

                            Else
                                HandleFailedFile(ds, sfile.FullName, "Account")

                            End If

                            ' Checked again after the file has been handled, so the notification
                            ' carries the Company's last error text.
                            If err <> 0 Then
                                Dim sErr As String = Company.GetLastErrorDescription
                                WriteInfoLog("Account update NOT commited Error Code : " + err.ToString + "Error Description: " + sErr + vbCrLf)
                                SendNotification("Account update NOT commited. file name: " & sfile.FullName & " Error Description: " & sErr, GPCommon.Loggly.LogLevelType.Error, "account update error")
                            End If

                            WriteInfoLog("Finished processing file: " + sfile.FullName + vbCrLf)

                        Catch ex As Exception

                            ' Any exception lands here, including one from reading the XML, and
                            ' the loop goes on with the next file. A file that read to no table
                            ' reaches HandleFailedFile with an empty data set and is moved
                            ' unchanged.
                            WriteInfoLog("Account update NOT commited. Error Message : " + ex.ToString)
                            sFailedReason = ex.ToString
                            HandleFailedFile(ds, sfile.FullName, "Account")
                            SendNotification("Account update NOT commited. file name: " & sfile.FullName & "  Error Message : " & ex.ToString, GPCommon.Loggly.LogLevelType.Error, "account update error")

                        End Try
                    Next

                    ' Name tests use IndexOf(...) = 0, so a prefix must open the name with the
                    ' exact casing, for example "ACTV_1.xml".
                    For Each sfile In directory.GetFiles("*." & strExt)

                        ' Reset per file so one deadlock does not keep later failed files out of
                        ' the failed folder.
                        isDeadlockException = False
                        ' Activity files are read without type inference, so their values arrive
                        ' as strings.
                        If sfile.Name.IndexOf("ACTV_") = 0 Then
                            Try

                                err = Nothing
                                ds = New DataSet
                                ds.ReadXml(sfile.FullName)

                                AddProcessDate(ds, sfile.FullName)

                                WriteInfoLog("processing activity file ....." & sfile.FullName & vbCrLf)

                                Dim dsActivity As DataSet = New DataSet
                                ' The activity mapping is loaded fresh for each activity file.
                                dsActivity.ReadXml(AppDomain.CurrentDomain.BaseDirectory & "sapactivity.xml")
                                Dim dtActivity As DataTable = dsActivity.Tables(0)

                                ' Or evaluates all three tests. The older AddNewActivity runs only
                                ' when neither field is reported as present and the setting holds
                                ' something other than "1"; an unset setting defaults to "1".
                                If IsTargetFieldExist(dtActivity, "ActivityDate") Or IsTargetFieldExist(dtActivity, "ActivityTime") Or GetSettings("activity_new_ver", "1") = "1" Then
                                    err = AddNewActivity_new_ver(dsActivity, ds)
                                Else
                                    err = AddNewActivity(dtActivity, ds, sfile)
                                End If
                                If err = 0 Then
                                    HandleFileAfterProcess(sfile.FullName)

                                Else

                                    Dim sErr As String = Company.GetLastErrorDescription
                                    WriteInfoLog("NOT commited Error Code : " + err.ToString + "Error Description: " + sErr + vbCrLf)
                                    ' Set before HandleFailedFile so that this text is stamped
                                    ' into the file and sent in the error reply.
                                    sFailedReason = Company.GetLastErrorDescription
                                    HandleFailedFile(ds, sfile.FullName, "Activity")
                                End If

                                WriteInfoLog("Finished processing file: " + sfile.FullName + vbCrLf)

                            Catch ex As Exception
                                WriteInfoLog(ex.ToString & vbCrLf)
                                sFailedReason = ex.ToString
                                HandleFailedFile(ds, sfile.FullName, "Activity")

                                SendNotification("Activity update NOT commited. file name: " & sfile.FullName & "  Error Message : " & ex.ToString, GPCommon.Loggly.LogLevelType.Error, "activity update error")
                                ' The rollback's own failure is only logged, so one bad file
                                ' cannot stop the loop.
                                Try
                                    WriteInfoLog("Rolling back transaction  ....." & vbCrLf)
                                    Company.EndTransaction(TorneVoCOM.BoWfTransOpt.wf_RollBack)
                                Catch exc As Exception
                                    WriteInfoLog(exc.ToString & vbCrLf)
                                End Try

                            End Try
                        ElseIf sfile.Name.IndexOf("CONT_") = 0 Then
                            err = Nothing
                            Try

                                ds = New DataSet
                                ds.ReadXml(sfile.FullName, XmlReadMode.InferTypedSchema)


                                AddProcessDate(ds, sfile.FullName)
                                'get business partner
                                Dim oBPmaster As BusinessPartners
                                oBPmaster = Company.GetBusinessObject(BoObjectTypes.oBusinessPartners)

                                err = AddUpdateContacts(oBPmaster, sfile)

                                ' A non-zero result here calls neither HandleFileAfterProcess nor
                                ' HandleFailedFile. It is only logged and notified.
                                If err = 0 Then
                                    HandleFileAfterProcess(sfile.FullName)

                                End If

                                If err <> 0 Then
                                    Dim sErr As String = Company.GetLastErrorDescription
                                    WriteInfoLog("Contact update NOT commited Error Code : " + err.ToString + "Error Description: " + sErr + vbCrLf)
                                    SendNotification("Contact update NOT commited. file name: " & sfile.FullName & " Error Description: " & sErr, GPCommon.Loggly.LogLevelType.Error, "Contact update error")
                                End If

                                WriteInfoLog("Finished processing file: " + sfile.FullName + vbCrLf)

                            Catch ex As Exception

                                WriteInfoLog("Contact update NOT commited. Error Message : " + ex.ToString)
                                sFailedReason = ex.ToString
                                HandleFailedFile(ds, sfile.FullName, "Contact")
                                SendNotification("Contact update NOT commited. file name: " & sfile.FullName & "  Error Message : " & ex.ToString, GPCommon.Loggly.LogLevelType.Error, "Contact update error")

                            End Try
                        ElseIf Not sfile.Name.IndexOf("Account_") = 0 Then
                            ' When online_mode is "1", documents are left in the folder and only a
                            ' log line is written.
                            If GetSettings("online_mode", "") <> "1" Then
                                Try
                                    err = Nothing
                                    ' Also skips names that begin with "Acc" but not "Account_".
                                    If sfile.Name.Substring(0, 3) <> "Acc" Then

                                        ds = New DataSet
                                        ds.ReadXml(sfile.FullName)

                                        AddProcessDate(ds, sfile.FullName)

                                        WriteInfoLog("processing file ....." & sfile.FullName & vbCrLf)

                                        ' Documents use the header and item mappings loaded once
                                        ' before the loops.
                                        err = AddNewDoc(ds, sfile, dsHeaders, dsItems)
                                        If err <> 0 Then
                                            Dim sErr As String = Company.GetLastErrorDescription
                                            WriteInfoLog("NOT commited Error Code : " + err.ToString + "Error Description: " + sErr + vbCrLf)
                                            SendNotification("Order update NOT commited. file name: " & sfile.FullName & " Error Description: " & sErr, GPCommon.Loggly.LogLevelType.Error, "account update error")
                                        End If

                                        WriteInfoLog("Finished processing file: " + sfile.FullName + vbCrLf)

                                    End If

                                Catch ex As Exception

                                    ' The Is test matches only an exact COMException, not a
                                    ' subclass.
                                    If ex.GetType Is GetType(COMException) Then
                                        Dim cex As COMException = ex
                                        WriteErrorLog("com exception occured - error code: " & cex.ErrorCode.ToString & " error message: " & cex.Message)
                                        ' The code treats this code as a deadlock. The flag keeps
                                        ' the stamp and error reply in HandleFailedFile but leaves
                                        ' the file in the folder, so the next run picks it up
                                        ' again.
                                        If cex.ErrorCode = -2038 Then
                                            isDeadlockException = True
                                            WriteDebugLog("deadlock exception captured - will not move file to failed folder")
                                        End If

                                        ' A lost company connection is handled like a deadlock,
                                        ' leaving the file in place for a later run.
                                        If cex.Message.Contains("You are not connected to a company") Then
                                            isDeadlockException = True
                                            WriteDebugLog("cannot connect to company exception captured - will not move file to failed folder")
                                        End If
                                    End If

                                    WriteInfoLog(ex.ToString & vbCrLf)
                                    sFailedReason = ex.ToString
                                    HandleFailedFile(ds, sfile.FullName, "Order")
                                    SendNotification("Order update NOT commited. file name: " & sfile.FullName & " Error Message : " & ex.ToString, GPCommon.Loggly.LogLevelType.Error, "order update error")
                                    Try
                                        WriteInfoLog("Rolling back transaction  ....." & vbCrLf)
                                        Company.EndTransaction(TorneVoCOM.BoWfTransOpt.wf_RollBack)

                                    Catch exc As Exception
                                        WriteInfoLog(exc.ToString & vbCrLf)
                                    End Try

                                End Try
                            Else
                                WriteInfoLog("processing orders in online mode")
                            End If
                        End If
                    Next
                Else
                    WriteInfoLog("NO new file in folder: " + directory.FullName)
                End If

            Else    'run from server

                ' Server mode: one file, one reply. When either plugin check reports failure, the
                ' plugin's own message is replied and the run stops before connecting.
                Try
                    ' Some ISV plugins connect to a DB - verify DB connection
                    If GetSettings("check_sql", "") = "1" Then
                        ' Create Importer Object
                        Dim imp As New SQLCloudPlugin.Importer()

                        ' Try to connect to DB and commit the Transaction
                        Dim res As GPCommon.TransactionResponse = imp.CommitTransaction(Nothing, OnlineFullDataSet.Tables("trn_table"), OnlineFullDataSet.Tables("settings_table"), Nothing, 0)

                        ' If connection failed the Result will be set to failure
                        If res.Result = GPCommon.TransactionResponse.ResultType.OnlineResponse_Failure Then

                            ' This check is controlled by the check_sql setting and passes
                            ' trn_table and settings_table to the plugin.
                            WriteInfoLog("sql returned failure response - submitting to server..")

                            Dim returnMsg As String = res.Message
                            Dim debugReturnMsg As String = res.DebugMessage

                            'Send error to server
                            SendErrorToServer(returnMsg, debugReturnMsg)

                            WriteInfoLog("submit response - done.")

                            ' Set here because Exit Sub skips the Finish assignment at the end of
                            ' the outer Try; the Finally block still runs.
                            processStatus = statusCodes.Finish

                            Exit Sub
                        End If
                    End If

                    ' Some ISV plugins connect to a DB - run the GetTransaction query
                    If GetSettings("check_sql_query", "") = "1" Then
                        ' Create Importer Object
                        Dim imp As New SQLCloudPlugin.Importer()

                        ' Send all orders to server
                        Dim res As GPCommon.TransactionResponse = imp.CommitRemoteTransactionWithResponse(Me.Base64OriginalFileName)

                        ' If connection failed the Result will be set to failure
                        If res.Result = GPCommon.TransactionResponse.ResultType.OnlineResponse_Failure Then

                            ' This check is controlled by check_sql_query and passes the original
                            ' Base64 argument, not the decoded path.
                            WriteInfoLog("sql returned failure response - submitting to server..")

                            Dim returnMsg As String = res.Message
                            Dim debugReturnMsg As String = res.DebugMessage

                            'Send error to server
                            SendErrorToServer(returnMsg, debugReturnMsg)

                            WriteInfoLog("submit response - done.")

                            processStatus = statusCodes.Finish

                            Exit Sub
                        End If
                    End If

                    err = Nothing
                    ' Connection setup is the same as in scheduler mode, and a failed connect is
                    ' again only logged.
                    InitCompany()
                    processStatus = statusCodes.ConnectingToSap
                    WriteInfoLog("connecting to SAP ....." & vbCrLf)
                    err = Company.Connect()
                    If err <> 0 Then
                        WriteInfoLog("NO connection! error code=" + err.ToString + vbCrLf)
                        WriteInfoLog("Error discription: " + Company.GetLastErrorDescription + vbCrLf)

                    Else
                        WriteInfoLog("connection is OK....." + vbCrLf)
                    End If

                    processStatus = statusCodes.ProcessingFiles

                    WriteInfoLog("processing file ....." + CurrentOnlineFile + vbCrLf)

                    ' Wraps the decoded path so the success and failure handlers can move or
                    ' rewrite the same file.
                    Dim tfile As New FileInfo(CurrentOnlineFile)
                    Dim type As String = ""

                    ' select what to do accoring to the object type
                    Select Case webhookObjectType
                        ' order
                        Case "82", "96", "99", "102", "105", "164", "166", "176"

                            ' The type string chooses which fields SendSuccessToServer puts into
                            ' the reply.
                            type = "transaction"

                            ' Update DB and Commit SAP Transaction
                            err = AddNewDoc(OnlineFullDataSet, tfile, OnlineFullDataSet, OnlineFullDataSet)

                            ' The document number is looked up only after a successful import.
                            If err = 0 Then

                                Try

                                    If sTxnNumber = "" Then
                                        ' Cleared so a value from an earlier step cannot pass as
                                        ' this document's key. GetNewObjectCode fills it through
                                        ' its ByRef argument.
                                        sDocEntry = ""
                                        'if succesfull - get transaction number from DI
                                        Company.GetNewObjectCode(sDocEntry)
                                        If sDocEntry <> "" Then
                                            sTxnNumber = sDocEntry

                                            'get tranaction number by query since we cannot read from the di results
                                            'query
                                            Dim sQueryStr As String = "SELECT DocNum, DocTotal , VatSum, VatPercent FROM " & trnTable & " WHERE DocEntry=" & sDocEntry
                                            ' The HANA form qualifies and double-quotes each
                                            ' column name, which that server needs; other servers
                                            ' use the plain query.
                                            If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
                                                'for hana use
                                                sQueryStr = "SELECT " & trnTable & ".""DocNum"", " & trnTable & ".""DocTotal"", " & trnTable & ".""VatSum"", " & trnTable & ".""VatPercent"" FROM " & trnTable & " WHERE " & trnTable & ".""DocEntry"" = " & sDocEntry

                                            End If
                                            WriteDebugLog("running SQL statement :  " + sQueryStr)
                                            Dim sTxnCl As TorneVoCOM.Recordset = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.BoRecordset)
                                            sTxnCl.DoQuery(sQueryStr)
                                            ' Values are read by position in the SELECT list: 0
                                            ' DocNum, 1 DocTotal, 2 VatSum, 3 VatPercent. With no
                                            ' row, sTxnNumber keeps the DocEntry and the totals
                                            ' keep their previous values.
                                            If sTxnCl.RecordCount > 0 Then
                                                sTxnNumber = sTxnCl.Fields.Item(0).Value
                                                sGrandTotal = sTxnCl.Fields.Item(1).Value
                                                sTaxAmount = sTxnCl.Fields.Item(2).Value
                                                sTaxPercentage = sTxnCl.Fields.Item(3).Value
                                            End If
                                            ' Receives the number resolved above, or the DocEntry
                                            ' when the query returned no row.
                                            SaveWrntyIdFile(sTxnNumber, PepperiId, "trn_wrntyidfile", "\trn_wrntyid.xml")
                                        End If
                                    End If
                                Catch exk As Exception
                                    ' Lookup errors are only logged; err stays 0, so the success
                                    ' reply is still sent with the values held at that point.
                                    WriteErrorLog(exk.ToString)
                                End Try

                            End If
                        ' account
                        Case "154"
                            type = "account"

                            ' Get business partner
                            Dim oBPmaster As BusinessPartners
                            ' The loaded data set is passed both as the record and as the account
                            ' mapping.
                            oBPmaster = Company.GetBusinessObject(BoObjectTypes.oBusinessPartners)

                            ' Create new or update existing account
                            err = AddUpdateAccountFromDs(oBPmaster, Me.OnlineFullDataSet, OnlineFullDataSet)
                            If err = 0 Then
                                HandleFileAfterProcess(tfile.FullName)
                            Else
                                HandleFailedFile(OnlineFullDataSet, tfile.FullName, "Account")
                            End If

                            If err <> 0 Then
                                Dim sErr As String = Company.GetLastErrorDescription
                                WriteInfoLog("Account update NOT commited Error Code : " + err.ToString + "Error Description: " + sErr + vbCrLf)
                            End If
                        ' activity
                        Case "155"
                            ' This case always uses the newer activity routine, with the data set
                            ' as both mapping and data.
                            type = "activity"

                            ' Activity object (called SAP_InhouseActivty in webhook)
                            err = AddNewActivity_new_ver(OnlineFullDataSet, OnlineFullDataSet)
                            If err = 0 Then
                                HandleFileAfterProcess(tfile.FullName)
                            Else
                                Dim sErr As String = Company.GetLastErrorDescription
                                WriteInfoLog("NOT commited Error Code : " + err.ToString + "Error Description: " + sErr + vbCrLf)
                                sFailedReason = Company.GetLastErrorDescription
                                HandleFailedFile(OnlineFullDataSet, tfile.FullName, "Activity")
                            End If
                        ' payment
                        Case "168"
                            ' The data set is passed as both arguments of AddNewPayment.
                            type = "payment"

                            ' Update payment
                            err = AddNewPayment(OnlineFullDataSet, OnlineFullDataSet)
                            If err = 0 Then
                                HandleFileAfterProcess(tfile.FullName)
                            Else
                                Dim sErr As String = Company.GetLastErrorDescription
                                WriteInfoLog("NOT commited Error Code : " + err.ToString + "Error Description: " + sErr + vbCrLf)
                                sFailedReason = Company.GetLastErrorDescription
                                HandleFailedFile(OnlineFullDataSet, tfile.FullName, "Payment")
                            End If
                        ' A missing or unknown trn_type imports nothing: it is replied as a failure.
                        Case Else
                            ' A non-zero err keeps the success reply from being sent;
                            ' HandleFailedFile sends the error reply instead.
                            err = -1
                            sFailedReason = "Unknown trn_type: " & webhookObjectType
                            HandleFailedFile(OnlineFullDataSet, tfile.FullName, "Order")
                    End Select

                    WriteInfoLog("Finished processing file: " + tfile.FullName + vbCrLf)

                    ' Failures were already replied inside HandleFailedFile, so only success is
                    ' replied here. An exception thrown while the reply is built, such as CDbl on
                    ' empty text, lands in the Catch below and turns into an error reply.
                    If err = 0 Then
                        WriteInfoLog("Sending message back to server...")
                        ' send message to server
                        SendSuccessToServer(type)
                    End If

                    WriteInfoLog("Finished processing file: " + tfile.FullName + vbCrLf)
                Catch ex As Exception
                    ' Any exception in server mode fails the file, replies the error through
                    ' HandleFailedFile, and then tries a rollback.
                    WriteInfoLog(ex.ToString & vbCrLf)
                    sFailedReason = ex.ToString
                    HandleFailedFile(OnlineFullDataSet, CurrentOnlineFile, "Order")
                    Try
                        WriteInfoLog("Rolling back transaction  ....." & vbCrLf)
                        Company.EndTransaction(TorneVoCOM.BoWfTransOpt.wf_RollBack)

                    Catch exc As Exception
                        WriteInfoLog(exc.ToString & vbCrLf)
                    End Try

                End Try

            End If

            ' Reached only when no branch exited early and no exception reached the outer Catch.
            processStatus = statusCodes.Finish

        Catch ex As Exception
            WriteInfoLog(ex.ToString & vbCrLf)
            ' Reached mostly through failures outside the inner handlers, such as reading or
            ' decoding the command-line file.
            processStatus = statusCodes.ErrorStop

        Finally
            Try
                ' Runs on every exit path; any exception, such as one from a Company that was
                ' never initialised, is swallowed.
                Company.Disconnect()
                WriteInfoLog("disconnecting from SAP  ....." & vbCrLf)
            Catch ex As Exception

            End Try
            If doc IsNot Nothing Then

                ' Releases the runtime wrapper's hold on the COM object in doc, if one is set.
                Marshal.ReleaseComObject(doc)
            End If
            ' Forces a collection so that COM wrappers no longer referenced can be finalised
            ' before the process carries on.
            GC.Collect()
        End Try


    End Sub

    ''' <summary>
    ''' Builds a success TransactionResponse from the fields set during processing, serialises it to
    ''' XML, saves it as response.xml, and POSTs it to signalr_response_url. It does nothing in
    ''' scheduler mode.
    ''' </summary>
    Private Sub SendSuccessToServer(type As String)
        If Me.RunFromOnline Then
            Dim resp As New TransactionResponse()
            resp.Result = TransactionResponse.ResultType.OnlineResponse_Success

            ' The reply id is the decoded file name without its extension; for example,
            ' ".../abc.xml" gives "abc".
            resp.PepperiID = IO.Path.GetFileNameWithoutExtension(CurrentOnlineFile)

            Select Case type
                Case "transaction"
                    Dim status As String
                    ' sDocEntry is empty when sTxnNumber was already set before the lookup, or
                    ' when GetNewObjectCode returned nothing.
                    If sDocEntry <> "" Then
                        status = "created successfully"
                    Else
                        status = "<b><u>already exists</u></b>"
                    End If
                    resp.TxnNumber = Me.sTxnNumber
                    ' "{0:n}" formats with group separators and two decimals in the current
                    ' culture, so 1234.5 becomes "1,234.50". CDbl throws on empty or non-numeric
                    ' text.
                    resp.Message = "<h1><br><br><font color=green>Transaction " & status & " in SAP Business One! </font><br><br> Transaction Type: " & trnType & "<br>SAP Document Number: " & sTxnNumber & "<br>Tax Amount: " & String.Format("{0:n}", CDbl(sTaxAmount)) & "<br><font color=green><u>Total including Tax: " & String.Format("{0:n}", CDbl(sGrandTotal)) & "</u></font></h1>"
                Case "account"
                    ' ResponseAccountID is returned as both fields in an account reply.
                    resp.TxnNumber = ResponseAccountID
                    resp.Message = ResponseAccountID
                Case "activity"
                    resp.TxnNumber = ResponseActivityID
                    resp.Message = ResponseActivityID
                Case "payment"
                    resp.TxnNumber = ResponsePaymentID
                    resp.Message = ResponsePaymentID
            End Select

            ' The whole debug log is sent with its line breaks turned into <br> for HTML display.
            resp.DebugMessage = DebugLogText.Replace(vbCrLf, "<br>")

            Dim serializer As XmlSerializer = New XmlSerializer(resp.GetType())
            Dim myStringWriter = New ExtentedStringWriter(System.Text.Encoding.UTF8)
            serializer.Serialize(myStringWriter, resp)

            Dim result As String = myStringWriter.ToString()
            WriteDebugLog(result)
            WriteDebugLog(AppDomain.CurrentDomain.BaseDirectory & "response.xml")
            ' Overwritten on each success, in the application's base directory.
            File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "response.xml", result)

            SendXML(GetSettings("signalr_response_url", ""), result, "POST")
        End If
    End Sub

    ''' <summary>
    ''' Sends a failure TransactionResponse in online mode only. Empty arguments fall back to a
    ''' generic HTML message built from sFailedReason and to the plain debug log.
    ''' </summary>
    Private Sub SendErrorToServer(Optional ByVal message As String = "", Optional ByVal innerDebugMessage As String = "")

        If Me.RunFromOnline Then
            WriteInfoLog("Replying the error to online server...")

            Dim resp As New TransactionResponse()
            resp.TxnNumber = ""
            resp.Result = TransactionResponse.ResultType.OnlineResponse_Failure     'false
            ' HandleFailedFile passes "", so this branch puts sFailedReason into the reply.
            If message = "" Then
                resp.Message = "<h1><br><br><font color=red>SAP update failed.</font><br> Reason: <br>" & sFailedReason & "</h1>"
            Else
                resp.Message = message
            End If
            If innerDebugMessage = "" Then
                resp.DebugMessage = DebugLogText.Replace(vbCrLf, "<br>")
            Else
                ' Plugin debug text goes before the local log, and the combined text has its line
                ' breaks turned into <br>.
                resp.DebugMessage = (innerDebugMessage & vbCrLf & DebugLogText).Replace(vbCrLf, "<br>")
            End If

            'Compose the Webhook PepperiID from the CurrentOnlineFile (The GUID)
            resp.PepperiID = System.IO.Path.GetFileNameWithoutExtension(CurrentOnlineFile)

            Dim serializer As New XmlSerializer(resp.GetType())
            Dim myStringWriter = New ExtentedStringWriter(System.Text.Encoding.UTF8)
            serializer.Serialize(myStringWriter, resp)

            ' The same XML is written to test.xml in the current working directory, not in the
            ' base directory used for response.xml.
            Dim result As String = myStringWriter.ToString()
            'Save xml response file
            System.IO.File.WriteAllText("test.xml", result)

            'Send Error XML to the server - response string in the body
            SendXML(GetSettings("signalr_response_url", ""), result, "POST")

        End If

    End Sub

    ''' <summary>
    ''' Stamps sFailedReason on every row of the first table, if the file read into one, saves it
    ''' into the file and sends the error reply. Unless isDeadlockException is set, it then moves the file to the failed folder.
    ''' </summary>
    Private Sub HandleFailedFile(ds As DataSet, strFile As String, sType As String)

        ' A fresh column object is built each call; it is added only when the first table lacks a
        ' column with this name.
        Dim col As DataColumn
        col = New DataColumn
        col.ColumnName = "ErrorMessage"
        col.DataType = GetType(String)

        ' A file that did not read as a data set has no table: it is moved as it is.
        If ds.Tables.Count > 0 Then
            If Not ds.Tables(0).Columns.Contains(col.ColumnName) Then
                ds.Tables(0).Columns.Add(col)
            End If

            For Each row As DataRow In ds.Tables(0).Rows
                ' Every row of the first table gets the same reason text.
                row(col.ColumnName) = sFailedReason
            Next

            ' AcceptChanges before writing, then the file is overwritten in place with the inline
            ' schema, so the stamped copy is the one that gets moved.
            ds.AcceptChanges()
            ds.WriteXml(strFile, XmlWriteMode.WriteSchema)
        End If
        WriteInfoLog("Handling failed file: " + strFile)
        ' The error reply is sent before the move decision, so deadlocked files are replied to as
        ' well.
        SendErrorToServer("", "")


        If Not isDeadlockException Then
            If System.IO.Directory.Exists(AppDomain.CurrentDomain.BaseDirectory & "failed") = False Then
                System.IO.Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "failed")
            End If
            ' Copy with overwrite replaces an earlier failed file of the same name; the source is
            ' then deleted.
            File.Copy(strFile, AppDomain.CurrentDomain.BaseDirectory & "failed/" & Path.GetFileName(strFile), True)
            File.Delete(strFile)

            If Not RunFromOnline Then
                ' The external program is started only in scheduler mode, and a start failure is
                ' only logged.
                If File.Exists(GetFilePath(GetSettings("failed_exe", "\logger\SRLogManager.exe"))) Then
                    Try

                        System.Diagnostics.Process.Start(GetFilePath(GetSettings("failed_exe", "")))

                    Catch ex As Exception
                        WriteErrorLog(ex.ToString)
                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds a ProcessDate column to the first table, stamps every row with one shared timestamp,
    ''' and writes the file back with its schema. A data set with no table throws here, and the
    ''' caller's Catch then fails the file.
    ''' </summary>
    Private Sub AddProcessDate(ds As DataSet, sfile As String)

        Dim col As DataColumn
        col = New DataColumn
        col.ColumnName = "ProcessDate"
        col.DataType = GetType(Date)

        If Not ds.Tables(0).Columns.Contains(col.ColumnName) Then
            ds.Tables(0).Columns.Add(col)
        End If

        ' Captured once, so all rows of a file carry the same time.
        Dim dtNow As Date = Now
        For Each row As DataRow In ds.Tables(0).Rows

            row(col.ColumnName) = dtNow

        Next

        ds.AcceptChanges()
        ' Rewrites the source file in place, so a later read of the same file sees the stamp and
        ' the typed schema.
        ds.WriteXml(sfile, XmlWriteMode.WriteSchema)

    End Sub

End Class
