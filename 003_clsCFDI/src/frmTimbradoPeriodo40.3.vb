' Stamps a CFDI invoice on this form: it saves it, prints it and handles the related actions.
' GrabaDatosCFDI reads the stamped XML written under RutaXML, copies the header fields and the
' grid lines into the two tables built by clsCrearTablas, and saves them through clsDocto. It then
' marks the invoice row in FACTURAS_CAB and locks the payment controls. btnImprimir_Click builds
' the QR image from the UUID and seal that GrabaDatosCFDI left in the shared fields, dumps the
' saved header and lines to an XML dataset, and passes it to the report class. The remaining
' handlers toggle controls, open lookup and cancellation dialogs, or show configuration.
Imports clsConexiones.clsConexiones
Imports clsCrearTablas.clsCrearTablas
Imports System.Xml
Imports clsMensaje.clsMensaje
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports ThoughtWorks.QRCode.Codec
Imports ThoughtWorks.QRCode.Codec.Data
Imports ThoughtWorks.QRCode.Codec.Util
Imports System.Text
Imports clsProcedures.clsProcedures
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.IO

Partial Public Class frmTimbradoPeriodo40
    Inherits System.Windows.Forms.Form

#Region "Metodos"
    Private Sub GrabaDatosCFDI()

        ' The stamped file is expected at RutaXML\ plus series plus folio plus ".xml". For
        ' example, series A and folio 15 give RutaXML\A15.xml.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"

        'Lee el contenido del XML de salida
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        ' Each LeerAtributo call loads the whole file again, so the file is read six times here,
        ' plus once more by Certificado.
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)

        ' txtUUID later feeds the optional UUID update, the QR text and the cancellation dialog.
        txtUUID.Text = strUUID

        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)
        ' NoCertificado is the issuer certificate number on the root Comprobante element, unlike
        ' NoCertificadoSAT, which comes from the stamp node.
        noCertificado = Certificado(Path)

        Dim Docto As clsDocto.clsDocto
        Dim Conn As SqlConnection
        Dim tbl As New clsCrearTablas.clsCrearTablas

        Dim dr As DataRow
        Dim Renglon As DataRow

        Dim dt As DataTable
        Dim dt1 As DataTable

        Dim NumDocto As Long
        Dim i As Long

        Dim Sql As String
        Dim Ok As Boolean

        Dim Row As Integer

        dt = tbl.CFDI(False, False)
        dr = dt.NewRow

        ' The same Cliente value fills both ADUANANOMBRE and CLIENTE.
        dr.Item("ADUANANOMBRE") = Cliente
        dr.Item("CLIENTE") = Cliente
        dr.Item("TipoComprobante") = cboTipoDocto.Text
        dr.Item("SERIE") = txtSerie.Texto
        dr.Item("FOLIO") = txtFolio.Texto
        dr.Item("STATUS") = 1
        dr.Item("FECHAHORA") = txtFecha.Texto
        dr.Item("CERTIFICADO") = noCertificado
        dr.Item("CONDICIONESPAGO") = txtCondicionesPago.Texto
        dr.Item("FORMAPAGO") = cboForma.Text

        ' The stored payment method is the full label text, and it follows the same option that
        ' sets CONTADO or CREDITO in txtCondicionesPago.
        If optUnaSola.Checked Then
            dr.Item("METODOPAGO") = "[PUE] Pago en una sola exhibición"
        Else
            dr.Item("METODOPAGO") = "[PPD] Pago en parcialidades o diferido"
        End If

        dr.Item("CADENAORIGINAL") = CadenaOriginal
        dr.Item("SELLODIGITAL") = SelloDigital

        dr.Item("PORCENTDESC") = 0
        dr.Item("SUBTOTALAD") = txtSubTotalAntes.Valor
        dr.Item("IMPORTEDESC") = txtDescuento.Valor
        ' The subtotal after discount is derived here instead of being read from a control. For
        ' example, 1000 before discount and 100 of discount store 900.
        dr.Item("SUBTOTALDD") = txtSubTotalAntes.Valor - txtDescuento.Valor
        dr.Item("IVA") = txtIVA.Valor
        dr.Item("IEPS") = txtIEPS.Valor
        dr.Item("TOTAL") = txtTotal.Valor

        dr.Item("RECEPRFC") = txtRFCCliente.Texto
        dr.Item("RECEPNOMBRE") = txtNombreCliente.Texto
        dr.Item("RECEPCALLE") = txtCalleCliente.Texto
        dr.Item("RECEPNUMEXT") = txtNoExtCliente.Texto
        dr.Item("RECEPNUMINT") = txtNoIntCliente.Texto
        dr.Item("RECEPCOLONIA") = txtColoniaCliente.Texto
        dr.Item("RECEPLOCALIDAD") = txtLocalidadCliente.Texto
        dr.Item("RECEPREFERENCIA") = txtReferenciaCliente.Texto
        dr.Item("RECEPMUNICIPIO") = txtMunicipioCliente.Texto
        dr.Item("RECEPESTADO") = txtEstadoCliente.Texto
        dr.Item("RECEPPAIS") = "MEXICO"
        dr.Item("RECEPCODPOS") = txtCPCliente.Texto

        ' The expedition address columns are assigned only when the checkbox is ticked; otherwise
        ' this row never sets them.
        If chkExpedicion.Checked Then
            dr.Item("EXPIDECALLE") = txtCalleEmision.Texto
            dr.Item("EXPIDENUMEXT") = txtNoExteriorEmision.Texto
            dr.Item("EXPIDENUMINT") = txtNoInteriorEmision.Texto
            dr.Item("EXPIDECOLONIA") = txtColoniaEmision.Texto
            dr.Item("EXPIDELOCALIDAD") = txtLocalidadEmision.Texto
            dr.Item("EXPIDEREFERENCIA") = txtReferenciaEmision.Texto
            dr.Item("EXPIDEMUNICIPIO") = txtMunicipioEmision.Texto
            dr.Item("EXPIDEESTADO") = txtEstadoEmision.Texto
            dr.Item("EXPIDEPAIS") = "MEXICO"
            dr.Item("EXPIDECODPOS") = txtCPEmision.Texto
        End If

        dr.Item("EMISORRFC") = txtRFC.Texto
        dr.Item("EMISORNOMBRE") = txtNombreRazon.Texto
        dr.Item("EMISORCALLE") = txtCalle.Texto
        dr.Item("EMISORNUMEXT") = txtNoExterior.Texto
        dr.Item("EMISORNUMINT") = txtNoInterior.Texto
        dr.Item("EMISORCOLONIA") = txtColonia.Texto
        dr.Item("EMISORLOCALIDAD") = txtLocalidad.Texto
        dr.Item("EMISORREFERENCIA") = txtReferencia.Texto
        dr.Item("EMISORMUNICIPIO") = txtMunicipio.Texto
        dr.Item("EMISORESTADO") = txtEstado.Texto
        dr.Item("EMISORPAIS") = "MEXICO"

        dr.Item("EMISORCODPOS") = txtCP.Texto

        dr.Item("XML") = strXML
        dr.Item("UUID") = strUUID
        dr.Item("fechaTimbrado") = fechaTimbrado

        dr.Item("SELLOCFD") = strSelloCFD
        dr.Item("CETIFICADOSAT") = strCertificadoSAT
        dr.Item("SelloSAT") = strSelloSAT
        dr.Item("UUIDRELACIONADO") = txtUUIDRelacion.Texto

        dr.Item("FECHA") = Date.Now

        dr.Item("OBSERVACIONES") = Observaciones

        '28/09/2004 5:34 pm a 15/11/2005 10:29 am
        If Len(FechaVenc) > 0 Then
            ' With no due date given, the due date falls back to the save moment, the same value
            ' as FECHA.
            dr.Item("FECHA_VENC") = FechaVenc
        Else
            dr.Item("FECHA_VENC") = Date.Now
        End If

        ' This yyyyMMdd string, for example 20240131, is kept in a shared field and later handed
        ' to the report as its date.
        FechaEmisionTimbrado = Date.Now.ToString("yyyyMMdd")

        dr.Item("CTAPAGO") = txtCtaPago.Texto

        If CFDI33 Then
            dr.Item("RFCPROVCERTIF") = RfcProvCertif
            ' USOCFDI stores the code that ClaveUSO gives for the selected index, while the
            ' description keeps the visible combo text.
            dr.Item("USOCFDI") = ClaveUSO(cboUSOCFDI.SelectedIndex)
            dr.Item("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
            ' The regime code is taken from characters 2 to 4 and the description from character 7
            ' on. For a text shaped like "[601] Name", that gives "601" and "Name".
            dr.Item("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
            dr.Item("DESCRIPCIONREGIMEN") = Mid(cboRegimen.Text, 7)

            ' In this branch CTAPAGO is overwritten with the first two characters of the relation
            ' combo, replacing the value set a few lines above.
            dr.Item("CTAPAGO") = Mid(cboRelacion.Text, 1, 2)
        End If

        dt.Rows.Add(dr)

        '06/06/2005 08:47 pm
        dt1 = tbl.CFDIPart

        ' Lines are read in grid order, and the loop stops at the first row whose CANTIDAD is
        ' empty, so any rows after a blank one are not saved.
        For Row = 0 To gridPartidas.Rows.Count - 1

            If Len(gridPartidas(gridPartidas.Columns("CANTIDAD").Index, Row).Value) = 0 Then Exit For

            Renglon = dt1.NewRow

            Renglon.Item("CANTIDAD") = gridPartidas(gridPartidas.Columns("CANTIDAD").Index, Row).Value
            Renglon.Item("UNIDAD") = gridPartidas(gridPartidas.Columns("UMEDIDA").Index, Row).Value

            ' Every saved line gets the fixed code ACT, and the real item code goes to TXTLIBRE1.
            ' The print query joins CFDI_PART.CODIGO to INVENTARIO.CODIGO, so the lines match the
            ' inventory row coded ACT.
            Renglon.Item("CODIGO") = "ACT"
            Renglon.Item("PORC_IVA") = 0
            Renglon.Item("PORC_IEPS") = 0
            Renglon.Item("DESCRIPCION") = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, Row).Value
            ' Unit price and amount both hold the tax-16 base plus the tax-0 base, passed through
            ' Trunca with 2.
            Renglon.Item("PRECIOUNISD") = Trunca(Val(gridPartidas(gridPartidas.Columns("T16").Index, Row).Value) + Val(gridPartidas(gridPartidas.Columns("T0").Index, Row).Value), 2)
            Renglon.Item("IMPORTESD") = Trunca(Val(gridPartidas(gridPartidas.Columns("T16").Index, Row).Value) + Val(gridPartidas(gridPartidas.Columns("T0").Index, Row).Value), 2)
            ' The discounted values subtract both discount columns. For example, T16 100, T0 50,
            ' DESCTOT16 10 and DESCTOT0 0 give 140 before Trunca.
            Renglon.Item("PRECIOUNICD") = Trunca((Val(gridPartidas(gridPartidas.Columns("T16").Index, Row).Value) + Val(gridPartidas(gridPartidas.Columns("T0").Index, Row).Value)) - Val(gridPartidas(gridPartidas.Columns("DESCTOT16").Index, Row).Value) - Val(gridPartidas(gridPartidas.Columns("DESCTOT0").Index, Row).Value), 2)
            Renglon.Item("IMPORTECD") = Trunca((Val(gridPartidas(gridPartidas.Columns("T16").Index, Row).Value) + Val(gridPartidas(gridPartidas.Columns("T0").Index, Row).Value)) - Val(gridPartidas(gridPartidas.Columns("DESCTOT16").Index, Row).Value) - Val(gridPartidas(gridPartidas.Columns("DESCTOT0").Index, Row).Value), 2)

            Renglon.Item("DESCUENTO_PORC") = 0

            Renglon.Item("CLAVEPRODSERV") = gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, Row).Value
            Renglon.Item("CLAVEUNIDAD") = gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, Row).Value

            Renglon.Item("IMPORTEIVA") = Trunca(gridPartidas(gridPartidas.Columns("IVA").Index, Row).Value, 2)
            Renglon.Item("IMPORTEIEPS") = Trunca(gridPartidas(gridPartidas.Columns("IEPS").Index, Row).Value, 2)

            Renglon.Item("TXTLIBRE1") = gridPartidas(gridPartidas.Columns("CODIGO").Index, Row).Value
            ' The two bases are also kept separately in the free numeric columns: NUMLIBRE1 for
            ' rate 0 and NUMLIBRE2 for rate 16.
            Renglon.Item("NUMLIBRE1") = Trunca(gridPartidas(gridPartidas.Columns("T0").Index, Row).Value, 2) 'IMPORTE tasa 0
            Renglon.Item("NUMLIBRE2") = Trunca(gridPartidas(gridPartidas.Columns("T16").Index, Row).Value, 2) 'IMPORTE TASA 16

            dt1.Rows.Add(Renglon)

        Next

        Docto = New clsDocto.clsDocto

        '12/01/2006 05:22 pm
        Conn = New SqlClient.SqlConnection

        Dim Conexion = New clsConexiones.clsConexiones
        ' Conexion prepares Conn, and the same connection is then used by GrabaDocto and by both
        ' updates below, so it is closed only at the end.
        Conexion.Conexion(Conn)

        ' The header table and the line table are handed over together with the type "CFDI", so
        ' the lines are saved with the header they belong to.
        NumDocto = Docto.GrabaDocto(dt, dt1, "CFDI", Conn)

        Sql = "Update Facturas_cab set cfdi=1"
        ' The UUID flag in the DATOS section of Conf.ini decides whether the second update also
        ' writes the UUID column.
        Ok = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "UUID", False)

        If Ok Then
            Sql = Sql & ", UUID=@UUID "
        End If

        'SEP 14/2016 PM
        Using Cmd As New SqlCommand("UPDATE FACTURAS_CAB SET CFDI=1 WHERE SERIE=@Serie AND FOLIO=@Folio", Conn)
            Cmd.Parameters.AddWithValue("@Serie", txtSerie.Texto)
            Cmd.Parameters.AddWithValue("@Folio", txtFolio.Texto)
            EjecutaComando(Cmd)
        End Using

        ' The WHERE clause has to be appended after the optional UUID clause so that the SET list
        ' stays before it.
        Sql = Sql & " WHERE Serie=@Serie and folio=@Folio"

        '07/08/2007 03:34 pm
        '10/08/2007 07:59 am
        '15/08/2007 07:12 pm
        Using Cmd As New SqlCommand(Sql, Conn)
            ' @UUID is added only when the clause was added, so the parameter list matches the SQL
            ' text in both cases.
            If Ok Then
                Cmd.Parameters.AddWithValue("@UUID", txtUUID.Text)
            End If
            Cmd.Parameters.AddWithValue("@Serie", txtSerie.Texto)
            Cmd.Parameters.AddWithValue("@Folio", txtFolio.Texto)
            EjecutaComando(Cmd)
        End Using

        Conn.Close()

        Docto = Nothing

        ' Disabling Aceptar also blocks description edits, because the grid double-click handler
        ' exits when this button is disabled.
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True

        '31/12/2005 05:48 pm
        cboForma.Enabled = False
        txtCondicionesPago.Enabled = False

        '15/06/2006 03:45 pm
        cboUSOCFDI.Enabled = False

        'FEB 9/2016 PM
        optUnaSola.Enabled = False
        optParcialidades.Enabled = False
        cboPeriodicidad.Enabled = False

        chkPrevio.Enabled = False
        txtUUIDRelacion.Enabled = False

    End Sub

    ''' <summary>
    ''' Opens the connection only when it is not already open. Opening an open SqlConnection raises
    ''' an error, and the connection may already be open after GrabaDocto.
    ''' </summary>
    Private Sub EjecutaComando(Cmd As SqlCommand)
        If Cmd.Connection.State <> ConnectionState.Open Then Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Returns the named attribute of tfd:TimbreFiscalDigital, or Nothing when the path is empty or
    ''' no cfdi:Complemento exists. It needs a cfdi:Comprobante element, and every Complemento found
    ''' must contain the stamp node.
    ''' </summary>
    Private Function LeerAtributo(Atributo As String, Path As String) As String
        If Not String.IsNullOrEmpty(Path) Then

            Dim xmlDoc As New XmlDocument()

            xmlDoc.Load(Path)

            Dim Comprobante As XmlNodeList

            Comprobante = xmlDoc.GetElementsByTagName("cfdi:Comprobante")

            Dim Complemento As XmlNodeList

            Complemento = CType(Comprobante(0), XmlElement).GetElementsByTagName("cfdi:Complemento")

            ' Count is used as a Boolean, so any nonzero count enters the loop.
            If Complemento.Count Then

                For Each nodo As XmlElement In Complemento

                    ' With several Complemento elements each pass overwrites the result, so the
                    ' last one wins. GetAttribute returns an empty string when the attribute is
                    ' absent.
                    LeerAtributo = nodo.Item("tfd:TimbreFiscalDigital").GetAttribute(Atributo)

                Next

            End If

        End If
    End Function

    ''' <summary>
    ''' Reads the NoCertificado attribute of the root element, so the file must be loadable and the
    ''' root must carry that attribute.
    ''' </summary>
    Private Function Certificado(Path As String) As String
        Dim xmlDoc As XmlDocument
        Dim nodo As XmlNode

        xmlDoc = New XmlDocument

        xmlDoc.Load(Path)

        nodo = xmlDoc.DocumentElement
        Certificado = nodo.Attributes("NoCertificado").InnerText

    End Function

    ''' <summary>
    ''' Keeps only the last 8 characters of the CFD seal and writes them back into strSelloCFD. For
    ''' a 344-character seal, Mid starts at 337. A second call on the 8 characters returns them
    ''' unchanged. The seal must be at least 8 characters long, or Mid gets a start below 1.
    ''' </summary>
    Private Function DameSello()
        strSelloCFD = Mid(strSelloCFD, Len(strSelloCFD) - 7)
        DameSello = strSelloCFD
    End Function

    ''' <summary>
    ''' Formats the amount with six decimals, then prepends one zero per position up to the one
    ''' after the decimal point. For example, 1234.5 becomes 1234.500000; the point is at 5, so 6
    ''' zeros give 0000001234.500000.
    ''' </summary>
    Private Function DameTotal(Monto As Double) As String
        DameTotal = Format(Monto, "##########.000000")

        Dim i0, i1 As Integer

        i0 = InStr(DameTotal, ".") + 1
        i1 = i0

        For i As Integer = 1 To i1
            DameTotal = "0" & DameTotal
        Next

    End Function

    Private Sub GeneraQR()

        Dim Cadena As String

        ' The verification text carries the UUID, issuer RFC, receiver RFC, the padded total and
        ' the last 8 seal characters. It therefore depends on GrabaDatosCFDI having filled txtUUID
        ' and strSelloCFD first.
        Cadena = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" & txtUUID.Text & "&re=" & txtRFC.Texto & "&rr=" & txtRFCCliente.Texto & "&tt=" & DameTotal(txtTotal.Valor) & "&fe=" & DameSello()

        txtTextoQR.Text = Cadena

        ' Index 1 selects the second correction level in the list, and the Select Case below maps
        ' it by its text. A text matching no case leaves the encoder's own default.
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4
        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = Color.FromArgb(colorQR)

        If txtEscalaPixel.Text.Trim = "" Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", vbInformation)
            txtEscalaPixel.Focus()
            Exit Sub
        End If
        ' A scale that Val reads as 0 is reset to 4 before Integer.Parse uses it.
        If Val(txtEscalaPixel.Text) = 0 Then
            txtEscalaPixel.Text = 4
        End If
        Dim Codificador As New QRCodeEncoder
        Codificador.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        Codificador.QRCodeScale = Integer.Parse(txtEscalaPixel.Text)
        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)"
                Codificador.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
            Case "Medio (15%)"
                Codificador.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M
            Case "Alto (25%)"
                Codificador.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            Case "Muy alto (30%)"
                Codificador.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.H
        End Select
        Codificador.QRCodeVersion = Nothing
        Codificador.QRCodeBackgroundColor = Color.FromArgb(colorFondoQR)
        Codificador.QRCodeForegroundColor = Color.FromArgb(colorQR)
        Try
            If opForzarUTF.Checked Then
                imgQR.Image = Codificador.Encode(txtTextoQR.Text, Encoding.UTF8)
            Else
                imgQR.Image = Codificador.Encode(txtTextoQR.Text)
            End If
            ' The image is written as QR.jpg in the application folder on each print, replacing
            ' the previous one. Encoding or saving errors are only shown in a message box, and
            ' printing continues.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim R As New frmRuta
        R.ShowDialog()

        ' Cancelling the format dialog stops before any QR, query or report work.
        If Not R.Ok Then
            R = Nothing
            Exit Sub
        End If

        Dim Formato As String
        Formato = R.Formato

        R = Nothing

        Cursor = Cursors.WaitCursor

        GeneraQR()

        Dim Conexion = New clsConexiones.clsConexiones
        Dim Conn = New SqlClient.SqlConnection

        ' When no connection can be made, the cursor is restored here, because the Finally block
        ' below has not been entered yet.
        If Not Conexion.Conexion(Conn) Then Cursor = Cursors.Default : Exit Sub

        Dim Reportes As ReportesImpresiones.clsReportesImpresiones
        Dim Ruta, Sql As String
        Try

        Dim Ds As DataSet
        Dim Adp As SqlDataAdapter

        Ds = New DataSet

        Sql = "SELECT     dbo.CFDI.*, dbo.CLIENTES.* FROM   dbo.CFDI INNER JOIN  dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE  WHERE CFDI.SERIE=@Serie AND CFDI.FOLIO=@Folio"

        Dim dt As New DataTable

        ' The saved header ID is looked up by series and folio. The first row is taken, so the
        ' invoice must already have been saved by GrabaDatosCFDI.
        Dim AdpID As New SqlDataAdapter("SELECT ID FROM CFDI WHERE SERIE=@Serie AND FOLIO=@Folio", Conn)
        AdpID.SelectCommand.Parameters.AddWithValue("@Serie", txtSerie.Texto)
        AdpID.SelectCommand.Parameters.AddWithValue("@Folio", txtFolio.Texto)
        AdpID.Fill(dt)

        Dim dr As DataRow

        dr = dt(0)

        Dim IDCFDI As Long

        ' IDCFDI is a Long, so only its digits are concatenated into the second query's text.
        IDCFDI = dr(0)

        Sql = Sql & ";SELECT     TOP (100) PERCENT dbo.CLAVEPRODSERV.DESCRIPCION AS DESCRIPCIONCLAVESAT, dbo.UNIDADES.NOMBRE AS DESCRIPCIONUNIDADSAT, dbo.CFDI_PART.CANTIDAD, dbo.CFDI_PART.UNIDAD, " & _
                    " dbo.CFDI_PART.CODIGO, dbo.CFDI_PART.IMPUESTO, dbo.CFDI_PART.PRECIOUNISD, dbo.CFDI_PART.IMPORTESD, dbo.CFDI_PART.PRECIOUNICD, dbo.CFDI_PART.IMPORTECD, " & _
                    " dbo.CFDI_PART.DESCRIPCION, dbo.CFDI_PART.CLAVEPRODSERV, dbo.CFDI_PART.CLAVEUNIDAD, dbo.CFDI_PART.IMPORTEIVA, dbo.CFDI_PART.IMPORTEIEPS, dbo.CFDI_PART.NUMLIBRE1, dbo.CFDI_PART.NUMLIBRE2, dbo.CFDI_PART.TXTLIBRE1, " & _
            " dbo.CFDI_PART.PORC_IVA, dbo.CFDI_PART.PORC_IEPS, dbo.CFDI_PART.DESCUENTO_PORC, dbo.INVENTARIO.UMEDIDA, dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.P_IEPS, " & _
                 " dbo.INVENTARIO.LINEA, dbo.INVENTARIO.MARCA, dbo.INVENTARIO.PROVEEDOR, dbo.INVENTARIO.ROTACION, dbo.INVENTARIO.CLASIFICACION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, dbo.INVENTARIO.PRECIO6, dbo.INVENTARIO.PRECIO7, dbo.INVENTARIO.PRECIO8 " & _
        " FROM         dbo.CFDI_PART INNER JOIN " & _
                      " dbo.INVENTARIO ON dbo.CFDI_PART.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN " & _
                      " dbo.CLAVEPRODSERV ON dbo.INVENTARIO.CLAVEPRODSERV = dbo.CLAVEPRODSERV.CLAVE INNER JOIN " & _
                      " dbo.UNIDADES ON dbo.INVENTARIO.CLAVEUNIDAD = dbo.UNIDADES.CLAVE " & _
        " WHERE dbo.CFDI_PART.IDCFDI=" & IDCFDI & " ORDER BY dbo.CFDI_PART.ID"

        ' Both SELECTs run as one batch, so Fill creates two tables in order: header first, lines
        ' second.
        Adp = New SqlDataAdapter(Sql, Conn)
        Adp.SelectCommand.Parameters.AddWithValue("@Serie", txtSerie.Texto)
        Adp.SelectCommand.Parameters.AddWithValue("@Folio", txtFolio.Texto)
        Adp.Fill(Ds)

        ' The XML written below carries these table names.
        Ds.Tables(0).TableName = "CABEZA"
        Ds.Tables(1).TableName = "PARTIDAS"

        Ruta = AppPath()

        ' The file goes to an XML folder at the root of the application's drive. For example, an
        ' application on C: writes C:\XML\CFDI.xml, replacing the value assigned just above.
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\CFDI.xml"

        Ds.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Finally
        ' Finally restores the cursor and closes the connection even when a query fails. The error
        ' still propagates, so the report part below does not run.
        Cursor = Cursors.Default

        '30/03/2010 01:08 pm
        Conn.Close()
        End Try

        Dim Procs As New clsProcedures.clsProcedures
        Dim Email As String

        Email = Procs.BuscaEmail(Cliente)
        ' The client e-mail is lowercased before it is handed to the report class for export.
        Email = LCase(Email)

        Procs = Nothing

        Reportes = New ReportesImpresiones.clsReportesImpresiones
        Reportes.Exportar = True
        Reportes.EmailCliente = Email
        Reportes.Serie = txtSerie.Texto
        Reportes.Folio = txtFolio.Texto
        Reportes.Monto = txtTotal.Valor
        Reportes.Emisor = txtRFC.Texto
        Reportes.Receptor = txtRFCCliente.Texto
        Reportes.Fecha = FechaEmisionTimbrado
        Reportes.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Reportes
        ' The report receives the chosen format and the dataset file written above, along with the
        ' invoice identifiers.
        Reportes.SeleccionFormato(Formato, Ruta)

        Reportes = Nothing

    End Sub

#End Region

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' The timer disables itself first, so the tab switch happens once.
        Timer1.Enabled = False

        ' Selects the tab at index 3, the fourth tab.
        tabControl.SelectTab(3)

    End Sub
    Private Sub optUnaSola_CheckedChanged(sender As Object, e As EventArgs) Handles optUnaSola.CheckedChanged

        ' Single payment implies cash terms; the parcialidades handler sets credit terms.
        If optUnaSola.Checked Then txtCondicionesPago.Texto = "CONTADO"

    End Sub

    Private Sub optParcialidades_CheckedChanged(sender As Object, e As EventArgs) Handles optParcialidades.CheckedChanged

        If optParcialidades.Checked Then txtCondicionesPago.Texto = "CREDITO"

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim Cadena As String

        With Me

            ' The password is never shown; only asterisks are printed in its place.
            Cadena = "RFC: " & RFC & _
            vbCrLf & "RUTA CER: " & .rutaCertificado & _
            vbCrLf & "RUTAKEY: " & .rutaKey & _
            "RUTAXML: " & RutaXML & _
            "USER: " & USUARIOWS & _
            "PASS: ********"

            MsgBox(Cadena)

        End With

    End Sub

    Private Sub txtUUIDRelacion_btnClick() Handles txtUUIDRelacion.btnClick
        Dim Ayuda As New frmAyudaUUID
        ' The lookup receives the client so it can offer that client's UUIDs. The chosen one is
        ' saved as UUIDRELACIONADO.
        Ayuda.Cliente = Cliente
        Ayuda.NombreCliente = txtNombreCliente.Texto
        Ayuda.ShowDialog()
        If Ayuda.Ok Then txtUUIDRelacion.Texto = Ayuda.UUID

    End Sub

    Private Sub txtUUIDRelacion_Load(sender As Object, e As EventArgs) Handles txtUUIDRelacion.Load

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Opens the help page through AyudaF1.
        AyudaF1("http://soporte.example/recomendaciones-cfdi-33")
    End Sub

    Sub AyudaF1(ByVal Ruta As String)
        Dim strPath As String
        strPath = System.IO.Directory.GetCurrentDirectory.ToString
        ' Process.Start hands the address to the shell, which opens it with the default program.
        Process.Start(Ruta)
    End Sub

    Private Sub gridPartidas_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellContentClick

    End Sub

    Private Sub gridPartidas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellDoubleClick

        ' Descriptions can be edited only before saving, and clicks on the header row (index -1)
        ' are ignored.
        If Not btnAceptar.Enabled Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        Dim DatosRenglon As New frmDatosRenglon
        Dim Renglon As Integer

        Renglon = e.RowIndex
        DatosRenglon.Descripcion = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, Renglon).Value
        DatosRenglon.ShowDialog()

        If DatosRenglon.Ok Then gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, Renglon).Value = DatosRenglon.Descripcion
        DatosRenglon = Nothing

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dim F As New frmCancelarSAT40
        F.UUID = txtUUID.Text
        F.Serie = txtSerie.Texto
        F.Folio = txtFolio.Texto
        F.ShowDialog()

        ' Only the on-screen label changes here; this handler does not write the cancellation
        ' anywhere.
        If F.Ok Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If

    End Sub

    Private Sub chkPrevio_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrevio.CheckedChanged
        ' The related-UUID field shows only while the previous-document box is ticked.
        lblUUIDRelacion.Visible = chkPrevio.Checked
        txtUUIDRelacion.Visible = chkPrevio.Checked
    End Sub

    Private Sub cboMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMoneda.SelectedIndexChanged
        ' Index 0 is treated as the base currency; any other selection shows the exchange rate
        ' fields.
        If cboMoneda.SelectedIndex > 0 Then

            lblTipoCambio.Visible = True
            txtTipoCambio.Visible = True

        Else

            lblTipoCambio.Visible = False
            txtTipoCambio.Visible = False

        End If

    End Sub

    Private Sub lblVigencia_Click(sender As Object, e As EventArgs) Handles lblVigencia.Click
        Adenda()
    End Sub
End Class
