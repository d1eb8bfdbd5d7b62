' Shows one provider's open charges spread into buckets by how far each due date falls before or
' after a chosen cut-off date, with bucket widths set by an interval in days. Load sets the
' interval (15 when none was given) and the cut-off date. Refresh rebuilds the grid's eleven
' columns, queries the open balances for the Proveedor field, places each balance in one bucket
' and in SALDO, then appends a totals row. The two chart buttons plot that last row, and the
' export button copies whatever the grid holds into an Excel workbook.
Imports clsCxP.modCxP
Imports clsCxP.clsReportesCxP
Imports clsCxP.clsProcedures
Imports clsAccesos.clsAccesos
Imports Excel = Microsoft.Office.Interop.Excel


Imports System.Data.SqlClient
Imports clsMensaje.clsMensaje


Public Class frmDetalleAnalisis
    ''' <summary>
    ''' Window width in days; a zero at load becomes 15, but refresh reads the text box rather than
    ''' this field.
    ''' </summary>
    Public Intervalo As Integer
    ''' <summary>
    ''' Provider key matched against Provedores.CLAVE; Nothing is sent as an empty string.
    ''' </summary>
    Public Proveedor As String

    Private Sub frmDetalleAnalisis_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Intervalo = 0 Then Intervalo = 15
        txtIntervalo.Texto = Intervalo
        txtFecha.Fecha = DameFecha()
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' The export copies the cell values as shown, totals row included, into a DataTable keyed by
    ''' header text. It then writes them to a new workbook one cell at a time. Any exception is
    ''' shown to the user in a message box.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles btnExpExcel.Click
        Try
            Dim mDt As New DataSet
            mDt.Tables.Add()
            ' Header text becomes the DataTable column name, so two grid columns with the same
            ' header would make Add throw and end the export at the message box.
            For c = 0 To grid.ColumnCount - 1
                Dim mc As String = grid.Columns(c).HeaderText
                ' A column added by name alone is of type String, so each grid value is kept in
                ' its text form.
                mDt.Tables(0).Columns.Add(mc)
            Next

            For r = 0 To grid.RowCount - 1
                Dim mr As DataRow = mDt.Tables(0).NewRow
                For j = 0 To grid.Columns.Count - 1
                    mr(j) = grid.Rows(r).Cells(j).Value
                Next
                mDt.Tables(0).Rows.Add(mr)
            Next
            Dim ReportApp As New Excel.Application
            Dim ReportBk As Excel.Workbook
            Dim ReportSheet As Excel.Worksheet
            ReportBk = ReportApp.Workbooks.Add()
            ReportSheet = ReportBk.ActiveSheet
            ReportSheet.Name = "Listado"
            With mDt.Tables(0)
                Dim i As Integer = 0
                Dim j As Integer = 0
                For Each c As DataColumn In .Columns
                    i = i + 1
                    ' Excel cells are 1-based, so headers fill row 1 and data rows start at row 2;
                    ' Cells on the application writes to the active sheet, which is ReportSheet.
                    ReportApp.Cells(1, i) = c.ColumnName
                Next
                For Each r As DataRow In .Rows
                    j = j + 1
                    i = 0
                    For Each c As DataColumn In .Columns
                        i = i + 1
                        ReportApp.Cells(j + 1, i) = r(c.ColumnName)
                    Next
                Next
                ReportSheet.Columns.AutoFit()
                Dim cancelado As Boolean = False
                Try
                Catch ex As Exception
                    cancelado = False
                End Try
                ' The workbook is left open and visible for the user; nothing here saves or closes
                ' it.
                ReportApp.Visible = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        Dim fh As Date
        fh = txtFecha.Fecha.ToString
        With grid
            Dim d1 As Date, d2 As Date, d3 As Date, d4 As Date, d5 As Date, d6 As Date
            Dim f1 As Integer, f As String

            ' Columns are rebuilt on each refresh, which also drops old rows, and the code below
            ' relies on fixed positions: 0-2 text, 3-9 buckets, 10 SALDO.
            .Columns.Clear()
            .Columns.Add("REFERENCIA", "REFERENCIA")
            .Columns.Add("FECHA", "FECHA")
            .Columns.Add("FECHA_VENC", "FECHA_VENC")

            ' Val gives 0 for non-numeric text. Each block sets a header and a boundary date; for
            ' n = 15 the headers read Ant 31, Ant 16-30, Ant 1-15, the cut-off date, Pos 1-15, Pos
            ' 16-30, Pos 31.
            f1 = Val(txtIntervalo.Texto)
            f = "Ant " & (f1 * 2) + 1
            f1 = (f1 * 3)
            d1 = DateAdd(DateInterval.Day, -f1, fh)
            .Columns.Add(f, f)
            .Columns(f).DefaultCellStyle.Format = "#,##0.00"
            .Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            f1 = Val(txtIntervalo.Texto)
            f = "Ant " & (f1 + 1) & "-" & f1 * 2
            f1 = (f1 * 2)
            d2 = DateAdd(DateInterval.Day, -f1, fh)
            .Columns.Add(f, f)
            .Columns(f).DefaultCellStyle.Format = "#,##0.00"
            .Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            f1 = Val(txtIntervalo.Texto)
            d3 = DateAdd(DateInterval.Day, -f1, fh)
            f = "Ant 1-" & f1
            .Columns.Add(f, f)
            .Columns(f).DefaultCellStyle.Format = "#,##0.00"
            .Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The cut-off column is named after the date formatted as dd/MMM/yy, so its name
            ' changes with the date and the charts label it that way.
            f = Format(fh, "dd/MMM/yy")
            .Columns.Add(f, f)
            .Columns(f).DefaultCellStyle.Format = "#,##0.00"
            .Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            f1 = Val(txtIntervalo.Texto)
            d4 = DateAdd(DateInterval.Day, f1, fh)
            f = "Pos 1-" & f1
            .Columns.Add(f, f)
            .Columns(f).DefaultCellStyle.Format = "#,##0.00"
            .Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            f1 = Val(txtIntervalo.Texto)
            f = "Pos " & f1 + 1 & "-" & f1 * 2
            f1 = (f1 * 2)
            d6 = DateAdd(DateInterval.Day, f1, fh)
            .Columns.Add(f, f)
            .Columns(f).DefaultCellStyle.Format = "#,##0.00"
            .Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            f1 = Val(txtIntervalo.Texto)
            f = "Pos " & ((f1 * 2) + 1)
            f1 = ((f1 * 3))
            d5 = DateAdd(DateInterval.Day, f1, fh)
            .Columns.Add(f, f)
            .Columns(f).DefaultCellStyle.Format = "#,##0.00"
            .Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add("SALDO", "SALDO")
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Refresh()
            Dim sSQL As String
            ' Only open charges (TCARGO = 1, SALDO > 0) of the one provider are read, in ID order;
            ' below, only REFERENCIA, FECHA, FECHA_VENC and SALDO are placed in the grid.
            sSQL = "SELECT     TOP (100) PERCENT dbo.CXP.REFERENCIA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, dbo.CXP.CARGO, dbo.CXP.ABONO, dbo.CXP.SALDO   " & _
                                " FROM         dbo.Provedores INNER JOIN  " & _
                                " dbo.CXP ON dbo.Provedores.CLAVE = dbo.CXP.Proveedor " & _
                                " WHERE     (dbo.CXP.TCARGO = 1) AND (dbo.CXP.SALDO > 0) AND (dbo.Provedores.CLAVE = @Proveedor)" & _
                                "  ORDER BY dbo.CXP.ID"
            Dim mConexion As New clsConexiones.clsConexiones
            Dim sConn As New SqlConnection
            ' If no connection is obtained, the grid keeps its new headers but has no rows, not
            ' even a totals row.
            If Not mConexion.Conexion(sConn) Then
                Exit Sub
            End If
            Dim mDt = New DataTable
            Try
                Using cmd As New SqlCommand(sSQL, sConn)
                    cmd.Parameters.AddWithValue("@Proveedor", If(Proveedor, ""))
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(mDt)
                    End Using
                End Using
            Finally
                ' Closing in Finally releases the connection even when Fill throws; the exception
                ' itself still leaves the sub.
                sConn.Close()
            End Try
            '...revisar todas las filas de la consulta

            grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
            Dim rw As Integer
            For Each mR As DataRow In mDt.Rows
                '...agregar fila al grid
                grid.Rows.Add()
                rw = grid.Rows.Count - 1
                grid.Item(grid.Columns("REFERENCIA").Index, rw).Value = mR("REFERENCIA")
                grid.Item(grid.Columns("FECHA").Index, rw).Value = mR("FECHA")
                grid.Item(grid.Columns("FECHA_VENC").Index, rw).Value = mR("FECHA_VENC")
                ' Buckets start at zero so the late-bound additions below have a number to add to.
                grid.Item(3, rw).Value = 0
                grid.Item(4, rw).Value = 0
                grid.Item(5, rw).Value = 0
                grid.Item(6, rw).Value = 0
                grid.Item(7, rw).Value = 0
                grid.Item(8, rw).Value = 0
                grid.Item(9, rw).Value = 0
                grid.Item(10, rw).Value = 0

                Dim fc As Date = CDate(mR("FECHA_VENC").ToString)
                ' For n = 15: before fh-30 goes to column 3, before fh-15 to 4, before fh to 5,
                ' equal to fh to 6, up to fh+15 to 7, up to fh+30 to 8, later to 9. A due date 20
                ' days before fh is not below fh-30 but is below fh-15, so it lands in Ant 16-30.
                ' The equality test compares whole Date values, time included.
                If fc < d2 Then
                    grid.Item(3, rw).Value = grid.Item(3, rw).Value + mR("SALDO")
                ElseIf fc < d3 Then
                    grid.Item(4, rw).Value = grid.Item(4, rw).Value + mR("SALDO")
                ElseIf fc < fh Then
                    grid.Item(5, rw).Value = grid.Item(5, rw).Value + mR("SALDO")
                ElseIf fc = fh Then
                    grid.Item(6, rw).Value = grid.Item(6, rw).Value + mR("SALDO")
                ElseIf fc <= d4 Then
                    grid.Item(7, rw).Value = grid.Item(7, rw).Value + mR("SALDO")
                ElseIf fc <= d6 Then
                    grid.Item(8, rw).Value = grid.Item(8, rw).Value + mR("SALDO")
                ElseIf fc > d6 Then
                    grid.Item(9, rw).Value = grid.Item(9, rw).Value + mR("SALDO")
                End If
                ' SALDO receives every balance, so in each row column 10 equals the sum of columns
                ' 3 to 9.
                grid.Item(10, rw).Value = grid.Item(10, rw).Value + mR("SALDO")
            Next

            ' The totals row is appended last and its cells start empty, which late binding treats
            ' as zero on the first addition; columns 0-2 stay blank.
            grid.Rows.Add()
            rw = grid.Rows.Count - 1
            ' Stopping at RowCount - 2 keeps the totals row from adding itself.
            For i = 0 To grid.RowCount - 2
                grid.Item(3, rw).Value = grid.Item(3, rw).Value + grid.Item(3, i).Value
                grid.Item(4, rw).Value = grid.Item(4, rw).Value + grid.Item(4, i).Value
                grid.Item(5, rw).Value = grid.Item(5, rw).Value + grid.Item(5, i).Value
                grid.Item(6, rw).Value = grid.Item(6, rw).Value + grid.Item(6, i).Value
                grid.Item(7, rw).Value = grid.Item(7, rw).Value + grid.Item(7, i).Value
                grid.Item(8, rw).Value = grid.Item(8, rw).Value + grid.Item(8, i).Value
                grid.Item(9, rw).Value = grid.Item(9, rw).Value + grid.Item(9, i).Value
                grid.Item(10, rw).Value = grid.Item(10, rw).Value + grid.Item(10, i).Value
            Next
        End With
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Plots the last grid row, which after a refresh is the totals row. It takes columns 3 to
        ' Count - 2, so the seven buckets are shown and SALDO is left out; zero buckets are
        ' skipped and each point is labeled with its column name.
        Chart1.Series.Clear()
        Chart1.Series.Add("Student")
        For i As Integer = 3 To grid.Columns.Count - 2
            If grid.Item(i, grid.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Student").Points.AddXY(grid.Columns(i).Name, grid.Item(i, grid.Rows.Count - 1).Value)
            End If
        Next
        Chart1.Series("Student").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Student")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Same as the column chart above, drawn as a pie, where the PieLabelStyle setting places
        ' labels outside the slices.
        Chart1.Series.Clear()
        Chart1.Series.Add("Student")
        For i As Integer = 3 To grid.Columns.Count - 2
            If grid.Item(i, grid.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Student").Points.AddXY(grid.Columns(i).Name, grid.Item(i, grid.Rows.Count - 1).Value)
            End If
        Next
        Chart1.Series("Student").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Student")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub
End Class
