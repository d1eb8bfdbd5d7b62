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

        Dim Folio As String = VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtFolio").Texto
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(Sub() VentasTests.Control(Of Button)(f, "btnCFDI").PerformClick(), AddressOf Aceptar)
        f.Close()

        Dim Archivo As String = Path.Combine(E.Xml, "A" & Folio & ".xml")
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        Assert.Equal("696", XDocument.Load(Archivo).Root.Attribute("Total").Value)
        Assert.NotNull(E.Escalar("SELECT UUID FROM CFDI WHERE SERIE='A' AND FOLIO=" & Folio))
    End Sub
End Class
