' Saves a frmFacturas invoice for customer 1 with three TOR-01 while MONEDA is on. It checks that
' FACTURAS_CAB keeps the exchange rate typed in txtTC rather than the Conf.ini TC. The constructor
' seeds the customer and the product; Dispose closes the forms and turns MONEDA off again.
Imports Xunit

' An invoice saved with MONEDA on in Conf.ini carries the exchange rate (TC) typed in the form.
Public Class MonedaTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "MONEDA", "True")
        ' TC 1 differs from the 17.25 typed, so the assertion shows which of the two was saved.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TC", "1")
        Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, CREDITO, PRECIO, VENDEDOR) VALUES ('1', 'FERRETERIA LA PAZ', 'A', 0, 1, '')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO, MONEDA) VALUES ('TOR-01', 'TORNILLO 1/4', 'PZA', 2.5, 16, 0, 'A', 100, 'P', 'MN')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "MONEDA", "False")
    End Sub

    <Fact>
    Public Sub Factura_ConMoneda_GrabaElTipoDeCambio()
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Ventas.TDocto = Global.clsFacturas.clsFacturas.tipoDocumento.Facturas
        Ventas.Mostrar()
        Dim f As Global.clsFacturas.frmFacturas = VentasTests.Abierta(Of Global.clsFacturas.frmFacturas)()
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtCliente").Texto = "1"
        ' Setting Texto raises no focus event, so the lost-focus handler is run by name to load
        ' the customer.
        VentasTests.Dispara(f, "txtCliente_txtLostFocus")
        VentasTests.Control(Of ClassLibrary1.UserControl1)(f, "txtTC").Valor = 17.25
        VentasTests.Partida(f, 0, 3, "TOR-01")

        VentasTests.Acepta(f)

        ' SERIE 'A' and CLIENTE '1' pick the invoice just saved.
        Assert.Equal(17.25, CDbl(Base.Escalar("SELECT TC FROM FACTURAS_CAB WHERE SERIE='A' AND CLIENTE='1'")), 2)
    End Sub
End Class
