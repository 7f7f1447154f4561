' Builds and saves one incoming payment from a single imported record. A table of mapping rows
' pairs a source expression with a target field. AddNewPayment evaluates each source against the
' record's first data row and writes the result to the matching property of a payments business
' object. It then calls Add, and stores the new object's code in ResponsePaymentID for later use.
Option Explicit On
Imports System.Data
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports TorneVoCOM
Imports System.Security.Cryptography
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Add New"
    ''' <summary>
    ''' Returns the result of oPayments.Add, or -1 when Add throws; earlier conversion or lookup
    ''' errors are not caught here and reach the caller.
    ''' </summary>
    Private Function AddNewPayment(ByVal dsMappings As System.Data.DataSet, ByVal dsFile As System.Data.DataSet) As Integer
        Dim dtFile As DataTable = dsFile.Tables(0)
        ' Only the first row of the first table is read, so any further rows are ignored and an
        ' empty table raises an exception.
        Dim drValue As DataRow = dtFile.Rows(0)

        WriteInfoLog("inserting payment ....." & vbCrLf)

        Dim dtMapping As DataTable
        ' Online runs look up the mapping table by name, while other runs take whatever table is
        ' first in the mappings dataset.
        If RunFromOnline Then
            dtMapping = dsMappings.Tables("activity_mapping_table")
        Else
            dtMapping = dsMappings.Tables(0)
        End If
        Dim oPayments As TorneVoCOM.Payments
        ' The business object is created fresh for each call, so fields not named by any mapping
        ' row keep the object's own defaults.
        oPayments = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.oIncomingPayments)
        For Each oRow As DataRow In dtMapping.Rows
            Dim sSource As String = oRow("source").ToString.Trim
            ' The source expression is resolved against the data row, and the trimmed target
            ' decides which property receives the result.
            Dim sValue As String = getExpressionValue(sSource, drValue)

            Dim sTarget As String = oRow("target").ToString.Trim
            ' Targets are matched exactly and case-sensitively, so a target spelled differently
            ' from these cases falls through to the user-field branch. When two rows name the same
            ' target, the later row overwrites the earlier value.
            Select Case sTarget
                Case "CardCode"
                    ' Every branch skips empty values, so a blank source leaves the property
                    ' untouched instead of clearing it.
                    If sValue <> "" Then
                        WriteDebugLog("updating CardCode , name : " + sTarget + "  value: " + sValue)
                        oPayments.CardCode = sValue
                    End If
                Case "Remarks"
                    If sValue <> "" Then
                        WriteDebugLog("updating CardCode , name : " + sTarget + "  value: " + sValue)
                        oPayments.Remarks = sValue
                    End If
                Case "Invoices.DocEntry"
                    If sValue <> "" Then
                        WriteDebugLog("updating Invoices.DocEntry , name : " + sTarget + "  value: " + sValue)
                        ' All Invoices, CreditCards and Checks targets write to whichever line is
                        ' current, because no extra lines are added here; one record fills at most
                        ' one line of each.
                        oPayments.Invoices.DocEntry = CInt(sValue)
                    End If
                Case "Invoices.InvoiceType"
                    If sValue <> "" Then
                        WriteDebugLog("updating Invoices.InvoiceType , name : " + sTarget + "  value: " + sValue)
                        oPayments.Invoices.InvoiceType = CInt(sValue)
                    End If
                Case "CreditCards.CreditCard"
                    If sValue <> "" Then
                        WriteDebugLog("updating CreditCards.CreditCard , name : " + sTarget + "  value: " + sValue)
                        oPayments.CreditCards.CreditCard = CInt(sValue)
                    End If
                Case "CreditCards.CardValidUntil"
                    If sValue <> "" Then
                        WriteDebugLog("updating CreditCards.CardValidUntil , name : " + sTarget + "  value: " + sValue)
                        ' CDate, CInt and CDbl parse with the current culture and throw on text
                        ' they cannot convert.
                        oPayments.CreditCards.CardValidUntil = CDate(sValue)
                    End If
                Case "CreditCards.CreditCardNumber"
                    If sValue <> "" Then
                        ' The logged card number is masked so that only the last four characters
                        ' show. For example, "1234567812345678" logs as twelve asterisks followed
                        ' by "5678", and a value of four characters or fewer logs as "****".
                        WriteDebugLog("updating CreditCards.CreditCardNumber , name : " + sTarget + "  value: " + If(sValue.Length > 4, New String("*"c, sValue.Length - 4) + sValue.Substring(sValue.Length - 4), "****"))
                        oPayments.CreditCards.CreditCardNumber = sValue
                    End If
                Case "CreditCards.CreditSum"
                    If sValue <> "" Then
                        WriteDebugLog("updating CreditCards.CreditSum , name : " + sTarget + "  value: " + sValue)
                        oPayments.CreditCards.CreditSum = CDbl(sValue)
                    End If
                Case "CreditCards.VoucherNum"
                    If sValue <> "" Then
                        WriteDebugLog("updating CreditCards.VoucherNum , name : " + sTarget + "  value: " + sValue)
                        oPayments.CreditCards.VoucherNum = sValue
                    End If
                Case "Checks.CheckAccount"
                    If sValue <> "" Then
                        WriteDebugLog("updating Checks.CheckAccount , name : " + sTarget + "  value: " + sValue)
                        oPayments.Checks.CheckAccount = sValue
                    End If
                Case "Checks.BankCode"
                    If sValue <> "" Then
                        WriteDebugLog("updating Checks.BankCode , name : " + sTarget + "  value: " + sValue)
                        oPayments.Checks.BankCode = sValue
                    End If
                Case "Checks.Branch"
                    If sValue <> "" Then
                        WriteDebugLog("updating Checks.Branch , name : " + sTarget + "  value: " + sValue)
                        oPayments.Checks.Branch = sValue
                    End If
                Case "Checks.CheckNumber"
                    If sValue <> "" Then
                        WriteDebugLog("updating Checks.CheckNumber , name : " + sTarget + "  value: " + sValue)
                        oPayments.Checks.CheckNumber = CInt(sValue)
                    End If
                Case "Checks.CheckSum"
                    If sValue <> "" Then
                        WriteDebugLog("updating Checks.CheckSum , name : " + sTarget + "  value: " + sValue)
                        oPayments.Checks.CheckSum = CDbl(sValue)
                    End If
                Case "Checks.Details"
                    If sValue <> "" Then
                        WriteDebugLog("updating Checks.Details , name : " + sTarget + "  value: " + sValue)
                        oPayments.Checks.Details = sValue
                    End If
                Case "Checks.DueDate"
                    If sValue <> "" Then
                        WriteDebugLog("updating Checks.DueDate , name : " + sTarget + "  value: " + sValue)
                        oPayments.Checks.DueDate = CDate(sValue)
                    End If
                Case Else
                    If sValue <> "" Then
                        WriteDebugLog("updating UDF , name : " + sTarget + "  value: " + sValue)
                        ' Any unlisted target is treated as a user-field name; a name the object
                        ' does not define makes Item fail.
                        oPayments.UserFields.Item(sTarget).Value = sValue
                    End If
            End Select
        Next

        Dim iRes As Integer
        Try
            iRes = oPayments.Add
            Try
                ' Failures while fetching the new code are swallowed, so the Add result still
                ' decides the return value.
                Company.GetNewObjectCode(ResponsePaymentID)
                WriteDebugLog("new payment code: " + ResponsePaymentID)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' -1 marks an exception from Add itself, as distinct from a non-zero code that Add
            ' returns.
            iRes = -1
            WriteDebugLog("error while creating payment: " + ex.ToString)
        End Try

        Return iRes
    End Function

#End Region

End Class
