' Exercises the standard sales screens the way the menu reaches them: clsFacturas.Mostrar opens a
' document form and VerFacturas opens its list. The shared helpers here find that form, find its
' controls by name, raise its private handlers by reflection and answer the modal dialogs it
' shows, so a whole save, print or cancel runs with no user. The helpers are Friend Shared, so
' VariantesTests drives its own forms with them too. Each test then checks totals, line counts,
' stock, folios and receivables through Base.Escalar. The constructor seeds ADMIN's session, stock
' posting, one customer and two products, and Dispose closes any form left open.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' The sales documents as the main menu reaches them (clsFacturas.VerFacturas / Mostrar), on a new company
' database; the user is ADMIN with the permissions of the shipped schema, one customer and two products.
Public Class VentasTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates the class anew for each test, so each test has its own BaseDePrueba, and
    ''' Cadena and Escalar refer to it.
    ''' </summary>
    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        ' ACCESOS is read from USUARIOS and copied into Sesion.ini, so the forms grant ADMIN's
        ' permissions. Each new instance writes it again, so a permission withdrawn by one test
        ' does not carry into the next.
        Dim Accesos As String = CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'"))
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", Accesos)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "True")
        ' Customer 1 has no credit. TOR-01 costs 2.5 with stock 100 and MAR-02 costs 150 with
        ' stock 10, both at 16% VAT inside the price. Every total and stock figure below starts
        ' from these.
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, CREDITO, PRECIO, VENDEDOR) VALUES ('1', 'FERRETERIA LA PAZ', 'A', 0, 1, '')")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('TOR-01', 'TORNILLO 1/4', 'PZA', 2.5, 16, 0, 'A', 100, 'P')")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('MAR-02', 'MARTILLO 16 OZ', 'PZA', 150, 16, 0, 'A', 10, 'P')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the list first, because each Close removes a form from
        ' Application.OpenForms.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Sub Ejecuta(ByVal Sql As String, Optional ByVal Fecha As Date = Nothing)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Cmd As New SqlCommand(Sql, Cn)
            If Sql.Contains("@Fecha") Then Cmd.Parameters.AddWithValue("@Fecha", Fecha)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' DoEvents lets pending messages run first, so a form just shown is in OpenForms. Last picks
    ''' the newest form of type T when an older one is still open, and throws
    ''' InvalidOperationException when none is open, failing the test at once.
    ''' </summary>
    Friend Shared Function Abierta(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>
    ''' Searches nested containers by Name and takes the first match. An unknown name throws
    ''' IndexOutOfRangeException, and a control of another type throws InvalidCastException.
    ''' </summary>
    Friend Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' Raises a handler of the form as its control would (the events of UserControl1 and of the grid).
    Friend Shared Sub Dispara(ByVal f As Form, ByVal Metodo As String, ParamArray Args() As Object)
        ' Only instance non-public methods are searched, so a Public handler is not found. A
        ' missing name leaves GetMethod returning Nothing, and the call then throws
        ' NullReferenceException. An exception raised inside the handler arrives wrapped in
        ' TargetInvocationException. Args must match the handler's parameters in count and type.
        f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Args)
    End Sub

    ' Types a line as the user does: quantity, then the code, whose end of edit looks the product up.
    Friend Shared Sub Partida(ByVal f As Form, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String)
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        ' When the index is the new row's, Rows.Add first commits a row before it, which then
        ' takes that index, so the values are not left on the placeholder. An index past the last
        ' row throws.
        If Grid.Rows(Renglon).IsNewRow Then Grid.Rows.Add()
        ' The quantity goes in before the code, so it is already in place when the handler raised
        ' for the code runs.
        Grid("CANTIDAD", Renglon).Value = Cantidad
        Grid("CODIGO", Renglon).Value = Codigo
        ' The event arguments name the CODIGO column and this row, which is how the handler knows
        ' which cell was left.
        Dispara(f, "Grid_CellEndEdit", Grid, New DataGridViewCellEventArgs(Grid.Columns("CODIGO").Index, Renglon))
    End Sub

    ' Accepts the document, answering the payment dialog with its default (cash) or credit and closing the messages.
    Friend Shared Sub Acepta(ByVal f As Form, Optional ByVal Credito As Boolean = False)
        ' A WinForms timer ticks on the UI thread, including inside a modal dialog's message loop.
        ' It can therefore act while the PerformClick below is blocked in that dialog; each pass
        ' runs 200 ms apart.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       ' Copied with ToList because the pass closes forms as it
                                       ' goes.
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is Global.clsFacturas.frmFormaPago Then
                                               ' The credit option is checked before Aceptar, so
                                               ' the payment dialog returns credit; left alone, it
                                               ' returns its default.
                                               If Credito Then Control(Of RadioButton)(Otra, "optAfectaCxC").Checked = True
                                               Control(Of Button)(Otra, "btnAceptar").PerformClick()
                                           ElseIf Otra.Modal Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            ' Started before the click, because the click does not return until every dialog it
            ' opened is gone.
            Reloj.Start()
            ' When the click returns, the Using disposes the timer, so it stops acting on forms
            ' that later tests open.
            Control(Of Button)(f, "btnAceptar").PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub Factura_DosPartidasDeContado_GrabaDescuentaExistenciaYAvanzaFolio()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 3, "TOR-01")
        Partida(f, 1, 2, "MAR-02")

        Acepta(f)

        ' 3 × 2.5 + 2 × 150 = 7.5 + 300 = 307.5, with the VAT inside the prices.
        Assert.Equal(307.5, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE SERIE='A' AND CLIENTE='1'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM FACTURAS_PART")))
        ' Stock falls to 100 − 3 = 97 and 10 − 2 = 8.
        Assert.Equal(97.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
        Assert.Equal(8.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='MAR-02'")))
        ' Series A's ACTUAL goes from 1 to 2 once folio 1 is used; Factura_SinPartidas_NoSeGraba
        ' shows it at 1 before any save.
        Assert.Equal(2, CInt(Base.Escalar("SELECT ACTUAL FROM SERIES WHERE SERIE='A'")))
    End Sub

    ' A customer key with letters typed in the invoice's (number-typed) customer box is kept on leaving
    ' the box and found.
    <Fact>
    Public Sub Factura_ClienteConLetrasTecleado_SeEncuentra()
        ' A second customer whose key mixes letters and digits.
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, CREDITO, PRECIO, VENDEDOR) VALUES ('C001', 'TLAPALERIA NORTE', 'A', 0, 1, '')")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Dim Caja = Control(Of ClassLibrary1.UserControl1)(f, "txtCliente")
        ' The keys go to the inner TextBox named txt, which holds what is typed.
        Dim Tb = DirectCast(Caja.Controls("txt"), TextBox)
        Tb.Text = ""
        For Each ch As Char In "C001"
            Dim e As New KeyPressEventArgs(ch)
            ' OnKeyPress is Protected on Control, so it is invoked by reflection to run the box's
            ' KeyPress handlers. A character they mark Handled is dropped, and any other is
            ' inserted at the caret, as a real keystroke would be.
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tb, {e})
            If Not e.Handled Then Tb.SelectedText = ch
        Next
        Caja.ActualizaDato()
        Dispara(f, "txtCliente_txtLostFocus")
        ' The letters survived typing, and the lookup found the customer's name by that key.
        Assert.Equal("C001", Caja.Texto)
        Assert.Equal("TLAPALERIA NORTE", Control(Of ClassLibrary1.UserControl1)(f, "txtNombreCliente").Texto)
    End Sub

    ' A saved invoice opened from the list to cancel puts its stock back and is marked C.
    <Fact>
    Public Sub Factura_Cancelada_RegresaExistenciaYQuedaC()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 3, "TOR-01")
        Acepta(f)
        ' Closed so that the form Mostrar opens next for cancelling is the newest frmFacturas that
        ' Abierta sees.
        f.Close()

        ' Editar and Cancelar, with series A and the folio just saved, make Mostrar reopen that
        ' invoice for cancelling.
        Ventas.Editar = True
        Ventas.Cancelar = True
        Ventas.Serie = "A"
        Ventas.Folio = CStr(Base.Escalar("SELECT FOLIO FROM FACTURAS_CAB WHERE SERIE='A'"))
        Ventas.Mostrar()
        ' Editar and Cancelar are kept module-wide by clsFacturas: set back for the other tests.
        Ventas.Editar = False
        Ventas.Cancelar = False
        Dim c As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        ' Collects the label text of each other modal form before it is closed.
        Dim Mensajes As New List(Of String)
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           ' The message form is matched by type name. Its Yes
                                           ' button is found by caption, English or Spanish with
                                           ' the & mnemonic stripped, and clicked so the cancel
                                           ' goes on; a message without Yes is closed.
                                           If Otra.GetType().Name = "MessageBoxForm" Then
                                               Dim Si = Todos(Otra).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "Sí")
                                               If Si IsNot Nothing Then Si.PerformClick() Else Otra.Close()
                                           ElseIf Otra.Modal Then
                                               Mensajes.Add(String.Join(" ", Todos(Otra).OfType(Of Label).Select(Function(l) l.Text)))
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Control(Of Button)(c, "btnCancelar").PerformClick()
        End Using

        ' Status C, and TOR-01 back from 97 to 100.
        Assert.Equal("C", CStr(Base.Escalar("SELECT STATUS FROM FACTURAS_CAB WHERE SERIE='A'")))
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
    End Sub

    ' Runs Accion answering Yes to a question and closing the other messages.
    Friend Shared Sub Contesta(ByVal Accion As Action)
        ' Same timer pattern as Acepta: started before Accion so it can answer the dialogs Accion
        ' blocks on, and disposed once Accion returns.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Otra.GetType().Name = "MessageBoxForm" Then
                                               Dim Si = Todos(Otra).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "Sí")
                                               If Si IsNot Nothing Then Si.PerformClick() Else Otra.Close()
                                           ElseIf Otra.Modal Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    ''' <summary>
    ''' Depth first, with each control followed by all its descendants. Buttons and labels inside a
    ''' message form's panels are found this way, not just its direct children.
    ''' </summary>
    Friend Shared Function Todos(ByVal c As Windows.Forms.Control) As IEnumerable(Of Windows.Forms.Control)
        Return c.Controls.Cast(Of Windows.Forms.Control).SelectMany(Function(h) {h}.Concat(Todos(h)))
    End Function

    <Fact>
    Public Sub Factura_SinPartidas_NoSeGraba()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")

        ' Aceptar with no lines must refuse. Acepta's timer closes the message, so the call
        ' returns.
        Acepta(f)

        ' No header, and ACTUAL is still 1: a refused invoice uses up no folio.
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM FACTURAS_CAB")))
        Assert.Equal(1, CInt(Base.Escalar("SELECT ACTUAL FROM SERIES WHERE SERIE='A'")))
    End Sub

    ' An invoice whose only line is priced 0 totals 0 and is refused, as one without lines.
    <Fact>
    Public Sub Factura_PartidaEnCero_NoSeGraba()
        ' MUE-00 is priced 0.
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('MUE-00', 'MUESTRA', 'PZA', 0, 16, 0, 'A', 10, 'P')")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 1, "MUE-00")

        Acepta(f)

        ' 1 × 0 = 0. The invoice is refused as an empty one, and the folio stays at 1.
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM FACTURAS_CAB")))
        Assert.Equal(1, CInt(Base.Escalar("SELECT ACTUAL FROM SERIES WHERE SERIE='A'")))
    End Sub

    ' A saved invoice opened by a user without permission 1403 cannot be printed.
    <Fact>
    Public Sub Factura_AbiertaSinPermisoDeImprimir_NoSeImprime()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 3, "TOR-01")
        Acepta(f)
        f.Close()
        Dim Accesos As String = CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'"))
        ' Spaces are removed before splitting, so an entry written " 1403" also matches. The other
        ' entries are joined back without spaces.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", String.Join(",", Accesos.Replace(" ", "").Split(","c).Where(Function(a) a <> "1403")))

        Ventas.Editar = True
        Ventas.Serie = "A"
        Ventas.Folio = CStr(Base.Escalar("SELECT FOLIO FROM FACTURAS_CAB WHERE SERIE='A'"))
        ' Finally restores Editar and the full permission list even if Mostrar throws. The form
        ' has already read the reduced list while opening.
        Try
            Ventas.Mostrar()
        Finally
            Ventas.Editar = False
            BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", Accesos)
        End Try
        Dim c As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()

        ' The saved line loads into row 0 while btnImprimir stays disabled, so only printing was
        ' withheld.
        Assert.Equal("TOR-01", CStr(Control(Of DataGridView)(c, "Grid")("CODIGO", 0).Value))
        Assert.False(Control(Of Button)(c, "btnImprimir").Enabled)
    End Sub

    <Fact>
    Public Sub Listado_Facturas_MuestraLasGrabadas()
        ' The header is inserted directly with REFERENCIA A-7 and dated today through the
        ' parameter.
        Ejecuta("INSERT INTO FACTURAS_CAB (DOCUMENTO, SERIE, FOLIO, CLIENTE, REFERENCIA, FECHA, STATUS, TOTAL) VALUES ('FAC', 'A', 7, '1', 'A-7', @Fecha, 'A', 116)", Date.Today)
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.VerFacturas()
        Dim f As Global.clsFacturas.frmListadoFacturas = Abierta(Of Global.clsFacturas.frmListadoFacturas)()

        Control(Of Button)(f, "btnMostrar").PerformClick()

        ' Find searches every container, and the first DataGridView named Grid is the list.
        Dim Lista As DataGridView = f.Controls.Find("Grid", True).OfType(Of DataGridView)().First()
        Assert.Equal("A-7", CStr(Lista("REFERENCIA", 0).Value))
    End Sub
    ' Sales tax ledger: a saved invoice shows on its day with its 16% base and VAT.
    <Fact>
    Public Sub CedulaFiscal_FacturaGrabada_MuestraSuBaseEIva()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 3, "TOR-01")
        Partida(f, 1, 2, "MAR-02")
        Acepta(f)
        ' BRIDAZA is on only while the list opens and btnCedula is clicked, and Finally resets it
        ' even if either step fails.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BRIDAZA", "True")
        Try
            Ventas.VerFacturas()
            Control(Of Button)(Abierta(Of Global.clsFacturas.frmListadoFacturas)(), "btnCedula").PerformClick()
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BRIDAZA", "False")
        End Try
        Dim Cedula As Global.clsFacturas.frmCedulaFiscal = Abierta(Of Global.clsFacturas.frmCedulaFiscal)()

        Control(Of Button)(Cedula, "btnDia").PerformClick()

        Dim Grid As DataGridView = Control(Of DataGridView)(Cedula, "Grid")
        ' One row, for the one day with sales.
        Assert.Equal(1, Grid.Rows.Count)
        Assert.Equal(Date.Today.ToString("dd"), CStr(Grid("DIA", 0).Value))
        ' 307.5 includes 16% VAT: base 307.5 / 1.16 = 265.09, and VAT 307.5 − 265.09 = 42.41.
        Assert.Equal(265.09, CDbl(Grid("BASET16", 0).Value), 2)
        Assert.Equal(42.41, CDbl(Grid("IVA16", 0).Value), 2)
    End Sub
    ' With stock posting off (the shipped default): the delivery note is saved, the stock stays, and with
    ' FORMAPAGOFACT on its cash is written to the till.
    <Fact>
    Public Sub Remision_SinAfectarInventario_GrabaYRegistraElIngreso()
        ' Stock posting is turned off and FORMAPAGOFACT on for this save only. Finally puts back
        ' the values that the constructor and the other tests expect.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FORMAPAGOFACT", "True")
        Try
            Dim Ventas As New Global.clsFacturas.clsFacturas
            Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
            Ventas.Mostrar()
            Dim f As Global.clsFacturas.frmRemisiones = Abierta(Of Global.clsFacturas.frmRemisiones)()
            Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
            Dispara(f, "txtCliente_txtLostFocus")
            Partida(f, 0, 4, "TOR-01")
            Acepta(f)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "True")
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FORMAPAGOFACT", "False")
        End Try
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM REMISIONES_CAB WHERE CLIENTE='1'")))
        Dim Total As Double = CDbl(Base.Escalar("SELECT TOTAL FROM REMISIONES_CAB WHERE CLIENTE='1'"))
        ' Stock stays at 100 although 4 were sold.
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
        ' The income row (concept REM, type I) carries the note's total, 4 × 2.5 = 10.
        Assert.Equal(Total, CDbl(Base.Escalar("SELECT IMPORTE FROM INGRESOS_EGRESOS WHERE CONCEPTO='REM' AND TIPO='I'")), 2)
    End Sub
    <Fact>
    Public Sub Remision_DosPartidas_GrabaDescuentaExistenciaYAvanzaFolio()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones = Abierta(Of Global.clsFacturas.frmRemisiones)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 4, "TOR-01")
        Partida(f, 1, 1, "MAR-02")

        Acepta(f)

        ' 4 × 2.5 + 1 × 150 = 160. Stock falls to 100 − 4 = 96 and 10 − 1 = 9.
        Assert.Equal(160.0, CDbl(Base.Escalar("SELECT TOTAL FROM REMISIONES_CAB WHERE CLIENTE='1'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM REMISIONES_PART")))
        Assert.Equal(96.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
        Assert.Equal(9.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='MAR-02'")))
    End Sub
    ' A cash note (REM affects receivables, the customer has no credit) is stored settled, with no balance.
    <Fact>
    Public Sub Remision_DeContado_QuedaSaldadaSinSaldo()
        ' PAGOFACT is off and customer 1 has CREDITO 0, so Acepta's default answer saves the note
        ' as cash.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGOFACT", "False")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones = Abierta(Of Global.clsFacturas.frmRemisiones)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 4, "TOR-01")

        Acepta(f)

        ' A cash note is stored settled: CONTADO, SALDO 0 and SALDADO true.
        Assert.Equal("CONTADO", CStr(Base.Escalar("SELECT FORMA_PAGO FROM REMISIONES_CAB WHERE CLIENTE='1'")))
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT SALDO FROM REMISIONES_CAB WHERE CLIENTE='1'")), 2)
        Assert.True(CBool(Base.Escalar("SELECT SALDADO FROM REMISIONES_CAB WHERE CLIENTE='1'")))
    End Sub

    ' With receivables off in Conf.ini (the shipped default) while REM affects them, the note just saved is
    ' cancelled from the same form (whose Cancelar is never shown: its handler is raised).
    <Fact>
    Public Sub Remision_ConCxCApagado_SeCancela()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXC", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGOFACT", "False")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones = Abierta(Of Global.clsFacturas.frmRemisiones)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 4, "TOR-01")
        ' Acepta saves, and the same form stays open; its cancel handler then acts on the note
        ' just saved.
        Acepta(f)

        Contesta(Sub() Dispara(f, "btnCancelar_Click", Control(Of Button)(f, "btnCancelar"), EventArgs.Empty))

        ' Stock goes back from 96 to 100.
        Assert.Equal("C", CStr(Base.Escalar("SELECT STATUS FROM REMISIONES_CAB")))
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
    End Sub

    <Fact>
    Public Sub Pedido_DosPartidas_GrabaYDejaPendientePorSurtir()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Pedidos
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmPedidos = Abierta(Of Global.clsFacturas.frmPedidos)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 10, "TOR-01")
        Partida(f, 1, 2, "MAR-02")

        Acepta(f)

        ' Prices include VAT, as on an invoice: 10 x 2.5 + 2 x 150.
        Assert.Equal(325.0, CDbl(Base.Escalar("SELECT TOTAL FROM PEDIDOS_CAB WHERE CLIENTE='1' AND DOCUMENTO='PED'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PEDIDOS_PART")))
        ' An order reserves stock instead of taking it: PENDXSURTIR is 10 while EXISTENCIA stays
        ' at 100.
        Assert.Equal(10.0, CDbl(Base.Escalar("SELECT PENDXSURTIR FROM INVENTARIO WHERE CODIGO='TOR-01'")))
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
        ' The PED folio in DEF_DOCTOS stands at 2 after the first order.
        Assert.Equal(2, CInt(Base.Escalar("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='PED'")))
    End Sub

    <Fact>
    Public Sub Cotizacion_DosPartidas_GrabaSinMoverExistencia()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Cotizaciones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmCotizaciones = Abierta(Of Global.clsFacturas.frmCotizaciones)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 2, "TOR-01")
        Partida(f, 1, 3, "MAR-02")

        Acepta(f)

        ' 2 × 2.5 + 3 × 150 = 5 + 450 = 455.
        Assert.Equal(455.0, CDbl(Base.Escalar("SELECT TOTAL FROM COTIZACIONES_CAB WHERE CLIENTE='1' AND DOCUMENTO='COT'")), 2)
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM COTIZACIONES_CAB C INNER JOIN CLIENTES K ON K.CLAVE = C.CLIENTE WHERE C.TXTLIBRE1 = K.NOMBRE"))) ' the name the delivery notes take on linking
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM COTIZACIONES_PART")))
        ' A quote moves no stock, so MAR-02 stays at 10.
        Assert.Equal(10.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='MAR-02'")))
    End Sub

    ' A product with a 26.5 IEPS rate (its shelf price 146.74 holds both taxes): the quote keeps the rate's
    ' decimals, so the IEPS of 100.00 is 26.50; opened again by a user without permission 1400, it cannot be printed.
    <Fact>
    Public Sub Cotizacion_IepsConDecimales_GrabaSuImpuestoYSinPermisoNoSeImprime()
        ' 146.74 = 100 base + 26.5% IEPS (26.50) = 126.50, plus 16% VAT (20.24).
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('REF-03', 'REFRESCO 2 L', 'PZA', 146.74, 16, 26.5, 'A', 10, 'P')")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Cotizaciones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmCotizaciones = Abierta(Of Global.clsFacturas.frmCotizaciones)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 1, "REF-03")

        Acepta(f)

        ' The header keeps the IEPS to the cent, 26.50, and the total still equals the shelf price
        ' of 146.74.
        Assert.Equal(26.5, CDbl(Base.Escalar("SELECT IEPS FROM COTIZACIONES_CAB WHERE CLIENTE='1'")), 2)
        Assert.Equal(146.74, CDbl(Base.Escalar("SELECT TOTAL FROM COTIZACIONES_CAB WHERE CLIENTE='1'")), 2)

        ' ACCESO is cut to the single entry 1, which leaves out 1400; the next test's constructor
        ' writes the full list again.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", "1")
        ' The quote form is created and shown directly, with Editar, Serie and Folio set first; on
        ' this form Folio is a Long.
        Dim Vista As New Global.clsFacturas.frmCotizaciones
        Vista.Editar = True
        Vista.Serie = CStr(Base.Escalar("SELECT SERIE FROM COTIZACIONES_CAB WHERE CLIENTE='1'"))
        Vista.Folio = CLng(Base.Escalar("SELECT FOLIO FROM COTIZACIONES_CAB WHERE CLIENTE='1'"))
        Vista.Show()
        ' Lets the shown form's pending messages run before the button is checked.
        Application.DoEvents()
        Assert.False(Control(Of Button)(Vista, "btnImprimir").Enabled)
    End Sub
    <Fact>
    Public Sub Devolucion_DosPartidasACuenta_RegresaExistenciaAbonaAlClienteYSeImprime()
        ' An empty Devolucion.rpt is written into the test folder, so the path given to frmRuta
        ' names an existing file.
        Dim Formato As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Devolucion.rpt")
        IO.File.WriteAllText(Formato, "")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Devoluciones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmDevoluciones = Abierta(Of Global.clsFacturas.frmDevoluciones)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 2, "TOR-01")
        Partida(f, 1, 1, "MAR-02")

        ' Settled on the customer's account (the concept without previous document), then printed.
        Dim Vistas As New List(Of String)
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           ' The return is credited to the customer's account
                                           ' under DEVCTA. frmRuta receives the report path, and
                                           ' any other modal form, such as the report viewer, is
                                           ' recorded by type name and closed.
                                           If TypeOf Otra Is Global.clsFacturas.frmFormaDevolucion Then
                                               Control(Of RadioButton)(Otra, "optAfectaCxC").Checked = True
                                               Control(Of ComboBox)(Otra, "cboConceptoCxC").SelectedItem = "DEVCTA"
                                               Control(Of Button)(Otra, "btnAceptar").PerformClick()
                                           ElseIf TypeOf Otra Is Global.clsFacturas.frmRuta Then
                                               Control(Of ClassLibrary1.UserControl1)(Otra, "txtFormato").Texto = Formato
                                               Control(Of Button)(Otra, "btnAceptar").PerformClick()
                                           ElseIf Otra.Modal Then
                                               Vistas.Add(Otra.GetType().Name)
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' Aceptar saves, then Imprimir prints the saved return, while the one timer serves the
            ' dialogs of both.
            Control(Of Button)(f, "btnAceptar").PerformClick()
            Control(Of Button)(f, "btnImprimir").PerformClick()
        End Using

        ' 2 × 2.5 + 1 × 150 = 5 + 150 = 155, on folio 1.
        Assert.Equal(155.0, CDbl(Base.Escalar("SELECT TOTAL FROM DEVOLUCIONES_CAB WHERE CLIENTE='1' AND FOLIO=1")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM DEVOLUCIONES_PART")))
        ' A return puts stock back: 100 + 2 = 102 and 10 + 1 = 11.
        Assert.Equal(102.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
        Assert.Equal(11.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='MAR-02'")))
        ' The 155 is a CXC ABONO with DOCUMENTO '-1', and the customer's balance ends at −155.
        Assert.Equal(155.0, CDbl(Base.Escalar("SELECT ABONO FROM CXC WHERE CLIENTE='1' AND CONCEPTO='DEVCTA' AND DOCUMENTO='-1'")), 2)
        Assert.Equal(-155.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='1'")), 2)
        ' frmContenedor among the closed modal forms shows that a report was displayed.
        Assert.Contains("frmContenedor", Vistas)
        Dim Impreso As New DataSet
        ' The print leaves its data in XML\DEVOLUCIONES.xml in the test folder, whose PARTIDAS
        ' table has one row per line.
        Impreso.ReadXml(IO.Path.Combine(BaseDePrueba.Carpeta, "XML", "DEVOLUCIONES.xml"))
        Assert.Equal(2, Impreso.Tables("PARTIDAS").Rows.Count)
    End Sub

    <Fact>
    Public Sub Remision_Grabada_SeImprimeEnSuFormato()
        ' An empty Remision.rpt is written so the path given to frmRuta names an existing file.
        Dim Formato As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Remision.rpt")
        IO.File.WriteAllText(Formato, "")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones = Abierta(Of Global.clsFacturas.frmRemisiones)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 4, "TOR-01")
        Partida(f, 1, 1, "MAR-02")
        Acepta(f)

        Dim Vistas As New List(Of String)
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is Global.clsFacturas.frmRuta Then
                                               Control(Of ClassLibrary1.UserControl1)(Otra, "txtFormato").Texto = Formato
                                               Control(Of Button)(Otra, "btnAceptar").PerformClick()
                                           ElseIf Otra.Modal Then
                                               Vistas.Add(Otra.GetType().Name)
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' Printing a note that is already saved, with the timer feeding frmRuta and recording
            ' the viewer.
            Control(Of Button)(f, "btnImprimir").PerformClick()
        End Using

        Assert.Contains("frmContenedor", Vistas)
        Dim Impreso As New DataSet
        Impreso.ReadXml(IO.Path.Combine(BaseDePrueba.Carpeta, "XML", "REMISIONES.xml"))
        ' CABEZA carries the seeded customer's name, and PARTIDAS holds the two lines.
        Assert.Equal("FERRETERIA LA PAZ", CStr(Impreso.Tables("CABEZA").Rows(0)("NOMBRE")))
        Assert.Equal(2, Impreso.Tables("PARTIDAS").Rows.Count)
    End Sub

    ' A direct credit note, as 008's NC Directa opens it (Referencia, Monto): it gets the invoice's totals,
    ' takes folio 1 of its concept and lowers the customer's balance.
    <Fact>
    Public Sub NCDirecta_SobreFactura_FolioUnoYBajaElSaldo()
        ' Invoice A-1 is 1000 + 160 = 1160, and the charge below makes the customer owe that
        ' amount.
        Ejecuta("INSERT INTO FACTURAS_CAB (DOCUMENTO, SERIE, FOLIO, CLIENTE, REFERENCIA, FECHA, STATUS, SUBTOTAL_DESP_DESC, IVA, TOTAL) VALUES ('FAC', 'A', 1, '1', 'A-1', @Fecha, 'A', 1000, 160, 1160)", Date.Today)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            ' The receivable charge for A-1 is written inside a transaction committed right after.
            Dim Tr = Cn.BeginTransaction()
            Call New Global.clsCxC.clsCxC().CreaMovimientoCxCAtomico(Cn, Tr, "FAC", "ADMIN", "1", "", Date.Today, Date.Today, True, 1160, "A-1", "FAC-1")
            Tr.Commit()
        End Using
        ' Declared As Object, so Referencia and Monto are set through late binding.
        Dim f As Object = New Global.clsFacturas.frmNCDirecta
        f.Show()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        ' Setting Referencia loads that invoice, whose 1160 total the next check reads.
        f.Referencia = "A-1"
        ' A 116 credit: 100 plus the 16 of VAT given below.
        f.Monto = 116
        Assert.Equal(1160.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor)
        Control(Of ComboBox)(f, "cboSerie").SelectedItem = "NC"
        Control(Of RadioButton)(f, "optMonto").Checked = True
        Control(Of ClassLibrary1.UserControl1)(f, "txtMontoIVA").Valor = 16
        Control(Of ClassLibrary1.UserControl1)(f, "txtObservaciones").Texto = "BONIFICACION"

        BaseDePrueba.CerrandoMensajes(Sub() Control(Of Button)(f, "btnAceptar").PerformClick())

        ' The first NC takes folio 1 of its concept and CONCEPTOS_CXC moves to 2, while the
        ' balance falls 1160 − 116 = 1044.
        Assert.Equal(1, CInt(Base.Escalar("SELECT FOLIO_CONCEPTO FROM CXC WHERE CONCEPTO='NC'")))
        Assert.Equal(1044.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='1'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT FOLIO FROM CONCEPTOS_CXC WHERE CONCEPTO='NC'")))
    End Sub

    ' Linking an order into an invoice while the grid's new row is being edited: every row, the new
    ' one too, gets a cell of the ID and REF columns the link adds (Mono paints the grid from those cells).
    <Fact>
    Public Sub Factura_EnlazaPedidoConRenglonEnEdicion_CadaRenglonTieneSusCeldas()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        ' On the empty grid, row 0 is the new row, and its CANTIDAD cell is put into edit before
        ' the link arrives.
        Grid.CurrentCell = Grid("CANTIDAD", 0)
        Grid.BeginEdit(True)
        Dim Lineas As New DataTable
        For Each Columna In {"ID", "CANTIDAD", "PRECIO", "%DESCTO", "%IEPS", "%IVA"}
            Lineas.Columns.Add(Columna, GetType(Double))
        Next
        For Each Columna In {"CODIGO", "DESCRIPCION", "UMED", "TIPO_PROCTO"}
            Lineas.Columns.Add(Columna)
        Next
        Lineas.Rows.Add(7, 3, 2.5, 0, 0, 16, "TOR-01", "TORNILLO 1/4", "PZA", "P")

        ' Links one order line, TOR-01 with ID 7, under REF P.
        Dispara(f, "LLenaGrid", Lineas, "P")

        For Each Renglon As DataGridViewRow In Grid.Rows
            ' Each row, the new row included, has one cell per column.
            Assert.Equal(Grid.Columns.Count, Renglon.Cells.Count)
        Next
        Assert.Equal("P", CStr(Grid("REF", 0).Value))
        Assert.Equal(7L, CLng(Grid("ID", 0).Value))
    End Sub

    ' Linking an order whose lines are all already linked: the query brings no line and the grid stays
    ' as it is.
    <Fact>
    Public Sub Factura_EnlazaPedidoYaSurtido_ElGridQuedaIgual()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 3, "TOR-01")
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        ' The count is taken after one typed line, the new row included.
        Dim Renglones As Integer = Grid.Rows.Count
        Dim Lineas As New DataTable
        For Each Columna In {"ID", "CANTIDAD", "PRECIO", "%DESCTO", "%IEPS", "%IVA"}
            Lineas.Columns.Add(Columna, GetType(Double))
        Next
        For Each Columna In {"CODIGO", "DESCRIPCION", "UMED", "TIPO_PROCTO"}
            Lineas.Columns.Add(Columna)
        Next

        ' A table with the link's columns and no rows.
        Dispara(f, "LLenaGrid", Lineas, "P")

        Assert.Equal(Renglones, Grid.Rows.Count)
        Assert.Equal("TOR-01", CStr(Grid("CODIGO", 0).Value))
    End Sub

    ' Linking two delivery notes at once into an invoice: both bring their lines, and the customer and
    ' the batch choices stay open, as for more than one reference.
    <Fact>
    Public Sub Factura_EnlazaDosRemisiones_NoQuedaAtadaAUna()
        ' Two notes for customer 1, 4 TOR-01 and 1 MAR-02. Each form is closed after saving, so
        ' the next Abierta finds the new one.
        For Each Linea In {Tuple.Create(4.0, "TOR-01"), Tuple.Create(1.0, "MAR-02")}
            Dim Ventas As New Global.clsFacturas.clsFacturas
            Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
            Ventas.Mostrar()
            Dim n As Global.clsFacturas.frmRemisiones = Abierta(Of Global.clsFacturas.frmRemisiones)()
            Control(Of ClassLibrary1.UserControl1)(n, "txtCliente").Texto = "1"
            Dispara(n, "txtCliente_txtLostFocus")
            Partida(n, 0, Linea.Item1, Linea.Item2)
            Acepta(n)
            n.Close()
        Next
        Dim Facturas As New Global.clsFacturas.clsFacturas
        Facturas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Facturas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = Abierta(Of Global.clsFacturas.frmFacturas)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")

        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf Otra Is Global.clsFacturas.frmReferencias Then
                                               Dim Lista As DataGridView = Control(Of DataGridView)(Otra, "Grid")
                                               ' Waits until the reference list holds both notes; a
                                               ' tick that finds fewer leaves the dialog for the
                                               ' next tick.
                                               If Lista.Rows.Count < 2 Then Continue For
                                               For Each Renglon As DataGridViewRow In Lista.Rows
                                                   ' Both notes are selected, then Aceptar links them
                                                   ' together.
                                                   Renglon.Cells("SEL").Value = True
                                               Next
                                               Control(Of Button)(Otra, "btnAceptar").PerformClick()
                                           ElseIf Otra.Modal Then
                                               Otra.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' The reference button's handler is raised by name, and the timer serves the
            ' frmReferencias it opens.
            Dispara(f, "txtDoctoReferencia_btnClick")
        End Using

        Dim Codigos = Control(Of DataGridView)(f, "Grid").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("CODIGO").Value)).ToList()
        Assert.Contains("TOR-01", Codigos)
        Assert.Contains("MAR-02", Codigos)
        ' The customer box is still enabled and the reference text is empty, so the invoice is
        ' tied to neither note.
        Assert.True(Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Enabled)
        Assert.Equal("", Control(Of ClassLibrary1.UserControl1)(f, "txtDoctoReferencia").Texto)
    End Sub

    ' Seed rows the forms ask for by key: billing of delivery notes (FACT), EDI viewer (FP) and
    ' 008's excess application (a charge concept requiring a previous document).
    <Fact>
    Public Sub DocumentosYConceptosSembrados_LosEncuentranSusPantallas()
        Dim r As New Global.clsFacturas.frmFacturaRemisiones
        r.Show()
        ' An enabled Aceptar on each screen shows that its seeded key was found when it loaded.
        Assert.True(Control(Of Button)(r, "btnAceptar").Enabled)
        Dim v As New Global.clsFacturas.frmVisor
        v.Show()
        Assert.True(Control(Of Button)(v, "btnAceptar").Enabled)
        Dim x As New Global.clsCxC.frmAplicacionExcedentes
        x.Show()
        ' CEX must be among the charge concepts offered.
        Assert.Contains("CEX", Control(Of ComboBox)(x, "cboCargo").Items.Cast(Of Object).Select(Function(i) CStr(i)))
    End Sub

    ' The viewer (frmVisor) with one EDI order in its folder (RUTAEDI): the folder is loaded Cargas times, then Aceptar
    ' saves what is listed.
    Private Sub VisorGrabaElPedidoEDI(ByVal Cargas As Integer)
        ' A fresh folder under the temp path for each call, named from the first 8 hex digits of a
        ' Guid.
        Dim Carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "edi" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Carpeta)
        ' One EDIFACT ORDERS message in one file; the callers expect an invoice from it to
        ' customer C100 with total 50.
        IO.File.WriteAllText(IO.Path.Combine(Carpeta, "pedido1.edi"), "UNH+1+ORDERS:D:96A:UN'BGM+220+PED-77+9'DTM+4:20261210:102'DTM+2:20261212:102'" &
            "DTM+61:20261230:102'NAD+BY+OC01++COMPRADORA DEL BAJIO'NAD+SU+PRV9++MI EMPRESA'NAD+ST+C100++TIENDA CENTRO+AV JUAREZ 10:LEON++GTO+37000'" &
            "LIN+1++TOR-01:SRV'PIA+1+ART-5:IN'IMD+F++:::TORNILLO 1/4'PRI+AAA:12.5'MOA+66:50'CNT+1:4'UNT+25+CTL-9'")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RUTAEDI", Carpeta)
        Try
            Dim v As New Global.clsFacturas.frmVisor
            v.Show()
            ' btnCargar is clicked Cargas times, with the folder unchanged in between.
            For Vez As Integer = 1 To Cargas
                Control(Of Button)(v, "btnCargar").PerformClick()
            Next
            BaseDePrueba.CerrandoMensajes(Sub() Control(Of Button)(v, "btnAceptar").PerformClick())
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RUTAEDI", "")
            IO.Directory.Delete(Carpeta, True)
        End Try
    End Sub

    ' An EDI order file read by the viewer becomes an invoice with its receivable charge (concept FACT).
    <Fact>
    Public Sub Visor_ArchivoEDI_GrabaFacturaConSuCargoEnCxC()
        VisorGrabaElPedidoEDI(1)
        Assert.Equal(50.0, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE DOCUMENTO='FACT' AND CLIENTE='C100'")), 2)
        ' The invoice takes series A, folio 1, and its receivable charge carries REFERENCIA A-1
        ' for the same 50.
        Assert.Equal(50.0, CDbl(Base.Escalar("SELECT CARGO FROM CXC WHERE CONCEPTO='FACT' AND REFERENCIA='A-1'")), 2)
    End Sub

    ' Loading the folder twice lists the order once, so it is invoiced once, and the invoice stays open (not
    ' settled) as its receivable charge is.
    <Fact>
    Public Sub Visor_CargarDosVeces_UnaFacturaSinSaldar()
        VisorGrabaElPedidoEDI(2)
        ' One FACT header, left with SALDADO false.
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM FACTURAS_CAB WHERE DOCUMENTO='FACT'")))
        Assert.False(CBool(Base.Escalar("SELECT SALDADO FROM FACTURAS_CAB WHERE DOCUMENTO='FACT'")))
    End Sub

    ' Customers given a billing group on the branch card list it, and their delivery notes of the period
    ' become one invoice to the customer named after the group.
    <Fact>
    Public Sub FacturaRemisiones_GrupoFacturarA_DosRemisionesUnaFactura()
        ' G1's NOMBRE is the group name. S1 and S2 name the group in FACTURARA by that name, not
        ' by G1's key.
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, CREDITO, PRECIO, VENDEDOR) VALUES ('G1', 'GRUPO NORTE', 'A', 0, 1, '')")
        For Each Clave In {"S1", "S2"}
            Using Cn As New SqlConnection(Base.Cadena)
                Cn.Open()
                Dim Cmd As New SqlCommand("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, CREDITO, PRECIO, VENDEDOR, FACTURARA) VALUES (@C, @C, 'A', 0, 1, '', @G)", Cn)
                Cmd.Parameters.AddWithValue("@C", Clave)
                Cmd.Parameters.AddWithValue("@G", "GRUPO NORTE")
                Cmd.ExecuteNonQuery()
            End Using
            Dim Ventas As New Global.clsFacturas.clsFacturas
            Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
            Ventas.Mostrar()
            Dim n As Global.clsFacturas.frmRemisiones = Abierta(Of Global.clsFacturas.frmRemisiones)()
            Control(Of ClassLibrary1.UserControl1)(n, "txtCliente").Texto = Clave
            Dispara(n, "txtCliente_txtLostFocus")
            ' Each branch's note is 4 × 2.5 = 10.
            Partida(n, 0, 4, "TOR-01")
            Acepta(n)
            n.Close()
        Next
        Dim r As New Global.clsFacturas.frmFacturaRemisiones
        r.Show()
        Dim Grupos As ComboBox = Control(Of ComboBox)(r, "cboCliente")
        Assert.Contains("GRUPO NORTE", Grupos.Items.Cast(Of Object).Select(Function(i) CStr(i)))
        Grupos.SelectedItem = "GRUPO NORTE"
        Control(Of Button)(r, "btnDia").PerformClick()
        BaseDePrueba.CerrandoMensajes(Sub() Control(Of Button)(r, "btnAceptar").PerformClick())

        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM FACTURAS_CAB")))
        ' One invoice to G1 whose total equals both notes together, 10 + 10 = 20.
        Assert.Equal(CDbl(Base.Escalar("SELECT SUM(TOTAL) FROM REMISIONES_CAB")), CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='G1'")), 2)
    End Sub

    ' An order opened from the list keeps the document key of its header, and a user without permission
    ' 1401 cannot print it.
    <Fact>
    Public Sub Pedido_AbiertoSinPermisoDeImprimir_ConservaSuDocumentoYNoSeImprime()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Pedidos
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmPedidos = Abierta(Of Global.clsFacturas.frmPedidos)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        Dispara(f, "txtCliente_txtLostFocus")
        Partida(f, 0, 10, "TOR-01")
        Acepta(f)
        f.Close()
        Dim Accesos As String = CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'"))
        ' Each entry is trimmed only for the comparison, and the remaining entries are joined back
        ' as they were.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", String.Join(",", Accesos.Split(","c).Where(Function(a) a.Trim() <> "1401")))

        Ventas.Editar = True
        Ventas.Serie = CStr(Base.Escalar("SELECT SERIE FROM PEDIDOS_CAB"))
        Ventas.Folio = CStr(Base.Escalar("SELECT FOLIO FROM PEDIDOS_CAB"))
        Ventas.Mostrar()
        Ventas.Editar = False
        Dim p As Global.clsFacturas.frmPedidos = Abierta(Of Global.clsFacturas.frmPedidos)()

        ' Concepto reads PED, the document key stored in the order's header.
        Assert.Equal("PED", p.Concepto)
        Assert.False(Control(Of Button)(p, "btnImprimir").Enabled)
    End Sub

    ' Linking quotes whose lines are all linked already brings no lines: the order's grid stays as it was.
    <Fact>
    Public Sub Pedido_EnlazaSinPartidasPendientes_DejaElGrid()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Pedidos
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmPedidos = Abierta(Of Global.clsFacturas.frmPedidos)()
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Dim Antes As Integer = Grid.Rows.Count

        ' A DataTable with neither columns nor rows.
        Dispara(f, "LLenaGrid", New DataTable, "C")

        Assert.Equal(Antes, Grid.Rows.Count)
    End Sub

    ' Linking with paper invoices on (PAPER): the invoices option lists only the customer's invoices in force.
    <Fact>
    Public Sub Referencias_Facturas_SoloLasVigentesDelCliente()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, CREDITO, PRECIO, VENDEDOR) VALUES ('2', 'TLAPALERIA NORTE', 'A', 0, 1, '')")
        ' Three invoices: folio 1 of customer 1 in force (A), folio 2 of customer 1 with status C
        ' as cancelling leaves it, and folio 3 of customer 2.
        For Each Factura In {"1, '1', 'A'", "2, '1', 'C'", "3, '2', 'A'"}
            Ejecuta("INSERT INTO FACTURAS_CAB (DOCUMENTO, SERIE, FOLIO, CLIENTE, STATUS, FECHA, TOTAL) VALUES ('FAC', 'A', " & Factura & ", @Fecha, 116)", Date.Today)
        Next
        ' INSERT ... SELECT gives every header one line of 4 TOR-01.
        Ejecuta("INSERT INTO FACTURAS_PART (IDDOCTO, CODIGO, CANTIDAD) SELECT ID, 'TOR-01', 4 FROM FACTURAS_CAB")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAPER", "True")
        Dim Folios As New List(Of Long)
        Try
            ' Cliente and Factura are set before Show.
            Dim r As New Global.clsFacturas.frmReferencias With {.Cliente = "1", .Factura = True}
            r.Show()
            Control(Of RadioButton)(r, "optFacturas").Checked = True
            For Each Renglon As DataGridViewRow In Control(Of DataGridView)(r, "Grid").Rows
                ' The grid's new row, if any, is skipped.
                If Not Renglon.IsNewRow Then Folios.Add(CLng(Renglon.Cells("FOLIO").Value))
            Next
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAPER", "False")
        End Try

        ' Only folio 1: folio 2 has status C and folio 3 belongs to another customer.
        Assert.Equal({1L}, Folios)
    End Sub

    ' The default view set from the delivery notes list is the one that list shows next, and the returns' stays.
    <Fact>
    Public Sub Vistas_DefaultDeRemisiones_LoMuestraLaLista()
        ' A view without REFERENCIA, so the list's columns tell which view it used.
        Ejecuta("CREATE VIEW VISTA_REM_CORTA AS SELECT ID, SERIE, FOLIO, FECHA, TOTAL FROM REMISIONES_CAB")
        BaseDePrueba.EscribeIni("Vistas.ini", "DATOS", "REMISIONES", "VISTA_REMISIONES")
        BaseDePrueba.EscribeIni("Vistas.ini", "DATOS", "DEVOLUCIONES", "VISTA_DEVFACT")
        ' Raises ToolBar1_ButtonClick with the toolbar button whose Tag matches, as a click on
        ' that button would.
        Dim Pulsa = Sub(Forma As Form, Tag As String)
                        Dim Barra = Control(Of ToolBar)(Forma, "ToolBar1")
                        Dispara(Forma, "ToolBar1_ButtonClick", Barra, New ToolBarButtonClickEventArgs(Barra.Buttons.Cast(Of ToolBarButton).First(Function(b) CStr(b.Tag) = Tag)))
                    End Sub
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.VerFacturas()
        Dim f As Global.clsFacturas.frmListadoFacturas = Abierta(Of Global.clsFacturas.frmListadoFacturas)()
        ' VISTAS opens frmVistas from the list.
        Pulsa(f, "VISTAS")
        Dim v As Global.clsFacturas.frmVistas = Abierta(Of Global.clsFacturas.frmVistas)()
        ' a click on the new view: the list may already hold the current default selected
        Control(Of ListView)(v, "lstNotas").SelectedItems.Clear()
        Control(Of ListView)(v, "lstNotas").Items.Cast(Of ListViewItem).First(Function(i) i.Text = "VISTA_REM_CORTA").Selected = True
        ' ESTABLECER makes the selected view the default, with Contesta answering Yes.
        Contesta(Sub() Pulsa(v, "ESTABLECER"))

        Control(Of Button)(f, "btnMostrar").PerformClick()

        Dim Lista As DataGridView = f.Controls.Find("Grid", True).OfType(Of DataGridView)().First()
        ' No REFERENCIA column, so the list now reads VISTA_REM_CORTA.
        Assert.False(Lista.Columns.Contains("REFERENCIA"))
        ' The returns default written to Vistas.ini is untouched.
        Assert.Equal("VISTA_DEVFACT", f.strVistaDevoluciones)
    End Sub
End Class
