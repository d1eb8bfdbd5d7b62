Imports System.Data.SqlClient
Imports Xunit
Imports ClassLibrary1

' The receivables reports through their own screens, on a company database made from Esquema.sql: each report
' writes its data file to \XML on the program's drive and hands it to the print container.
Public Class ReportesCxCTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    Private Shared ReadOnly Carpeta As String = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "XML")
    Private Shared ReadOnly Formato As String = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "tmp", "cxc.rpt")

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        IO.Directory.CreateDirectory(Carpeta)
        IO.File.WriteAllText(Formato, "")
        If Base.Escalar("SELECT COUNT(*) FROM CLIENTES WHERE CLAVE='C1'") = 0 Then
            Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, SALDO) VALUES ('C1', 'FERRETERIA LUNA', 'A', 0)")
            Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, SALDO) VALUES ('C2', 'ABARROTES SOL', 'A', 0)")
            Crea("CD", "C1", 1500, "R-1")
            Crea("PAG", "C1", 500, "R-1")
            Crea("CD", "C2", 800, "R-2")
            ' C3: one charge 20 days overdue, one due in 10 days, both issued before the period of the other reports
            Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, SALDO) VALUES ('C3', 'PAPELERIA RIO', 'A', 0)")
            Crea("CD", "C3", 200, "R-3", -40, -20)
            Crea("CD", "C3", 300, "R-4", -5, 10)
        End If
    End Sub

    Private Sub Crea(ByVal Concepto As String, ByVal Cliente As String, ByVal Monto As Double, ByVal Referencia As String, Optional ByVal Emitido As Integer = 0, Optional ByVal Vence As Integer = 0)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Call New Global.clsCxC.clsCxC().CreaMovimientoCxCAtomico(Cn, Tr, Concepto, "ADMIN", Cliente, "", Date.Today.AddDays(Emitido), Date.Today.AddDays(Vence), False, Monto, Referencia, Concepto & Referencia)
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

    ' The customer's statement takes its movements of the period and its closing balance.
    <Fact>
    Public Sub EstadoDeCuenta_LlevaMovimientosYSaldoFinal()
        IO.File.Delete(IO.Path.Combine(Carpeta, "EdoCta.xml"))
        Dim F As New Global.clsReportesCxC.frmFiltroEstadoCuentaCxC With {.Cliente = "C1"}
        F.Show()
        ' what leaving the customer box does: look the customer up
        F.GetType().GetMethod("DatosCliente", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing)
        Assert.Equal("FERRETERIA LUNA", Ctl(Of Label)(F, "lblNombre").Text)
        Ctl(Of UserControl1)(F, "txtDesde").Fecha = Date.Today.AddDays(-1)
        Ctl(Of UserControl1)(F, "txtHasta").Fecha = Date.Today.AddDays(1)
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Dim Ds = Datos("EdoCta.xml")
        Assert.Equal(2, Ds.Tables("CXC").Rows.Count)
        Assert.Equal(1000.0, CDbl(Ds.Tables("SALDOFIN").Rows(0)("SALDOFINAL")))
    End Sub

    ' The aging puts a customer's open charge in the first period of days overdue.
    <Fact>
    Public Sub Antiguedad_CargoDelDiaEnElPrimerPeriodo()
        Call New Global.clsReportesCxC.clsReportesCxC().Reporte("ANT")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of UserControl1)(F, "txtClienteIni").Texto = "C2"
        Ctl(Of UserControl1)(F, "txtClienteFin").Texto = "C2"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("C2", Grid(0, 0).Value)
        Assert.Equal(800.0, CDbl(Grid(2, 0).Value))
        Assert.Equal(800.0, CDbl(Grid(4, 0).Value))
        F.Close()
    End Sub

    ' A charge not yet due is aged POR VENCER, an overdue one in its period; the detail keeps both
    ' documents; the export writes a book.
    <Fact>
    Public Sub Antiguedad_PorVencerYVencidoConSuDetalle()
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", IO.Path.GetTempPath())
        Dim F As New Global.clsReportesCxC.frmAntiguedadCxC
        F.Show()
        Ctl(Of UserControl1)(F, "txtClienteIni").Texto = "C3"
        Ctl(Of UserControl1)(F, "txtClienteFin").Texto = "C3"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal({300.0, 200.0}, {CDbl(Grid(3, 0).Value), CDbl(Grid(4, 0).Value)})
        Ctl(Of Button)(F, "btnExpExcel").PerformClick()
        F.Close()
        Dim D As New Global.clsReportesCxC.frmAntiguedadCxCDetallado With {.Cliente = "C3", .Fecha = Date.Today, .Intervalo = 30}
        D.Show()
        Ctl(Of Button)(D, "btnRefresh").PerformClick()
        Dim Totales = Ctl(Of DataGridView)(D, "gridTotales")
        Assert.Equal(2, Ctl(Of DataGridView)(D, "grid").Rows.Count)
        Assert.Equal({300.0, 200.0}, {CDbl(Totales(0, 0).Value), CDbl(Totales(1, 0).Value)})
        D.Close()
    End Sub

    ' With an interval of 15, a charge 20 days overdue is in the "Venc 16-30" column.
    <Fact>
    Public Sub Analisis_VeinteDiasVencidoEnSegundoPeriodo()
        Dim F As New Global.clsReportesCxC.frmAnalisis
        F.Show()
        Ctl(Of UserControl1)(F, "txtClienteIni").Texto = "C3"
        Ctl(Of UserControl1)(F, "txtClienteFin").Texto = "C3"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("Venc 16-30", Grid.Columns(3).HeaderText)
        Assert.Equal(200.0, CDbl(Grid(3, 0).Value))
        F.Close()
    End Sub

    ' The movements summary adds up each concept of the period (charges and payments apart).
    <Fact>
    Public Sub Resumen_SumaCadaConcepto()
        Dim F As New Global.clsReportesCxC.frmFiltroResumenCxC
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaI").Fecha = Date.Today.AddDays(-1)
        Ctl(Of UserControl1)(F, "txtFechaF").Fecha = Date.Today.AddDays(1)
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Dim Resumen = Datos("ResumenMovsCxC.xml").Tables("RESUMEN")
        Assert.Equal(2300.0, CDbl(Resumen.Select("CONCEPTO='CD'")(0)("SUMA")))
        Assert.Equal(-500.0, CDbl(Resumen.Select("CONCEPTO='PAG'")(0)("SUMA")))
    End Sub

    ' The movements list takes one row per movement of the customers and period; without a format it
    ' writes nothing.
    <Fact>
    Public Sub Listado_UnRenglonPorMovimiento()
        IO.File.Delete(IO.Path.Combine(Carpeta, "ListadoMovsCxC.xml"))
        Dim F As New Global.clsReportesCxC.frmFiltroMovimientosCxP
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaI").Fecha = Date.Today.AddDays(-1)
        Ctl(Of UserControl1)(F, "txtFechaF").Fecha = Date.Today.AddDays(1)
        Ctl(Of UserControl1)(F, "txtClienteIni").Texto = "C1"
        Ctl(Of UserControl1)(F, "txtClienteFin").Texto = "C1"
        Ctl(Of UserControl1)(F, "txtFormato").Texto = ""
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.False(IO.File.Exists(IO.Path.Combine(Carpeta, "ListadoMovsCxC.xml")))
        F = New Global.clsReportesCxC.frmFiltroMovimientosCxP
        F.Show()
        Ctl(Of UserControl1)(F, "txtFechaI").Fecha = Date.Today.AddDays(-1)
        Ctl(Of UserControl1)(F, "txtFechaF").Fecha = Date.Today.AddDays(1)
        Ctl(Of UserControl1)(F, "txtClienteIni").Texto = "C1"
        Ctl(Of UserControl1)(F, "txtClienteFin").Texto = "C1"
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Dim Movs = Datos("ListadoMovsCxC.xml").Tables("MOVIMIENTOS")
        Assert.Equal(2, Movs.Rows.Count)
        Assert.Equal("FERRETERIA LUNA", Movs.Rows(0)("NOMBRE"))
    End Sub

    ' The general collection report cut off by due date: of C3's charges, the one issued before today but due
    ' in 10 days is left out; the one already due stays.
    <Fact>
    Public Sub CobranzaGeneral_PorFechaDeVencimiento_DejaFueraLoQueVenceDespues()
        IO.File.Delete(IO.Path.Combine(Carpeta, "General.xml"))
        Dim F As New Global.clsReportesCxC.frmFiltroCobranzaGeneralBis
        F.Show()
        Ctl(Of RadioButton)(F, "radFechaVenc").Checked = True
        Ctl(Of UserControl1)(F, "txtFecha").Fecha = Date.Today
        Ctl(Of UserControl1)(F, "txtClienteIni").Texto = "C3"
        Ctl(Of UserControl1)(F, "txtClienteFin").Texto = "C3"
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Dim Refs = Datos("General.xml").Tables("CXC").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("REFERENCIA"))).ToList()
        Assert.Contains("R-3", Refs)
        Assert.DoesNotContain("R-4", Refs)
        F.Close()
    End Sub

    ' The general collection filter, shown modally, hides itself for the preview and closes from its
    ' timer; once the preview is closed the windows behind it are usable again.
    <Fact>
    Public Sub CobranzaGeneral_AlCerrarLaVista_LiberaLasDemasVentanas()
        Dim Principal As New Form
        Principal.Show()
        Dim Aceptado As Boolean = False
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is Global.clsReportesCxC.frmFiltroCobranzaGeneralBis AndAlso Not Aceptado Then
                                               Aceptado = True
                                               Ctl(Of UserControl1)(Otra, "txtFormato").Texto = Formato
                                               ' clicked from the filter's own loop, so this timer goes on ticking under the preview
                                               Otra.BeginInvoke(New MethodInvoker(AddressOf Ctl(Of Button)(Otra, "btnAceptar").PerformClick))
                                           ElseIf Otra.GetType().Name = "frmContenedor" Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Call New Global.clsReportesCxC.clsReportesCxC().Reporte("GEN")
        End Using
        Dim Hasta As Date = Date.Now.AddSeconds(1)
        Do While Date.Now < Hasta
            Application.DoEvents()
        Loop
        Assert.True(Aceptado)
        Assert.True(Principal.Enabled)
        Principal.Close()
    End Sub
End Class
