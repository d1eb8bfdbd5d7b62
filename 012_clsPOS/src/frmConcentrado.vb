''' <summary>
''' Summarizes sales between two dates by product, shows them in a grid with a grand total, and
''' prints the same table on a thermal printer. Loading sets both dates to the POS date; refreshing
''' fills the shared table and enables printing, so a print uses whatever the last refresh loaded.
''' </summary>
Public Class frmConcentrado
    Dim dt As New DataTable
    Private Sub frmConcentrado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtFechaIni.Fecha = DameFechaPOS()
        txtFechaFin.Fecha = DameFechaPOS()

        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Dim Total As Double
        ' Both ends become yyyyMMdd text, and BETWEEN includes both end dates.
        Dim FechaCriterio1 As String = Format(txtFechaIni.Fecha, "yyyyMMdd")
        Dim FechaCriterio2 As String = Format(txtFechaFin.Fecha, "yyyyMMdd")

        Dim Query As String = "SELECT        dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, SUM(dbo.PARTIDAS.CANTIDAD) AS CANTIDAD, "
        Query += "SUM(dbo.PARTIDAS.TOTAL) AS TOTAL  FROM dbo.PARTIDAS INNER JOIN dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN "
        Query += " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID WHERE dbo.CABEZAS.FECHA BETWEEN '"
        ' Headers with status C are excluded, and grouping yields one row per product code and
        ' description with summed quantity and total.
        Query += FechaCriterio1 & "' AND '" & FechaCriterio2 & "' AND dbo.CABEZAS.STATUS <> 'C' GROUP BY dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION"


        Dim cN As New clsNotas
        dt = cN.LeerSQL(Query)
        cN = Nothing

        Grid.DataSource = dt
        Grid.Refresh()
        Grid.Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Total starts at zero, so an empty result shows 0; null totals are skipped, so rows of
        ' 10.5 and null give 10.5.
        For I As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("TOTAL").Index, I).Value IsNot DBNull.Value Then
                Total += Val(Grid.Item(Grid.Columns("TOTAL").Index, I).Value)
            End If
        Next
        txtTotal.Valor = Total
        btnImprimir.Enabled = True
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim t As New clsTermica80.clsTermica
        ' The dates are printed as dd/MMM/yy in the header.
        t.ImprimeConcentrado(dt, "Del " & txtFechaIni.Fecha.ToString("dd/MMM/yy") & " al " & txtFechaFin.Fecha.ToString("dd/MMM/yy"))
    End Sub
End Class
