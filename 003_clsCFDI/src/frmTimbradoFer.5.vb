' Builds, seals and stamps an electronic invoice (CFDI) from the form's fields and its line grid,
' then stores the stamped XML and records it. The Aceptar click handler validates the inputs and
' checks whether an XML for the same series and folio already exists. It then calls
' ComprobanteBasico to fill the shared factura object through its numbered steps, seals it and
' writes Temp.xml under RutaXML. Timbrado reads that file back through GetXmlString, which also
' sets nombreDelArchivoXMLTimbrado from the Serie and Folio attributes, and sends it to the
' stamping web service. On success, Timbrado hands the returned XML to escribirResultado and then
' reads the UUID from the saved file.
Imports System.Xml
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.IO


Imports System.Xml.Linq

Imports System.Xml.Serialization
Imports QuasaRo.Cfdv33
Imports clsCFDI.mx.facturacfdi.v33


Partial Public Class frmTimbradoFer
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Fills the shared factura object with header, issuer, receiver, line concepts and tax totals
    ''' by calling the P00 to P06 steps in order, and returns True only when all of them ran. A grid
    ''' row missing a key or any caught exception returns False. The caller still has to seal and
    ''' save the result.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean
        ' blnOk becomes True only as the last statement of the Try, so any early Exit Function or
        ' caught exception returns False.
        Dim blnOk As Boolean = False
        Dim strCANTIDAD As String
        Try
            Dim strCodigo As String
            Dim StrDescripcion As String
            Dim strTipoDeComprobante As String
            Dim strUMEDIDA As String
            Dim strMotivoDeDes As String
            Dim strClaveUnidad As String

            Dim intNumeroPartidas As Long
            Dim lngCancion As Integer
            Dim strPRECIOCONIMP As String
            Dim strDSCTOPP As String
            Dim CEROVECERO As Boolean
            Dim CEROIVA As Boolean
            Dim IvaCero As Boolean
            Dim strIVA As String
            Dim strSUBPRECIO As String
            Dim strIEPSCUOTA As String
            Dim strClaveProdServ As String
            Dim DblIEPS3 As Double
            Dim DblIEPS6 As Double
            Dim DblIEPS8 As Double
            Dim strSubPartidaNeto As String
            Dim strSubPartidaNetoConIVA As String


            strMotivoDeDes = ""

            strTipoDeComprobante = ""

            ' Any other document type text leaves strTipoDeComprobante as an empty string.
            If cboTipoDocto.Text = "ingreso" Then
                strTipoDeComprobante = "I"
            ElseIf cboTipoDocto.Text = "egreso" Then
                strTipoDeComprobante = "E"
            End If

            ' If neither option is checked, the payment method string stays empty.
            If optUnaSola.Checked = True Then
                strMotivoDeDes = "PUE"
            ElseIf optParcialidades.Checked = True Then
                strMotivoDeDes = "PPD"
            End If


            Dim strMoneda As String
            Dim StrTipoCambio As String
            Dim strDescuento As String


            ' Mid is 1-based and takes characters 2 to 4, so a combo text such as "(MXN) ..."
            ' gives "MXN".
            strMoneda = Mid(cboMoneda.Text, 2, 3) ' MXN
            ' Formats the exchange rate with four decimals, e.g. 17.5 becomes "17.5000".
            StrTipoCambio = Format(txtTipoCambio.Valor, "##.0000") 'TipoCambio

            ' A zero or negative discount is passed as Nothing rather than as a zero amount.
            If txtDescuento.Valor > 0 Then
                strDescuento = FormaTEO(txtDescuento.Valor)
            Else
                strDescuento = Nothing
            End If

            ' A new factura is created on every call, so lines from an earlier attempt are not
            ' carried into this one.
            factura = New QuasaRo.FachadaCfdv33

            ' Logging and PDF output are switched off here. The certificate path, key path and
            ' password fields must already be set before this call.
            factura.P00Setup(QuasaRo.FachadaCfdv33.ESCribeLOG.NoEscribe, QuasaRo.FachadaCfdv33.EServidorWebSAT.IRISPRUEBA, QuasaRo.FachadaCfdv33.ESalidaPDF.NoEscribe, rutaCertificado, rutaKey, passwordKey)

            ' The form code is the first two characters of the cboForma text, e.g. "01 ..." gives
            ' "01". Subtotal and total come from the form's text boxes, not from the grid.
            factura.P01DatosGenerales(txtSerie.Texto,
                                      txtFolio.Texto,
                                      txtFecha.Texto,
                                      Mid(cboForma.Text, 1, 2),
                                      txtCondicionesPago.Texto,
                                      FormaTEO(txtSubTotalAntes.Valor),
                                      strDescuento,
                                      strMoneda,
                                      StrTipoCambio,
                                      FormaTEO(txtTotal.Valor),
                                      strTipoDeComprobante,
                                      strMotivoDeDes,
                                      txtLugarExpedicion.Texto,
                                      "")


            ' When chkPrevio is visible, the relation type is fixed to "04" instead of being read
            ' from cboRelacion. In both branches, a relation is added only while the UUID box is
            ' visible.
            If Not chkPrevio.Visible Then

                If txtUUIDRelacion.Visible Then
                    factura.P02CfdiRelacionadosAgregarOpcional(Mid(cboRelacion.Text, 1, 2), txtUUIDRelacion.Texto)
                End If

            ElseIf chkPrevio.Visible Then

                If txtUUIDRelacion.Visible Then
                    factura.P02CfdiRelacionadosAgregarOpcional("04", txtUUIDRelacion.Texto)
                End If
            End If


            '' P03EMISOR

            factura.P03Emisor(txtRFC.Texto,
                              txtNombreRazon.Texto,
                               Mid(cboRegimen.Text, 2, 3)) 'Régimen fiscal


            ' The usage code comes from passing the combo's selected index through ClaveUSO, so
            ' the combo order must match that mapping.
            factura.P04Receptor(txtRFCCliente.Texto,
                                txtNombreCliente.Texto,
                                "",
                                "",
                                ClaveUSO(cboUSOCFDI.SelectedIndex)
                                )

            'P05-Conceptos
            intNumeroPartidas = gridPartidas.Rows.Count - 1


            ' These flags and per-rate sums are collected over all grid rows and used after the
            ' loop to write the document-level transfer totals.
            CEROVECERO = False
            CEROIVA = False
            IvaCero = False

            DblIEPS3 = 0
            DblIEPS6 = 0
            DblIEPS8 = 0

            ' The loop runs from 0 to Rows.Count - 1 inclusive, so it visits every grid row.
            For lngCancion = 0 To intNumeroPartidas

                strCodigo = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, lngCancion).Value
                StrDescripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, lngCancion).Value

                ' A row without a product/service key or unit key stops the whole build with a
                ' message and returns False, leaving factura partly filled.
                If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, lngCancion).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEPRODSERV para el código " + strCodigo + ", " + StrDescripcion + vbNewLine + "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If

                If gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, lngCancion).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEUNIDAD para el código " + strCodigo + ", " + StrDescripcion + vbNewLine + "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If

                strClaveProdServ = gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, lngCancion).Value
                strClaveUnidad = gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, lngCancion).Value

                ' Numeric cells go through Trunca with 2 and are held as strings. Later arithmetic
                ' relies on VB converting these strings to numbers implicitly.
                strCANTIDAD = Trunca(gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, lngCancion).Value, 2)
                strUMEDIDA = gridPartidas.Item(gridPartidas.Columns("UMEDIDA").Index, lngCancion).Value

                StrDescripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, lngCancion).Value
                strPRECIOCONIMP = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, lngCancion).Value, 2)
                strSUBPRECIO = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, lngCancion).Value, 2)
                strIEPSCUOTA = Trunca(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, lngCancion).Value, 2)
                strIVA = Trunca(gridPartidas.Item(gridPartidas.Columns("IVA").Index, lngCancion).Value, 2)

                strDSCTOPP = Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, lngCancion).Value, 2)


                ' Net line amount, used as the IEPS base: SUBTOTAL 100.00 minus DESCTO 10.00 gives
                ' 90.
                strSubPartidaNeto = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, lngCancion).Value, 2) -
                                    Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, lngCancion).Value, 2)

                ' A zero line discount is passed as Nothing, the same way as the document
                ' discount.
                If Val(strDSCTOPP) = 0 Then
                    strDSCTOPP = Nothing
                End If

                If strCodigo = "11" Then
                    Beep()
                End If

                ' Rows whose quantity or price string is exactly "0" are skipped and add no
                ' concept or tax. The test compares strings, so only the exact text "0" matches.
                If strCANTIDAD = "0" Or strPRECIOCONIMP = "0" Then


                Else

                    Dim proConepto As QuasaRo.Cfdv33.ComprobanteConcepto

                    ' For period invoices, the item code becomes DameFolio of the description, the
                    ' description is replaced by "Venta" and the unit is dropped.
                    If varFacturaPeriodo Then
                        strCodigo = DameFolio(gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, lngCancion).Value)
                        StrDescripcion = "Venta"
                        strUMEDIDA = Nothing
                    End If

                    proConepto = factura.P05ConceptosAgregar(strClaveProdServ, strCodigo, strCANTIDAD, strClaveUnidad, strUMEDIDA, StrDescripcion, strPRECIOCONIMP, strSUBPRECIO, strDSCTOPP)

                    ' IEPS is added only when the line's IEPS amount is positive, and the %IEPS
                    ' cell picks the rate. Values 3, 6 or 8 map to 0.030000, 0.060000 or 0.080000.
                    ' Any other value adds no IEPS transfer, although CEROVECERO is already set.
                    If Val(strIEPSCUOTA) > 0 Then

                        CEROVECERO = True

                        If gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, lngCancion).Value = 3 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(strSubPartidaNeto, "003", "Tasa", "0.030000", strIEPSCUOTA, proConepto)

                            ' Sums each line's IEPS by rate for the document totals, e.g. two 8%
                            ' lines of 7.20 and 1.60 give DblIEPS8 = 8.80.
                            DblIEPS3 = DblIEPS3 + strIEPSCUOTA

                        ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, lngCancion).Value = 6 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(strSubPartidaNeto, "003", "Tasa", "0.060000", strIEPSCUOTA, proConepto)

                            DblIEPS6 = DblIEPS6 + strIEPSCUOTA

                        ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, lngCancion).Value = 8 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(strSubPartidaNeto, "003", "Tasa", "0.080000", strIEPSCUOTA, proConepto)

                            DblIEPS8 = DblIEPS8 + strIEPSCUOTA

                        End If
                    End If

                    '**************************  SUBPRODUCTO CON CERO IVA

                    strSubPartidaNetoConIVA = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, lngCancion).Value, 2) -
                                              Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, lngCancion).Value, 2) +
                                              Trunca(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, lngCancion).Value, 2)

                    ' The IVA base strSubPartidaNetoConIVA includes the IEPS: with SUBTOTAL 100,
                    ' DESCTO 10 and IEPS 7.20 it is 97.20. A positive IVA adds a 16% transfer and
                    ' sets IvaCero. Otherwise a 0% transfer of 0.00 is added and CEROIVA is set,
                    ' so every kept line carries exactly one IVA transfer.
                    If Val(strIVA) > 0 Then
                        IvaCero = True
                        factura.P05ConceptoAgregarImpuestoTraslado(strSubPartidaNetoConIVA, "002", "Tasa", "0.160000", strIVA, proConepto)
                    Else
                        CEROIVA = True
                        factura.P05ConceptoAgregarImpuestoTraslado(strSubPartidaNetoConIVA, "002", "Tasa", "0.000000", "0.00", proConepto)
                    End If

                End If
            Next


            ' The 16% document total is taken from txtIVA.Valor, not summed from the lines, so it
            ' depends on that box matching the line amounts. The 0% total is always zero.
            If IvaCero Then factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.160000", FormaTEO(txtIVA.Valor))
            If CEROIVA Then factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.000000", FormaTEO(0))


            ' An IEPS document total is written only for each rate whose summed amount is
            ' positive.
            If CEROVECERO Then
                If DblIEPS3 > 0 Then factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.030000", FormaTEO(DblIEPS3))
                If DblIEPS6 > 0 Then factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.060000", FormaTEO(DblIEPS6))
                If DblIEPS8 > 0 Then factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.080000", FormaTEO(DblIEPS8))
            End If

            blnOk = True

        Catch ex As Exception
            ' Any exception is shown by its description, and the function then returns False.
            MsgBox(Err.Description)
        End Try

        Return blnOk

    End Function

    ''' <summary>
    ''' Validates the form and stores the chosen usage and form indexes in Conf.ini. It then either
    ''' re-registers an already existing XML or builds, seals, saves and stamps a new one. Ok is set
    ''' True after a successful stamp or after a re-registration.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        If cboForma.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debe seleccionar el método de pago.", "", True, False, True)
            cboForma.Focus()
            Exit Sub
        End If

        If Len(txtCondicionesPago.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar las condiciones de pago.", "", True, False, True)
            txtCondicionesPago.Focus()
            Exit Sub
        End If

        If cboUSOCFDI.SelectedIndex = -1 Then
            Mensaje.Mensaje("No has especificado el uso que se le dará al CFDI", "", True, False, True)
            cboUSOCFDI.Focus()
            Exit Sub
        End If

        ' The relation type is required only while its combo is visible.
        If cboRelacion.Visible Then
            If cboRelacion.Text = "" Then
                Mensaje.Mensaje("No has especificado el tipo de Relación del egreso", "", True, False, True)
                cboRelacion.Focus()
                Exit Sub
            End If
        End If

        ' A related UUID must be exactly 36 characters, the length of a GUID written with hyphens
        ' in 8-4-4-4-12 groups. For egreso, a relation type must also be selected.
        If TipoComprobante = tipoTimbrado.egreso Then
            If txtUUIDRelacion.Visible Then
                If txtUUIDRelacion.Texto = "" Then
                    Mensaje.Mensaje("No has especificado el UUID", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If
                If Len(txtUUIDRelacion.Texto) <> 36 Then
                    Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If

                If cboRelacion.SelectedIndex = -1 Then
                    Mensaje.Mensaje("Debes especificar el tipo de relación del comprobante de egreso", "", True, False, True)
                    cboRelacion.Focus()
                    Exit Sub
                End If

            End If
        ElseIf TipoComprobante = tipoTimbrado.ingreso Then
            If txtUUIDRelacion.Visible Then
                If txtUUIDRelacion.Texto = "" Then
                    Mensaje.Mensaje("No has especificado el UUID", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If
                If Len(txtUUIDRelacion.Texto) <> 36 Then
                    Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If

            End If
        End If

        ' The usage index is saved only when lblMostrador is hidden; the form index is saved every
        ' time. The key names ULTIMOUSO and ULITMAFORMA are written exactly as spelled here, so
        ' any reader must use the same spelling.
        If lblMostrador.Visible = False Then
            EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "ULTIMOUSO", CStr(cboUSOCFDI.SelectedIndex))
        End If

        EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "ULITMAFORMA", CStr(cboForma.SelectedIndex))

        ' This is the same name Timbrado gives the stamped file (RutaXML\Serie+Folio.xml), so an
        ' existing file means this series and folio were already stamped. Continuing only records
        ' the data in the database and never stamps again.
        Path = RutaXML + "\" + txtSerie.Texto + txtFolio.Texto + ".xml"
        If IO.File.Exists(Path) Then
            If MsgBox("Ya existe el archivo " + Path + vbCrLf + "No debes sobre escribir un CFDI" + vbCrLf + "¿Deseas continuar?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            Else
                MsgBox("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.", MsgBoxStyle.Information)
                GrabaDatosCFDI()
                MsgBox("Datos de CFDI Registrados con éxito.", MsgBoxStyle.OkOnly)
                Ok = True
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor


        ' On failure, ComprobanteBasico has already shown its message, so only the cursor is reset
        ' here.
        If Not ComprobanteBasico() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            ' The seal has to be generated after all concepts and totals are added and before the
            ' save, because Timbrado reads the saved file rather than the factura object.
            factura.P08GenerarSelloDigital()
            factura.Cfd.SaveToFile(RutaXML + "\Temp.xml", "LANVIDORSOFTWARESADECV")
            If Timbrado() Then
                Ok = True
                Mensaje.Mensaje("CFDI Generado con Éxito", "", True, False, True)
            Else
                MsgBox("Error al timbrar, intenta más tarde.", MsgBoxStyle.Information)
            End If
        End If


        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the sealed temp file to the stamping service and returns True only when the service
    ''' returns a non-empty CFDI. On success, it writes the stamped XML, reads its UUID, deletes the
    ''' temp file and records the data.
    ''' </summary>
    Private Function Timbrado() As Boolean

        Dim CFDI As String

        Dim timbradoServicio As WSForcogsaService
        Dim ro As wsTimbradoResponse

        Timbrado = False

        Me.txtArea.Text = ""

        Dim xmlFilePath As String = ""


        ' Windows paths are case-insensitive, so "temp.xml" here is the same "Temp.xml" written by
        ' the click handler.
        xmlFilePath = xmlFilePath & RutaXML + "\temp.xml"

        ' GetXmlString also sets nombreDelArchivoXMLTimbrado to Serie+Folio. An invalid or missing
        ' file returns "", and Timbrado then returns False.
        CFDI = GetXmlString(xmlFilePath)

        If CFDI.Trim.Length = 0 Then Exit Function

        Dim result As wsTimbradoResponse
        Try
            timbradoServicio = New WSForcogsaService()
            ' Authenticates on every call and uses the returned token for the stamp request. Any
            ' exception from either call is shown in txtArea, and the function returns False.
            Dim authService As wsAutenticarResponse = timbradoServicio.Autenticar(USUARIOWS, CONTRASEÑAWS)

            result = timbradoServicio.Timbrar(CFDI, authService.token)
        Catch ex As Exception
            Me.txtArea.Text = ex.Message
            Exit Function
        End Try

        ro = result
        Console.Write(ro.cfdi)

        Me.txtArea.Text = ro.cfdi
        strXML = ro.cfdi

        ' A missing or blank cfdi means the service did not stamp the document, so its mensaje is
        ' shown instead.
        If Not ro.cfdi Is Nothing AndAlso ro.cfdi.Trim.Length > 0 Then

            Me.txtArea.Text = ">>> TIMBRADO CORRECTO :" + nombreDelArchivoXMLTimbrado + vbCrLf
            Me.txtArea.Text += ro.cfdi
            strXML = ro.cfdi

            Dim documentoTimbrado As XDocument = XDocument.Parse(ro.cfdi)

            ' escribirResultado has to run while nombreDelArchivoXMLTimbrado is still the bare
            ' Serie+Folio. The next line turns it into the full path that LeerAtributo reads the
            ' UUID from.
            escribirResultado(documentoTimbrado)
            nombreDelArchivoXMLTimbrado = RutaXML + "\" + nombreDelArchivoXMLTimbrado + ".xml"


            txtUUID.Text = LeerAtributo("UUID", nombreDelArchivoXMLTimbrado)
            ' The temp file is deleted only after a successful stamp, so it remains on disk after
            ' a failed attempt.
            IO.File.Delete(xmlFilePath)

            Timbrado = True
            '**********************  GRABAR DATOS A LA BASE 
            GrabaDatosCFDI()

        Else
            Me.txtArea.Text = ro.mensaje
            Dim document2 As New XDocument(
                              New XDeclaration("1.0", "utf-8", "yes"),
                              New XElement("Error", New XElement("Mensaje", ro.mensaje)))
            MsgBox(ro.mensaje)


        End If
    End Function

    ''' <summary>
    ''' Loads the file with external resource resolution disabled and takes Serie and Folio from the
    ''' root element to name the stamped output. It returns the whole document as text. A parse
    ''' error or missing file returns "" with the reason shown in txtArea.
    ''' </summary>
    Private Function GetXmlString(ByVal strFile As String) As String
        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(strFile)
        Catch ex0 As System.Xml.XmlException
            Console.WriteLine(ex0.Message)
            Me.txtArea.Text = "El archivo temp.xml no es valido: " & ex0.Message
            GetXmlString = ""
            Exit Function
        Catch ex1 As System.IO.FileNotFoundException
            Me.txtArea.Text = ex1.Message
            GetXmlString = ""
            Exit Function
        End Try

        Dim serie As String
        Dim folio As String

        serie = xmlDoc.DocumentElement.Attributes("Serie").InnerText
        folio = xmlDoc.DocumentElement.Attributes("Folio").InnerText
        nombreDelArchivoXMLTimbrado = serie + folio


        ' Writes the loaded document through an XmlTextWriter into a StringWriter, so the returned
        ' string holds the full XML text.
        Dim sw As New System.IO.StringWriter()
        Dim tx As New XmlTextWriter(sw)
        xmlDoc.WriteTo(tx)
        GetXmlString = sw.ToString
    End Function


    ''' <summary>
    ''' Saves under RutaXML with the bare Serie+Folio name, which is the same path the click handler
    ''' checks for existing files. The doubled backslash is kept literally in VB strings, and
    ''' Windows path handling treats it as one separator.
    ''' </summary>
    Private Sub escribirResultado(ByVal document As XDocument)
        Path = RutaXML + "\\" + nombreDelArchivoXMLTimbrado + ".xml"
        document.Save(Path)
    End Sub

End Class
