' Builds, stamps and records a payment CFDI for a client's invoices listed in the grid.
' ComprobanteBasico sets up the shared FachadaCfdv33 with header, issuer, receiver and one
' concept, and Abonos writes one movement per selected grid row inside a single transaction.
' Timbrado sends temp.xml to the stamping web service and saves the returned XML under RutaXML as
' Serie plus Folio. It then calls GrabaDatosCFDI, which reads the stamp attributes back from that
' file and stores the header, item, PAGOS and DETALLE_PAGOS rows. GetXmlString must run before
' escribirResultado, because it sets nombreDelArchivoXMLTimbrado, the shared file name that
' escribirResultado and the UUID lookup depend on.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO

Imports QuasaRo
Imports AyudaClientes

Partial Public Class frmComplementosPagosCxC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Certificate path, key path and key password are shared by every instance of the form and are
    ''' handed to P00Setup in ComprobanteBasico.
    ''' </summary>
    Private Shared rutaCertificado As String = "C:\Certificado\aaa010101aaa_csd_03.cer"
    Private Shared rutaKey As String = "C:\Certificado\aaa010101aaa_csd_03.key"
    Private Shared passwordKey As String = "YOUR_KEY_PASSWORD"

    ''' <summary>
    ''' Shared, so all open instances of the form use one object; ComprobanteBasico replaces it with
    ''' a fresh instance on each call, so nothing from an earlier comprobante carries over.
    ''' </summary>
    Private Shared factura As New FachadaCfdv33


    ''' <summary>
    ''' When no row is current, CurrentRow is Nothing and the resulting exception is caught and
    ''' ignored, so the click does nothing.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs)
        Try
            If Grid.CurrentRow.Index < 0 Then
                Exit Sub
            End If
            Grid.Rows.Remove(Grid.CurrentRow)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rows are cleared before columns, then the table is rebound. Columns added by name only are
    ''' typed as String, so TOTAL, SALDO and ABONO hold text.
    ''' </summary>
    Private Sub IniciaGrid()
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
    ''' The pattern always gives four decimals and no thousands separator, using the current
    ''' culture's decimal mark: 1234.5 becomes "1234.5000" and 0 becomes "0.0000".
    ''' </summary>
    Function FormaTEO(Cadena As Double) As String
        Return Cadena.ToString("###0.0000")
    End Function

    ''' <summary>
    ''' Returns True only when every facade call completes; any exception shows Err.Description and
    ''' leaves the result False.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean
        ComprobanteBasico = False

        Try
            Dim comprobCabecero As Cfdv33.ComprobanteConcepto
            ''CONCEPTO DE Comprobante Cabecero
            ''========================================================
            factura = New FachadaCfdv33

            factura.P00Setup(2, 2, 2, rutaCertificado, rutaKey, passwordKey)

            ' Both amounts are passed as FormaTEO(0), which is "0.0000".
            factura.P01DatosGenerales(txtSeriePago.Texto, txtFolioPago.Texto, txtFecha.Texto, vbNullString, vbNullString, FormaTEO(0), vbNullString, "XXX", "1.00", FormaTEO(0), "P", "", txtCP.Texto, "")
            ' Mid is 1-based, so it takes characters 2 to 4 of the combo text: "(123) Nombre"
            ' gives "123".
            factura.P03Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(cboRegimen.Text, 2, 3))
            factura.P04Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, "", "", "P01")
            comprobCabecero = factura.P05ConceptosAgregar("84111506", "", "1.00", "ACT", "", "Pago", "0.00", "0.00", Nothing)

            ComprobanteBasico = True
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function


    ''' <summary>
    ''' clsCxC is created by name through Activator and called late-bound, so
    ''' CreaMovimientoCxCAtomico is resolved only at run time. Every movement shares cn and trn, so
    ''' they are committed together or not at all.
    ''' </summary>
    Private Sub Abonos()
        '---------CTAS POR COBRAR 
        Dim oConCXC As Object = Activator.CreateInstance("clsCxC", "clsCxC.clsCxC").Unwrap()
        Dim oCon As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection

        Dim Concepto, IdDoctoCxP, Descripción, Usuario, RFC As String
        Dim FechaEmision, FechaVencimiento As Date
        Dim Referencia As String
        Dim Cargo As Double
        Dim Movimiento As String
        Dim trn As SqlTransaction

        ' If the connection cannot be opened, the method returns without writing anything.
        If Not oCon.Conexion(cn) Then Exit Sub

        '''Guardar movimiento

        trn = cn.BeginTransaction("COMPRA")
        ' Everything up to Commit runs inside trn, so a failure on any row also undoes the
        ' movements already written for earlier rows.
        Try

        Movimiento = ""
        ' Missing ini entries come back as empty strings rather than failing.
        Usuario = ObtenerDatosIni(AppPath() + "\Sesion.ini", "SESION", "USUARIO", "")
        RFC = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "EMPRESA", "")


        ' Formatting to "dd/MMM/yy" and parsing back with CDate drops the time of day; the parse
        ' uses the current culture's month abbreviations. Emission and due dates are the same.
        FechaEmision = CDate(Format(txtFechaPago.Fecha, "dd/MMM/yy"))
        FechaVencimiento = CDate(Format(txtFechaPago.Fecha, "dd/MMM/yy"))

        For i = 0 To Grid.Rows.Count - 1
            ' Rows whose SEL cell is Nothing are skipped; only selected invoices get a movement.
            If Grid.Item(Grid.Columns.Item("SEL").Index, i).Value = Nothing Then Continue For

            ' The concept is read from Me.Concepto at the position selected in cboConceptoCxC, so
            ' both lists must keep the same order.
            Concepto = Me.Concepto(Me.cboConceptoCxC.SelectedIndex)
            ' SERIE "A" and FOLIO "15" give the reference "A-15".
            Referencia = Grid.Item("SERIE", i).Value & "-" & Grid.Item("FOLIO", i).Value
            Descripción = txtDocumento.Texto
            Cargo = Grid.Item(Grid.Columns.Item("ABONO").Index, i).Value

            ' Every row's movement carries the same operation number.
            IdDoctoCxP = txtNumOperacion.Texto

            Movimiento = Movimiento & oConCXC.CreaMovimientoCxCAtomico(cn, trn, Concepto, Usuario, Me.ClaveCliente, "", FechaEmision, FechaVencimiento, False, Cargo, Referencia, Descripción, IdDoctoCxP, 0, False, False, "A", 0, False, RFC, "", False, "") & vbNewLine
        Next
        Catch
            trn.Rollback()
            cn.Close()
            ' Throw rethrows the original exception to the caller after the rollback.
            Throw
        End Try

        trn.Commit()
        cn.Close()

    End Sub

    ''' <summary>
    ''' Returns True only after the service returns a non-empty cfdi and the stamped file has been
    ''' saved and recorded.
    ''' </summary>
    Private Function Timbrado() As Boolean
        Timbrado = False
        txtArea.Text = ""

        ' This local Path points at temp.xml and hides the class-level Path that escribirResultado
        ' and GrabaDatosCFDI assign.
        Dim Path = RutaXML & "\" + "temp.xml"
        ' Returns "" when the file is missing or malformed, which ends the function with False at
        ' the next check.
        Dim cadenaXML = GetXmlString(Path)

        If cadenaXML.Trim().Length = 0 Then Exit Function

        Dim servicio As New clsCFDI.mx.facturacfdi.v33.WSForcogsaService
        Dim data As clsCFDI.mx.facturacfdi.v33.wsTimbradoResponse
        Try
            ' A new token is requested on every call; authentication or stamping errors are shown
            ' in txtArea and return False.
            Dim au = servicio.Autenticar(USUARIOWS, CONTRASEÑAWS)
            data = servicio.Timbrar(cadenaXML, au.token)
        Catch ex As Exception
            txtArea.Text = ex.Message
            Exit Function
        End Try
        System.Console.Write(data.cfdi)

        ' strXML keeps the raw response, and GrabaDatosCFDI later stores it in the XML column.
        strXML = data.cfdi

        If data.cfdi IsNot Nothing AndAlso data.cfdi.Trim().Length > 0 Then
            ' At this point nombreDelArchivoXMLTimbrado is still only Serie plus Folio, without
            ' folder or extension.
            txtArea.Text = ">>> TIMBRADO CORRECTO: " & nombreDelArchivoXMLTimbrado & vbNewLine
            txtArea.Text &= data.cfdi

            Dim document As XDocument = XDocument.Parse(data.cfdi)
            ' The stamped document is saved before the name is turned into a full path below,
            ' because escribirResultado builds the path itself.
            escribirResultado(document)


            ' From here on the field holds the full path, e.g. "P120" becomes RutaXML &
            ' "\P120.xml", until the next GetXmlString resets it.
            nombreDelArchivoXMLTimbrado = RutaXML & "\" & nombreDelArchivoXMLTimbrado & ".xml"

            txtUUID.Text = LeerAtributo("UUID", nombreDelArchivoXMLTimbrado)

            ' temp.xml is deleted only on success, and GrabaDatosCFDI then runs; on failure the
            ' file stays for another attempt.
            System.IO.File.Delete(Path)
            Timbrado = True

            '''''''GRABA DATOS CFDI
            GrabaDatosCFDI()

        Else
            ' When the response has no cfdi, the service's mensaje is shown in txtArea and a
            ' message box, and the result stays False.
            txtArea.Text = data.mensaje
            Dim X = New XDocument(New XDeclaration("1.0", "utf-8", "yes"), _
                                  New XElement("Error", New XElement("Mensaje", data.mensaje)))
            MsgBox(data.mensaje)
        End If
    End Function

    ''' <summary>
    ''' With XmlResolver set to Nothing, external DTDs and entities are not fetched. Only
    ''' XmlException and FileNotFoundException are caught; other load errors reach the caller.
    ''' </summary>
    Private Function GetXmlString(strFile As String) As String
        GetXmlString = ""
        Dim xml As New XmlDocument()
        xml.XmlResolver = Nothing
        Try
            xml.Load(strFile)
        Catch xmEX As XmlException
            Console.WriteLine(xmEX.Message)
            txtArea.Text = "El archivo temp.xml no es valido: " + xmEX.Message
            Return ""
        Catch fEX As FileNotFoundException
            txtArea.Text = fEX.Message
            Return ""
        End Try

        ' Both attributes must exist on the root element, or Attributes(...) is Nothing and
        ' InnerText throws. Serie "P" and Folio "120" give the name "P120".
        Dim Serie As String = xml.DocumentElement.Attributes("Serie").InnerText
        Dim folio As String = xml.DocumentElement.Attributes("Folio").InnerText

        nombreDelArchivoXMLTimbrado = Serie & folio

        ' The document is serialized back to text through XmlTextWriter rather than returned as
        ' the raw file contents.
        Dim sw As New StringWriter()
        Dim xw As New XmlTextWriter(sw)
        xml.WriteTo(xw)
        GetXmlString = sw.ToString()

    End Function

    Private Sub escribirResultado(document As XDocument)

        ' VB does not treat backslash as an escape, so this joins with two backslashes, which
        ' Windows path resolution treats as one separator. Save overwrites any existing file.
        Path = RutaXML & "\\" & nombreDelArchivoXMLTimbrado & ".xml"

        document.Save(Path)
    End Sub

    ''' <summary>
    ''' Expects the stamped file to be at RutaXML\SeriePago&amp;FolioPago.xml, which matches what
    ''' escribirResultado wrote only when the text boxes hold the same Serie and Folio as temp.xml.
    ''' </summary>
    Private Sub GrabaDatosCFDI()
        Dim oCrea As clsCrearTablas.clsCrearTablas
        Dim Registro As DataRow
        Dim Registro2 As DataRow
        Dim tCFDI As DataTable
        Dim TCFDIPARTIDAS As DataTable
        Dim IdDoctoCFDI As Long

        Path = RutaXML & "\" & txtSeriePago.Texto & txtFolioPago.Texto & ".xml"

        ' Each LeerAtributo call reloads and reparses the whole file.
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        txtUUID.Text = strUUID
        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)
        noCertificado = Certificado(Path)

        oCrea = New clsCrearTablas.clsCrearTablas
        ' The tables come from clsCrearTablas, so the column names used below must match the ones
        ' it defines.
        tCFDI = oCrea.CFDI(False, False)
        Registro = tCFDI.NewRow
        Registro("ST") = "A"
        Registro("ADUANANOMBRE") = txtCliente.Texto
        Registro("CLIENTE") = txtCliente.Texto
        Registro("TipoComprobante") = cboTipoDocto.Text
        Registro("SERIE") = txtSeriePago.Texto
        Registro("FOLIO") = txtFolioPago.Texto
        Registro("STATUS") = 1
        Registro("FECHAHORA") = txtFecha.Texto
        Registro("CERTIFICADO") = noCertificado
        Registro("CONDICIONESPAGO") = ""
        Registro("FORMAPAGO") = cboForma.Text
        Registro("METODOPAGO") = "PUE"
        Registro("CADENAORIGINAL") = CadenaOriginal
        Registro("SELLODIGITAL") = SelloDigital
        Registro("PORCENTDESC") = 0
        Registro("SUBTOTALAD") = 0
        Registro("IMPORTEDESC") = 0
        Registro("SUBTOTALDD") = 0
        Registro("IVA") = 0
        Registro("TOTAL") = txtMontoTotal.Valor
        Registro("RECEPRFC") = txtRFCCliente.Texto
        Registro("RECEPNOMBRE") = txtNombreCliente.Texto
        Registro("RECEPCALLE") = ""
        Registro("RECEPNUMEXT") = ""
        Registro("RECEPNUMINT") = ""
        Registro("RECEPCOLONIA") = ""
        Registro("RECEPLOCALIDAD") = ""
        Registro("RECEPREFERENCIA") = ""
        Registro("RECEPMUNICIPIO") = ""
        Registro("RECEPESTADO") = ""
        Registro("RECEPPAIS") = "MEXICO"
        Registro("RECEPCODPOS") = ""
        Registro("EMISORRFC") = txtRFC.Texto
        Registro("EMISORNOMBRE") = txtNombreRazon.Texto
        Registro("EMISORCALLE") = ""
        Registro("EMISORNUMEXT") = ""
        Registro("EMISORNUMINT") = ""
        Registro("EMISORCOLONIA") = ""
        Registro("EMISORLOCALIDAD") = ""
        Registro("EMISORREFERENCIA") = ""
        Registro("EMISORMUNICIPIO") = ""
        Registro("EMISORESTADO") = ""
        Registro("EMISORPAIS") = "MEXICO"
        Registro("EMISORCODPOS") = txtCP.Texto
        Registro("XML") = strXML
        Registro("UUID") = strUUID
        Registro("fechaTimbrado") = fechaTimbrado
        Registro("SELLOCFD") = strSelloCFD
        Registro("CETIFICADOSAT") = strCertificadoSAT
        Registro("SelloSAT") = strSelloSAT
        Registro("FECHA") = Date.Now
        Registro("OBSERVACIONES") = ""
        Registro("FECHA_VENC") = Date.Now
        ' yyyyMMdd gives eight digits with no separators.
        FechaEmisionTimbrado = Date.Now.ToString("yyyyMMdd")
        Registro("CTAPAGO") = ""
        Registro("RFCPROVCERTIF") = RfcProvCertif
        Registro("USOCFDI") = "P01"
        Registro("DESCRIPCIONUSOCFDI") = Me.cboUSOCFDI.Text
        Registro("REGIMEN") = Mid(Me.cboRegimen.Text, 2, 3)
        ' Takes everything from character 7 on: "(123) Nombre" gives "Nombre".
        Registro("DESCRIPCIONREGIMEN") = Mid(Me.cboRegimen.Text, 7, Me.cboRegimen.Text.Length)
        Registro("REFERENCIA") = "OJO"

        tCFDI.Rows.Add(Registro)

        ''''TABLA PARTIDAS
        TCFDIPARTIDAS = oCrea.CFDIPart

        Registro2 = TCFDIPARTIDAS.NewRow

        Registro2("CANTIDAD") = 1
        Registro2("UNIDAD") = ""
        Registro2("CODIGO") = ""
        Registro2("PORC_IVA") = 0
        Registro2("PORC_IEPS") = 0
        Registro2("DESCRIPCION") = "Pago"
        Registro2("PRECIOUNISD") = 0
        Registro2("IMPORTESD") = 0
        Registro2("PRECIOUNICD") = 0
        Registro2("IMPORTECD") = 0
        Registro2("CLAVEPRODSERV") = "84111506"
        Registro2("CLAVEUNIDAD") = "ACT"
        Registro2("IMPORTEIVA") = 0
        Registro2("IMPORTEIEPS") = 0

        TCFDIPARTIDAS.Rows.Add(Registro2)

        '''GRABAR
        Dim oDocto As New clsDocto.clsDocto
        Dim cn2 As New SqlClient.SqlConnection
        Dim oCon2 As New clsConexiones.clsConexiones

        oCon2.Conexion(cn2)

        ' The payment tables are written only when GrabaDocto returns an id greater than zero;
        ' otherwise the connection is just closed.
        IdDoctoCFDI = oDocto.GrabaDocto(tCFDI, TCFDIPARTIDAS, "CFDI", cn2)

        Dim oCon3 As New clsConexiones.clsConexiones

        If IdDoctoCFDI > 0 Then
            ''''TABLA PAGOS
            Dim TPAGOS As New DataTable

            TPAGOS = oCrea.Pagos


            Registro = TPAGOS.NewRow
            Registro("IDCFDI") = IdDoctoCFDI
            Registro("MONTO") = txtMontoTotal.Valor
            Registro("NUM_OPERACION") = txtNumOperacion.Texto
            Registro("RFCEMISORCTAORD") = RFCCuentaEmisor
            Registro("NOMBREBANCOCTAORD") = BancoEmisor
            Registro("CTAORDENANTE") = CuentaEmisor
            Registro("RFCEMISORCTABEN") = RFCCuentaReceptor

            Registro("CTABENEFICIARIO") = CuentaReceptor
            Registro("NOMBREBANCOCTABEN") = BancoReceptor
            ' T is not a format specifier, so it appears literally between the date and the time.
            Registro("FECHAPAGO") = auxFechaPago.ToString("yyyy-MM-ddTHH:mm:ss")

            TPAGOS.Rows.Add(Registro)

            oCon3.Grabar("PAGOS", TPAGOS, cn2)

            ' Advances the folio counter for this serie and type PAGOS by one per saved payment;
            ' single quotes are doubled for the SQL literal.
            oCon3.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO+1 WHERE SERIE='" & Replace(txtSeriePago.Texto, "'", "''") & "' AND TIPO='PAGOS'", cn2)

            ''''''''''''''''''''''''''TABLA DETALLE PAGOS


            For i = 0 To Grid.Rows.Count - 1
                If Not Grid.Item(Grid.Columns.Item("SEL").Index, i).Value = Nothing Then
                    Dim DetallePagos As DataTable
                    Dim DETALLEPAGOREG As DataRow

                    ' A new one-row table is built and saved for each selected invoice.
                    DetallePagos = oCrea.DetallePagos

                    DETALLEPAGOREG = DetallePagos.NewRow

                    DETALLEPAGOREG("IDCFDI") = IdDoctoCFDI
                    DETALLEPAGOREG("UUID") = Grid.Item("UUID", i).Value
                    DETALLEPAGOREG("SERIE") = Grid.Item("SERIE", i).Value
                    DETALLEPAGOREG("FOLIO") = Grid.Item("FOLIO", i).Value
                    ' The stored count plus one; with late binding, a cell holding "2" still gives
                    ' 3.
                    DETALLEPAGOREG("PARCIALIDAD") = Grid.Item("PARCIALIDAD", i).Value + 1
                    DETALLEPAGOREG("IMPSALDOANT") = Grid.Item("REMANENTE", i).Value
                    DETALLEPAGOREG("IMPPAGADO") = Grid.Item("ABONO", i).Value
                    ' Remaining balance after this payment: REMANENTE 1000 and ABONO 250 give 750.
                    DETALLEPAGOREG("IMPSALDOINSOLUTO") = Grid.Item("REMANENTE", i).Value - Grid.Item("ABONO", i).Value
                    DetallePagos.Rows.Add(DETALLEPAGOREG)

                    oCon3.Grabar("DETALLE_PAGOS", DetallePagos, cn2)

                    ' Keeps the invoice row in step with the detail just written, so the next
                    ' payment starts from REMANENTE 750 and the next parcialidad number.
                    Using cmdAbono As New SqlCommand("UPDATE CFDI SET REMANENTE=REMANENTE - @ABONO, PARCIALIDAD=PARCIALIDAD + 1 WHERE SERIE=@SERIE AND FOLIO=@FOLIO", cn2)
                        cmdAbono.Parameters.AddWithValue("@ABONO", Grid.Item("ABONO", i).Value)
                        cmdAbono.Parameters.AddWithValue("@SERIE", Grid.Item("SERIE", i).Value)
                        cmdAbono.Parameters.AddWithValue("@FOLIO", Grid.Item("FOLIO", i).Value)
                        cmdAbono.ExecuteNonQuery()
                    End Using
                End If
            Next

            cn2.Close()
        Else
            cn2.Close()
        End If

        oDocto = Nothing


        ' These run whether or not GrabaDocto returned an id, so Aceptar is disabled and Imprimir
        ' enabled after every attempt.
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        txtFechaPago.Enabled = False

    End Sub

    ''' <summary>
    ''' GetElementsByTagName matches the prefixed names exactly, so other prefixes are not found.
    ''' With several complements, the value from the last one wins. A missing attribute gives "",
    ''' and an empty path returns Nothing.
    ''' </summary>
    Private Function LeerAtributo(ByVal Atributo As String, ByVal Path As String) As String
        Dim Valor As String

        If Not String.IsNullOrEmpty(Path) Then
            Dim doc As XmlDocument = New XmlDocument
            doc.XmlResolver = Nothing
            doc.Load(Path)

            Dim nodeComp As XmlNodeList = doc.GetElementsByTagName("cfdi:Comprobante")
            Dim nodeCompE As XmlElement = nodeComp(0)

            Dim nodeComplemento As XmlNodeList = nodeCompE.GetElementsByTagName("cfdi:Complemento")

            If nodeComplemento.Count >= 1 Then
                Dim element As XmlElement

                For Each element In nodeComplemento

                    Valor = element("tfd:TimbreFiscalDigital").GetAttribute(Atributo)
                Next
            End If

        End If
        Return (Valor)
    End Function

    Private Function Certificado(ByVal Path As String) As String
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(Path)

        ' NoCertificado is read from the root element, not from the stamp.
        Return doc.DocumentElement.Attributes("NoCertificado").InnerText
    End Function

    Private Function DameComplemento(Codigo As String) As tComplemento
        Dim oCon As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        oCon.Conexion(cn)

        Dim T As New DataTable
        ' Single quotes in the code are doubled before being placed in the SQL literal.
        T = oCon.LeerSQL("SELECT CLAVEPRODSERV, CLAVEUNIDAD FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cn)

        ' Both columns of the first row must be non-null, or the result's fields are left at their
        ' defaults; with no rows, Rows(0) throws.
        If (T.Rows(0)(0) IsNot DBNull.Value) And (T.Rows(0)(1) IsNot DBNull.Value) Then
            DameComplemento.CLAVEPRODSERV = T.Rows(0)(0)
            DameComplemento.CLAVEUNIDAD = T.Rows(0)(1)
        End If

        cn.Close()
    End Function

    ''' <summary>
    ''' Selects the first item equal to Buscar; if none matches, the current selection is left
    ''' unchanged.
    ''' </summary>
    Private Sub BuscaEnCombo(objCombo As ComboBox, Buscar As String)
        For I = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit Sub
            End If
        Next
    End Sub

End Class
