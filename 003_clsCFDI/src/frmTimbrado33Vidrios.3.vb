' Builds an electronic invoice (CFDI) from the form's header fields and line-item grid, seals it,
' sends it to a stamping web service and records the result. btnAceptar_Click checks the inputs
' and saves the last-used choices to Conf.ini. If the target XML already exists, it only
' re-registers the data. Otherwise it calls ComprobanteBasico to fill the Shared FachadaCfdv33
' facade, seals it, writes Temp.xml and calls Timbrado. Timbrado reads that file through
' GetXmlString, which also sets nombreDelArchivoXMLTimbrado from Serie and Folio. It then
' authenticates, stamps, saves the stamped XML via escribirResultado, reads its UUID and deletes
' the temporary file.
Imports System.Xml.Linq
Imports FenlaTix
Imports System.Xml
Imports System.IO
Imports clsCFDI.Trabajos
Imports clsCFDI.modCFDI
Imports clsConexiones.modConexiones

Partial Public Class frmTimbrado33Vidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Certificate path, key path and key password handed to P00Setup. Being Shared, every instance
    ''' of the form sees the same values.
    ''' </summary>
    Private Shared rutaCertificado As String
    Private Shared rutaKey As String
    Private Shared passwordKey As String
    ''' <summary>
    ''' Replaced on every ComprobanteBasico call. btnAceptar_Click then seals and saves this same
    ''' object, so it must only be used after a successful build.
    ''' </summary>
    Private Shared factura As QuasaRo.FachadaCfdv33

    ''' <summary>
    ''' Calls the facade steps in order P00 to P06 and returns True only if all of them run. It
    ''' returns False when a grid row lacks CLAVEPRODSERV or CLAVEUNIDAD, or when any exception is
    ''' raised; the exception's message is shown.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean
        ComprobanteBasico = False

        Dim Indice As Integer, Precio As String
        Try
            Dim Descto As String, Neto As String, IvaP As String

            Dim IVAOtro As Double, IEPSOtro As Double

            Dim metodo As String = ""
            Dim Tipo As String = ""
            ' Exact, case-sensitive match. Any other combo text leaves Tipo as an empty string.
            If cboTipoDocto.Text = "ingreso" Then
                Tipo = "I"
            ElseIf cboTipoDocto.Text = "egreso" Then
                Tipo = "E"
            End If

            ' If neither option is checked, metodo stays empty and is passed that way.
            If (optUnaSola.Checked = True) Then
                metodo = "PUE"
            ElseIf (optParcialidades.Checked = True) Then
                metodo = "PPD"
            End If

            'Genero la moneda 
            Dim mon As String = Mid(cboMoneda.Text, 2, 3)
            ' Fixed four decimals, e.g. 17.5 becomes "17.5000".
            Dim tc As String = Format(txtTipoCambio.Valor, "##.0000")

            ' A fresh facade per call keeps concepts from an earlier attempt from accumulating.
            factura = New QuasaRo.FachadaCfdv33 ' Nueva identidad para la factura - Fachada simplifica el uso de las clases.
            factura.P00Setup(QuasaRo.ImpuestosDecimalesCfdv33.DosDecimales, QuasaRo.TipoDeDecimalesCfdv33.DosDecimales, QuasaRo.TipoDeDecimalesCfdv33.DosDecimales, rutaCertificado, rutaKey, passwordKey) ' Usar certificado y llave en archivos

            'Si hay descuento entonces
            Dim descuento As String
            ' A zero or negative discount is passed as Nothing rather than "0.00".
            If txtDescuento.Valor > 0 Then
                descuento = FormaTEO(txtDescuento.Valor)
            Else
                descuento = Nothing
            End If
            ' Mid(cboForma.Text, 1, 2) keeps the first two characters of the payment-form text.
            ' Currency and regime instead take characters 2 to 4.
            factura.P01DatosGenerales(txtSerie.Texto, txtFolio.Texto, txtFecha.Texto, Mid(cboForma.Text, 1, 2),
                                      txtCondicionesPago.Texto, FormaTEO(txtSubTotalAntes.Valor), descuento, mon, tc,
                                      FormaTEO(txtTotal.Valor), Tipo, metodo, txtCP.Texto, "")
            ' With chkPrevio hidden, the relation type comes from cboRelacion. With it visible,
            ' the relation type is fixed to "04". Either way a relation is added only when the
            ' UUID box is visible.
            If chkPrevio.Visible = False Then
                If txtUUIDRelacion.Visible Then
                    factura.P02CfdiRelacionadosAgregarOpcional(Mid(cboRelacion.Text, 1, 2), txtUUIDRelacion.Texto)
                End If
            ElseIf chkPrevio.Visible = True Then
                If txtUUIDRelacion.Visible Then factura.P02CfdiRelacionadosAgregarOpcional("04", txtUUIDRelacion.Texto)
            End If
            factura.P03Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(cboRegimen.Text, 2, 3))
            ' ClaveUSO converts the selected index into the usage code, so the combo order must
            ' match it.
            factura.P04Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, "", "", ClaveUSO(cboUSOCFDI.SelectedIndex))

            ' An empty grid gives Fin = -1. The loop then never runs, and no concepts or tax
            ' totals are added.
            Dim Fin As Long = gridPartidas.Rows.Count - 1
            Dim cod, Desc, clave, clave2, UMED, ImporteP As String, Importe As String
            Dim SinIVA As Boolean = False
            Dim ConIVA As Boolean = False

            For Indice = 0 To Fin

                cod = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, Indice).Value
                Desc = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, Indice).Value
                ' Rows added before a failing row stay in the facade, but the False result stops
                ' btnAceptar_Click before sealing.
                If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, Indice).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & cod & ", " & Desc & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If
                If gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, Indice).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & cod & ", " & Desc & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If
                clave = gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, Indice).Value
                clave2 = gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, Indice).Value
                ' The unit price keeps six decimals, while quantities and amounts below use two.
                Precio = modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, Indice).Value, 6)
                ' The DBNull is replaced in the grid itself so the "V"/"T" comparison below never
                ' meets DBNull.
                If gridPartidas.Item(gridPartidas.Columns("TIPO").Index, Indice).Value Is DBNull.Value Then
                    gridPartidas.Item(gridPartidas.Columns("TIPO").Index, Indice).Value = ""
                End If
                ' For TIPO "V" or "T", quantity is MTS times CANTIDAD and amount is price times
                ' that quantity. For example, MTS 1.5 × CANTIDAD 3 gives 4.5 before Trunca, and a
                ' price of 100 then gives 450. Other rows take CANTIDAD and SUBTOTAL directly.
                If gridPartidas.Item(gridPartidas.Columns("TIPO").Index, Indice).Value = "V" Or gridPartidas.Item(gridPartidas.Columns("TIPO").Index, Indice).Value = "T" Then
                    ImporteP = modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("MTS").Index, Indice).Value * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, Indice).Value, 2)
                    Importe = modCFDI.Trunca(Precio * ImporteP, 2)
                Else
                    ImporteP = modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, Indice).Value, 2)
                    Importe = modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, Indice).Value, 2)
                End If
                UMED = gridPartidas.Item(gridPartidas.Columns("UMEDIDA").Index, Indice).Value
                Desc = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, Indice).Value
                IvaP = modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("IVA").Index, Indice).Value, 2)
                Descto = modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, Indice).Value, 2)
                ' The tax base is SUBTOTAL minus DESCTO, e.g. 500 − 50 = 450, and relies on
                ' implicit string-to-number conversion.
                Neto = modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, Indice).Value, 2) - modCFDI.Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, Indice).Value, 2)
                IVAOtro = gridPartidas.Item(gridPartidas.Columns("%IVA").Index, Indice).Value
                IEPSOtro = gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, Indice).Value
                ' A zero line discount becomes Nothing, so the concept receives no discount value.
                If Val(Descto) = 0 Then Descto = Nothing

                ' For period invoices each concept's code comes from DameFolio applied to the
                ' description. The description is replaced by "Venta" and the unit is dropped.
                If modCFDI.varFacturaPeriodo = True Then
                    cod = DameFolio(CStr(gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, Indice).Value))
                    Desc = "Venta"
                    UMED = Nothing
                End If
                ' The returned concept node is what the transfer-tax call below attaches to.
                Dim nodo As QuasaRo.Cfdv33.ComprobanteConcepto = factura.P05ConceptosAgregar(clave, cod, ImporteP, clave2, UMED, Desc, Precio, Importe, Descto)

                ' Agregamos traslado para cada concepto.
                If CDbl(IvaP) > 0 Then
                    ' Any row with IVA above zero is sent at rate 0.160000 with its IVA amount;
                    ' otherwise it is sent at 0.000000 with 0.00. The two flags record which rates
                    ' appeared so the header gets matching totals.
                    ConIVA = True
                    factura.P05ConceptoAgregarImpuestoTraslado(Neto, "002", "Tasa", "0.160000", IvaP, nodo) ' Todos
                Else
                    SinIVA = True
                    factura.P05ConceptoAgregarImpuestoTraslado(Neto, "002", "Tasa", "0.000000", "0.00", nodo) ' Todos
                End If
            Next

            ' Traslado: (Encabezado) Estos datos de impuestos deben tener su contraparte detallada por cada concepto.
            If ConIVA = True Then factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.160000", FormaTEO(txtIVA.Valor))
            ' A mix of taxed and untaxed rows adds both header entries. The 16% total comes from
            ' txtIVA, not from summing the rows.
            If SinIVA = True Then factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.000000", FormaTEO(0))

            ComprobanteBasico = True
        Catch ex As Exception
            ' The error is only displayed; the function still returns False.
            MsgBox(Err.Description)
        End Try ' ComprobanteBasico
    End Function

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, focuses the control and stops.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If cboForma.SelectedIndex = -1 Then
            modCFDI.Mensaje.Mensaje("Debe seleccionar el método de pago.", "", True, False, True)
            cboForma.Focus()
            Exit Sub

        ElseIf Len(txtCondicionesPago.Texto) = 0 Then
            modCFDI.Mensaje.Mensaje("Debes especificar las condiciones de pago.", "", True, False, True)
            txtCondicionesPago.Focus()
            Exit Sub

        ElseIf cboUSOCFDI.SelectedIndex = -1 Then
            modCFDI.Mensaje.Mensaje("No has especificado el uso que se le dará al CFDI", "", True, False, True)
            cboUSOCFDI.Focus()
            Exit Sub
        End If

        If cboRelacion.Visible Then
            If cboRelacion.Text = "" Then
                modCFDI.Mensaje.Mensaje("No has especificado el tipo de Relación del egreso", "", True, False, True)
                cboRelacion.Focus()
                Exit Sub
            End If
        End If

        ' Both egreso and ingreso require a 36-character UUID when the UUID box is visible. Only
        ' egreso also requires a selected relation type.
        If TipoComprobante = tipoTimbrado.egreso Then
            If txtUUIDRelacion.Visible Then
                If txtUUIDRelacion.Texto = "" Then
                    modCFDI.Mensaje.Mensaje("No has especificado el UUID", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If
                ' Thirty-six is the length of a UUID in its hyphenated text form.
                If Not Len(txtUUIDRelacion.Texto) = 36 Then
                    modCFDI.Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If
                If cboRelacion.SelectedIndex = -1 Then
                    modCFDI.Mensaje.Mensaje("Debes especificar el tipo de relación del comprobante de egreso", "", True, False, True)
                    cboRelacion.Focus()
                    Exit Sub
                End If
            End If

        ElseIf TipoComprobante = tipoTimbrado.ingreso Then
            If txtUUIDRelacion.Visible Then
                If txtUUIDRelacion.Texto = "" Then
                    modCFDI.Mensaje.Mensaje("No has especificado el UUID", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If
                If Not Len(txtUUIDRelacion.Texto) = 36 Then
                    modCFDI.Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If
            End If
        End If

        ' The usage choice is remembered only when lblMostrador is hidden; the payment form is
        ' always remembered.
        If Not lblMostrador.Visible Then
            modCFDI.EscribirDatosIni(modCFDI.AppPath() & "\Conf.ini", "DATOS", "ULTIMOUSO", CStr(cboUSOCFDI.SelectedIndex))
        End If
        modCFDI.EscribirDatosIni(modCFDI.AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", CStr(cboForma.SelectedIndex))

        ' Same SerieFolio name that Timbrado later writes, e.g. serie "A" and folio "15" give
        ' "A15.xml" under RutaXML.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"
        ' An existing file is never re-stamped. After confirmation only GrabaDatosCFDI runs and Ok
        ' is set.
        If File.Exists(Path) Then
            If (MsgBox("Ya existe el archivo " & Path & vbCrLf & "No debes sobre escribir un CFDI" & vbCrLf & "¿Deseas continuar?",
                       MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical) = MsgBoxResult.No) Then
                Exit Sub
            End If
            MsgBox("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.",
                   MsgBoxStyle.Information)
            GrabaDatosCFDI()
            MsgBox("Datos de CFDI Registrados con éxito.")
            Ok = True
        Else
            Me.Cursor = Cursors.WaitCursor
            If ComprobanteBasico() = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Sealing must follow the complete build and precede saving, because Timbrado reads
            ' the saved Temp.xml.
            factura.P08GenerarSelloDigital()
            factura.Cfd.SaveToFile(RutaXML & "\Temp.xml", "LANVIDORSOFTWARESADECV")

            ' ##############################################################################
            ' TIMBRADO EN EL PAC
            ' ##############################################################################
            If Timbrado() = True Then
                Ok = True
                MsgBox("CFDI Generado con Éxito")
            Else
                MsgBox("Error al timbrar, intenta más tarde.", MsgBoxStyle.Information)
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the service returns a non-empty CFDI. All messages go to txtArea.
    ''' </summary>
    Private Function Timbrado() As Boolean
        Timbrado = False
        Me.txtArea.Text = ""
        Dim nombreDelArchivoXML As String = ""
        nombreDelArchivoXML = nombreDelArchivoXML & RutaXML & "\temp.xml"
        Dim documentoXMLSinTimbrar As String = GetXmlString(nombreDelArchivoXML)
        ' An empty string means GetXmlString failed to load the file, so the function returns
        ' False without calling the service.
        If documentoXMLSinTimbrar.Trim.Length = 0 Then
            Exit Function
        End If

        Dim servicio As New clsCFDI.mx.facturacfdi.v33.WSForcogsaService
        Dim resultado As clsCFDI.mx.facturacfdi.v33.wsTimbradoResponse = Nothing
        Try
            ' The token from Autenticar is required by Timbrar. Any exception in either call is
            ' shown and returns False.
            Dim autenticacion As mx.facturacfdi.v33.wsAutenticarResponse = servicio.Autenticar(modCFDI.USUARIOWS, modCFDI.CONTRASEÑAWS)
            resultado = servicio.Timbrar(documentoXMLSinTimbrar, autenticacion.token)
        Catch ex As Exception
            txtArea.Text = ex.Message
            Exit Function
        End Try

        System.Console.Write(resultado.cfdi)
        txtArea.Text = resultado.cfdi
        strXML = resultado.cfdi

        ' A Nothing or blank CFDI falls to the Else branch, which shows the service's message.
        If Not resultado.cfdi Is Nothing AndAlso resultado.cfdi.Trim.Length > 0 Then
            txtArea.Text = ">>> TIMBRADO CORRECTO :" & nombreDelArchivoXMLTimbrado & vbLf
            txtArea.Text &= resultado.cfdi
            strXML = resultado.cfdi
            Dim cfdiTimbrado As XDocument = XDocument.Parse(resultado.cfdi)

            ' escribirResultado must run while nombreDelArchivoXMLTimbrado still holds only
            ' SerieFolio, because the next line turns it into a full path.
            escribirResultado(cfdiTimbrado)
            nombreDelArchivoXMLTimbrado = RutaXML & "\" & nombreDelArchivoXMLTimbrado & ".xml"
            ' The UUID is read back from the file just saved.
            txtUUID.Text = LeerAtributo("UUID", nombreDelArchivoXMLTimbrado)
            ' Temp.xml is removed only after a successful stamp; on failure it remains.
            File.Delete(nombreDelArchivoXML)
            Timbrado = True : GrabaDatosCFDI()
        Else
            ' The error XDocument below is built but neither saved nor returned.
            txtArea.Text = resultado.mensaje
            Dim error_doc As XDocument = New XDocument(
            New XDeclaration("1.0", "utf-8", "yes"),
               New XElement("Error",
                  New XElement("Mensaje", resultado.mensaje)))

            MsgBox(resultado.mensaje)
        End If
    End Function

    ''' <summary>
    ''' Returns the file's XML as a string, or "" when it is malformed or missing. As a side effect,
    ''' it sets nombreDelArchivoXMLTimbrado to the root's Serie followed by Folio.
    ''' </summary>
    Private Function GetXmlString(ByVal strFile As String) As String
        Dim XmlCFDI As String, SerieXML As String, FolioXML As String

        Dim xmlDoc As XmlDocument = New XmlDocument()
        ' With no resolver, external DTDs or entities referenced by the file are not fetched.
        xmlDoc.XmlResolver = Nothing

        Try
            xmlDoc.Load(strFile)
        Catch ex As XmlException
            Console.WriteLine(ex.Message)
            txtArea.Text = "El archivo temp.xml no es valido: " & ex.Message
            Return ""
        Catch ex2 As FileNotFoundException
            txtArea.Text = ex2.Message
            Return ""
        End Try

        SerieXML = xmlDoc.DocumentElement.Attributes("Serie").InnerText
        FolioXML = xmlDoc.DocumentElement.Attributes("Folio").InnerText

        nombreDelArchivoXMLTimbrado = SerieXML & FolioXML
        'genera cadena de texto
        Dim stringWriter As System.IO.StringWriter = New System.IO.StringWriter()
        ' Writing the loaded document through an XmlTextWriter into a StringWriter yields the
        ' whole document as one string.
        Dim xmlTextWriter As XmlTextWriter = New XmlTextWriter(stringWriter)

        xmlDoc.WriteTo(xmlTextWriter)
        XmlCFDI = stringWriter.ToString()

        Return XmlCFDI
    End Function

    ''' <summary>
    ''' Overwrites RutaXML plus SerieFolio.xml with the stamped document, the same name
    ''' btnAceptar_Click checks before stamping.
    ''' </summary>
    Private Sub escribirResultado(ByVal document As XDocument)
        Path = RutaXML & "\\" & nombreDelArchivoXMLTimbrado & ".xml"
        document.Save(Path)
    End Sub

End Class
