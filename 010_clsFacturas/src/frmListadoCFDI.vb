' Windows form that counts CFDI rows per date within a chosen date range, shows the counts in a
' grid and can copy the grid into a new Excel workbook. Show builds the query from both date
' boxes, opens a connection through clsConexiones, reads the result into a DataTable and binds it
' to the grid. Export reads back whatever the grid holds at that moment, so it reflects the last
' Show. Pressing Enter on the form moves focus to the next control.
Imports clsConexiones.clsConexiones

Imports System.data.sqlclient

Public Class frmListadoCFDI

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmListadoCFDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Enter is swallowed and resent as a Tab keystroke, so it advances focus to the next
        ' control.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmListadoCFDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both ends of the range start on the same day, so an immediate Show lists that single
        ' date.
        txtFechaI.Fecha = DameFecha()
        txtFechaF.Fecha = DameFecha()
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Dim sConsulta As String
        Dim iFechaI As String
        Dim iFechaF As String
        ' yyyyMMdd gives an eight-digit, zero-padded string whose text order matches date order.
        ' The query uses it as a literal for FECHA.
        iFechaI = Format(txtFechaI.Fecha, "yyyyMMdd")
        iFechaF = Format(txtFechaF.Fecha, "yyyyMMdd")

        ' Each FECHA group is counted first, and HAVING then keeps only groups inside the range,
        ' including both ends. The result has one row per date with its count in EMITIDOS.
        sConsulta = "SELECT     TOP (100) PERCENT FECHA, COUNT(ID) AS EMITIDOS FROM CFDI " & _
        " GROUP BY FECHA HAVING FECHA BETWEEN '" & iFechaI & "' AND '" & iFechaF & "' ORDER BY FECHA"

        Dim cnCFDI As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        Dim dtResultados As DataTable

        Try
            ' Conexion prepares cn before LeerSQL runs on it. Finally closes the connection even
            ' when the read throws.
            cnCFDI.Conexion(cn)
            dtResultados = New DataTable
            dtResultados = cnCFDI.LeerSQL(sConsulta, cn)
        Finally
            cn.Close()
        End Try

        gridDatos.DataSource = dtResultados
        gridDatos.Refresh()
    End Sub

    Private Sub cmdExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExpExcel.Click
        ExportaExcel()
    End Sub

    Private Sub ExportaExcel()
        Dim appExcel As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            Dim dataSetExportar As New DataSet
            dataSetExportar.Tables.Add()
            'agregamos columnas
            Dim i As Integer = 0, j As Integer = 0
            For i = 0 To gridDatos.ColumnCount - 1
                ' DataTable column names come from the grid header text. A repeated header would
                ' throw, and the outer Catch would then report it.
                dataSetExportar.Tables(0).Columns.Add(gridDatos.Columns(i).HeaderText)
            Next
            'agregamos filas al dataset
            Dim dRow As DataRow
            For j = 0 To gridDatos.RowCount - 1
                dRow = dataSetExportar.Tables(0).NewRow
                For i = 0 To gridDatos.Columns.Count - 1
                    dRow(i) = gridDatos.Rows(j).Cells(i).Value
                Next
                dataSetExportar.Tables(0).Rows.Add(dRow)
            Next
            'exportamos a excel

            appExcel = New Microsoft.Office.Interop.Excel.Application
            Dim libroExcel As Microsoft.Office.Interop.Excel.Workbook
            Dim hojaExcel As Microsoft.Office.Interop.Excel.Worksheet

            libroExcel = appExcel.Workbooks.Add
            hojaExcel = libroExcel.ActiveSheet

            hojaExcel.Name = "Listado"

            Dim dataTableExportar As DataTable = dataSetExportar.Tables(0)
            Dim dataColumnExportar As DataColumn
            Dim dataRowExportar As DataRow
            Dim columnaExcel As Integer = 0, filaExcel As Integer = 0
            For Each dataColumnExportar In dataTableExportar.Columns
                columnaExcel = columnaExcel + 1
                ' Headers fill Excel row 1, so data rows are written from row 2 onward, hence
                ' filaExcel + 1.
                appExcel.Cells(1, columnaExcel) = dataColumnExportar.ColumnName
            Next
            For Each dataRowExportar In dataTableExportar.Rows
                filaExcel = filaExcel + 1
                columnaExcel = 0
                For Each dataColumnExportar In dataTableExportar.Columns
                    columnaExcel = columnaExcel + 1
                    ' Each cell value is looked up by column name, and Excel indices start at 1.
                    appExcel.Cells(filaExcel + 1, columnaExcel) = dataRowExportar(dataColumnExportar.ColumnName)
                Next
            Next

            'ajustamos anchos
            hojaExcel.Columns.AutoFit()

            Dim respuesta As Boolean = False
            Try
            Catch ex As Exception
                respuesta = False
            End Try

            ' Excel is shown only after the sheet is filled. The workbook is left open for the
            ' user to save or close.
            appExcel.Visible = True

        Catch ex As Exception
            ' On any failure, an Excel instance that was already started is closed without save
            ' prompts, and its reference is dropped before the error message appears.
            If appExcel IsNot Nothing Then
                Try
                    appExcel.DisplayAlerts = False
                    appExcel.Quit()
                Catch
                End Try
                ' Only a COM object is released: the managed stand-in Excel has no COM reference to release.
                If System.Runtime.InteropServices.Marshal.IsComObject(appExcel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(appExcel)
                appExcel = Nothing
            End If
            MessageBox.Show("No se pudo exportar a Excel: " & ex.Message, "Exportar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
