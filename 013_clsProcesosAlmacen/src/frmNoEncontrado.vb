' Shows a caller-supplied DataTable in a grid and can export the grid's contents to a new Excel
' workbook through COM interop. The caller must set dtNohay before the form loads, because the
' Load handler binds it to the grid. Export copies headers and cell values into a DataSet table,
' writes them cell by cell to a sheet, shows Excel, then releases the COM objects.
Imports Microsoft.Office.Interop

Public Class frmNoEncontrado
    ''' <summary>
    ''' Must be assigned before the form is shown so Load has data to bind.
    ''' </summary>
    Public dtNohay As DataTable


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub ExportaExcel()
        Dim ds As New DataSet
        Dim fila As DataRow
        Dim Columna As Integer
        Dim renglon As Integer

        ds.Tables.Add()
        For i As Integer = 0 To Grid.ColumnCount - 1
            ' Header texts become column names, so two grid columns with the same header text
            ' would make Add throw.
            ds.Tables(0).Columns.Add(Grid.Columns(i).HeaderText)
        Next
        For renglon = 0 To Grid.RowCount - 1
            fila = ds.Tables(0).NewRow
            For Columna = 0 To Grid.Columns.Count - 1
                fila(Columna) = Grid.Rows(renglon).Cells(Columna).Value
            Next
            ds.Tables(0).Rows.Add(fila)
        Next


        Dim exApp As New Excel.Application
        Dim exLibro As Excel.Workbook = exApp.Workbooks.Add
        Dim exHoja As Excel.Worksheet = exLibro.ActiveSheet

        exHoja.Name = "NoEncontrados"
        Dim tbl As DataTable = ds.Tables(0)

        Dim colIndex As Integer = 0
        Dim rowIndex As Integer = 0

        For Each dc As DataColumn In tbl.Columns
            colIndex = colIndex + 1
            ' Excel cells are 1-based, so headers fill row 1 starting at column 1.
            exApp.Cells.Item(1, colIndex) = dc.ColumnName
        Next

        For Each dr As DataRow In tbl.Rows
            rowIndex = rowIndex + 1
            colIndex = 0
            For Each dc As DataColumn In tbl.Columns
                colIndex = colIndex + 1
                ' Data is shifted down one row under the headers; the third record (rowIndex 3)
                ' lands in row 4.
                exApp.Cells.Item(rowIndex + 1, colIndex) = dr(dc.ColumnName)
            Next
        Next

        exHoja.Columns.AutoFit()
        Dim resultado As Boolean = False
        Try

        Catch ex As Exception
            resultado = False
        End Try
        ' Excel is shown before release, so the workbook stays open for the user while .NET drops
        ' its references.
        exApp.Visible = True
        If System.Runtime.InteropServices.Marshal.IsComObject(exApp) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(exHoja)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(exLibro)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(exApp)
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub
    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        ExportaExcel()
    End Sub

    Private Sub frmNoEncontrado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Grid.DataSource = dtNohay
        Grid.Refresh()
    End Sub
End Class
