Imports System.Web
Imports TorneVoCOM
Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports IP_GlobalWarnings.GlobalWarnings
Imports IP_NotesManager.NotesManager
Imports GPCommon

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Entity Functions"

    ''' <summary>
    ''' Finds the account by code or free text, maps every mapping row onto it, then adds or updates
    ''' it, then its addresses, then optionally its contacts. Returns the result code stored in iRet:
    ''' 0 means success, else the first step that failed (or the last failing contact).
    ''' </summary>
    Private Function AddUpdateAccountFromDs _
    (ByVal card As TorneVoCOM.BusinessPartners,
     ByVal dsFile As DataSet,
     ByVal dsMappings As DataSet) As Integer
        Dim iRet As Integer
        Dim iNewItem As Boolean = False
        Dim sCardCode As String = ""

        Dim tblFile As DataTable = dsFile.Tables(0)
        ' Only the first file row feeds the account fields; every row is read later for contacts.
        Dim lRowFile As DataRow = tblFile.Rows(0)

        Dim tblMapping As DataTable
        Dim sMappingTableName As String = "account_mapping_table"

        'get the correct mapping table either online or excel
        If RunFromOnline = False Then
            tblMapping = dsMappings.Tables(0)
        Else
            tblMapping = dsMappings.Tables(sMappingTableName)
        End If

        'first lets see if the account exists
        Dim ecol As String
        ' The column present decides which identifier names are used; a file with neither naming
        ' throws when the value is read.
        If tblFile.Columns.Contains("ExternalObjectID") Then ecol = "ExternalObjectID" Else ecol = "ExternalID"
        Dim sExternAcntID As String = tblFile.Rows(0)(ecol).ToString
        Dim sInternalAcntId As String
        If tblFile.Columns.Contains("WrntyID") Then
            sInternalAcntId = tblFile.Rows(0)("WrntyID").ToString
        Else
            sInternalAcntId = tblFile.Rows(0)("InternalID").ToString
        End If

        Dim sqlstr1 As String = ""
        ' An existing account matches on either CardCode or Free_Text. Single quotes are doubled
        ' so a value like O'Neil stays inside the literal.
        sqlstr1 = "Select CardCode FROM OCRD where CAST(CardCode As nvarchar(200))  = N'" & sExternAcntID.Replace("'", "''") & "' OR CAST(Free_Text as nvarchar(200)) = N'" & sInternalAcntId.Replace("'", "''") & "'"
        If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
            ' HANA needs quoted mixed-case column names, so it gets its own statement with the
            ' same two conditions.
            sqlstr1 = "SELECT OCRD.""CardCode"" FROM OCRD WHERE CAST(OCRD.""CardCode"" AS NVARCHAR) = '" & sExternAcntID.Replace("'", "''") & "' OR CAST(OCRD.""Free_Text"" AS NVARCHAR) = '" & sInternalAcntId.Replace("'", "''") & "'"
        End If
        WriteDebugLog("running SQL statement :  " & sqlstr1)

        Dim rsBpCheck As TorneVoCOM.Recordset = Company.GetBusinessObject(BoObjectTypes.BoRecordset)
        rsBpCheck.DoQuery(sqlstr1)
        If rsBpCheck.RecordCount > 0 Then
            iNewItem = False
            ' From here on sExternAcntID holds the real CardCode from the database, which becomes
            ' ResponseAccountID on update.
            sExternAcntID = rsBpCheck.Fields.Item(0).Value
            card.GetByKey(sExternAcntID)

        Else
            'we continue because we are inserting
            iNewItem = True
        End If

        ' A new account is a customer by default, and an existing one keeps its type; a mapped
        ' CardType row later in the loop can override either.
        If iNewItem Then card.CardType = BoCardTypes.cCustomer

        For Each ccrow As DataRow In tblMapping.Rows
            Dim Ssource As String = ccrow.Item("source")
            'check if it is a real value or a path to a column
            'first check to see if we have an expression
            'this is a string that is made of more than one column and static
            'values all concatenated together
            'this call should handle all the decisions needed for getting teh string value

            Dim stgtval As String = getExpressionValue(Ssource, lRowFile)

            Dim stgtfld As String = ccrow.Item("target").ToString.Trim
            Select Case stgtfld
                Case "CardCode"
                    'here i need teh unique field value
                    If iNewItem = True Then
                        WriteInfoLog("inserting account ......" & vbCrLf)
                        If stgtval <> "" Then
                            card.CardCode = stgtval
                            sCardCode = card.CardCode
                        End If

                    Else
                        WriteInfoLog("updating account ....." & vbCrLf)
                    End If

                Case "FreeText"
                    ' Blank source values are skipped in every case, so an update never clears a
                    ' field that already has a value.
                    If stgtval <> "" Then
                        card.FreeText = stgtval
                    End If
                Case "CardName"
                    If stgtval <> "" Then card.CardName = stgtval
                Case "CardType"
                    Select Case LCase(stgtval)
                        Case "customer"
                            card.CardType = BoCardTypes.cCustomer
                        Case "lid"
                            card.CardType = BoCardTypes.cLid
                        Case "supplier"
                            card.CardType = BoCardTypes.cSupplier
                    End Select
                Case "Address"
                    If stgtval <> "" Then card.Address = stgtval
                Case "Cellular"
                    If stgtval <> "" Then card.Cellular = stgtval
                Case "CertificateNumber"
                    If stgtval <> "" Then card.CertificateNumber = stgtval
                Case "ChannelBP"
                    If stgtval <> "" Then card.ChannelBP = stgtval
                Case "City"
                    If stgtval <> "" Then card.City = stgtval
                Case "ContactPerson"
                    'the contact person field from ListAccount.xml is 
                    'on the account level
                    If stgtval <> "" Then card.ContactPerson = stgtval
                Case "Country"
                    If stgtval <> "" Then card.Country = stgtval
                Case "County"
                    If stgtval <> "" Then card.County = stgtval
                Case "CreditCardCode"
                    If stgtval <> "" Then card.CreditCardCode = stgtval
                Case "CreditCardExpiration"
                    If stgtval <> "" Then card.CreditCardExpiration = stgtval
                Case "CreditCardNum"
                    If stgtval <> "" Then card.CreditCardNum = stgtval
                Case "Currency"
                    If stgtval <> "" Then card.Currency = stgtval
                Case "DebitorAccount"
                    If stgtval <> "" Then card.DebitorAccount = stgtval
                Case "EmailAddress"
                    If stgtval <> "" Then card.EmailAddress = stgtval
                Case "FatherCard"
                    If stgtval <> "" Then card.FatherCard = stgtval
                Case "Fax"
                    If stgtval <> "" Then card.Fax = stgtval
                Case "Frozen"
                    ' Only "1" is acted on; "0" or blank leaves the current Frozen state as it is.
                    If stgtval = "1" Then card.Frozen = BoYesNoEnum.tYES
                Case "GroupCode"
                    If stgtval <> "" Then card.GroupCode = stgtval
                Case "MailAddress"
                    If stgtval <> "" Then card.MailAddress = stgtval
                    'contrary to find_by_address the second "Mail" should be capital
                Case "MailCity"
                    If stgtval <> "" Then card.MailCity = stgtval
                Case "MailCounty"
                    If stgtval <> "" Then card.MailCounty = stgtval
                Case "MailCountry"
                    If stgtval <> "" Then card.MailCountry = stgtval
                Case "MailZipCode"
                    If stgtval <> "" Then card.MailZipCode = stgtval
                Case "ZipCode"
                    If stgtval <> "" Then card.ZipCode = stgtval
                Case "Notes"
                    If stgtval <> "" Then card.Notes = stgtval
                Case "Pager"
                    If stgtval <> "" Then card.Pager = stgtval
                Case "Phone1"
                    If stgtval <> "" Then card.Phone1 = stgtval
                Case "Phone2"
                    If stgtval <> "" Then card.Phone2 = stgtval
                Case "PriceListNum"
                    ' CInt throws on non-numeric text, which stops the import before Add or Update
                    ' runs. The same applies to the other CInt and CDbl fields.
                    If stgtval <> "" Then card.PriceListNum = CInt(stgtval)
                Case "SalesPersonCode"
                    If stgtval <> "" Then card.SalesPersonCode = CInt(stgtval)
                Case "Series"
                    If stgtval <> "" Then card.Series = CInt(stgtval)
                Case "ShippingType"
                    If stgtval <> "" Then card.ShippingType = CInt(stgtval)
                Case "ShipToDefault"
                    If stgtval <> "" Then card.ShipToDefault = stgtval
                Case "RepresentativeName"
                    If stgtval <> "" Then card.RepresentativeName = stgtval
                Case "ProjectCode"
                    If stgtval <> "" Then card.ProjectCode = CInt(stgtval)
                Case "ReferenceDetails"
                    If stgtval <> "" Then card.ReferenceDetails = stgtval
                Case "ShipToBuildingFloorRoom"
                    If stgtval <> "" Then card.ShipToBuildingFloorRoom = stgtval
                Case "Territory"
                    If stgtval <> "" Then card.Territory = CInt(stgtval)

                Case "VatGroup"
                    If stgtval <> "" Then card.VatGroup = stgtval
                Case "VatGroupLatinAmerica"
                    If stgtval <> "" Then card.VatGroupLatinAmerica = stgtval
                Case "VatIDNum"
                    If stgtval <> "" Then card.VatIDNum = stgtval
                Case "VATRegistrationNumber"
                    If stgtval <> "" Then card.VATRegistrationNumber = stgtval
                Case "VerificationNumber"
                    If stgtval <> "" Then card.VerificationNumber = stgtval
                Case "Website"
                    If stgtval <> "" Then card.Website = stgtval

                Case "FederalTaxID"
                    If stgtval <> "" Then card.FederalTaxID = stgtval
                Case "GlobalLocationNumber"
                    If stgtval <> "" Then card.GlobalLocationNumber = stgtval
                Case "NationalInsuranceNum"
                    If stgtval <> "" Then card.NationalInsuranceNum = stgtval
                Case "OwnerIDNumber"
                    If stgtval <> "" Then card.OwnerIDNumber = stgtval
                Case "CompanyRegistrationNumber"
                    If stgtval <> "" Then card.CompanyRegistrationNumber = stgtval
                Case "IBAN"
                    If stgtval <> "" Then card.IBAN = stgtval
                Case "Discount"
                    ' These two are set through late binding on the object rather than through the
                    ' typed interface.
                    If stgtval <> "" Then CObj(card).Discount = CDbl(stgtval)
                Case "Province"
                    If stgtval <> "" Then CObj(card).Province = stgtval
                Case "PayTermsGrpCode"
                    If stgtval <> "" Then card.PayTermsGrpCode = CInt(stgtval)
                Case "UnifiedFederalTaxID"
                    If stgtval <> "" Then
                        'not needed to be set for now, input is EX
                    End If
                Case "TaxExemptionLetterNum"
                    If stgtval <> "" Then card.TaxExemptionLetterNum = stgtval
                Case "VatLiable"
                    If stgtval <> "" Then
                        ' Accepts either the word or its digit, for example "liable" or "1". Any
                        ' other text leaves VatLiable unchanged.
                        If stgtval.ToLower = "exempted" Or stgtval = "0" Then
                            card.VatLiable = BoVatStatus.vExempted
                        ElseIf stgtval.ToLower = "liable" Or stgtval = "1" Then
                            card.VatLiable = BoVatStatus.vLiable
                        ElseIf stgtval.ToLower = "ec" Or stgtval = "2" Then
                            card.VatLiable = BoVatStatus.vEC
                        End If
                    End If
                Case "SubjectToWithholdingTax"
                    If stgtval <> "" Then
                        If stgtval = "1" Then
                            card.SubjectToWithholdingTax = BoYesNoEnum.tYES
                        ElseIf stgtval = "0" Then
                            card.SubjectToWithholdingTax = BoYesNoEnum.tNO
                        End If
                    End If
                Case "WithholdingTaxCertified"
                    If stgtval <> "" Then
                        If stgtval = "1" Then
                            card.WithholdingTaxCertified = BoYesNoEnum.tYES
                        ElseIf stgtval = "0" Then
                            card.WithholdingTaxCertified = BoYesNoEnum.tNO
                        End If
                    End If
                Case "DeferredTax"
                    If stgtval <> "" Then

                        If stgtval = "1" Then card.DeferredTax = BoYesNoEnum.tYES
                        If stgtval = "0" Then card.DeferredTax = BoYesNoEnum.tNO
                    End If
                ' Any other target but the Addresses.* ones, which the address step below reads,
                ' is taken as a user field name on the account, so it must match an existing field.
                Case Else
                    If stgtval <> "" And Not stgtfld.StartsWith("Addresses.") Then
                        WriteDebugLog("adding custom field " & stgtfld & " value: " & stgtval)
                        card.UserFields.Fields.Item(stgtfld).Value = stgtval
                    End If
            End Select

            'if we have a default group setting we default is here
            If Not GetSettings("groupnum", "") = "" Then
                card.Properties(GetSettings("groupnum", "")) = TorneVoCOM.BoYesNoEnum.tYES
            End If

            WriteDebugLog("updated field name: " & stgtfld & " value: " & stgtval)
        Next

        ' RecordCount here still comes from the existence query.
        If rsBpCheck.RecordCount = 0 Then
            'aka add 
            iRet = card.Add

            'added 20090304
            If sCardCode = "" Then
                ' When no CardCode was mapped, the new code is recovered through the Free_Text
                ' value it was saved with.
                sqlstr1 = "SELECT CardCode FROM OCRD where CAST(Free_Text as nvarchar(200)) = N'" & sInternalAcntId.Replace("'", "''") & "'"
                If Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB Then
                    sqlstr1 = "SELECT OCRD.""CardCode"" FROM OCRD WHERE CAST(OCRD.""Free_Text"" AS NVARCHAR) = '" & sInternalAcntId.Replace("'", "''") & "'"
                End If
                WriteDebugLog("running SQL statement :  " & sqlstr1)
                ' This reuses rsBpCheck, so the address step below goes by iNewItem rather than by
                ' its RecordCount.
                rsBpCheck.DoQuery(sqlstr1)
                If rsBpCheck.RecordCount > 0 Then
                    sCardCode = rsBpCheck.Fields.Item(0).Value
                End If
            End If

            ResponseAccountID = sCardCode

        Else
            'aka update
            iRet = card.Update
            'response has to be better
            ResponseAccountID = sExternAcntID

        End If


        'response has to be better
        sFailedReason = Company.GetLastErrorDescription

        'always add the address
        'status on the address could depend on if the card just got addedd
        If iNewItem Then
            ' Reloads the saved card so the addresses attach to the stored record; when sCardCode
            ' is empty there is no key to load.
            card.GetByKey(sCardCode)
            ' Each step runs only while the ones before it succeeded, so iRet keeps the first failure.
            If iRet = 0 Then iRet = AddNewAddress(card, tblMapping, lRowFile, BoAddressType.bo_ShipTo)
            If iRet = 0 Then iRet = AddNewAddress(card, tblMapping, lRowFile, BoAddressType.bo_BillTo)

        Else
            ' An existing card with no addresses gets new ones; otherwise both address types are
            ' updated in place.
            If card.Addresses.Count = 0 Then
                If iRet = 0 Then iRet = AddNewAddress(card, tblMapping, lRowFile, BoAddressType.bo_ShipTo)
                If iRet = 0 Then iRet = AddNewAddress(card, tblMapping, lRowFile, BoAddressType.bo_BillTo)
            Else
                ' As above, a failed Update or ship-to step is kept in iRet.
                If iRet = 0 Then iRet = UpdateCardAddress(card, tblMapping, lRowFile, BoAddressType.bo_ShipTo)
                If iRet = 0 Then iRet = UpdateCardAddress(card, tblMapping, lRowFile, BoAddressType.bo_BillTo)
            End If
        End If
        ' A failed address step leaves its reason where Add or Update left none.
        If iRet <> 0 And sFailedReason = "" Then sFailedReason = Company.GetLastErrorDescription

        ' Contacts are processed only when the file carries contact IDs and the setting is exactly
        ' "1".
        If tblFile.Columns.Contains("Contact_WrntyID") And
            GetSettings("update_contacts_from_account", "") = "1" Then

            'try to iterate through the rows in the table
            'send each row to be processed
            ' i can iterate through the items in the table
            ' looping should stop when the row id changes
            ' the contact matcher should be the Contact_id column
            Dim CR As DataRow
            ' Every file row is a candidate contact, including the first one, which also fed the
            ' account.
            For Each CR In tblFile.Rows
                'check if the current row is empty or not


                If Not IsDBNull(CR("Contact_WrntyID")) Then
                    ' Rows whose contact ID is null or empty are skipped.
                    If Not CR("Contact_WrntyID").ToString = "" Then
                        Dim cRes As Integer = AddUpdateContactsFromDs(card, CR)
                        If Not cRes = 0 Then
                            ' A failing contact replaces both iRet and sFailedReason, so after
                            ' several failures the last one is reported.
                            iRet = cRes
                            sFailedReason = Company.GetLastErrorDescription
                        End If
                    End If
                End If


            Next


        End If

        Return iRet

    End Function




#End Region

End Class
