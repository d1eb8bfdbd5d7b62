Imports Xunit
Imports ClassLibrary1
Imports AxXtremeChartControl

' The sales charts through their own screens, on a company database made from Esquema.sql with the sales of
' VentasDePrueba (1,395.00 over three days).
Public Class ChartsTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        VentasDePrueba.Carga(Base)
        ' the point-of-sale setting "active sales" (frmParametrosPOS), which the profit screens filter by
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGADOS", "False")
    End Sub

    Private Shared Function Abre(ByVal F As Form) As Form
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaIni").Fecha = Date.Today.AddDays(-3)
        Ctl(Of UserControl1)(F, "txtFechaFin").Fecha = Date.Today
        Return F
    End Function

    ' The profit of the period, and its pie of cost against profit.
    <Fact>
    Public Sub Acumulado_UtilidadDelPeriodoYSuPastel()
        Dim F = Abre(New Global.clsCharts.frmAcumulado)
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Assert.Equal(1395.0, CDbl(Ctl(Of UserControl1)(F, "txtPrecio").Texto))
        Assert.Equal(470.0, CDbl(Ctl(Of UserControl1)(F, "txtUtilidad").Texto))
        Assert.Equal(2, Ctl(Of AxChartControl)(F, "ChartControl").Content.Series(0).Points.Count)
        F.Close()
    End Sub

    ' The profit of the period with neither ACTIVOS nor PAGADOS set: every sale of the period counts.
    <Fact>
    Public Sub Acumulado_SinFiltroDeStatusCuentaTodas()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "False")
        Dim F = Abre(New Global.clsCharts.frmAcumulado)
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Assert.Equal(1395.0, CDbl(Ctl(Of UserControl1)(F, "txtPrecio").Texto))
        F.Close()
    End Sub

    ' The kardex adds up the purchases and the sales of each product in the period.
    <Fact>
    Public Sub Kardex_ComprasYVentasDelPeriodo()
        Dim F = Abre(New Global.clsCharts.frmKardex)
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Assert.Equal(1600.0, CDbl(Ctl(Of UserControl1)(F, "txtCompras").Texto))
        Assert.Equal(925.0, CDbl(Ctl(Of UserControl1)(F, "txtVentas").Texto))
        F.Close()
    End Sub

    ' Purchases, sales and adjustments of a supplier's products give each one's final stock.
    <Fact>
    Public Sub Relaciones_ExistenciaFinalPorProducto()
        Dim F = Abre(New Global.clsCharts.frmRelaciones)
        Ctl(Of UserControl1)(F, "txtProveedor").Texto = "1"
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Dim Filas = Ctl(Of DataGridView)(F, "grid").Rows.Cast(Of DataGridViewRow)().ToDictionary(Function(r) CStr(r.Cells("CODIGO").Value), Function(r) CDbl(r.Cells("FINAL").Value))
        Assert.Equal(17.0, Filas("AZU01"))
        Assert.Equal(14.0, Filas("CAF01"))
        F.Close()
    End Sub

    ' The two products sold most by pieces, and the profit of those two.
    <Fact>
    Public Sub Tops_LosDosDeMasPiezas()
        Dim F = Abre(New Global.clsCharts.frmTops)
        Ctl(Of UserControl1)(F, "txtTops").Texto = "2"
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal({"AZU01", "JAB01"}, Grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("CODIGO").Value)))
        Assert.Equal(230.0, CDbl(Ctl(Of UserControl1)(F, "txtUtilidad").Texto))
        F.Close()
    End Sub

    ' The tops with neither ACTIVOS nor PAGADOS set: the tops of every sale of the period.
    <Fact>
    Public Sub Tops_SinFiltroDeStatus()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "False")
        Dim F = Abre(New Global.clsCharts.frmTops)
        Ctl(Of UserControl1)(F, "txtTops").Texto = "2"
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Assert.Equal(230.0, CDbl(Ctl(Of UserControl1)(F, "txtUtilidad").Texto))
        F.Close()
    End Sub

    ' The sales of each day with PAGADOS: only the paid tickets are summed.
    <Fact>
    Public Sub Ventas_ConPagadosSumaSoloLosPagados()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGADOS", "True")
        Base.Escalar("INSERT INTO CABEZAS (TIPO, FECHA, USUARIO, STATUS, TOTAL) VALUES ('V', '" & Format(Date.Today, "yyyyMMdd") & "', 'ADMIN', 'P', 50)")
        Try
            Dim F = Abre(New Global.clsCharts.frmVentas)
            Ctl(Of Button)(F, "btnMostrar").PerformClick()
            Assert.Equal(50.0, CDbl(Ctl(Of Label)(F, "lblAcumulado").Text))
            F.Close()
        Finally
            Base.Escalar("DELETE FROM CABEZAS WHERE STATUS='P'")
        End Try
    End Sub

    ' The sales of each day, their sum and the day bars.
    <Fact>
    Public Sub Ventas_AcumuladoYBarrasPorDia()
        Dim F = Abre(New Global.clsCharts.frmVentas)
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Assert.Equal(1395.0, CDbl(Ctl(Of Label)(F, "lblAcumulado").Text))
        Assert.Equal(3, Ctl(Of AxChartControl)(F, "ChartControl").Content.Series(0).Points.Count)
        F.Close()
    End Sub

    ' The chart sample draws the population of four states.
    <Fact>
    Public Sub Ejemplo_CuatroSeries()
        Dim Muestra As New Global.clsCharts.GeneralVentas
        Dim F As New Form
        F.Controls.Add(Muestra)
        F.Show()
        Assert.Equal(4, Ctl(Of AxChartControl)(F, "ChartControl").Content.Series.Count)
        F.Close()
    End Sub
End Class
