' Stamps a CFDI 3.3 invoice through a web service, then stores and prints it. Timbrado reads
' temp.xml from RutaXML, sends it with a token from Autenticar, and saves the returned stamped XML
' as Serie+Folio.xml. It then hands off to GrabaDatosCFDI, which re-reads the stamp attributes
' from that file and writes header and line rows to the database. Printing comes later:
' btnImprimir_Click builds the verification QR, reads the stored header and lines back into a
' DataSet written as XML, and passes it to the report class. Form fields such as
' nombreDelArchivoXMLTimbrado, strXML, strUUID and FechaEmisionTimbrado carry state from stamping
' to saving and printing, so stamping must come first.
Imports clsCFDI.mx.facturacfdi.v33
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Drawing.Imaging
Imports ThoughtWorks.QRCode.Codec
Imports ClassLibrary1
Imports System.Security.Cryptography
Partial Public Class frmTimbrado33
    Inherits System.Windows.Forms.Form

    'clase usada
    Private Function Timbrado() As Boolean
        ' Returns True only when the service returned a non-empty CFDI. Every early exit leaves
        ' the default False: an unreadable temp.xml, an exception from Autenticar or Timbrar, or
        ' an empty response.
        Dim xmlTemp As String
        Dim cadena As String
        Dim auth As wsAutenticarResponse
        Dim logResp As wsTimbradoResponse
        Dim fac As WSForcogsaService
        Dim Ok As Boolean

        Ok = False
        txtArea.Text = ""
        cadena = ""
        ' Input is always temp.xml inside RutaXML. It is deleted only after a successful stamp, so
        ' a failed attempt can be retried with the same file.
        cadena = cadena & RutaXML & "\temp.xml"

        ' GetXmlString also sets nombreDelArchivoXMLTimbrado to Serie plus Folio. An empty result
        ' means the file was missing or not valid XML, and the message is already in txtArea.
        xmlTemp = GetXmlString(cadena)
        If xmlTemp.Trim.Length = 0 Then Exit Function



        fac = New WSForcogsaService


        Try
            ' The token from Autenticar is passed straight to Timbrar. Any exception from either
            ' call is shown in txtArea and stops the stamp.
            auth = fac.Autenticar(USUARIOWS, CONTRASEÑAWS)
            logResp = fac.Timbrar(xmlTemp, auth.token)
        Catch ex As Exception
            txtArea.Text = ex.Message
            Exit Function
        End Try
        Console.Write(logResp.cfdi)

        txtArea.Text = logResp.cfdi
        strXML = logResp.cfdi
        ' Success is judged only by a non-empty cfdi string. Otherwise the response's mensaje is
        ' shown, and nothing is written to disk or to the database.
        If Not logResp.cfdi Is Nothing AndAlso logResp.cfdi.Trim.Length > 0 Then
            txtArea.Text = ">>> TIMBRADO CORRECTO :" & nombreDelArchivoXMLTimbrado & vbCrLf
            txtArea.Text &= logResp.cfdi

            strXML = logResp.cfdi
            Dim document = XDocument.Parse(logResp.cfdi)
            ' escribirResultado must run before the next line. It builds the file name from the
            ' bare Serie+Folio value, which the next line replaces with a full path. For example,
            ' Serie A and Folio 15 is saved as A15.xml under RutaXML.
            escribirResultado(document)
            Me.nombreDelArchivoXMLTimbrado = RutaXML & "\" & nombreDelArchivoXMLTimbrado & ".xml"

            'NOMBRE DEL ARCHIVO TIMBRADO OBTENIDO DEL DOCUEMNTO CREADO DE SERIE Y FOLIO (VER METODO GETXML)
            txtUUID.Text = LeerAtributo("UUID", Me.nombreDelArchivoXMLTimbrado)
            ' The stamped file is already on disk, so the temporary input can be removed.
            ' GrabaDatosCFDI then re-reads that stamped file using Serie and Folio from the text
            ' boxes, so those must match the XML's attributes.
            File.Delete(cadena)
            Ok = True
            GrabaDatosCFDI()
        Else
            txtArea.Text = logResp.mensaje
            Dim xml = New XDocument(New XDeclaration("1.0", "utf-8", "yes"), New XElement("Error", New XElement("Mensaje", logResp.mensaje)))
            MsgBox(logResp.mensaje)
        End If
        Return Ok
    End Function
    Private Function GetXmlString(ByVal strFile As String) As String
        'clase usada
        Dim xmlToParse As New XmlDocument()
        ' Only XmlException and FileNotFoundException become an empty result. Other load errors,
        ' such as a missing directory, propagate out of Timbrado.
        Dim nodeDeRegreso As String
        Dim serie As String
        Dim folio As String
        Try
            xmlToParse.Load(strFile)
        Catch xmlEx As XmlException
            Console.WriteLine(xmlEx.Message)
            txtArea.Text = ("El archivo temp.xml no es valido: " & xmlEx.Message)
            Return ""
        Catch fileEx As FileNotFoundException
            txtArea.Text = fileEx.Message
            Return ""
        End Try
        ' Serie and Folio come from the root element's attributes. Their concatenation becomes the
        ' base name of the stamped file; for example, Serie F and Folio 102 give F102.
        serie = xmlToParse.DocumentElement.Attributes("Serie").InnerText
        folio = xmlToParse.DocumentElement.Attributes("Folio").InnerText
        nombreDelArchivoXMLTimbrado = serie & folio

        Dim stringWriter As New StringWriter()
        Dim xmlTextWriter As New XmlTextWriter(stringWriter)
        ' The loaded document is re-serialized through an XmlTextWriter over a StringWriter, so
        ' the text sent is the parsed document rather than the file read verbatim.
        xmlToParse.WriteTo(xmlTextWriter)
        nodeDeRegreso = stringWriter.ToString()
        Return nodeDeRegreso
    End Function

    Private Sub escribirResultado(ByVal document As XDocument)
        'CLASE USADA
        Me.Path = RutaXML & "\\" & nombreDelArchivoXMLTimbrado & ".xml"
        document.Save(Me.Path)
    End Sub

    Private Sub GrabaDatosCFDI()
        'clase usada
        Dim Conex As clsConexiones.clsConexiones
        ' Copies the stamp data and the on-screen invoice into one header row (Cx.CFDI) and one
        ' row per grid line (Cx.CFDIPart). It saves them together through GrabaDocto, flags the
        ' invoice as stamped in Facturas_cab, and locks the payment controls.
        Dim DTCab As DataTable
        Dim Cx As clsCrearTablas.clsCrearTablas
        Dim Cnn As SqlClient.SqlConnection
        Dim drCab As DataRow
        Dim drPart As DataRow
        Dim DTPart As DataTable
        'USADA ====================================
        Dim ID As Long
        Dim SQL As String
        Dim UUID As Boolean
        Dim I As Integer

        ' The stamped file's path is rebuilt from the text boxes, not from
        ' nombreDelArchivoXMLTimbrado, so both must yield the same Serie+Folio.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"


        ' Each LeerAtributo call reloads and reparses the whole file to read a single
        ' TimbreFiscalDigital attribute.
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        txtUUID.Text = strUUID

        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        Me.fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        Me.RfcProvCertif = LeerAtributo("RfcProvCertif", Path)

        ' NoCertificado comes from the Comprobante root, unlike the stamp values above, which come
        ' from the complement.
        noCertificado = Certificado(Path)

        'CREAMOS CABEZA DEL DOCUMENTO
        Cx = New clsCrearTablas.clsCrearTablas

        DTCab = Cx.CFDI(False, False)
        drCab = DTCab.NewRow
        drCab("ADUANANOMBRE") = Cliente
        drCab("CLIENTE") = Cliente
        drCab("TipoComprobante") = cboTipoDocto.Text
        drCab("SERIE") = txtSerie.Texto
        drCab("FOLIO") = txtFolio.Texto
        drCab("STATUS") = 1
        drCab("ST") = "A"
        drCab("FECHAHORA") = txtFecha.Texto

        drCab("CERTIFICADO") = noCertificado
        drCab("CONDICIONESPAGO") = txtCondicionesPago.Texto
        drCab("FORMAPAGO") = cboForma.Text
        ' The payment-method text follows the radio buttons: single payment maps to the PUE text,
        ' and anything else to PPD.
        If optUnaSola.Checked Then
            drCab("METODOPAGO") = "[PUE] Pago en una sola exhibición"
        Else
            drCab("METODOPAGO") = "[PPD] Pago en parcialidades o diferido"
        End If
        drCab("CADENAORIGINAL") = CadenaOriginal
        drCab("SELLODIGITAL") = SelloDigital
        drCab("PORCENTDESC") = 0
        drCab("SUBTOTALAD") = txtSubTotalAntes.Valor
        drCab("IMPORTEDESC") = txtDescuento.Valor
        ' Subtotal after discount is derived here; for example, 1000.00 before discount minus a
        ' 100.00 discount stores 900.00.
        drCab("SUBTOTALDD") = txtSubTotalAntes.Valor - txtDescuento.Valor
        drCab("IVA") = txtIVA.Valor
        drCab("IEPS") = txtIEPS.Valor
        drCab("TOTAL") = txtTotal.Valor
        ' The remaining balance starts equal to the total.
        drCab("REMANENTE") = txtTotal.Valor
        drCab("RECEPRFC") = txtRFCCliente.Texto
        drCab("RECEPNOMBRE") = txtNombreCliente.Texto
        drCab("RECEPCALLE") = txtCalleCliente.Texto
        drCab("RECEPNUMEXT") = txtNoExtCliente.Texto
        drCab("RECEPNUMINT") = txtNoIntCliente.Texto
        drCab("RECEPCOLONIA") = txtColoniaCliente.Texto
        drCab("RECEPLOCALIDAD") = txtLocalidadCliente.Texto
        drCab("RECEPREFERENCIA") = txtReferenciaCliente.Texto
        drCab("RECEPMUNICIPIO") = txtMunicipioCliente.Texto
        drCab("RECEPESTADO") = txtEstadoCliente.Texto
        drCab("RECEPPAIS") = "MEXICO"
        drCab("RECEPCODPOS") = txtCPCliente.Texto
        ' Issue-place columns are filled only when chkExpedicion is checked; otherwise they are
        ' left unset here.
        If chkExpedicion.Checked Then 'LugarExpedicion
            drCab("EXPIDECALLE") = txtCalleEmision.Texto
            drCab("EXPIDENUMEXT") = txtNoExteriorEmision.Texto
            drCab("EXPIDENUMINT") = txtNoInteriorEmision.Texto
            drCab("EXPIDECOLONIA") = txtColoniaEmision.Texto
            drCab("EXPIDELOCALIDAD") = txtLocalidadEmision.Texto
            drCab("EXPIDEREFERENCIA") = txtReferenciaEmision.Texto
            drCab("EXPIDEMUNICIPIO") = txtMunicipioEmision.Texto
            drCab("EXPIDEESTADO") = txtEstadoEmision.Texto
            drCab("EXPIDEPAIS") = "MEXICO"
            drCab("EXPIDECODPOS") = txtCPEmision.Texto
        End If
        drCab("EMISORRFC") = txtRFC.Texto
        drCab("EMISORNOMBRE") = txtNombreRazon.Texto
        drCab("EMISORCALLE") = txtCalle.Texto
        drCab("EMISORNUMEXT") = txtNoExterior.Texto
        drCab("EMISORNUMINT") = txtNoInterior.Texto
        drCab("EMISORCOLONIA") = txtColonia.Texto
        drCab("EMISORLOCALIDAD") = txtLocalidad.Texto
        drCab("EMISORREFERENCIA") = txtReferencia.Texto
        drCab("EMISORMUNICIPIO") = txtMunicipio.Texto
        drCab("EMISORESTADO") = txtEstado.Texto
        drCab("EMISORPAIS") = "MEXICO"
        drCab("EMISORCODPOS") = txtCP.Texto
        ' strXML holds the full stamped CFDI text that Timbrado received.
        drCab("XML") = strXML

        drCab("UUID") = strUUID
        drCab("fechaTimbrado") = fechaTimbrado
        drCab("SELLOCFD") = strSelloCFD
        drCab("CETIFICADOSAT") = strCertificadoSAT
        drCab("SelloSAT") = strSelloSAT

        drCab("FECHA") = Date.Now

        drCab("OBSERVACIONES") = Observaciones

        ' When no due date is given, the due date falls back to the current moment.
        If Len(FechaVenc) > 0 Then
            drCab("FECHA_VENC") = FechaVenc
        Else
            drCab("FECHA_VENC") = Date.Now
        End If
        drCab("LIBRETXT1") = ListaPrecio 'Para las condiciones 
        drCab("LIBRENUM1") = txtTipoCambio.Valor
        ' btnImprimir_Click passes this eight-digit yyyyMMdd string as the report date, so it only
        ' has a value once a document has been stored in this session.
        FechaEmisionTimbrado = Date.Now.ToString("yyyyMMdd")
        drCab("CTAPAGO") = txtCtaPago.Texto
        ' These columns are for 3.3 only. CTAPAGO, set above from txtCtaPago, is overwritten here
        ' with the first two characters of the relation type.
        If CFDI33 Then
            drCab("RFCPROVCERTIF") = Me.RfcProvCertif 'Solo para TFD 1.0 (Que actualmente no se usa)
            drCab("USOCFDI") = ClaveUSO(cboUSOCFDI.SelectedIndex)
            drCab("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
            ' Combo texts are sliced by position. For an entry like "[ABC] Text", Mid(…,2,3) gives
            ' ABC and Mid(…,7) gives Text. MONEDA uses the same three-character slice.
            drCab("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
            drCab("DESCRIPCIONREGIMEN") = Mid(cboRegimen.Text, 7)
            drCab("UUIDRELACIONADO") = txtUUIDRelacion.Texto
            drCab("CTAPAGO") = Mid(cboRelacion.Text, 1, 2) 'Tipo de relación
            drCab("MONEDA") = Mid(cboMoneda.Text, 2, 3)
        End If
        DTCab.Rows.Add(drCab)

        'CREAMOS DETALLE DEL DOCUMENTO
        DTPart = Cx.CFDIPart

        ' Lines are read in grid order, and reading stops at the first row whose CANTIDAD is
        ' empty, so rows after a blank one are not saved.
        For I = 0 To gridPartidas.Rows.Count - 1
            If Len(gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, I).Value) = 0 Then Exit For
            drPart = DTPart.NewRow
            drPart("CANTIDAD") = gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, I).Value
            drPart("UNIDAD") = gridPartidas.Item(gridPartidas.Columns("UMEDIDA").Index, I).Value
            drPart("CODIGO") = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, I).Value
            drPart("PORC_IVA") = gridPartidas.Item(gridPartidas.Columns("%IVA").Index, I).Value
            drPart("PORC_IEPS") = gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, I).Value
            drPart("DESCRIPCION") = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, I).Value
            ' Money values pass through Trunca with 2 decimals. IMPORTECD is not read from the
            ' grid; it is recomputed as discounted price times quantity before that step, e.g.
            ' 10.50 × 3 = 31.50.
            drPart("PRECIOUNISD") = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, I).Value, 2)
            drPart("IMPORTESD") = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, I).Value, 2)
            drPart("PRECIOUNICD") = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, I).Value, 2)
            drPart("IMPORTECD") = Trunca(gridPartidas.Item("PRECIOCONDESC", I).Value * gridPartidas.Item("CANTIDAD", I).Value, 2)
            drPart("DESCUENTO_PORC") = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, I).Value
            'SOLO PARA 3.3
            drPart("CLAVEPRODSERV") = gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, I).Value
            drPart("CLAVEUNIDAD") = gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, I).Value
            drPart("IMPORTEIVA") = Trunca(gridPartidas.Item(gridPartidas.Columns("IVA").Index, I).Value, 2)
            drPart("IMPORTEIEPS") = Trunca(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, I).Value, 2)

            DTPart.Rows.Add(drPart)
        Next
        Dim FactDAL As New clsDocto.clsDocto
        Cnn = New SqlClient.SqlConnection

        Conex = New clsConexiones.clsConexiones
        ' Conex.Conexion prepares Cnn. Header and lines are then written in a single GrabaDocto
        ' call under the "CFDI" type.
        Conex.Conexion(Cnn)

        'GRABAMOS EL DOCUMENTO
        ID = FactDAL.GrabaDocto(DTCab, DTPart, "CFDI", Cnn)
        ' Marks the sales record as stamped. The UUID is copied there too only when Conf.ini's
        ' DATOS/UUID key is true. Single quotes are doubled, and the folio goes through Val, so
        ' folio text 15 gives folio=15.
        SQL = "Update Facturas_cab set cfdi=1"
        UUID = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "UUID", False)
        If UUID Then
            SQL = SQL & ", UUID='" & Replace(txtUUID.Text, "'", "''") & "' "
        End If
        SQL = SQL & " WHERE Serie='" & Replace(txtSerie.Texto, "'", "''") _
            & "' and folio=" & Val(txtFolio.Texto)
        Conex.EjecutaSQL(SQL, Cnn)
        Cnn.Close()
        FactDAL = Nothing
        'DESHABILITAMOS BOTONES
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        Me.cboForma.Enabled = 0
        Me.txtCondicionesPago.Enabled = 0
        cboUSOCFDI.Enabled = 0
        optUnaSola.Enabled = 0
        optParcialidades.Enabled = 0

    End Sub

    Private Function LeerAtributo(ByVal Atributo As String, ByVal Path As String) As String
        'clase usada

        If Not String.IsNullOrEmpty(Path) Then
            ' Takes the first cfdi:Comprobante, loops over its cfdi:Complemento elements, and
            ' reads the attribute from each one's tfd:TimbreFiscalDigital child; with several
            ' complements, the last one wins. Names are matched with these exact prefixes. An
            ' empty path or no complement returns Nothing, and a missing attribute gives an empty
            ' string.
            Dim xmlDoc = New XmlDocument()
            xmlDoc.Load(Path)
            Dim nodeList As XmlNodeList = xmlDoc.GetElementsByTagName("cfdi:Comprobante")
            Dim ComplementoList As XmlNodeList = DirectCast(nodeList(0), XmlElement).GetElementsByTagName("cfdi:Complemento")
            If ComplementoList.Count >= 1 Then
                For Each Complemento As XmlElement In ComplementoList
                    Dim TimbreFiscalDigital As XmlElement = Complemento("tfd:TimbreFiscalDigital")
                    LeerAtributo = TimbreFiscalDigital.GetAttribute(Atributo)

                Next

            End If
        End If
    End Function

    Private Function Certificado(ByVal Path As String) As String
        ' Reads NoCertificado from the root element of the given file, so that attribute must be
        ' present.
        Dim xmlDoc = New XmlDocument()
        xmlDoc.Load(Path)

        Dim rootNode = xmlDoc.DocumentElement

        Certificado = rootNode.Attributes("NoCertificado").InnerText

    End Function
    ''' <summary>
    ''' Returns the last eight characters of strSelloCFD, because Mid starts at position Len−7. For
    ''' example, a 20-character seal yields characters 13 to 20. The seal must be at least eight
    ''' characters long.
    ''' </summary>
    Private Function DameSello()
        'clase usada
        DameSello = Mid(strSelloCFD, Len(strSelloCFD) - 7)
    End Function


    ''' <summary>
    ''' Formats with six decimals, then prepends as many zeros as the decimal point's position plus
    ''' one. For example, 1234.5 becomes 1234.500000; the point is at 5, so six zeros give
    ''' 0000001234.500000.
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        'clase usada
        Dim Total As String
        Dim Pos As String
        Total = Format(Monto, "##########.000000")
        Pos = InStr(Total, ".") + 1
        For I As Integer = 1 To Pos
            Total = "0" & Total
        Next I
        DameTotal = Total
    End Function
    ''' <summary>
    ''' Builds the verification text from the UUID, issuer RFC, receiver RFC, padded total and the
    ''' seal's last eight characters. It resets the QR options to fixed values and encodes the
    ''' image. On any encoding error the image is set to Nothing, which btnImprimir_Click treats as
    ''' failure.
    ''' </summary>
    Private Sub GeneraQR()
        'clase usada
        Dim info As String
        'USADA
        info = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" & txtUUID.Text & "&re=" & txtRFC.Texto & "&rr=" & txtRFCCliente.Texto & "&tt=" & DameTotal(txtTotal.Valor) & "&fe=" & DameSello()
        txtTextoQR.Text = info
        ' Index 1 of the level list is selected every time. The Select Case below matches on item
        ' text, so if no text matches, the encoder keeps its own default level.
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4
        Me.pColorFondo.BackColor = Color.FromArgb(Me.colorFondoQR)

        Me.pColorQR.BackColor = Color.FromArgb(Me.colorQR)


        ' A scale that Val reads as zero is reset to 4 before Int32.Parse uses it.
        If (txtEscalaPixel.Text.Trim = "") Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", MsgBoxStyle.Information)
            txtEscalaPixel.Focus()
            Exit Sub
        Else
            If Val(txtEscalaPixel.Text) = 0 Then
                txtEscalaPixel.Text = 4
            End If
        End If
        Dim encoder = New QRCodeEncoder()
        encoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        encoder.QRCodeScale = Int32.Parse(txtEscalaPixel.Text)
        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
            Case "Medio (15%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M
            Case "Alto (25%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            Case "Muy alto (30%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.H
        End Select
        encoder.QRCodeVersion = 0
        encoder.QRCodeBackgroundColor = System.Drawing.Color.FromArgb(Me.colorFondoQR)
        encoder.QRCodeForegroundColor = System.Drawing.Color.FromArgb(Me.colorQR)
        Try
            ' opForzarUTF selects UTF-8 encoding of the text; otherwise the encoder's default is
            ' used.
            If opForzarUTF.Checked Then
                imgQR.Image = encoder.Encode(Me.txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else
                imgQR.Image = encoder.Encode(Me.txtTextoQR.Text)
            End If
            ' Saved as QR.jpg in the application folder on every generation, replacing the
            ' previous file.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), ImageFormat.Jpeg)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            imgQR.Image = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Requires the document to be stamped and saved already. It looks up the CFDI row by Serie and
    ''' Folio and reads Rows(0), so a missing row raises an error.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        'clase usada
        Dim Ok As Boolean
        Dim frm As New frmRuta
        Dim Formato As String
        Dim Path As String
        Dim Conex As clsConexiones.clsConexiones
        Dim ID As Long
        Dim Cnn As SqlClient.SqlConnection
        Dim SQL As String
        Dim DTDatos As DataSet
        Dim DTCab As DataTable
        Dim Da As SqlClient.SqlDataAdapter
        Dim dr As DataRow

        ' frmRuta supplies the print format. Cancelling (Ok False) ends the handler here, before
        ' anything is generated.
        frm.ShowDialog()
        Ok = frm.Ok

        If Not Ok Then
            frm = Nothing
            Exit Sub
        End If

        Formato = frm.Formato
        frm = Nothing

        Me.Cursor = Cursors.WaitCursor

        ' Clearing the image first lets the Nothing check below detect a failed GeneraQR.
        imgQR.Image = Nothing
        GeneraQR()
        If imgQR.Image Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Conex = New clsConexiones.clsConexiones
        Cnn = New SqlClient.SqlConnection
        If Not Conex.Conexion(Cnn) Then
            Exit Sub
        End If
        Try
        DTDatos = New DataSet


        ' The header query joins CFDI with CLIENTES on the client key. The lines query is appended
        ' after the ID lookup because it needs the CFDI ID.
        SQL = "SELECT" & _
" dbo.CFDI.*, dbo.CLIENTES.*" & _
" FROM  " & _
" dbo.CFDI INNER JOIN" & _
" dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE" & _
" WHERE CFDI.SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND CFDI.FOLIO=" & Val(txtFolio.Texto)

        DTCab = New DataTable
        DTCab = Conex.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & Val(txtFolio.Texto), Cnn) 'OBTENEMOS ID PARA RECUPERAR PARTIDAS
        dr = DTCab.Rows(0)
        ID = dr(0)

        ' This is the second statement of the same batch. Its INNER JOINs to INVENTARIO,
        ' CLAVEPRODSERV and UNIDADES drop any line whose code or catalog keys have no match.
        SQL = SQL & ";SELECT" & _
" dbo.CLAVEPRODSERV.DESCRIPCION AS DESCRIPCIONCLAVESAT" & _
" , dbo.UNIDADES.NOMBRE AS DESCRIPCIONUNIDADSAT" & _
", dbo.CFDI_PART.CANTIDAD, dbo.CFDI_PART.UNIDAD " & _
", dbo.CFDI_PART.CODIGO, dbo.CFDI_PART.IMPUESTO, dbo.CFDI_PART.PRECIOUNISD, dbo.CFDI_PART.IMPORTESD, dbo.CFDI_PART.PRECIOUNICD, dbo.CFDI_PART.IMPORTECD " & _
"," & " dbo.CFDI_PART.DESCRIPCION, dbo.CFDI_PART.IEPS, dbo.CFDI_PART.CLAVEPRODSERV, dbo.CFDI_PART.CLAVEUNIDAD, dbo.CFDI_PART.IMPORTEIVA, dbo.CFDI_PART.IMPORTEIEPS " & _
"," & " dbo.CFDI_PART.PORC_IVA, dbo.CFDI_PART.PORC_IEPS, dbo.CFDI_PART.DESCUENTO_PORC" & _
",dbo.INVENTARIO.UMEDIDA, dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.P_IEPS" & _
", dbo.INVENTARIO.LINEA, dbo.INVENTARIO.MARCA, dbo.INVENTARIO.PROVEEDOR" & _
", dbo.INVENTARIO.ROTACION, dbo.INVENTARIO.CLASIFICACION" & _
",dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, dbo.INVENTARIO.PRECIO6, dbo.INVENTARIO.PRECIO7, dbo.INVENTARIO.PRECIO8" & _
" FROM         dbo.CFDI_PART INNER JOIN" & _
" dbo.INVENTARIO ON dbo.CFDI_PART.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN" & _
" dbo.CLAVEPRODSERV ON dbo.INVENTARIO.CLAVEPRODSERV = dbo.CLAVEPRODSERV.CLAVE INNER JOIN" & _
" dbo.UNIDADES ON dbo.INVENTARIO.CLAVEUNIDAD = dbo.UNIDADES.CLAVE " & _
" WHERE dbo.CFDI_PART.IDCFDI=" & CStr(ID) & " ORDER BY dbo.CFDI_PART.IDCFDI"

        Da = New SqlClient.SqlDataAdapter(SQL, Cnn)
        ' One Fill over the two-statement batch yields two tables in order, which are renamed
        ' CABEZA and PARTIDAS.
        Da.Fill(DTDatos)
        DTDatos.Tables(0).TableName = "CABEZA"
        DTDatos.Tables(1).TableName = "PARTIDAS"

        Path = AppPath()
        ' Data and schema go to XML\CFDI.xml at the root of the application's drive; an
        ' application under C:\App writes C:\XML\CFDI.xml. That folder must already exist.
        Path = System.IO.Path.GetPathRoot(AppPath()) & "XML\CFDI.xml"
        DTDatos.WriteXml(Path, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default
        Finally
            ' The connection is closed even if a query or the file write fails, but the exception
            ' still ends the handler.
            Cnn.Close()
        End Try

        Dim Obj As New clsProcedures.clsProcedures
        Dim Email As String

        ' The client's e-mail is lowercased and handed to the report, which exports in Modo 3
        ' using the Formato chosen above and the XML path.
        Email = Obj.BuscaEmail(Cliente)
        Email = LCase(Email)
        Obj = Nothing


        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones

        Reporte.Exportar = True
        Reporte.EmailCliente = Email
        Reporte.Serie = txtSerie.Texto
        Reporte.Folio = txtFolio.Texto
        Reporte.Monto = txtTotal.Valor
        Reporte.Emisor = txtRFC.Texto
        Reporte.Receptor = txtRFCCliente.Texto
        Reporte.Fecha = FechaEmisionTimbrado 'aqui
        Reporte.Modo = 3

        Reporte.SeleccionFormato(Formato, Path)

        Reporte = Nothing

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        'clase usada
        Me.Close()
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself on the first tick and switches to the fourth tab (index
    ''' 3).
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'clase usada
        Timer1.Enabled = False
        Me.tabControl.SelectTab(3)
    End Sub

    Private Sub optUnaSola_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUnaSola.CheckedChanged
        ' Choosing single payment sets the payment conditions to CONTADO.
        If optUnaSola.Checked Then
            txtCondicionesPago.Texto = "CONTADO"
        End If
    End Sub

    Private Sub optParcialidades_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optParcialidades.CheckedChanged
        ' Choosing installments sets CREDITO and, while cboForma is still enabled, selects its
        ' last entry. After saving, the combo is disabled, so nothing changes.
        If optParcialidades.Checked Then
            txtCondicionesPago.Texto = "CREDITO"
            If cboForma.Enabled Then
                cboForma.SelectedIndex = cboForma.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the loaded configuration for checking; the password is displayed only as asterisks.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'clase usada
        MsgBox("RFC: " & RFC & vbCrLf & "RUTA CER: " & rutaCertificado & vbCrLf & "RUTAKEY: " & rutaKey & "RUTAXML: " & RutaXML & "USER: " & USUARIOWS & "PASS: ********")


    End Sub

    ''' <summary>
    ''' Opens the UUID picker for the current client and copies the chosen UUID only when the dialog
    ''' reports Ok.
    ''' </summary>
    Private Sub txtUUIDRelacion_btnClick() Handles txtUUIDRelacion.btnClick
        Dim frm As New frmAyudaUUID
        frm.Cliente = Cliente
        frm.NombreCliente = txtNombreCliente.Texto
        frm.ShowDialog()
        If frm.Ok Then
            txtUUIDRelacion.Texto = frm.UUID
        End If

    End Sub

    Private Sub txtUUIDRelacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUUIDRelacion.Load
        'clase usada
    End Sub

    ''' <summary>
    ''' Opens the CFDI 3.3 recommendations help page through AyudaF1.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'clase usada
        AyudaF1("http://ayuda.example/recomendaciones-cfdi-33")
    End Sub
    Public Sub AyudaF1(ByVal Ruta As String)
        'clase usada
        Dim currentDirectory As String = Directory.GetCurrentDirectory().ToString
        ' Process.Start hands the address to the shell, which opens it with the default handler
        ' for that kind of address.
        System.Diagnostics.Process.Start(Ruta)


    End Sub

    ''' <summary>
    ''' One-shot: refreshes once and then disables itself.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Refrescar()

        Timer2.Enabled = 0
    End Sub

    Private Sub gridPartidas_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPartidas.CellContentClick

    End Sub

End Class
