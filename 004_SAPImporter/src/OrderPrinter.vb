' PrintOrders.OrderPrinter: prints an order file of the orders folder, or shows its print preview.
Imports System.Drawing.Printing
Imports System.IO

Namespace Global.PrintOrders

    Public Class OrderPrinter
        Public OrdersFolder As DirectoryInfo
        Public IsPriview As Boolean
        ' Empty prints on the default printer.
        Public PrinterName As String = ""

        ''' <summary>
        ''' Prints the rows of fileName, an order file of OrdersFolder, on PrinterName, a line for each
        ''' field, page after page; with IsPriview set it shows the pages in a print preview instead.
        ''' </summary>
        Public Sub PrintOrder(ByVal fileName As String)
            Dim lines As Queue(Of String) = Nothing
            Using document As New PrintDocument()
                document.DocumentName = fileName
                If PrinterName <> "" Then document.PrinterSettings.PrinterName = PrinterName
                AddHandler document.BeginPrint,
                    Sub()
                        Dim order As New DataSet()
                        order.ReadXml(Path.Combine(OrdersFolder.FullName, fileName))
                        lines = New Queue(Of String)({fileName, ""})
                        For Each row As DataRow In order.Tables(0).Rows
                            For Each column As DataColumn In order.Tables(0).Columns
                                lines.Enqueue(column.ColumnName & ": " & row(column).ToString())
                            Next
                            lines.Enqueue("")
                        Next
                    End Sub
                AddHandler document.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Using font As New Font(FontFamily.GenericMonospace, 9)
                            Dim y As Single = e.MarginBounds.Top
                            While lines.Count > 0 AndAlso y + font.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                                e.Graphics.DrawString(lines.Dequeue(), font, Brushes.Black, e.MarginBounds.Left, y)
                                y += font.GetHeight(e.Graphics)
                            End While
                        End Using
                        e.HasMorePages = lines.Count > 0
                    End Sub
                If IsPriview Then
                    Using preview As New PrintPreviewDialog()
                        preview.Document = document
                        preview.ShowDialog()
                    End Using
                Else
                    document.Print()
                End If
            End Using
        End Sub
    End Class
End Namespace
