' Stamps an invoice XML through a web service, then stores, prints and exports the result for this
' form. Timbrado loads temp.xml from RutaXML through GetXmlString, which also derives the output
' name from the Serie and Folio attributes. The stamped document is saved under that name, and
' GrabaDatosCFDI and LeerAtributo read the stamp fields back from that file, so the name built by
' GetXmlString must match txtSerie plus txtFolio. GrabaDatosCFDI writes header and item rows to
' the database and locks the form's inputs; btnImprimir then builds the QR image, reads the saved
' rows back into a DataSet written as XML, and hands it to the report class.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Text
Imports System.Security.Cryptography
Imports clsCFDI.mx.facturacfdi.v33
Imports System.Drawing.Imaging
Imports System.Data.SqlClient

Partial Public Class frmTimbrado40
    Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '' F U N C I O N    T I M B R A D O     3.3    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function Timbrado() As Boolean
        ' Returns True only after the stamp service gives back a non-empty document; every early
        ' exit leaves the default False and puts the reason in txtMensaje. Success also saves the
        ' stamped file, persists it through GrabaDatosCFDI and, when configured, runs Adenda.
        Dim DatosEnviadosTimbrar As String
        Timbrado = False
        Dim xmlTimbrado As String

        txtMensaje.Text = ""

        DatosEnviadosTimbrar = ""
        ' The unsigned input is always temp.xml in RutaXML; it is deleted below only after a
        ' successful stamp, so a failed attempt leaves it in place for another try.
        DatosEnviadosTimbrar = DatosEnviadosTimbrar & RutaXML & "\temp.xml"
        ' Besides returning the document text, GetXmlString sets nombreDelArchivoXMLTimbrado to
        ' Serie plus Folio, which escribirResultado and the path built below depend on.
        xmlTimbrado = GetXmlString(DatosEnviadosTimbrar)

        ' An empty string means GetXmlString already reported an unreadable or missing file.
        If xmlTimbrado.Trim.Length = 0 Then Exit Function

        Dim wsTimbra As WSForcogsaService = New WSForcogsaService
        Dim timbr As wsTimbradoResponse
        Try
            ' Authentication must come first because Timbrar takes the token from this response;
            ' an error in either call is shown and the method returns False.
            Dim resp As wsAutenticarResponse = wsTimbra.Autenticar(USUARIOWS, CONTRASEÑAWS)
            timbr = wsTimbra.Timbrar(xmlTimbrado, resp.token)
        Catch ex As Exception
            txtMensaje.Text = ex.Message
            Exit Function
        End Try


        Console.Write(timbr.cfdi)
        txtMensaje.Text = timbr.cfdi
        ' strXML is kept even when the stamp fails, and GrabaDatosCFDI later stores it in the XML
        ' column.
        strXML = timbr.cfdi

        ' The service signals failure by an empty or null cfdi, with the reason in mensaje.
        If Not timbr.cfdi Is Nothing AndAlso timbr.cfdi.Trim.Length > 0 Then

            txtMensaje.Text = ">>> TIMBRADO CORRECTO :" + nombreDelArchivoXMLTimbrado + vbCrLf
            txtMensaje.Text += timbr.cfdi
            strXML = timbr.cfdi
            Dim xdoc As XDocument = XDocument.Parse(timbr.cfdi)

            ' Writes the stamped document to RutaXML using the Serie plus Folio name, replacing
            ' any earlier file with that name.
            escribirResultado(xdoc)


            ' From here the field holds the full file path instead of Serie plus Folio, since
            ' LeerAtributo needs a path to load.
            nombreDelArchivoXMLTimbrado = RutaXML + "\" + nombreDelArchivoXMLTimbrado + ".xml"
            txtUUID.Text = LeerAtributo("UUID", nombreDelArchivoXMLTimbrado)
            File.Delete(DatosEnviadosTimbrar)
            ' The result is set before saving to the database; an exception from GrabaDatosCFDI or
            ' Adenda is not caught here.
            Timbrado = True

            GrabaDatosCFDI()

            ' The FACTURARA key in the DATOS section of Conf.ini, defaulting to False, gates both
            ' Adenda and the two consignment columns added in GrabaDatosCFDI.
            Dim PuedeFacturarAdenda As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FACTURARA", False)
            If PuedeFacturarAdenda = True Then
                Adenda()
            End If


        Else
            ' On failure the service message replaces the document text and is also shown in a
            ' message box.
            txtMensaje.Text = timbr.mensaje
            Dim mxdoc As XDeclaration = New XDeclaration("1.0", "utf-8", "yes")
            Dim Validacion As XDocument = New XDocument(mxdoc, New XElement("Error", New XElement("Mensaje", timbr.mensaje)))

            MsgBox(timbr.mensaje)

        End If

    End Function

    ''' <summary>
    ''' Only malformed XML and a missing file are caught, each returning an empty string; the root
    ''' element must carry Serie and Folio attributes, otherwise reading them raises an exception.
    ''' For Serie "A" and Folio "125" the output name becomes "A125".
    ''' </summary>
    Private Function GetXmlString(ByVal strFile As String) As String
        Dim doc As XmlDocument = New XmlDocument

        Try
            doc.Load(strFile)
        Catch ex As XmlException
            Console.WriteLine(ex.Message)
            txtMensaje.Text = "El archivo temp.xml no es valido: " + ex.Message
            Return ""

        Catch f As IO.FileNotFoundException
            txtMensaje.Text = f.Message
            Return ""
        End Try

        Dim Serie As String = doc.DocumentElement.Attributes("Serie").InnerText
        Dim Folio As String = doc.DocumentElement.Attributes("Folio").InnerText

        nombreDelArchivoXMLTimbrado = Serie + Folio

        ' The document is re-serialised into memory so it can be sent as one string to the stamp
        ' service.
        Dim sr As StringWriter = New StringWriter
        Dim xw As XmlTextWriter = New XmlTextWriter(sr)

        doc.WriteTo(xw)

        Return sr.ToString

    End Function


    ''' <summary>
    ''' Saves the stamped result in RutaXML under nombreDelArchivoXMLTimbrado and records that path
    ''' in the Path field, which GrabaDatosCFDI later rebuilds from the serie and folio text boxes.
    ''' </summary>
    Private Sub escribirResultado(ByVal document As XDocument)

        Me.Path = RutaXML + "\\" + nombreDelArchivoXMLTimbrado + ".xml"

        document.Save(Me.Path)
    End Sub

    ''' <summary>
    ''' Reads the stamp fields back from the saved file, fills one header row and one row per grid
    ''' item, saves them through GrabaDocto, marks the source invoice as stamped and locks the form
    ''' so the document cannot be edited or stamped again.
    ''' </summary>
    Private Sub GrabaDatosCFDI()
        Dim Doto As clsDocto.clsDocto
        Dim objConexion As ClsConexiones.clsConexiones
        Dim tablas As clsCrearTablas.clsCrearTablas
        Dim Conn As SqlConnection
        Dim Registro As DataRow
        Dim DatosPartidas As DataRow
        Dim TablaCabeza As DataTable
        Dim TablaPartidas As DataTable

        ' This path must match the file escribirResultado wrote, which holds when the text boxes
        ' equal the Serie and Folio attributes of temp.xml.
        Path = RutaXML + "\" + txtSerie.Texto + txtFolio.Texto + ".xml"

        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        txtUUID.Text = strUUID
        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)
        noCertificado = Certificado(Path)

        tablas = New clsCrearTablas.clsCrearTablas
        ' CFDI40 supplies the header table layout; the columns filled below must exist in it,
        ' apart from the two consignment columns added only when FACTURARA is on.
        TablaCabeza = tablas.CFDI40(False, False)


        Dim PuedeFacturarAdenda As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FACTURARA", False)

        If PuedeFacturarAdenda = True Then
            TablaCabeza.Columns.Add("CONSIGNADOA")
            TablaCabeza.Columns.Add("DIRECCIONCONSIGNACION")
        End If
        Registro = TablaCabeza.NewRow
        Registro.Item("ADUANANOMBRE") = Cliente
        Registro.Item("CLIENTE") = Cliente
        Registro.Item("TipoComprobante") = cboTipoDocto.Text
        Registro.Item("SERIE") = txtSerie.Texto
        Registro.Item("FOLIO") = txtFolio.Texto
        Registro.Item("STATUS") = 1
        Registro.Item("ST") = "A"
        Registro.Item("FECHAHORA") = txtFecha.Texto
        Registro.Item("CERTIFICADO") = noCertificado
        Registro.Item("CONDICIONESPAGO") = ""
        Registro.Item("FORMAPAGO") = cboForma.Text
        If optUnaSola.Checked = True Then
            ' The payment method is stored as text with its code in brackets, chosen by the
            ' single-payment radio button; any other state counts as deferred.
            Registro.Item("METODOPAGO") = "[PUE] Pago en una sola exhibición"
        Else
            Registro.Item("METODOPAGO") = "[PPD] Pago en parcialidades o diferido"
        End If
        Registro.Item("CADENAORIGINAL") = CadenaOriginal
        Registro.Item("SELLODIGITAL") = SelloDigital
        Registro.Item("PORCENTDESC") = 0
        Registro.Item("SUBTOTALAD") = txtSubTotalAntes.Valor
        Registro.Item("IMPORTEDESC") = txtDescuento.Valor
        ' Subtotal after discount is computed here rather than read: 1000 before and 50 discount
        ' stores 950.
        Registro.Item("SUBTOTALDD") = txtSubTotalAntes.Valor - txtDescuento.Valor
        Registro.Item("IVA") = txtIVA.Valor
        Registro.Item("IEPS") = txtIEPS.Valor
        Registro.Item("TOTAL") = txtTotal.Valor
        ' The pending balance starts equal to the total.
        Registro.Item("REMANENTE") = txtTotal.Valor
        Registro.Item("RECEPRFC") = txtRFCCliente.Texto
        Registro.Item("RECEPNOMBRE") = txtNombreCliente.Texto
        Registro.Item("RECEPCALLE") = txtCalleCliente.Texto
        Registro.Item("RECEPNUMEXT") = txtNoExtCliente.Texto
        Registro.Item("RECEPNUMINT") = txtNoIntCliente.Texto
        Registro.Item("RECEPCOLONIA") = txtColoniaCliente.Texto
        Registro.Item("RECEPLOCALIDAD") = txtLocalidadCliente.Texto
        Registro.Item("RECEPREFERENCIA") = txtReferenciaCliente.Texto
        Registro.Item("RECEPMUNICIPIO") = txtMunicipioCliente.Texto
        Registro.Item("RECEPESTADO") = txtEstadoCliente.Texto
        Registro.Item("RECEPPAIS") = "MEXICO"
        Registro.Item("RECEPCODPOS") = txtCPCliente.Texto
        Registro.Item("REGIMENCLIENTE") = txtRegimenCliente.Texto
        Registro.Item("EMISORRFC") = txtRFC.Texto
        Registro.Item("EMISORNOMBRE") = txtNombreRazon.Texto
        Registro.Item("EMISORCALLE") = txtCalle.Texto
        Registro.Item("EMISORNUMEXT") = txtNoExterior.Texto
        Registro.Item("EMISORNUMINT") = txtNoInterior.Texto
        Registro.Item("EMISORCOLONIA") = txtColonia.Texto
        Registro.Item("EMISORLOCALIDAD") = txtLocalidad.Texto
        Registro.Item("EMISORREFERENCIA") = txtReferencia.Texto
        Registro.Item("EMISORMUNICIPIO") = txtMunicipio.Texto
        Registro.Item("EMISORESTADO") = txtEstado.Texto
        Registro.Item("EMISORPAIS") = "MEXICO"
        Registro.Item("EMISORCODPOS") = txtCP.Texto
        Registro.Item("XML") = strXML
        Registro.Item("UUID") = strUUID
        Registro.Item("fechaTimbrado") = fechaTimbrado
        Registro.Item("SELLOCFD") = strSelloCFD
        Registro.Item("CETIFICADOSAT") = strCertificadoSAT
        Registro.Item("SelloSAT") = strSelloSAT
        Registro.Item("RET_IVA") = txtRetencionIVA.Valor
        Registro.Item("RET_ISR") = txtRetencionISR.Valor
        Registro.Item("PRET_IVA") = txtPRetIVA.Valor
        Registro.Item("PRET_ISR") = txtPRetISR.Valor
        Registro.Item("FECHA") = Date.Now
        Registro.Item("OBSERVACIONES") = Observaciones
        ' An empty FechaVenc falls back to the current time, so the due date is never left null.
        If Len(FechaVenc) > 0 Then
            Registro.Item("FECHA_VENC") = FechaVenc
        Else
            Registro.Item("FECHA_VENC") = Date.Now
        End If

        Registro.Item("LIBRETXT1") = ListaPrecio
        Registro.Item("LIBRENUM1") = txtTipoCambio.Valor
        ' Kept as yyyyMMdd text and passed to the report class as its date in btnImprimir.
        Me.FechaEmisionTimbrado = Date.Now.ToString("yyyyMMdd")
        Registro.Item("CTAPAGO") = txtCtaPago.Texto
        Registro.Item("RFCPROVCERTIF") = RfcProvCertif
        Registro.Item("USOCFDI") = Me.ClaveUSO(cboUSOCFDI.SelectedIndex)
        Registro.Item("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
        ' Assumes the combo text begins with a bracketed three-character code: for "[XYZ] Nombre"
        ' the code is characters 2 to 4, "XYZ", and the description starts at character 7,
        ' "Nombre".
        Registro.Item("REGIMEN") = Mid(Me.cboRegimen.Text, 2, 3)
        Registro.Item("DESCRIPCIONREGIMEN") = Mid(Me.cboRegimen.Text, 7)
        Registro.Item("UUIDRELACIONADO") = txtUUIDRelacion.Texto
        Registro.Item("CTAPAGO") = Mid(Me.cboRelacion.Text, 1, 2)
        ' Same bracket layout as the regime: "[XYZ] Text" stores "XYZ".
        Registro.Item("MONEDA") = Mid(Me.cboMoneda.Text, 2, 3)

        If PuedeFacturarAdenda = True Then
            Registro.Item("CONSIGNADOA") = NombreSucursal
            Registro.Item("DIRECCIONCONSIGNACION") = DireccionSucursal
        End If

        TablaCabeza.Rows.Add(Registro)

        ' Item rows are read top to bottom and the first row with an empty CANTIDAD ends the loop,
        ' so anything below a blank row is not saved.
        TablaPartidas = tablas.CFDIPart
        For I As Integer = 0 To gridPartidas.Rows.Count - 1
            If Len(gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, I).Value) = 0 Then
                Exit For
            End If
            DatosPartidas = TablaPartidas.NewRow
            DatosPartidas.Item("CANTIDAD") = gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, I).Value
            DatosPartidas.Item("UNIDAD") = gridPartidas.Item(gridPartidas.Columns("UMEDIDA").Index, I).Value
            DatosPartidas.Item("CODIGO") = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, I).Value
            DatosPartidas.Item("PORC_IVA") = gridPartidas.Item(gridPartidas.Columns("%IVA").Index, I).Value
            DatosPartidas.Item("PORC_IEPS") = gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, I).Value
            DatosPartidas.Item("DESCRIPCION") = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, I).Value
            ' Monetary columns go through Trunca with 2 decimal places; CDbl raises an error if a
            ' cell is empty or not numeric.
            DatosPartidas.Item("PRECIOUNISD") = Trunca(CDbl(gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, I).Value), 2)
            DatosPartidas.Item("IMPORTESD") = Trunca(CDbl(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, I).Value), 2)
            DatosPartidas.Item("PRECIOUNICD") = Trunca(CDbl(Me.gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, I).Value), 2)

            ' The discounted line amount is recomputed as discounted unit price times quantity
            ' rather than read from the grid: 12.345 times 3 gives 37.035 before Trunca.
            DatosPartidas.Item("IMPORTECD") = Trunca(CDbl(Me.gridPartidas.Item("PRECIOCONDESC", I).Value * Me.gridPartidas.Item("CANTIDAD", I).Value), 2)
            DatosPartidas.Item("DESCUENTO_PORC") = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, I).Value

            DatosPartidas.Item("CLAVEPRODSERV") = gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, I).Value
            DatosPartidas.Item("CLAVEUNIDAD") = gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, I).Value

            DatosPartidas.Item("IMPORTEIVA") = Trunca(CDbl(gridPartidas.Item(gridPartidas.Columns("IVA").Index, I).Value), 2)
            DatosPartidas.Item("IMPORTEIEPS") = Trunca(CDbl(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, I).Value), 2)
            TablaPartidas.Rows.Add(DatosPartidas)

        Next

        Doto = New clsDocto.clsDocto
        Conn = New SqlConnection
        objConexion = New ClsConexiones.clsConexiones
        objConexion.Conexion(Conn)
        ' GrabaDocto writes both tables under the "CFDI" type on the open connection; the returned
        ' id is not used further here.
        Dim IdDocumento As Long = Doto.GrabaDocto(TablaCabeza, TablaPartidas, "CFDI", Conn)

        Dim Rs As DataTable
        Dim Renglon As DataRow
        Dim NumDocto As Long
        Dim strSQL = "Update Facturas_cab set cfdi=1"

        ' The originating invoice, found by serie and folio, is flagged as stamped and given the
        ' UUID; quotes are doubled so the values fit inside SQL string literals, and Val turns the
        ' folio text into a number.
        objConexion.EjecutaSQL("UPDATE FACTURAS_CAB SET CFDI=1, UUID='" & Replace(txtUUID.Text, "'", "''") & "' " & _
                               " WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & Val(txtFolio.Texto), Conn)
        Conn.Close()
        Doto = Nothing
        ' After saving, only printing remains available; the payment, use, relation and preview
        ' controls are frozen to match what was stamped.
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        cboForma.Enabled = False
        cboUSOCFDI.Enabled = False
        optUnaSola.Enabled = False
        optParcialidades.Enabled = False
        cboRelacion.Enabled = False
        txtUUIDRelacion.Enabled = False
        chkPrevio.Enabled = False


    End Sub

    ''' <summary>
    ''' Returns the named attribute of tfd:TimbreFiscalDigital inside cfdi:Complemento of the first
    ''' cfdi:Comprobante. With several Complemento elements the last one wins; an empty path or no
    ''' Complemento returns Nothing, a missing attribute returns an empty string, and a Complemento
    ''' without that child raises an exception.
    ''' </summary>
    Private Function LeerAtributo(ByVal Atributo As String, ByVal Path As String) As String
        If Not String.IsNullOrEmpty(Path) Then
            Dim doc As New System.Xml.XmlDocument()
            doc.Load(Path)

            Dim nodeListComprobantes As XmlNodeList = doc.GetElementsByTagName("cfdi:Comprobante")
            Dim nodeListComplementos As XmlNodeList = DirectCast(nodeListComprobantes(0), XmlElement).GetElementsByTagName("cfdi:Complemento")
            If nodeListComplementos.Count >= 1 Then
                For Each xmlComplemento As XmlElement In nodeListComplementos
                    LeerAtributo = xmlComplemento("tfd:TimbreFiscalDigital").GetAttribute(Atributo)
                Next
            End If

        End If

    End Function

    ''' <summary>
    ''' Reads NoCertificado from the root element of the saved file; the attribute must exist.
    ''' </summary>
    Private Function Certificado(ByVal Path As String) As String
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(Path)
        Certificado = doc.DocumentElement.Attributes("NoCertificado").InnerText

    End Function
    ''' <summary>
    ''' Returns the last eight characters of the stored seal: for length 344 it starts at 337 and
    ''' takes 337 to 344. The seal needs at least eight characters, since a start below 1 makes Mid
    ''' raise an error.
    ''' </summary>
    Private Function DameSello()
        DameSello = Mid(strSelloCFD, Len(strSelloCFD) - 7)

    End Function
    ''' <summary>
    ''' Formats the amount with six decimals and pads zeros on the left, one more than the position
    ''' of the decimal point. For 1234.5 the text is "1234.500000", the point is at 5, so six zeros
    ''' give "0000001234.500000".
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        Dim Pos As String
        DameTotal = Format(Monto, "##########.000000")

        ' Pos is declared as String, so the number is stored as text and converted back when used
        ' as the loop limit.
        Pos = InStr(DameTotal, ".") + 1

        For I As Integer = 1 To Pos
            DameTotal = "0" & DameTotal
        Next

    End Function

    Private Sub GeneraQR()
        Dim textoQR As String
        ' The verification text joins the UUID, both RFCs, the padded total from DameTotal and the
        ' seal tail from DameSello, so txtUUID and the seal must already be filled, as they are
        ' after GrabaDatosCFDI.
        textoQR = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" + txtUUID.Text + "&re=" + txtRFC.Texto + _
        "&rr=" + txtRFCCliente.Texto + "&tt=" + DameTotal(txtTotal.Valor) + "&fe=" + CStr(DameSello())
        txtTextoQR.Text = textoQR
        ' Index 1 selects the "Medio (15%)" entry, which the Select Case below maps to level M.
        lsNivelCorreccion.SelectedIndex = 1 ' nivel 15%
        txtEscalaPixel.Text = 4 ' valor por defecto

        pColorFondo.BackColor = System.Drawing.Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = System.Drawing.Color.FromArgb(colorQR)

        If txtEscalaPixel.Text.Trim = "" Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", MsgBoxStyle.Information)
            txtEscalaPixel.Focus()
            Exit Sub
        End If

        ' A zero or non-numeric scale is reset to 4; Integer.Parse below still requires the text
        ' to be a plain integer.
        If Val(txtEscalaPixel.Text) = 0 Then
            txtEscalaPixel.Text = 4
        End If

        ' inicio de proceso de generación
        Dim objQRC As New ThoughtWorks.QRCode.Codec.QRCodeEncoder

        objQRC.QRCodeEncodeMode = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE
        objQRC.QRCodeScale = Integer.Parse(txtEscalaPixel.Text)

        ' Any text not listed leaves the encoder's own default level.
        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)"
                objQRC.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.L
            Case "Medio (15%)"
                objQRC.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.M
            Case "Alto (25%)"
                objQRC.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.Q
            Case "Muy alto (30%)"
                objQRC.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.H

        End Select

        objQRC.QRCodeVersion = 0
        objQRC.QRCodeBackgroundColor = System.Drawing.Color.FromArgb(colorFondoQR)
        objQRC.QRCodeForegroundColor = System.Drawing.Color.FromArgb(colorQR)

        Try

            ' When checked, the text is encoded as UTF-8 bytes; otherwise the encoder's default
            ' encoding is used.
            If opForzarUTF.Checked = True Then
                imgQR.Image = objQRC.Encode(txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else
                imgQR.Image = objQRC.Encode(txtTextoQR.Text)

            End If
            ' Each run overwrites QR.jpg in the application folder; errors are only shown, so
            ' printing continues even without a new image.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), Imaging.ImageFormat.Jpeg)

        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a report format, regenerates the QR image, exports the stored header and
    ''' items of this serie and folio to an XML file with schema, then hands that file, the client's
    ''' email and the invoice data to the report class.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim Conn As SqlClient.SqlConnection
        Dim Ruta As String
        Dim Dt As DataTable
        Dim objConexion As ClsConexiones.clsConexiones
        Dim objDb As clsProcedures.clsProcedures
        Dim Renglon As DataRow
        Dim NumDocto As Long
        Dim Formulario As frmRuta
        Dim FormatoRuta As String
        Dim ID As Long
        Dim EmailCliente As String

        Formulario = New frmRuta
        Formulario.ShowDialog()

        ' Cancelling the format dialog stops before any work is done.
        If Formulario.Ok = False Then
            Formulario = Nothing
            Exit Sub
        Else
            FormatoRuta = Formulario.Formato
            Formulario = Nothing
        End If

        Me.Cursor = Cursors.WaitCursor

        GeneraQR()
        objConexion = New ClsConexiones.clsConexiones
        Conn = New SqlClient.SqlConnection

        ' If the connection cannot be opened the cursor is restored and nothing is printed.
        If objConexion.Conexion(Conn) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim ds As DataSet = New DataSet
        Dim Archivo As String
        Archivo = "SELECT     dbo.CFDI.*, dbo.CLIENTES.* " & _
                             "FROM   dbo.CFDI INNER JOIN  dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE " & _
                             " WHERE CFDI.SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND CFDI.FOLIO=" & Val(txtFolio.Texto)

        Dim Tabla As DataTable
        Dim dr As DataRow
        Tabla = New DataTable

        Tabla = objConexion.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & Val(txtFolio.Texto), Conn)
        ' The CFDI row must already exist, as GrabaDatosCFDI creates it; with no match Rows(0)
        ' raises an error.
        dr = Tabla.Rows(0)
        ID = dr(0)

        ' Both queries run as one batch, so Fill creates two tables in order, renamed below to
        ' CABEZA and PARTIDAS for the report. The inner joins drop any item whose code has no
        ' inventory, product key or unit match.
        Archivo = Archivo + ";SELECT     TOP (100) PERCENT dbo.CLAVEPRODSERV.DESCRIPCION AS DESCRIPCIONCLAVESAT, dbo.UNIDADES.NOMBRE AS DESCRIPCIONUNIDADSAT, " & _
                  "dbo.CFDI_PART.CANTIDAD, dbo.CFDI_PART.UNIDAD, " & _
                        " dbo.CFDI_PART.CODIGO, dbo.CFDI_PART.IMPUESTO, dbo.CFDI_PART.PRECIOUNISD, dbo.CFDI_PART.IMPORTESD, dbo.CFDI_PART.PRECIOUNICD, dbo.CFDI_PART.IMPORTECD, " & _
                  " dbo.CFDI_PART.DESCRIPCION, dbo.CFDI_PART.IEPS, dbo.CFDI_PART.CLAVEPRODSERV, dbo.CFDI_PART.CLAVEUNIDAD, dbo.CFDI_PART.IMPORTEIVA, dbo.CFDI_PART.IMPORTEIEPS, " & _
                        "dbo.CFDI_PART.TXTLIBRE1, dbo.CFDI_PART.NUMLIBRE1, dbo.CFDI_PART.NUMLIBRE2, " & _
                        " dbo.CFDI_PART.PORC_IVA, dbo.CFDI_PART.PORC_IEPS, dbo.CFDI_PART.DESCUENTO_PORC, dbo.INVENTARIO.UMEDIDA, dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.P_IEPS, dbo.INVENTARIO.LINEA, dbo.INVENTARIO.MARCA, " & _
                        "dbo.INVENTARIO.PROVEEDOR, dbo.INVENTARIO.ROTACION, dbo.INVENTARIO.CLASIFICACION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.PRECIO2, " & _
                        "dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, dbo.INVENTARIO.PRECIO6, dbo.INVENTARIO.PRECIO7, dbo.INVENTARIO.PRECIO8 " & _
                            " FROM         dbo.CFDI_PART INNER JOIN  dbo.INVENTARIO ON dbo.CFDI_PART.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN " & _
                        " dbo.CLAVEPRODSERV ON dbo.INVENTARIO.CLAVEPRODSERV = dbo.CLAVEPRODSERV.CLAVE INNER JOIN " & _
                        " dbo.UNIDADES ON dbo.INVENTARIO.CLAVEUNIDAD = dbo.UNIDADES.CLAVE " & _
                            " WHERE dbo.CFDI_PART.IDCFDI=" & CStr(ID) & " ORDER BY dbo.CFDI_PART.IDCFDI"

        Dim da As New SqlClient.SqlDataAdapter(Archivo, Conn)
        da.Fill(ds)
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"

        Ruta = AppPath()
        ' Keeps only the root of AppPath, e.g. "D:\" becomes "D:\XML\CFDI.xml". The
        ' assignment above is replaced.
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\CFDI.xml"


        ' WriteSchema keeps column types in the file so the report can read it back with the same
        ' structure.
        ds.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default
        Conn.Close()
        objDb = New clsProcedures.clsProcedures
        ' The client email is lower-cased before it goes to the report class with Exportar on.
        EmailCliente = objDb.BuscaEmail(Cliente)
        EmailCliente = LCase(EmailCliente)
        objDb = Nothing

        Dim ImpCot As New ReportesImpresiones.clsReportesImpresiones
        ImpCot.Exportar = True
        ImpCot.EmailCliente = EmailCliente
        ImpCot.Serie = txtSerie.Texto
        ImpCot.Folio = txtFolio.Texto
        ImpCot.Monto = txtTotal.Valor
        ImpCot.Emisor = txtRFC.Texto
        ImpCot.Receptor = txtRFCCliente.Texto
        ImpCot.Fecha = Me.FechaEmisionTimbrado
        ImpCot.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Fijo
        ImpCot.SeleccionFormato(FormatoRuta, Ruta)


        ImpCot = Nothing
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Works as a one-shot delay: the timer turns itself off, then shows the third tab.
        Me.Timer1.Enabled = False
        tabControl.SelectTab(2)
    End Sub
    Private Sub optUnaSola_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUnaSola.CheckedChanged
        ' Choosing single payment clears the payment form selection while it is still editable, so
        ' the user must choose one again.
        If optUnaSola.Checked = True Then
            If cboForma.Enabled = True Then
                cboForma.SelectedIndex = -1

            End If
        End If

    End Sub

    Private Sub optParcialidades_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optParcialidades.CheckedChanged

        ' Choosing installments selects the last payment form in the list while the combo is
        ' editable.
        If optParcialidades.Checked = True Then
            If cboForma.Enabled = True Then
                cboForma.SelectedIndex = cboForma.Items.Count - 1

            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the configured RFC, certificate, key and XML paths and web service user, with the
    ''' password masked.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox("RFC: " + RFC + vbCrLf + "RUTA CER: " + rutaCertificado + vbCrLf + _
               "RUTAKEY: " + rutaKey + "RUTAXML: " + RutaXML + "USER: " + USUARIOWS + "PASS: ********")
    End Sub

    ''' <summary>
    ''' Lets the user pick a previous UUID of the current client; the field changes only if the
    ''' dialog ends with Ok.
    ''' </summary>
    Private Sub txtUUIDRelacion_btnClick() Handles txtUUIDRelacion.btnClick
        Dim frmAyudaUUUID As New frmAyudaUUID
        frmAyudaUUUID.Cliente = Cliente
        frmAyudaUUUID.NombreCliente = Me.txtNombreCliente.Texto
        frmAyudaUUUID.ShowDialog()
        If frmAyudaUUUID.Ok = True Then
            txtUUIDRelacion.Texto = frmAyudaUUUID.UUID
        End If
    End Sub

    Private Sub txtUUIDRelacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUUIDRelacion.Load

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Opens the online help page through AyudaF1.
        AyudaF1("https://renrero.com.mx/cfdi-40/")
    End Sub

    Public Sub AyudaF1(ByVal Ruta As String)
        Dim DirActual As String
        'Obtenemos el directorio en el que nos encontramos
        DirActual = System.IO.Directory.GetCurrentDirectory().ToString()
        ' Process.Start with an address opens it in the system's default handler.
        Process.Start(Ruta)
    End Sub
End Class
