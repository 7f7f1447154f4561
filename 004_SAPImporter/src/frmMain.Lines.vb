' Maps one source data row onto a single line of the form's shared doc object, driven by a mapping
' table whose rows pair a source expression with the name of a target line field. For each
' mapping, getExpressionValue evaluates the source against the row, and the trimmed target name
' picks the line property that receives the value. Names with no case of their own go to the
' line's user fields. Empty values are skipped, so they never overwrite what the line already
' holds. After all mappings, an optional warehouse setting replaces the line's warehouse, a batch
' entry is added if a batch number was mapped, and doc.Lines.Add is called once.
Imports TorneVoCOM
Imports System.Data.SqlClient

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the current line of doc from row using the mappings in dsItems, then adds it, so each
    ''' call yields exactly one added line unless a conversion throws first.
    ''' </summary>
    Private Sub InsertRows(ByVal row As DataRow, ByVal dsItems As DataSet)
        Dim dataRowsMapCollection As DataRowCollection = dsItems.Tables(0).Rows
        Dim foundBatch As Boolean = False
        ' Online runs look the mapping table up by the name lines_map_table; other runs use the
        ' first table, which is also the value set on the declaration.
        If RunFromOnline = False Then
            dataRowsMapCollection = dsItems.Tables(0).Rows
        Else
            dataRowsMapCollection = dsItems.Tables("lines_map_table").Rows
        End If

        ' Mapping rows are applied in table order, so if two rows share a target, the later
        ' non-empty value wins.
        For Each rn As DataRow In dataRowsMapCollection
            ' source is converted straight to String, while target below goes through ToString and
            ' Trim, so a null target becomes an empty name and spaces around a target name are
            ' ignored.
            Dim src As String = rn("source")
            ' val is not trimmed, so a value made only of spaces passes the empty checks below and
            ' is written.
            Dim val As String = getExpressionValue(src, row)
            Dim target As String = rn("target").ToString.Trim
            WriteDebugLog("target: " & target & " source value: " & val)

            Select Case target
                Case "ItemCode"
                    doc.Lines.ItemCode = val
                Case "Price"
                    ' Numeric and date targets are converted with CType, CDbl, CInt or CDate; a
                    ' value that is not a valid number or date throws, leaving the rest of the
                    ' mappings and doc.Lines.Add unreached.
                    If val <> "" Then doc.Lines.Price = CType(val, Double)
                Case "PriceAfterVAT"
                    If val <> "" Then doc.Lines.PriceAfterVAT = CType(val, Double)
                Case "Quantity"
                    If val <> "" Then doc.Lines.Quantity = CType(val, Double)
                Case "SerialNum"
                    If val <> "" Then doc.Lines.SerialNum = val
                Case "FreeText"
                    If val <> "" Then doc.Lines.FreeText = val
                Case "UseBaseUnits"
                    If val <> "" Then
                        ' As for BackOrder below, only "1" means yes; "0", "N" or any other value means no.
                        If val = "1" Then
                            doc.Lines.UseBaseUnits = TorneVoCOM.BoYesNoEnum.tYES
                        Else
                            doc.Lines.UseBaseUnits = TorneVoCOM.BoYesNoEnum.tNO
                        End If
                    End If
                Case "UnitsOfMeasurment"
                    If val <> "" Then doc.Lines.UnitsOfMeasurment = val
                Case "WarehouseCode"
                    If val <> "" Then doc.Lines.WarehouseCode = val
                Case "FromWarehouseCode"
                    If val <> "" Then doc.Lines.FromWarehouseCode = val
                Case "DiscountPercent"
                    If val <> "" Then
                        ' A non-zero discount is always written; a zero discount is written unless
                        ' the setting ignore_zero_discount_lines is "1". For example, "0" with the
                        ' setting missing gives the default "0", so DiscountPercent becomes 0,
                        ' while "0" with the setting "1" leaves the line's discount as it was.
                        If val <> "0" Then
                            doc.Lines.DiscountPercent = CDbl(val)
                            WriteDebugLog("updating disoucnt to line: " & doc.Lines.DiscountPercent.ToString)
                        Else
                            If GetSettings("ignore_zero_discount_lines", "0") <> "1" Then
                                doc.Lines.DiscountPercent = CDbl(val)
                            End If
                        End If
                    End If
                Case "BaseType"
                    ' CInt rounds rather than truncates, so a value such as "2.5" becomes 2 and
                    ' "3.5" becomes 4.
                    If val <> "" Then doc.Lines.BaseType = CInt(val)
                Case "BaseLine"
                    If val <> "" Then doc.Lines.BaseLine = CInt(val)
                Case "BaseEntry"
                    If val <> "" Then doc.Lines.BaseEntry = CInt(val)
                Case "CommisionPercent"
                    If val <> "" Then doc.Lines.CommisionPercent = CDbl(val)
                Case "Currency"
                    If val <> "" Then doc.Lines.Currency = val
                ' This case is matched but does nothing, so a mapping to DefectAndBreakup is
                ' dropped instead of falling through to the user field branch.
                Case "DefectAndBreakup"
                Case "DeferredTax"
                    If val <> "" Then
                        ' As for BackOrder below, only "1" means yes; "0", "N" or any other value means no.
                        If val = "1" Then
                            doc.Lines.DeferredTax = TorneVoCOM.BoYesNoEnum.tYES
                        Else
                            doc.Lines.DeferredTax = TorneVoCOM.BoYesNoEnum.tNO
                        End If
                    End If
                Case "BackOrder"
                    If val <> "" Then
                        If val = "1" Then
                            doc.Lines.BackOrder = TorneVoCOM.BoYesNoEnum.tYES
                        Else
                            doc.Lines.BackOrder = TorneVoCOM.BoYesNoEnum.tNO
                        End If
                    End If
                Case "ItemDetails"
                    If val <> "" Then doc.Lines.ItemDetails = val
                Case "ItemDescription"
                    If val <> "" Then doc.Lines.ItemDescription = val
                Case "LocationCode"
                    If val <> "" Then doc.Lines.LocationCode = CInt(val)
                Case "LineTotal"
                    If val <> "" Then doc.Lines.LineTotal = CDbl(val)
                Case "MeasureUnit"
                    If val <> "" Then doc.Lines.MeasureUnit = val
                Case "SalesPersonCode"
                    If val <> "" Then doc.Lines.SalesPersonCode = CInt(val)
                Case "UnitPrice"
                    If val <> "" Then doc.Lines.UnitPrice = CDbl(val)
                Case "Rate"
                    If val <> "" Then doc.Lines.Rate = CDbl(val)
                Case "RequiredDate"
                    ' CDate parses the text using the current culture, so the same date string can
                    ' give different dates on machines with different regional settings.
                    If val <> "" Then doc.Lines.RequiredDate = CDate(val)
                Case "Height1"
                    If val <> "" Then doc.Lines.Height1 = CDbl(val)
                Case "Height2"
                    If val <> "" Then doc.Lines.Height2 = CDbl(val)
                Case "Weight1"
                    If val <> "" Then doc.Lines.Weight1 = CDbl(val)
                Case "Weight2"
                    If val <> "" Then doc.Lines.Weight2 = CDbl(val)
                Case "Weight1Unit"
                    If val <> "" Then doc.Lines.Weight1Unit = CInt(val)
                Case "Weight2Unit"
                    If val <> "" Then doc.Lines.Weight2Unit = CInt(val)
                Case "Volume"
                    If val <> "" Then doc.Lines.Volume = CDbl(val)
                Case "VolumeUnit"
                    If val <> "" Then doc.Lines.VolumeUnit = CInt(val)
                Case "VatGroup"
                    If val <> "" Then doc.Lines.VatGroup = val
                Case "Usage"
                    If val <> "" Then doc.Lines.Usage = val
                Case "ExLineNo"
                    If val <> "" Then doc.Lines.ExLineNo = val


                Case "BatchNumber"
                    If val <> "" Then
                        ' This is the only place that sets foundBatch, which decides whether the
                        ' batch row is added below.
                        doc.Lines.BatchNumbers.BatchNumber = val
                        foundBatch = True
                    End If
                Case "BatchLocation"
                    If val <> "" Then
                        ' Location and quantity are set on the batch object whatever the order of
                        ' the mapping rows, but the batch is only added when a non-empty
                        ' BatchNumber was also mapped.
                        doc.Lines.BatchNumbers.Location = val
                    End If
                Case "BatchQuantity"
                    If val <> "" Then
                        doc.Lines.BatchNumbers.Quantity = val
                    End If

                Case "ShipDate"

                    If val <> "" Then
                        doc.Lines.ShipDate = CDate(val)
                        WriteDebugLog("updating line ShipDate " & val)
                    End If
                Case "ShippingMethod"

                    If val <> "" Then
                        doc.Lines.ShippingMethod = CInt(val)
                        WriteDebugLog("updating line ShippingMethod " & val)
                    End If
                Case "InventoryQuantity"

                    If val <> "" Then
                        doc.Lines.InventoryQuantity = CDbl(val)
                        WriteDebugLog("updating InventoryQuantity " & val)
                    End If
                Case "ShipToCode"

                    If val <> "" Then
                        doc.Lines.ShipToCode = val
                        WriteDebugLog("updating line ShipToCode " & val)
                    End If
                Case "ShipToDescription"

                    If val <> "" Then
                        doc.Lines.ShipToDescription = val
                        WriteDebugLog("updating line ShipToDescription " & val)
                    End If
                Case "AccountCode"

                    If val <> "" Then
                        doc.Lines.AccountCode = val
                        WriteDebugLog("updating line AccountCode " & val)
                    End If
                Case "COGSAccountCode"

                    If val <> "" Then
                        doc.Lines.COGSAccountCode = val
                        WriteDebugLog("updating line COGSAccountCode " & val)
                    End If
                Case "GrossProfitTotalBasePrice"

                    If val <> "" Then
                        doc.Lines.GrossProfitTotalBasePrice = CDbl(val)
                        WriteDebugLog("updating line GrossProfitTotalBasePrice " & val)
                    End If
                Case "CostingCode"

                    If val <> "" Then
                        doc.Lines.CostingCode = val
                        WriteDebugLog("updating line CostingCode " & val)
                    End If
                Case "CostingCode2"

                    If val <> "" Then
                        doc.Lines.CostingCode2 = val
                        WriteDebugLog("updating line CostingCode2 " & val)
                    End If
                Case "CostingCode3"

                    If val <> "" Then
                        doc.Lines.CostingCode3 = val
                        WriteDebugLog("updating line CostingCode3 " & val)
                    End If
                Case "CostingCode4"

                    If val <> "" Then
                        doc.Lines.CostingCode4 = val
                        WriteDebugLog("updating line CostingCode4 " & val)
                    End If
                Case "CostingCode5"

                    If val <> "" Then
                        doc.Lines.CostingCode5 = val
                        WriteDebugLog("updating line CostingCode5 " & val)
                    End If


                ' Any target name not listed above is used as the name of a user-defined field on
                ' the line, so a misspelled standard field name ends up here too.
                Case Else
                    If val <> "" Then
                        WriteDebugLog("start updating UDF: " & target & " value is : " & val)
                        doc.Lines.UserFields.Fields.Item(target).Value = val
                        WriteDebugLog("ended updating UDF: " & target & " value is : " & val)

                    Else

                        ' An empty value leaves the user field as it was and is only logged.
                        WriteDebugLog("balnk value for UDF: " & target & " value was not updated")

                    End If
            End Select

        Next

        ' The warehouse setting is applied after the loop, so it overrides any mapped
        ' WarehouseCode. For example, a mapped "01" with the setting "05" leaves the line with
        ' "05".
        If GetSettings("warehouse", "") <> "" Then
            doc.Lines.WarehouseCode = GetSettings("warehouse", "")
        End If

        ' The batch Add is issued before doc.Lines.Add, while the fields set above are still the
        ' current line's values.
        If foundBatch = True Then
            doc.Lines.BatchNumbers.Add()
        End If
        ' This is the only Add for the line, reached only after every mapping has been applied
        ' without an exception.
        doc.Lines.Add()
    End Sub


End Class
