' Saves a stamped invoice, prints it, and runs the form's smaller handlers. GrabaDatosCFDI reads
' the stamp data back from the stamped XML file and fills one header row and one row per grid
' line. It stores them through clsDocto, marks the matching Facturas_cab row and locks the editing
' controls. Saving enables btnImprimir. Printing reloads the saved CFDI by serie and folio,
' generates the QR image, writes header and lines to CFDI.xml and hands that file to the report
' class. The remaining handlers open dialogs for a related UUID, line descriptions and
' cancellation, and toggle visibility of dependent fields.
Imports clsMensaje
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports clsCrearTablas.clsCrearTablas
Imports clsDocto.clsDocto
Imports System.Text
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpServerUtility
Imports clsConexiones
Imports clsConexiones.clsConexiones
Imports ClassLibrary1
Imports System.Net.Mail
Imports System.Xml.Serialization
Imports ReportesImpresiones.clsReportesImpresiones
Imports Cancelacion_CFD33.wsCancelSAT
Imports QuasaRo.QuasaRo
Imports FenlaTix
Imports BrataVan
Imports Ilitera
Imports ThoughtWorks.QRCode.Codec
Imports clsProcedures
Partial Class frmTimbrado33Vidrios
    Inherits Form

    Private Sub GrabaDatosCFDI()
        ' The file name is serie followed by folio, so RutaXML "C:\XML", serie "A" and folio "15"
        ' give "C:\XML\A15.xml". Each LeerAtributo call below loads this same file again.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        txtUUID.Text = strUUID
        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)
        ' NoCertificado comes from the root Comprobante element, not from the stamp complement
        ' that the calls above read.
        noCertificado = Certificado(Path)
        Dim CF As New clsCrearTablas.clsCrearTablas
        Dim DTR, DTRP As DataRow
        Dim DTT, dttPartidas As DataTable
        Dim D As clsDocto.clsDocto
        Dim Cn As SqlConnection
        Dim ID As Long


        ' Only the table schema comes from CF.CFDI. The filled row is added to it at the end of
        ' the header block.
        DTT = CF.CFDI(False, False)
        DTR = DTT.NewRow

        DTR.Item("ADUANANOMBRE") = Cliente
        DTR.Item("CLIENTE") = Cliente
        DTR.Item("TipoComprobante") = cboTipoDocto.Text
        DTR.Item("SERIE") = txtSerie.Texto
        DTR.Item("FOLIO") = txtFolio.Texto
        DTR.Item("STATUS") = 1
        DTR.Item("FECHAHORA") = txtFecha.Texto
        DTR.Item("CERTIFICADO") = noCertificado
        DTR.Item("CONDICIONESPAGO") = txtCondicionesPago.Texto
        DTR.Item("FORMAPAGO") = cboForma.Text

        ' The option buttons decide the payment method text: optUnaSola stores PUE and anything
        ' else stores PPD.
        If optUnaSola.Checked Then
            DTR.Item("METODOPAGO") = "[PUE] Pago en una sola exhibición"
        Else
            DTR.Item("METODOPAGO") = "[PPD] Pago en parcialidades o diferido"
        End If

        DTR.Item("CADENAORIGINAL") = CadenaOriginal
        DTR.Item("SELLODIGITAL") = SelloDigital
        DTR.Item("PORCENTDESC") = 0
        DTR.Item("SUBTOTALAD") = txtSubTotalAntes.Valor
        DTR.Item("IMPORTEDESC") = txtDescuento.Valor
        ' The subtotal after discount is derived here rather than read from a field, for example
        ' 1000 before discount minus 100 of discount stores 900.
        DTR.Item("SUBTOTALDD") = txtSubTotalAntes.Valor - txtDescuento.Valor
        DTR.Item("IVA") = txtIVA.Valor
        DTR.Item("TOTAL") = txtTotal.Valor
        DTR.Item("RECEPRFC") = txtRFCCliente.Texto
        DTR.Item("RECEPNOMBRE") = txtNombreCliente.Texto
        DTR.Item("RECEPCALLE") = txtCalleCliente.Texto
        DTR.Item("RECEPNUMEXT") = txtNoExtCliente.Texto
        DTR.Item("RECEPNUMINT") = txtNoIntCliente.Texto
        DTR.Item("RECEPCOLONIA") = txtColoniaCliente.Texto
        DTR.Item("RECEPLOCALIDAD") = txtLocalidadCliente.Texto
        DTR.Item("RECEPREFERENCIA") = txtReferenciaCliente.Texto
        DTR.Item("RECEPMUNICIPIO") = txtMunicipioCliente.Texto
        DTR.Item("RECEPESTADO") = txtEstadoCliente.Texto
        DTR.Item("RECEPPAIS") = "MEXICO"
        DTR.Item("RECEPCODPOS") = txtCPCliente.Texto

        ' When chkExpedicion is unchecked, the EXPIDE columns keep whatever defaults NewRow gave
        ' them.
        If chkExpedicion.Checked Then
            DTR.Item("EXPIDECALLE") = txtCalleEmision.Texto
            DTR.Item("EXPIDENUMEXT") = txtNoExteriorEmision.Texto
            DTR.Item("EXPIDENUMINT") = txtNoInteriorEmision.Texto
            DTR.Item("EXPIDECOLONIA") = txtColoniaEmision.Texto
            DTR.Item("EXPIDELOCALIDAD") = txtLocalidadEmision.Texto
            DTR.Item("EXPIDEREFERENCIA") = txtReferenciaEmision.Texto
            DTR.Item("EXPIDEMUNICIPIO") = txtMunicipioEmision.Texto
            DTR.Item("EXPIDEESTADO") = txtEstadoEmision.Texto
            DTR.Item("EXPIDEPAIS") = "MEXICO"
            DTR.Item("EXPIDECODPOS") = txtCPEmision.Texto
        End If

        DTR.Item("EMISORRFC") = txtRFC.Texto
        DTR.Item("EMISORNOMBRE") = txtNombreRazon.Texto
        DTR.Item("EMISORCALLE") = txtCalle.Texto
        DTR.Item("EMISORNUMEXT") = txtNoExterior.Texto
        DTR.Item("EMISORNUMINT") = txtNoInterior.Texto
        DTR.Item("EMISORCOLONIA") = txtColonia.Texto
        DTR.Item("EMISORLOCALIDAD") = txtLocalidad.Texto
        DTR.Item("EMISORREFERENCIA") = txtReferencia.Texto
        DTR.Item("EMISORMUNICIPIO") = txtMunicipio.Texto
        DTR.Item("EMISORESTADO") = txtEstado.Texto
        DTR.Item("EMISORPAIS") = "MEXICO"
        DTR.Item("EMISORCODPOS") = txtCP.Texto

        DTR.Item("XML") = strXML
        DTR.Item("UUID") = strUUID
        DTR.Item("fechaTimbrado") = fechaTimbrado
        DTR.Item("SELLOCFD") = strSelloCFD
        DTR.Item("CETIFICADOSAT") = strCertificadoSAT
        DTR.Item("SelloSAT") = strSelloSAT
        DTR.Item("FECHA") = System.DateTime.Now
        DTR.Item("OBSERVACIONES") = Observaciones
        ' An empty FechaVenc falls back to the current moment, so FECHA_VENC is always filled.
        If Len(FechaVenc) > 0 Then
            DTR.Item("FECHA_VENC") = FechaVenc
        Else
            DTR.Item("FECHA_VENC") = System.DateTime.Now
        End If

        DTR.Item("LIBRETXT1") = ListaPrecio
        DTR.Item("LIBRENUM1") = txtTipoCambio.Valor
        ' The eight-digit year-month-day string is the date later passed to the report as
        ' R_P.Fecha. Printing therefore uses the value set by the last save in this session.
        FechaEmisionTimbrado = System.DateTime.Now.ToString("yyyyMMdd")
        DTR.Item("CTAPAGO") = txtCtaPago.Texto

        ' In the CFDI33 branch, CTAPAGO set above is overwritten with the first two characters of
        ' cboRelacion.Text. Regime and currency are sliced by position, so combo text shaped like
        ' "[601] Nombre" gives "601" from Mid(2, 3) and "Nombre" from Mid(7).
        If CFDI33 Then
            DTR.Item("RFCPROVCERTIF") = RfcProvCertif
            DTR.Item("USOCFDI") = ClaveUSO(cboUSOCFDI.SelectedIndex)
            DTR.Item("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
            DTR.Item("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
            DTR.Item("DESCRIPCIONREGIMEN") = Mid(cboRegimen.Text, 7)
            DTR.Item("UUIDRELACIONADO") = txtUUIDRelacion.Texto
            DTR.Item("CTAPAGO") = Mid(cboRelacion.Text, 1, 2)
            DTR.Item("MONEDA") = Mid(cboMoneda.Text, 2, 3)


        End If

        DTT.Rows.Add(DTR)

        dttPartidas = CF.CFDIPart

        For I = 0 To gridPartidas.Rows.Count - 1

            ' Reading stops at the first row whose CANTIDAD cell is empty, so any rows after that
            ' gap are not saved.
            If Len(gridPartidas(gridPartidas.Columns("CANTIDAD").Index, I).Value) = 0 Then Exit For

            DTRP = dttPartidas.NewRow

            DTRP.Item("CANTIDAD") = gridPartidas(gridPartidas.Columns("CANTIDAD").Index, I).Value
            DTRP.Item("UNIDAD") = gridPartidas(gridPartidas.Columns("UMEDIDA").Index, I).Value
            DTRP.Item("CODIGO") = gridPartidas(gridPartidas.Columns("CODIGO").Index, I).Value
            DTRP.Item("PORC_IVA") = gridPartidas(gridPartidas.Columns("%IVA").Index, I).Value
            DTRP.Item("PORC_IEPS") = gridPartidas(gridPartidas.Columns("%IEPS").Index, I).Value
            DTRP.Item("DESCRIPCION") = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, I).Value
            ' The price and amount columns with and without tax (SD and CD) are both taken from
            ' the same grid columns PRECIOSINIMP and SUBTOTAL.
            DTRP.Item("PRECIOUNISD") = Trunca(gridPartidas(gridPartidas.Columns("PRECIOSINIMP").Index, I).Value, 2)
            DTRP.Item("IMPORTESD") = Trunca(gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, I).Value, 2)
            DTRP.Item("PRECIOUNICD") = Trunca(gridPartidas(gridPartidas.Columns("PRECIOSINIMP").Index, I).Value, 2)
            DTRP.Item("IMPORTECD") = Trunca(gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, I).Value, 2)
            DTRP.Item("DESCUENTO_PORC") = gridPartidas(gridPartidas.Columns("%DESCTO").Index, I).Value

            DTRP.Item("CLAVEPRODSERV") = gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, I).Value
            DTRP.Item("CLAVEUNIDAD") = gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, I).Value
            DTRP.Item("IMPORTEIVA") = Trunca(gridPartidas(gridPartidas.Columns("IVA").Index, I).Value, 2)
            ' PORC_IEPS is copied from the grid, but the IEPS amount is stored as 0.
            DTRP.Item("IMPORTEIEPS") = 0
            ' The glass-specific values TIPO, ALTO, ANCHO and MTS go into the free columns
            ' TXTLIBRE1 and NUMLIBRE1 to NUMLIBRE3. The print query reads these columns back.
            DTRP.Item("TXTLIBRE1") = gridPartidas(gridPartidas.Columns("TIPO").Index, I).Value
            DTRP.Item("NUMLIBRE1") = Trunca(gridPartidas(gridPartidas.Columns("ALTO").Index, I).Value, 2)
            DTRP.Item("NUMLIBRE2") = Trunca(gridPartidas(gridPartidas.Columns("ANCHO").Index, I).Value, 2)
            DTRP.Item("NUMLIBRE3") = Trunca(gridPartidas(gridPartidas.Columns("MTS").Index, I).Value, 2)

            dttPartidas.Rows.Add(DTRP)

        Next

        D = New clsDocto.clsDocto
        Cn = New SqlConnection
        Dim CnConex As New clsConexiones.clsConexiones()
        CnConex.Conexion(Cn)

        ' GrabaDocto receives the header and line tables together with the connection that the
        ' Facturas_cab update below reuses before closing it.
        ID = D.GrabaDocto(DTT, dttPartidas, "CFDI", Cn)
        D = Nothing
        ' As frmTimbrado33: the invoice is marked stamped (and its UUID kept with Conf.ini DATOS/UUID).
        Dim ConUUID As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "UUID", False)
        ' The UUID assignment is added to the statement only when the ini flag is set. The @UUID
        ' parameter is added under the same condition, so the SQL text and its parameters stay in
        ' step.
        Dim Cmd As New SqlCommand("Update Facturas_cab set cfdi=1" & If(ConUUID, ", UUID=@UUID", "") & " WHERE Serie=@Serie and folio=@Folio", Cn)
        If ConUUID Then Cmd.Parameters.AddWithValue("@UUID", txtUUID.Text)
        Cmd.Parameters.AddWithValue("@Serie", txtSerie.Texto)
        Cmd.Parameters.AddWithValue("@Folio", Val(txtFolio.Texto))
        Cmd.ExecuteNonQuery()
        Cn.Close()
        ' Disabling btnAceptar also blocks editing of line descriptions, because
        ' gridPartidas_CellDoubleClick exits when it is disabled.
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        cboForma.Enabled = False
        txtCondicionesPago.Enabled = False
        cboUSOCFDI.Enabled = False
        optUnaSola.Enabled = False
        optParcialidades.Enabled = False

    End Sub

    ''' <summary>
    ''' Returns the named attribute of tfd:TimbreFiscalDigital inside cfdi:Complemento. Tag names
    ''' are matched with these exact prefixes. When several Complemento elements exist, the last one
    ''' wins. With an empty path or no Complemento, the function returns Nothing. A Complemento
    ''' without that child makes Item return Nothing, so GetAttribute throws.
    ''' </summary>
    Private Function LeerAtributo(ByVal Atributo As String, ByVal Path As String) As String

        If Not String.IsNullOrEmpty(Path) Then
            Dim xmlDoc As New System.Xml.XmlDocument()
            Dim nodeList As XmlNodeList
            xmlDoc.Load(Path)

            Dim xel As XmlElement = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0)
            nodeList = xel.GetElementsByTagName("cfdi:Complemento")

            Dim elem As XmlElement
            If nodeList.Count >= 1 Then
                For Each elem In nodeList
                    LeerAtributo = elem.Item("tfd:TimbreFiscalDigital").GetAttribute(Atributo)
                Next
            End If
        End If
    End Function
    ''' <summary>
    ''' Throws if the root element has no NoCertificado attribute, because Attributes returns
    ''' Nothing in that case.
    ''' </summary>
    Private Function Certificado(ByVal Path As String) As String
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(Path)
        Certificado = xmlDoc.DocumentElement.Attributes("NoCertificado").InnerText
    End Function
    ''' <summary>
    ''' Returns the last eight characters of the CFD seal. For a seal of length 344, Mid starts at
    ''' 337 and takes characters 337 to 344.
    ''' </summary>
    Private Function DameSello()
        DameSello = Mid(strSelloCFD, Len(strSelloCFD) - 7)
    End Function
    ''' <summary>
    ''' Formats with six decimals and then prepends one zero more than the position of the decimal
    ''' point. For 1234.5, "1234.500000" has its point at 5, so six zeros are added and the result
    ''' is "0000001234.500000".
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        Dim strTotal As String
        Dim NoCar As String
        strTotal = Format(Monto, "##########.000000")
        NoCar = InStr(strTotal, ".") + 1
        For I As Integer = 1 To NoCar
            strTotal = "0" & strTotal
        Next I
        Return strTotal
    End Function

    Private Sub GeneraQR()
        ' The QR text is the SAT verification query with UUID, issuer RFC, receiver RFC, padded
        ' total and the seal tail from DameSello. It is shown in txtTextoQR, and the encoder reads
        ' it from there.
        Dim txt As String = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" + txtUUID.Text + "&re=" + txtRFC.Texto + "&rr=" + txtRFCCliente.Texto + "&tt=" + DameTotal(txtTotal.Valor) + "&fe=" & DameSello()
        txtTextoQR.Text = txt
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4
        ' The preview panels and the encoder colors both come from colorFondoQR and colorQR.
        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = Color.FromArgb(colorQR)
        If txtEscalaPixel.Text.Trim = "" Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", vbInformation)
            txtEscalaPixel.Focus()
            Exit Sub
        Else
            If Val(txtEscalaPixel.Text) = 0 Then txtEscalaPixel.Text = 4
        End If
        Dim qrcode As New QRCodeEncoder
        qrcode.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        qrcode.QRCodeScale = Integer.Parse(txtEscalaPixel.Text)
        ' The error-correction level is chosen by matching the list's display text. Text that
        ' matches none of these four cases leaves the encoder's own setting unchanged.
        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)" : qrcode.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
            Case "Medio (15%)" : qrcode.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M
            Case "Alto (25%)" : qrcode.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            Case "Muy alto (30%)" : qrcode.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.H
        End Select

        qrcode.QRCodeVersion = 0
        qrcode.QRCodeBackgroundColor = Color.FromArgb(colorFondoQR)
        qrcode.QRCodeForegroundColor = Color.FromArgb(colorQR)
        Try

            ' opForzarUTF decides whether the text is encoded with an explicit UTF-8 encoding or
            ' with the encoder's default.
            If opForzarUTF.Checked Then
                imgQR.Image = qrcode.Encode(txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else
                imgQR.Image = qrcode.Encode(txtTextoQR.Text)
            End If

            ' QR.jpg in AppPath is overwritten on every call. Encoding or saving errors are shown
            ' in a message box and do not stop the caller.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), Imaging.ImageFormat.Jpeg)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Printing expects GrabaDatosCFDI to have saved a CFDI row for the current serie and folio.
    ''' The ID lookup below takes row 0 and fails if no such row exists.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim FRuta As New frmRuta
        Dim Formato As String
        Dim CX As clsConexiones.clsConexiones
        Dim CN As SqlConnection
        FRuta.ShowDialog()
        ' Closing frmRuta without confirming ends the print before any cursor change, QR
        ' generation or database work.
        If FRuta.Ok = False Then
            FRuta = Nothing
            Exit Sub
        Else
            Formato = FRuta.Formato
            FRuta = Nothing
        End If

        Me.Cursor = Cursors.WaitCursor
        GeneraQR()

        CX = New clsConexiones.clsConexiones
        CN = New SqlConnection

        ' If the connection cannot be made, printing stops here.
        If Not CX.Conexion(CN) Then Exit Sub

        '*****************LEE DATOS PARA IMPRESION REPORTE

        Dim D As New DataSet
        Dim SD As SqlDataAdapter
        Dim Cadena As String

        ' The first statement of the batch returns the header joined with its client. Its @SERIE
        ' and @FOLIO parameters are filled where the adapter is built.
        Cadena = "SELECT     dbo.CFDI.*, dbo.CLIENTES.* FROM   dbo.CFDI INNER JOIN  dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE " &
          " WHERE CFDI.SERIE=@SERIE AND CFDI.FOLIO=@FOLIO"

        Dim DT As New DataTable
        ' The ID is read first so the second statement can filter the lines by IDCFDI.
        DT = CX.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & CLng(txtFolio.Texto), CN)

        Dim R As DataRow
        Dim ID As Long
        R = DT(0)
        ID = R(0)

        ' Lines are joined with INVENTARIO, CLAVEPRODSERV and UNIDADES through inner joins. A line
        ' whose code or catalog keys have no match there is left out of the report data.
        Cadena = Cadena & ";SELECT     TOP (100) PERCENT dbo.CLAVEPRODSERV.DESCRIPCION AS DESCRIPCIONCLAVESAT, dbo.UNIDADES.NOMBRE AS DESCRIPCIONUNIDADSAT, dbo.CFDI_PART.CANTIDAD, dbo.CFDI_PART.UNIDAD, " &
            " dbo.CFDI_PART.CODIGO, dbo.CFDI_PART.IMPUESTO, dbo.CFDI_PART.PRECIOUNISD, dbo.CFDI_PART.IMPORTESD, dbo.CFDI_PART.PRECIOUNICD, dbo.CFDI_PART.IMPORTECD, " &
            " dbo.CFDI_PART.DESCRIPCION, dbo.CFDI_PART.IEPS, dbo.CFDI_PART.CLAVEPRODSERV, dbo.CFDI_PART.CLAVEUNIDAD, dbo.CFDI_PART.IMPORTEIVA, dbo.CFDI_PART.IMPORTEIEPS, " &
            " dbo.CFDI_PART.NUMLIBRE1, dbo.CFDI_PART.NUMLIBRE2, dbo.CFDI_PART.NUMLIBRE3, dbo.CFDI_PART.TXTLIBRE1, " &
            " dbo.CFDI_PART.PORC_IVA, dbo.CFDI_PART.PORC_IEPS, dbo.CFDI_PART.DESCUENTO_PORC, dbo.INVENTARIO.UMEDIDA," &
            " dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.P_IEPS, dbo.INVENTARIO.LINEA, dbo.INVENTARIO.MARCA, dbo.INVENTARIO.PROVEEDOR," &
            " dbo.INVENTARIO.ROTACION, dbo.INVENTARIO.CLASIFICACION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.PRECIO2," &
            " dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, dbo.INVENTARIO.PRECIO6," &
            " dbo.INVENTARIO.PRECIO7, dbo.INVENTARIO.PRECIO8 " &
            " FROM         dbo.CFDI_PART INNER JOIN  dbo.INVENTARIO ON dbo.CFDI_PART.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN " &
            " dbo.CLAVEPRODSERV ON dbo.INVENTARIO.CLAVEPRODSERV = dbo.CLAVEPRODSERV.CLAVE INNER JOIN  dbo.UNIDADES ON dbo.INVENTARIO.CLAVEUNIDAD = dbo.UNIDADES.CLAVE " &
            " WHERE dbo.CFDI_PART.IDCFDI=" & ID & " ORDER BY dbo.CFDI_PART.IDCFDI"

        ' One Fill call loads both statements of the batch, giving Tables(0) for the header and
        ' Tables(1) for the lines.
        SD = New SqlDataAdapter(Cadena, CN)
        SD.SelectCommand.Parameters.AddWithValue("@SERIE", txtSerie.Texto)
        SD.SelectCommand.Parameters.AddWithValue("@FOLIO", CLng(txtFolio.Texto))
        SD.Fill(D)

        ' The table names CABEZA and PARTIDAS become the element names in the written XML that the
        ' report receives.
        D.Tables(0).TableName = "CABEZA"
        D.Tables(1).TableName = "PARTIDAS"

        Dim Path As String

        Path = AppPath()
        ' Uses only the root of AppPath (the drive on Windows). Every print overwrites the same
        ' CFDI.xml.
        Path = System.IO.Path.GetPathRoot(AppPath()) & "XML\" & "CFDI.xml"
        ' WriteSchema stores the table structure in the file together with the data.
        D.WriteXml(Path, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default

        CN.Close()

        Dim BE As New clsProcedures.clsProcedures
        Dim Email As String

        ' The client's email is looked up by client key and lowercased before it is given to the
        ' report class.
        Email = BE.BuscaEmail(Cliente)
        Email = LCase(Email)
        BE = Nothing

        '********************** GENERA REPORTE IMPRESION CREDITO FISCAL ****************************
        Dim R_P As New ReportesImpresiones.clsReportesImpresiones

        ' With Exportar set and the TimbradoCFDI mode, SeleccionFormato receives the format chosen
        ' in frmRuta and the CFDI.xml path written above.
        R_P.Exportar = True
        R_P.EmailCliente = Email
        R_P.Serie = txtSerie.Texto
        R_P.Folio = txtFolio.Texto
        R_P.Monto = txtTotal.Valor
        R_P.Emisor = txtRFC.Texto
        R_P.Receptor = txtRFCCliente.Texto
        R_P.Fecha = FechaEmisionTimbrado
        R_P.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.TimbradoCFDI
        R_P.SeleccionFormato(Formato, Path)
        R_P = Nothing

    End Sub
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs once: it disables itself and then switches to the tab at index 3.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        tabControl.SelectTab(3)

    End Sub


    ''' <summary>
    ''' Selecting single payment sets the conditions to "CONTADO". The partial-payment handler below
    ''' sets "CREDITO", and both values are stored in CONDICIONESPAGO when the invoice is saved.
    ''' </summary>
    Private Sub optUnaSola_CheckedChanged(sender As Object, e As EventArgs) Handles optUnaSola.CheckedChanged
        If optUnaSola.Checked Then
            txtCondicionesPago.Texto = "CONTADO"
        End If
    End Sub

    Private Sub optParcialidades_CheckedChanged(sender As Object, e As EventArgs) Handles optParcialidades.CheckedChanged
        If optParcialidades.Checked Then
            txtCondicionesPago.Texto = "CREDITO"
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click


        MsgBox("RFC: " & RFC & vbCrLf & "RUTA CER: " & rutaCertificado & vbCrLf & "RUTAKEY: " & rutaKey & "RUTAXML: " & RutaXML & "USER: " & USUARIOWS & "PASS: ********")

    End Sub

    ''' <summary>
    ''' A confirmed pick from frmAyudaUUID, filtered by the current client, fills the related UUID.
    ''' Cancelling leaves the current value unchanged.
    ''' </summary>
    Private Sub txtUUIDRelacion_btnClick() Handles txtUUIDRelacion.btnClick

        Dim Ayuda As New frmAyudaUUID

        Ayuda.Cliente = Cliente
        Ayuda.NombreCliente = txtNombreCliente.Texto

        Ayuda.ShowDialog()
        If Ayuda.Ok Then
            txtUUIDRelacion.Texto = Ayuda.UUID
        Else
            Exit Sub
        End If

    End Sub


    Private Sub txtUUIDRelacion_Load(sender As Object, e As EventArgs) Handles txtUUIDRelacion.Load

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        AyudaF1("http://ayuda.example/recomendaciones-cfdi-33")

    End Sub
    Public Sub AyudaF1(ByVal Ruta As String)

        Dim NombreCarpeta As String
        NombreCarpeta = System.IO.Directory.GetCurrentDirectory.ToString
        System.Diagnostics.Process.Start(Ruta)
    End Sub

    ''' <summary>
    ''' Calls Refrescar and then disables itself, so each time the timer is enabled it causes one
    ''' refresh.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Refrescar()
        Timer2.Enabled = False
    End Sub

    Private Sub gridPartidas_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellContentClick

    End Sub

    ''' <summary>
    ''' Only descriptions can be edited, and only while the invoice is unsaved. Header clicks with a
    ''' negative row index are ignored.
    ''' </summary>
    Private Sub gridPartidas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellDoubleClick
        If btnAceptar.Enabled = False Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub


        Dim DRP As New frmDatosRenglon
        Dim I As Integer

        I = e.RowIndex

        DRP.Descripcion = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, I).Value

        DRP.ShowDialog()

        If DRP.Ok Then

            gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, I).Value = DRP.Descripcion
        End If

        DRP = Nothing


    End Sub

    ''' <summary>
    ''' On a confirmed cancellation, the only change made here is showing the red "CANCELADO ANTE EL
    ''' SAT" banner.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        Dim F As New frmCancelarSAT40

        F.UUID = txtUUID.Text
        F.Serie = txtSerie.Texto
        F.Folio = txtFolio.Texto
        F.ShowDialog()

        If F.Ok Then txtArea.Visible = True : txtArea.ForeColor = Color.Red : txtArea.Text = "CANCELADO ANTE EL SAT"

    End Sub

    ''' <summary>
    ''' The related-UUID label and field are shown only while chkPrevio is checked. GrabaDatosCFDI
    ''' stores txtUUIDRelacion in either case.
    ''' </summary>
    Private Sub chkPrevio_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrevio.CheckedChanged
        lblUUIDRelacion.Visible = chkPrevio.Checked
        txtUUIDRelacion.Visible = chkPrevio.Checked
    End Sub

    ''' <summary>
    ''' Index 0 hides the exchange-rate field and any other index shows it. Saving stores
    ''' txtTipoCambio.Valor in LIBRENUM1 whether or not the field is visible.
    ''' </summary>
    Private Sub cboMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMoneda.SelectedIndexChanged

        If cboMoneda.SelectedIndex > 0 Then
            lblTipoCambio.Visible = True
            txtTipoCambio.Visible = True
        Else
            lblTipoCambio.Visible = False
            txtTipoCambio.Visible = False
        End If
    End Sub

    Private Structure tComplemento
        Public CLAVEPRODSERV As String
        Public CLAVEUNIDAD As String
    End Structure

    Private Structure tDescripcion
        Public DESCRIPCIONCLAVE As String
        Public DESCRIPCIONUNIDAD As String
    End Structure

    ''' <summary>
    ''' ingreso is 1 and egreso is 2.
    ''' </summary>
    Public Enum tipoTimbrado As Integer
        ingreso = 1
        egreso = 2
    End Enum
End Class
