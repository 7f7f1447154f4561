' Adds to the main form the import steps for business-partner addresses and contact persons, plus
' helpers for mail, commit, printing and file archiving. The address and contact writers first
' find the card's existing record with a recordset query, built in one of two SQL dialects
' depending on whether the server type is dst_HANADB. They then move the card's line cursor onto
' the right line and copy values driven by a mapping table. In that table each "source" expression
' is evaluated against the incoming row by getExpressionValue, and each "target" name picks the
' property to set. After a commit, the order may be printed, and the input file is copied into the
' processed folder and then deleted. GetFilePath resolves the configured relative paths against
' the application's base directory.
Imports System.Net.Mail
Imports System.IO

Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the result of card.Update, or 0 when no mapping targeted this address type, because
    ''' iRet then keeps its default value.
    ''' </summary>
    Private Function UpdateCardAddress(ByVal card As TorneVoCOM.BusinessPartners, ByVal dtMappings As DataTable, ByVal row As DataRow, ByVal addrType As TorneVoCOM.BoAddressType) As Integer
        Dim iRet As Integer
        Dim addrSql As String
        Dim ExistAddy As String
        Dim sNodeName As String = ""
        Select Case addrType
            Case TorneVoCOM.BoAddressType.bo_BillTo
                sNodeName = "OCRD.BillToDef"
                ' On the dst_HANADB dialect the column name is quoted so that it is matched
                ' exactly as written.
                If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
                    sNodeName = "OCRD.""BillToDef"""
                End If
            Case TorneVoCOM.BoAddressType.bo_ShipTo

                sNodeName = "OCRD.ShipToDef"
                If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
                    sNodeName = "OCRD.""ShipToDef"""
                End If
        End Select
        Dim oRecordSet As TorneVoCOM.Recordset

        oRecordSet = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.BoRecordset)

        ' Single quotes in the card code are doubled so the value stays inside the string literal;
        ' the N prefix makes it a Unicode literal.
        addrSql = "Select " & sNodeName & " FROM OCRD where CAST(CardCode As nvarchar(200))  = N'" & card.CardCode.Replace("'", "''") & "'"

        If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
            addrSql = "Select " & sNodeName & " FROM OCRD WHERE CAST(OCRD.""CardCode"" AS NVARCHAR) = '" & card.CardCode.Replace("'", "''") & "'"
        End If

        oRecordSet.DoQuery(addrSql)
        If oRecordSet.RecordCount > 0 Then
            ' ExistAddy is the name of the default address of this type stored on the card header.
            ExistAddy = oRecordSet.Fields.Item(0).Value
        Else
            ' A card missing from OCRD stops the method before any address line is touched.
            Throw New Exception("could not find default address for code: " & card.CardCode)
        End If
        Dim setAdress As Boolean
        ' Positions the address cursor on the card's current default address of this type. If none
        ' matches, a new line is added for it, so no other address is overwritten.
        For index As Integer = 0 To card.Addresses.Count - 1
            card.Addresses.SetCurrentLine(index)
            If card.Addresses.AddressName = ExistAddy And card.Addresses.AddressType = addrType Then
                WriteInfoLog("updating address ... " & vbCrLf)
                Exit For
            End If
        Next
        ' When nothing matched, the loop leaves the cursor on the last line, so the match test is
        ' repeated here rather than kept in a flag.
        If card.Addresses.AddressName <> ExistAddy Or card.Addresses.AddressType <> addrType Then card.Addresses.Add()

        ' The mapped fields are written onto whichever line the cursor now rests on: the matched
        ' one or the new one.
        setAdress = UpdateAddressFields(dtMappings, row, card.Addresses, addrType)

        If setAdress Then
            iRet = card.Update()
        End If

        Return iRet
    End Function


    ''' <summary>
    ''' Unlike UpdateCardAddress, this does not look up the card's default address first.
    ''' </summary>
    Private Function AddNewAddress(ByVal card As TorneVoCOM.BusinessPartners, ByVal dtMappings As DataTable, ByVal row As DataRow, ByVal addrType As TorneVoCOM.BoAddressType) As Integer
        Dim iRet As Integer
        ' Add runs before the fields are set, so they go to a new line and not over an existing
        ' address.
        card.Addresses.Add()
        Dim setAdress As Boolean = UpdateAddressFields(dtMappings, row, card.Addresses, addrType)
        If setAdress Then
            iRet = card.Update()
        End If
        Return iRet
    End Function
    ''' <summary>
    ''' Sets the type and a fixed name on the current address line, then walks every mapping row.
    ''' Only targets containing the type's prefix are applied. For bo_ShipTo, a target
    ''' "Addresses.ShipTo.City" sets City, while "Addresses.BillTo.City" is ignored. Returns True as
    ''' soon as any target carries the prefix, even if its suffix matches no Case below, so the
    ''' caller still runs Update.
    ''' </summary>
    Private Function UpdateAddressFields(ByVal MappingTable As DataTable, ByVal DataRow As DataRow, ByVal address As TorneVoCOM.BPAddresses, ByVal addrType As TorneVoCOM.BoAddressType) As Boolean
        Dim bReturn As Boolean = False
        Dim addrTypename As String = ""
        Select Case addrType
            Case TorneVoCOM.BoAddressType.bo_BillTo
                addrTypename = "Addresses.BillTo"
            Case TorneVoCOM.BoAddressType.bo_ShipTo
                addrTypename = "Addresses.ShipTo"
        End Select
        address.AddressType = addrType
        address.AddressName = "Pep." & addrTypename
        ' The trailing dot means the Case labels below compare the full prefix plus the field
        ' name.
        addrTypename = addrTypename & "."

        For Each mappingRow As DataRow In MappingTable.Rows
            Dim sourceColumn As String
            Dim targetColumn As String
            Dim value As String

            sourceColumn = mappingRow.Item("source")
            ' Every mapping row is evaluated, including rows for other targets, and
            ' getExpressionValue may add columns to the row's table each time.
            value = getExpressionValue(sourceColumn, DataRow)
            targetColumn = mappingRow.Item("target")

            If targetColumn.Contains(addrTypename) Then

                bReturn = True
                Select Case targetColumn
                    Case addrTypename & "State" : address.State = value
                    Case addrTypename & "City" : address.City = value
                    Case addrTypename & "Country" : address.Country = value
                    Case addrTypename & "Street" : address.Street = value
                    Case addrTypename & "StreetNo" : address.StreetNo = value
                    Case addrTypename & "ZipCode" : address.ZipCode = value
                    Case addrTypename & "TaxCode" : address.TaxCode = value
                    Case addrTypename & "BuildingFloorRoom" : address.BuildingFloorRoom = value
                    Case addrTypename & "Block" : address.Block = value
                    Case addrTypename & "County" : address.County = value
                    Case addrTypename & "FederalTaxID" : address.FederalTaxID = value
                    Case addrTypename & "Nationality"
                    Case addrTypename & "GlobalLocationNumber" : address.GlobalLocationNumber = value
                    Case addrTypename & "AddressName2" : address.AddressName2 = value
                    Case addrTypename & "AddressName3" : address.AddressName3 = value
                    Case Else

                End Select
            Else
            End If

        Next
        Return bReturn
    End Function


    ''' <summary>
    ''' Evaluates a DataColumn expression for one row by storing it in a helper column
    ''' "temp_exp_col" on the row's own table and reading that column back. The table is changed
    ''' permanently. References written as @*Name*@ become plain column names. For "@*First*@ + ' '
    ''' + @*Last*@", splitting on "@" yields the parts "*First*" and "*Last*". Columns First and
    ''' Last are added if missing, so the expression yields an empty value instead of failing, and
    ''' the markers are then stripped. Any error is logged and Nothing is returned.
    ''' </summary>
    Public Function getExpressionValue(expression As String, row As DataRow) As String
        Try
            WriteDebugLog("entered getExpressionValue expression: " & expression)
            Try
                Dim iExpressionPartsArreys As String() = expression.Split(New String() {"@"}, StringSplitOptions.None)
                For Each iExpressionPart As String In iExpressionPartsArreys
                    If iExpressionPart.IndexOf("*") = 0 Then
                        ' Substring(1, Length - 2) drops the leading "*" and the closing "*"; line
                        ' breaks inside the name are removed. A part that is just "*" makes
                        ' Substring throw, and that is caught below.
                        Dim sColumnName As String = iExpressionPart.Substring(1, iExpressionPart.Length - 2).Trim.Replace(vbLf.ToString, "").Replace(vbCr.ToString, "")
                        If Not row.Table.Columns.Contains(sColumnName) Then
                            row.Table.Columns.Add(sColumnName)
                        End If
                    End If
                Next
                expression = expression.Replace("@*", "")
                expression = expression.Replace("*@", "")
            Catch ex As Exception
                ' Even when the column scan fails, the markers are still stripped so the
                ' expression can be evaluated.
                expression = expression.Replace("@*", "")
                expression = expression.Replace("*@", "")
            End Try
            ' The helper column is reused across calls; only its Expression changes, so each call
            ' replaces the previous expression.
            If row.Table.Columns.Contains("temp_exp_col") Then
                row.Table.Columns("temp_exp_col").Expression = expression
            Else
                Dim canCol As New DataColumn("temp_exp_col")
                canCol.Expression = expression
                canCol.DataType = GetType(String)
                row.Table.Columns.Add(canCol)
            End If
            ' AcceptChanges resets the RowState of every row in the table to Unchanged, not only
            ' this row.
            row.Table.AcceptChanges()
            WriteDebugLog("getExpressionValue returned : " & row("temp_exp_col").ToString)

            ' A DBNull result becomes "" through ToString.
            Return row("temp_exp_col").ToString.Trim
        Catch ex As Exception
            WriteErrorLog(ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the contact XML, checks that its AccountExternalID exists in OCRD, loads that card and
    ''' delegates the contact work. Afterwards it records the failure reason, stamps the processing
    ''' date and hands failed files on. A missing column or an unknown card throws before
    ''' AddProcessDate runs, so the file is neither stamped nor routed here.
    ''' </summary>
    Private Function AddUpdateContacts(ByVal card As TorneVoCOM.BusinessPartners, ByVal docFile As FileInfo) As Integer
        Dim sSQL As String
        Dim iRet As Integer
        Dim ds As New DataSet()
        ds.ReadXml(docFile.FullName)
        ' Only the first table and its first row are used; a file without tables or rows throws at
        ' these indexers.
        Dim dt As DataTable = ds.Tables(0)
        Dim oContactRow As DataRow = dt.Rows(0)
        Dim cardCodeColumn As String
        If dt.Columns.Contains("AccountExternalID") Then
            cardCodeColumn = "AccountExternalID"
        Else
            Throw New Exception("column AccountExternalID does not exist in XML")
        End If
        Dim sCardCode As String

        sCardCode = dt.Rows(0)(cardCodeColumn).ToString
        Dim oRecordSet As TorneVoCOM.Recordset = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.BoRecordset)

        sSQL = ""

        sSQL = "SELECT CardCode FROM OCRD where CAST(CardCode as nvarchar(200))  = N'" & sCardCode.Replace("'", "''") & "'"

        If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
            sSQL = "SELECT OCRD.""CardCode"" FROM OCRD WHERE CAST(OCRD.""CardCode"" AS NVARCHAR) = '" & sCardCode.Replace("'", "''") & "'"
        End If
        WriteDebugLog("running SQL statement :  " & sSQL)
        oRecordSet.DoQuery(sSQL)

        If oRecordSet.RecordCount > 0 Then
            ' The code as stored in the database replaces the one read from the file before the
            ' card is loaded.
            sCardCode = oRecordSet.Fields.Item(0).Value
            card.GetByKey(sCardCode)
        Else
            Throw New Exception("could not find account code in SAP. code: " & sCardCode)
        End If

        iRet = AddUpdateContactsFromDs(card, oContactRow)

        If iRet <> 0 Then
            ' sFailedReason is assigned only on failure, so after a success it keeps whatever
            ' value it held before.
            sFailedReason = Company.GetLastErrorDescription
        End If
        ' The processing date is added for successful and failed files alike, and before the
        ' failed file is handled.
        AddProcessDate(ds, docFile.FullName)

        If iRet <> 0 Then
            HandleFailedFile(ds, docFile.FullName, "Contact")
        End If
        Return iRet
    End Function


    ''' <summary>
    ''' Works out the card code and the contact code from whichever identifier columns the row has,
    ''' and moves the ContactEmployees cursor onto an existing contact or an empty line. It then
    ''' applies each mapping from sapcontacts.xml in the base directory. Returns the result of
    ''' card.Update, or 0 when a new contact would have an empty Name.
    ''' </summary>
    Private Function AddUpdateContactsFromDs(ByVal card As TorneVoCOM.BusinessPartners, ByVal contactRow As DataRow) As Integer
        Dim sCardCode As String
        Dim sCntctCode As String
        Dim bInsert As Boolean = False
        Dim ds As New DataSet()
        ds.ReadXml(AppDomain.CurrentDomain.BaseDirectory & "sapcontacts.xml")
        Dim dt As DataTable = ds.Tables(0)

        'Get Card Code
        If contactRow.Table.Columns.Contains("ExternalStoreID") Then
            sCardCode = contactRow("ExternalStoreID").ToString

        ElseIf contactRow.Table.Columns.Contains("AccountExternalID") Then
            sCardCode = contactRow("AccountExternalID").ToString
        ElseIf contactRow.Table.Columns.Contains("ExternalID") Then
            sCardCode = contactRow("ExternalID").ToString
        End If
        If contactRow.Table.Columns.Contains("Contact_WrntyID") Then
            If sCardCode = "" Then
                sCardCode = contactRow("Contact_WrntyID").ToString
            End If
        Else
            If sCardCode = "" Then
                sCardCode = contactRow("WrntyID").ToString
            End If
        End If

        ' Contact-code priority is Contact_ExternalObjectID, then Contact_ExternalID. ExternalID
        ' is used only when the setting update_contacts_from_account is not "1". With that setting
        ' the contact code stays Nothing and the contact is inserted.
        If contactRow.Table.Columns.Contains("Contact_ExternalObjectID") Then
            sCntctCode = contactRow("Contact_ExternalObjectID").ToString

        ElseIf contactRow.Table.Columns.Contains("Contact_ExternalID") Then
            sCntctCode = contactRow("Contact_ExternalID").ToString
        ElseIf contactRow.Table.Columns.Contains("ExternalID") And GetSettings("update_contacts_from_account", "") <> "1" Then
            sCntctCode = contactRow("ExternalID").ToString

        End If

        If sCntctCode = "" Then
            bInsert = True
            WriteInfoLog("inserting contact ....." & vbNewLine)
            ' The current line may be the collection's empty one; Add is only called when it
            ' already holds a contact (a contact always has a Name), so no contact is overwritten.
            If card.ContactEmployees.Name <> "" Then
                card.ContactEmployees.Add()
            End If
        Else
            Dim RecordSet As TorneVoCOM.Recordset

            RecordSet = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.BoRecordset)

            Dim sSQL As String = ""
            ' CLng makes the contact code numeric in the SQL; a non-numeric code such as "C-12"
            ' throws out of this method.
            sSQL = "Select CntctCode FROM OCPR WHERE CardCode=N'" & sCardCode.Replace("'", "''") & "' AND CntctCode=" & CLng(sCntctCode) & " ORDER BY CntctCode ASC"

            If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
                sSQL = "SELECT OCPR.""CntctCode"" FROM OCPR WHERE CAST(OCPR.""CardCode"" AS NVARCHAR) = '" & sCardCode.Replace("'", "''") & "' AND OCPR.""CntctCode"" = " & CLng(sCntctCode)

            End If
            WriteDebugLog("running SQL statement :  " & sSQL)

            RecordSet.DoQuery(sSQL)
            WriteDebugLog(sSQL)

            ' A code that is given but not found for this card is treated as a new contact.
            If RecordSet.RecordCount = 0 Then
                bInsert = True
                WriteInfoLog("inserting contact ....." & vbNewLine)
                If card.ContactEmployees.Name <> "" Then
                    card.ContactEmployees.Add()
                End If
            Else
                bInsert = False

                For index As Integer = 0 To card.ContactEmployees.Count - 1
                    card.ContactEmployees.SetCurrentLine(index)
                    If card.ContactEmployees.InternalCode = sCntctCode Then
                        WriteInfoLog("updating contact ....." & vbNewLine)
                        Exit For
                    End If
                Next
            End If

        End If
        ' Cleared only when inserting with an empty mapped Name. Nothing is then saved and 0 is
        ' returned, so the nameless contact is skipped without an error.
        Dim bDoWork As Boolean = True

        For Each mappingRow As DataRow In dt.Rows
            Dim sourceColumn As String
            Dim targetColumn As String
            Dim value As String

            sourceColumn = mappingRow.Item("source")
            ' A failed expression returns Nothing, which compares equal to "" in VB, so it is
            ' handled like an empty value.
            value = getExpressionValue(sourceColumn, contactRow)
            targetColumn = mappingRow.Item("target")
            Select Case targetColumn
                ' Name is written only on insert, so updates never rename an existing contact. For
                ' the other fields, empty values are skipped so blanks in the file leave existing
                ' data unchanged.
                Case "Name" : If bInsert Then
                        If value <> "" Then
                            card.ContactEmployees.Name = value
                        Else
                            bDoWork = False
                        End If
                    End If
                Case "Gender"
                    ' Gender is matched case-insensitively; any value other than male or female
                    ' leaves the field as it is. Active likewise changes only for "0" or "1".
                    Select Case LCase(value)
                        Case "male" : card.ContactEmployees.Gender = TorneVoCOM.BoGenderTypes.gt_Male
                        Case "female" : card.ContactEmployees.Gender = TorneVoCOM.BoGenderTypes.gt_Female
                    End Select
                Case "Address" : If value <> "" Then card.ContactEmployees.Address = value
                Case "Active" : If value = "0" Then
                        card.ContactEmployees.Active = TorneVoCOM.BoYesNoEnum.tNO
                    ElseIf value = "1" Then
                        card.ContactEmployees.Active = TorneVoCOM.BoYesNoEnum.tYES
                    End If
                Case "FirstName" : If value <> "" Then card.ContactEmployees.FirstName = value
                Case "MiddleName" : If value <> "" Then card.ContactEmployees.MiddleName = value
                Case "LastName" : If value <> "" Then card.ContactEmployees.LastName = value
                Case "Position" : If value <> "" Then card.ContactEmployees.Position = value
                ' CDate parses using the current culture; an unparsable date throws out of the
                ' method.
                Case "DateOfBirth" : If value <> "" Then card.ContactEmployees.DateOfBirth = CDate(value)
                Case "Title" : If value <> "" Then card.ContactEmployees.Title = value
                Case "Phone1" : If value <> "" Then card.ContactEmployees.Phone1 = value
                Case "Phone2" : If value <> "" Then card.ContactEmployees.Phone2 = value
                Case "Fax" : If value <> "" Then card.ContactEmployees.Fax = value
                Case "E_Mail" : If value <> "" Then card.ContactEmployees.E_Mail = value
                Case "Pager" : If value <> "" Then card.ContactEmployees.Pager = value
                Case "Password" : If value <> "" Then card.ContactEmployees.Password = value
                Case "Remarks1" : If value <> "" Then card.ContactEmployees.Remarks1 = value
                Case "Remarks2" : If value <> "" Then card.ContactEmployees.Remarks2 = value
                Case "Profession" : If value <> "" Then card.ContactEmployees.Profession = value
                Case "PlaceOfBirth" : If value <> "" Then card.ContactEmployees.PlaceOfBirth = value
                Case Else
            End Select

        Next
        Dim iRet As Integer
        If bDoWork Then
            iRet = card.Update
        Else
            iRet = 0
        End If


        Return iRet

    End Function

    ''' <summary>
    ''' Finds the erpid for a warranty id in an XML file named by the setting trn_wrntyidfile. Its
    ''' default "\trn_wrntyid.xml" is placed under the base directory by GetFilePath. The DataView
    ''' is sorted on wrntyid so that Find can look up an exact key. Returns "" when the id is
    ''' absent, and Nothing after a logged error such as a missing file.
    ''' </summary>
    Private Function GetExistingTrnIfExist(ByVal WrntyID As String) As String
        Dim sErpId As String
        Try

            sErpId = ""

            Dim sTrnWarrantyFile As String
            sTrnWarrantyFile = GetFilePath(GetSettings("trn_wrntyidfile", "\trn_wrntyid.xml"))

            Dim ds As New DataSet()
            ds.ReadXml(sTrnWarrantyFile)

            Dim dt As DataTable = ds.Tables(0)
            Dim dv As New DataView(dt, "", "wrntyid", DataViewRowState.CurrentRows)
            Dim rowIndex As Integer = dv.Find(WrntyID)
            If rowIndex > -1 Then
                sErpId = dv.Item(rowIndex)("erpid")
            Else
            End If
            Return sErpId
        Catch ex As Exception
            WriteErrorLog(ex.ToString)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Sender, recipient and server come from settings, and Using disposes both the message and the
    ''' client. Any failure is logged and not rethrown, so callers cannot tell whether the mail was
    ''' sent.
    ''' </summary>
    Public Sub SendMail(ByVal subject As String, ByVal body As String, ByVal strfileName As String)
        Try

            Using mailMessage As New MailMessage(GetSettings("smtp_from", ""), GetSettings("smtp_to", ""), subject, body), smtpclient As New SmtpClient(GetSettings("smtp_server", ""))
                smtpclient.UseDefaultCredentials = False
                smtpclient.EnableSsl = IIf(GetSettings("smtp_ssl", "") = "1", True, False)
                ' The port setting is converted implicitly to Integer; an empty or non-numeric
                ' value throws and is caught below.
                smtpclient.Port = GetSettings("smtp_port", "")
                ' The smtp_user and smtp_pass settings hold Base64-encoded UTF-8 text, which is
                ' decoded here before building the credential.
                Dim sUserName As String = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(GetSettings("smtp_user", "")))
                Dim Spass As String = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(GetSettings("smtp_pass", "")))
                Dim networkCredential As New System.Net.NetworkCredential(sUserName, Spass)
                smtpclient.Credentials = networkCredential
                ' An empty file name sends the mail without an attachment; a path that does not
                ' exist makes the Attachment constructor throw.
                If strfileName <> "" Then
                    Dim attachment As System.Net.Mail.Attachment = New Attachment(strfileName)
                    mailMessage.Attachments.Add(attachment)
                End If
                smtpclient.Send(mailMessage)
            End Using
        Catch ex As Exception
            WriteErrorLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' If EndTransaction throws, nothing after it runs, so printing and archiving happen only after
    ''' a commit that returned. Print errors are logged and do not stop the archiving.
    ''' </summary>
    Private Sub CommitTran(ByVal docFile As FileInfo)
        WriteInfoLog("commiting transaction ....." & vbNewLine)
        Company.EndTransaction(TorneVoCOM.BoWfTransOpt.wf_Commit)
        WriteInfoLog("commited succesfully......." & vbNewLine)

        If GetSettings("print", "") = "1" Then
            If GetSettings("preview", "") = "1" Then
                oPrint.IsPriview = True
            End If
            ' The printer name is cleaned of CRLF and spaces; an empty setting leaves oPrint's
            ' printer unchanged.
            If GetSettings("printer", "").Replace(vbCrLf, "").Trim <> "" Then
                oPrint.PrinterName = GetSettings("printer", "").Replace(vbCrLf, "").Trim
            End If
            Try
                oPrint.PrintOrder(docFile.Name)
                ' Pick is set only when PrintOrder returned without throwing.
                doc.Pick = TorneVoCOM.BoYesNoEnum.tYES
            Catch ex As Exception
                WriteInfoLog("DID NOT PRINT! : " & ex.ToString)
            End Try

        End If

        HandleFileAfterProcess(docFile.FullName)
    End Sub

    ''' <summary>
    ''' Paths starting with "\" are appended to the base directory, and those starting with "." are
    ''' resolved by the loop below. Anything else is returned unchanged, so a plain name such as
    ''' "processed" is resolved by the file APIs against the current working directory.
    ''' </summary>
    Private Function GetFilePath(ByVal strPath As String) As String
        ''start with "\"
        If strPath.IndexOf("\") = 0 Then
            Return AppDomain.CurrentDomain.BaseDirectory & strPath
            ''start with "." 
        ElseIf strPath.IndexOf(".") = 0 Then
            Dim iCount As Integer = 0
            Dim strRelPath As String = strPath
            Dim strAbsPath As String = AppDomain.CurrentDomain.BaseDirectory
            ' Removing the base directory's last character, its trailing "\", lets
            ' LastIndexOf("\") find the separator before the last folder.
            strAbsPath = strAbsPath.Substring(0, strAbsPath.Length - 1)
            ' Each ".." drops one folder from the base path and "." none; iCount is the length of
            ' that part, which is stripped with the "\" after it. With base "C:\app\bin\", "..\out"
            ' gives "C:\app\out" and ".\out" gives "C:\app\bin\out".
            While strRelPath.IndexOf(".") = 0
                iCount = If(strRelPath.IndexOf("..") = 0, 2, 1)
                If iCount = 2 Then strAbsPath = strAbsPath.Substring(0, strAbsPath.LastIndexOf("\"))
                strRelPath = strRelPath.Substring(iCount).TrimStart("\"c)
            End While
            Return strAbsPath & "\" & strRelPath
        End If
        Return strPath
    End Function

    ''' <summary>
    ''' The archive folder comes from the setting "processed", which defaults to the plain name
    ''' "processed"; GetFilePath returns that name unchanged. The folder is created first if it does
    ''' not exist.
    ''' </summary>
    Private Sub HandleFileAfterProcess(ByVal sFile As String)
        If Not System.IO.Directory.Exists(GetFilePath(GetSettings("processed", "processed"))) Then
            System.IO.Directory.CreateDirectory(GetFilePath(GetSettings("processed", "processed")))
        End If
        ' The copy replaces an earlier archived file of the same name. The source file is deleted
        ' only once the copy succeeded; a failed copy is logged and the file stays.
        Try

            File.Copy(sFile, GetFilePath(GetSettings("processed", "processed")) & "\" & Path.GetFileName(sFile), True)
        Catch ex As Exception
            WriteErrorLog(ex.ToString)
            Exit Sub
        End Try

        WriteInfoLog("writing backup file ....." & sFile & vbNewLine)
        WriteInfoLog("deleting file ....." & sFile & vbNewLine)
        File.Delete(sFile)
    End Sub

End Class
