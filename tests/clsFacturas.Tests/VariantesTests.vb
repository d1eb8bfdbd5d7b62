' Drives the customer-specific sales screens end to end. Each test turns on one Conf.ini flag,
' asks clsFacturas.Mostrar for a document type and finds the form that opened with
' VentasTests.Abierta. It fills that form through the VentasTests helpers, which raise the form's
' own private handlers, then accepts it and reads the saved rows back with Base.Escalar. The
' constructor seeds the session as ADMIN, turns stock posting on and inserts one customer and two
' products priced with VAT inside. Dispose closes every form still open and turns the variant
' flags off again. The cancellation tests first save a document, then reopen or reuse its form and
' answer its questions through VentasTests.Contesta.
Imports System.Data.SqlClient
Imports Xunit

' The customer variants of the sales documents, each opened by clsFacturas.Mostrar when its Conf.ini flag is on.
Public Class VariantesTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own
    ''' BaseDePrueba, and every Cadena and Escalar call below goes to it.
    ''' </summary>
    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        ' The session and flags are written before any clsFacturas is created, because the forms
        ' that Mostrar opens read them. ACCESO copies ADMIN's own permission list from USUARIOS.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "True")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            ' One batch of three INSERTs on one connection. Customer 1 has no credit and uses
            ' price list 1. VID-6 (TIPO 'V') is charged by area in the glass forms and SIL-1 (TIPO
            ' 'P') by piece. Both carry 16% VAT and no IEPS, with stock 40 and 12, and every stock
            ' assertion below starts from those figures.
            Call New SqlCommand("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, CREDITO, PRECIO, VENDEDOR) VALUES ('1', 'VIDRIERA DEL CENTRO', 'A', 0, 1, '');" &
                                "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('VID-6', 'VIDRIO 6 MM', 'M2', 58, 16, 0, 'A', 40, 'V');" &
                                "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('SIL-1', 'SILICON TRANSPARENTE', 'PZA', 85, 16, 0, 'A', 12, 'P')", Cn).ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the list first, because closing a form removes it from
        ' Application.OpenForms and enumerating a collection while it changes throws.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
        ' Each variant flag goes back to False, so the next test's Mostrar opens the form that its
        ' own flag asks for and not this test's variant.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FER", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FACTURARA", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TAPATIAS", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BELMELIA", "False")
    End Sub

    ' With VIDRIOS on, a delivery note opens in the glass-trade form and saves its lines and stock.
    <Fact>
    Public Sub RemisionVidrios_VidrioPorAreaYPieza_GrabaYDescuentaExistencia()
        ' The flag is written before Mostrar because Mostrar picks the form from it. If a plain
        ' form opened instead, Abierta finds no frmRemisionesVidrios and throws, which fails the
        ' test at once.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisionesVidrios = VentasTests.Abierta(Of Global.clsFacturas.frmRemisionesVidrios)()
        ' The customer is loaded by setting Texto and then raising txtCliente_txtLostFocus by
        ' name, as leaving the box would.
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        ' A glass line is charged by area: 3 pieces of 1.2 x 0.8 m are 2.88 m2.
        VentasTests.Partida(f, 0, 3, "VID-6")
        Dim Grid As DataGridView = VentasTests.Control(Of DataGridView)(f, "Grid")
        ' The height and width are written after Partida has looked the product up. The end of
        ' edit of ANCHO is then raised so the line is charged by area: 1.2 × 0.8 = 0.96 m2 a
        ' piece, × 3 = 2.88 m2, × 58 = 167.04.
        Grid("ALTO", 0).Value = 1.2
        Grid("ANCHO", 0).Value = 0.8
        VentasTests.Dispara(f, "Grid_CellEndEdit", Grid, New DataGridViewCellEventArgs(Grid.Columns("ANCHO").Index, 0))
        ' The second line is by piece: 2 × 85 = 170.
        VentasTests.Partida(f, 1, 2, "SIL-1")

        VentasTests.Acepta(f)

        ' 167.04 + 170 = 337.04, the sum of the lines at their stored prices, so the VAT is inside
        ' the price and not added on top.
        Assert.Equal(337.04, CDbl(Base.Escalar("SELECT TOTAL FROM REMISIONES_CAB WHERE CLIENTE='1'")), 2)
        ' NUMLIBRE3 holds the area of one piece (0.96), not the 2.88 of the whole line.
        Assert.Equal(0.96, CDbl(Base.Escalar("SELECT NUMLIBRE3 FROM REMISIONES_PART WHERE CODIGO='VID-6'")), 2)
        ' Glass stock falls by the area sold, 40 − 2.88 = 37.12, hence the four-decimal precision.
        ' SIL-1 falls by whole pieces, 12 − 2 = 10.
        Assert.Equal(37.12, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='VID-6'")), 4)
        Assert.Equal(10.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
    End Sub

    ' With VIDRIOS on, an invoice opens in the glass-trade form and saves its lines and stock the same way.
    <Fact>
    Public Sub FacturaVidrios_VidrioPorAreaYPieza_GrabaYDescuentaExistencia()
        ' Same steps as the delivery note, through frmFacturasVidrios and into FACTURAS_CAB.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturasVidrios = VentasTests.Abierta(Of Global.clsFacturas.frmFacturasVidrios)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Partida(f, 0, 3, "VID-6")
        Dim Grid As DataGridView = VentasTests.Control(Of DataGridView)(f, "Grid")
        Grid("ALTO", 0).Value = 1.2
        Grid("ANCHO", 0).Value = 0.8
        VentasTests.Dispara(f, "Grid_CellEndEdit", Grid, New DataGridViewCellEventArgs(Grid.Columns("ANCHO").Index, 0))
        VentasTests.Partida(f, 1, 2, "SIL-1")

        VentasTests.Acepta(f)

        ' The same 337.04 and the same stock movements as the glass delivery note.
        Assert.Equal(337.04, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='1'")), 2)
        Assert.Equal(37.12, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='VID-6'")), 4)
        Assert.Equal(10.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
    End Sub

    ' Aceptar drops a line with a quantity and no product and saves the rest.
    <Fact>
    Public Sub FacturaVidrios_PartidaIncompleta_SeQuitaYGraba()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturasVidrios = VentasTests.Abierta(Of Global.clsFacturas.frmFacturasVidrios)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Partida(f, 0, 2, "SIL-1")
        Dim Grid As DataGridView = VentasTests.Control(Of DataGridView)(f, "Grid")
        ' Grid.Rows.Add commits a row before the new row. Row 1 therefore holds quantity 4 with no
        ' CODIGO, and no end of edit is raised for it.
        Grid.Rows.Add()
        Grid("CANTIDAD", 1).Value = 4

        VentasTests.Acepta(f)

        ' 170 is only SIL-1's 2 × 85. The incomplete row adds nothing to the total and leaves no
        ' FACTURAS_PART row.
        Assert.Equal(170.0, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='1'")), 2)
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM FACTURAS_PART")))
    End Sub

    ' Linking a document whose lines are all already linked leaves the grid as it was;
    ' a document with pending lines is linked after it.
    <Fact>
    Public Sub FacturaVidrios_EnlazaDocumentoSinPendientes_NoFalla()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturasVidrios = VentasTests.Abierta(Of Global.clsFacturas.frmFacturasVidrios)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        ' Lineas copies the columns that LLenaGrid reads: numeric ID, quantity, price and the
        ' three rates, then code, description, unit and TIPO_PROCTO as text.
        Dim Lineas As New DataTable
        For Each Columna In {"ID", "CANTIDAD", "PRECIO", "%DESCTO", "%IEPS", "%IVA"}
            Lineas.Columns.Add(Columna, GetType(Double))
        Next
        For Each Columna In {"CODIGO", "DESCRIPCION", "UMED", "TIPO_PROCTO"}
            Lineas.Columns.Add(Columna)
        Next

        ' The first call passes the table with no rows, as the query for a fully linked document
        ' returns it. It must neither throw nor leave a row behind.
        VentasTests.Dispara(f, "LLenaGrid", Lineas, "C")
        ' The values follow column order: ID 7, quantity 2, price 85, 0% discount, 0% IEPS, 16%
        ' VAT, then the texts.
        Lineas.Rows.Add(7, 2, 85, 0, 0, 16, "SIL-1", "SILICON TRANSPARENTE", "PZA", "P")
        ' The second call carries one pending line, and "C" is what the form writes into that
        ' line's REF cell.
        VentasTests.Dispara(f, "LLenaGrid", Lineas, "C")

        Dim Grid = VentasTests.Control(Of DataGridView)(f, "Grid")
        ' Row 0 holds the linked line, so the empty first call left no blank row ahead of it.
        Assert.Equal("SIL-1", CStr(Grid("CODIGO", 0).Value))
        Assert.Equal("C", CStr(Grid("REF", 0).Value))
    End Sub

    ' The invoice of the period's delivery notes (BELMELIA on) takes each note's VAT as its total less its
    ' subtotal after the discount.
    <Fact>
    Public Sub FacturaVidrios_RemisionesDelPeriodoConDescuento_IvaSobreElSubtotalConDescuento()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BELMELIA", "True")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            ' The note's header is inserted directly, dated today through a parameter. It has
            ' subtotal 100, discount 10, subtotal after discount 90, VAT 14.4 (16% of 90) and
            ' total 104.4.
            Dim Cmd As New SqlCommand("INSERT INTO REMISIONES_CAB (DOCUMENTO, SERIE, FOLIO, CLIENTE, FECHA, STATUS, SUBTOTAL_ANTES_DESC, DESCUENTO_MONTO, SUBTOTAL_DESP_DESC, IVA, TOTAL) VALUES ('REM', 'R', 1, '1', @Fecha, 'A', 100, 10, 90, 14.4, 104.4)", Cn)
            Cmd.Parameters.AddWithValue("@Fecha", Date.Today)
            Cmd.ExecuteNonQuery()
        End Using
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturasVidrios = VentasTests.Abierta(Of Global.clsFacturas.frmFacturasVidrios)()
        ' Yesterday to tomorrow brackets today's note whatever the time of day.
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtFechaFactIni").Fecha = Date.Today.AddDays(-1)
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtFechaFactFin").Fecha = Date.Today.AddDays(1)

        ' CargaRemisionesXDia is raised by name to load the period's notes into the grid.
        VentasTests.Dispara(f, "CargaRemisionesXDia")

        Dim Grid = VentasTests.Control(Of DataGridView)(f, "Grid")
        ' 104.4 − 90 = 14.4. Taking the subtotal before the discount would give 104.4 − 100 = 4.4,
        ' so this value tells the two apart.
        Assert.Equal(14.4, CDbl(Grid("IVA", 0).Value), 2)
        Assert.Equal(104.4, CDbl(Grid("TOTAL", 0).Value), 2)
    End Sub

    ' With FER on, an invoice opens in the "Fer" form and saves its lines and stock.
    <Fact>
    Public Sub FacturaFer_DosPartidas_GrabaYDescuentaExistencia()
        ' FER opens frmFacturasFer, which has no height or width columns, so VID-6 is charged by
        ' piece here.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FER", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturasFer = VentasTests.Abierta(Of Global.clsFacturas.frmFacturasFer)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Partida(f, 0, 3, "VID-6")
        VentasTests.Partida(f, 1, 2, "SIL-1")

        VentasTests.Acepta(f)

        ' 3 × 58 + 2 × 85 = 174 + 170 = 344. Stock falls by whole pieces: 40 − 3 = 37 and 12 − 2 =
        ' 10.
        Assert.Equal(344.0, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='1'")), 2)
        Assert.Equal(37.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='VID-6'")))
        Assert.Equal(10.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
    End Sub

    ' A credit invoice saved while receivables were on is cancelled after the AFECTARCXC flag was turned off.
    <Fact>
    Public Sub FacturaFer_CreditoConCxCApagado_SeCancela()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FER", "True")
        ' With AFECTARCXC off the invoice saves without receivables. The UPDATE that follows then
        ' marks it AFECTA_CXC and CREDITO, as a save with receivables on would have left it.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXC", "False")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturasFer = VentasTests.Abierta(Of Global.clsFacturas.frmFacturasFer)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Partida(f, 0, 2, "SIL-1")
        VentasTests.Acepta(f)
        ' Closing this form leaves the one that Mostrar opens for cancelling as the frmFacturasFer
        ' that Abierta finds.
        f.Close()
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand("UPDATE FACTURAS_CAB SET AFECTA_CXC=1, FORMA_PAGO='CREDITO'", Cn).ExecuteNonQuery()
        End Using

        ' Editar, Cancelar, Serie and Folio must all be set before Mostrar, which opens the saved
        ' invoice by series and folio in cancel mode.
        Ventas.Editar = True
        Ventas.Cancelar = True
        Ventas.Serie = CStr(Base.Escalar("SELECT SERIE FROM FACTURAS_CAB"))
        Ventas.Folio = CStr(Base.Escalar("SELECT FOLIO FROM FACTURAS_CAB"))
        Ventas.Mostrar()
        ' Editar and Cancelar are kept module-wide by clsFacturas: set back for the other tests.
        Ventas.Editar = False
        Ventas.Cancelar = False
        Dim c As Global.clsFacturas.frmFacturasFer = VentasTests.Abierta(Of Global.clsFacturas.frmFacturasFer)()
        ' The click runs inside Contesta, whose timer answers Yes to the cancel question.
        VentasTests.Contesta(Sub() VentasTests.Control(Of Button)(c, "btnCancelar").PerformClick())

        ' Status C and SIL-1 back at 12 show that both the header and the stock were reversed,
        ' though receivables are off now.
        Assert.Equal("C", CStr(Base.Escalar("SELECT STATUS FROM FACTURAS_CAB")))
        Assert.Equal(12.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
    End Sub

    ' A glass-trade credit note saved while receivables were on is cancelled after AFECTARCXC was turned off,
    ' from the same form (whose Cancelar is never shown: its handler is raised).
    <Fact>
    Public Sub RemisionVidrios_CreditoConCxCApagado_SeCancela()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        ' Receivables are on and the customer gets credit (limit 10000, 30 days), so the payment
        ' dialog lets Acepta choose credit.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXC", "True")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand("UPDATE CLIENTES SET CREDITO=1, LIM_CREDITO=10000, DIAS_CREDITO=30 WHERE CLAVE='1'", Cn).ExecuteNonQuery()
        End Using
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisionesVidrios = VentasTests.Abierta(Of Global.clsFacturas.frmRemisionesVidrios)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Partida(f, 0, 2, "SIL-1")
        ' True checks optAfectaCxC in the payment dialog, saving the note on credit.
        VentasTests.Acepta(f, True)
        ' The flag is turned off after the save, so the stored note keeps AFECTA_CXC while the
        ' settings now say otherwise.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXC", "False")
        ' A new clsFacturas reads the settings again, as each opening of a sales screen does.
        Ventas = New Global.clsFacturas.clsFacturas

        ' The handler is raised with the button as sender and EventArgs.Empty, the arguments a
        ' click would pass.
        VentasTests.Contesta(Sub() VentasTests.Dispara(f, "btnCancelar_Click", VentasTests.Control(Of Button)(f, "btnCancelar"), EventArgs.Empty))

        ' FORMA_PAGO CREDITO shows the note really was saved on credit before it was cancelled.
        Assert.Equal("CREDITO", CStr(Base.Escalar("SELECT FORMA_PAGO FROM REMISIONES_CAB")))
        Assert.Equal("C", CStr(Base.Escalar("SELECT STATUS FROM REMISIONES_CAB")))
        Assert.Equal(12.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
    End Sub

    ' With FACTURARA on, a delivery note opens in frmRemisiones20: code, quantity and price are typed per line.
    <Fact>
    Public Sub Remision20_CodigoCantidadYPrecio_GrabaYDescuentaExistencia()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FACTURARA", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones20 = VentasTests.Abierta(Of Global.clsFacturas.frmRemisiones20)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        ' Each tuple is (code, quantity). The three Avanza handlers are raised in order, as the
        ' user moves through the code, quantity and price boxes. No price is typed, so each line
        ' keeps its product's PRECIO1.
        For Each Linea In {("VID-6", "3"), ("SIL-1", "2")}
            VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = Linea.Item1
            VentasTests.Dispara(f, "txtCodigo_Avanza")
            VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCantidad").Texto = Linea.Item2
            VentasTests.Dispara(f, "txtCantidad_Avanza")
            VentasTests.Dispara(f, "txtPrecio_Avanza")
        Next

        VentasTests.Acepta(f)

        ' 3 × 58 + 2 × 85 = 344, and stock falls by pieces, as in the Fer form.
        Assert.Equal(344.0, CDbl(Base.Escalar("SELECT TOTAL FROM REMISIONES_CAB WHERE CLIENTE='1'")), 2)
        Assert.Equal(37.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='VID-6'")))
        Assert.Equal(10.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
    End Sub

    ' A cash note in frmRemisiones20 (REM affects receivables, the customer has no credit) is stored settled.
    <Fact>
    Public Sub Remision20_DeContado_QuedaSaldadaSinSaldo()
        ' PAGOFACT is off and customer 1 has CREDITO 0, so Acepta's default answer saves the note
        ' as cash.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FACTURARA", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGOFACT", "False")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones20 = VentasTests.Abierta(Of Global.clsFacturas.frmRemisiones20)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = "SIL-1"
        VentasTests.Dispara(f, "txtCodigo_Avanza")
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCantidad").Texto = "2"
        VentasTests.Dispara(f, "txtCantidad_Avanza")
        VentasTests.Dispara(f, "txtPrecio_Avanza")

        VentasTests.Acepta(f)

        ' A cash note is stored settled: CONTADO, SALDO 0 and SALDADO true.
        Assert.Equal("CONTADO", CStr(Base.Escalar("SELECT FORMA_PAGO FROM REMISIONES_CAB WHERE CLIENTE='1'")))
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT SALDO FROM REMISIONES_CAB WHERE CLIENTE='1'")), 2)
        Assert.True(CBool(Base.Escalar("SELECT SALDADO FROM REMISIONES_CAB WHERE CLIENTE='1'")))
    End Sub

    ' A frmRemisiones20 credit note with receivables on owes its total once, on the note and on its charge.
    <Fact>
    Public Sub Remision20_ACredito_DebeSuTotalUnaVez()
        ' Receivables are on and the customer is given credit, so a note saved on credit also
        ' creates a CXC charge.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FACTURARA", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXC", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGOFACT", "False")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand("UPDATE CLIENTES SET CREDITO=1, LIM_CREDITO=10000, DIAS_CREDITO=30 WHERE CLAVE='1'", Cn).ExecuteNonQuery()
        End Using
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones20 = VentasTests.Abierta(Of Global.clsFacturas.frmRemisiones20)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = "SIL-1"
        VentasTests.Dispara(f, "txtCodigo_Avanza")
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCantidad").Texto = "2"
        VentasTests.Dispara(f, "txtCantidad_Avanza")
        VentasTests.Dispara(f, "txtPrecio_Avanza")

        VentasTests.Acepta(f, True)

        ' 2 × 85 = 170 appears once in each place: the note's SALDO, its CARGOS, and the CXC row
        ' with CABEZA 1. A doubled posting would show 340.
        Assert.Equal(170.0, CDbl(Base.Escalar("SELECT SALDO FROM REMISIONES_CAB WHERE FORMA_PAGO='CREDITO'")), 2)
        Assert.Equal(170.0, CDbl(Base.Escalar("SELECT CARGOS FROM REMISIONES_CAB")), 2)
        Assert.Equal(170.0, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE CABEZA=1")), 2)
    End Sub

    ' A frmRemisiones20 credit note saved while receivables were on is cancelled after AFECTARCXC was turned off.
    <Fact>
    Public Sub Remision20_ConCxCApagado_SeCancela()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FACTURARA", "True")
        ' The note is saved with receivables off; the UPDATE below then gives it the credit and
        ' AFECTA_CXC marks of one saved with them on.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXC", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGOFACT", "False")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisiones20 = VentasTests.Abierta(Of Global.clsFacturas.frmRemisiones20)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = "SIL-1"
        VentasTests.Dispara(f, "txtCodigo_Avanza")
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCantidad").Texto = "2"
        VentasTests.Dispara(f, "txtCantidad_Avanza")
        VentasTests.Dispara(f, "txtPrecio_Avanza")
        VentasTests.Acepta(f)
        f.Close()
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand("UPDATE REMISIONES_CAB SET AFECTA_CXC=1, FORMA_PAGO='CREDITO'", Cn).ExecuteNonQuery()
        End Using

        Ventas.Editar = True
        Ventas.Cancelar = True
        Ventas.Serie = CStr(Base.Escalar("SELECT SERIE FROM REMISIONES_CAB"))
        Ventas.Folio = CStr(Base.Escalar("SELECT FOLIO FROM REMISIONES_CAB"))
        ' Mostrar reopens the note by its series and folio in cancel mode, with the flags set just
        ' above.
        Ventas.Mostrar()
        ' Editar and Cancelar are kept module-wide by clsFacturas: set back for the other tests.
        Ventas.Editar = False
        Ventas.Cancelar = False
        Dim c As Global.clsFacturas.frmRemisiones20 = VentasTests.Abierta(Of Global.clsFacturas.frmRemisiones20)()
        ' Yes is answered through Contesta. Status C and SIL-1 back at 12 follow.
        VentasTests.Contesta(Sub() VentasTests.Control(Of Button)(c, "btnCancelar").PerformClick())

        Assert.Equal("C", CStr(Base.Escalar("SELECT STATUS FROM REMISIONES_CAB")))
        Assert.Equal(12.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
    End Sub

    ' The Tapas delivery note keeps no new row, so the lines linked from a quote go after the typed ones.
    <Fact>
    Public Sub RemisionTapas_EnlazaCotizacion_AgregaTrasLasPartidas()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TAPATIAS", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisionesTapas = VentasTests.Abierta(Of Global.clsFacturas.frmRemisionesTapas)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        Dim Lineas As New DataTable
        For Each Columna In {"ID", "CANTIDAD", "PRECIO", "%DESCTO", "%IEPS", "%IVA"}
            Lineas.Columns.Add(Columna, GetType(Double))
        Next
        For Each Columna In {"CODIGO", "DESCRIPCION", "UMED", "TIPO_PROCTO"}
            Lineas.Columns.Add(Columna)
        Next
        ' The quote line is VID-6, quantity 2 at 50, ID 7.
        Lineas.Rows.Add(7, 2, 50, 0, 0, 16, "VID-6", "VIDRIO", "PZA", "P")
        Dim Grid = VentasTests.Control(Of DataGridView)(f, "Grid")
        ' The first link puts VID-6 in row 0.
        VentasTests.Dispara(f, "LLenaGrid", Lineas, "C")
        ' SIL-1, typed through the code box, becomes row 1. Quantity and price are passed through
        ' untouched.
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = "SIL-1"
        VentasTests.Dispara(f, "txtCodigo_Avanza")
        VentasTests.Dispara(f, "txtCantidad_Avanza")
        VentasTests.Dispara(f, "txtPrecio_Avanza")
        ' Linking the same table again appends VID-6 after SIL-1, giving VID-6, SIL-1, VID-6.
        VentasTests.Dispara(f, "LLenaGrid", Lineas, "C")

        Assert.Equal({"VID-6", "SIL-1", "VID-6"}, Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("CODIGO").Value)).ToArray())
    End Sub

    ' With TAPATIAS on, a delivery note opens in frmRemisionesTapas; a code typed as "qty*code" takes its quantity.
    <Fact>
    Public Sub RemisionTapas_CantidadPorCodigo_GrabaYDescuentaExistencia()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TAPATIAS", "True")
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Remisiones
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmRemisionesTapas = VentasTests.Abierta(Of Global.clsFacturas.frmRemisionesTapas)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        ' "4*SIL-1" splits into quantity 4 and code SIL-1. VID-6 has no prefix, and the total
        ' below shows it takes quantity 1.
        For Each Codigo In {"4*SIL-1", "VID-6"}
            VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = Codigo
            VentasTests.Dispara(f, "txtCodigo_Avanza")
            VentasTests.Dispara(f, "txtCantidad_Avanza")
            VentasTests.Dispara(f, "txtPrecio_Avanza")
        Next

        VentasTests.Acepta(f)

        ' 4 × 85 + 1 × 58 = 340 + 58 = 398. Stock falls to 12 − 4 = 8 and 40 − 1 = 39.
        Assert.Equal(398.0, CDbl(Base.Escalar("SELECT TOTAL FROM REMISIONES_CAB WHERE CLIENTE='1'")), 2)
        Assert.Equal(8.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='SIL-1'")))
        Assert.Equal(39.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='VID-6'")))
    End Sub

End Class
