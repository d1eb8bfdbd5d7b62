' Stamps the period's global invoice for CFDI 4.0 and 3.3 through clsTimbrado.MostrarPeriodos.
' Each test builds a DataTable of ticket lines with the columns the period screen reads, and sets
' totals that match those lines on clsTimbrado. It then drives frmTimbradoPeriodo40 or
' frmTimbradoPeriodo33 with Manejar and checks the file named Serie & Folio in E.Xml and the CFDI
' rows. The 3.3 test switches Conf.ini to 3.3 and to another certificate, then restores both in
' Finally, since the company fixture is shared by the whole collection.
Imports System.IO
Imports System.Xml.Linq
Imports Xunit

''' <summary>The period's global invoice (CFDI 4.0 with InformacionGlobal) through clsTimbrado.MostrarPeriodos.</summary>
<Collection("PAC")>
Public Class PeriodoTests
    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
    End Sub

    <Fact>
    Public Sub TimbraLaFacturaGlobalDelMes()
        ' one line per ticket, as 010 frmFactGlobal hands them over
        Dim Partidas As New DataTable
        ' Columns added by name only are string columns, so the numbers below are stored as text.
        For Each C As String In {"CODIGO", "CANTIDAD", "UMEDIDA", "DESCRIPCION", "T0", "T16", "DESCTOT0", "DESCTOT16", "IEPS", "IVA", "TOTAL", "%IEPS", "%IVA", "CLAVEPRODSERV", "CLAVEUNIDAD", "BASE8", "BASE6", "IEPS8", "IEPS6", "002", "003"}
            Partidas.Columns.Add(C)
        Next
        ' Ticket 1 is 100 at 16% VAT (16, total 116) and ticket 2 is 50 at 0%. Their sums give the
        ' object's Subtotal 150, IVA 16 and Total 166.
        Partidas.Rows.Add("T-1", 1, "ACT", "TICKET 1", 0, 100, 0, 0, 0, 16, 116, 0, 16, "01010101", "ACT", 0, 0, 0, 0, "", "")
        Partidas.Rows.Add("T-2", 1, "ACT", "TICKET 2", 50, 0, 0, 0, 0, 0, 50, 0, 0, "01010101", "ACT", 0, 0, 0, 0, "", "")
        Dim Timbrado As New clsCFDI.clsTimbrado With {.FacturaPeriodo = True, .TipoComprobante = clsCFDI.clsTimbrado.tipoTimbrado.ingreso, .Cliente = "MOSTR",
            .Serie = "G", .Folio = "1", .Vendedor = "", .FechaVenc = "", .ListaPrecio = "1", .Subtotal = "150", .Descuento = "0", .IVA = "16", .IEPS = "0", .Total = "166", .dtPartidas = Partidas}

        Dim Mensajes = Manejar(Of clsCFDI.frmTimbradoPeriodo40)(AddressOf Timbrado.MostrarPeriodos,
            Sub(F)
                ' The item at index 4 is expected to come out as Periodicidad "04".
                Control(Of ComboBox)(F, "cboPeriodicidad").SelectedIndex = 4
                Control(Of ComboBox)(F, "cboForma").SelectedIndex = 0
                Control(Of Button)(F, "btnAceptar").PerformClick()
            End Sub)

        Dim Archivo As String = Path.Combine(E.Xml, "G1.xml")
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        Dim Cfdi As XNamespace = "http://www.sat.gob.mx/cfd/4"
        Dim Xml = XDocument.Load(Archivo)
        Assert.Equal("04", Xml.Descendants(Cfdi + "InformacionGlobal").Single().Attribute("Periodicidad").Value)
        ' Total is 150 + 16 = 166, the amount set on the object.
        Assert.Equal(166D, CDec(Xml.Root.Attribute("Total").Value))
        ' the company's regime as Datos fiscales stores it ("[601] General de Ley...")
        Assert.Equal("601", Xml.Descendants(Cfdi + "Emisor").Single().Attribute("RegimenFiscal").Value)
        ' A UUID in the CFDI row shows that the stamp was stored and not only written to disk.
        Assert.NotNull(E.Escalar("SELECT UUID FROM CFDI WHERE SERIE='G' AND FOLIO=1"))
    End Sub

    <Fact>
    Public Sub TimbraLaFacturaGlobalCfdi33()
        ' Conf.ini with CFDI 4.0 off: the menu's global invoice opens the 3.3 form, sealed with a CSD whose subject
        ' reads E= first (039 takes any other for an e.firma)
        E.EscribeIni("Conf.ini", "DATOS", "CFDI40", "False")
        ' Inside this class the name resolves to the nested CsdConCorreo below, whose subject
        ' order differs from the company's certificate.
        Dim Csd33 As New CsdConCorreo()
        E.EscribeIni("Conf.ini", "EMPRESA" & Empresa.Rfc, "RUTACER", Csd33.Cer)
        E.EscribeIni("Conf.ini", "EMPRESA" & Empresa.Rfc, "RUTAKEY", Csd33.Key)
        Try
            Dim Partidas As New DataTable
            For Each C As String In {"CODIGO", "CANTIDAD", "UMEDIDA", "DESCRIPCION", "T0", "T16", "DESCTOT0", "DESCTOT16", "IEPS", "IVA", "TOTAL", "CLAVEPRODSERV", "CLAVEUNIDAD", "BASE8", "BASE6", "IEPS8", "IEPS6"}
                Partidas.Columns.Add(C)
            Next
            ' Ticket 3 is 200 at 16% (32, total 232) and ticket 4 is 30 at 0%. This gives Subtotal
            ' 230, IVA 32 and Total 262.
            Partidas.Rows.Add("T-3", 1, "ACT", "TICKET 3", 0, 200, 0, 0, 0, 32, 232, "01010101", "ACT", 0, 0, 0, 0)
            Partidas.Rows.Add("T-4", 1, "ACT", "TICKET 4", 30, 0, 0, 0, 0, 0, 30, "01010101", "ACT", 0, 0, 0, 0)
            Dim Timbrado As New clsCFDI.clsTimbrado With {.FacturaPeriodo = True, .TipoComprobante = clsCFDI.clsTimbrado.tipoTimbrado.ingreso, .Cliente = "MOSTR",
                .Serie = "H", .Folio = "1", .Vendedor = "", .FechaVenc = "", .ListaPrecio = "1", .Subtotal = "230", .Descuento = "0", .IVA = "32", .IEPS = "0", .Total = "262", .dtPartidas = Partidas}

            Dim Mensajes = Manejar(Of clsCFDI.frmTimbradoPeriodo33)(AddressOf Timbrado.MostrarPeriodos,
                Sub(F)
                    Control(Of ComboBox)(F, "cboForma").SelectedIndex = 0
                    Control(Of Button)(F, "btnAceptar").PerformClick()
                End Sub)

            Dim Archivo As String = Path.Combine(E.Xml, "H1.xml")
            Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
            Dim Cfdi As XNamespace = "http://www.sat.gob.mx/cfd/3"
            Dim Xml = XDocument.Load(Archivo)
            Assert.Equal("3.3", Xml.Root.Attribute("Version").Value)
            Assert.Equal(262D, CDec(Xml.Root.Attribute("Total").Value))
            Assert.Equal(32D, CDec(Xml.Root.Element(Cfdi + "Impuestos").Attribute("TotalImpuestosTrasladados").Value))
            Assert.Equal("601", Xml.Descendants(Cfdi + "Emisor").Single().Attribute("RegimenFiscal").Value)
            ' The database keeps only the description, without the bracketed key that Datos
            ' fiscales stores.
            Assert.Equal("General de Ley Personas Morales", E.Escalar("SELECT DESCRIPCIONREGIMEN FROM CFDI WHERE SERIE='H' AND FOLIO=1"))
            ' Both ticket lines must be saved as invoice lines of H1.
            Assert.Equal(2, CInt(E.Escalar("SELECT COUNT(*) FROM CFDI_PART INNER JOIN CFDI ON CFDI.ID=CFDI_PART.IDCFDI WHERE CFDI.SERIE='H' AND CFDI.FOLIO=1")))
        Finally
            ' Runs even when an assertion fails, putting back CFDI 4.0 and the fixture's own
            ' certificate before the temporary one is disposed.
            E.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
            E.EscribeIni("Conf.ini", "EMPRESA" & Empresa.Rfc, "RUTACER", E.Csd.Cer)
            E.EscribeIni("Conf.ini", "EMPRESA" & Empresa.Rfc, "RUTAKEY", E.Csd.Key)
            Csd33.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Certificate for the 3.3 test whose subject opens with serialNumber and ends with the e-mail.
    ''' </summary>
    Private Class CsdConCorreo
        Inherits FenlaTix.Tests.Csd
        Public Sub New()
            MyBase.New("/serialNumber=EKU9003173C9/CN=EMPRESA DE PRUEBA/emailAddress=csd@empresa.example")
        End Sub
    End Class
End Class
