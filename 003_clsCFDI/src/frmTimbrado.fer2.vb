' Saves a stamped invoice, builds its verification QR and prints it, as part of a partial Windows
' Forms class. GrabaDatosCFDI reads the stamp attributes from the invoice XML on disk and copies
' the form fields and grid lines into a header table and a line table. It saves both through
' clsDocto, then locks the payment controls and enables printing. The print button regenerates the
' QR image with GeneraQR, reads the saved header and lines back from SQL, writes them as an XML
' dataset and passes that path to the report class. Form-level fields such as strUUID, strSelloCFD
' and FechaEmisionTimbrado carry values from saving to printing, so saving has to come first.
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.IO
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports System.Text

Partial Public Class frmTimbradoFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one header row and one line row per filled grid row, then stores both in a single
    ''' GrabaDocto call. CadenaOriginal, SelloDigital and strXML are copied as they stand. The UUID,
    ''' CFD seal and emission date read here are used later by GeneraQR and btnImprimir_Click.
    ''' </summary>
    Private Sub GrabaDatosCFDI()

        Dim objDoctos As clsDocto.clsDocto
        Dim ContCFDI As clsConexiones.clsConexiones
        Dim objCFDI As clsCrearTablas.clsCrearTablas
        Dim ConSql As SqlClient.SqlConnection
        Dim dtRow, rowPar As DataRow
        Dim dtDatos, dtDatosPart As DataTable
        Dim IdDocto As Long
        Dim intd As Integer

        ' Serie and folio are joined with no separator: serie A with folio 15 gives
        ' RutaXML\A15.xml.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"

        ' Each LeerAtributo call loads and parses the whole file again, so this block parses it
        ' six times, and Certificado parses it once more.
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        ' GeneraQR builds the QR text from txtUUID.Text, so it has to be filled here before
        ' printing.
        txtUUID.Text = strUUID
        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)

        ' Certificado reads the root element's NoCertificado attribute, which is separate from the
        ' NoCertificadoSAT value read from the stamp above.
        noCertificado = Certificado(Path)

        objCFDI = New clsCrearTablas.clsCrearTablas
        dtDatos = objCFDI.CFDI(False, False)
        dtRow = dtDatos.NewRow
        dtRow("ADUANANOMBRE") = Cliente
        dtRow("CLIENTE") = Cliente
        dtRow("TipoComprobante") = cboTipoDocto.Text
        dtRow("SERIE") = txtSerie.Texto
        dtRow("FOLIO") = txtFolio.Texto
        dtRow("STATUS") = 1 'Timbrado
        dtRow("ST") = "A" 'Activo
        dtRow("FECHAHORA") = txtFecha.Texto
        dtRow("CERTIFICADO") = noCertificado
        dtRow("CONDICIONESPAGO") = txtCondicionesPago.Texto
        dtRow("FORMAPAGO") = cboForma.Text
        ' Any state other than optUnaSola being checked stores the PPD text.
        If optUnaSola.Checked Then
            dtRow("METODOPAGO") = "[PUE] Pago en una sola exhibición"
        Else
            dtRow("METODOPAGO") = "[PPD] Pago en parcialidades o diferido"
        End If
        dtRow("CADENAORIGINAL") = CadenaOriginal
        dtRow("SELLODIGITAL") = SelloDigital
        dtRow("PORCENTDESC") = 0
        dtRow("SUBTOTALAD") = txtSubTotalAntes.Valor
        dtRow("IMPORTEDESC") = txtDescuento.Valor
        ' This is the subtotal after discount, e.g. 1000 before discount minus 50 discount stores
        ' 950.
        dtRow("SUBTOTALDD") = txtSubTotalAntes.Valor - txtDescuento.Valor
        dtRow("IVA") = txtIVA.Valor
        dtRow("IEPS") = txtIEPS.Valor
        dtRow("TOTAL") = txtTotal.Valor
        ' The remaining balance starts equal to the total, e.g. a total of 1102 leaves 1102
        ' outstanding.
        dtRow("REMANENTE") = txtTotal.Valor

        '####################################################################################################################################
        'DATOS DEL RECEPTOR
        '####################################################################################################################################
        dtRow("RECEPRFC") = txtRFCCliente.Texto
        dtRow("RECEPNOMBRE") = txtNombreCliente.Texto
        dtRow("RECEPCALLE") = txtCalleCliente.Texto
        dtRow("RECEPNUMEXT") = txtNoExtCliente.Texto
        dtRow("RECEPNUMINT") = txtNoIntCliente.Texto
        dtRow("RECEPCOLONIA") = txtColoniaCliente.Texto
        dtRow("RECEPLOCALIDAD") = txtLocalidadCliente.Texto
        dtRow("RECEPREFERENCIA") = txtReferenciaCliente.Texto
        dtRow("RECEPMUNICIPIO") = txtMunicipioCliente.Texto
        dtRow("RECEPESTADO") = txtEstadoCliente.Texto
        dtRow("RECEPPAIS") = "MEXICO"
        dtRow("RECEPCODPOS") = txtCPCliente.Texto

        ' The expedition columns are written only when chkExpedicion is checked; otherwise they
        ' keep whatever the new row holds by default.
        If chkExpedicion.Checked Then
            dtRow("EXPIDECALLE") = txtCalleEmision.Texto
            dtRow("EXPIDENUMEXT") = txtNoExteriorEmision.Texto
            dtRow("EXPIDENUMINT") = txtNoInteriorEmision.Texto
            dtRow("EXPIDECOLONIA") = txtColoniaEmision.Texto
            dtRow("EXPIDELOCALIDAD") = txtLocalidadEmision.Texto
            dtRow("EXPIDEREFERENCIA") = txtReferenciaEmision.Texto
            dtRow("EXPIDEMUNICIPIO") = txtMunicipioEmision.Texto
            dtRow("EXPIDEESTADO") = txtEstadoEmision.Texto
            dtRow("EXPIDEPAIS") = "MEXICO"
            dtRow("EXPIDECODPOS") = txtCPEmision.Texto
        End If

        '####################################################################################################################################
        'DATOS DEL EMISOR
        '####################################################################################################################################
        dtRow("EMISORRFC") = txtRFC.Texto
        dtRow("EMISORNOMBRE") = txtNombreRazon.Texto
        dtRow("EMISORCALLE") = txtCalle.Texto
        dtRow("EMISORNUMEXT") = txtNoExterior.Texto
        dtRow("EMISORNUMINT") = txtNoInterior.Texto
        dtRow("EMISORCOLONIA") = txtColonia.Texto
        dtRow("EMISORLOCALIDAD") = txtLocalidad.Texto
        dtRow("EMISORREFERENCIA") = txtReferencia.Texto
        dtRow("EMISORMUNICIPIO") = txtMunicipio.Texto
        dtRow("EMISORESTADO") = txtEstado.Texto
        dtRow("EMISORPAIS") = "MEXICO"
        dtRow("EMISORCODPOS") = txtCP.Texto
        '####################################################################################################################################
        dtRow("XML") = strXML
        dtRow("UUID") = strUUID
        dtRow("fechaTimbrado") = fechaTimbrado
        dtRow("SELLOCFD") = strSelloCFD
        dtRow("CETIFICADOSAT") = strCertificadoSAT
        dtRow("SelloSAT") = strSelloSAT

        dtRow("FECHA") = Date.Now
        dtRow("OBSERVACIONES") = Observaciones
        ' When FechaVenc has length 0, the current moment is stored as the due date.
        If Len(FechaVenc) > 0 Then
            dtRow("FECHA_VENC") = FechaVenc
        Else
            dtRow("FECHA_VENC") = Date.Now
        End If
        dtRow("LIBRETXT1") = ListaPrecio 'Usamos este campo para guardar la lista de precios usada
        dtRow("LIBRENUM1") = txtTipoCambio.Valor
        ' Eight digits, year then month then day, taken at save time; btnImprimir_Click later
        ' passes this value as Reportes.Fecha.
        FechaEmisionTimbrado = Date.Now.ToString("yyyyMMdd")
        dtRow("CTAPAGO") = txtCtaPago.Texto

        ' When CFDI33 is set, this block adds columns and replaces the CTAPAGO value written above
        ' with the first two characters of cboRelacion.
        If CFDI33 Then
            dtRow("RFCPROVCERTIF") = RfcProvCertif
            ' The key is looked up by the combo's SelectedIndex, so ClaveUSO's entries must line
            ' up with the combo's item order.
            dtRow("USOCFDI") = ClaveUSO(cboUSOCFDI.SelectedIndex)
            dtRow("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
            ' For a combo text shaped like "[ABC] Name", Mid from 2 for 3 gives ABC and Mid from 7
            ' gives Name; MONEDA below uses the same bracket layout.
            dtRow("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
            dtRow("DESCRIPCIONREGIMEN") = Mid(cboRegimen.Text, 7)

            dtRow("UUIDRELACIONADO") = txtUUIDRelacion.Texto
            dtRow("CTAPAGO") = Mid(cboRelacion.Text, 1, 2)
            dtRow("MONEDA") = Mid(cboMoneda.Text, 2, 3)
        End If

        '###################################################################################################################################

        dtDatos.Rows.Add(dtRow)

        ' CFDIPart supplies the line table whose columns are filled below.
        dtDatosPart = objCFDI.CFDIPart
        For intd = 0 To gridPartidas.Rows.Count - 1
            ' Len of an empty or Nothing cell is 0, so the loop stops at the first row without a
            ' quantity, such as the grid's new-row placeholder; any rows below that blank are not
            ' saved.
            If Len(gridPartidas.Item(gridPartidas.Columns.Item("CANTIDAD").Index, intd).Value) = 0 Then
                Exit For
            End If
            rowPar = dtDatosPart.NewRow
            rowPar("CANTIDAD") = gridPartidas.Item(gridPartidas.Columns.Item("CANTIDAD").Index, intd).Value
            rowPar("UNIDAD") = gridPartidas.Item(gridPartidas.Columns.Item("UMEDIDA").Index, intd).Value
            rowPar("CODIGO") = gridPartidas.Item(gridPartidas.Columns.Item("CODIGO").Index, intd).Value

            rowPar("PORC_IVA") = gridPartidas.Item(gridPartidas.Columns.Item("%IVA").Index, intd).Value
            rowPar("PORC_IEPS") = gridPartidas.Item(gridPartidas.Columns.Item("%IEPS").Index, intd).Value

            rowPar("DESCRIPCION") = gridPartidas.Item(gridPartidas.Columns.Item("DESCRIPCION").Index, intd).Value
            ' The unit prices and amounts pass through Trunca with 2 decimals before they are
            ' stored.
            rowPar("PRECIOUNISD") = Trunca(gridPartidas.Item(gridPartidas.Columns.Item("PRECIOSINIMP").Index, intd).Value, 2)
            rowPar("IMPORTESD") = Trunca(gridPartidas.Item(gridPartidas.Columns.Item("SUBTOTAL").Index, intd).Value, 2)
            rowPar("PRECIOUNICD") = Trunca(gridPartidas.Item(gridPartidas.Columns.Item("PRECIOCONDESC").Index, intd).Value, 2)
            ' IMPORTECD is computed rather than read from a column: discounted price times
            ' quantity, e.g. 12.5 × 4 = 50, then passed through Trunca.
            rowPar("IMPORTECD") = Trunca(gridPartidas.Item("PRECIOCONDESC", intd).Value * gridPartidas.Item("CANTIDAD", intd).Value, 2)
            rowPar("DESCUENTO_PORC") = gridPartidas.Item(gridPartidas.Columns.Item("%DESCTO").Index, intd).Value

            rowPar("CLAVEPRODSERV") = gridPartidas.Item(gridPartidas.Columns.Item("CLAVEPRODSERV").Index, intd).Value
            rowPar("CLAVEUNIDAD") = gridPartidas.Item(gridPartidas.Columns.Item("CLAVEUNIDAD").Index, intd).Value
            rowPar("IMPORTEIVA") = Trunca(gridPartidas.Item(gridPartidas.Columns.Item("IVA").Index, intd).Value, 2)
            rowPar("IMPORTEIEPS") = Trunca(gridPartidas.Item(gridPartidas.Columns.Item("IEPS").Index, intd).Value, 2)

            dtDatosPart.Rows.Add(rowPar)
        Next intd

        objDoctos = New clsDocto.clsDocto
        ConSql = New SqlClient.SqlConnection
        ContCFDI = New clsConexiones.clsConexiones
        ' Conexion prepares ConSql for GrabaDocto, and the connection is closed right after the
        ' save.
        ContCFDI.Conexion(ConSql)
        IdDocto = objDoctos.GrabaDocto(dtDatos, dtDatosPart, "CFDI", ConSql)
        objDoctos = Nothing
        ConSql.Close()

        ' Disabling Aceptar also blocks description edits, because gridPartidas_CellDoubleClick
        ' exits while btnAceptar is disabled.
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        cboForma.Enabled = False
        txtCondicionesPago.Enabled = False
        cboUSOCFDI.Enabled = False
        optUnaSola.Enabled = False
        optParcialidades.Enabled = False


    End Sub


    ''' <summary>
    ''' Takes the first cfdi:Comprobante and visits each cfdi:Complemento, reading the attribute
    ''' from its tfd:TimbreFiscalDigital child. With several complements the last one wins. An empty
    ''' path or no complement returns Nothing, and a missing attribute returns an empty string. A
    ''' complement with no such child makes the indexer yield Nothing, and the GetAttribute call
    ''' then throws.
    ''' </summary>
    Private Function LeerAtributo(ByVal Atributo As String, ByVal Path As String) As String

        If Not String.IsNullOrEmpty(Path) Then
            Dim doc As New XmlDocument()
            doc.Load(Path)
            ' GetElementsByTagName matches the qualified name, so the prefixes in the file must be
            ' exactly cfdi and tfd.
            Dim elemList As XmlNodeList = doc.GetElementsByTagName("cfdi:Comprobante")
            Dim Complemento As XmlNodeList = CType(elemList(0), XmlElement).GetElementsByTagName("cfdi:Complemento")
            If Complemento.Count >= 1 Then
                For Each xComplemento As XmlElement In Complemento
                    LeerAtributo = xComplemento("tfd:TimbreFiscalDigital").GetAttribute(Atributo)
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' If the root element has no NoCertificado attribute, the Attributes indexer returns Nothing
    ''' and reading InnerText throws.
    ''' </summary>
    Private Function Certificado(ByVal Path As String) As String
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(Path)
        Dim no_certificado As String = xmlDoc.DocumentElement.Attributes("NoCertificado").InnerText
        Certificado = no_certificado
    End Function

    ''' <summary>
    ''' Returns the last eight characters: for a 344-character seal, Mid starts at 337 and takes 337
    ''' through 344. A seal shorter than eight characters gives a start below 1, and Mid raises an
    ''' error.
    ''' </summary>
    Private Function DameSello()
        DameSello = Mid(strSelloCFD, Len(strSelloCFD) - 7)
    End Function

    ''' <summary>
    ''' Formats the amount with six decimals, then prepends as many zeros as the dot's position plus
    ''' one. For example, 1234.5 becomes "1234.500000", the dot is at position 5, so Lugar is 6 and
    ''' the result is "0000001234.500000".
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        Dim strT As String
        Dim Lugar As String
        Dim inti As Integer
        strT = Format(Monto, "##########.000000")
        Lugar = InStr(strT, ".") + 1
        For inti = 1 To CInt(Lugar)
            strT = "0" & strT
        Next inti
        DameTotal = strT
    End Function

    ''' <summary>
    ''' Builds the verification text, sets the encoder options and draws the QR into imgQR, then
    ''' saves it as QR.jpg in AppPath. On any encoding or save error the image is left as Nothing,
    ''' which is the signal btnImprimir_Click checks.
    ''' </summary>
    Private Sub GeneraQR()
        Dim strImprime As String


        ' The parameters carry the UUID (id), emitter RFC (re), receiver RFC (rr), the zero-padded
        ' total from DameTotal (tt) and the last eight seal characters (fe).
        strImprime = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" & txtUUID.Text & "&re=" &
        txtRFC.Texto & "&rr=" & txtRFCCliente.Texto & "&tt=" & DameTotal(txtTotal.Valor) & "&fe=" & DameSello()

        'Direccion de tu sitio web idtributario con todos los parametros de la URL

        txtTextoQR.Text = strImprime
        ' These controls are reset on every call, so earlier user choices are replaced. Index 1
        ' picks the second entry of lsNivelCorreccion, and its text decides the error-correction
        ' level in the Select below.
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4
        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = Color.FromArgb(colorQR)

        '/* --------------------------------------------------------- */
        '/* Tomamos el codigo de QR desde el formulario               */
        '/* --------------------------------------------------------- */
        If txtEscalaPixel.Text.Trim = "" Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", vbInformation)
            txtEscalaPixel.Focus()
            Exit Sub
        End If

        '/* --------------------------------------------------------- */
        '/* Si la escala esta en cero lo subimos a 4                  */
        '/* --------------------------------------------------------- */
        If Val(txtEscalaPixel.Text) = 0 Then
            txtEscalaPixel.Text = 4
        End If

        '/* --------------------------------------------------------- */
        '/* Verificamos el codificador en el que se generara el QR   */
        '/* --------------------------------------------------------- */
        Dim QRE As ThoughtWorks.QRCode.Codec.QRCodeEncoder = New ThoughtWorks.QRCode.Codec.QRCodeEncoder()
        QRE.QRCodeEncodeMode = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE
        QRE.QRCodeScale = Integer.Parse(txtEscalaPixel.Text)
        ' The texts must match exactly; a text that matches no case leaves the encoder's own
        ' default level.
        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)"
                QRE.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.L
                Exit Select
            Case "Medio (15%)"
                QRE.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.M
                Exit Select
            Case "Alto (25%)"
                QRE.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.Q
                Exit Select
            Case "Muy alto (30%)"
                QRE.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.H
                Exit Select
        End Select
        QRE.QRCodeVersion = 0

        '/* --------------------------------------------------------- */
        '/* Establecemos los colores de salida para el objeto QR      */
        '/* --------------------------------------------------------- */
        QRE.QRCodeBackgroundColor = Color.FromArgb(colorFondoQR)
        QRE.QRCodeForegroundColor = Color.FromArgb(colorQR)

        '/* ********************************************************* */
        '/* Escribimos el codigo QR en el ibjeto PictureBox           */
        '/* ********************************************************* */
        Try
            If opForzarUTF.Checked Then 'Si no tildamos el check, deja que la misma libreria ejecute la detección constante.
                imgQR.Image = QRE.Encode(txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else
                imgQR.Image = QRE.Encode(txtTextoQR.Text)
            End If
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), ImageFormat.Jpeg)
        Catch Exc As Exception
            MsgBox(Exc.Message, MsgBoxStyle.Critical)
            imgQR.Image = Nothing
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Runs the print flow: choose a format, rebuild the QR, reread the saved invoice from SQL,
    ''' write it to an XML file and send it to the report class along with the customer's email.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim Formatos As New frmRuta
        Dim Formato As String
        Dim IdcFDI As Long
        Dim Reportes As ReportesImpresiones.clsReportesImpresiones
        Dim Ruta, Query As String

        ' If the dialog is cancelled (Ok false), nothing else happens. The chosen Formato is later
        ' passed to SeleccionFormato.
        Formatos.ShowDialog()
        If Not Formatos.Ok Then
            Formatos = Nothing
            Exit Sub
        Else
            Formato = Formatos.Formato
        End If
        Formatos = Nothing

        Cursor = Cursors.WaitCursor


        ' Clearing the image first means a picture left over from an earlier print cannot pass the
        ' check below.
        imgQR.Image = Nothing
        GeneraQR()
        If imgQR.Image Is Nothing Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim ConReporte As clsConexiones.clsConexiones
        Dim myDS As DataSet
        Dim SDA As SqlClient.SqlDataAdapter
        Dim ConSql As SqlClient.SqlConnection
        Dim dtCta As DataTable
        Dim rowF As DataRow
        Dim Email As String
        Dim ProcEmail As clsProcedures.clsProcedures

        ConReporte = New clsConexiones.clsConexiones
        ConSql = New SqlClient.SqlConnection
        If Not ConReporte.Conexion(ConSql) Then
            Exit Sub
        End If

        myDS = New DataSet
        ' Single quotes in the serie are doubled. The folio goes through Val, so a non-numeric
        ' folio matches folio 0.
        Query = "SELECT     dbo.CFDI.*, dbo.CLIENTES.* " &
                "FROM   dbo.CFDI INNER JOIN  " &
                "dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE  " &
                "WHERE CFDI.SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND CFDI.FOLIO=" & Val(txtFolio.Texto)
        dtCta = New DataTable
        ' The ID is the first column of the first returned row; with no matching invoice, the
        ' indexing below fails.
        dtCta = ConReporte.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" &
                                   Val(txtFolio.Texto), ConSql)
        rowF = dtCta(0)
        IdcFDI = rowF(0)
        ' This second SELECT is appended after a semicolon so that one command returns two result
        ' sets. Because of the inner joins, a line is dropped when its code has no INVENTARIO row
        ' or its product or unit key has no catalog row.
        Query = Query & ";" & "SELECT     TOP (100) PERCENT dbo.CLAVEPRODSERV.DESCRIPCION AS DESCRIPCIONCLAVESAT, dbo.UNIDADES.NOMBRE AS DESCRIPCIONUNIDADSAT, " &
                "dbo.CFDI_PART.CANTIDAD, dbo.CFDI_PART.UNIDAD,  dbo.CFDI_PART.CODIGO, " &
                "dbo.CFDI_PART.IMPUESTO, dbo.CFDI_PART.PRECIOUNISD, dbo.CFDI_PART.IMPORTESD, dbo.CFDI_PART.PRECIOUNICD, dbo.CFDI_PART.IMPORTECD,  " &
                "dbo.CFDI_PART.DESCRIPCION, dbo.CFDI_PART.IEPS, dbo.CFDI_PART.CLAVEPRODSERV, dbo.CFDI_PART.CLAVEUNIDAD, dbo.CFDI_PART.IMPORTEIVA, dbo.CFDI_PART.IMPORTEIEPS,  " &
                "dbo.CFDI_PART.PORC_IVA, dbo.CFDI_PART.PORC_IEPS, dbo.CFDI_PART.DESCUENTO_PORC, dbo.INVENTARIO.UMEDIDA, dbo.INVENTARIO.P_IVA, " &
                "dbo.INVENTARIO.P_IEPS, dbo.INVENTARIO.LINEA, dbo.INVENTARIO.MARCA, dbo.INVENTARIO.PROVEEDOR, dbo.INVENTARIO.ROTACION, dbo.INVENTARIO.CLASIFICACION, " &
                "dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, dbo.INVENTARIO.PRECIO6, dbo.INVENTARIO.PRECIO7, dbo.INVENTARIO.PRECIO8  " &
                "FROM         dbo.CFDI_PART INNER JOIN  " &
                "dbo.INVENTARIO ON dbo.CFDI_PART.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN  " &
                "dbo.CLAVEPRODSERV ON dbo.INVENTARIO.CLAVEPRODSERV = dbo.CLAVEPRODSERV.CLAVE INNER JOIN  " &
                "dbo.UNIDADES ON dbo.INVENTARIO.CLAVEUNIDAD = dbo.UNIDADES.CLAVE  " &
                "WHERE dbo.CFDI_PART.IDCFDI=" & IdcFDI & " ORDER BY dbo.CFDI_PART.IDCFDI"

        SDA = New SqlClient.SqlDataAdapter(Query, ConSql)
        SDA.Fill(myDS)
        ' Fill names the result tables Table and Table1, so they are renamed in the order the
        ' queries appear.
        myDS.Tables(0).TableName = "CABEZA"
        myDS.Tables(1).TableName = "PARTIDAS"
        Ruta = AppPath()
        ' The first Ruta assignment is replaced here. The file goes to an XML folder at the root
        ' of the drive holding AppPath, e.g. an app in C:\App writes C:\XML\CFDI.xml. WriteSchema
        ' stores the column types along with the data.
        Ruta = System.IO.Path.GetPathRoot(AppPath) & "XML\CFDI.xml"
        myDS.WriteXml(Ruta, XmlWriteMode.WriteSchema)
        Cursor = Cursors.Default
        ConSql.Close()

        ProcEmail = New clsProcedures.clsProcedures
        ' The email is looked up by the customer key and lowercased before it is handed to the
        ' report object.
        Email = ProcEmail.BuscaEmail(Cliente)
        Email = LCase(Email)
        ProcEmail = Nothing

        Reportes = New ReportesImpresiones.clsReportesImpresiones

        Reportes.Exportar = True
        Reportes.EmailCliente = Email
        Reportes.Serie = txtSerie.Texto
        Reportes.Folio = txtFolio.Texto
        Reportes.Monto = txtTotal.Valor
        Reportes.Emisor = txtRFC.Texto
        Reportes.Receptor = txtRFCCliente.Texto
        ' This is the value set by GrabaDatosCFDI at save time.
        Reportes.Fecha = FechaEmisionTimbrado
        Reportes.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.ModoCFDI
        Reportes.SeleccionFormato(Formato, Ruta)
        Reportes = Nothing


    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs once: the timer disables itself, then selects the fourth tab (zero-based index 3).
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        tabControl.SelectTab(3)
    End Sub

    Private Sub optUnaSola_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUnaSola.CheckedChanged
        If optUnaSola.Checked Then
            txtCondicionesPago.Texto = "CONTADO"
        End If
    End Sub

    Private Sub optParcialidades_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optParcialidades.CheckedChanged
        ' The last entry of cboForma is chosen only while the combo is still enabled, which
        ' GrabaDatosCFDI turns off after saving.
        If optParcialidades.Checked Then
            txtCondicionesPago.Texto = "CREDITO"
            If cboForma.Enabled Then
                cboForma.SelectedIndex = cboForma.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the configured RFC, certificate and key paths, XML folder and web-service user. The
    ''' password is printed as asterisks instead of its value, and the last fields follow each other
    ''' without line breaks.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox("RFC: " & RFC & vbNewLine & _
               "RUTA CER: " & rutaCertificado & vbNewLine & _
               "RUTAKEY: " & rutaKey & _
               "RUTAXML: " & RutaXML & "USER: " & USUARIOWS & "PASS: ********")

    End Sub

    ''' <summary>
    ''' Pairs a product/service key with a unit key as plain strings.
    ''' </summary>
    Private Structure tComplemento
        Dim CLAVEPRODSERV As String
        Dim CLAVEUNIDAD As String
    End Structure

    ''' <summary>
    ''' Pairs the description of a product/service key with the description of a unit.
    ''' </summary>
    Private Structure tDescripcion
        Dim DESCRIPCIONCLAVE As String
        Dim DESCRIPCIONUNIDAD As String
    End Structure

    ''' <summary>
    ''' Kind of stamping, with ingreso as 1 and egreso as 2.
    ''' </summary>
    Public Enum tipoTimbrado As Integer
        ingreso = 1
        egreso = 2
    End Enum

    ''' <summary>
    ''' Opens the UUID lookup filtered by the current customer key and name. The UUID is copied only
    ''' when the dialog ends with Ok, so cancelling keeps the current value.
    ''' </summary>
    Private Sub txtUUIDRelacion_btnClick() Handles txtUUIDRelacion.btnClick
        Dim frmAyudaCFDI As New frmAyudaUUID
        frmAyudaCFDI.Cliente = Cliente
        frmAyudaCFDI.NombreCliente = txtNombreCliente.Texto
        frmAyudaCFDI.ShowDialog()

        If frmAyudaCFDI.Ok Then
            txtUUIDRelacion.Texto = frmAyudaCFDI.UUID
        End If

    End Sub


    Private Sub txtUUIDRelacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUUIDRelacion.Load

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        AyudaF1("http://soporte.example/recomendaciones-cfdi-33")
    End Sub

    ''' <summary>
    ''' Process.Start hands the address to the shell, which opens it with the default handler.
    ''' </summary>
    Public Sub AyudaF1(ByVal Ruta As String)
        Dim RutaInicial As String
        RutaInicial = IO.Directory.GetCurrentDirectory().ToString
        Process.Start(Ruta)

    End Sub

    ''' <summary>
    ''' Runs Refrescar once per enabling of the timer, then switches the timer off.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Refrescar()
        Timer2.Enabled = False
    End Sub

    Private Sub gridPartidas_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPartidas.CellContentClick

    End Sub

    ''' <summary>
    ''' Works only before saving, while Aceptar is enabled. On Ok the row's DESCRIPCION cell is
    ''' replaced, and GrabaDatosCFDI stores that value.
    ''' </summary>
    Private Sub gridPartidas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPartidas.CellDoubleClick
        Dim frmDatos As New frmDatosRenglon
        Dim intR As Integer
        If btnAceptar.Enabled = False Then
            Exit Sub
        End If
        intR = e.RowIndex
        frmDatos.Descripcion = gridPartidas.Item(gridPartidas.Columns.Item("DESCRIPCION").Index, intR).Value
        frmDatos.ShowDialog()
        If frmDatos.Ok Then
            gridPartidas.Item(gridPartidas.Columns.Item("DESCRIPCION").Index, intR).Value = frmDatos.Descripcion
        End If
        frmDatos = Nothing

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarsat.Click


    End Sub

    ''' <summary>
    ''' Hiding the related-UUID box does not clear it, and GrabaDatosCFDI still writes
    ''' txtUUIDRelacion when CFDI33 is set.
    ''' </summary>
    Private Sub chkPrevio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrevio.CheckedChanged
        If chkPrevio.Checked Then
            lblUUIDRelacion.Visible = True
            txtUUIDRelacion.Visible = True
        Else
            lblUUIDRelacion.Visible = False
            txtUUIDRelacion.Visible = False
        End If
    End Sub

    Private Sub cboMoneda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMoneda.SelectedIndexChanged
        ' The first currency (index 0), or no selection (-1), hides the exchange rate. LIBRENUM1
        ' is still filled from txtTipoCambio either way.
        If cboMoneda.SelectedIndex > 0 Then
            lblTipoCambio.Visible = True
            txtTipoCambio.Visible = True
        Else
            lblTipoCambio.Visible = False
            txtTipoCambio.Visible = False
        End If
    End Sub

    Private Sub lblObservaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblObservaciones.Click
        Dim Cadena As String
        Cadena = InputBox("Observaciones", "Observaciones", Observaciones)
        ' InputBox returns an empty string both on cancel and on empty input, so both keep the
        ' previous text; observations cannot be cleared this way.
        If Cadena = "" Then
            Exit Sub
        End If
        Observaciones = Cadena
        lblObservaciones.Text = Cadena
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint

    End Sub

    ''' <summary>
    ''' Prompts for a corrected customer RFC, shows it in txtRFCCliente and updates CLIENTES.RFC for
    ''' the current customer key. A blank answer or cancel changes nothing, and the Finally block
    ''' closes the connection even when the update throws.
    ''' </summary>
    Private Sub btnCostoProm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCostoProm.Click
        Dim Valor As String
        Dim ContCostoProm As clsConexiones.clsConexiones
        Dim ConSql As SqlClient.SqlConnection
        Valor = InputBox("RFC Correcto", "RFC Correcto", txtRFCCliente.Texto)
        If Valor = "" Then
            Exit Sub
        End If
        txtRFCCliente.Texto = Valor
        'Grabar el RFC correcto.
        ContCostoProm = New clsConexiones.clsConexiones
        ConSql = New SqlClient.SqlConnection
        Try
            ContCostoProm.Conexion(ConSql)
            ContCostoProm.EjecutaSQL("UPDATE CLIENTES SET RFC='" & Replace(Valor, "'", "''") & "' WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", ConSql)
        Finally
            ConSql.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Unlocks the total fields for manual editing. GrabaDatosCFDI and the QR total read these
    ''' fields as they stand.
    ''' </summary>
    Private Sub Label37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label37.Click
        txtSubTotalAntes.Enabled = True
        txtDescuento.Enabled = True
        txtSubtotal.Enabled = True
        txtIVA.Enabled = True
        txtIEPS.Enabled = True
        txtTotal.Enabled = True
    End Sub

End Class
