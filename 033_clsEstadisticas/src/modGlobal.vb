Module modGlobal
    ''' <summary>
    ''' Returns today's date, built from its day, month and full year, so the current culture's
    ''' date order plays no part.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim d As Date = Date.Today
        Return New Date(d.Year, d.Month, d.Day)
    End Function

    ''' <summary>
    ''' Exp Excel of the statistics screens: the grid's headers in row 1 and its rows below, in a new workbook whose
    ''' sheet is named Hoja, shown to the user unsaved.
    ''' </summary>
    Public Sub ExportarExcel(ByVal Grid As DataGridView, ByVal Hoja As String)
        Dim Exc As New Microsoft.Office.Interop.Excel.Application()
        Dim Libro As Microsoft.Office.Interop.Excel.Workbook = Exc.Workbooks.Add
        Dim Sheet As Microsoft.Office.Interop.Excel.Worksheet = Libro.ActiveSheet
        Sheet.Name = Hoja
        For c As Integer = 0 To Grid.Columns.Count - 1
            Exc.Cells(1, c + 1) = Grid.Columns(c).HeaderText
        Next
        Dim r As Integer = 1
        For f As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Rows(f).IsNewRow Then Continue For
            r += 1
            For c As Integer = 0 To Grid.Columns.Count - 1
                Exc.Cells(r, c + 1) = Grid(c, f).Value
            Next
        Next
        Sheet.Columns.AutoFit()
        Exc.Visible = True
    End Sub

    ''' <summary>
    ''' Imp Reporte of the statistics screens: the grid as a list (title, period, headers, rows as shown, as many
    ''' pages as it takes) in a print preview, from which it goes to the printer.
    ''' </summary>
    Public Sub ImprimirGrid(ByVal Grid As DataGridView, ByVal Titulo As String, ByVal Periodo As String)
        Dim Siguiente As Integer = 0
        Dim Documento As New System.Drawing.Printing.PrintDocument
        Documento.DocumentName = Titulo
        AddHandler Documento.BeginPrint, Sub(s, e) Siguiente = 0
        AddHandler Documento.PrintPage,
            Sub(s As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                Dim Letra As New Font("Arial", 8), Negrita As New Font("Arial", 8, FontStyle.Bold)
                Dim x As Single = e.MarginBounds.Left, y As Single = e.MarginBounds.Top
                Dim Ancho As Single = e.MarginBounds.Width / Math.Max(1, Grid.Columns.Count)
                e.Graphics.DrawString(Titulo, New Font("Arial", 12, FontStyle.Bold), Brushes.Black, x, y)
                e.Graphics.DrawString(Periodo, Letra, Brushes.Black, x, y + 22)
                y += 40
                For c As Integer = 0 To Grid.Columns.Count - 1
                    e.Graphics.DrawString(Grid.Columns(c).HeaderText, Negrita, Brushes.Black, New RectangleF(x + c * Ancho, y, Ancho, 14))
                Next
                y += 18
                While Siguiente < Grid.Rows.Count AndAlso y + 14 <= e.MarginBounds.Bottom
                    If Not Grid.Rows(Siguiente).IsNewRow Then
                        For c As Integer = 0 To Grid.Columns.Count - 1
                            e.Graphics.DrawString(Convert.ToString(Grid(c, Siguiente).FormattedValue), Letra, Brushes.Black, New RectangleF(x + c * Ancho, y, Ancho, 14))
                        Next
                        y += 14
                    End If
                    Siguiente += 1
                End While
                e.HasMorePages = Siguiente < Grid.Rows.Count
            End Sub
        Dim Vista As New PrintPreviewDialog
        Vista.Document = Documento
        Vista.ShowDialog()
    End Sub
End Module
