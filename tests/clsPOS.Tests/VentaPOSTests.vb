Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' The keyboard POS (frmPOS) as the main menu opens it (clsPOS.Mostrar), on a new company database: ADMIN with the
' shipped permissions, the counter customer and two products; the ticket goes to Conf.ini IMPRESORAPOS.
Public Class VentaPOSTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CONSULTAID", "False")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('CAFE01', 'CAFE MOLIDO 500G', 'PZA', 116, 16, 0, 'A', 50, 'P')")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('AZUC02', 'AZUCAR ESTANDAR 1KG', 'PZA', 35, 0, 0, 'A', 80, 'P')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Sub Ejecuta(ByVal Sql As String)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand(Sql, Cn).ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    Private Shared Sub Dispara(ByVal f As Form, ByVal Metodo As String, ParamArray Args() As Object)
        f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Args)
    End Sub

    ' Opens the POS from clsPOS.Mostrar, types the lines and starts the payment (F9).
    Private Shared Function VentaAbierta(ParamArray Lineas() As Object) As Global.clsPOS.frmPOS
        Dim f As Global.clsPOS.frmPOS = NotaConLineas(Lineas)
        Dispara(f, "TerminaNota")
        Return f
    End Function

    ' Opens the POS from clsPOS.Mostrar and types the lines: quantity, then the code, whose end of edit looks it up.
    Private Shared Function NotaConLineas(ParamArray Lineas() As Object) As Global.clsPOS.frmPOS
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar())
        Application.DoEvents()
        Dim f As Global.clsPOS.frmPOS = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS)().Last()
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        For i As Integer = 0 To Lineas.Length - 1 Step 2
            Dim R As Integer = i \ 2
            If Grid.Rows(R).IsNewRow Then Grid.Rows.Add()
            Grid("CANTIDAD", R).Value = Lineas(i)
            Grid("CODIGO", R).Value = Lineas(i + 1)
            Dispara(f, "Grid_CellEndEdit", Grid, New DataGridViewCellEventArgs(Grid.Columns("CODIGO").Index, R))
        Next
        Return f
    End Function

    <Fact>
    Public Sub VentaDeContado_VariasPartidas_GrabaNotaPartidasEIngreso()
        Dim f = VentaAbierta(2, "CAFE01", 3, "AZUC02")
        Assert.Equal(337.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Control(Of ClassLibrary1.UserControl1)(f, "txtPago").Valor = 500
        BaseDePrueba.CerrandoMensajes(Sub() Dispara(f, "txtPago_Avanza"))

        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE STATUS='A' AND FORMA_PAGO='CONT' AND PAGO=500 AND CAMBIO=163")))
        Assert.Equal(337.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
        Assert.Equal(337.0, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE CONCEPTO='EFECT'")), 2)
        Assert.Equal(0.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor)
    End Sub

    <Fact>
    Public Sub PagoMenorAlTotal_AvisaYNoGraba()
        Dim f = VentaAbierta(1, "CAFE01")
        Control(Of ClassLibrary1.UserControl1)(f, "txtPago").Valor = 100
        ' The message is closed together with the POS itself.
        Assert.True(BaseDePrueba.CerrandoMensajes(Sub() Dispara(f, "txtPago_Avanza")) >= 1)
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS")))
    End Sub
    ' Runs the action while a timer answers the dialog of type T once (Responde returns True when it has answered)
    ' and closes the messages and anything modal left afterwards.
    Private Shared Sub Atendiendo(Of T As Form)(ByVal Accion As Action, ByVal Responde As Func(Of T, Boolean))
        Dim Respondido As Boolean = False
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is T AndAlso Not Respondido Then
                                               Respondido = Responde(DirectCast(Otra, T))
                                           ElseIf Otra.Modal Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    ' Clicks the dialog's button once the timer's tick is over, so the messages it opens are closed by later ticks.
    Private Shared Sub Pulsa(ByVal d As Form, ByVal Boton As String)
        Dim b As Button = Control(Of Button)(d, Boton)
        d.BeginInvoke(New Action(AddressOf b.PerformClick))
    End Sub

    ' Shift+F9: frmCreditazo takes the credit customer and a down payment; the note is saved on credit, the unpaid
    ' part goes to the customer's balance and to the CREDITO income row; with ACUMULA it earns no points yet (they come when
    ' it is paid off in frmAbonoTickets, so the note counts them once).
    <Fact>
    Public Sub VentaACredito_ConAnticipo_CargaElRestoAlSaldoDelCliente()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, CREDITO, SALDO, LIM_CREDITO) VALUES ('C001', 'ABARROTES LUPITA', 1, 0, 5000)")
        Ejecuta("UPDATE INVENTARIO SET NUMLIBRE1=10")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACUMULA", "True")
        Dim f = NotaConLineas(2, "CAFE01", 3, "AZUC02")
        Dispara(f, "NotaACredito")
        Dim Cred As Global.clsPOS.frmCreditazo = Application.OpenForms.OfType(Of Global.clsPOS.frmCreditazo)().Single()
        Control(Of ClassLibrary1.UserControl1)(Cred, "txtCliente").Texto = "C001"
        Dispara(Cred, "txtCliente_txtLostFocus")
        Control(Of ClassLibrary1.UserControl1)(Cred, "txtParcial").Valor = 100
        Control(Of Button)(Cred, "btnAceptar").PerformClick()
        BaseDePrueba.CerrandoMensajes(Sub() Dispara(f, "tmrRevisaPagoCredito_Tick", Nothing, EventArgs.Empty))

        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE CLIENTE='C001' AND FORMA_PAGO='CRED' AND PAGO=100 AND TOTAL=337")))
        Assert.Equal(237.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C001'")), 2)
        Assert.Equal(237.0, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE CONCEPTO='CREDITO'")), 2)
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE CONCEPTO='EFECT'")), 2)
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT PUNTOS FROM CLIENTES WHERE CLAVE='C001'")), 2)
    End Sub

    ' F11 parks the note under a reference (status M); F12 lists the parked notes and resumes one, which is then paid
    ' and replaces the parked note.
    <Fact>
    Public Sub NotaAbierta_SeEstacionaYSeRetomaParaCobrarla()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ABIERTAS", "True")
        Dim f = NotaConLineas(2, "CAFE01", 3, "AZUC02")
        Atendiendo(Of Global.clsPOS.frmAbierta)(Sub() Dispara(f, "GrabarAbierta"),
                                                Function(d)
                                                    Control(Of ClassLibrary1.UserControl1)(d, "txtReferencia").Texto = "MESA 4"
                                                    Pulsa(d, "btnAceptar")
                                                    Return True
                                                End Function)
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE STATUS='M' AND OBSERVACIONES='MESA 4' AND TOTAL=337")))
        Assert.Equal(0.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor)

        Atendiendo(Of Global.clsPOS.frmAbiertas)(Sub() Dispara(f, "MostrarAbiertas"),
                                                 Function(d)
                                                     If Control(Of DataGridView)(d, "grid").Rows.Count = 0 Then Return False
                                                     Pulsa(d, "btnAceptar")
                                                     Return True
                                                 End Function)
        Assert.Equal(337.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Dispara(f, "TerminaNota")
        Control(Of ClassLibrary1.UserControl1)(f, "txtPago").Valor = 400
        BaseDePrueba.CerrandoMensajes(Sub() Dispara(f, "txtPago_Avanza"))

        Assert.Equal("A", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS")))
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
    End Sub

    ' Consultar ticket (frmConsultaTicket: note type, date, folio and till) loads a paid ticket back with its lines,
    ' and Imprimir prints it again.
    <Fact>
    Public Sub TicketConsultadoPorSuFolio_SeCargaYSeReimprime()
        Dim f = VentaAbierta(2, "CAFE01", 3, "AZUC02")
        Control(Of ClassLibrary1.UserControl1)(f, "txtPago").Valor = 500
        NuevosTrabajos(Sub() BaseDePrueba.CerrandoMensajes(Sub() Dispara(f, "txtPago_Avanza")), ".pdf")
        Dim Folio As String = CStr(Base.Escalar("SELECT FOLIO FROM CABEZAS"))

        Atendiendo(Of Global.clsPOS.frmConsultaTicket)(Sub() Dispara(f, "btnConsultaTicket_Click", Nothing, EventArgs.Empty),
                                                       Function(d)
                                                           Control(Of ClassLibrary1.UserControl1)(d, "txtFolio").Texto = Folio
                                                           Pulsa(d, "btnAceptar")
                                                           Return True
                                                       End Function)
        Assert.Equal(337.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Assert.Equal(2, Control(Of DataGridView)(f, "Grid").Rows.Count)
        Dim Texto As String = TextoImpreso(Sub() Dispara(f, "btnImprimir_Click", Nothing, EventArgs.Empty))
        Assert.Contains("CAFE MOLIDO 500G", Texto)
        Assert.Contains("337.00", Texto)
    End Sub
    ' Consultar ticket by ID (CONSULTAID) before the first sale: there is no highest ID to offer, and the dialog opens
    ' with the box empty.
    <Fact>
    Public Sub TicketConsultadoPorID_SinVentas_AbreConLaCajaVacia()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CONSULTAID", "True")
        Dim f = NotaConLineas()
        Dim ID As String = Nothing
        Atendiendo(Of Global.clsPOS.frmConsultaTicket)(Sub() Dispara(f, "btnConsultaTicket_Click", Nothing, EventArgs.Empty),
                                                       Function(d)
                                                           ID = Control(Of ClassLibrary1.UserControl1)(d, "txtID").Texto
                                                           Pulsa(d, "btnCerrar")
                                                           Return True
                                                       End Function)
        Assert.Equal("", ID)
    End Sub
    ' F4 on a line's price opens the product's eight price levels; Enter on one puts it on the line and closes the list.
    <Fact>
    Public Sub ListaDePrecios_ElNivelElegidoQuedaEnLaPartida()
        Ejecuta("UPDATE INVENTARIO SET PRECIO2=105 WHERE CODIGO='CAFE01'")
        Dim f = NotaConLineas(2, "CAFE01")
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Grid.CurrentCell = Grid("PRECIO", 0)
        f.GetType().GetField("strCodigoPrecios", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, "CAFE01")
        Dispara(f, "tmrPosicionarPrecios_Tick", Nothing, EventArgs.Empty)
        Dim Precios As DataGridView = Control(Of DataGridView)(f, "gridPrecios")
        Precios.CurrentCell = Precios(0, 1)
        Dispara(f, "gridPrecios_KeyDown", Precios, New KeyEventArgs(Keys.Enter))

        Assert.Equal(105.0, CDbl(Grid("PRECIO", 0).Value))
        Assert.Equal(210.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Assert.False(Control(Of Panel)(f, "panelPrecios").Visible)
    End Sub

    ' With Conf.ini as Parámetros saves it (PROMOCIONES=False, AUTORETIRO=True) the POS opens and Shift+F12 opens the
    ' cashier's withdrawal.
    <Fact>
    Public Sub ConParametrosGrabados_AbreYShiftF12AbreElRetiro()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AUTORETIRO", "True")
        Dim f As Global.clsPOS.frmPOS = NotaConLineas()
        Dispara(f, "frmPOS_KeyDown", f, New KeyEventArgs(Keys.F12 Or Keys.Shift))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AUTORETIRO", "False")
        Assert.Single(Application.OpenForms.OfType(Of Global.clsPOS.frmAutoretiro)())
    End Sub

    ' Credit payments (frmAbonoTickets, ticket mode): a card payment on the ticket is booked as TARJETA and the
    ' customer's stored balance drops by it.
    <Fact>
    Public Sub AbonoATicket_ConTarjeta_GrabaElMetodoYBajaElSaldo()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, CREDITO, SALDO, LIM_CREDITO) VALUES ('C001', 'ABARROTES LUPITA', 1, 300, 5000)")
        Ejecuta("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, PAGO, FORMA_PAGO, TIPO, USUARIO, CLIENTE) VALUES (7, '20260105', 1, 'A', 300, 0, 'CRED', 'POS', 'ADMIN', 'C001')")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CAJA", "1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ABONO", "ATICKET")
        Dim POS As New Global.clsPOS.clsPOS ' loads Conf.ini (CAJA) into the POS globals
        Dim f As New Global.clsPOS.frmAbonoTickets With {.Cliente = "C001"}
        f.Show()
        Dim Metodo As ComboBox = Control(Of ComboBox)(f, "cboConcepto")
        Metodo.SelectedIndex = Metodo.Items.IndexOf("TARJETA")
        Control(Of ClassLibrary1.UserControl1)(f, "txtAbono").Valor = 100
        CortesTests.Contestando(Sub() Control(Of Button)(f, "btnAceptar").PerformClick())

        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE CONCEPTO='TARJETA' AND REFERENCIA='ABONO'")), 2)
        Assert.Equal(200.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C001'")), 2)
    End Sub

    ' Cancelling a credit ticket that holds payments moves them to the customer's other ticket, whose balance drops.
    <Fact>
    Public Sub CancelarTicketConAbonos_LosPasaAlOtroTicket()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, CREDITO, SALDO, LIM_CREDITO) VALUES ('C001', 'ABARROTES LUPITA', 1, 400, 5000)")
        Ejecuta("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, PAGO, FORMA_PAGO, TIPO, USUARIO, CLIENTE) VALUES (7, '20260105', 1, 'A', 300, 100, 'CRED', 'POS', 'ADMIN', 'C001')")
        Ejecuta("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, PAGO, FORMA_PAGO, TIPO, USUARIO, CLIENTE) VALUES (8, '20260106', 1, 'A', 200, 0, 'CRED', 'POS', 'ADMIN', 'C001')")
        Ejecuta("INSERT INTO INGRESOS_EGRESOS (IDVENTA, TIPO, CONCEPTO, CANTIDAD, IMPORTE, REFERENCIA, OBSERVACIONES, FECHA, USUARIO, CAJA, STATUS) SELECT ID, 'I', 'EFECT', 100, 100, 'ABONO', '', '20260106', 'ADMIN', 1, 'A' FROM CABEZAS WHERE FOLIO=7")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CREDITOPOS", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CXCPOS", "False")
        Dim POS As New Global.clsPOS.clsPOS
        Dim f As New Global.clsPOS.frmAbonoTickets With {.Cliente = "C001"}
        f.Show()
        CortesTests.Contestando(Sub() Control(Of Button)(f, "btnCancelar").PerformClick())

        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT SUM(I.IMPORTE) FROM INGRESOS_EGRESOS I INNER JOIN CABEZAS C ON C.ID=I.IDVENTA WHERE C.FOLIO=8 AND I.STATUS='A'")), 2)
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C001'")), 2)
    End Sub

    ' With the POS open, the return of a fully paid credit ticket is refunded in cash: the customer's balance and
    ' the ticket's payment stay as they were.
    <Fact>
    Public Sub DevolucionDeTicketACreditoPagado_NoTocaSaldoNiPago()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        NotaConLineas()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, SALDO) VALUES ('C1', 'CLIENTE UNO', 0)")
        Ejecuta("INSERT INTO CABEZAS (FOLIO, FECHA, STATUS, CLIENTE, TOTAL, PAGO, FORMA_PAGO, VENDEDOR) VALUES (1, '20240105', 'A', 'C1', 116, 116, 'CRED', '')")
        Ejecuta("INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, PRECIO_SIVA, IVA_PORC) SELECT ID, 'CAFE01', 1, 100, 16 FROM CABEZAS")
        Dim Lineas As New DataTable
        Lineas.Columns.Add("CODIGO")
        For Each Columna As String In {"CANTIDAD", "COSTO", "PRECIO", "IVA_PORC", "ID"}
            Lineas.Columns.Add(Columna, GetType(Double))
        Next
        Lineas.Rows.Add("CAFE01", 1, 50, 100, 16, CDbl(Base.Escalar("SELECT ID FROM PARTIDAS")))
        BaseDePrueba.CerrandoMensajes(Sub() Call New Global.clsPOS.clsDevoluciones().Devolucion(CLng(Base.Escalar("SELECT ID FROM CABEZAS WHERE FOLIO=1")), "C1", 116, Lineas))

        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C1'")), 2)
        Assert.Equal(116.0, CDbl(Base.Escalar("SELECT PAGO FROM CABEZAS WHERE FOLIO=1 AND FORMA_PAGO='CRED'")), 2)
        Assert.Equal(51.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='CAFE01'")), 2)
    End Sub

    ' Two one-product kits (POLITICAS KITTS for the POS note) met on the same note: each kit's discount comes from
    ' its own product's line only, 116 - 100 for the coffee and 35 - 30 for the sugar.
    <Fact>
    Public Sub DosKitsEnLaNota_CadaDescuentoSaleUnaVez()
        Ejecuta("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, VIGENCIA, FECHAI, FECHAF, PRECIO_OFERTA) VALUES ('K1', 'KIT CAFE', 'A', 'KITTS', 0, '20000101', '20991231', 100)")
        Ejecuta("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, VIGENCIA, FECHAI, FECHAF, PRECIO_OFERTA) VALUES ('K2', 'KIT AZUCAR', 'A', 'KITTS', 0, '20000101', '20991231', 30)")
        Ejecuta("INSERT INTO POL_INVENTARIO (CLAVE, CODIGO, CANTIDAD, PRECIO) VALUES ('K1', 'CAFE01', 1, 100)")
        Ejecuta("INSERT INTO POL_INVENTARIO (CLAVE, CODIGO, CANTIDAD, PRECIO) VALUES ('K2', 'AZUC02', 1, 30)")
        Ejecuta("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) SELECT CLAVE, 'POS' FROM POLITICAS")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "True")
        Try
            Dim f = NotaConLineas(1, "CAFE01", 1, "AZUC02")
            Dim Descuentos As DataGridView = Control(Of DataGridView)(f, "gridDescuento")
            Assert.Equal(-21.0, Descuentos.Rows.Cast(Of DataGridViewRow).Sum(Function(r) CDbl(r.Cells("TOTAL").Value)), 2)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        End Try
    End Sub

    ' A kit linked to two document types (POS and FAC) is loaded once, so the coffee's kit discount of 116 - 100
    ' is given once, not once per document type.
    <Fact>
    Public Sub KitLigadoADosDocumentos_ElDescuentoSaleUnaVez()
        Ejecuta("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, VIGENCIA, FECHAI, FECHAF, PRECIO_OFERTA) VALUES ('K1', 'KIT CAFE', 'A', 'KITTS', 0, '20000101', '20991231', 100)")
        Ejecuta("INSERT INTO POL_INVENTARIO (CLAVE, CODIGO, CANTIDAD, PRECIO) VALUES ('K1', 'CAFE01', 1, 100)")
        Ejecuta("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) VALUES ('K1', 'POS')")
        Ejecuta("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) VALUES ('K1', 'FAC')")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "True")
        Try
            Dim f = NotaConLineas(1, "CAFE01")
            Dim Descuentos As DataGridView = Control(Of DataGridView)(f, "gridDescuento")
            Assert.Equal(-16.0, Descuentos.Rows.Cast(Of DataGridViewRow).Sum(Function(r) CDbl(r.Cells("TOTAL").Value)), 2)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        End Try
    End Sub

    ' 3.5 weighed units of a one-product kit make 3 complete kits: the discount is 3 x (116 - 100).
    <Fact>
    Public Sub KitConCantidadFraccionaria_CuentaSoloKitsCompletos()
        Ejecuta("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, VIGENCIA, FECHAI, FECHAF, PRECIO_OFERTA) VALUES ('K1', 'KIT CAFE', 'A', 'KITTS', 0, '20000101', '20991231', 100)")
        Ejecuta("INSERT INTO POL_INVENTARIO (CLAVE, CODIGO, CANTIDAD, PRECIO) VALUES ('K1', 'CAFE01', 1, 100)")
        Ejecuta("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) VALUES ('K1', 'POS')")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "True")
        Try
            Dim f = NotaConLineas(3.5, "CAFE01")
            Dim Descuentos As DataGridView = Control(Of DataGridView)(f, "gridDescuento")
            Assert.Equal(-48.0, Descuentos.Rows.Cast(Of DataGridViewRow).Sum(Function(r) CDbl(r.Cells("TOTAL").Value)), 2)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        End Try
    End Sub

    ' With each sale moving stock, no negative stock and no automatic conversions, a one-digit quantity typed over a
    ' line (9 with 5 in stock) is refused like a longer one: the stock message is shown and the line keeps its amount.
    <Fact>
    Public Sub CantidadDeUnDigitoMayorALaExistencia_SeRechaza()
        Ejecuta("UPDATE INVENTARIO SET EXISTENCIA=5 WHERE CODIGO='CAFE01'")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADAVENTA", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AUTOCONVERSIONES", "False")
        Try
            Dim f = NotaConLineas(2, "CAFE01")
            ' The cursor move left pending by the line's entry is long done when the cashier retypes the quantity.
            DirectCast(f.GetType().GetProperty("tmrPosicionar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Timer).Enabled = False
            Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
            Grid("CANTIDAD", 0).Value = "9"
            CortesTests.Contestando(Sub() Dispara(f, "Grid_CellEndEdit", Grid, New DataGridViewCellEventArgs(Grid.Columns("CANTIDAD").Index, 0)))
            Assert.Equal(232.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "False")
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADAVENTA", "False")
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AUTOCONVERSIONES", "True")
        End Try
    End Sub
End Class
