' Drives the POS 2024 sale screen as the main menu opens it and checks the saved note, its lines,
' totals and customer points. Every test calls Mostrar2018, takes the newest frmPOS2024 from
' OpenForms, types codes into txtCodigo and calls the non-public txtCodigo_Avanza handler by
' reflection. Payment runs through Pagar while a WinForms Timer watches OpenForms: it presses
' Aceptar on the payment screen, fills the service-payment form and closes any other modal dialog.
' Settings are written to Conf.ini, Promos.ini and PromosInc.ini before the screen opens, and
' tests that leave a sale on screen clear it in Finally so the screen can close without asking.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' POS 2024 (frmPOS2024) as the main menu opens it (clsPOS.Mostrar2018): codes typed in the code box, paid in cash
' through its payment screen (frmPantallaCobroNormal).
Public Class VentaPOS2024Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for every test, so each test gets its own
    ''' BaseDePrueba instance.
    ''' </summary>
    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        ' ACCESO is copied from the ADMIN user's ACCESOS in the database before the screen opens.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        ' Two active products: CAFE01 at 116 with 16% IVA and AZUC02 at 35 with no IVA, with stock
        ' of 50 and 80.
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('CAFE01', 'CAFE MOLIDO 500G', 'PZA', 116, 16, 0, 'A', 50, 'P')", Cn).ExecuteNonQuery()
            Call New SqlCommand("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('AZUC02', 'AZUCAR ESTANDAR 1KG', 'PZA', 35, 0, 0, 'A', 80, 'P')", Cn).ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied with ToList because Close removes each form from the collection
        ' being enumerated.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    ''' <summary>
    ''' Find searches nested containers; DirectCast throws if the control found is not a T, and (0)
    ''' throws if none has the name.
    ''' </summary>
    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    <Fact>
    Public Sub VentaDeContado_DosCodigos_GrabaNotaConSusPartidas()
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        ' DoEvents processes messages that are still pending after the screen opens, before the
        ' test starts typing.
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        ' The MethodInfo is looked up once and reused for each code typed.
        Dim Avanza As MethodInfo = f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each Codigo As String In {"CAFE01", "AZUC02"}
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = Codigo
            Avanza.Invoke(f, Nothing)
        Next
        ' The payment screen takes the total as paid; Aceptar confirms it.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is Global.clsPOS.frmPantallaCobroNormal Then
                                               ' The payment screen's Aceptar is reached through a
                                               ' non-public instance property and clicked from the
                                               ' Tick handler.
                                               DirectCast(Otra.GetType().GetProperty("btnAceptar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Otra), Button).PerformClick()
                                           ElseIf Otra.Modal Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' Pagar blocks while the payment screen is open; the timer started above closes it.
            f.GetType().GetMethod("Pagar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        End Using

        ' The note's total is the sum of the two prices: 116 + 35 = 151.
        Assert.Equal(151.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS WHERE STATUS='A'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
        ' After saving, the screen's total is back to zero.
        Assert.Equal(0.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor)
        ' The cleared screen offers no Imprimir.
        Assert.False(Control(Of Button)(f, "btnImprimir").Visible)
    End Sub

    ' A service payment (code SERV, frmPagoServicios) keeps the description typed for it on its line, which the
    ' ticket and the notes reach through the SERV item the schema ships; the cash row carries the sale's reference.
    <Fact>
    Public Sub PagoDeServicio_GuardaSuDescripcionYElEfectivoConReferencia()
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        ' The timer is started before the code is typed because entering SERV opens the
        ' service-payment form, which would block txtCodigo_Avanza.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is Global.clsPOS.frmPagoServicios Then
                                               ' The description and a price of 350 are filled in
                                               ' before Aceptar on the service form.
                                               Control(Of BigText.UserControl1)(Otra, "txtDescripcion").Texto = "LUZ CFE 4455"
                                               Control(Of BigText.UserControl1)(Otra, "txtPrecio").Valor = 350
                                               Control(Of Button)(Otra, "btnAceptar").PerformClick()
                                           ElseIf TypeOf Otra Is Global.clsPOS.frmPantallaCobroNormal Then
                                               DirectCast(Otra.GetType().GetProperty("btnAceptar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Otra), Button).PerformClick()
                                           ElseIf Otra.Modal Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = "SERV"
            f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
            f.GetType().GetMethod("Pagar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        End Using

        ' The join requires a SERV row in INVENTARIO; the line's OBSERVACIONES must hold the
        ' description that was typed.
        Assert.Equal("LUZ CFE 4455", CStr(Base.Escalar("SELECT PARTIDAS.OBSERVACIONES FROM PARTIDAS INNER JOIN INVENTARIO ON INVENTARIO.CODIGO = PARTIDAS.CODIGO WHERE PARTIDAS.CODIGO='SERV'")))
        ' The cash row's reference is expected to be "POS-" followed by the note's FOLIO.
        Assert.Equal("POS-" & CStr(Base.Escalar("SELECT FOLIO FROM CABEZAS")), CStr(Base.Escalar("SELECT REFERENCIA FROM INGRESOS_EGRESOS WHERE CONCEPTO='EFECT'")))
    End Sub

    ' A customer's sale earns the points of its lines (INVENTARIO.NUMLIBRE1 per cent of the price) with
    ' Conf.ini ACUMULA, on the customer and on the note; a walk-in sale (MOSTR) earns none.
    <Fact>
    Public Sub VentaAClienteConAcumula_SumaPuntosAlClienteYALaNota()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACUMULA", "True")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            ' NUMLIBRE1 = 10 on every product, so each line earns 10% of its price.
            Call New SqlCommand("UPDATE INVENTARIO SET NUMLIBRE1=10", Cn).ExecuteNonQuery()
            ' The customer starts with 5 points.
            Call New SqlCommand("INSERT INTO CLIENTES (CLAVE, NOMBRE, CREDITO, PUNTOS, PRECIO) VALUES ('C001', 'JUAN PEREZ', 1, 5, 1)", Cn).ExecuteNonQuery()
        End Using
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        ' The customer is set before any code is typed, so the sale belongs to C001 rather than a
        ' walk-in.
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "C001"
        Dim Avanza As MethodInfo = f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each Codigo As String In {"CAFE01", "AZUC02"}
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = Codigo
            Avanza.Invoke(f, Nothing)
        Next
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is Global.clsPOS.frmPantallaCobroNormal Then
                                               DirectCast(Otra.GetType().GetProperty("btnAceptar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Otra), Button).PerformClick()
                                           ElseIf Otra.Modal Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            f.GetType().GetMethod("Pagar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        End Using

        ' 10% of 116 and of 35 on top of the 5 the customer had.
        Assert.Equal("C001", CStr(Base.Escalar("SELECT CLIENTE FROM CABEZAS WHERE STATUS='A'")))
        ' The note holds the points earned: 11.6 + 3.5 = 15.1.
        Assert.Equal(15.1, CDbl(Base.Escalar("SELECT PUNTOS FROM CABEZAS WHERE STATUS='A'")), 2)
        ' The customer's balance is the 5 already held plus the 15.1 earned: 20.1.
        Assert.Equal(20.1, CDbl(Base.Escalar("SELECT PUNTOS FROM CLIENTES WHERE CLAVE='C001'")), 2)
    End Sub

    ' With lines grouped (AGRUPAR), a code scanned again joins its line: ten CAFE01 at 116 less 3.3% (net 112.172 each)
    ' come to 1,121.72, as when added at once.
    <Fact>
    Public Sub CodigoRepetidoConDescuento_TotalComoUnaSolaPartida()
        ' AGRUPAR joins repeated codes into one line; PARTIDANETA and both rounding options are
        ' turned off before the screen opens.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AGRUPAR", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PARTIDANETA", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "REDONDEO50", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "REDONDEO100", "False")
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        ' The 3.3% general discount is set before any code is scanned, so it applies to every
        ' scan.
        Control(Of ClassLibrary1.UserControl1)(f, "txtDescuentoGeneral").Valor = 3.3
        Dim Avanza As MethodInfo = f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic)
        Try
            For i As Integer = 1 To 10
                Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = "CAFE01"
                Avanza.Invoke(f, Nothing)
            Next

            ' All ten scans must end up on a single CAFE01 row.
            Assert.Equal(1, Control(Of DataGridView)(f, "Grid").Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells("CODIGO").Value) = "CAFE01"))
            ' 116 × (1 − 0.033) = 112.172 per unit, and 10 × 112.172 = 1,121.72.
            Assert.Equal(1121.72, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Finally
            ' The sale is left unpaid; with no total the screen closes without asking.
            Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor = 0
        End Try
    End Sub

    ' A price increase window within one day (PromosInc.ini INICIAL to FINAL) that leaves out the current hour raises
    ' no price: CAFE01 goes in at its 116, not 10% more.
    <Fact>
    Public Sub IncrementoFueraDeSuHorario_NoSubeElPrecio()
        Dim Hora As Integer = Date.Now.Hour
        ' The window never contains the current hour: up to hour 12 it runs from hour+2 to hour+3
        ' (for hour 9, 11 to 12); from hour 13 on it runs from 1 to 2.
        Dim Inicial As Integer = If(Hora <= 12, Hora + 2, 1)
        Dim PromosInc As String = IO.Path.Combine(BaseDePrueba.Carpeta, "PromosInc.ini")
        BaseDePrueba.EscribeIni("PromosInc.ini", "DATOS", "INICIAL", CStr(Inicial))
        BaseDePrueba.EscribeIni("PromosInc.ini", "DATOS", "FINAL", CStr(Inicial + 1))
        BaseDePrueba.EscribeIni("PromosInc.ini", "DATOS", "PORCINC", "10")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "REDONDEO50", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "REDONDEO100", "False")
        Dim f As Form = Nothing
        Try
            Dim POS As New Global.clsPOS.clsPOS
            BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
            Application.DoEvents()
            f = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = "CAFE01"
            f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)

            ' The price stays at 116, not 127.6, which is 116 plus 10%.
            Assert.Equal(116.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Finally
            ' PromosInc.ini is deleted in Finally so other tests never see the increase window.
            IO.File.Delete(PromosInc)
            ' The sale is left unpaid; with no total the screen closes without asking.
            If f IsNot Nothing Then Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor = 0
        End Try
    End Sub

    ' The last-ticket button for a user with no ticket yet (MAX(ID) is NULL) sends the screen back to a new
    ' sale, where a code goes in as usual.
    <Fact>
    Public Sub UltimoTicket_SinNotasDelUsuario_VuelveAVentaNueva()
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Try
            ' btnUltimo is pressed with no note saved for the user.
            f.GetType().GetMethod("btnUltimo_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = "CAFE01"
            f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)

            Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
            ' The code entered afterwards lands on row 0 at its normal 116.
            Assert.Equal("CAFE01", CStr(Grid("CODIGO", 0).Value))
            Assert.Equal(116.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Finally
            ' Nuevo empties the sale, so closing the screen asks nothing.
            f.GetType().GetMethod("btnNuevo_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
        End Try
    End Sub

    ' A kit (KITTS policy, one CAFE01 at 100 instead of 116) entered twice at once ("2*CAFE01") gets a discount line
    ' of 2 x 16, so the sale comes to 200.
    <Fact>
    Public Sub KitEntradoDosVeces_DescuentaLosDosKits()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "1")
        ' Promotions are on and Promos.ini gets an INICIAL of -1 and a FINAL of 25.
        BaseDePrueba.EscribeIni("Promos.ini", "DATOS", "INICIAL", "-1")
        BaseDePrueba.EscribeIni("Promos.ini", "DATOS", "FINAL", "25")
        Base.Escalar("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, VIGENCIA, FECHAI, FECHAF, PRECIO_OFERTA) VALUES ('KIT1', 'KIT CAFE', 'A', 'KITTS', 0, '20260101', '20261231', 100)")
        Base.Escalar("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) VALUES ('KIT1', 'POS')")
        ' The kit is one CAFE01 at 100, against its list price of 116.
        Base.Escalar("INSERT INTO POL_INVENTARIO (CODIGO, CLAVE, CANTIDAD, PRECIO) VALUES ('CAFE01', 'KIT1', 1, 100)")
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Try
            ' The "2*" prefix enters two units of CAFE01 in one step.
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = "2*CAFE01"
            f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)

            Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
            ' Row 1 is the kit's discount line, coded with the policy key.
            Assert.Equal("KIT1", CStr(Grid("CODIGO", 1).Value))
            ' (116 − 100) × 2 kits = 32 off, so the line is −32 and the total is 232 − 32 = 200.
            Assert.Equal(-32.0, CDbl(Grid("TOTAL", 1).Value), 2)
            Assert.Equal(200.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Finally
            f.GetType().GetMethod("btnNuevo_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
        End Try
    End Sub

    ' A kit that takes two CAFE01 (KITTS policy, quantity 2, 200 for the pair instead of 232): three entered at once
    ' ("3*CAFE01") hold one kit, so the discount line is 232 - 200 and the sale comes to 316, with two of the three
    ' units marked as the kit's.
    <Fact>
    Public Sub KitDeDosPiezas_TresPiezasDanUnSoloKit()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "1")
        BaseDePrueba.EscribeIni("Promos.ini", "DATOS", "INICIAL", "-1")
        BaseDePrueba.EscribeIni("Promos.ini", "DATOS", "FINAL", "25")
        Base.Escalar("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, VIGENCIA, FECHAI, FECHAF, PRECIO_OFERTA) VALUES ('KIT2', 'KIT DOS CAFES', 'A', 'KITTS', 0, '20260101', '20261231', 200)")
        Base.Escalar("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) VALUES ('KIT2', 'POS')")
        ' The kit needs two CAFE01 at 100 each, 200 for the pair against 2 × 116 = 232.
        Base.Escalar("INSERT INTO POL_INVENTARIO (CODIGO, CLAVE, CANTIDAD, PRECIO) VALUES ('CAFE01', 'KIT2', 2, 100)")
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Try
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = "3*CAFE01"
            f.GetType().GetMethod("txtCodigo_Avanza", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)

            ' Three units are 3 × 116 = 348; one kit fits, giving 348 − 32 = 316.
            Assert.Equal(316.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
            Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
            Assert.Equal("KIT2", CStr(Grid("CODIGO", 1).Value))
            Assert.Equal(-32.0, CDbl(Grid("TOTAL", 1).Value), 2)
            ' CUANTOS on the product row is 2: only two of the three units belong to the kit, and
            ' the third stays at full price.
            Assert.Equal(2.0, CDbl(Grid("CUANTOS", 0).Value), 2)
        Finally
            f.GetType().GetMethod("btnNuevo_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
        End Try
    End Sub
End Class
