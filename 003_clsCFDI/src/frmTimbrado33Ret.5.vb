' Stamps an invoice XML through a remote web service, saves the stamped result, records it in the
' database and prints it with a QR code. Timbrado reads temp.xml from RutaXML through
' GetXmlString, which also sets nombreDelArchivoXMLTimbrado from the root Serie and Folio
' attributes. After authenticating and stamping, Timbrado saves the returned XML with
' escribirResultado and calls GrabaDatosCFDI. GrabaDatosCFDI rereads the stamp attributes through
' LeerAtributo and Certificado, then writes header and line rows. btnImprimir_Click later builds
' the QR image with GeneraQR, reloads the saved record into a dataset XML and passes it to the
' report class. Form-level fields such as Path, strXML, strSelloCFD and FechaEmisionTimbrado are
' filled while stamping and read while printing.
Imports clsCFDI.mx.facturacfdi.v33
Imports System.Text
Imports System.IO
Imports System.Xml

Partial Public Class frmTimbrado33Ret
    Inherits System.Windows.Forms.Form

#Region " FUNCIONES "
    ''' <summary>
    ''' Returns True only when the service sends back a non-empty stamped XML and every later step
    ''' finishes. Each Exit Function returns the default False.
    ''' </summary>
    Private Function Timbrado() As Boolean
        Dim strPathArchivo As String
        Dim data As String
        Dim response As wsAutenticarResponse
        Dim responseT As wsTimbradoResponse
        Dim Serv As WSForcogsaService
        Dim Ok As Boolean = False

        ' Clearing the text area first means any message written by GetXmlString or the catch
        ' block below replaces the previous run's output.
        txtArea.Text = ""
        strPathArchivo = ""
        strPathArchivo = strPathArchivo & RutaXML & "\temp.xml"
        ' GetXmlString returns an empty string when temp.xml is missing or malformed, and it has
        ' already written the reason to txtArea. Besides the XML text, it sets
        ' nombreDelArchivoXMLTimbrado, which later steps use to name the saved file.
        data = GetXmlString(strPathArchivo)
        If data.Trim.Length = 0 Then Exit Function

        Serv = New WSForcogsaService
        Try
            ' The token from Autenticar is only used for the Timbrar call on the next line. A
            ' failure in either call shows the exception text and leaves without touching
            ' temp.xml.
            response = Serv.Autenticar(USUARIOWS, CONTRASEÑAWS)
            responseT = Serv.Timbrar(data, response.token)
        Catch ex As Exception
            txtArea.Text = ex.Message
            Exit Function
        End Try
        Console.Write(responseT.cfdi)
        txtArea.Text = responseT.cfdi
        strXML = responseT.cfdi

        ' A missing or blank cfdi in the response is treated as a rejection, and responseT.mensaje
        ' is shown instead.
        If Not responseT.cfdi Is Nothing AndAlso responseT.cfdi.Trim.Length > 0 Then
            txtArea.Text = ">>> TIMBRADO CORRECTO :" & nombreDelArchivoXMLTimbrado & vbCrLf
            txtArea.Text &= responseT.cfdi
            strXML = responseT.cfdi

            Dim resultado As XDocument = XDocument.Parse(responseT.cfdi)
            ' escribirResultado must run before the next line. It builds its path from the bare
            ' Serie+Folio name, and the next line turns that name into a full path.
            escribirResultado(resultado)
            ' With RutaXML "C:\Xml" and name "A125", the result is "C:\Xml\A125.xml", the file
            ' escribirResultado just wrote.
            nombreDelArchivoXMLTimbrado = RutaXML & "\" & nombreDelArchivoXMLTimbrado & ".xml"
            txtUUID.Text = LeerAtributo("UUID", nombreDelArchivoXMLTimbrado)

            ' temp.xml is removed only after the stamped copy is on disk, so a failed stamp leaves
            ' the input in place for another attempt.
            File.Delete(strPathArchivo)
            Ok = True
            ' GrabaDatosCFDI reads the saved file back from txtSerie and txtFolio. It finds that
            ' file only if those boxes match the Serie and Folio attributes used to name it.
            Call GrabaDatosCFDI()
        Else
            ' On rejection the service message goes to both the text area and a message box. Ok
            ' stays False and no file or database change is made.
            txtArea.Text = responseT.mensaje

            Dim docError As XDocument = New XDocument(
                New XDeclaration("1.0", "utf-8", "yes"),
                New XElement("Error",
                    New XElement("Mensaje", responseT.mensaje)))

            MsgBox(responseT.mensaje)
        End If

        Return Ok
    End Function

    ''' <summary>
    ''' Loads the file into an XmlDocument and reserializes it to a string. Only XmlException and
    ''' FileNotFoundException are turned into an empty result; other load errors propagate to the
    ''' caller. The root element must carry Serie and Folio attributes.
    ''' </summary>
    Private Function GetXmlString(ByVal strFile As String) As String
        Dim strSerie As String
        Dim strFolio As String
        'Devolverá una cadena, que contendrá la información del xml leido
        Dim xml As String
        'Clase XmlDocument que nos permitirá cargar el archivo XML
        Dim xmlDoc As New XmlDocument
        'Clase XmlTextWriter que nos permitirá crear el archivo XML
        Dim xmlWriter As XmlTextWriter

        Try
            'Cargamos el archivo en el objeto XmlDocument
            xmlDoc.Load(strFile)
        Catch xmle As XmlException
            Console.WriteLine(xmle.Message)
            txtArea.Text = "El archivo temp.xml no es valido: " & xmle.Message
            xml = ""
            Return xml
        Catch fnfe As FileNotFoundException
            txtArea.Text = fnfe.Message
            xml = ""
            Return xml
        End Try

        strSerie = xmlDoc.DocumentElement.Attributes.ItemOf("Serie").InnerText
        strFolio = xmlDoc.DocumentElement.Attributes.ItemOf("Folio").InnerText

        ' For Serie "A" and Folio "125" the stored name is "A125". No separator is inserted.
        nombreDelArchivoXMLTimbrado = strSerie & strFolio

        'Creamos el objeto StringWriter para poder manejar de mejor manera la cadena
        Dim sw As New StringWriter

        'Creamos el archivo xml
        xmlWriter = New XmlTextWriter(sw)
        'Escribimos el texto en el objeto StringWriter
        xmlDoc.WriteTo(xmlWriter)
        'Almacenamos el xml en la cadena para su futuro uso

        xml = sw.ToString()

        Return xml
    End Function

    'Metodo que escribe el objeto xml a un archivo fisico para su almacenamiento
    Private Sub escribirResultado(ByVal document As XDocument)
        ' Path is a form-level field, not a local. GrabaDatosCFDI later overwrites it with its own
        ' file path.
        Path = RutaXML & "\\" & nombreDelArchivoXMLTimbrado & ".xml"
        document.Save(Path)
    End Sub

    ''' <summary>
    ''' Collects the stamp data from the saved XML, builds one header row and one row per grid line,
    ''' and saves them through clsDocto. It then marks the invoice as stamped and locks the payment
    ''' controls.
    ''' </summary>
    Private Sub GrabaDatosCFDI()

        Dim Terminado As Boolean = False
        Dim TerminadoPart As Boolean
        Dim Docto As clsDocto.clsDocto
        Dim Cfg As clsConexiones.clsConexiones
        Dim tabla As clsCrearTablas.clsCrearTablas
        Dim cConexion As SqlClient.SqlConnection
        Dim Row As DataRow
        Dim tablaPar As DataTable
        Dim rowPar As DataRow
        Dim Wc As Long
        Dim idAux As Long
        Dim i As Integer
        Dim j As Integer

        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"
        ' Every LeerAtributo call reloads the whole file. The values come from the
        ' tfd:TimbreFiscalDigital element inside cfdi:Complemento, while Certificado reads
        ' NoCertificado from the root element.
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        txtUUID.Text = strUUID
        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)
        noCertificado = Certificado(Path)

        tabla = New clsCrearTablas.clsCrearTablas
        ' The header row must come from this table so its columns match what GrabaDatosCFDI
        ' assigns and what GrabaDocto expects.
        Dim tabla1 As DataTable = tabla.CFDI(False, False)

        Row = tabla1.NewRow
        Row("ADUANANOMBRE") = Cliente
        Row("CLIENTE") = Cliente
        Row("TipoComprobante") = cboTipoDocto.Text
        Row("SERIE") = txtSerie.Texto
        Row("FOLIO") = txtFolio.Texto
        Row("STATUS") = 1   '1=TIMBRADO
        Row("ST") = "A"
        Row("FECHAHORA") = txtFecha.Texto
        Row("CERTIFICADO") = noCertificado
        Row("CONDICIONESPAGO") = txtCondicionesPago.Texto
        Row("FORMAPAGO") = cboForma.Text

        ' Only the single-payment option selects PUE. Any other state, including neither option
        ' checked, records PPD.
        If optUnaSola.Checked Then
            Row("METODOPAGO") = "[PUE] Pago en una sola exhibición"
        Else
            Row("METODOPAGO") = "[PPD] Pago en parcialidades o diferido"
        End If

        Row("CADENAORIGINAL") = CadenaOriginal
        Row("SELLODIGITAL") = SelloDigital
        Row("PORCENTDESC") = 0
        Row("SUBTOTALAD") = txtSubTotalAntes.Valor
        Row("IMPORTEDESC") = txtDescuento.Valor
        ' Subtotal after discount is derived rather than read. For example, 1000 before and 100 of
        ' discount store 900.
        Row("SUBTOTALDD") = txtSubTotalAntes.Valor - txtDescuento.Valor
        Row("IVA") = txtIVA.Valor
        Row("IEPS") = txtIEPS.Valor
        Row("TOTAL") = txtTotal.Valor
        ' The remaining balance starts equal to the full total.
        Row("REMANENTE") = txtTotal.Valor
        Row("RECEPRFC") = txtRFCCliente.Texto
        Row("RECEPNOMBRE") = txtNombreCliente.Texto
        Row("RECEPCALLE") = txtCalleCliente.Texto
        Row("RECEPNUMEXT") = txtNoExtCliente.Texto
        Row("RECEPNUMINT") = txtNoIntCliente.Texto
        Row("RECEPCOLONIA") = txtColoniaCliente.Texto
        Row("RECEPLOCALIDAD") = txtLocalidadCliente.Texto
        Row("RECEPREFERENCIA") = txtReferenciaCliente.Texto
        Row("RECEPMUNICIPIO") = txtMunicipioCliente.Texto
        Row("RECEPESTADO") = txtEstadoCliente.Texto
        Row("RECEPPAIS") = "MEXICO"
        Row("RECEPCODPOS") = txtCPCliente.Texto

        ' Issuing-place columns are filled only when a separate issuing address is checked;
        ' otherwise they keep the table defaults.
        If chkExpedicion.Checked Then
            Row("EXPIDECALLE") = txtCalleEmision.Texto
            Row("EXPIDENUMEXT") = txtNoExteriorEmision.Texto
            Row("EXPIDENUMINT") = txtNoInteriorEmision.Texto
            Row("EXPIDECOLONIA") = txtColoniaEmision.Texto
            Row("EXPIDELOCALIDAD") = txtLocalidadEmision.Texto
            Row("EXPIDEREFERENCIA") = txtReferenciaEmision.Texto
            Row("EXPIDEMUNICIPIO") = txtMunicipioEmision.Texto
            Row("EXPIDEESTADO") = txtEstadoEmision.Texto
            Row("EXPIDEPAIS") = "MEXICO"
            Row("EXPIDECODPOS") = txtCPEmision.Texto
        End If

        Row("EMISORRFC") = txtRFC.Texto
        Row("EMISORNOMBRE") = txtNombreRazon.Texto
        Row("EMISORCALLE") = txtCalle.Texto
        Row("EMISORNUMEXT") = txtNoExterior.Texto
        Row("EMISORNUMINT") = txtNoInterior.Texto
        Row("EMISORCOLONIA") = txtColonia.Texto
        Row("EMISORLOCALIDAD") = txtLocalidad.Texto
        Row("EMISORREFERENCIA") = txtReferencia.Texto
        Row("EMISORMUNICIPIO") = txtMunicipio.Texto
        Row("EMISORESTADO") = txtEstado.Texto
        Row("EMISORPAIS") = "MEXICO"
        Row("EMISORCODPOS") = txtCP.Texto

        Row("XML") = strXML
        Row("UUID") = strUUID
        Row("fechaTimbrado") = fechaTimbrado
        Row("SELLOCFD") = strSelloCFD
        Row("CETIFICADOSAT") = strCertificadoSAT
        Row("SelloSAT") = strSelloSAT
        Row("RET_IVA") = txtRetencionIVA.Valor
        Row("RET_ISR") = txtRetencionISR.Valor
        Row("PRET_IVA") = txtPRetIVA.Valor
        Row("PRET_ISR") = txtPRetISR.Valor
        Row("FECHA") = DateTime.Now
        Row("OBSERVACIONES") = Observaciones

        ' When no due date is set, the stamping moment is stored as the due date.
        If Len(FechaVenc) > 0 Then
            Row("FECHA_VENC") = FechaVenc
        Else
            Row("FECHA_VENC") = DateTime.Now
        End If

        Row("LIBRETXT1") = ListaPrecio
        Row("LIBRENUM1") = txtTipoCambio.Valor
        ' Stored as text such as "20240115" and passed to the report as its date in
        ' btnImprimir_Click.
        FechaEmisionTimbrado = DateTime.Now.ToString("yyyyMMdd")

        Row("CTAPAGO") = txtCtaPago.Texto
        'Agrega el registro a la tabla 
        'Grabamos los datos del CFDI en la base de datos

        If CFDI33 Then
            Row("RFCPROVCERTIF") = RfcProvCertif
            Row("USOCFDI") = ClaveUSO(cboUSOCFDI.SelectedIndex)
            Row("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
            ' Mid with start 2 and length 3 takes the code between brackets. A text like "[ABC]
            ' Texto" gives "ABC", and Mid from position 7 gives "Texto". This assumes the combo
            ' text keeps that bracketed layout.
            Row("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
            Row("DESCRIPCIONREGIMEN") = Mid(cboRegimen.Text, 7)
            Row("UUIDRELACIONADO") = txtUUIDRelacion.Texto
            ' This replaces the CTAPAGO value set a few lines above with the first two characters
            ' of the relation combo, but only in CFDI33 mode.
            Row("CTAPAGO") = Mid(cboRelacion.Text, 1, 2)
            Row("MONEDA") = Mid(cboMoneda.Text, 2, 3)
        End If

        tabla1.Rows.Add(Row)


        'AHORA LAS PARTIDAS
        tablaPar = tabla.CFDIPart
        ' The first grid row with an empty CANTIDAD cell ends the loop, so any rows after a blank
        ' one are not saved. Len of a Nothing cell value is 0 in Visual Basic, so the new-row
        ' placeholder also stops it.
        For j = 0 To gridPartidas.Rows.Count - 1
            If Len(gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, j).Value) = 0 Then
                Exit For
            End If
            rowPar = tablaPar.NewRow
            rowPar("CANTIDAD") = gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, j).Value
            rowPar("UNIDAD") = gridPartidas.Item(gridPartidas.Columns("UMEDIDA").Index, j).Value
            rowPar("CODIGO") = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, j).Value
            rowPar("PORC_IVA") = gridPartidas.Item(gridPartidas.Columns("%IVA").Index, j).Value
            rowPar("PORC_IEPS") = gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, j).Value
            rowPar("DESCRIPCION") = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, j).Value
            rowPar("PRECIOUNISD") = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, j).Value, 2)
            rowPar("IMPORTESD") = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, j).Value, 2)
            rowPar("PRECIOUNICD") = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, j).Value, 2)
            ' The amount after discount is computed here rather than read from the grid. For
            ' example, price 12.5 and quantity 3 give 37.5 before Trunca.
            rowPar("IMPORTECD") = Trunca(gridPartidas("PRECIOCONDESC", j).Value * gridPartidas("CANTIDAD", j).Value, 2)
            rowPar("DESCUENTO_PORC") = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, j).Value
            rowPar("CLAVEPRODSERV") = gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, j).Value
            rowPar("CLAVEUNIDAD") = gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, j).Value
            rowPar("IMPORTEIVA") = Trunca(gridPartidas.Item(gridPartidas.Columns("IVA").Index, j).Value, 2)
            rowPar("IMPORTEIEPS") = Trunca(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, j).Value, 2)

            tablaPar.Rows.Add(rowPar)
        Next

        'PROCEDEMOS AHORA CON LA GRABACION DE LA INFORMACION

        Docto = New clsDocto.clsDocto
        cConexion = New SqlClient.SqlConnection
        Cfg = New clsConexiones.clsConexiones
        Cfg.Conexion(cConexion)

        ' Header and line tables are handed over together with the open connection. The "CFDI"
        ' argument selects which document kind GrabaDocto writes.
        idAux = Docto.GrabaDocto(tabla1, tablaPar, "CFDI", cConexion)

        ' Single quotes in Serie and Folio are doubled so they stay inside the SQL string
        ' literals. This flags the matching invoice header as stamped.
        Cfg.EjecutaSQL("UPDATE FACTURAS_CAB SET CFDI=1 WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO='" & Replace(txtFolio.Texto, "'", "''") & "'", cConexion)

        Docto = Nothing
        ' After saving, stamping is disabled and printing enabled. The payment fields are locked
        ' so the stored values match the stamped document.
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        cboForma.Enabled = False
        txtCondicionesPago.Enabled = False
        cboUSOCFDI.Enabled = False
        optUnaSola.Enabled = False
        optParcialidades.Enabled = False

    End Sub

    ''' <summary>
    ''' Returns the named attribute from tfd:TimbreFiscalDigital under each cfdi:Complemento of the
    ''' first cfdi:Comprobante; with several complements, the last one's value is kept. The result
    ''' is Nothing for an empty path or when there is no complement, and an empty string when the
    ''' attribute is absent. Each complement must contain that element.
    ''' </summary>
    Private Function LeerAtributo(ByVal Atributo As String, ByVal Path As String) As String

        Dim _docElement As XmlElement
        Dim _nlCompl As XmlNodeList
        Dim _nlComplement As XmlElement
        Dim xdoc As XmlDocument

        If Not String.IsNullOrEmpty(Path) Then

            xdoc = New XmlDocument()
            xdoc.Load(Path)

            _nlCompl = xdoc.GetElementsByTagName("cfdi:Comprobante")
            _nlComplement = CType(_nlCompl(0), XmlElement)
            _nlCompl = _nlComplement.GetElementsByTagName("cfdi:Complemento")

            If _nlCompl.Count >= 1 Then        'Revisa si tiene complemento
                For Each _docElement In _nlCompl
                    LeerAtributo = _docElement("tfd:TimbreFiscalDigital").GetAttribute(Atributo)
                Next
            End If

        End If

    End Function

    ''' <summary>
    ''' Reads NoCertificado from the root element. A missing attribute makes ItemOf return Nothing,
    ''' and InnerText then throws.
    ''' </summary>
    Private Function Certificado(ByVal Path As String) As String
        Dim xdoc As XmlDocument = New XmlDocument()
        xdoc.Load(Path)
        Certificado = xdoc.DocumentElement.Attributes.ItemOf("NoCertificado").InnerText
    End Function

    ''' <summary>
    ''' Returns the last eight characters of strSelloCFD. A 344-character seal gives start 337, and
    ''' reading to the end yields 8 characters. A seal shorter than eight characters gives Mid a
    ''' start below 1, which throws.
    ''' </summary>
    Private Function DameSello()
        DameSello = Mid(strSelloCFD, Len(strSelloCFD) - 7)
    End Function

    ''' <summary>
    ''' Formats the amount with six decimals and then prepends zeros, one more than the decimal
    ''' point's position. For 1234.5, "1234.500000" has the point at 5, so 6 zeros are added, giving
    ''' "0000001234.500000".
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        Dim Pos As String
        Dim resul As String
        Dim i As Integer

        resul = Format(Monto, "##########.000000")
        Pos = InStr(resul, ".") + 1
        For i = 1 To CInt(Pos)
            resul = "0" & resul
        Next

        DameTotal = resul

    End Function

    ''' <summary>
    ''' Builds the verification text from the UUID, both RFCs, the padded total and the last seal
    ''' characters, then encodes it into imgQR and a QR.jpg file. btnImprimir_Click treats an empty
    ''' imgQR afterwards as failure.
    ''' </summary>
    Private Sub GeneraQR()

        Dim TextoQR As String

        TextoQR = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" & txtUUID.Text &
        "&re=" & txtRFC.Texto & "&rr=" & txtRFCCliente.Texto & "&tt=" & DameTotal(txtTotal.Valor) & "&fe=" & DameSello

        txtTextoQR.Text = TextoQR
        ' Index 1 is the second entry of the correction-level list, and its text drives the Select
        ' Case below. If the text matches none of the four cases, the encoder keeps its own
        ' default level.
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4
        pColorFondo.BackColor = System.Drawing.Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = System.Drawing.Color.FromArgb(colorQR)

        ' Because the scale was just set to 4, these checks only come into play if that assignment
        ' is changed.
        If txtEscalaPixel.Text.Trim = "" Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", MsgBoxStyle.Information)
            txtEscalaPixel.Focus()
            Exit Sub
        ElseIf Val(txtEscalaPixel.Text) = 0 Then
            txtEscalaPixel.Text = 4
        End If
        Dim qrCodificar As New ThoughtWorks.QRCode.Codec.QRCodeEncoder
        qrCodificar.QRCodeEncodeMode = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE

        'Creamos el código QR con una escala específica. Por su puesto, entre más grande el tamaño, más legible.
        qrCodificar.QRCodeScale = Integer.Parse(txtEscalaPixel.Text)

        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)"
                qrCodificar.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.L
            Case "Medio (15%)"
                qrCodificar.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.M
            Case "Alto (25%)"
                qrCodificar.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.Q
            Case "Muy alto (30%)"
                qrCodificar.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.H
        End Select

        'Definimos el tamaño del QR
        qrCodificar.QRCodeVersion = 0

        'Pintamos el QR del color seleccionado, así como el color de fondo.
        qrCodificar.QRCodeBackgroundColor = System.Drawing.Color.FromArgb(colorFondoQR)
        qrCodificar.QRCodeForegroundColor = System.Drawing.Color.FromArgb(colorQR)


        ' Encoding or file-saving errors are shown in a message box and leave no image, so printing
        ' stops.
        Try
            'Mostramos el código QR que se ha creado, dentro del control imgQR
            If opForzarUTF.Checked = True Then
                ' The UTF-8 overload is used only when the option is checked; otherwise the
                ' encoder's default text encoding applies.
                imgQR.Image = qrCodificar.Encode(txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else
                imgQR.Image = qrCodificar.Encode(txtTextoQR.Text)
            End If

            ' Guardamos el código QR en formato JPG.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)

        Catch ex As Exception
            ' Clearing the image is what signals failure to btnImprimir_Click, which then stops
            ' before querying the database.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            imgQR.Image = Nothing
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Asks for a format through frmRuta, makes the QR image, then loads the stamped header and its
    ''' lines into a dataset. The dataset is written with its schema to an XML file that the report
    ''' class exports for the client's email.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim fr As frmRuta

        fr = New frmRuta
        fr.ShowDialog()
        If Not fr.Ok Then
            fr = Nothing
            Exit Sub
        End If
        Dim Formato As String = fr.Formato
        fr = Nothing

        Me.Cursor = Cursors.WaitCursor

        imgQR.Image = Nothing
        GeneraQR()
        ' Without a QR image the print is abandoned. Only the cursor is restored; GeneraQR has
        ' already shown the error.
        If imgQR.Image Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim cConexion As SqlClient.SqlConnection
        Dim Cfg As clsConexiones.clsConexiones

        Cfg = New clsConexiones.clsConexiones
        cConexion = New SqlClient.SqlConnection
        If Not Cfg.Conexion(cConexion) Then Exit Sub

        Dim miDataSet As DataSet = New DataSet()

        Dim Tabla2 As DataTable = New DataTable
        Dim Sql As String
        Dim Row As DataRow
        Dim Id As Long

        ' The first statement returns header and client data. The lines query is appended after a
        ' semicolon, so one Fill call produces two result tables in that order.
        Sql = "SELECT     dbo.CFDI.*, dbo.CLIENTES.* " &
            "FROM   dbo.CFDI INNER JOIN  dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE  " &
            "WHERE CFDI.SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND CFDI.FOLIO='" & Replace(txtFolio.Texto, "'", "''") & "'"

        Try
        Tabla2 = Cfg.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO='" & Replace(txtFolio.Texto, "'", "''") & "'", cConexion)
        ' Rows(0) throws when no CFDI row exists for this Serie and Folio. The Finally block still
        ' closes the connection and the exception propagates.
        Row = Tabla2.Rows(0)
        Id = Row(0)

        Sql = Sql & ";SELECT     TOP (100) PERCENT dbo.CLAVEPRODSERV.DESCRIPCION AS DESCRIPCIONCLAVESAT, dbo.UNIDADES.NOMBRE AS DESCRIPCIONUNIDADSAT, " &
                     "dbo.CFDI_PART.CANTIDAD, dbo.CFDI_PART.UNIDAD, " &
                     " dbo.CFDI_PART.CODIGO, dbo.CFDI_PART.IMPUESTO, dbo.CFDI_PART.PRECIOUNISD, dbo.CFDI_PART.IMPORTESD, dbo.CFDI_PART.PRECIOUNICD, dbo.CFDI_PART.IMPORTECD, " &
                     " dbo.CFDI_PART.DESCRIPCION, dbo.CFDI_PART.IEPS, dbo.CFDI_PART.CLAVEPRODSERV, dbo.CFDI_PART.CLAVEUNIDAD, dbo.CFDI_PART.IMPORTEIVA, dbo.CFDI_PART.IMPORTEIEPS, " &
                     " dbo.CFDI_PART.PORC_IVA, dbo.CFDI_PART.PORC_IEPS, dbo.CFDI_PART.DESCUENTO_PORC, dbo.INVENTARIO.UMEDIDA, dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.P_IEPS, " &
                     "dbo.INVENTARIO.LINEA, dbo.INVENTARIO.MARCA, dbo.INVENTARIO.PROVEEDOR, dbo.INVENTARIO.ROTACION, dbo.INVENTARIO.CLASIFICACION, dbo.INVENTARIO.PRECIO1, " &
                     "dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, dbo.INVENTARIO.PRECIO6, dbo.INVENTARIO.PRECIO7, " &
                     "dbo.INVENTARIO.PRECIO8 " &
            " FROM         dbo.CFDI_PART INNER JOIN  dbo.INVENTARIO ON dbo.CFDI_PART.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN " &
            " dbo.CLAVEPRODSERV ON dbo.INVENTARIO.CLAVEPRODSERV = dbo.CLAVEPRODSERV.CLAVE INNER JOIN " &
            " dbo.UNIDADES ON dbo.INVENTARIO.CLAVEUNIDAD = dbo.UNIDADES.CLAVE " &
            " WHERE dbo.CFDI_PART.IDCFDI=" & Id &
            " ORDER BY dbo.CFDI_PART.IDCFDI"

        Dim miDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(Sql, cConexion)
        miDataAdapter.Fill(miDataSet)
        ' The table names CABEZA and PARTIDAS depend on the batch order above. The dataset XML
        ' carries them to the report.
        miDataSet.Tables(0).TableName = "CABEZA"
        miDataSet.Tables(1).TableName = "PARTIDAS"

        Dim Archivo As String = AppPath()

        ' The file goes to an XML folder at the root of the application's drive. With AppPath
        ' "C:\App\bin" it becomes "C:\XML\CFDI.xml".
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\CFDI.xml"

        ' WriteSchema keeps column types in the file, so a reader can rebuild the two tables
        ' exactly.
        miDataSet.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default
        cConexion.Close()
        Dim cP As New clsProcedures.clsProcedures
        Dim EmailCliente As String
        EmailCliente = cP.BuscaEmail(Cliente)
        EmailCliente = LCase(EmailCliente)
        cP = Nothing

        Dim cReportes As ReportesImpresiones.clsReportesImpresiones

        cReportes = New ReportesImpresiones.clsReportesImpresiones
        cReportes.Exportar = True
        cReportes.EmailCliente = EmailCliente
        cReportes.Serie = txtSerie.Texto
        cReportes.Folio = txtFolio.Texto
        cReportes.Monto = txtTotal.Valor
        cReportes.Emisor = txtRFC.Texto
        cReportes.Receptor = txtRFCCliente.Texto
        ' FechaEmisionTimbrado is filled by GrabaDatosCFDI, so the date sent to the report comes
        ' from the stamping step.
        cReportes.Fecha = FechaEmisionTimbrado
        cReportes.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Factura
        cReportes.SeleccionFormato(Formato, Archivo)

        cReportes = Nothing
        Finally
            cConexion.Close()
        End Try
    End Sub
#Region "BOTONES EXTRAS"
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

#End Region


    ''' <summary>
    ''' One-shot timer: it disables itself before switching to the fourth tab, index 3, so the
    ''' switch happens once.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        tabControl.SelectTab(3)
    End Sub

#Region "CAMBIOS DE ESTILO"


    ''' <summary>
    ''' Choosing single payment fills the payment conditions with CONTADO. Unchecking it leaves the
    ''' text as it is.
    ''' </summary>
    Private Sub optUnaSola_CheckedChanged(sender As Object, e As EventArgs) Handles optUnaSola.CheckedChanged
        If optUnaSola.Checked Then
            txtCondicionesPago.Texto = "CONTADO"
        End If
    End Sub

    ''' <summary>
    ''' Choosing installments sets CREDITO and, while the payment-form combo is editable, selects
    ''' its last item. With an empty list the index becomes -1, which clears the selection.
    ''' </summary>
    Private Sub optParcialidades_CheckedChanged(sender As Object, e As EventArgs) Handles optParcialidades.CheckedChanged
        If optParcialidades.Checked Then
            txtCondicionesPago.Texto = "CREDITO"
            If cboForma.Enabled Then
                cboForma.SelectedIndex = cboForma.Items.Count - 1
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shows the configured RFC, certificate, key and XML paths and the service user, with the
    ''' password masked.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MsgBox("RFC: " & RFC & vbCrLf &
               "RUTA CER: " & rutaCertificado & vbCrLf &
               "RUTAKEY: " & rutaKey &
               "RUTAXML: " & RutaXML &
               "USER: " & USUARIOWS &
               "PASS: ********")
    End Sub

    ''' <summary>
    ''' Opens the UUID helper for the current client. The related UUID changes only when the helper
    ''' reports Ok, so cancelling keeps the previous value.
    ''' </summary>
    Private Sub txtUUIDRelacion_btnClick() Handles txtUUIDRelacion.btnClick
        Dim f As frmAyudaUUID

        f = New frmAyudaUUID
        f.Cliente = Cliente
        f.NombreCliente = txtNombreCliente.Texto
        f.ShowDialog()
        If f.Ok Then
            txtUUIDRelacion.Texto = f.UUID
        End If
    End Sub

    Private Sub txtUUIDRelacion_Load(sender As Object, e As EventArgs) Handles txtUUIDRelacion.Load
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Opens the help page through AyudaF1.
        AyudaF1("http://ayuda.example/recomendaciones-cfdi-33")
    End Sub

    ''' <summary>
    ''' Process.Start hands the address to the shell, so the system's default handler for that kind
    ''' of address opens it.
    ''' </summary>
    Public Sub AyudaF1(ByVal Ruta As String)
        Dim ruta1 As String
        ruta1 = System.IO.Directory.GetCurrentDirectory.ToString
        Process.Start(Ruta)
    End Sub


    ''' <summary>
    ''' One-shot timer: calls Refrescar once, then disables itself.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        Refrescar()
        Timer2.Enabled = False
    End Sub

    Private Sub gridPartidas_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellContentClick

    End Sub
End Class
