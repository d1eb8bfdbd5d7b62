Imports System.Data.SqlClient
Imports Xunit
Imports ClassLibrary1

' The payables reports through their own screens, opened by the facade as the payables list's tree opens them,
' on a company database made from Esquema.sql: the printed ones write their data file to \XML on the program's
' drive and hand it to the print container.
Public Class ReportesCxPTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    Private Shared ReadOnly Carpeta As String = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "XML")
    Private Shared ReadOnly Formato As String = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "tmp", "cxp.rpt")

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        IO.Directory.CreateDirectory(Carpeta)
        IO.File.WriteAllText(Formato, "")
        If Base.Escalar("SELECT COUNT(*) FROM PROVEEDORES") = 0 Then
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SALDO) VALUES ('P1', 'ACEROS DEL NORTE', 0)")
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SALDO) VALUES ('P2', 'PAPELERA CENTRAL', 0)")
            Crea("COM", "P1", 1500, "R-1")
            Crea("PAG", "P1", 500, "R-1")
            Crea("COM", "P2", 800, "R-2")
        End If
    End Sub

    Private Sub Crea(ByVal Concepto As String, ByVal Proveedor As String, ByVal Monto As Double, ByVal Referencia As String)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Call New Global.clsCxP.clsCxP().CreaMovimientoCXPAtomico(Cn, Tr, Concepto, "ADMIN", Proveedor, Date.Today, Date.Today, False, Monto, Referencia, Concepto & Referencia)
            Tr.Commit()
        End Using
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    Private Shared Function Datos(ByVal Archivo As String) As DataSet
        Dim Ds As New DataSet
        Ds.ReadXml(IO.Path.Combine(Carpeta, Archivo))
        Return Ds
    End Function
    ' The supplier's statement takes its movements of the period and its closing balance; an unknown
    ' supplier writes nothing.
    <Fact>
    Public Sub EstadoDeCuenta_LlevaMovimientosYSaldoFinal()
        IO.File.Delete(IO.Path.Combine(Carpeta, "EdoCta.xml"))
        Dim F As New Global.clsReportesCxP.frmFiltroEstadoCuenta
        F.Show()
        Ctl(Of UserControl1)(F, "txtProveedor").Texto = "P9"
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.False(IO.File.Exists(IO.Path.Combine(Carpeta, "EdoCta.xml")))
        F = New Global.clsReportesCxP.frmFiltroEstadoCuenta
        F.Show()
        Ctl(Of UserControl1)(F, "txtProveedor").Texto = "P1"
        ' what leaving the supplier box does: look the supplier up
        F.GetType().GetMethod("DatosProveedor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing)
        Ctl(Of UserControl1)(F, "txtDesde").Fecha = Date.Today.AddDays(-1)
        Ctl(Of UserControl1)(F, "txtHasta").Fecha = Date.Today.AddDays(1)
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Dim Ds = Datos("EdoCta.xml")
        Assert.Equal(2, Ds.Tables("CXP").Rows.Count)
        Assert.Equal(1000.0, CDbl(Ds.Tables("SALDOFIN").Rows(0)("SALDOFINAL")))
    End Sub

    ' The general payments report takes the suppliers of the range and their documents.
    <Fact>
    Public Sub PagosGeneral_LlevaProveedoresYDocumentos()
        Dim F As New Global.clsReportesCxP.frmFiltroPagosGeneral
        F.Show()
        Ctl(Of UserControl1)(F, "txtProveedorIni").Texto = "P1"
        Ctl(Of UserControl1)(F, "txtProveedorFin").Texto = "P2"
        Ctl(Of UserControl1)(F, "txtFecha").Fecha = Date.Today.AddDays(1)
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Dim Ds = Datos("General.xml")
        Assert.Equal(2, Ds.Tables("PROVEEDORES").Rows.Count)
        Assert.Equal(2, Ds.Tables("CXP").Rows.Count)
    End Sub

    ' The movements summary adds up each concept of the period (charges and payments apart).
    <Fact>
    Public Sub Resumen_SumaCadaConcepto()
        Dim F As New Global.clsReportesCxP.frmFiltroResumenCxP
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaI").Fecha = Date.Today.AddDays(-1)
        Ctl(Of UserControl1)(F, "txtFechaF").Fecha = Date.Today.AddDays(1)
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Dim Resumen = Datos("ResumenMovsCxP.xml").Tables("RESUMEN")
        Assert.Equal(2300.0, CDbl(Resumen.Select("CONCEPTO='COM'")(0)("SUMA")))
        Assert.Equal(-500.0, CDbl(Resumen.Select("CONCEPTO='PAG'")(0)("SUMA")))
    End Sub

    ' The payments analysis of a supplier, opened from the tree with the selected supplier, shows its
    ' open document with its balance; another supplier put in its box (as its help does) is shown next.
    <Fact>
    Public Sub Analisis_DocumentoDelProveedorConSaldo()
        Call New Global.clsReportesCxP.clsReportesCxP().Reporte("ANAL", "P1")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of UserControl1)(F, "txtFecha").Fecha = Date.Today.AddDays(1)
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("R-1", Grid(0, 0).Value)
        Assert.Equal(1000.0, CDbl(Grid(Grid.Columns.Count - 1, 0).Value))
        Ctl(Of UserControl1)(F, "txtProveedor").Texto = "P2"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Assert.Equal("R-2", Grid(0, 0).Value)
        F.Close()
    End Sub

    ' The aging puts a supplier's open charge of today in the first period.
    <Fact>
    Public Sub Antiguedad_CargoDelDiaEnElPrimerPeriodo()
        Call New Global.clsReportesCxP.clsReportesCxP().Reporte("ANT")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of UserControl1)(F, "txtProveedorINIBis").Texto = "P2"
        Ctl(Of UserControl1)(F, "txtProveedorFin").Texto = "P2"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("P2", Grid(0, 0).Value)
        Assert.Equal(800.0, CDbl(Grid(2, 0).Value))
        F.Close()
    End Sub

    ' The projection lists a supplier with its balance to pay in its total column.
    <Fact>
    Public Sub Proyeccion_ProveedorConSaldo()
        Call New Global.clsReportesCxP.clsReportesCxP().Reporte("PROY")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of UserControl1)(F, "txtProveedorIni").Texto = "P2"
        Ctl(Of UserControl1)(F, "txtProveedorFin").Texto = "P2"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("P2", Grid(0, 0).Value)
        Assert.Equal(800.0, CDbl(Grid(7, 0).Value))
        F.Close()
    End Sub

    ' At interval 15 a document 16 days overdue goes under "Venc 16-30" and one 15 days overdue under
    ' "Venc 1-15", as the headers say.
    <Fact>
    Public Sub Analisis_VencidoBajoElEncabezadoDeSusDias()
        Call New Global.clsReportesCxP.clsReportesCxP().Reporte("ANAL", "P1")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        For Each Dias In {15, 16}
            Ctl(Of UserControl1)(F, "txtFecha").Fecha = Date.Today.AddDays(Dias)
            Ctl(Of Button)(F, "btnRefresh").PerformClick()
            Assert.Equal(1000.0, CDbl(Grid(If(Dias = 15, "Venc 1-15", "Venc 16-30"), 0).Value))
        Next
        F.Close()
    End Sub

    ' A chart before any refresh draws nothing; a document due on a week's first day counts in that week,
    ' as the printed headers date it.
    <Fact>
    Public Sub Proyeccion_VenceElPrimerDiaDeLaSemana()
        Call New Global.clsReportesCxP.clsReportesCxP().Reporte("PROY")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of Button)(F, "Button1"), {EventArgs.Empty})
        Ctl(Of UserControl1)(F, "txtProveedorIni").Texto = "P2"
        Ctl(Of UserControl1)(F, "txtProveedorFin").Texto = "P2"
        Ctl(Of UserControl1)(F, "txtFecha").Fecha = Date.Today.AddDays(-7)
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Assert.Equal(800.0, CDbl(Ctl(Of DataGridView)(F, "grid")("SEMANA2", 0).Value))
        F.Close()
    End Sub

    ' The supplier's detail (opened from a projection row) puts that document in the same week as the row.
    <Fact>
    Public Sub ProyeccionDetalle_VenceElPrimerDiaDeLaSemana()
        Dim F As New Global.clsReportesCxP.frmProyeccionCxPDetallado
        F.PROVEEDOR = "P2"
        F.Show()
        Ctl(Of UserControl1)(F, "txtFecha").Fecha = Date.Today.AddDays(-7)
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Assert.Equal(800.0, CDbl(Ctl(Of DataGridView)(F, "grid")("SEMANA2", 0).Value))
        F.Close()
    End Sub
End Class
