' Builds a period global invoice of two tickets in memory and stamps it through
' clsTimbrado.MostrarPeriodos and frmTimbradoPeriodo40. One test checks the rows the stamp saves
' in CFDI_PART. The other points the PAC address at a closed port and checks that nothing is
' stamped. The PAC collection shares one Empresa fixture among these tests, and the constructor
' turns CFDI40 on before each test.
Imports System.IO
Imports Xunit

''' <summary>frmTimbradoPeriodo40 (the period's global invoice, clsTimbrado.MostrarPeriodos) on discounts and a PAC that does not answer.</summary>
<Collection("PAC")>
Public Class TimbradoPeriodo40Tests
    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
    End Sub

    ''' <summary>The global invoice of serie GV with one 0% ticket of 50 (its discount given) and one 16% ticket of 100.</summary>
    Private Shared Function Global40(ByVal Folio As String, ByVal DescuentoT0 As Double) As clsCFDI.clsTimbrado
        ' The columns are added with no type, so every cell is a string.
        Dim Partidas As New DataTable
        For Each C As String In {"CODIGO", "CANTIDAD", "UMEDIDA", "DESCRIPCION", "T0", "T16", "DESCTOT0", "DESCTOT16", "IEPS", "IVA", "TOTAL", "%IEPS", "%IVA", "CLAVEPRODSERV", "CLAVEUNIDAD", "BASE8", "BASE6", "IEPS8", "IEPS6", "002", "003"}
            Partidas.Columns.Add(C)
        Next
        ' Ticket T-51 is 50 at 0% carrying its discount. With DescuentoT0 5 its TOTAL is 45, which
        ' the first test reads back from the database.
        Partidas.Rows.Add("T-51", 1, "ACT", "TICKET 51", 50, 0, DescuentoT0, 0, 0, 0, 50 - DescuentoT0, 0, 0, "01010101", "ACT", 0, 0, 0, 0, "", "")
        Partidas.Rows.Add("T-52", 1, "ACT", "TICKET 52", 0, 100, 0, 0, 0, 16, 116, 0, 16, "01010101", "ACT", 0, 0, 0, 0, "", "")
        ' The header figures follow the rows. With DescuentoT0 5 this gives Subtotal 145,
        ' Descuento 5 and Total 161, that is 150 of lines plus 16 of VAT from T-52, less 5.
        Return New clsCFDI.clsTimbrado With {.FacturaPeriodo = True, .TipoComprobante = clsCFDI.clsTimbrado.tipoTimbrado.ingreso, .Cliente = "MOSTR",
            .Serie = "GV", .Folio = Folio, .Vendedor = "", .FechaVenc = "", .ListaPrecio = "1", .Subtotal = CStr(150 - DescuentoT0), .Descuento = CStr(DescuentoT0),
            .IVA = "16", .IEPS = "0", .Total = CStr(166 - DescuentoT0), .dtPartidas = Partidas}
    End Function

    Private Shared Sub Aceptar(ByVal F As Form)
        ' Fixed indexes make both tests submit the form with the same periodicity and payment
        ' form.
        Control(Of ComboBox)(F, "cboPeriodicidad").SelectedIndex = 4
        Control(Of ComboBox)(F, "cboForma").SelectedIndex = 0
        Control(Of Button)(F, "btnAceptar").PerformClick()
    End Sub

    <Fact>
    Public Sub DescuentoDeUnTicketATasaCero_SeGuardaRestado()
        Dim Timbrado = Global40("1", 5)
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbradoPeriodo40)(AddressOf Timbrado.MostrarPeriodos, AddressOf Aceptar)

        Assert.True(File.Exists(Path.Combine(E.Xml, "GV1.xml")), String.Join(" | ", Mensajes))
        ' The ticket's code is found in TXTLIBRE1, which ties the saved line back to T-51.
        Dim Sql As String = "SELECT {0} FROM CFDI_PART INNER JOIN CFDI ON CFDI.ID=CFDI_PART.IDCFDI WHERE CFDI.SERIE='GV' AND CFDI.FOLIO=1 AND CFDI_PART.TXTLIBRE1='T-51'"
        ' The line amount and the unit price are both stored as 50 less the discount of 5.
        Assert.Equal(45D, CDec(E.Escalar(String.Format(Sql, "CFDI_PART.IMPORTECD"))))
        Assert.Equal(45D, CDec(E.Escalar(String.Format(Sql, "CFDI_PART.PRECIOUNICD"))))
    End Sub

    <Fact>
    Public Sub PacSinRespuesta_AvisaYNoTimbra()
        ' The settings are reached by reflection on the clsCFDI assembly. Their Default instance
        ' is shared, so the URL is restored in Finally for the tests that follow.
        Dim Ajustes As Configuration.SettingsBase = GetType(clsCFDI.clsTimbrado).Assembly.GetType("clsCFDI.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Dim Url As String = Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService")
        ' Nothing listens on port 1 of the loopback address, so the call to the PAC fails at once.
        Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService") = "http://127.0.0.1:1/WSForcogsaService"
        Try
            ' Folio 2 keeps this check apart from the GV1.xml written by the other test.
            Dim Timbrado = Global40("2", 0)
            Dim Mensajes = Manejar(Of clsCFDI.frmTimbradoPeriodo40)(AddressOf Timbrado.MostrarPeriodos, AddressOf Aceptar)

            Assert.Contains(Mensajes, Function(M) M.Contains("Error al timbrar"))
            Assert.False(File.Exists(Path.Combine(E.Xml, "GV2.xml")))
        Finally
            Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService") = Url
        End Try
    End Sub
End Class
