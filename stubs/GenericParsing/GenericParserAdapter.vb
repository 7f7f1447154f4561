' Stand-in for the third-party CSV parser GenericParsing.GenericParserAdapter, which no registry
' here serves. It holds only the members that the ExporterEditor calls and parses the file with
' Microsoft.VisualBasic.FileIO.TextFieldParser.
Namespace GenericParsing
    Public Class GenericParserAdapter
        Private sourcePath As String
        Public Property ColumnDelimiter As Char = ","c
        Public Property TrimResults As Boolean
        Public Property FirstRowHasHeader As Boolean
        Public Property MaxRows As Integer

        Public Sub SetDataSource(ByVal path As String)
            sourcePath = path
        End Sub

        ''' <summary>
        ''' Reads up to MaxRows data rows (all when MaxRows is 0). Columns take their names from the
        ''' header row when FirstRowHasHeader is set, else Column1, Column2 and so on.
        ''' </summary>
        Public Function GetDataTable() As DataTable
            Dim table As New DataTable()
            Using parser As New TextFieldParser(sourcePath)
                parser.TextFieldType = FieldType.Delimited
                parser.SetDelimiters(ColumnDelimiter.ToString())
                parser.HasFieldsEnclosedInQuotes = True
                parser.TrimWhiteSpace = TrimResults
                Dim headerPending As Boolean = FirstRowHasHeader
                While Not parser.EndOfData AndAlso (MaxRows <= 0 OrElse table.Rows.Count < MaxRows)
                    Dim fields As String() = parser.ReadFields()
                    If fields Is Nothing Then Continue While
                    For i As Integer = table.Columns.Count To fields.Length - 1
                        Dim name As String = "Column" & (i + 1)
                        If headerPending AndAlso fields(i) <> "" AndAlso Not table.Columns.Contains(fields(i)) Then name = fields(i)
                        table.Columns.Add(name)
                    Next
                    If headerPending Then
                        headerPending = False
                    Else
                        table.Rows.Add(fields)
                    End If
                End While
            End Using
            Return table
        End Function
    End Class
End Namespace
