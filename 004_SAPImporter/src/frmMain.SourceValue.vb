' Resolves a value for a target key by looking up its source column name in the mapping table and
' then reading that column from the data row, falling back first to a default column and then to a
' default value.
Partial Public Class frmMain
    Inherits Form


    Public Function GetSourceValueFromRow(MappingTable As DataTable, DataSourceRow As DataRow, sKeyTarget As String,
                                          Optional DefaultSourceColumn As String = "", Optional DefaultSourceValue As String = "") As String
        Dim sRetVal As String = Nothing
        Dim Ndx As Integer
        If DefaultSourceValue = "" Then
            ' This check runs only without a default value, and it throws only when neither the
            ' key nor the default column is a column of the row's table.
            If Not DataSourceRow.Table.Columns.Contains(sKeyTarget) And Not DataSourceRow.Table.Columns.Contains(DefaultSourceColumn) Then
                Throw New Exception("GetSourceValueFromRow:  Both columns do not exist: Default Mapping : " & sKeyTarget & " , Default Source : " & DefaultSourceColumn)
            End If
        End If
        ' Sorting on "target" lets Find locate the key, returning -1 when it is absent.
        Dim resultView As New DataView(MappingTable, "", "target", DataViewRowState.CurrentRows)
        ' This changes the mapping table itself, so the change outlasts this call.
        resultView.Table.CaseSensitive = False  'makes it non-case sensitive
        Ndx = resultView.Find(sKeyTarget)
        If Ndx > -1 Then
            If Not IsDBNull(resultView(Ndx)("source")) Then
                sRetVal = resultView(Ndx)("source").Replace(vbCrLf, "").Trim
            Else
                sRetVal = DefaultSourceColumn
            End If
        Else
            sRetVal = DefaultSourceColumn
        End If

        ' Example: if "Plant" maps to "WERKS" and the row holds " 1000 ", the result is "1000"; a
        ' null or blank cell gives DefaultSourceValue.
        If Not sRetVal = "" Then
            If Not IsDBNull(DataSourceRow(sRetVal)) Then
                sRetVal = DataSourceRow(sRetVal).Replace(vbCrLf, "").Trim
                If sRetVal = "" Then sRetVal = DefaultSourceValue
            Else
                sRetVal = DefaultSourceValue
            End If
        Else
            sRetVal = DefaultSourceValue
        End If
        Return sRetVal
    End Function

End Class
