' Tests frmTimbrado40 on single-line invoices of serie HV built by Factura, each with its own
' folio, so the files HV1 to HV5 do not collide. xUnit builds the class anew for each test, so the
' constructor sets CFDI40 to True before every test, whatever other classes left in Conf.ini. Each
' test runs the screen through Manejar and checks either that it refuses, with no file written, or
' the amounts in the stamped XML.
Imports System.IO
Imports System.Xml.Linq
Imports Xunit

''' <summary>frmTimbrado40 (CFDI 4.0, clsTimbrado.Mostrar) on lines and answers the stamping screen must take.</summary>
<Collection("PAC")>
Public Class Timbrado40Tests
    Private ReadOnly E As Empresa
    ''' <summary>
    ''' Namespace of the CFDI 4.0 elements the assertions look up.
    ''' </summary>
    Private Shared ReadOnly Cfdi As XNamespace = "http://www.sat.gob.mx/cfd/4"

    Public Sub New(ByVal E As Empresa)
        Me.E = E
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
    End Sub

    ''' <summary>The invoice of serie HV with the one line given (CODIGO, PRECIONETO, %IVA, DESCTO).</summary>
    Public Shared Function Factura(ByVal Folio As String, ByVal Codigo As String, ByVal Precio As Double, ByVal Iva As Double, ByVal Descuento As Double) As clsCFDI.clsTimbrado
        ' Positions in the row follow the invoice table's column order: the price is fifth, the
        ' discount seventh and the VAT rate eighth.
        Dim Timbrado = TimbradoTests.Factura(Folio)
        Timbrado.Serie = "HV"
        Timbrado.dtPartidas.Rows.Clear()
        Timbrado.dtPartidas.Rows.Add(Codigo, "ARTICULO", "PZA", 1, Precio, 0, Descuento, Iva, 0, 0, 0, 0, 0, 0, 0)
        Return Timbrado
    End Function

    <Fact>
    Public Sub LineaSinArticuloEnInventario_AbreYNoDejaTimbrar()
        ' X9 is not one of the inventory codes the company inserts (P1, P2).
        Dim Timbrado = Factura("1", "X9", 116, 16, 0)
        Dim Pantalla As Form = Nothing
        ' the load's warning comes up while the screen is already shown, so it is looked at once closed
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) Pantalla = F)

        ' The form is already closed by Manejar here; its button state is still readable.
        Assert.False(Control(Of Button)(Pantalla, "btnAceptar").Enabled, String.Join(" | ", Mensajes))
        Assert.False(File.Exists(Path.Combine(E.Xml, "HV1.xml")))
    End Sub

    <Fact>
    Public Sub PacSinRespuesta_AvisaYNoTimbra()
        ' The settings object is reached by reflection, the same way the company fixture points it
        ' at the local PAC.
        Dim Ajustes As Configuration.SettingsBase = GetType(clsCFDI.clsTimbrado).Assembly.GetType("clsCFDI.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Dim Url As String = Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService")
        ' The service URL is pointed at port 1 of the loopback address, where the test expects no
        ' answer.
        Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService") = "http://127.0.0.1:1/WSForcogsaService"
        Try
            Dim Timbrado = Factura("2", "P1", 116, 16, 0)
            Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) TimbradoTests.Aceptar(F, 0))

            Assert.Contains(Mensajes, Function(M) M.Contains("Error al timbrar"))
            Assert.False(File.Exists(Path.Combine(E.Xml, "HV2.xml")))
        Finally
            ' The settings are in memory for the whole process, so the PAC URL is restored even
            ' when the test fails.
            Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService") = Url
        End Try
    End Sub

    <Fact>
    Public Sub DescuentoDeUnaLineaSinIVA_NoSeLeQuitaIVA()
        ' a 0% VAT line of 100 with a discount of 10: the invoice carries the 10 as it is
        Dim Timbrado = Factura("3", "P2", 100, 0, 10)
        ' A 0% line of 100 with 10 off: the total is 100 - 10 = 90, with no VAT to subtract.
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) TimbradoTests.Aceptar(F, 0))

        Dim Archivo As String = Path.Combine(E.Xml, "HV3.xml")
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        Dim Xml = XDocument.Load(Archivo)
        Assert.Equal(10D, CDec(Xml.Descendants(Cfdi + "Concepto").Single().Attribute("Descuento").Value))
        Assert.Equal(90D, CDec(Xml.Root.Attribute("Total").Value))
    End Sub

    <Fact>
    Public Sub FacturaEnDolares_DeclaraLaMonedaYElTipoDeCambio()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "MONEDA", "True")
        Dim Timbrado = Factura("4", "P1", 116, 16, 0)
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar,
                                                         Sub(F)
                                                             ' The item at index 1 is expected to come out as
                                                             ' Moneda "USD".
                                                             Control(Of ComboBox)(F, "cboMoneda").SelectedIndex = 1
                                                             Control(Of ClassLibrary1.UserControl1)(F, "txtTipoCambio").Valor = 17.5
                                                             TimbradoTests.Aceptar(F, 0)
                                                         End Sub)

        Dim Archivo As String = Path.Combine(E.Xml, "HV4.xml")
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        Dim Xml = XDocument.Load(Archivo)
        Assert.Equal("USD", Xml.Root.Attribute("Moneda").Value)
        Assert.Equal(17.5D, CDec(Xml.Root.Attribute("TipoCambio").Value))
    End Sub

    <Fact>
    Public Sub IEPSConDescuento_SeCobraSobreLaBaseConDescuento()
        ' a line of 100 before 8% IEPS and 16% VAT, with 10% off and 4% VAT and 10% ISR withheld: the IEPS and both
        ' withholdings are taken on the 90 each declares as base, and once stamped the subtotal box still shows the 90 left
        Dim Timbrado = Factura("5", "P1", 125.28, 16, 0)
        ' Discount and IEPS are set by column name on the row Factura built.
        Timbrado.dtPartidas.Rows(0)("%DESCTO") = 10
        Timbrado.dtPartidas.Rows(0)("%IEPS") = 8
        Timbrado.PRetencionIVA = "4"
        Timbrado.PRetencionISR = "10"
        Dim Subtotal As Double
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar,
                                                         Sub(F)
                                                             TimbradoTests.Aceptar(F, 0)
                                                             Subtotal = Control(Of ClassLibrary1.UserControl1)(F, "txtSubtotal").Valor
                                                         End Sub)

        Dim Archivo As String = Path.Combine(E.Xml, "HV5.xml")
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        Dim Xml = XDocument.Load(Archivo)
        ' IEPS is the transfer with tax code "003". 125.28 is 100 * 1.08 * 1.16, and 10% off
        ' leaves 90, so IEPS is 8% of 90 = 7.2.
        Dim Ieps = Xml.Descendants(Cfdi + "Concepto").Single().Descendants(Cfdi + "Traslado").Single(Function(T) T.Attribute("Impuesto").Value = "003")
        Assert.Equal(90D, CDec(Ieps.Attribute("Base").Value))
        Assert.Equal(7.2D, CDec(Ieps.Attribute("Importe").Value))
        Dim Retenciones = Xml.Descendants(Cfdi + "Concepto").Single().Descendants(Cfdi + "Retencion")
        ' The withholdings are compared in document order: VAT 4% of 90 = 3.6, then ISR 10% of 90
        ' = 9.
        Assert.Equal({90D, 90D}, Retenciones.Select(Function(R) CDec(R.Attribute("Base").Value)))
        Assert.Equal({3.6D, 9D}, Retenciones.Select(Function(R) CDec(R.Attribute("Importe").Value)))
        ' 90 + 7.2 IEPS + 15.55 VAT (16% of 97.2) - 3.6 - 9 = 100.15.
        Assert.Equal(100.15D, CDec(Xml.Root.Attribute("Total").Value))
        Assert.Equal(90.0, Subtotal)
    End Sub
End Class
