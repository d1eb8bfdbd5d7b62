' Checks that invoicing the day's sales takes each sale's rebate from the payment header whose
' REFERENCIA is exactly that sale's ID, on the standard, Vidrios and Fer invoice forms alike. The
' constructor writes the session and Conf.ini keys and seeds one sale with two payment headers and
' their rebates. Each test picks its form through the VIDRIOS and FER flags and reads the rebate
' line through BonificacionDelDia. Dispose closes whatever forms are left and puts back the
' Conf.ini keys the tests change.
Imports System.Data.SqlClient
Imports Xunit

' The invoice of the day's sales (btnDia, CFDI33 off) on a VENTAS register: each sale's rebates are read
' from the payment header whose REFERENCIA lists that sale's ID.
Public Class BonificacionesTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        ' ACCESO is copied from the ADMIN row of USUARIOS, so the session carries exactly that
        ' user's rights.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI33", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGADOS", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAPER", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        ' BONI matches the CONCEPTO of both seeded INGRESOS_EGRESOS rows, so both count as
        ' rebates.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BONIFICACIONES", "BONI")
        ' Sale 1 (116 at 16%) was paid by header 2 (REFERENCIA "1") with a rebate of 10; header 1 paid sale 11
        ' (REFERENCIA "11") with a rebate of 40.
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Cmd As New SqlCommand("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('VID-6', 'VIDRIO 6 MM', 'M2', 116, 16, 0, 'A', 40, 'V');" &
                                      "INSERT INTO CABEZAS (FOLIO, TIPO, FECHA, CAJA, STATUS, SUBTOTAL_DESP_DESC, IVA, TOTAL, CLIENTE) VALUES (1, 'NV', @Fecha, 1, 'A', 100, 16, 116, 'MOSTR');" &
                                      "INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, IVA_PORC, SUBTOTAL_DESP_DESC, IVA, TOTAL) VALUES (1, 'VID-6', 1, 16, 100, 16, 116);" &
                                      "INSERT INTO CABEZAS_PAGOS (FOLIO, TIPO, FECHA, STATUS, TOTAL, REFERENCIA) VALUES (1, 'NV', @Fecha, 'A', 200, '11');" &
                                      "INSERT INTO CABEZAS_PAGOS (FOLIO, TIPO, FECHA, STATUS, TOTAL, REFERENCIA) VALUES (2, 'NV', @Fecha, 'A', 116, '1');" &
                                      "INSERT INTO INGRESOS_EGRESOS (IMPORTE, CONCEPTO, IDVENTA, FECHA) VALUES (40, 'BONI', 1, @Fecha);" &
                                      "INSERT INTO INGRESOS_EGRESOS (IMPORTE, CONCEPTO, IDVENTA, FECHA) VALUES (10, 'BONI', 2, @Fecha)", Cn)
            ' The one @Fecha parameter serves every statement in the batch, so the sale, the
            ' payments and the rebates all fall on today, the range the form is given.
            Cmd.Parameters.AddWithValue("@Fecha", Date.Today)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the open forms first, because closing a form removes it from
        ' Application.OpenForms while the loop is still running.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FER", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BONIFICACIONES", "")
    End Sub

    ' Opens the invoice form that the flags pick, loads today's sales and returns the price of the 16% rebate line.
    Private Function BonificacionDelDia(Of T As Form)(ByVal Vidrios As Boolean, ByVal Fer As Boolean) As Double
        ' VIDRIOS and FER are written before clsFacturas is created and shown, since the tests
        ' rely on them to choose the form Mostrar opens; T must be that form.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", Vidrios.ToString())
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FER", Fer.ToString())
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As T = VentasTests.Abierta(Of T)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtFechaFactIni").Fecha = Date.Today
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtFechaFactFin").Fecha = Date.Today
        VentasTests.Control(Of Button)(f, "btnFactDia").PerformClick()
        VentasTests.Control(Of Button)(f, "btnDia").PerformClick()
        Dim Grid = VentasTests.Control(Of DataGridView)(f, "Grid")
        ' Single fails the test when there is no BONIF_T16 row or more than one.
        Return CDbl(Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("CODIGO").Value) = "BONIF_T16").Cells("PRECIO").Value)
    End Function

    <Fact>
    Public Sub Factura_VentaCuyoIDEstaEnOtraReferencia_TomaLaBonificacionDeSuPago()
        ' Expect -10, header 2's rebate. A result of -40 or -50 would mean sale 1 was also matched
        ' to header 1, whose REFERENCIA "11" contains "1".
        Assert.Equal(-10.0, BonificacionDelDia(Of Global.clsFacturas.frmFacturas)(False, False), 2)
    End Sub

    <Fact>
    Public Sub FacturaVidrios_VentaCuyoIDEstaEnOtraReferencia_TomaLaBonificacionDeSuPago()
        Assert.Equal(-10.0, BonificacionDelDia(Of Global.clsFacturas.frmFacturasVidrios)(True, False), 2)
    End Sub

    <Fact>
    Public Sub FacturaFer_VentaCuyoIDEstaEnOtraReferencia_TomaLaBonificacionDeSuPago()
        Assert.Equal(-10.0, BonificacionDelDia(Of Global.clsFacturas.frmFacturasFer)(False, True), 2)
    End Sub
End Class
