' Stamps invoices of serie A through clsTimbrado.Mostrar and frmTimbrado40 by driving the form's
' combos and buttons. The tests then check the written XML and its UUID in the CFDI table, a
' printed PDF, or the refusal when no payment form is chosen. Each test uses its own folio so that
' XML and PDF files never collide. ColeccionPAC binds the PAC collection to one shared Empresa
' fixture, and xUnit runs the tests of one collection one at a time.
Imports System.IO
Imports System.Xml.Linq
Imports Xunit

''' <summary>
''' An invoice stamped as CFDI 4.0 through clsTimbrado.Mostrar (the entry 010 and 012 call), the PAC stand-in
''' and the company's CSD.
''' </summary>
<Collection("PAC")>
Public Class TimbradoTests

    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
    End Sub

    ''' <summary>The invoice 010 hands over: two lines with their prices including 16% VAT.</summary>
    Public Shared Function Factura(ByVal Folio As String) As clsCFDI.clsTimbrado
        ' dtPartidas is used as the new object provides it, and its columns are added here.
        Dim Timbrado As New clsCFDI.clsTimbrado
        Timbrado.TipoComprobante = clsCFDI.clsTimbrado.tipoTimbrado.ingreso
        Timbrado.Serie = "A" : Timbrado.Folio = Folio : Timbrado.Cliente = "C1"
        Timbrado.Vendedor = "" : Timbrado.FechaVenc = "" : Timbrado.ListaPrecio = "1"
        ' The header sums match the rows. With VAT, 10 × 11.6 = 116 and 1 × 580 = 580 give 696.
        ' Net, 100 + 500 = 600, and the VAT is 16 + 80 = 96.
        Timbrado.Subtotal = "600" : Timbrado.Descuento = "0" : Timbrado.IVA = "96" : Timbrado.IEPS = "0" : Timbrado.Total = "696"
        Dim Partidas As DataTable = Timbrado.dtPartidas
        For Each C As String In {"CODIGO", "DESCRIPCION", "UMEDIDA"}
            Partidas.Columns.Add(C)
        Next
        For Each C As String In {"CANTIDAD", "PRECIONETO", "%DESCTO", "DESCTO", "%IVA", "%IEPS", "PRECIOSINIMP", "PRECIOCONDESC", "SUBTOTAL", "IEPS", "IVA", "TOTAL"}
            Partidas.Columns.Add(C, GetType(Double))
        Next
        ' The cells follow the column order: the three text columns, then CANTIDAD, PRECIONETO,
        ' %DESCTO, DESCTO and %IVA 16. The computed columns start at 0.
        Partidas.Rows.Add("P1", "TORNILLO", "PZA", 10, 11.6, 0, 0, 16, 0, 0, 0, 0, 0, 0, 0)
        Partidas.Rows.Add("P2", "SERVICIO DE INSTALACION", "SERV", 1, 580, 0, 0, 16, 0, 0, 0, 0, 0, 0, 0)
        Return Timbrado
    End Function

    Public Shared Sub Aceptar(ByVal F As Form, ByVal Forma As Integer)
        ' A Forma of -1 leaves no payment form selected, which is the case SinFormaDePagoNoTimbra
        ' relies on.
        Control(Of ComboBox)(F, "cboForma").SelectedIndex = Forma
        Control(Of ComboBox)(F, "cboUSOCFDI").SelectedIndex = 2
        Control(Of Button)(F, "btnAceptar").PerformClick()
    End Sub

    <Fact>
    Public Sub TimbraLaFacturaYGuardaSuXmlConElUUID()
        Dim Timbrado = Factura("101")
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) Aceptar(F, 0))

        Dim Archivo As String = Path.Combine(E.Xml, "A101.xml")
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        Dim Xml = XDocument.Load(Archivo)
        Dim Tfd = Xml.Descendants(XName.Get("TimbreFiscalDigital", "http://www.sat.gob.mx/TimbreFiscalDigital")).Single()
        ' The UUID in the stamp's TimbreFiscalDigital must equal the one saved for A 101.
        Assert.Equal(Tfd.Attribute("UUID").Value, E.Escalar("SELECT UUID FROM CFDI WHERE SERIE='A' AND FOLIO=101"))
        Assert.Equal("UNIVERSIDAD ROBOTICA ESPAÑOLA", Xml.Descendants(XName.Get("Receptor", "http://www.sat.gob.mx/cfd/4")).Single().Attribute("Nombre").Value)
        Assert.True(CBool(Timbrado.Ok))
    End Sub

    <Fact>
    Public Sub ImprimeLaFacturaTimbradaConSuQR()
        ' the printed form's layout: its picture shows the QR the form writes beside the program
        Dim Formato As String = Path.Combine(E.Csd.Folder, "CFDI.rpt")
        ' The layout is a single Imagen line naming QR.jpg.
        File.WriteAllText(Formato, "Imagen=""QR.jpg""")
        ' the reports' data folder at the root, as an installer makes it
        Directory.CreateDirectory(Path.GetPathRoot(BaseDePrueba.Carpeta) & "XML")
        Dim Pdf As String = Path.Combine(E.Xml, "A103.pdf")
        ' The wait on the preview is bounded to 20 seconds from here.
        Dim Limite As Date = Now.AddSeconds(20)
        Dim Timbrado = Factura("103")
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar,
            Sub(F)
                Aceptar(F, 0)
                Control(Of Button)(F, "btnImprimir").PerformClick()
            End Sub,
            Function(D)
                ' The function answers True for frmRuta after filling it in, and False for any
                ' dialog other than frmContenedor.
                If D.Name = "frmRuta" Then
                    Control(Of ClassLibrary1.UserControl1)(D, "txtFormato").Texto = Formato
                    Control(Of Button)(D, "btnAceptar").PerformClick()
                    Return True
                End If
                ' the preview writes the PDF on its timer; it is closed once the PDF is there
                Return D.Name = "frmContenedor" AndAlso Not File.Exists(Pdf) AndAlso Now < Limite
            End Function)

        Assert.True(File.Exists(Pdf), String.Join(" | ", Mensajes))
        ' Code page 28591 maps each byte to one character, so the PDF's binary streams read
        ' without loss. The /Subtype/Image marker of an embedded picture can then be searched as
        ' plain text.
        Assert.Contains("/Subtype/Image", File.ReadAllText(Pdf, Text.Encoding.GetEncoding(28591)))
    End Sub

    <Fact>
    Public Sub SinFormaDePagoNoTimbra()
        Dim Timbrado = Factura("102")
        ' -1 clears cboForma before Aceptar clicks, so the form should refuse to stamp.
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) Aceptar(F, -1))

        Assert.Contains(Mensajes, Function(M) M.Contains("Debe seleccionar el método de pago."))
        Assert.False(File.Exists(Path.Combine(E.Xml, "A102.xml")))
    End Sub
End Class

''' <summary>One company, database and PAC stand-in for every test here.</summary>
<CollectionDefinition("PAC")>
Public Class ColeccionPAC
    Implements ICollectionFixture(Of Empresa)
End Class
