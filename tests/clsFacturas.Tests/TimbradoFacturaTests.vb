' Stamps invoices against the Empresa fixture, one instance shared by all tests of the class. The
' constructor points Conf.ini's connection at the fixture's database, turns CFDI33 on, sets the
' ADMIN session and makes customer C1 and products P1 and P2 sellable. The first test saves a
' frmFacturas invoice, stamps it through frmTimbrado40 and checks the XML file and the CFDI row.
' The second takes two keys from the program's Conf.ini, turns CFDI40 on and stamps two tickets as
' one global invoice through frmTimbradoPeriodo40. Dispose turns both CFDI flags off for the
' classes that follow.
Imports System.IO
Imports Xunit

''' <summary>
''' An invoice of Ventas › Facturas stamped with its btnCFDI through 003's clsTimbrado: the stamping company of the
''' clsCFDI tests (its CSD and the PAC stand-in), its customer and products priced for sale.
''' </summary>
Public Class TimbradoFacturaTests
    Implements IClassFixture(Of Empresa), IDisposable

    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", E.Cadena)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI33", "True")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(E.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        ' These are plain UPDATEs, so running them again for each test leaves the shared fixture
        ' in the same state.
        E.Ejecuta("UPDATE CLIENTES SET STATUS='A', CREDITO=0, PRECIO=1, VENDEDOR='' WHERE CLAVE='C1'")
        E.Ejecuta("UPDATE INVENTARIO SET UMEDIDA='PZA', PRECIO1=11.6, P_IVA=16, P_IEPS=0, STATUS='A', EXISTENCIA=100, TIPO='P' WHERE CODIGO='P1'")
        E.Ejecuta("UPDATE INVENTARIO SET UMEDIDA='SERV', PRECIO1=580, P_IVA=16, P_IEPS=0, STATUS='A', EXISTENCIA=100, TIPO='P' WHERE CODIGO='P2'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI33", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "False")
    End Sub

    ''' <summary>The stamping form answered as the user does: cash, usage G03, Aceptar; then closed (the invoice stays open behind it).</summary>
    Private Shared Sub Aceptar(ByVal F As clsCFDI.frmTimbrado40)
        Control(Of ComboBox)(F, "cboForma").SelectedIndex = 0
        Control(Of ComboBox)(F, "cboUSOCFDI").SelectedIndex = 2
        Control(Of Button)(F, "btnAceptar").PerformClick()
        F.Close()
    End Sub

    <Fact>
    Public Sub Factura_GrabadaYTimbrada_GuardaSuXmlConElUUID()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = VentasTests.Abierta(Of Global.clsFacturas.frmFacturas)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "C1"
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Partida(f, 0, 10, "P1")
        VentasTests.Partida(f, 1, 1, "P2")
        VentasTests.Acepta(f)

        ' The folio is read once the invoice is saved; with serie A it names the XML file that
        ' stamping writes.
        Dim Folio As String = VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtFolio").Texto
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(Sub() VentasTests.Control(Of Button)(f, "btnCFDI").PerformClick(), AddressOf Aceptar)
        f.Close()

        Dim Archivo As String = Path.Combine(E.Xml, "A" & Folio & ".xml")
        ' The messages collected while stamping become the failure text, so a missing file shows
        ' what the forms said.
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        ' The expected Total is 10 × 11.6 + 1 × 580 = 696, the two lines as entered.
        Assert.Equal("696", XDocument.Load(Archivo).Root.Attribute("Total").Value)
        Assert.NotNull(E.Escalar("SELECT UUID FROM CFDI WHERE SERIE='A' AND FOLIO=" & Folio))
    End Sub

    ''' <summary>
    ''' 010 Facturación global on the shipped Conf.ini (FACTURAMOSTRADOR, ACTIVOS): the day's two POS tickets are shown
    ''' and stamped as one global invoice through 003's frmTimbradoPeriodo40, with the company's regime.
    ''' </summary>
    <Fact>
    Public Sub FacturaGlobal_DosTicketsDelDiaTimbranConElRegimenDeLaEmpresa()
        ' Five levels up from BaseDePrueba.Carpeta is the program's own Conf.ini. Only
        ' FACTURAMOSTRADOR and ACTIVOS are copied, each line split on '=' into key and value.
        For Each Linea As String In File.ReadAllLines(Path.Combine(BaseDePrueba.Carpeta, "../../../../../041_RenreRonet/src/Conf.ini"))
            If Linea.StartsWith("FACTURAMOSTRADOR=") OrElse Linea.StartsWith("ACTIVOS=") Then
                BaseDePrueba.EscribeIni("Conf.ini", "DATOS", Linea.Split("="c)(0), Linea.Split("="c)(1))
            End If
        Next
        ' Dispose turns CFDI40 off again after this test.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
        Dim Hoy As String = Date.Today.ToString("yyyyMMdd")
        For Each Ticket As Integer In {901, 902}
            ' These are two tickets of today, each with one 16% line of 100 plus 16 IVA, for a
            ' total of 116, so both fall in btnDia's day.
            E.Ejecuta("INSERT INTO CABEZAS (CAJA, FOLIO, FECHA, STATUS, TOTAL) VALUES (1, " & Ticket & ", '" & Hoy & "', 'A', 116)")
            E.Ejecuta("INSERT INTO PARTIDAS (IDVENTA, IVA_PORC, IEPS_PORC, SUBTOTAL_ANTES_DESC, DESCUENTO, SUBTOTAL_DESP_DESC, IVA, IEPS, TOTAL) " &
                      "VALUES ((SELECT ID FROM CABEZAS WHERE FOLIO=" & Ticket & "), 16, 0, 100, 0, 100, 16, 0, 116)")
        Next
        Dim Ventas As New Global.clsFacturas.clsFacturas ' loads Conf.ini (ACTIVOS) into the sales globals
        Dim Archivo As String = ""
        Dim Mensajes = Manejar(Of Global.clsFacturas.frmFactGlobal)(Sub() Call New Global.clsFacturas.frmFactGlobal().Show(),
            Sub(F)
                VentasTests.Control(Of Button)(F, "btnDia").PerformClick()
                ' The file name comes from the serie and folio the form shows after btnDia and
                ' before stamping. The closure sets Archivo for the asserts below.
                Archivo = Path.Combine(E.Xml, VentasTests.Control(Of ClassLibrary1.UserControl1)(F, "txtSerie").Texto & VentasTests.Control(Of ClassLibrary1.UserControl1)(F, "txtFolio").Texto & ".xml")
                VentasTests.Control(Of Button)(F, "btnCFDI").PerformClick()
            End Sub,
            Function(D)
                If Not TypeOf D Is clsCFDI.frmTimbradoPeriodo40 Then Return False
                ' the stamping screen (modal over the global invoice) is answered from its own message loop, once
                If D.Tag Is Nothing Then
                    D.Tag = "timbrando"
                    ' BeginInvoke posts the answers to the dialog's thread, where they run once
                    ' its modal loop is pumping messages.
                    D.BeginInvoke(Sub()
                                      Control(Of ComboBox)(D, "cboPeriodicidad").SelectedIndex = 1
                                      Control(Of ComboBox)(D, "cboForma").SelectedIndex = 0
                                      Control(Of Button)(D, "btnAceptar").PerformClick()
                                      D.Close()
                                  End Sub)
                End If
                Return True
            End Function)

        Assert.True(File.Exists(Archivo), Archivo & " " & String.Join(" | ", Mensajes))
        Dim Cfdi As XNamespace = "http://www.sat.gob.mx/cfd/4"
        Dim Xml = XDocument.Load(Archivo)
        ' There are two Concepto elements, matching the two tickets.
        Assert.Equal(2, Xml.Descendants(Cfdi + "Concepto").Count())
        ' Emisor's RegimenFiscal must be the value the fixture company holds.
        Assert.Equal("601", Xml.Descendants(Cfdi + "Emisor").Single().Attribute("RegimenFiscal").Value)
    End Sub
End Class
