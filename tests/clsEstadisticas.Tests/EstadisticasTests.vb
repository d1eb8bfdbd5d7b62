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

    ' 033.1: the ABC classification of point-of-sale movements accumulates each product's share up to 100%.
    <Fact>
    Public Sub ABC_AcumulaHastaCien()
        Dim F As New Global.clsEstadisticas.frmABC
        F.Show()
        C(Of UserControl1)(F, "txtFechaIni").Fecha = Date.Today.AddDays(-3)
        C(Of CheckBox)(F, "chkPos").Checked = True
        C(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = C(Of DataGridView)(F, "grid")
        Assert.Equal(3, Grid.Rows.Count)
        Assert.Equal(100.0, CDbl(Grid.Rows(2).Cells("%CANTIDAD").Value), 6)
        F.Close()
    End Sub

    ' 033.1: without a kind of sales document it says so and shows nothing.
    <Fact>
    Public Sub ABC_SinDocumentoAvisa()
        Dim F As New Global.clsEstadisticas.frmABC
        F.Show()
        ' the closer shuts the message and then the screen itself
        Assert.Equal(2, BaseDePrueba.CerrandoMensajes(Sub() C(Of Button)(F, "btnRefresh").PerformClick()))
        Assert.Equal(0, C(Of DataGridView)(F, "grid").Rows.Count)
    End Sub

    ' 033.3: the top products by quantity go to the doughnut's data.
    <Fact>
    Public Sub Tops_DatosDeLaDona()
        Dim F As New Global.clsEstadisticas.frmTops
        F.Show()
        C(Of Button)(F, "btnMostrar").PerformClick()
        Dim Xml = IO.File.ReadAllText(Datos)
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(Xml, "<set ").Count)
        Assert.Contains("label='AZU01' value='-13'", Xml)
        F.Close()
    End Sub

    ' 033.4: the sales of each day go to the line chart's data.
    <Fact>
    Public Sub Ventas_DatosDeLaLinea()
        Dim F As New Global.clsEstadisticas.frmVentas
        F.Show()
        C(Of Button)(F, "btnMostrar").PerformClick()
        Dim Xml = IO.File.ReadAllText(Datos)
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(Xml, "<set ").Count)
        Assert.Contains("value='400'", Xml)
        F.Close()
    End Sub
End Class
