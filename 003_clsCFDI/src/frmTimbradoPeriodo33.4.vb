' Builds, seals and stamps a CFDI 3.3 from a period's lines and totals, which are handed in
' through form fields before Load runs, then records it in the database. Load fills the issuer
' from Conf.ini and CargarDatosEmpresa, and the receiver from CLIENTES. Aceptar validates its
' input, then takes one of two paths: it re-records an XML that already exists, or it calls
' ComprobanteBasico, seals, writes Temp.xml and calls Timbrado. Timbrado saves the stamped XML and
' calls GrabaDatosCFDI, which reads the stamp back from that file through LeerAtributo. The steps
' pass factura, CadenaOriginal, SelloDigital, Path and strXML between them, so their order
' matters.
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq
Imports System.Data.SqlClient
Imports clsCFDI.mx.facturacfdi.v33

''' <summary>
''' The CFDI 3.3 global invoice of a period: Load as frmTimbradoPeriodo40's (the period's lines handed over by
''' clsTimbrado.MostrarPeriodos, use P01 as 3.3 asks for the general public), Aceptar as frmTimbrado33's (build with
''' QuasaRo's 3.3 facade, seal, Temp.xml, stamp, save in CFDI/CFDI_PART), the lines and taxes as the 4.0 period
''' invoice reads them (0% and 16% bases, discounts, 8% and 6% IEPS).
''' </summary>
Partial Public Class frmTimbradoPeriodo33

    Private Sub frmTimbradoPeriodo33_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Certificate, key, key password and XML folder come from the section named EMPRESA plus
        ' the RFC read from DATOS, so each RFC has its own section.
        Dim RFC As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")
        rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
        rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
        passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")
        RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", "")

        CargarDatosEmpresa()
        lblVigencia.Text = "Certificado vigente hasta: " & gloVIGENCIA
        txtRFC.Texto = gloRFC : txtNombreRazon.Texto = gloEMPRESA : txtCalle.Texto = gloCALLE
        txtNoExterior.Texto = gloNO_EXT : txtNoInterior.Texto = gloNO_INT : txtColonia.Texto = gloCOLONIA
        txtLocalidad.Texto = gloLOCALIDAD : txtReferencia.Texto = gloREFERENCIA : txtMunicipio.Texto = gloMUNICIPIO
        txtEstado.Texto = gloESTADO : txtCP.Texto = gloLUGAREXPEDICION : txtLugarExpedicion.Texto = gloLUGAREXPEDICION

        cboTipoDocto.Items.AddRange({"ingreso", "egreso"})
        ' The document type is fixed by TipoComprobante (egreso is index 1) and locked, so
        ' ComprobanteBasico's "E"/"I" choice follows it.
        cboTipoDocto.SelectedIndex = If(TipoComprobante = tipoTimbrado.egreso, 1, 0)
        cboTipoDocto.Enabled = False
        ' ClaveUSO holds one key for the one combo item, so ClaveUSO(cboUSOCFDI.SelectedIndex) in
        ' ComprobanteBasico and GrabaDatosCFDI reads P01 while the combo holds only that item.
        ClaveUSO = {"P01"}
        cboUSOCFDI.Items.Add("P01 Por definir") : cboUSOCFDI.SelectedIndex = 0
        cboMoneda.SelectedIndex = 0 : txtTipoCambio.Valor = 1
        optUnaSola.Checked = True
        lblMostrador.Visible = FacturaPeriodo
        varFacturaPeriodo = False
        txtUUIDRelacion.Texto = UUID

        Dim Con As New clsConexiones.clsConexiones
        Dim Cn As New SqlConnection
        ' If the connection fails, Load stops here, so payment forms, regimes, the receiver and
        ' the lines stay unfilled.
        If Not Con.Conexion(Cn) Then Exit Sub
        Dim I As Integer = 0
        For Each Fila As DataRow In Con.LeerSQL("SELECT CLAVE, DESCRIPCION FROM METODOS_PAGO ORDER BY CLAVE", Cn).Rows
            cboForma.Items.Add(Fila("CLAVE") & " " & Fila("DESCRIPCION"))
            ' FormaPago(i) grows with the combo, so it holds the key of cboForma item i as long as
            ' the combo started empty.
            ReDim Preserve FormaPago(I)
            FormaPago(I) = Fila("CLAVE")
            I += 1
        Next
        ' "[601] General de Ley..." items, as frmTimbradoPeriodo40 lists them: Aceptar takes characters 2 to 4
        For Each Fila As DataRow In Con.LeerSQL("SELECT REGIMEN, DESCRIPCION FROM REGIMEN ORDER BY REGIMEN", Cn).Rows
            cboRegimen.Items.Add("[" & Fila("REGIMEN") & "] " & Fila("DESCRIPCION"))
        Next
        ' IndexOf matches only the full item text, so gloREGIMEN must read "[code] description";
        ' otherwise SelectedIndex becomes -1 and no regime is selected.
        cboRegimen.SelectedIndex = cboRegimen.Items.IndexOf(gloREGIMEN)
        Dim Receptor As New DataTable
        Using Cmd As New SqlCommand("SELECT * FROM CLIENTES WHERE CLAVE=@CLAVE", Cn)
            Cmd.Parameters.AddWithValue("@CLAVE", Cliente)
            Receptor.Load(Cmd.ExecuteReader())
        End Using
        Cn.Close()
        ' When the customer is not found, the receiver fields keep whatever they held before.
        If Receptor.Rows.Count > 0 Then
            Dim R As DataRow = Receptor.Rows(0)
            txtNombreCliente.Texto = R("NOMBRE").ToString() : txtRFCCliente.Texto = R("RFC").ToString()
            txtCalleCliente.Texto = R("CALLE").ToString() : txtNoExtCliente.Texto = R("NO_EXT").ToString()
            txtNoIntCliente.Texto = R("NO_INT").ToString() : txtColoniaCliente.Texto = R("COLONIA").ToString()
            txtLocalidadCliente.Texto = R("LOCALIDAD").ToString() : txtMunicipioCliente.Texto = R("MUNICIPIO").ToString()
            txtEstadoCliente.Texto = R("ESTADO").ToString() : txtPaisCliente.Texto = R("PAIS").ToString()
            txtReferenciaCliente.Texto = R("REFERENCIA").ToString() : txtEmailCliente.Texto = R("EMAIL").ToString()
        End If
        ' The receiver's postal code is set to the issuer's place of issue, not read from
        ' CLIENTES.
        txtCPCliente.Texto = gloLUGAREXPEDICION

        txtSerie.Texto = Serie
        txtFolio.Texto = Folio
        ' The date is written as text with no fraction of a second, on the 24-hour clock, and
        ' P01DatosGenerales receives it as it stands.
        txtFecha.Texto = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        gridPartidas.DataSource = dtPartidas
        txtSubTotalAntes.Valor = Val(Subtotal)
        txtDescuento.Valor = Val(Descuento)
        ' The subtotal shown is net of the discount, e.g. Subtotal "1000" and Descuento "50" give
        ' 950; Val reads a point as the decimal mark regardless of culture.
        txtSubtotal.Valor = Val(Subtotal) - Val(Descuento)
        txtIVA.Valor = Val(IVA)
        txtIEPS.Valor = Val(IEPS)
        txtTotal.Valor = Val(Total)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        If cboForma.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debe seleccionar el método de pago.", "", True, False, True)
            cboForma.Focus()
            Exit Sub
        ElseIf cboRelacion.Visible AndAlso cboRelacion.Text = "" Then
            Mensaje.Mensaje("No has especificado el tipo de Relación del egreso", "", True, False, True)
            cboRelacion.Focus()
            Exit Sub
        ElseIf txtUUIDRelacion.Visible AndAlso Len(txtUUIDRelacion.Texto) <> 36 Then
            Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
            txtUUIDRelacion.Enfoca()
            Exit Sub
        End If
        ' The combo index is stored, not the SAT key, so it points to the same form only while
        ' METODOS_PAGO keeps its order.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", CStr(cboForma.SelectedIndex))

        ' An XML already named serie+folio means this invoice was stamped: only its data is recorded again.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"
        If File.Exists(Path) Then
            If Mensaje.Mensaje("Ya existe el archivo " & Path & vbCrLf & "No debes sobre escribir un CFDI", "¿Deseas continuar?", True, True, True) = False Then Exit Sub
            Mensaje.Mensaje("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.", "", True, False, True)
            ' GrabaDatosCFDI reads the stamp from the existing file at Path, since Timbrado is
            ' skipped here.
            GrabaDatosCFDI()
            Ok = True
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        If ComprobanteBasico() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The seal is produced only after ComprobanteBasico has built the original chain, and
        ' Temp.xml is the file Timbrado reads back.
        SelloDigital = factura.P08GenerarSelloDigital()
        factura.Cfd.SaveToFile(RutaXML & "\Temp.xml", "UTF-8")
        If Timbrado() Then
            Ok = True
            Mensaje.Mensaje("CFDI Generado con Éxito", "", True, False, True)
        Else
            Mensaje.Mensaje("Error al timbrar", "Intenta más tarde.", True, False, True)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' One concept a line ("Venta", its ticket as the identification): the 0% and 16% amounts as its value, both
    ''' discounts, IEPS at 8% and 6% on their bases, IVA 16% on the 16% base and 0% on the 0% base. False when a line
    ''' lacks its SAT keys.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean
        ' Any type text other than "egreso" yields "I".
        Dim Tipo As String = If(cboTipoDocto.Text = "egreso", "E", "I")
        Dim Metodo As String = If(optParcialidades.Checked, "PPD", "PUE")
        ' Nothing rather than "0.00" is passed when there is no discount.
        Dim Descuento As String = If(txtDescuento.Valor > 0, Format(txtDescuento.Valor, "0.00"), Nothing)
        factura = New QuasaRo.FachadaCfdv33
        factura.P00Setup(2, 2, 2, rutaCertificado, rutaKey, passwordKey)
        ' The first two characters of the payment-form item are its key, e.g. "01 Efectivo" gives
        ' "01"; amounts are passed with two decimals, in MXN at rate "1".
        factura.P01DatosGenerales(txtSerie.Texto, txtFolio.Texto, txtFecha.Texto, Mid(cboForma.Text, 1, 2), txtCondicionesPago.Texto, Format(txtSubTotalAntes.Valor, "0.00"), Descuento, "MXN", "1", Format(txtTotal.Valor, "0.00"), Tipo, Metodo, txtLugarExpedicion.Texto, "")
        If txtUUIDRelacion.Visible AndAlso Len(txtUUIDRelacion.Texto) = 36 Then
            ' An egreso takes the relation type from the first two characters of cboRelacion; any
            ' other type uses "04".
            factura.P02CfdiRelacionadosAgregarOpcional(If(TipoComprobante = tipoTimbrado.egreso, Mid(cboRelacion.Text, 1, 2), "04"), txtUUIDRelacion.Texto)
        End If
        ' Characters 2 to 4 of "[601] General de Ley..." give "601".
        factura.P03Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(cboRegimen.Text, 2, 3))
        factura.P04Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, "", "", ClaveUSO(cboUSOCFDI.SelectedIndex))

        For i As Integer = 0 To gridPartidas.Rows.Count - 1
            Dim R As DataGridViewRow = gridPartidas.Rows(i)
            If R.IsNewRow Then Continue For
            Dim Codigo As String = R.Cells("CODIGO").Value & ""
            ' Or evaluates both cells; only DBNull counts as missing, so an empty-string key
            ' passes this check.
            If R.Cells("CLAVEPRODSERV").Value Is DBNull.Value Or R.Cells("CLAVEUNIDAD").Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEPRODSERV o la CLAVEUNIDAD para el código " & Codigo & ", " & R.Cells("DESCRIPCION").Value & vbCrLf & "No es posible continuar")
                Return False
            End If
            ' Appending "" turns DBNull into "", which Val reads as 0, so empty amount cells count
            ' as zero.
            Dim T0 As Double = Trunca(Val(R.Cells("T0").Value & ""), 2), T16 As Double = Trunca(Val(R.Cells("T16").Value & ""), 2)
            Dim D0 As Double = Trunca(Val(R.Cells("DESCTOT0").Value & ""), 2), D16 As Double = Trunca(Val(R.Cells("DESCTOT16").Value & ""), 2)
            Dim Ieps8 As Double = Val(R.Cells("IEPS8").Value & ""), Ieps6 As Double = Val(R.Cells("IEPS6").Value & "")
            Dim Importe As Double = T0 + T16
            ' Lines whose 0% plus 16% amount is zero or negative are skipped without a message and
            ' add no concept.
            If Importe <= 0 Then Continue For
            Dim Partida As QuasaRo.Cfdv33.ComprobanteConcepto = factura.P05ConceptosAgregar(R.Cells("CLAVEPRODSERV").Value, Codigo,
                Format(Trunca(Val(R.Cells("CANTIDAD").Value & ""), 2), "0.00"), R.Cells("CLAVEUNIDAD").Value, Nothing, "Venta",
                Format(Importe, "0.00"), Format(Importe, "0.00"), If(D0 + D16 > 0, Format(D0 + D16, "0.00"), Nothing))
            ' IEPS entries are added only when the line's IEPS is positive, and each rate only
            ' when its own base is positive.
            If Val(R.Cells("IEPS").Value & "") > 0 Then
                If Val(R.Cells("BASE8").Value & "") > 0 Then factura.P05ConceptoAgregarImpuestoTraslado(Format(Trunca(Val(R.Cells("BASE8").Value & ""), 2), "0.00"), "003", "Tasa", "0.080000", Format(Ieps8, "0.00"), Partida)
                If Val(R.Cells("BASE6").Value & "") > 0 Then factura.P05ConceptoAgregarImpuestoTraslado(Format(Trunca(Val(R.Cells("BASE6").Value & ""), 2), "0.00"), "003", "Tasa", "0.060000", Format(Ieps6, "0.00"), Partida)
            End If
            ' The 16% IVA base is the 16% amount net of its discount plus the 6% IEPS, e.g. T16
            ' 100, D16 10 and Ieps6 6 give "96.00". The tax amount is taken from the IVA column,
            ' not computed here.
            If T16 - D16 + Ieps6 > 0 Then factura.P05ConceptoAgregarImpuestoTraslado(Format(T16 - D16 + Ieps6, "0.00"), "002", "Tasa", "0.160000", Format(Trunca(Val(R.Cells("IVA").Value & ""), 2), "0.00"), Partida)
            ' The 0% base adds the 8% IEPS, e.g. T0 50, D0 0 and Ieps8 4 give "54.00", with tax
            ' "0.00".
            If T0 - D0 + Ieps8 > 0 Then factura.P05ConceptoAgregarImpuestoTraslado(Format(T0 - D0 + Ieps8, "0.00"), "002", "Tasa", "0.000000", "0.00", Partida)
        Next
        ' The tax summary and the original chain are built only after every concept is added, so a
        ' concept added later would be left out of both.
        factura.P06ImpuestosCrearResumenPorConceptos()
        CadenaOriginal = factura.P07GenerarCadenaOriginal()
        Return True
    End Function

    ''' <summary>Sends Temp.xml to the stamping service; the stamped XML is kept as serie+folio and recorded.</summary>
    Private Function Timbrado() As Boolean
        ' The text area is cleared first, so it ends up showing only this attempt's error or
        ' result.
        txtArea.Text = ""
        Dim Temp As String = RutaXML & "\Temp.xml"
        Dim xmlTemp As String = GetXmlString(Temp)
        ' An empty string means GetXmlString could not load Temp.xml and has already written the
        ' reason to txtArea.
        If xmlTemp.Trim.Length = 0 Then Return False
        Dim fac As New WSForcogsaService
        Dim logResp As wsTimbradoResponse
        Try
            ' A token is requested on each stamp; an exception from authenticating or stamping
            ' ends the attempt with its message.
            Dim auth As wsAutenticarResponse = fac.Autenticar(USUARIOWS, CONTRASEÑAWS)
            logResp = fac.Timbrar(xmlTemp, auth.token)
        Catch ex As Exception
            txtArea.Text = ex.Message
            Return False
        End Try
        ' An empty cfdi means the service refused the document; its mensaje is the only
        ' explanation shown.
        If logResp.cfdi Is Nothing OrElse logResp.cfdi.Trim.Length = 0 Then
            txtArea.Text = logResp.mensaje
            MsgBox(logResp.mensaje)
            Return False
        End If
        txtArea.Text = ">>> TIMBRADO CORRECTO :" & nombreDelArchivoXMLTimbrado & vbLf & logResp.cfdi
        strXML = logResp.cfdi
        ' nombreDelArchivoXMLTimbrado was set by GetXmlString from Temp.xml's Serie and Folio.
        ' GrabaDatosCFDI rebuilds the path from the text boxes, which finds this file only when
        ' the two agree.
        Path = RutaXML & "\" & nombreDelArchivoXMLTimbrado & ".xml"
        XDocument.Parse(logResp.cfdi).Save(Path)
        txtUUID.Text = LeerAtributo("UUID", Path)
        ' Temp.xml is deleted only after the stamped file is saved, so on any failure it remains
        ' for inspection.
        File.Delete(Temp)
        GrabaDatosCFDI()
        Return True
    End Function

    ''' <summary>The XML text of strFile, or "" when it cannot be read; sets the stamped file's name to serie+folio.</summary>
    Private Function GetXmlString(ByVal strFile As String) As String
        Dim doc As New XmlDocument
        ' With no resolver, loading fetches no external DTDs or entities.
        doc.XmlResolver = Nothing
        Try
            doc.Load(strFile)
        Catch ex As Exception
            txtArea.Text = "El archivo temp.xml no es valido: " & ex.Message
            Return ""
        End Try
        ' GetAttribute returns "" for a missing attribute, so a document without Serie or Folio
        ' gives a partial or empty name.
        nombreDelArchivoXMLTimbrado = doc.DocumentElement.GetAttribute("Serie") & doc.DocumentElement.GetAttribute("Folio")
        Return doc.OuterXml
    End Function

    ''' <summary>The invoice in CFDI and CFDI_PART (one line a ticket), as the 4.0 period invoice records it.</summary>
    Private Sub GrabaDatosCFDI()
        ' This is the file Timbrado saved, or, on the re-record path, the XML that already
        ' existed.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"
        ' Each LeerAtributo call loads the file again and reads the first stamp element.
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        txtUUID.Text = strUUID
        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)
        Dim Doc As New XmlDocument
        Doc.Load(Path)
        noCertificado = Doc.DocumentElement.GetAttribute("NoCertificado")
        ' On the re-record path strXML is still empty, so the file's own text is stored.
        If strXML = "" Then strXML = Doc.OuterXml

        Dim tbl As New clsCrearTablas.clsCrearTablas
        Dim dt As DataTable = tbl.CFDI(False, False)
        Dim dr As DataRow = dt.NewRow
        dr("ADUANANOMBRE") = Cliente : dr("CLIENTE") = Cliente
        dr("TipoComprobante") = cboTipoDocto.Text
        dr("SERIE") = txtSerie.Texto : dr("FOLIO") = txtFolio.Texto
        dr("STATUS") = 1 : dr("FECHAHORA") = txtFecha.Texto
        dr("CERTIFICADO") = noCertificado
        dr("CONDICIONESPAGO") = txtCondicionesPago.Texto
        dr("FORMAPAGO") = cboForma.Text
        ' The method is recorded from the option buttons, matching the PUE/PPD choice sent in
        ' ComprobanteBasico.
        dr("METODOPAGO") = If(optUnaSola.Checked, "[PUE] Pago en una sola exhibición", "[PPD] Pago en parcialidades o diferido")
        dr("CADENAORIGINAL") = CadenaOriginal : dr("SELLODIGITAL") = SelloDigital
        dr("PORCENTDESC") = 0
        dr("SUBTOTALAD") = txtSubTotalAntes.Valor : dr("IMPORTEDESC") = txtDescuento.Valor
        dr("SUBTOTALDD") = txtSubTotalAntes.Valor - txtDescuento.Valor
        dr("IVA") = txtIVA.Valor : dr("IEPS") = txtIEPS.Valor : dr("TOTAL") = txtTotal.Valor
        dr("RECEPRFC") = txtRFCCliente.Texto : dr("RECEPNOMBRE") = txtNombreCliente.Texto
        dr("RECEPCALLE") = txtCalleCliente.Texto : dr("RECEPNUMEXT") = txtNoExtCliente.Texto
        dr("RECEPNUMINT") = txtNoIntCliente.Texto : dr("RECEPCOLONIA") = txtColoniaCliente.Texto
        dr("RECEPLOCALIDAD") = txtLocalidadCliente.Texto : dr("RECEPREFERENCIA") = txtReferenciaCliente.Texto
        dr("RECEPMUNICIPIO") = txtMunicipioCliente.Texto : dr("RECEPESTADO") = txtEstadoCliente.Texto
        dr("RECEPPAIS") = "MEXICO" : dr("RECEPCODPOS") = txtCPCliente.Texto
        dr("EMISORRFC") = txtRFC.Texto : dr("EMISORNOMBRE") = txtNombreRazon.Texto
        dr("EMISORCALLE") = txtCalle.Texto : dr("EMISORNUMEXT") = txtNoExterior.Texto
        dr("EMISORNUMINT") = txtNoInterior.Texto : dr("EMISORCOLONIA") = txtColonia.Texto
        dr("EMISORLOCALIDAD") = txtLocalidad.Texto : dr("EMISORREFERENCIA") = txtReferencia.Texto
        dr("EMISORMUNICIPIO") = txtMunicipio.Texto : dr("EMISORESTADO") = txtEstado.Texto
        dr("EMISORPAIS") = "MEXICO" : dr("EMISORCODPOS") = txtCP.Texto
        dr("XML") = strXML : dr("UUID") = strUUID : dr("fechaTimbrado") = fechaTimbrado
        dr("SELLOCFD") = strSelloCFD : dr("CETIFICADOSAT") = strCertificadoSAT : dr("SelloSAT") = strSelloSAT
        dr("UUIDRELACIONADO") = txtUUIDRelacion.Texto
        dr("FECHA") = Date.Now
        dr("OBSERVACIONES") = Observaciones
        ' FECHA_VENC falls back to now when no due date was given.
        dr("FECHA_VENC") = If(Len(FechaVenc) > 0, CObj(FechaVenc), Date.Now)
        FechaEmisionTimbrado = Date.Now.ToString("yyyyMMdd")
        dr("CTAPAGO") = txtCtaPago.Texto
        dr("RFCPROVCERTIF") = RfcProvCertif
        dr("USOCFDI") = ClaveUSO(cboUSOCFDI.SelectedIndex) : dr("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
        ' From "[601] General de Ley" this keeps "601", and from character 7 on, "General de Ley".
        dr("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
        dr("DESCRIPCIONREGIMEN") = Mid(cboRegimen.Text, 7)
        dt.Rows.Add(dr)

        Dim dt1 As DataTable = tbl.CFDIPart
        For Each R As DataGridViewRow In gridPartidas.Rows
            ' Lines without a quantity are skipped here, while ComprobanteBasico skips lines by
            ' amount, so the two sets can differ.
            If R.IsNewRow OrElse Len(R.Cells("CANTIDAD").Value & "") = 0 Then Continue For
            Dim T0 As Double = Val(R.Cells("T0").Value & ""), T16 As Double = Val(R.Cells("T16").Value & "")
            ' Neto is the amount after both discounts, e.g. T0 50, T16 100, DESCTOT0 0 and
            ' DESCTOT16 10 give 140.
            Dim Neto As Double = Trunca(T0 + T16 - Val(R.Cells("DESCTOT0").Value & "") - Val(R.Cells("DESCTOT16").Value & ""), 2)
            Dim Renglon As DataRow = dt1.NewRow
            Renglon("CANTIDAD") = R.Cells("CANTIDAD").Value
            Renglon("UNIDAD") = R.Cells("UMEDIDA").Value
            ' The stored code is the fixed "ACT"; the line's own code goes to TXTLIBRE1, and the
            ' 0% and 16% amounts go to NUMLIBRE1 and NUMLIBRE2.
            Renglon("CODIGO") = "ACT"
            Renglon("PORC_IVA") = 0 : Renglon("PORC_IEPS") = 0 : Renglon("DESCUENTO_PORC") = 0
            Renglon("DESCRIPCION") = R.Cells("DESCRIPCION").Value
            Renglon("PRECIOUNISD") = Trunca(T0 + T16, 2) : Renglon("IMPORTESD") = Trunca(T0 + T16, 2)
            Renglon("PRECIOUNICD") = Neto : Renglon("IMPORTECD") = Neto
            Renglon("CLAVEPRODSERV") = R.Cells("CLAVEPRODSERV").Value
            Renglon("CLAVEUNIDAD") = R.Cells("CLAVEUNIDAD").Value
            Renglon("IMPORTEIVA") = Trunca(Val(R.Cells("IVA").Value & ""), 2)
            Renglon("IMPORTEIEPS") = Trunca(Val(R.Cells("IEPS").Value & ""), 2)
            Renglon("TXTLIBRE1") = R.Cells("CODIGO").Value
            Renglon("NUMLIBRE1") = Trunca(T0, 2) : Renglon("NUMLIBRE2") = Trunca(T16, 2)
            dt1.Rows.Add(Renglon)
        Next

        Dim Conn As New SqlConnection
        Dim Conexion As New clsConexiones.clsConexiones
        Conexion.Conexion(Conn)
        Call New clsDocto.clsDocto().GrabaDocto(dt, dt1, "CFDI", Conn)
        ' Conf.ini DATOS UUID decides whether FACTURAS_CAB also receives the UUID along with the
        ' CFDI flag.
        Dim ConUUID As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "UUID", False)
        Using Cmd As New SqlCommand("UPDATE FACTURAS_CAB SET CFDI=1" & If(ConUUID, ", UUID=@UUID", "") & " WHERE SERIE=@Serie AND FOLIO=@Folio", Conn)
            If ConUUID Then Cmd.Parameters.AddWithValue("@UUID", txtUUID.Text)
            Cmd.Parameters.AddWithValue("@Serie", txtSerie.Texto)
            Cmd.Parameters.AddWithValue("@Folio", txtFolio.Texto)
            ' The connection is opened again if GrabaDocto left it closed.
            If Conn.State <> ConnectionState.Open Then Conn.Open()
            Cmd.ExecuteNonQuery()
        End Using
        Conn.Close()

        ' Once recorded, Aceptar and the invoice inputs are locked against a second stamp, and
        ' printing is enabled.
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        cboForma.Enabled = False
        txtCondicionesPago.Enabled = False
        cboUSOCFDI.Enabled = False
        optUnaSola.Enabled = False
        optParcialidades.Enabled = False
        chkPrevio.Enabled = False
        txtUUIDRelacion.Enabled = False
    End Sub

    ''' <summary>An attribute of the stamp (tfd:TimbreFiscalDigital) of the XML at Ruta.</summary>
    Private Function LeerAtributo(ByVal Atributo As String, ByVal Ruta As String) As String
        Dim Doc As New XmlDocument
        Doc.Load(Ruta)
        ' Elements are matched by qualified name, so the stamp must use the tfd prefix; only the
        ' first match is read, and "" is returned when there is none.
        For Each Nodo As XmlElement In Doc.GetElementsByTagName("tfd:TimbreFiscalDigital")
            Return Nodo.GetAttribute(Atributo)
        Next
        Return ""
    End Function

End Class
