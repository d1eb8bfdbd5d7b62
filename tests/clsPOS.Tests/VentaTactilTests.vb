' Drives the touch sales screens of clsPOS through their own forms, with the screen chosen by the
' Conf.ini flags that the constructor resets to False and each test switches back on before
' calling PosTouch. Each test seeds rows through Base.Escalar and opens the screen. It then starts
' a 200 ms timer whose Tick fills in and accepts the windows (price, payment, keyboard, order
' data, open notes) that each click opens, while that click is still running. Once the clicks
' return, the test reads CABEZAS, PARTIDAS and related tables to check totals, change and folios.
' Dispose closes every form left open, so the next test can find its own screen with Single.
Imports Xunit

' Venta táctil (Punto de Venta › Venta táctil, clsPOS.PosTouch) with the Conf.ini flags TOUCH1366 (frmPosTouch1366)
' and TOUCH2018 (frmPosTouch2).
Public Class VentaTactilTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so each test gets its own
    ''' BaseDePrueba and runs the constructor's ini defaults afresh.
    ''' </summary>
    Private ReadOnly Base As New BaseDePrueba

    ''' <summary>
    ''' Every test starts from the same settings: user ADMIN, every flag listed below off, and fixed
    ''' grid and panel sizes. A flag that one test turns on therefore never carries into the next.
    ''' </summary>
    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        ' Tests that need one of these flags overwrite it after this loop, and before PosTouch, so
        ' the screen sees the test's value.
        For Each Clave As String In {"SYSALOR2", "COMANDA", "TOUCH1366", "TOUCH2018", "AGRUPAR", "BASCULA", "IMPRIME2020", "REDONDEO50", "REDONDEO100"}
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", Clave, "False")
        Next
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "COLUMNAS", "8")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RENGLONES", "5")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PANELBOTONES", "80")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PANELLATERAL", "258")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The ToList snapshot is needed because closing a form removes it from
        ' Application.OpenForms, and changing that collection while enumerating it would throw.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        ' Find with True searches nested containers too. A missing name fails on (0) and a wrong
        ' type fails on DirectCast, so a renamed control stops the test at once instead of letting
        ' it act on the wrong control.
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' With TOUCH1366 a touched product opens frmPrecioSimple, whose price button runs Mete with the
    ' product's picture Imagen\<TXTLIBRE1>.png and 8x8.png beside the program; the sale is saved with its change.
    <Fact>
    Public Sub Touch1366_ElProductoTocadoSeVendeConSuCambio()
        ' Set before PosTouch, so the Single on frmPosTouch1366 below confirms that this flag
        ' chose that screen.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TOUCH1366", "True")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN) VALUES ('FRUTAS', 1, 'frutas')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, NUMLIBRE1, TXTLIBRE1) VALUES ('MANZ01', 'MANZANA ROJA', 'PZA', 18, 'A', 'P', 'FRUTAS', 1, 'manzana')")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "Lineas"))
        ' The line's picture and its "bn" counterpart are both written beside the product's own
        ' picture, so each picture file this test sets up for the sale exists.
        For Each Nombre As String In {"manzana", "Lineas/frutas", "Lineas/frutasbn"}
            Using Bmp As New Bitmap(8, 8)
                ' Using disposes each bitmap right after saving, which releases the file before
                ' the screen opens it.
                Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", Nombre & ".png"), Imaging.ImageFormat.Png)
            End Using
        Next
        ' Call is needed in VB to invoke a method directly on a New expression. The screen must be
        ' left open when this returns, because the next line looks it up among the open forms.
        Call New Global.clsPOS.clsPOS().PosTouch()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPosTouch1366)().Single()
        ' The price window: 2 pieces at its first price; then the payment window (its boxes unnamed: payment first): 50, Aceptar.
        Using Reloj As New Timer With {.Interval = 200}
            ' Each tick answers whichever window is open at that moment: the price window gets
            ' quantity 2 and its first price, and the payment window gets 50 and is accepted.
            ' Ticks that find neither window do nothing.
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPrecioSimple)().ToList()
                                           Control(Of TextBox)(P, "txtNumeros").Text = "2"
                                           Control(Of Button)(P, "btnPrecio1").PerformClick()
                                       Next
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPagoSysalor)().ToList()
                                           P.Controls.OfType(Of TextBox)().First().Text = "50"
                                           DirectCast(P.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            ' PanelTodos holds one btnPedidos2 per listed product. Single proves that MANZ01, the
            ' only product inserted, is the only one listed.
            Dim Producto = Control(Of Panel)(f, "PanelTodos").Controls.OfType(Of Global.btnPedidos2.btnPedidos2)().Single()
            Producto.Controls.OfType(Of Button)().Single().PerformClick()
            ' Cobrar opens frmPagoSysalor, and the timer answers it. Cobrar runs only after the
            ' product click has returned with its line added.
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        ' 2 pieces at PRECIO1 18 give TOTAL 36, and a payment of 50 leaves CAMBIO 50 − 36 = 14.
        ' The last argument compares to 2 decimal places.
        Assert.Equal(36.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
        Assert.Equal(14.0, CDbl(Base.Escalar("SELECT CAMBIO FROM CABEZAS")), 2)
    End Sub

    ' With TOUCH1366 a product whose own picture (Imagen\<TXTLIBRE1>.png) is missing shows Imagen\none.png and is
    ' sold with its line's picture Imagen\Lineas\<IMAGEN>.png; the sale saves its total at price 1 in TOTALPRECIO1.
    <Fact>
    Public Sub Touch1366_ElProductoSinSuImagenSeVendeConLaDeSuLinea()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TOUCH1366", "True")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN) VALUES ('VERDURAS', 1, 'verduras')")
        ' TXTLIBRE1 names a file that is never written, so the screen falls back to none.png and
        ' the line's picture, and only those files are saved below.
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, NUMLIBRE1, TXTLIBRE1) VALUES ('CEBO01', 'CEBOLLA BLANCA', 'PZA', 18, 'A', 'P', 'VERDURAS', 1, 'cebollasinfoto')")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "Lineas"))
        For Each Nombre As String In {"none", "Lineas/verduras", "Lineas/verdurasbn"}
            Using Bmp As New Bitmap(8, 8)
                Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", Nombre & ".png"), Imaging.ImageFormat.Png)
            End Using
        Next
        Call New Global.clsPOS.clsPOS().PosTouch()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPosTouch1366)().Single()
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPrecioSimple)().ToList()
                                           Control(Of TextBox)(P, "txtNumeros").Text = "2"
                                           Control(Of Button)(P, "btnPrecio1").PerformClick()
                                       Next
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPagoSysalor)().ToList()
                                           P.Controls.OfType(Of TextBox)().First().Text = "50"
                                           DirectCast(P.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Dim Producto = Control(Of Panel)(f, "PanelTodos").Controls.OfType(Of Global.btnPedidos2.btnPedidos2)().Single()
            Producto.Controls.OfType(Of Button)().Single().PerformClick()
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        ' Price 1 was chosen, so TOTAL and TOTALPRECIO1 agree: 2 × 18 = 36 in both.
        Assert.Equal(36.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
        Assert.Equal(36.0, CDbl(Base.Escalar("SELECT TOTALPRECIO1 FROM CABEZAS")), 2)
    End Sub

    ' With no touch flag (frmPosTouch), a paused note saves the sum of its lines as TOTALANTESDESC and a charged
    ' sale saves it as TOTALPRECIO1.
    <Fact>
    Public Sub Touch_LaNotaPausadaYLaVentaGrabanSusTotales()
        ' TIPOCAJA is set explicitly here, so this test keeps a pause-and-charge till even if the
        ' ini still holds another till kind.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN) VALUES ('FRUTAS', 1, 'frutas')")
        ' No INVENTARIO rows are needed, because Mete below adds lines from the code, description,
        ' quantity and price it is given.
        Call New Global.clsPOS.clsPOS().PosTouch()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPosTouch)().Single()
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P In Application.OpenForms.OfType(Of Global.clsPOS.frmTecladoComanda)().ToList()
                                           ' The keyboard is answered by setting its public Texto
                                           ' and Ok and closing it, not by pressing one of its
                                           ' keys.
                                           P.Texto = "MESA 4" : P.Ok = True : P.Close()
                                       Next
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPagoSysalor)().ToList()
                                           P.Controls.OfType(Of TextBox)().First().Text = "150"
                                           DirectCast(P.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            f.Mete("PLATKG", "PLATANO KG", 3, 25)
            f.Mete("LECH01", "LECHE ENTERA", 2, 30)
            ' Pausing saves the current note (3 × 25 + 2 × 30 = 135) under the name typed on the
            ' keyboard, and leaves the screen ready for a new sale.
            Control(Of Button)(f, "btnPausa").PerformClick()
            f.Mete("PLATKG", "PLATANO KG", 2, 25)
            ' Only the 2 × 25 = 50 line entered after the pause is charged, with a payment of 150.
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        ' STATUS separates the two rows: 'M' is the paused note's 135 and 'A' is the charged
        ' sale's 50.
        Assert.Equal(135.0, CDbl(Base.Escalar("SELECT TOTALANTESDESC FROM CABEZAS WHERE STATUS='M'")), 2)
        Assert.Equal(50.0, CDbl(Base.Escalar("SELECT TOTALPRECIO1 FROM CABEZAS WHERE STATUS='A'")), 2)
    End Sub

    ' With TOUCH2018 the payment window (frmPagoTouch2) gives the change, which the sale saves.
    <Fact>
    Public Sub Touch2018_GrabaElCambioDelPago()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TOUCH2018", "True")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN) VALUES ('FRUTAS', 1, 'frutas')")
        Call New Global.clsPOS.clsPOS().PosTouch()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPosTouch2)().Single()
        ' These lines are added before the timer starts, because Mete opens no window that needs
        ' answering.
        f.Mete("PLATKG", "PLATANO KG", 3, 25)
        f.Mete("LECH01", "LECHE ENTERA", 2, 30)
        ' The payment window (its boxes unnamed: payment first): 150, Imprimir (IMPRIME2020 off prints nothing), Aceptar.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPagoTouch2)().ToList()
                                           P.Controls.OfType(Of TextBox)().First().Text = "150"
                                           ' Checking the window's only CheckBox selects printing.
                                           ' With IMPRIME2020 off from the constructor, nothing is
                                           ' printed.
                                           P.Controls.OfType(Of CheckBox)().Single().Checked = True
                                           DirectCast(P.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        ' 3 × 25 + 2 × 30 = 135, and the payment of 150 leaves CAMBIO 15.
        Assert.Equal(135.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
        Assert.Equal(15.0, CDbl(Base.Escalar("SELECT CAMBIO FROM CABEZAS")), 2)
    End Sub

    ' With SYSALOR2, Envíos saves the order with its address, one income row of its total and its lines' total in
    ' TOTALPRECIO1. A line of 0 pieces taken before them (the price window's quantity left at 0) is skipped, not the end
    ' of the order.
    <Fact>
    Public Sub Sysalor2_ElEnvioGrabaLaNotaConSuIngreso()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "SYSALOR2", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VENDERCONPRECIO0", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('TACOS', 1, 'tacos', 'TACOS')")
        ' Only TACO01 exists in INVENTARIO. QUES01 is added below purely through Mete's arguments.
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO) VALUES ('TACO01', 'TACO PASTOR', 'PZA', 20, 'A', 'P')")
        Call New Global.clsPOS.clsPOS().PosTouch()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmSysalor2)().Single()
        ' The non-public PrintSysalor property is reached by reflection, and its printer is
        ' replaced with Cola before anything prints.
        CType(f.GetType().GetProperty("PrintSysalor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Printing.PrintDocument).PrinterSettings.PrinterName = Cola
        ' The zero-quantity line comes first, so the assertions show that it is skipped and that
        ' the lines after it are still saved.
        f.Mete("TACO01", "TACO PASTOR", 0, 20)
        f.Mete("TACO01", "TACO PASTOR", 3, 20)
        f.Mete("QUES01", "QUESADILLA", 2, 25)
        Dim Texto As String
        ' The order dialog (its boxes unnamed: address, notes, type): address and type, Aceptar.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmDatosPedido)().ToList()
                                           ' The dialog's text boxes are taken in the order of its
                                           ' Controls collection: index 0 is the address and index
                                           ' 2 is the order type.
                                           Dim Cajas = P.Controls.OfType(Of TextBox)().ToList()
                                           Cajas(0).Text = "CALLE 5 NUM 10"
                                           Cajas(2).Text = "PED"
                                           DirectCast(P.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            ' TextoImpreso runs the click, and the text it returns is checked below. The order
            ' dialog is answered by the timer during the click.
            Texto = TextoImpreso(Sub() Control(Of Button)(f, "btnPedido").PerformClick())
        End Using
        ' The line's right-aligned quantity and price reach the printed sheet.
        Assert.Contains("3.00 TACO PASTOR 20.00", Texto)
        ' 3 × 20 + 2 × 25 = 110. The zero-quantity line adds nothing.
        Assert.Equal("CALLE 5 NUM 10", CStr(Base.Escalar("SELECT DIRECCION FROM CABEZAS WHERE TOTAL=110")))
        ' The subquery (SELECT ID FROM CABEZAS) must return one row, otherwise SQL Server rejects
        ' the comparison. So this also confirms that a single sale was saved.
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM INGRESOS_EGRESOS WHERE IDVENTA=(SELECT ID FROM CABEZAS) AND CONCEPTO='EFECT' AND IMPORTE=110")))
        Assert.Equal(110.0, CDbl(Base.Escalar("SELECT TOTALPRECIO1 FROM CABEZAS")), 2)
        ' Two lines are saved, not three: the zero-quantity line from Mete is not written.
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
    End Sub

    ' Sysalor2's Pedidos (frmPedidos) opens an order's note (frmInfoNota): a payment lowers the customer's balance, and
    ' cancelling that payment twice (double-click on it) gives it back only once.
    <Fact>
    Public Sub Sysalor2_AbonoDelPedidoYSuCancelacionMuevenElSaldoUnaVez()
        Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, SALDO) VALUES ('C1', 'ANA RUIZ', 100)")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO) VALUES ('TACO01', 'TACO PASTOR', 'PZA', 20, 'A', 'P')")
        ' The order starts with PAGO 0 and TOTAL 100, and belongs to C1, whose balance is also
        ' 100.
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, TIPO, FECHA, USUARIO, STATUS, TOTAL, PAGO, CLIENTE, OBSERVACIONES, FORMA_PAGO) VALUES (1, 'T', '20260301', 'ADMIN', 'A', 100, 0, 'C1', '', 'PED')")
        Base.Escalar("INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, PRECIO_LISTA, TOTAL) VALUES (1, 'TACO01', 5, 20, 100)")
        Dim POS As New Global.clsPOS.clsPOS()
        Dim Nota As New Global.clsPOS.frmInfoNota With {.ID = 1}
        Nota.Show()
        ' A payment of 40 should bring the customer's balance from 100 to 60.
        Control(Of ClassLibrary1.UserControl1)(Nota, "txtAbono").Valor = 40
        CortesTests.Contestando(Sub() Control(Of Button)(Nota, "btnAceptar").PerformClick())
        Assert.Equal(60.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C1'")), 2)
        ' A fresh frmInfoNota reloads order 1, so gridAbonos lists the payment just saved.
        Nota = New Global.clsPOS.frmInfoNota With {.ID = 1}
        Nota.Show()
        Dim Abonos As DataGridView = Control(Of DataGridView)(Nota, "gridAbonos")
        ' The first row is made current so that the double-click handler acts on that payment.
        Abonos.CurrentCell = Abonos(0, 0)
        For Vez As Integer = 1 To 2
            ' The private handler is invoked by reflection twice. The asserts require the second
            ' call to leave the balance alone: 60 + 40 = 100, not 140.
            CortesTests.Contestando(Sub() Nota.GetType().GetMethod("gridAbonos_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Nota, {Abonos, New DataGridViewCellEventArgs(0, 0)}))
        Next
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C1'")), 2)
        ' Cancelling the payment also returns the order's PAGO to 0.
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT PAGO FROM CABEZAS")), 2)
    End Sub

    ' On a payments till (TIPOCAJA COBROS) a paused note goes to CABEZAS_PAGOS: Play lists it,
    ' and the sale that resumes it deletes it there, not the sale of CABEZAS that has the same ID.
    <Fact>
    Public Sub Touch2018_EnCajaDeCobrosLaNotaPausadaSeRetoma()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TOUCH2018", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TIPOCAJA", "COBROS")
        ' Finally restores VENTASCOBRO even when an assertion fails, so later tests don't run on a
        ' payments till.
        Try
            Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN) VALUES ('FRUTAS', 1, 'frutas')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO) VALUES ('PLATKG', 'PLATANO KG', 'KG', 25, 'A', 'P')")
            ' This sale gets the same ID the paused note will have in CABEZAS_PAGOS. The asserts
            ' below check that resuming the note leaves this row untouched.
            Base.Escalar("INSERT INTO CABEZAS (TIPO, FOLIO, STATUS, TOTAL) VALUES ('POS', 1, 'A', 99)")
            Call New Global.clsPOS.clsPOS().PosTouch()
            Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPosTouch2)().Single()
            f.Mete("PLATKG", "PLATANO KG", 3, 25)
            Using Reloj As New Timer With {.Interval = 200}
                AddHandler Reloj.Tick, Sub()
                                           For Each P In Application.OpenForms.OfType(Of Global.clsPOS.frmTecladoComanda)().ToList()
                                               P.Texto = "MESA 4" : P.Ok = True : P.Close()
                                           Next
                                           For Each P In Application.OpenForms.OfType(Of Global.clsPOS.frmAbiertasTouch)().ToList()
                                               Dim Lista = Control(Of DataGridView)(P, "grid")
                                               ' A grid with rows is accepted, which resumes the
                                               ' first note. A grid that has a DataSource but no
                                               ' rows is closed. A grid with no DataSource is left
                                               ' for a later tick, because it has not been loaded
                                               ' yet.
                                               If Lista.Rows.Count > 0 Then Control(Of Button)(P, "btnAceptar").PerformClick() Else If Lista.DataSource IsNot Nothing Then P.Close()
                                           Next
                                           For Each P In Application.OpenForms.OfType(Of Global.clsPOS.frmPagoTouch2)().ToList()
                                               P.Controls.OfType(Of TextBox)().First().Text = "100"
                                               DirectCast(P.AcceptButton, Button).PerformClick()
                                           Next
                                       End Sub
                Reloj.Start()
                ' The order matters: Pausa stores the note as MESA 4, Play lists and reopens it,
                ' and Cobrar charges it.
                Control(Of Button)(f, "btnPausa").PerformClick()
                Control(Of Button)(f, "btnPlay").PerformClick()
                Control(Of Button)(f, "btnCobrar").PerformClick()
            End Using
            Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS_PAGOS")))
            Assert.Equal(99.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS WHERE ID=1")), 2)
            ' The resumed note, 3 × 25 = 75, is saved as a new CABEZAS row, while row 1 keeps its
            ' 99.
            Assert.Equal(75.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS WHERE ID>1")), 2)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
            Dim POS As New Global.clsPOS.clsPOS ' its New reads the till kind back from Conf.ini
        End Try
    End Sub

    ' With SYSALOR2, a charge whose save cannot reach the database (Grabar returns 0) keeps the ticket and its folio:
    ' once the database answers again, the same charge saves the sale's lines under that folio.
    <Fact>
    Public Sub Sysalor2_CobroSinBaseConservaLaNotaYSuFolio()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "SYSALOR2", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VENDERCONPRECIO0", "False")
        ' FOLIO 7 is the folio the ticket takes, and it must still be 7 after the failed charge.
        BaseDePrueba.EscribeIni("Folios.fol", "DATOS", "FOLIO", "7")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('TACOS', 1, 'tacos', 'TACOS')")
        Call New Global.clsPOS.clsPOS().PosTouch()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmSysalor2)().Single()
        f.Mete("TACO01", "TACO PASTOR", 3, 20)
        f.Mete("QUES01", "QUESADILLA", 2, 25)
        ' The payment window (its boxes unnamed: payment first): 200, Aceptar; the connection's notice is closed.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       ' The payment window gets 200. Any other modal window, such
                                       ' as the connection notice, is closed so that the failed
                                       ' click can return.
                                       For Each P As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf P Is Global.clsPOS.frmPagoSysalor Then
                                               P.Controls.OfType(Of TextBox)().First().Text = "200"
                                               DirectCast(P.AcceptButton, Button).PerformClick()
                                           ElseIf P.Modal Then
                                               P.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' Port 0 makes the OS pick a free loopback port. Stopping the listener right away
            ' leaves nothing listening there, so the connection below is refused.
            Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            Libre.Start()
            Dim Puerto As Integer = CType(Libre.LocalEndpoint, Net.IPEndPoint).Port
            Libre.Stop()
            ' Connect Timeout=3 keeps the failing attempt short.
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", "SERVER=127.0.0.1," & Puerto & ";database=X; User ID=sa; Password=x; Connect Timeout=3")
            Control(Of Button)(f, "btnCobrar").PerformClick()
            ' The real connection string is restored, so the second Cobrar, on the same open
            ' ticket, reaches the database.
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        ' One sale in total: the failed charge wrote no header, and the retry saved 3 × 20 + 2 ×
        ' 25 = 110 under folio 7 with both lines.
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS")))
        Assert.Equal(110.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
        Assert.Equal(7, CInt(Base.Escalar("SELECT FOLIO FROM CABEZAS")))
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
    End Sub
    ' With TOUCH1366 the price window's keypad takes a quantity with a repeated digit: 1, then 1 again a moment
    ' later, gives 11 pieces.
    <Fact>
    Public Sub Touch1366_ElTecladoTomaUnDigitoRepetido()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TOUCH1366", "True")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN) VALUES ('FRUTAS', 1, 'frutas')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, NUMLIBRE1, TXTLIBRE1) VALUES ('MANZ01', 'MANZANA ROJA', 'PZA', 18, 'A', 'P', 'FRUTAS', 1, 'manzana')")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "Lineas"))
        For Each Nombre As String In {"manzana", "Lineas/frutas", "Lineas/frutasbn"}
            Using Bmp As New Bitmap(8, 8)
                Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", Nombre & ".png"), Imaging.ImageFormat.Png)
            End Using
        Next
        Call New Global.clsPOS.clsPOS().PosTouch()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPosTouch1366)().Single()
        ' The price window, one key each tick: 1, 1, then its first price; then the payment window: 200, Aceptar.
        Dim Teclas As New Queue(Of String)({"btn1", "btn1", "btnPrecio1"})
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPrecioSimple)().ToList()
                                           ' Keys are dequeued only while the price window is
                                           ' open. Once the queue is empty, later ticks leave that
                                           ' window alone.
                                           If Teclas.Count > 0 Then Control(Of Button)(P, Teclas.Dequeue()).PerformClick()
                                       Next
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPagoSysalor)().ToList()
                                           P.Controls.OfType(Of TextBox)().First().Text = "200"
                                           DirectCast(P.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Dim Producto = Control(Of Panel)(f, "PanelTodos").Controls.OfType(Of Global.btnPedidos2.btnPedidos2)().Single()
            Producto.Controls.OfType(Of Button)().Single().PerformClick()
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        ' Quantity 11 at PRECIO1 18 gives 198, and the payment of 200 covers it.
        Assert.Equal(198.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
    End Sub
End Class
