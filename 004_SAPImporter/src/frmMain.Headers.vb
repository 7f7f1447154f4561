' Builds the header of one ERP document object from a single source row. InsertHeaders first
' decides the document kind and status. In file runs they come from a "doctype" table in the
' imported data set; in online runs they come from the webhook object type and saved settings. It
' then creates the matching business object in the shared doc field and records its table name in
' trnTable. Finally it walks the header mapping rows, evaluating each source expression against
' the row and assigning the result to the document property or user-defined field named by the
' target. The method never calls Add on the document.
Imports System.Deployment.Application
Imports TorneVoCOM
Imports System.Text.RegularExpressions
Imports SAP_Importer.PepperiConnectFileUtils


Partial Public Class frmMain
    Inherits Form


    ''' <summary>
    ''' Fills the header of a new document from row, using dsHeaders for the type, the status and
    ''' the field map. It writes the class-level trnType, trnTable and doc. If the type or status
    ''' matches none of the cases below, trnTable and doc keep whatever they held before, and the
    ''' mapping loop writes into that object. Conversions such as CInt, CDbl and CDate throw on text
    ''' they cannot parse, and the exception leaves the method.
    ''' </summary>
    Private Sub InsertHeaders(ByVal row As DataRow, ByVal dsHeaders As DataSet)
        Dim trnDocSubType As String
        Dim trnDocStatus As String
        Dim dtHeaders As DataTable

        ' File runs read the type and status from the first row of the "doctype" table (columns 0
        ' and 1) and take the field map from the "headers" table. Online runs take the type and
        ' status from the webhook and the settings, and use "header_map_table" as the map.
        If RunFromOnline = False Then
            Dim doctype As DataTable = dsHeaders.Tables("doctype")
            ' CRLF is stripped and spaces trimmed before use. trnType keeps the file's casing
            ' while the lower-cased copy drives the Select below; for example "Sales Order" plus
            ' CRLF gives trnType "Sales Order" and subtype "sales order".
            trnType = doctype.Rows(0).Item(0).ToString.Replace(vbCrLf, "").Trim()
            trnDocSubType = trnType.ToLower
            trnDocStatus = doctype.Rows(0).Item(1).ToString.Replace(vbCrLf, "").Trim.ToLower
            dtHeaders = dsHeaders.Tables("headers")


        Else
            ' The webhook object type arrives as a numeric code. A non-blank force_trn_type
            ' setting replaces it entirely. That setting may hold one of the codes below or a type
            ' name such as "purchase order", which must already be lower case because it passes
            ' through the Select unchanged.
            trnDocSubType = webhookObjectType
            If GetSettings("force_trn_type", "").Trim <> "" Then
                trnDocSubType = GetSettings("force_trn_type", "")
            End If
            ' The wizard saves trn_status as "Regular" or "Draft"; it is lower-cased as the file runs do.
            trnDocStatus = GetSettings("trn_status", "").ToLower
            ' Translates the numeric codes into the same type names that file runs use, so a
            ' single dispatch below serves both modes. For example "102" becomes "invoice" and,
            ' after upper-casing, trnType "INVOICE". A code not listed stays as it is and so
            ' matches no document case.
            Select Case trnDocSubType
                Case "82"
                    trnDocSubType = "sales order"
                Case "96"
                    trnDocSubType = "return"
                Case "99"
                    trnDocSubType = "quotation"
                Case "102"
                    trnDocSubType = "invoice"
                Case "105"
                    trnDocSubType = "delivery note"
                Case "164"
                    trnDocSubType = "inventory transfer request"
                Case "166"
                    trnDocSubType = "stock transfer"
                Case "176"
                    trnDocSubType = "credit note"

            End Select

            trnType = trnDocSubType.ToUpper

            dtHeaders = dsHeaders.Tables("header_map_table")

        End If

        ' Each type picks the ERP table and business object. Status "regular" creates the document
        ' object itself; "draft" creates a Drafts object whose DocObjectCode marks the kind it
        ' will become, and every draft shares table ODRF. Any other status leaves doc and trnTable
        ' untouched. The purchase, service call, purchase return and "changing" cases are reached
        ' only from file runs or through force_trn_type, since the online code table never
        ' produces those names.
        Select Case trnDocSubType
            Case "sales order"
                If trnDocStatus = "regular" Then
                    trnTable = "ORDR"
                    doc = Company.GetBusinessObject(BoObjectTypes.oOrders)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oOrders
                End If
            Case "quotation"
                If trnDocStatus = "regular" Then
                    trnTable = "OQUT"
                    doc = Company.GetBusinessObject(BoObjectTypes.oQuotations)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oQuotations
                End If
            Case "return"
                If trnDocStatus = "regular" Then
                    trnTable = "ORDN"
                    doc = Company.GetBusinessObject(BoObjectTypes.oReturns)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oReturns
                End If
            Case "invoice"
                If trnDocStatus = "regular" Then
                    trnTable = "OINV"
                    doc = Company.GetBusinessObject(BoObjectTypes.oInvoices)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oInvoices
                End If
            Case "delivery note"
                If trnDocStatus = "regular" Then
                    trnTable = "ODLN"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDeliveryNotes)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oDeliveryNotes
                End If
            Case "purchase order"
                If trnDocStatus = "regular" Then
                    trnTable = "OPOR"
                    doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseOrders)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oPurchaseOrders
                End If
            Case "purchase invoice"
                If trnDocStatus = "regular" Then
                    trnTable = "OPCH"
                    doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseInvoices)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oPurchaseInvoices
                End If
            Case "purchase request"
                If trnDocStatus = "regular" Then
                    doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseRequest)
                    trnTable = "OPRQ"
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oPurchaseRequest
                End If
            Case "purchase quotation"
                If trnDocStatus = "regular" Then
                    trnTable = "OPQT"
                    doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseQuotations)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oPurchaseQuotations
                End If
            Case "stock transfer"
                If trnDocStatus = "regular" Then
                    trnTable = "OWTR"
                    doc = Company.GetBusinessObject(BoObjectTypes.oStockTransfer)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oStockTransfer
                End If
            Case "inventory transfer request"
                If trnDocStatus = "regular" Then
                    trnTable = "OWTQ"
                    doc = Company.GetBusinessObject(BoObjectTypes.oInventoryTransferRequest)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oInventoryTransferRequest
                End If
            Case "service call"
                If trnDocStatus = "regular" Then
                    trnTable = "OSCL"
                    doc = Company.GetBusinessObject(BoObjectTypes.oServiceCalls)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oServiceCalls
                End If
            Case "purchase return"
                If trnDocStatus = "regular" Then
                    trnTable = "ORPD"
                    doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseReturns)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oPurchaseReturns
                End If
            Case "credit note"
                If trnDocStatus = "regular" Then
                    trnTable = "ORIN"
                    doc = Company.GetBusinessObject(BoObjectTypes.oCreditNotes)
                ElseIf trnDocStatus = "draft" Then
                    trnTable = "ODRF"
                    doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                    doc.DocObjectCode = BoObjectTypes.oCreditNotes
                End If
            ' "changing" lets each row carry its own type. The type is first looked up through the
            ' header map with GetSourceValueFromRow, defaulting to "sales order". A DocType column
            ' on the row itself overrides even that. The status is looked up per row only when the
            ' run-level status is blank, so a file whose doctype table gives a status applies it
            ' to every row.
            Case "changing"
                trnDocSubType = GetSourceValueFromRow(dtHeaders, row, "DocType", "Type", "sales order").ToLower

                If trnDocStatus = "" Then
                    trnDocStatus = GetSourceValueFromRow(dtHeaders, row, "DocStatus", "DocStatus", "").ToLower
                End If

                If row.Table.Columns.Contains("DocType") Then
                    trnDocSubType = row.Item("DocType").ToString().Replace(vbCrLf, "").Trim.ToLower
                End If

                ' Uses the same type and status table as the outer Select, without a "changing"
                ' case of its own. A row type that is not listed leaves doc and trnTable as they
                ' were.
                Select Case trnDocSubType
                    Case "sales order"
                        If trnDocStatus = "regular" Then
                            trnTable = "ORDR"
                            doc = Company.GetBusinessObject(BoObjectTypes.oOrders)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oOrders

                        End If
                    Case "quotation"
                        If trnDocStatus = "regular" Then
                            trnTable = "OQUT"
                            doc = Company.GetBusinessObject(BoObjectTypes.oQuotations)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oQuotations

                        End If
                    Case "return"
                        If trnDocStatus = "regular" Then
                            trnTable = "ORDN"
                            doc = Company.GetBusinessObject(BoObjectTypes.oReturns)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oReturns

                        End If
                    Case "invoice"
                        If trnDocStatus = "regular" Then
                            trnTable = "OINV"
                            doc = Company.GetBusinessObject(BoObjectTypes.oInvoices)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oInvoices

                        End If
                    Case "purchase order"
                        If trnDocStatus = "regular" Then
                            trnTable = "OPOR"
                            doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseOrders)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oPurchaseOrders

                        End If
                    Case "purchase invoice"
                        If trnDocStatus = "regular" Then
                            trnTable = "OPCH"
                            doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseInvoices)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oPurchaseInvoices

                        End If
                    Case "purchase request"
                        If trnDocStatus = "regular" Then
                            trnTable = "OPRQ"
                            doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseRequest)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oPurchaseRequest

                        End If
                    Case "purchase quotation"
                        If trnDocStatus = "regular" Then
                            trnTable = "OPQT"
                            doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseQuotations)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oPurchaseQuotations

                        End If
                    Case "purchase return"
                        If trnDocStatus = "regular" Then
                            trnTable = "ORPD"
                            doc = Company.GetBusinessObject(BoObjectTypes.oPurchaseReturns)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oPurchaseReturns

                        End If
                    Case "delivery note"
                        If trnDocStatus = "regular" Then
                            trnTable = "ODLN"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDeliveryNotes)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oDeliveryNotes

                        End If
                    Case "service call"
                        If trnDocStatus = "regular" Then
                            trnTable = "OSCL"
                            doc = Company.GetBusinessObject(BoObjectTypes.oServiceCalls)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oServiceCalls

                        End If
                    Case "stock transfer"
                        If trnDocStatus = "regular" Then
                            trnTable = "OWTR"
                            doc = Company.GetBusinessObject(BoObjectTypes.oStockTransfer)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oStockTransfer
                        End If
                    Case "inventory transfer request"
                        If trnDocStatus = "regular" Then
                            trnTable = "OWTQ"
                            doc = Company.GetBusinessObject(BoObjectTypes.oInventoryTransferRequest)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oInventoryTransferRequest
                        End If

                    Case "credit note"
                        If trnDocStatus = "regular" Then
                            trnTable = "ORIN"
                            doc = Company.GetBusinessObject(BoObjectTypes.oCreditNotes)
                        ElseIf trnDocStatus = "draft" Then
                            trnTable = "ODRF"
                            doc = Company.GetBusinessObject(BoObjectTypes.oDrafts)
                            doc.DocObjectCode = BoObjectTypes.oCreditNotes

                        End If

                End Select
        End Select
        ' Header map rows are applied in table order, so when two rows touch the same property the
        ' later one wins. For instance, a "HandWritten" row placed after "DocNum" can undo the
        ' manual numbering that DocNum switches on. Targets are trimmed, but source expressions go
        ' to getExpressionValue exactly as stored.
        For Each rw As DataRow In dtHeaders.Rows
            Dim exp As String = rw.Item("source")
            Dim target As String = rw.Item("target").ToString.Trim
            Dim sourceValue As String = getExpressionValue(exp, row)
            WriteDebugLog("target: " & target & " source value: " & sourceValue)

            Select Case target
                ' Mapping a DocNum forces manual numbering. The value is first looked up in
                ' trnTable, so a number already used there is not reused; for drafts that table is
                ' ODRF. Single quotes are doubled so the value stays inside the SQL string
                ' literal.
                Case "DocNum"
                    doc.HandWritten = BoYesNoEnum.tYES
                    Dim Recset As Recordset = Company.GetBusinessObject(BoObjectTypes.BoRecordset)
                    Dim safeValue As String = sourceValue.Replace("'", "''")
                    ' Checks whether this number already exists in the document's own table
                    ' (trnTable) before using it.
                    Dim sql = "SELECT DocNum FROM " & trnTable & " WHERE DocNum = '" & safeValue & "'"
                    ' HANA needs the column written as a quoted identifier qualified by the table,
                    ' such as TABLE."DocNum"; other servers accept the plain form built above.
                    If Company.DbServerType = BoDataServerTypes.dst_HANADB Then
                        sql = "SELECT " & trnTable & ".""DocNum"" FROM " & trnTable & " WHERE " & trnTable & ".""DocNum"" = '" & safeValue & "'"
                    End If
                    WriteDebugLog("running SQL statement :  " & sql)
                    Recset.DoQuery(sql)

                    ' On a clash, the replacement is the old number, then a "0", then two digits
                    ' from a random GUID hash. With "1234" and a hash of 583921, Substring(1, 2)
                    ' gives "83", so the number becomes "1234083". With a negative hash such as
                    ' -1837, index 0 holds the minus sign and the digits taken are "18".
                    If Recset.RecordCount > 0 Then
                        WriteInfoLog("Doc Num Exists! : " & sourceValue & vbCrLf)
                        Dim newNumber = sourceValue & "0" & Guid.NewGuid.GetHashCode().ToString.Substring(1, 2)
                        ' Where the result passes Int32 range (a taken number of eight or more
                        ' digits, or a large one of seven), the ERP numbers the document itself.
                        Dim docNum As Integer
                        If Integer.TryParse(newNumber, docNum) Then
                            WriteInfoLog("Inserting New Number : " & newNumber & vbCrLf)
                            doc.DocNum = docNum
                        Else
                            doc.HandWritten = BoYesNoEnum.tNO
                        End If
                    Else

                        ' With no clash the number is used as given; CInt throws if the text is
                        ' not numeric.
                        doc.DocNum = CInt(sourceValue)
                    End If
                Case "NumAtCard"
                    If sourceValue <> "" Then
                        doc.NumAtCard = sourceValue
                    End If
                ' Any non-blank value, even "N" or "0", switches manual numbering on; only a blank
                ' value turns it off.
                Case "HandWritten"
                    If sourceValue <> "" Then
                        doc.HandWritten = BoYesNoEnum.tYES
                    Else
                        doc.HandWritten = BoYesNoEnum.tNO
                    End If
                ' Numeric targets such as Series, SalesPersonCode, PaymentGroupCode,
                ' DocumentsOwner and the branch fields are skipped when blank, so the document
                ' keeps its own default. Otherwise the text goes through CInt.
                Case "Series"
                    If sourceValue <> "" Then
                        doc.Series = CInt(sourceValue)
                    End If
                ' A blank customer code falls back to PepperiId. When both are blank, the
                ' exception stops the header fill, because a document cannot be built without a
                ' customer.
                Case "CardCode"
                    If sourceValue = "" Then
                        If PepperiId <> "" Then
                            doc.CardCode = PepperiId
                        Else
                            Throw New Exception("Customer ERP code is Empty!")
                        End If
                    Else
                        doc.CardCode = sourceValue

                    End If
                ' CardName, DocDate and DocDueDate are assigned without a blank check. A blank
                ' CardName is written as an empty string, while CDate throws on an empty date, so
                ' date mappings must always yield a value.
                Case "CardName"
                    doc.CardName = sourceValue
                Case "DocDate"
                    doc.DocDate = CDate(sourceValue)
                Case "DocDueDate"
                    doc.DocDueDate = CDate(sourceValue)
                Case "SalesPersonCode"
                    If sourceValue <> "" Then
                        doc.SalesPersonCode = CInt(sourceValue)
                    End If
                ' Both "0" and blank are skipped, leaving the document's own discount. For
                ' example, "0" does nothing while "5.5" sets 5.5 percent. CDbl reads the text with
                ' the current culture's decimal separator.
                Case "DiscountPercent"
                    If sourceValue <> "0" And sourceValue <> "" Then
                        doc.DiscountPercent = CDbl(sourceValue)
                    End If
                Case "Comments"
                    If sourceValue <> "" Then
                        doc.Comments = sourceValue
                    End If
                Case "PaymentGroupCode"
                    If sourceValue <> "" Then
                        doc.PaymentGroupCode = CInt(sourceValue)
                    End If
                Case "FromWarehouse"
                    If sourceValue <> "" Then
                        doc.FromWarehouse = sourceValue
                    End If

                Case "ToWarehouse"
                    If sourceValue <> "" Then
                        doc.ToWarehouse = sourceValue
                    End If

                Case "Address"
                    If sourceValue <> "" Then
                        doc.Address = sourceValue
                    End If

                Case "Address2"
                    If sourceValue <> "" Then
                        doc.Address2 = sourceValue
                    End If


                Case "AgentCode"
                    If sourceValue <> "" Then
                        doc.AgentCode = sourceValue
                    End If


                ' Totals are written straight from the source when mapped. A blank value leaves
                ' them to the document's own calculation.
                Case "DocTotal"
                    If sourceValue <> "" Then
                        doc.DocTotal = CDbl(sourceValue)
                    End If

                Case "DocTotalFc"
                    If sourceValue <> "" Then
                        doc.DocTotalFc = CDbl(sourceValue)
                    End If

                ' Pick and Rounding work as flags: any non-blank value means yes and a blank value
                ' means no.
                Case "Pick"
                    If sourceValue <> "" Then
                        doc.Pick = BoYesNoEnum.tYES
                    Else
                        doc.Pick = BoYesNoEnum.tNO
                    End If

                Case "Rounding"
                    If sourceValue <> "" Then
                        doc.Rounding = BoYesNoEnum.tYES
                    Else
                        doc.Rounding = BoYesNoEnum.tNO
                    End If
                Case "RoundingDiffAmount"
                    If sourceValue <> "" Then
                        doc.RoundingDiffAmount = CDbl(sourceValue)
                    End If

                ' Only the three words below are recognised; any other non-blank value leaves
                ' Printed unchanged.
                Case "Printed"
                    If sourceValue <> "" Then
                        Select Case sourceValue
                            Case "Amended"
                                doc.Printed = PrintStatusEnum.psAmended
                            Case "No"
                                doc.Printed = PrintStatusEnum.psNo
                            Case "Yes"
                                doc.Printed = PrintStatusEnum.psYes
                        End Select
                    End If
                Case "ShipToCode"
                    If sourceValue <> "" Then
                        doc.ShipToCode = sourceValue
                    End If

                Case "PayToCode"
                    If sourceValue <> "" Then
                        doc.PayToCode = sourceValue
                    End If

                Case "DocCurrency"
                    If sourceValue <> "" Then
                        doc.DocCurrency = sourceValue
                    End If


                ' All expense targets share one expense line. The first of them to carry a value
                ' adds the line when the collection is empty, and every later expense target
                ' writes to that same current line. A map can therefore describe a single expense
                ' line per document.
                Case "VatGroup"
                    If sourceValue <> "" Then
                        If doc.Expenses.Count = 0 Then
                            WriteDebugLog("adding expenses object")
                            doc.Expenses.Add()
                        End If
                        doc.Expenses.VatGroup = sourceValue
                        WriteDebugLog("adding expenses vat group: " & sourceValue)

                    End If
                Case "ExpenseCode"
                    If sourceValue <> "" Then
                        If doc.Expenses.Count = 0 Then
                            WriteDebugLog("adding expenses object")
                            doc.Expenses.Add()
                        End If
                        doc.Expenses.ExpenseCode = CInt(sourceValue)
                        WriteDebugLog("adding expenses ExpenseCode: " & sourceValue)
                    End If
                Case "LineTotal"
                    If sourceValue <> "" Then
                        If doc.Expenses.Count = 0 Then
                            WriteDebugLog("adding expenses object")
                            doc.Expenses.Add()
                        End If
                        doc.Expenses.LineTotal = CDbl(sourceValue)
                        WriteDebugLog("adding expenses LineTotal: " & sourceValue)

                    End If

                ' TaxCode is the tax code as it stands, such as "VAT17".
                Case "TaxCode"
                    If sourceValue <> "" Then
                        If doc.Expenses.Count = 0 Then doc.Expenses.Add()
                        doc.Expenses.TaxCode = sourceValue

                    End If

                Case "Project"
                    If sourceValue <> "" Then
                        If doc.Expenses.Count = 0 Then doc.Expenses.Add()
                        doc.Expenses.Project = sourceValue
                    End If

                Case "Remarks"
                    If sourceValue <> "" Then
                        If doc.Expenses.Count = 0 Then doc.Expenses.Add()
                        doc.Expenses.Remarks = sourceValue
                    End If

                Case "DocumentsOwner"
                    If sourceValue <> "" Then
                        doc.DocumentsOwner = CInt(sourceValue)
                    End If

                ' Codes "0" to "4" map in order to the update types below; any other text leaves
                ' the property unchanged.
                Case "WareHouseUpdateType"
                    If sourceValue <> "" Then
                        Select Case sourceValue
                            Case "0"
                                doc.WareHouseUpdateType = TorneVoCOM.BoDocWhsUpdateTypes.dwh_No
                            Case "1"
                                doc.WareHouseUpdateType = TorneVoCOM.BoDocWhsUpdateTypes.dwh_OrdersFromVendors
                            Case "2"
                                doc.WareHouseUpdateType = TorneVoCOM.BoDocWhsUpdateTypes.dwh_CustomerOrders
                            Case "3"
                                doc.WareHouseUpdateType = TorneVoCOM.BoDocWhsUpdateTypes.dwh_Consignment
                            Case "4"
                                doc.WareHouseUpdateType = TorneVoCOM.BoDocWhsUpdateTypes.dwh_Stock
                        End Select
                    End If

                ' Both spellings of the target are accepted and fill the same property.
                Case "RequriedDate", "RequiredDate"
                    If sourceValue <> "" Then
                        doc.RequriedDate = CDate(sourceValue)
                    End If


                Case "RequesterBranch"
                    If sourceValue <> "" Then
                        doc.RequesterBranch = CInt(sourceValue)
                    End If

                Case "BPL_IDAssignedToInvoice"
                    If sourceValue <> "" Then
                        doc.BPL_IDAssignedToInvoice = CInt(sourceValue)
                    End If

                Case "PaymentMethod"
                    If sourceValue <> "" Then
                        doc.PaymentMethod = sourceValue
                    End If
                ' A non-blank value is passed through CInt and assigned as the flag's numeric
                ' value, so it must be numeric text. A blank value sets tNO.
                Case "Confirmed"
                    If sourceValue <> "" Then
                        doc.Confirmed = CInt(sourceValue)
                    Else
                        doc.Confirmed = BoYesNoEnum.tNO
                    End If

                Case "PickRemark"
                    If sourceValue <> "" Then
                        doc.PickRemark = sourceValue

                    End If
                ' Any other target is treated as the name of a user-defined field on the document
                ' and receives the raw text. If the field name is unknown or the value is
                ' rejected, the failure is logged with the company's last error description and
                ' then rethrown, which ends the header fill. A blank value skips the field, so its
                ' default stays.
                Case Else

                    If sourceValue <> "" Then
                        WriteDebugLog("updating UDF field name: " & rw.Item("target").ToString & " value: " & sourceValue)
                        Try
                            doc.UserFields.Fields.Item(rw.Item("target").ToString).Value = sourceValue
                        Catch ex As Exception
                            WriteErrorLog("update UDF failed. reason: " & ex.ToString)
                            WriteErrorLog("sap company last error: " & Company.GetLastErrorDescription())
                            Throw ex
                        End Try
                    Else
                        WriteDebugLog("value is blank for UDF field : " & target & " UDF was not updated")
                    End If
            End Select
        Next


    End Sub



End Class
