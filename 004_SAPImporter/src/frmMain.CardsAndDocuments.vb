' Fills business-partner cards from an account XML document and builds order documents from
' imported file rows inside a company transaction. AddUpdateCard copies account properties onto a
' card, and AddContacts appends one contact line for each Contact node. Each field is set inside
' its own Try, so a missing node leaves only that field unset. AddNewDoc takes the order
' identifier from the first row and skips orders that already have a transaction. Otherwise it
' inserts the header and lines, adds the shared doc object, and then commits or records the
' failure. IsTargetFieldExist checks whether a target name appears in a mappings table.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Drawing.Printing
Imports Transactions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Variables "

#End Region


    Private Sub AddUpdateCard(ByVal card As TorneVoCOM.BusinessPartners, ByVal tmpXml As Xml.XmlDocument, _
                              ByVal sAccountNum As String)

        ' The card code is always set. For each later field, a missing node makes Item(0) return
        ' Nothing, so reading InnerText throws, the exception is swallowed, and that property
        ' keeps its previous value.
        card.CardCode = sAccountNum
        Try
            card.CardName = tmpXml.SelectNodes("//Account/Prop_Name").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.Address = tmpXml.SelectNodes("//Account/Prop_Street").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.City = tmpXml.SelectNodes("//Account/Prop_City").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.EmailAddress = tmpXml.SelectNodes("//Account/Prop_Email").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.Fax = tmpXml.SelectNodes("//Account/Prop_Fax").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.Phone1 = tmpXml.SelectNodes("//Account/Prop_Phone").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.Cellular = tmpXml.SelectNodes("//Account/Prop_Cellular").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.Notes = tmpXml.SelectNodes("//Account/Prop_Comments").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            card.CompanyRegistrationNumber = tmpXml.SelectNodes("//Account/Prop_GovIssuedID").Item(0).InnerText
        Catch ex As Exception

        End Try

        Try
            ' A non-empty groupnum setting names a card property, which is set to tYES through the
            ' card's default indexer. An empty setting skips this step.
            If GetSettings("groupnum", "") <> "" Then
                card(GetSettings("groupnum", "")) = TorneVoCOM.BoYesNoEnum.tYES

            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub AddContacts(ByVal card As TorneVoCOM.BusinessPartners, ByVal tmpXml As XmlDocument)

        Dim iContactCount As Integer
        Try
            iContactCount = 0
            For Each xmlContact As XmlNode In tmpXml.SelectNodes("//Account/Contacts/Contact")

                Try
                    card.ContactEmployees.Add()
                Catch ex As Exception
                End Try

                Try
                    card.ContactEmployees.SetCurrentLine(iContactCount)
                Catch ex As Exception
                End Try

                Try
                    ' Name and FirstName both come from Prop_FirstName. These four assignments
                    ' share one Try, so a missing Prop_MiddleName node also leaves LastName unset.
                    card.ContactEmployees.Name = xmlContact.SelectNodes("Prop_FirstName").Item(0).InnerText
                    card.ContactEmployees.FirstName = xmlContact.SelectNodes("Prop_FirstName").Item(0).InnerText
                    card.ContactEmployees.MiddleName = xmlContact.SelectNodes("Prop_MiddleName").Item(0).InnerText
                    card.ContactEmployees.LastName = xmlContact.SelectNodes("Prop_LastName").Item(0).InnerText
                Catch ex As Exception
                End Try

                Try
                    card.ContactEmployees.E_Mail = xmlContact.SelectNodes("Prop_Email1").Item(0).InnerText
                Catch ex As Exception
                End Try

                Try
                    card.ContactEmployees.Fax = xmlContact.SelectNodes("Prop_Fax").Item(0).InnerText
                Catch ex As Exception
                End Try

                Try
                    card.ContactEmployees.MobilePhone = xmlContact.SelectNodes("Prop_Cellular").Item(0).InnerText
                Catch ex As Exception
                End Try

                Try
                    card.ContactEmployees.Phone1 = xmlContact.SelectNodes("Prop_HomePhone").Item(0).InnerText
                Catch ex As Exception
                End Try

                Try
                    card.ContactEmployees.Position = xmlContact.SelectNodes("Prop_Role").Item(0).InnerText
                Catch ex As Exception
                End Try

                iContactCount = iContactCount + 1

            Next

        Catch ex As Exception

        End Try
    End Sub

#Region "Add New Document"

    ''' <summary>
    '''  Add Orders to SAP
    ''' </summary>
    Private Function AddNewDoc(ByVal dsFile As DataSet, ByVal docFile As FileInfo, ByVal dsSapHeaders As DataSet, ByVal dsSapItems As DataSet) As Integer
        Dim tblRecords As DataTable = dsFile.Tables(0)
        Dim recordRow As DataRow = tblRecords.Rows(0)
        WriteInfoLog("Starting transaction ....." & vbCrLf)

        ' The order-number column defaults to the order_wrntyid setting, or WrntyID. If the first
        ' row has no such column, InternalID is used instead.
        Dim sActualOrderNumberField As String = GetSettings("order_wrntyid", "WrntyID")
        If recordRow.Table.Columns.Contains(sActualOrderNumberField) = False Then
            sActualOrderNumberField = "InternalID"
        End If

        If (sActualOrderNumberField = "") Then
            Throw New Exception("There is no Peppeir ID (WrntyID)!")
        End If

        ' PepperiId becomes an empty string when the cell is DBNull, and the cell's text
        ' otherwise.
        PepperiId = IIf(IsDBNull(recordRow(sActualOrderNumberField)), "", recordRow(sActualOrderNumberField).ToString)
        ' A non-empty transaction number means this order was already imported. The function then
        ' returns 0 without starting a transaction.
        sTxnNumber = GetExistingTrnIfExist(recordRow(sActualOrderNumberField))
        Dim success As Integer
        If sTxnNumber = "" Then
            ' The transaction is started before any header or line is inserted, so the whole order
            ' is added as one unit.
            Company.StartTransaction()
            WriteInfoLog("inserting headers ....." & vbCrLf)
            InsertHeaders(recordRow, dsSapHeaders)

            ' Every row, including the first, becomes a document line. The header is filled from
            ' the first row only.
            For Each rowLines As DataRow In tblRecords.Rows
                WriteInfoLog("inserting line..." & vbCrLf)
                InsertRows(rowLines, dsSapItems)
            Next
            AddProcessDate(dsFile, docFile.FullName)

            'insert order
            success = doc.Add
            ' doc.Add returns 0 on success. Any other code captures the company's last error in
            ' sFailedReason before HandleFailedFile runs, and that code is returned to the caller.
            If success = 0 Then
                'transaction succeeded, commit
                CommitTran(docFile)
            Else
                'failed adding transaction
                sFailedReason = Company.GetLastErrorDescription
                HandleFailedFile(dsFile, docFile.FullName, "Order")
            End If
        Else
            ' An already-imported order returns the same value as a successful add.
            Return 0
        End If
        Return success
    End Function
#End Region
    Private Function IsTargetFieldExist(ByVal dtMappings As DataTable, ByVal Target As String) As Boolean

        ' The view is sorted on the target column, so Find searches that key and returns a row
        ' index, or -1 when the name is absent.
        Dim tmpDataView As New DataView(dtMappings, "", "target", DataViewRowState.CurrentRows)
        Dim iFind As Integer = tmpDataView.Find(Target)
        If iFind > -1 Then
            Return True
        End If
        Return False

    End Function


End Class
