' Builds an ABC classification of inventory movement for a date range and chosen sale document
' types. The refresh handler first reads the period totals of quantity, cost and sale value across
' all matching MINV rows. It then reads per-item totals, binds them to the grid and adds three
' percentage columns computed against those totals. The totals must be read first, since every
' percentage divides by them. Export and print act on whatever the grid currently shows.
Imports System.Data.SqlClient
Imports clsConexiones

Public Class frmABC

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        ' At least one type is required; with none checked the IN list below would be empty and
        ' the query could not run.
        If chkFacturas.Checked = False And chkRemisiones.Checked = False And chkPos.Checked = False Then
            MsgBox("Debes seleccionar por lo menos un documento de venta para generar el reporte.")
            Exit Sub
        End If

        ' Each checked type appends a quoted code and a comma, so invoices plus POS give " TD IN
        ' ('F','V',".
        Dim where As String = " TD IN ("
        If chkFacturas.Checked = True Then
            where = where + "'F',"
        End If
        If chkRemisiones.Checked = True Then
            where = where + "'R',"
        End If
        If chkPos.Checked = True Then
            where = where + "'V',"
        End If
        ' The Mid statement never changes the string's length, so only ")" is written, over the
        ' trailing comma: " TD IN ('F','V')".
        Mid(where, Len(where), Integer.MaxValue) = ") "

        ' Dates are sent as yyyyMMdd literals, and BETWEEN includes both end dates.
        Dim fecha1 As String = Format(txtFechaIni.Fecha, "yyyyMMdd")
        Dim fecha2 As String = Format(txtFechaFin.Fecha, "yyyyMMdd")

        Dim cantidad As Double, ImporteF As Double, CostoF As Double, ventas As Double
        Dim cantidadF As Double, importeD As Double, cantidadAcum As Double, ventasD As Double, ventasF As Double

        Dim Conn As New clsConexiones.clsConexiones
        Dim Dconn As New SqlConnection
        Conn.Conexion(Dconn)
        Dim dt As New DataTable

        ' Without GROUP BY this returns a single row of signed period totals; when nothing matches
        ' the sums are NULL, and the check below leaves the three totals at zero.
        dt = Conn.LeerSQL("SELECt SUM(MINV.CANTIDAD) AS CANTIDAD,  " & _
         "SUM(MINV.COSTO * MINV.CANTIDAD) AS COSTO, SUM(MINV.PRECIO * MINV.CANTIDAD) AS PRECIO " & _
         "FROM         INVENTARIO INNER JOIN  " & _
              "MINV ON INVENTARIO.CODIGO = MINV.CODIGO " & _
              "WHERE MINV." & where & " AND MINV.FECHA BETWEEN '" & fecha1 & "' AND '" & fecha2 & "'", Dconn)
        If dt.Rows.Count > 0 Then
            If dt(0)("CANTIDAD") IsNot DBNull.Value Then
                cantidadF = dt(0)("CANTIDAD")
                CostoF = dt(0)("COSTO")
                ventasF = dt(0)("PRECIO")
            End If
        End If

        ' Item totals are wrapped in ABS, unlike the period totals, so net-negative items show
        ' positive amounts.
        Dim sql As String = "SELECT     INVENTARIO.STATUS, INVENTARIO.ROTACION, INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION, " & _
 "ABS(SUM(MINV.CANTIDAD)) AS CANTIDAD,  " & _
        "ABS(SUM(MINV.COSTO * MINV.CANTIDAD)) AS COSTO, ABS(SUM(MINV.PRECIO * MINV.CANTIDAD)) AS VENTAS " & _
        "FROM         INVENTARIO INNER JOIN  " & _
                      "MINV ON INVENTARIO.CODIGO = MINV.CODIGO " & _
                      "WHERE MINV." & where & " AND MINV.FECHA BETWEEN '" & fecha1 & "' AND '" & fecha2 & _
                      "'   GROUP BY INVENTARIO.STATUS, INVENTARIO.ROTACION, INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION"
        ' The sort is descending, and the cumulative percentages add up in this row order.
        If radCantidad.Checked Then
            sql += " ORDER BY CANTIDAD DESC "
        ElseIf radCosto.Checked Then
            sql += " ORDER BY COSTO DESC "
        ElseIf radPrecio.Checked Then
            sql += " ORDER BY VENTAS DESC "
        End If
        dt = Conn.LeerSQL(sql, Dconn)

        ' Clearing columns drops the percentage columns of a previous refresh before they are
        ' added again.
        grid.Columns.Clear()
        grid.DataSource = dt
        grid.Refresh()

        ' Unbound columns are added after binding, so they appear to the right of the query
        ' columns and are filled only by the loop below.
        grid.Columns.Add("%CANTIDAD", "%CANTIDAD")
        grid.Columns.Add("%COSTO", "%COSTO")
        grid.Columns.Add("%VENTAS", "%VENTAS")

        grid.Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("VENTAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("VENTAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        grid.Columns("%CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("%CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("%COSTO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("%COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("%VENTAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("%VENTAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        ' For quantities 60, 30 and 10 out of 100, the cumulative mode gives 60, 90, 100 and the
        ' share mode gives 60, 30, 10.
        For I = 0 To grid.Rows.Count - 1
            ' Values are read back from the bound cells by column name, in the grid's displayed
            ' row order.
            cantidad = grid(grid.Columns("CANTIDAD").Index, I).Value
            importeD = grid(grid.Columns("COSTO").Index, I).Value
            ventasD = grid(grid.Columns("VENTAS").Index, I).Value

            ' Cumulative mode keeps adding each row's share to the running value, while share mode
            ' overwrites it with the current row's share alone.
            If radAcumulado.Checked Then
                cantidadAcum += (cantidad / cantidadF)
                ImporteF += (importeD / CostoF)
                ventas += (ventasD / ventasF)
            ElseIf radParticipacion.Checked Then
                cantidadAcum = cantidad / cantidadF
                ImporteF = importeD / CostoF
                ventas = ventasD / ventasF
            End If

            ' Shares are fractions, so they are scaled to percent; Abs keeps them positive when an
            ' ABS'd item value meets a negative total.
            grid(grid.Columns("%CANTIDAD").Index, I).Value = Math.Abs(cantidadAcum) * 100
            grid(grid.Columns("%COSTO").Index, I).Value = Math.Abs(ImporteF) * 100
            grid(grid.Columns("%VENTAS").Index, I).Value = Math.Abs(ventas) * 100
        Next
        ' The designer leaves the export and print buttons off until there is a classification to send.
        btnExpExcel.Enabled = grid.Rows.Count > 0
        btnImprimir.Enabled = grid.Rows.Count > 0
        Cursor = Cursors.Default
    End Sub

    Private Sub frmABC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both dates start at DameFecha's value, so the first report covers a single day until the
        ' user edits the range.
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()
    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        ExportarExcel(grid, "ABC")
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' The print subtitle shows the range as dd/MM/yyyy, unlike the yyyyMMdd form used in the
        ' query.
        ImprimirGrid(grid, "ANALISIS ABC", "Del " & Format(txtFechaIni.Fecha, "dd/MM/yyyy") & " al " & Format(txtFechaFin.Fecha, "dd/MM/yyyy"))
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
