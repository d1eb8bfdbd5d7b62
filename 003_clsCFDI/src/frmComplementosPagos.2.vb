' Builds and stamps an electronic payment receipt (CFDI with a payments complement) from the
' form's fields and grid. ComprobanteBasico40 is the main path: it fills a Pagos20 facade with
' issuer, receiver and one payment, then for each selected grid row calls CalculoIVA to split that
' invoice's payment into a 16% base, a 0% base and IVA, and accumulates payment-level totals. It
' writes temp.xml and then either only registers data, if the final Serie+Folio file already
' exists, or calls Timbrado. Timbrado depends on GetXmlString to set nombreDelArchivoXMLTimbrado
' before escribirResultado and the UUID lookup use it. Path, RutaXML, Editar and Ok are form state
' shared across these methods.
Imports System.Data.SqlClient
Partial Public Class frmComplementosPagos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Certificate path, key path and key password below are passed to the P00Setup call of both
    ''' facades.
    ''' </summary>
    Private Shared rutaCertificado As String = "C:\Certificado\aaa010101aaa_csd_03.cer"
    Private Shared rutaKey As String = "C:\Certificado\aaa010101aaa_csd_03.key"
    Private Shared passwordKey As String = "<CONTRASEÑA_LLAVE_PRIVADA>"

    ''' <summary>
    ''' Shared across instances; ComprobanteBasico replaces it with a fresh facade on each call,
    ''' while ComprobanteBasico40 uses its own local facade instead.
    ''' </summary>
    Private Shared factura As QuasaRo.FachadaCfdv33 = New QuasaRo.FachadaCfdv33

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs)

        Try
            ' If no row is current, the resulting exception is swallowed by the empty Catch and
            ' nothing is removed.
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Grid.Rows.Remove(Grid.CurrentRow)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub IniciaGrid()

        ' Columns are cleared as well as rows, so calling this again rebuilds the six text columns
        ' from scratch before rebinding the grid.
        dtG.Rows.Clear()
        dtG.Columns.Clear()

        With dtG
            .Columns.Add("SERIE")
            .Columns.Add("FOLIO")
            .Columns.Add("UUID")
            .Columns.Add("TOTAL")
            .Columns.Add("SALDO")
            .Columns.Add("ABONO")
        End With

        Grid.DataSource = dtG

        Grid.Refresh()

    End Sub

    ''' <summary>
    ''' Four fixed decimals and no group separator, using the current culture's decimal mark: 1234.5
    ''' gives "1234.5000" and 0 gives "0.0000".
    ''' </summary>
    Public Function FormaTEO(ByVal Cadena As Double) As String
        Return Cadena.ToString("###0.0000")
    End Function


    ''' <summary>
    ''' Fills the version 3.3 facade with zero totals, a fixed currency and receipt type, and one
    ''' fixed concept; returns True only if every facade call succeeds, otherwise shows the error
    ''' and returns False.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean

        Dim Salida As Boolean = False

        Dim ImpuestosRetenidos As Decimal?
        Dim ImpuestosTrasladados As Decimal?
        Dim ConceptoA As QuasaRo.Cfdv33.ComprobanteConcepto

        Dim Serie As String = txtSeriePago.Texto
        Dim Folio As String = txtFolioPago.Texto
        Dim Fecha As String = txtFecha.Texto
        Dim MotivoDescuento As String = Nothing
        Dim FormaPago As String = Nothing
        Dim SubTotal As String = FormaTEO(0)
        Dim CondicionesPago As String = Nothing
        Dim Moneda = "XXX"
        Dim TipoCambio = "1.00"
        Dim Total As String = FormaTEO(0)
        Dim TipoDeComprobante = "P"
        Dim MetodoPago = ""
        Dim LugarExpedicion = txtCP.Texto
        Dim Confirmacion = ""

        Dim EmisorRfc = txtRFC.Texto
        Dim EmisorNombre = txtNombreRazon.Texto
        ' Takes three characters starting at the second character of the combo text, so a code
        ' preceded by one character comes out alone.
        Dim EmisorRegimenFiscal As String = Mid(cboRegimen.Text, 2, 3)

        Dim ReceptorRfc = txtRFCCliente.Texto
        Dim ReceptorNombre = txtNombreCliente.Texto
        Dim ReceptorUsoCFDI = "P01"
        Dim ClienteCodigoPostal = ""
        Dim ClienteDomicilio = ""

        Try
            factura = New QuasaRo.FachadaCfdv33

            factura.P00Setup(2, 2, 2, rutaCertificado, rutaKey, passwordKey)

            factura.P01DatosGenerales(Serie, Folio, Fecha, MotivoDescuento, FormaPago, SubTotal, CondicionesPago, Moneda, TipoCambio, Total, TipoDeComprobante, MetodoPago, LugarExpedicion, Confirmacion)
            factura.P03Emisor(EmisorRfc, EmisorNombre, EmisorRegimenFiscal)
            factura.P04Receptor(ReceptorRfc, ReceptorNombre, ClienteCodigoPostal, ClienteDomicilio, ReceptorUsoCFDI)

            ConceptoA = factura.P05ConceptosAgregar("84111506", "", "1.00", "ACT", "", "Pago", "0.00", "0.00", Nothing)
            Salida = True

        Catch exC As Exception
            MsgBox(Err.Description)
        End Try

        Return Salida

    End Function

    ''' <summary>
    ''' Splits a payment on one invoice in proportion to that invoice's taxed and untaxed parts,
    ''' reading the invoice's TOTAL and IVA from the CFDI table through its own connection.
    ''' </summary>
    Friend Shared Function CalculoIVA(ByVal Serie As String, ByVal Folio As String, ByVal Abono As Double) As sIVAS

        'Variables Generales
        Dim T0 As Double
        Dim T16 As Double
        Dim Impuesto As Double

        'Variables para Calculo del IVA
        Dim Total As Double
        Dim TotalIVA As Double
        Dim Factor As Double
        Dim Deducible As Double

        'Objetos de salida
        Dim DatosIVAS As sIVAS

        'Conecta a la DB
        Dim ConectaDB As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim ConectaTemporal As New SqlConnection

        ConectaDB.Conexion(ConectaTemporal)

        ' The query escapes single quotes in Serie and passes Folio through Val, so "12A" becomes
        ' 12 and a non-numeric folio becomes 0.
        Dim DatosFactura As New DataTable

        'Consulta los datos de la factura para realizar el calculo del IVA
        DatosFactura = ConectaDB.LeerSQL("SELECT TOTAL, IVA FROM CFDI WHERE SERIE='" & Replace(Serie, "'", "''") & "' AND FOLIO=" & Val(Folio), ConectaTemporal)

        ' The connection is closed as soon as the rows are read; the DataTable keeps the data for
        ' the rest of the calculation.
        ConectaTemporal.Close()

        ' Expects at least one matching row; an empty result raises an exception to the caller.
        Total = DatosFactura(0)("TOTAL")
        TotalIVA = DatosFactura(0)("IVA")

        Total = Math.Round(Total, 2)

        TotalIVA = Math.Round(TotalIVA, 2)

        'Calcula la base gravada al 16%
        Deducible = ((TotalIVA * 1000) / 160)

        ' Deducible is the base taxed at 16% (IVA / 0.16) and Impuesto the remainder of the total,
        ' i.e. the 0% base; for TOTAL 1500 and IVA 160, Deducible is 1000 and Impuesto 340.
        Impuesto = Total - Deducible - TotalIVA

        ' The payment's share of the total, truncated (not rounded) to six decimals: paying 100 of
        ' 300 gives 0.333333; paying 750 of 1500 gives 0.5.
        Factor = Math.Truncate((Abono / Total) * 1000000) / 1000000

        'Redondea las bases
        Deducible = Math.Round(Deducible, 2)
        Impuesto = Math.Round(Impuesto, 2)

        'Calcula el monto para el abono, pero en proporción a los impuestos que se aplicaron
        'Abono T0
        T0 = Impuesto * Factor

        'Abono T16
        T16 = Deducible * Factor

        ' With factor 0.5 on the bases above, T0 is 170.00 and T16 is 500.00, each rounded to
        ' cents.
        T0 = Math.Round(T0, 2)
        T16 = Math.Round(T16, 2)

        'Abono Proporcional de la tasa 16%
        TotalIVA = (T16 * 0.16)

        ' IVA on the paid 16% base, e.g. 500.00 * 0.16 = 80.00.
        TotalIVA = Math.Round(TotalIVA, 2)

        ' A 0% share of one cent or less is treated as zero so no 0% line is emitted for it.
        If T0 <= 0.01 Then
            T0 = 0
            Impuesto = 0
        End If

        'Asigna los datos al objeto Antes de Retornar
        DatosIVAS.AbonoT0 = T0
        ' These three values are what ComprobanteBasico40 adds to the payment-level totals and tax
        ' lines.
        DatosIVAS.AbonoT16 = T16
        DatosIVAS.AbonoIVA = TotalIVA

        'Retorna los datos del cálculo
        Return DatosIVAS

    End Function

    ''' <summary>
    ''' Builds the version 4.0 payment receipt; the facade calls run in order setup, general data,
    ''' issuer, receiver, payment, related documents, payment taxes, totals, generate.
    ''' </summary>
    Private Function ComprobanteBasico40() As Boolean

        Dim Salida As Boolean = False

        Dim Serie As String = txtSeriePago.Texto
        Dim Folio As String = txtFolioPago.Texto
        Dim Fecha As Date = CDate(txtFecha.Texto)

        Dim LugarExpedicion As String = txtCP.Texto

        Dim EmisorRfc As String = txtRFC.Texto
        Dim EmisorNombre As String = txtNombreRazon.Texto
        ' Same three-character extraction as in ComprobanteBasico.
        Dim EmisorRegimenFiscal As String = Mid(cboRegimen.Text, 2, 3)

        Dim ReceptorRfc As String = txtRFCCliente.Texto
        Dim ReceptorNombre As String = txtNombreCliente.Texto
        Dim ReceptorUsoCFDI As String = "CP01"
        Dim ClienteCodigoPostal As String = txtCPCliente.Texto
        Dim ClienteRegimen As String = txtRegimenCliente.Texto

        Dim Pago As Decimal

        Dim ImpuestoTrasladado As Decimal
        Dim AbonoOtras As Decimal

        Dim ImporteIVA As Decimal
        AbonoOtras = 0
        Dim IdPago As String
        ImporteIVA = 0D

        Dim factura = New FenlaTix.Complementos.Comprobante.Pagos20.FachadaCfdi40Pagos20
        factura.P00Setup(rutaCertificado, rutaKey, passwordKey)
        factura.P01DatosGenerales(Serie, Folio, Fecha, LugarExpedicion, "")
        factura.P02Emisor(EmisorRfc, EmisorNombre, EmisorRegimenFiscal, "")
        factura.P03Receptor(ReceptorRfc, ReceptorNombre, ClienteCodigoPostal, "", "", ClienteRegimen, ReceptorUsoCFDI)

        ' The returned IdPago identifies this payment in every later related-document and tax
        ' call; the payment form is the first two characters of the combo text.
        IdPago = factura.P04Pago(auxFechaPago, Mid(cboForma.Text, 1, 2), "MXN", 1, 0, "", "", "", "", "", "", "", Nothing, "", Nothing)

        ' ------ AGREGAR PAGOS ------------------------
        ImpuestoTrasladado = 0D
        ImporteIVA = 0D

        Dim consecutivo As String
        Dim SaldoAnt As Decimal
        Dim AbonoFac As Decimal
        Dim SerieFac As String
        Dim FolioFac As String
        Dim Remanente As Decimal
        Dim IdDoc As String

        Pago = 0D
        ' Cada renglón
        For i As Integer = 0 To Grid.Rows.Count - 1

            ' Rows with an empty SEL cell are skipped; all others become related documents of the
            ' single payment.
            If Not Grid.Rows(i).Cells("SEL").Value = Nothing Then

                IdDoc = Grid.Rows(i).Cells("UUID").Value
                SerieFac = Grid.Rows(i).Cells("SERIE").Value
                FolioFac = Grid.Rows(i).Cells("FOLIO").Value
                ' Installment number is the previous count plus one, so a PARCIALIDAD of 2 yields
                ' "3".
                consecutivo = CStr(Grid.Rows(i).Cells("PARCIALIDAD").Value + 1)
                SaldoAnt = Grid.Rows(i).Cells("REMANENTE").Value
                AbonoFac = Grid.Rows(i).Cells("ABONO").Value

                SaldoAnt = Math.Round(SaldoAnt, 2)
                AbonoFac = Math.Round(AbonoFac, 2)

                ' Both amounts are rounded to cents first, so a prior balance of 1160.00 paid with
                ' 580.00 leaves 580.00.
                Remanente = SaldoAnt - AbonoFac

                Dim DatosIVAS As sIVAS = CalculoIVA(SerieFac, FolioFac, AbonoFac)

                ' Per-invoice results are summed into the payment-level 0% base, 16% base, IVA and
                ' total paid used after the loop.
                AbonoOtras += DatosIVAS.AbonoT0
                ImpuestoTrasladado += DatosIVAS.AbonoT16
                ImporteIVA += DatosIVAS.AbonoIVA
                Pago += AbonoFac

                ' When an invoice has no 16% base, one cent is placed on this row and on the
                ' running 16% total, so the check below always adds a 16% transfer line for the
                ' row.
                If DatosIVAS.AbonoT16 = 0 Then
                    DatosIVAS.AbonoT16 = 0.01
                    ImpuestoTrasladado += 0.01
                End If

                ' Relacionar Documento
                factura.P05DoctoRelacionado(IdPago, IdDoc, SerieFac, FolioFac, "MXN", 1, consecutivo, SaldoAnt, AbonoFac, Remanente, "02")

                ' Each related document gets a 16% transfer line and, if it has a 0% share, a
                ' separate 0% line, mirroring the split from CalculoIVA.
                If DatosIVAS.AbonoT16 > 0 Then
                    ' IVA trasladado tasa 16%

                    factura.P05DoctoRelacionadoImpuestoTraslado(IdPago, IdDoc, DatosIVAS.AbonoT16, "002", "Tasa", "0.160000", DatosIVAS.AbonoIVA)

                End If

                If DatosIVAS.AbonoT0 > 0 Then
                    ' IVA trasladado tasa 0%

                    factura.P05DoctoRelacionadoImpuestoTraslado(IdPago, IdDoc, DatosIVAS.AbonoT0, "002", "Tasa", "0.000000", 0)

                End If

            End If

        Next

        ' Payment-level transfers repeat the per-document split using the accumulated sums, so the
        ' two levels carry the same amounts.
        If ImpuestoTrasladado > 0 Then
            factura.P06ImpuestosTraslados(IdPago, ImpuestoTrasladado, "002", "Tasa", "0.160000", ImporteIVA)

        End If
        If AbonoOtras > 0 Then
            factura.P06ImpuestosTraslados(IdPago, AbonoOtras, "002", "Tasa", "0.000000", 0)
        End If

        ' Totals pass the 16% base, its IVA, the 0% base and Pago, the sum of all rounded abonos.
        factura.P07Totales(0, 0, 0, ImpuestoTrasladado, ImporteIVA, 0, 0, AbonoOtras, 0, 0, Pago)

        ' Timbrado reads "temp.xml" from the same folder.
        Path = RutaXML & "\temp.xml"
        Dim XmlGenerado As String = factura.P08GenerarCfdi(Path)


        ' The final file name is Serie plus Folio, the same name GetXmlString derives from the
        ' generated XML, so an existing file means this receipt was already stamped.
        Path = RutaXML & "\" & txtSeriePago.Texto + txtFolioPago.Texto + ".xml"

        ' Validar que el archivo no exista, lo remplazaría con uno nuevo. es posible que exista, cuando el timbrado haya sido exitoso pero por algún motivo no se registraron los datos del CFDI en SQL
        If System.IO.File.Exists(Path) Then
            ' Declining stops here without stamping or registering anything.
            If Not Mensaje.Mensaje("Ya existe el archivo " + Path + vbNewLine + "No es posible sobre escribir un CFDI", "¿Deseas continuar?", True, True, True) Then
                Exit Function
            End If

            Mensaje.Mensaje("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.", "", True, False, True)
            GrabaDatosCFDI()

            ' Payment fields are locked after registration so the recorded receipt cannot be
            ' edited from this form; Editar and Ok flag the completed state.
            txtFechaPago.Enabled = False
            lblCtaOrigen.Enabled = False
            cboCtaOrigen.Enabled = False
            btnCuentaOrigen.Enabled = False
            lblNumOperacion.Enabled = False
            txtNumOperacion.Enabled = False
            lblCtaDestino.Enabled = False
            cboCtaDestino.Enabled = False
            btnCuentaDestino.Enabled = False
            cboForma.Enabled = False
            txtUUID.Enabled = False
            txtCliente.Enabled = False
            Editar = True
            Mensaje.Mensaje("Datos de CFDI Registrados con éxito.", "", True, False, True)

            Ok = True
            Exit Function
        End If

        ' The cursor is restored before the stamping service call.
        Me.Cursor = Cursors.Default
        If Timbrado() Then
            txtFechaPago.Enabled = False
            lblCtaOrigen.Enabled = False
            cboCtaOrigen.Enabled = False
            btnCuentaOrigen.Enabled = False
            lblNumOperacion.Enabled = False
            txtNumOperacion.Enabled = False
            lblCtaDestino.Enabled = False
            cboCtaDestino.Enabled = False
            btnCuentaDestino.Enabled = False

            txtUUID.Enabled = False
            txtCliente.Enabled = False

            cboForma.Enabled = False
            Editar = True
            Ok = True

            Mensaje.Mensaje("CFDI Generado con Éxito", "", True, False, True)
        Else
            ' On failure the form stays editable and Editar and Ok are left unchanged.
            Mensaje.Mensaje("Error al timbrar, intenta más tarde.", "", True, False, True)
        End If

        Return Salida

    End Function

    ''' <summary>
    ''' Reads temp.xml, sends it to the stamping service, and on success saves the stamped XML,
    ''' shows its UUID, deletes temp.xml and registers the data; returns True only on that success
    ''' path.
    ''' </summary>
    Private Function Timbrado() As Boolean
        Dim Result = False
        txtArea.Text = ""
        Dim NombreArchivoXML As String
        Dim DocumentoDeRespuestaXML As XDocument
        Dim XmlComprobante As String
        NombreArchivoXML = ""
        NombreArchivoXML = NombreArchivoXML & RutaXML & "\temp.xml"
        ' An empty string means the file could not be loaded; GetXmlString has already written the
        ' reason to txtArea and the function returns False.
        XmlComprobante = GetXmlString(NombreArchivoXML)
        If XmlComprobante.Trim.Length = 0 Then
        Else
            Dim servicioTimbrado = New mx.facturacfdi.v33.WSForcogsaService()

            Dim respuesta As mx.facturacfdi.v33.wsTimbradoResponse
            Try
                ' Authentication and stamping run in one Try; any exception from either shows its
                ' message and returns False.
                Dim credenciales = servicioTimbrado.Autenticar(USUARIOWS, CONTRASEÑAWS)
                respuesta = servicioTimbrado.Timbrar(XmlComprobante, credenciales.token)
            Catch ex As Exception
                txtArea.Text = ex.Message
                Return Result
            End Try
            Console.Write(respuesta.cfdi)
            strXML = respuesta.cfdi
            ' A non-empty cfdi in the response is the only success signal; otherwise the service's
            ' message is reported.
            If respuesta.cfdi IsNot Nothing AndAlso respuesta.cfdi.Trim.Length > 0 Then
                txtArea.Text = ">>> TIMBRADO CORRECTO: " & nombreDelArchivoXMLTimbrado & vbNewLine
                txtArea.Text &= respuesta.cfdi

                DocumentoDeRespuestaXML = XDocument.Parse(respuesta.cfdi)

                ' Must run before the next line, because it builds its path from the bare
                ' Serie+Folio name, which the next line turns into a full path.
                escribirResultado(DocumentoDeRespuestaXML)

                nombreDelArchivoXMLTimbrado = RutaXML & "\" & nombreDelArchivoXMLTimbrado & ".xml"

                ' The UUID is read back from the saved stamped file, not from the in-memory
                ' response.
                txtUUID.Text = LeerAtributo("UUID", nombreDelArchivoXMLTimbrado)

                ' temp.xml is removed only after the stamped file is saved, so a failed stamp
                ' leaves it for the next attempt.
                System.IO.File.Delete(NombreArchivoXML)
                Result = True

                GrabaDatosCFDI()

            Else

                ' The service message goes to both txtArea and a message box; Result stays False.
                txtArea.Text = respuesta.mensaje

                Dim xdeclaration As XDeclaration = New XDeclaration("1.0", "utf-8", "yes")

                DocumentoDeRespuestaXML = New XDocument(xdeclaration, New XElement("Error", New XElement("Mensaje", respuesta.mensaje)))

                MsgBox(respuesta.mensaje)
            End If
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Loads the generated XML, records Serie+Folio as the stamped file name, and returns the
    ''' document re-serialised as a string, or an empty string on a parse or missing-file error.
    ''' </summary>
    Private Function GetXmlString(ByVal strFile As String) As String
        Dim XmlTexto As String = ""


        Dim objXml As New Xml.XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while loading.
        objXml.XmlResolver = Nothing
        Try
            objXml.Load(strFile)
        Catch xmlException As System.Xml.XmlException
            Console.WriteLine(xmlException.Message)
            txtArea.Text = "El archivo temp.xml no es valido: " & xmlException.Message
            XmlTexto = ""
            Return XmlTexto
        Catch fileException As System.IO.FileNotFoundException
            txtArea.Text = fileException.Message
            XmlTexto = ""
            Return XmlTexto
        End Try
        ' Both Serie and Folio attributes must exist on the root element; e.g. "P" and "15" give
        ' the name "P15".
        Dim SerieComprobante As String = objXml.DocumentElement.Attributes("Serie").InnerText
        Dim FolioComprobante As String = objXml.DocumentElement.Attributes("Folio").InnerText
        nombreDelArchivoXMLTimbrado = SerieComprobante & FolioComprobante
        Dim sw As New System.IO.StringWriter()
        Dim xw As New Xml.XmlTextWriter(sw)
        objXml.WriteTo(xw)
        XmlTexto = sw.ToString()


        Return XmlTexto
    End Function

    Private Sub escribirResultado(document As XDocument)

        ' Overwrites any file of the same name under RutaXML and leaves the shared Path pointing
        ' at it.
        Path = RutaXML & "\\" & nombreDelArchivoXMLTimbrado & ".xml"
        document.Save(Path)

    End Sub

    ''' <summary>
    ''' Maps a three-digit tax regime code to its description; any code not listed returns an empty
    ''' string.
    ''' </summary>
    Private Function DameRegimen(ByVal Regimen As String) As String

        Dim NombreRegimen As String = ""

        Select Case Regimen
            Case "601"
                NombreRegimen = "General de Ley Personas Morales"

            Case "603"
                NombreRegimen = "Personas Morales con Fines no Lucrativos"

            Case "605"
                NombreRegimen = "Sueldos y Salarios e Ingresos Asimilados a Salarios"

            Case "606"
                NombreRegimen = "Arrendamiento"

            Case "607"
                NombreRegimen = "Régimen de Enajenación o Adquisición de Bienes"

            Case "608"
                NombreRegimen = "Demás ingresos"

            Case "610"
                NombreRegimen = "Residentes en el Extranjero sin Establecimiento Permanente en México"

            Case "611"
                NombreRegimen = "Ingresos por Dividendos (socios y accionistas)"

            Case "612"
                NombreRegimen = "Personas Físicas con Actividades Empresariales y Profesionales"

            Case "614"
                NombreRegimen = "Ingresos por intereses"

            Case "615"
                NombreRegimen = "Régimen de los ingresos por obtención de premios"

            Case "616"
                NombreRegimen = "Sin obligaciones fiscales"

            Case "620"
                NombreRegimen = "Sociedades Cooperativas de Producción que optan por diferir sus ingresos"

            Case "621"
                NombreRegimen = "Incorporación Fiscal"

            Case "622"
                NombreRegimen = "Actividades Agrícolas, Ganaderas, Silvícolas y Pesqueras"

            Case "623"
                NombreRegimen = "Opcional para Grupos de Sociedades"


            Case "624"
                NombreRegimen = "Coordinados"

            Case "625"
                NombreRegimen = "Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas"

            Case "626"
                NombreRegimen = "Régimen Simplificado de Confianza"

        End Select

        Return NombreRegimen

    End Function

End Class
