' Imports one activity record from a parsed import file into the business system through the
' shared Company connection. AddNewActivity takes the first row of the file's first table, looks
' up an existing activity by the row's ExternalID, and applies each mapping row (a source
' expression and a target property name) to a Contacts object. It then adds or updates that
' object. On success the file goes to HandleFileAfterProcess; on failure the connection's last
' error is kept in sFailedReason and the file goes to HandleFailedFile.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports PrintOrders
Imports GPCommon
Imports SQLCloudPlugin
Imports SAP_Importer.Common


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the add or update result code, where 0 means success; the caller can treat any other
    ''' value as a failed import.
    ''' </summary>
    Private Function AddNewActivity(ByVal dtMappings As DataTable, ByVal dsFile As DataSet, ByVal docFile As FileInfo) As Integer

        Dim SourceTable As DataTable = dsFile.Tables(0)
        ' Only the first row is imported, and an empty table makes this indexer throw before
        ' anything is logged.
        Dim orderRow As DataRow = SourceTable.Rows(0)


        WriteInfoLog("inserting activity ....." & vbNewLine)
        ' A null ExternalID becomes an empty string, which later means there is no lookup and the
        ' activity is always added as new.
        Dim objID As String = IIf(IsDBNull(orderRow("ExternalID")), "", orderRow("ExternalID").ToString)
        Dim rs As TorneVoCOM.Recordset = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.BoRecordset)

        Dim sSQL As String = ""
        Dim nID As Integer = 0
        ' A non-numeric ID leaves nID at 0, so "A12" produces a lookup for ClgCode = 0 and not a
        ' parse error.
        Integer.TryParse(objID, nID)

        sSQL = "SELECT ClgCode FROM OCLG where ClgCode = " & nID.ToString
        ' HANA needs quoted, case-sensitive identifiers, so the same query is rebuilt with quoted
        ' names for that server type.
        If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
            sSQL = "SELECT OCLG.""ClgCode"" FROM OCLG WHERE OCLG.""ClgCode"" = " & nID.ToString
        End If
        WriteDebugLog("running SQL statement :  " & sSQL)
        ' The query runs only when an ID was supplied; otherwise the recordset stays unexecuted.
        If objID <> "" Then
            rs.DoQuery(sSQL)
        End If

        Dim objActivity As TorneVoCOM.Contacts = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.oContacts)

        ' The existing activity is loaded only when the lookup found a row, so the mapped values
        ' below overwrite its fields instead of starting from a blank object.
        If objID <> "" And rs.RecordCount > 0 Then
            objActivity.GetByKey(CInt(objID))
        End If

        For Each r As DataRow In dtMappings.Rows

            Dim source As String = r("source")
            ' Each mapping is evaluated against the order row, so the source may be an expression
            ' and not just a column name.
            Dim value As String = getExpressionValue(source, orderRow)
            Dim target As String = r("target")
            Select Case target
                Case "Activity"


                    ' Matching ignores case, and any other text, including an empty value, falls
                    ' back to cn_Other.
                    Select Case LCase(value)
                        Case "meeting"
                            objActivity.Activity = TorneVoCOM.BoActivities.cn_Meeting
                        Case "note"
                            objActivity.Activity = TorneVoCOM.BoActivities.cn_Note
                        Case "conversation"
                            objActivity.Activity = TorneVoCOM.BoActivities.cn_Conversation
                        Case "campaign"
                            objActivity.Activity = TorneVoCOM.BoActivities.cn_Campaign
                        Case "task"
                            objActivity.Activity = TorneVoCOM.BoActivities.cn_Task
                        Case Else
                            objActivity.Activity = TorneVoCOM.BoActivities.cn_Other
                    End Select

                Case "ActivityType"

                    ' Numeric and date targets are skipped when empty, which keeps an existing
                    ' activity's value on update; a non-empty value that is not a number or date
                    ' makes CInt, CDbl or CDate throw.
                    If value <> "" Then
                        objActivity.ActivityType = CInt(value)
                    End If
                Case "CardCode"

                    objActivity.CardCode = value
                Case "ContactDate"

                    ' An empty ContactDate defaults to the current time, unlike the other date
                    ' fields, which are left untouched.
                    objActivity.ContactDate = If(value = "", Now, CDate(value))
                Case "Details"

                    objActivity.Details = value
                Case "Notes"

                    objActivity.Notes = value
                Case "Subject"

                    If value <> "" Then
                        objActivity.Subject = CInt(value)
                    End If
                Case "Closed"

                    ' Only "yes" closes the activity and stamps CloseDate with now; every other
                    ' value, even empty, reopens it.
                    Select Case LCase(value)
                        Case "yes"
                            objActivity.Closed = TorneVoCOM.BoYesNoEnum.tYES
                            objActivity.CloseDate = Now
                        Case Else
                            objActivity.Closed = TorneVoCOM.BoYesNoEnum.tNO
                    End Select
                Case "City"
                    If value <> "" Then
                        objActivity.City = value
                    End If
                Case "ContactPersonCode"
                    If value <> "" Then
                        objActivity.ContactPersonCode = CInt(value)
                    End If
                Case "Country"
                    If value <> "" Then
                        objActivity.Country = value
                    End If
                Case "Duration"
                    If value <> "" Then
                        objActivity.Duration = CDbl(value)
                    End If
                Case "DurationType"

                    ' Unrecognised unit names leave DurationType as it was, so a misspelt unit
                    ' does not raise an error.
                    Select Case LCase(value)
                        Case "days"
                            objActivity.DurationType = TorneVoCOM.BoDurations.du_Days
                        Case "hours"
                            objActivity.DurationType = TorneVoCOM.BoDurations.du_Hours
                        Case "minutes"
                            objActivity.DurationType = TorneVoCOM.BoDurations.du_Minuts
                    End Select

                Case "EndDuedate"

                    If value <> "" Then
                        objActivity.EndDuedate = CDate(value)
                    End If
                Case "EndTime"
                    If value <> "" Then
                        objActivity.EndTime = CDate(value)
                    End If
                Case "Fax"
                    objActivity.Fax = value
                Case "HandledBy"
                    If value <> "" Then
                        objActivity.HandledBy = CInt(value)
                        WriteDebugLog("updated the HandledBy Field . Value : " & value)
                    End If

                Case "Personalflag"

                    ' Unlike the other targets, this reads the raw column named by source and not
                    ' the expression result, so source must be a real column name here; only "1"
                    ' sets the flag.
                    Dim sVal As String = IIf(IsDBNull(orderRow(source)), "", orderRow(source).ToString)
                    If sVal = "1" Then
                        objActivity.Personalflag = TorneVoCOM.BoYesNoEnum.tYES
                    Else
                        objActivity.Personalflag = TorneVoCOM.BoYesNoEnum.tNO
                    End If


                Case "Phone"
                    objActivity.Phone = value

                Case "Priority"

                    Select Case LCase(value)
                        Case "high"
                            objActivity.Priority = TorneVoCOM.BoMsgPriorities.pr_High
                        Case "low"
                            objActivity.Priority = TorneVoCOM.BoMsgPriorities.pr_Low
                        Case "normal"
                            objActivity.Priority = TorneVoCOM.BoMsgPriorities.pr_Normal
                    End Select

                Case "Recontact"

                    If value <> "" Then
                        objActivity.Recontact = CDate(value)
                    End If
                Case "Reminder"

                    ' Only the exact string "1" turns the reminder on; "yes" or "true" turns it
                    ' off.
                    If value = "1" Then
                        objActivity.Reminder = TorneVoCOM.BoYesNoEnum.tYES
                    Else
                        objActivity.Reminder = TorneVoCOM.BoYesNoEnum.tNO
                    End If

                Case "ReminderPeriod"

                    If value <> "" Then
                        objActivity.ReminderPeriod = CDbl(value)
                    End If
                Case "ReminderType"

                    Select Case LCase(value)
                        Case "days"
                            objActivity.ReminderType = TorneVoCOM.BoDurations.du_Days
                        Case "hours"
                            objActivity.ReminderType = TorneVoCOM.BoDurations.du_Hours
                        Case "minutes"
                            objActivity.ReminderType = TorneVoCOM.BoDurations.du_Minuts
                    End Select

                Case "Room"

                    If value <> "" Then
                        objActivity.Room = value
                    End If
                Case "SalesEmployee"

                    If value <> "" Then
                        objActivity.SalesEmployee = CInt(value)
                    End If
                Case "Street"

                    If value <> "" Then
                        objActivity.Street = value
                    End If

                Case "Tentativeflag"

                    ' This flag can only be switched on here; a value other than "1" leaves
                    ' whatever was already stored.
                    If value = "1" Then
                        objActivity.Tentativeflag = TorneVoCOM.BoYesNoEnum.tYES
                    End If
                Case "Status"
                    If value <> "" Then
                        objActivity.Status = CInt(value)
                    End If
                Case "StartDate"

                    If value <> "" Then
                        objActivity.StartDate = CDate(value)
                    End If
                Case "StartTime"
                    If value <> "" Then
                        objActivity.StartTime = CDate(value)
                    End If
                Case "DocEntry"
                    If value <> "" Then
                        objActivity.DocEntry = value
                    End If
                Case "DocType"
                    If value <> "" Then
                        objActivity.DocType = CInt(value)
                    End If
                Case "DocTypeEx"
                    If value <> "" Then
                        objActivity.DocTypeEx = value
                    End If

                ' Any target not listed above is taken as a user-defined field name. Empty values
                ' are skipped, so an existing field keeps its content on update.
                Case Else

                    If value <> "" Then
                        WriteDebugLog("updating UDF , name : " & target & "  value: " & value)
                        objActivity.UserFields.Fields.Item(target).Value = value
                    End If
            End Select

        Next


        ' The processing date is recorded on the dataset before saving, whether or not the save
        ' later succeeds.
        AddProcessDate(dsFile, docFile.FullName)
        Dim lRetCode As Integer
        ' A recordset with no rows means no matching activity was found, so a new one is added;
        ' otherwise the object loaded by GetByKey is updated in place.
        If rs.RecordCount = 0 Then

            ' add activity
            lRetCode = objActivity.Add()
        Else

            ' update activity
            lRetCode = objActivity.Update()
        End If

        If lRetCode = 0 Then
            HandleFileAfterProcess(docFile.FullName)
        Else
            ' The error text must be read right after the failed call, before another call on
            ' Company replaces it, because HandleFailedFile reports it through sFailedReason.
            sFailedReason = Company.GetLastErrorDescription()
            HandleFailedFile(dsFile, docFile.FullName, "Activity")

        End If

        Return lRetCode

    End Function

End Class
