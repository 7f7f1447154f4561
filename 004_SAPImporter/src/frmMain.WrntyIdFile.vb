' Maintains an XML lookup file mapping ERP ids to warranty ids, its path taken from a settings key
' with a default. An existing file is loaded, the key's row is updated or appended, and the file
' is rewritten; otherwise a new one-row table is created and written.
Imports System.Web.HttpUtility
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web
Imports GPCommon
Imports SQLCloudPlugin

Partial Public Class frmMain
    Inherits Form


    'Stores the warranty id for the given ERP id in the XML lookup file, creating the file when it does not exist
    Sub SaveWrntyIdFile(ByVal sKey As String, ByVal sValue As String, fileNameKey As String, defaultPathValue As String)

        Dim lrow As Integer
        Dim fname As String = GetFilePath(GetSettings(fileNameKey, defaultPathValue))
        Dim srctbl As String = "erptowrnty"


        Dim dsList As DataSet = New DataSet
        If File.Exists(fname) Then

            dsList.ReadXml(fname)

            Dim dt As DataTable = dsList.Tables(0)
            Dim dv As DataView
            dv = New DataView(dt, "", "erpid", System.Data.DataViewRowState.CurrentRows)
            ' The view is sorted on erpid so Find can search by key; it returns -1 when no row
            ' matches.
            lrow = dv.Find(sKey)

            If lrow > -1 Then

                ' Only updates strip newlines and trim; appended rows keep sValue as given.
                dv(lrow)("wrntyid") = sValue.Replace(vbNewLine, "").Trim
            Else

                Dim nrow As DataRow
                nrow = dsList.Tables(0).NewRow()
                nrow("erpid") = sKey
                nrow("wrntyid") = sValue

                dsList.Tables(0).Rows.Add(nrow)
            End If
            dsList.AcceptChanges()
            dsList.WriteXml(fname, XmlWriteMode.WriteSchema)

        Else

            Dim dt As DataTable
            dt = New DataTable(srctbl)
            dt.Columns.Add("erpid")
            dt.Columns.Add("wrntyid")
            Dim nrow As DataRow
            nrow = dt.NewRow()
            nrow("erpid") = sKey
            nrow("wrntyid") = sValue

            dt.Rows.Add(nrow)
            dsList.Tables.Add(dt)
            ' Writing the schema lets a later ReadXml restore both columns.
            dsList.WriteXml(fname, XmlWriteMode.WriteSchema)

        End If


    End Sub


End Class
