Imports Xunit
Imports ClassLibrary1

' The statistics screens through their own code, on a company database made from Esquema.sql with the sales of
' VentasDePrueba. The chart screens write Charts\Data.xml beside the program (here the test runner) for the movie.
Public Class EstadisticasTests
    Implements IClassFixture(Of BaseDePrueba)

    Private Shared ReadOnly Datos As String = IO.Path.Combine(Application.StartupPath, "Charts", "Data.xml")

    Public Sub New(ByVal Base As BaseDePrueba)
        VentasDePrueba.Carga(Base)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Datos))
    End Sub

    ' The ABC classification of point-of-sale movements accumulates each product's share up to 100%.
    <Fact>
    Public Sub ABC_AcumulaHastaCien()
        Dim F As New Global.clsEstadisticas.frmABC
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaIni").Fecha = Date.Today.AddDays(-3)
        Ctl(Of CheckBox)(F, "chkPos").Checked = True
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal(3, Grid.Rows.Count)
        Assert.Equal(100.0, CDbl(Grid.Rows(2).Cells("%CANTIDAD").Value), 6)
        Assert.True(Ctl(Of Button)(F, "btnExpExcel").Enabled And Ctl(Of Button)(F, "btnImprimir").Enabled)
        F.Close()
    End Sub

    ' Without a kind of sales document it says so and shows nothing.
    <Fact>
    Public Sub ABC_SinDocumentoAvisa()
        Dim F As New Global.clsEstadisticas.frmABC
        F.Show()
        ' the closer shuts the message and then the screen itself
        Assert.Equal(2, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnRefresh").PerformClick()))
        Assert.Equal(0, Ctl(Of DataGridView)(F, "grid").Rows.Count)
        Assert.False(Ctl(Of Button)(F, "btnExpExcel").Enabled)
    End Sub

    ' The top products by quantity of the chosen period (the last three days) go to the doughnut's data.
    <Fact>
    Public Sub Tops_DatosDeLaDona()
        Dim F As New Global.clsEstadisticas.frmTops
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaI").Fecha = Date.Today.AddDays(-2)
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Dim Xml = IO.File.ReadAllText(Datos)
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(Xml, "<set ").Count)
        Assert.Contains("label='AZU01' value='-13'", Xml)
        F.Close()
    End Sub

    ' The sales of each day of the chosen period (yesterday and today) go to the line chart's data.
    <Fact>
    Public Sub Ventas_DatosDeLaLinea()
        Dim F As New Global.clsEstadisticas.frmVentas
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaI").Fecha = Date.Today.AddDays(-1)
        Ctl(Of Button)(F, "btnMostrar").PerformClick()
        Dim Xml = IO.File.ReadAllText(Datos)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(Xml, "<set ").Count)
        Assert.Contains("value='400'", Xml)
        F.Close()
    End Sub
    ' The invoiced lines of the period, grouped by line with each group's profit and share of the sales; the
    ' salesperson filter keeps only that salesperson's invoices.
    <Fact>
    Public Sub EstadisticasFact_PorLineaYPorVendedor()
        Dim Base As New BaseDePrueba
        VentasDePrueba.Carga(Base)
        Base.Escalar("INSERT INTO MINV (TD, FECHA, CODIGO, CANTIDAD, COSTO, PRECIO, CLIENTE, VENDEDOR) VALUES ('F', '20200115', 'CAF01', -2, 80, 120, 'C1', 'V1')")
        Base.Escalar("INSERT INTO MINV (TD, FECHA, CODIGO, CANTIDAD, COSTO, PRECIO, CLIENTE, VENDEDOR) VALUES ('F', '20200116', 'JAB01', -4, 12, 22, 'C2', 'V2')")
        Dim F As New Global.clsEstadisticas.frmEstadisticasFact
        F.Show()
        Ctl(Of UserControl1)(F, "txtFecha").Fecha = New Date(2020, 1, 1)
        Ctl(Of UserControl1)(F, "UserControl11").Fecha = New Date(2020, 1, 16)
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("ABARROTES|240|80|73.17;LIMPIEZA|88|40|26.83", String.Join(";", Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("LINEA").Value & "|" & r.Cells("VENTAS").Value & "|" & r.Cells("UTILIDAD").Value & "|" & Format(r.Cells("%VENTAS").Value, "0.00"))))
        Ctl(Of UserControl1)(F, "txtVendedor").Texto = "V2"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Assert.Equal("LIMPIEZA", String.Join(";", Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("LINEA").Value)))
        F.Close()
    End Sub
End Class
