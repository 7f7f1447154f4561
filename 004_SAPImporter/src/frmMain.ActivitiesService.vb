' Imports one activity from an import file into the business system through the company's
' activities service, either updating an existing activity or adding a new one. The mapping table
' supplies pairs of a source expression and a target field. getExpressionValue evaluates each
' source against the file row, and the result is written to the matching activity property or, for
' unknown targets, to a user field. A lookup of the ExternalID column against OCLG decides between
' update and add. The method shares Company, RunFromOnline and ResponseActivityID with the rest of
' the form and reports through WriteInfoLog and WriteDebugLog.
#Region "Imports"

Imports TorneVoCOM
Imports System.IO
Imports SAP_Importer.Classes
Imports System.Web

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"

    'Real time variables


#End Region

#Region "RowTrans"

#Region "Add Activity (new version)"

    ''' <summary>
    ''' Returns 0 when the service accepts the add or update and -1 when that call throws.
    ''' Conversion errors from CInt, CDate or CDbl inside the mapping loop are not caught here and
    ''' reach the caller.
    ''' </summary>
    Private Function AddNewActivity_new_ver(ByVal dsMappings As DataSet, ByVal dsFile As DataSet) As Integer
        'List Of variables
        '-----------------
        'dtData         :   - Containes Data from File to Process
        'oActivity      :   - Activity Object
        '-----------------------------------------------------------------------------------------------------
        'List Of DataRows
        'oRow           :   - Conatins the Parameters and Target fields for the Company Field (Who are Mapped)
        'dr             :   - Conatins a Single Record from the Import File
        '-----------------------------------------------------------------------------------------------------

        Dim dtData As DataTable = dsFile.Tables(0)
        ' Only the first row is imported and any further rows are ignored. An empty table throws
        ' here.
        Dim dr As DataRow = dtData.Rows(0) 'Pick only one row

        WriteInfoLog("inserting activity ....." & vbCrLf)

        ' A file-based mapping is read from the first table of the set, while a mapping from the
        ' online XML is read from the table named activity_mapping_table.
        Dim dtMap As DataTable 'used in Provided mapping way.
        'Check if DaTaMapping retrieved from File or from OnlineSystem XML.
        If Not RunFromOnline Then
            dtMap = dsMappings.Tables(0)
        Else
            dtMap = dsMappings.Tables("activity_mapping_table")
        End If

        ' The ExternalID column must exist in the file. A DBNull value becomes an empty string,
        ' which later forces the add path.
        Dim ExternalActivity_id As String = IIf(IsDBNull(dr("ExternalID")), "", dr("ExternalID").ToString) 'get the ClgCode Value to be used in updating or inserting the activity

        Dim ResultSet As TorneVoCOM.Recordset = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.BoRecordset)

        Dim query_select_activity As String = ""
        Dim activityCode As Integer = 0
        ' A non-numeric ID such as "A12" leaves activityCode at 0, so the query looks for ClgCode
        ' 0. Only the parsed integer is placed into the SQL text.
        Integer.TryParse(ExternalActivity_id, activityCode)

        'Query for MSSQL
        query_select_activity = "SELECT ClgCode FROM OCLG where ClgCode = " & activityCode.ToString
        ' HANA needs quoted, case-sensitive identifiers, so the query is rebuilt in that form for
        ' that server type.
        If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
            'Otherwise Query if DBserver is HANADB
            query_select_activity = "SELECT OCLG.""ClgCode"" FROM OCLG WHERE OCLG.""ClgCode"" = " & activityCode.ToString
        End If
        WriteDebugLog("running SQL statement :  " + query_select_activity)

        ' The lookup runs only when an ID was given. The add-or-update choice further down reads
        ' RecordCount from this same recordset.
        If ExternalActivity_id <> "" Then
            ResultSet.DoQuery(query_select_activity)
            If ResultSet.RecordCount > 0 Then
                WriteDebugLog("Activity was found , ID: " + ExternalActivity_id)
            Else
                WriteDebugLog("Activity was NOT found , ID: " + ExternalActivity_id)
            End If
        End If

        Dim oActivity As TorneVoCOM.Activity
        Dim oCmpSrv As TorneVoCOM.CompanyService = Nothing
        Dim oActivitiesService As TorneVoCOM.ActivitiesService = Nothing
        oCmpSrv = Company.GetCompanyService()
        oActivitiesService = oCmpSrv.GetBusinessService(TorneVoCOM.ServiceTypes.ActivitiesService)

        Dim oActivityParams As TorneVoCOM.ActivityParams
        ' On update the stored activity is loaded first, so fields the mapping leaves untouched
        ' keep their saved values. Otherwise a blank activity object is created.
        If ExternalActivity_id <> "" And ResultSet.RecordCount > 0 Then
            oActivityParams = oActivitiesService.GetDataInterface(TorneVoCOM.ActivitiesServiceDataInterfaces.asActivityParams)
            oActivityParams.ActivityCode = CInt(ExternalActivity_id)
            oActivity = oActivitiesService.GetActivity(oActivityParams)
        Else
            oActivity = oActivitiesService.GetDataInterface(TorneVoCOM.ActivitiesServiceDataInterfaces.asActivity)
        End If

        Dim result As Integer

        'Fill the fields of the activity from the mapping
        For Each oRow As DataRow In dtMap.Rows

            'Assigning Source Data if any
            Dim SourceExp As String = oRow("source").ToString.Trim
            ' The value is produced from the mapping's source expression and the current file row.
            ' Every branch below works on this string.
            Dim targetValue As String = getExpressionValue(SourceExp, dr)
            Dim target As String = oRow("target").ToString.Trim
            ' Target names match activity property names exactly and are compared
            ' case-sensitively. Anything not listed falls to the user-field branch.
            Select Case target
                Case "Activity"
                    ' Unrecognised text, including an empty value, maps to Other. For example,
                    ' "Phone Call" becomes Other.
                    Select Case LCase(targetValue)
                        Case "meeting"
                            oActivity.Activity = TorneVoCOM.BoActivities.cn_Meeting
                        Case "note"
                            oActivity.Activity = TorneVoCOM.BoActivities.cn_Note
                        Case "conversation"
                            oActivity.Activity = TorneVoCOM.BoActivities.cn_Conversation
                        Case "campaign"
                            oActivity.Activity = TorneVoCOM.BoActivities.cn_Campaign
                        Case "task"
                            oActivity.Activity = TorneVoCOM.BoActivities.cn_Task
                        Case Else
                            oActivity.Activity = TorneVoCOM.BoActivities.cn_Other
                    End Select
                Case "ActivityType"
                    If targetValue <> "" Then oActivity.ActivityType = CInt(targetValue)
                Case "CardCode"
                    oActivity.CardCode = targetValue
                Case "ActivityDate"
                    ' An empty value stamps the current date and time. Other text is parsed by
                    ' CDate under the current culture and throws if invalid.
                    oActivity.ActivityDate = If(targetValue = "", Now, CDate(targetValue))
                Case "ActivityTime"
                    oActivity.ActivityTime = If(targetValue = "", Now, CDate(targetValue))
                Case "Details"
                    oActivity.Details = targetValue
                Case "Notes"
                    oActivity.Notes = targetValue
                Case "Subject"
                    ' Subject takes a numeric code, so text such as "Visit" throws in CInt.
                    If targetValue <> "" Then oActivity.Subject = CInt(targetValue)
                Case "Closed"
                    ' Only "yes", in any letter case, closes the activity and sets the close date
                    ' to now. Every other value, including empty, marks it open.
                    Select Case LCase(targetValue)
                        Case "yes"
                            oActivity.Closed = TorneVoCOM.BoYesNoEnum.tYES
                            oActivity.CloseDate = Now
                        Case Else
                            oActivity.Closed = TorneVoCOM.BoYesNoEnum.tNO
                    End Select
                Case "City"
                    If targetValue <> "" Then oActivity.City = targetValue
                Case "ContactPersonCode"
                    If targetValue <> "" Then oActivity.ContactPersonCode = CInt(targetValue)
                Case "Country"
                    If targetValue <> "" Then oActivity.Country = targetValue
                Case "Duration"
                    If targetValue <> "" Then oActivity.Duration = CDbl(targetValue)
                Case "DurationType"
                    ' Values other than days, hours or minutes leave the duration type unchanged.
                    Select Case LCase(targetValue)
                        Case "days"
                            oActivity.DurationType = TorneVoCOM.BoDurations.du_Days
                        Case "hours"
                            oActivity.DurationType = TorneVoCOM.BoDurations.du_Hours
                        Case "minutes"
                            oActivity.DurationType = TorneVoCOM.BoDurations.du_Minuts
                    End Select
                Case "EndDuedate"
                    If targetValue <> "" Then oActivity.EndDuedate = CDate(targetValue)
                Case "EndTime"
                    If targetValue <> "" Then oActivity.EndTime = CDate(targetValue)
                Case "Fax"
                    oActivity.Fax = targetValue
                Case "HandledBy"
                    If targetValue <> "" Then
                        oActivity.HandledBy = CInt(targetValue)
                        WriteDebugLog("updated the HandledBy(activity object) Field . Value : " + targetValue)
                    End If
                Case "HandledByEmployee"
                    If targetValue <> "" Then
                        oActivity.HandledByEmployee = CInt(targetValue)
                        WriteDebugLog("updated the HandledByEmployee(activity object) Field . Value : " + targetValue)
                    End If
                Case "Personalflag"
                    ' This branch ignores targetValue and reads the file column named by the
                    ' source expression directly, so the source must be a plain column name or the
                    ' lookup throws. Only "1" sets the flag.
                    Dim personalValue As String = IIf(IsDBNull(dr(SourceExp)), "", dr(SourceExp).ToString)
                    If personalValue = "1" Then
                        oActivity.Personalflag = TorneVoCOM.BoYesNoEnum.tYES
                    Else
                        oActivity.Personalflag = TorneVoCOM.BoYesNoEnum.tNO
                    End If
                Case "Phone"
                    oActivity.Phone = targetValue
                Case "Priority"
                    Select Case LCase(targetValue)
                        Case "high"
                            oActivity.Priority = TorneVoCOM.BoMsgPriorities.pr_High
                        Case "low"
                            oActivity.Priority = TorneVoCOM.BoMsgPriorities.pr_Low
                        Case "normal"
                            oActivity.Priority = TorneVoCOM.BoMsgPriorities.pr_Normal
                    End Select
                Case "Reminder"
                    ' Any value other than "1" clears the reminder. Tentativeflag below only ever
                    ' sets its flag and never clears it.
                    If targetValue = "1" Then
                        oActivity.Reminder = TorneVoCOM.BoYesNoEnum.tYES
                    Else
                        oActivity.Reminder = TorneVoCOM.BoYesNoEnum.tNO
                    End If
                Case "ReminderPeriod"
                    If targetValue <> "" Then oActivity.ReminderPeriod = CDbl(targetValue)
                Case "ReminderType"
                    Select Case LCase(targetValue)
                        Case "days"
                            oActivity.ReminderType = TorneVoCOM.BoDurations.du_Days
                        Case "hours"
                            oActivity.ReminderType = TorneVoCOM.BoDurations.du_Hours
                        Case "minutes"
                            oActivity.ReminderType = TorneVoCOM.BoDurations.du_Minuts
                    End Select
                Case "Room"
                    If targetValue <> "" Then oActivity.Room = targetValue
                Case "SalesEmployee"
                    If targetValue <> "" Then oActivity.SalesEmployee = CInt(targetValue)
                Case "Street"
                    If targetValue <> "" Then oActivity.Street = targetValue
                Case "Tentativeflag"
                    If targetValue = "1" Then oActivity.Tentativeflag = TorneVoCOM.BoYesNoEnum.tYES
                Case "Status"
                    If targetValue <> "" Then oActivity.Status = CInt(targetValue)
                Case "StartDate"
                    If targetValue <> "" Then oActivity.StartDate = CDate(targetValue)
                Case "StartTime"
                    If targetValue <> "" Then oActivity.StartTime = CDate(targetValue)
                Case "DocEntry"
                    ' DocEntry receives the string as it stands, unlike DocType, which is
                    ' converted to an integer.
                    If targetValue <> "" Then oActivity.DocEntry = targetValue
                Case "DocType"
                    If targetValue <> "" Then oActivity.DocType = CInt(targetValue)
                Case "DocTypeEx"
                    If targetValue <> "" Then oActivity.DocTypeEx = targetValue
                ' Empty values are skipped, so on update an existing user field keeps its stored
                ' value.
                Case Else
                    If targetValue <> "" Then
                        WriteDebugLog("updating UDF , name : " + target + "  value: " + targetValue)
                        ' The target name must be an existing user field on the activity,
                        ' otherwise the Item lookup fails and the exception leaves the method.
                        oActivity.UserFields.Item(target).Value = targetValue 'to store the extra attributes that are not part of the default fields in the system.
                    End If
            End Select
        Next

        ' An ID that was given but not found, such as "57" with no matching ClgCode, also takes
        ' the add path. The service then assigns a new code instead of reusing 57.
        If ResultSet.RecordCount = 0 Then
            'ADD
            Try
                ' AddActivity returns parameters that carry the code assigned to the new activity.
                oActivityParams = oActivitiesService.AddActivity(oActivity)
                result = 0
                ' A failure while reading the new code is swallowed. ResponseActivityID then keeps
                ' its earlier value while result stays 0.
                Try
                    WriteDebugLog("new activity code: " + oActivityParams.ActivityCode.ToString)
                    ResponseActivityID = oActivityParams.ActivityCode.ToString
                Catch ex As Exception
                End Try
            Catch ex As Exception
                ' On failure ResponseActivityID is left untouched, so callers should check the
                ' return value before reading it.
                result = -1
                WriteDebugLog("error while creating activity: " + ex.ToString)
            End Try
        Else
            'UPDATE
            Try
                ' The object loaded earlier is sent back with the mapped changes applied.
                oActivitiesService.UpdateActivity(oActivity)
                result = 0
                ' On update the reported ID is the external ID from the file, as given.
                ResponseActivityID = ExternalActivity_id
            Catch ex As Exception
                result = -1
                WriteDebugLog("error while updating activity: " + ex.ToString)
            End Try
        End If

        Return result

    End Function

#End Region

#End Region

End Class
