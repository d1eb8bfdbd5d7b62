' Loads a stored CFDI and its line items from the database into the form for read-only viewing,
' and builds a new CFDI 3.3 from the form fields and grid rows, then seals, saves and sends it for
' stamping. VerCFDI fills the form and grid from the CFDI and CFDI_PART tables by series and
' folio. btnAceptar_Click validates the inputs, then calls ComprobanteBasico. That method creates
' the shared factura object and feeds it, in order, setup, general data, optional relations,
' issuer, receiver, one concept per grid row with its taxes, and a tax summary. Only after it
' returns True does btnAceptar_Click seal the document, write Temp.xml and call Timbrado.
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports SATWSCFDiService
Imports QuasaRo
Imports QuasaRo.Cfdv33
Imports QuasaRo.Pago10
Imports clsConexiones
Imports clsMensaje.clsMensaje
Imports clsDocto.Relaciones
Imports ThoughtWorks.QRCode.Codec
Imports clsProcedures.PROCEDIMIENTOS
Imports clsProcedures

Partial Public Class frmTimbrado33Ret
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows an already recorded CFDI. It locks the editable controls and turns the form into a
    ''' view with printing and SAT cancellation available.
    ''' </summary>
    Private Sub VerCFDI()

        Dim Conexiones As New clsConexiones.clsConexiones

        Dim Cn As New SqlClient.SqlConnection
        Dim r As DataRow
        Dim t As New DataTable
        Dim strSQL As String
        Dim ID As Long

        ' The one connection is opened here and reused for both the header query and the line-item
        ' query.
        Conexiones.Conexion(Cn)
        Try
        Dim Comando As New SqlClient.SqlCommand("SELECT * FROM CFDI WHERE SERIE=@Serie AND FOLIO=@Folio", Cn)
        ' Concatenating with "" turns a Nothing Serie into an empty string, so the parameter never
        ' receives a null object.
        Comando.Parameters.AddWithValue("@Serie", "" & Serie)
        Comando.Parameters.AddWithValue("@Folio", Folio)
        Dim Adaptador As New SqlClient.SqlDataAdapter(Comando)
        Adaptador.Fill(t)
        r = t.Rows(0)

        ' Any type other than "ingreso" is shown as the second entry, which is egreso.
        If r.Item("TipoComprobante") = "ingreso" Then
            cboTipoDocto.SelectedIndex = 0
        Else    'egreso
            cboTipoDocto.SelectedIndex = 1
        End If

        ' The exchange rate is loaded from LIBRENUM1 only for USD. For any other currency,
        ' txtTipoCambio keeps whatever value it already had.
        If r.Item("MONEDA") = "USD" Then
            cboMoneda.SelectedIndex = 1
            txtTipoCambio.Valor = r.Item("LIBRENUM1")
        Else
            cboMoneda.SelectedIndex = 0
        End If

        cboMoneda.Enabled = False
        txtTipoCambio.Enabled = False

        txtSerie.Texto = r.Item("SERIE")
        txtFolio.Texto = r.Item("FOLIO")
        txtFecha.Texto = r.Item("FECHAHORA")

        txtCondicionesPago.Texto = r.Item("CONDICIONESPAGO")
        txtCondicionesPago.Enabled = False

        optUnaSola.Enabled = False
        optParcialidades.Enabled = False

        txtSubTotalAntes.Valor = r.Item("SUBTOTALAD")
        txtDescuento.Valor = r.Item("IMPORTEDESC")

        txtIVA.Valor = r.Item("IVA")
        txtTotal.Valor = r.Item("TOTAL")

        ' The net subtotal is derived rather than read. For example, SUBTOTALAD 1000 with
        ' IMPORTEDESC 50 gives 950.
        txtSubtotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor

        txtRFCCliente.Texto = r.Item("RECEPRFC")
        txtNombreCliente.Texto = r.Item("RECEPNOMBRE")
        txtCalleCliente.Texto = r.Item("RECEPCALLE")
        txtNoExtCliente.Texto = r.Item("RECEPNUMEXT")
        txtNoIntCliente.Texto = r.Item("RECEPNUMINT")
        txtColoniaCliente.Texto = r.Item("RECEPCOLONIA")
        txtLocalidadCliente.Texto = r.Item("RECEPLOCALIDAD")
        txtReferenciaCliente.Texto = r.Item("RECEPREFERENCIA")
        txtMunicipioCliente.Texto = r.Item("RECEPMUNICIPIO")
        txtEstadoCliente.Texto = r.Item("RECEPESTADO")
        txtCPCliente.Texto = r.Item("RECEPCODPOS")

        'USO DEL CFDI
        cboUSOCFDI.Items.Clear()
        ' The combo is replaced with the single stored description, so SelectedIndex 0 is the
        ' saved use and the user cannot change it.
        cboUSOCFDI.Items.Add(r.Item("DESCRIPCIONUSOCFDI"))
        cboUSOCFDI.SelectedIndex = 0
        cboUSOCFDI.Enabled = False

        cboForma.Items.Clear()
        cboForma.Items.Add(r.Item("FORMAPAGO"))
        cboForma.SelectedIndex = 0
        cboForma.Enabled = False

        ' A stored method text that contains "una sola exhibición" selects single payment. Every
        ' other text, including an empty one, selects installments.
        If InStr(r.Item("METODOPAGO"), "una sola exhibición") > 0 Then
            optUnaSola.Checked = True
        Else
            optParcialidades.Checked = True
        End If

        ' The issuing-place address is filled only if chkExpedicion is already checked when the
        ' view loads. Otherwise those fields keep their current contents.
        If chkExpedicion.Checked Then
            txtCalleEmision.Texto = r.Item("EXPIDECALLE")
            txtNoExteriorEmision.Texto = r.Item("EXPIDENUMEXT")
            txtNoInteriorEmision.Texto = r.Item("EXPIDENUMINT")
            txtColoniaEmision.Texto = r.Item("EXPIDECOLONIA")
            txtLocalidadEmision.Texto = r.Item("EXPIDELOCALIDAD")
            txtReferenciaEmision.Texto = r.Item("EXPIDEREFERENCIA")
            txtMunicipioEmision.Texto = r.Item("EXPIDEMUNICIPIO")
            txtEstadoEmision.Texto = r.Item("EXPIDEESTADO")
            txtCPEmision.Texto = r.Item("EXPIDECODPOS")
        End If

        txtRFC.Texto = r.Item("EMISORRFC")
        txtNombreRazon.Texto = r.Item("EMISORNOMBRE")
        txtCalle.Texto = r.Item("EMISORCALLE")
        txtNoExterior.Texto = r.Item("EMISORNUMEXT")
        txtNoInterior.Texto = r.Item("EMISORNUMINT")
        txtColonia.Texto = r.Item("EMISORCOLONIA")
        txtLocalidad.Texto = r.Item("EMISORLOCALIDAD")
        txtReferencia.Texto = r.Item("EMISORREFERENCIA")
        txtMunicipio.Texto = r.Item("EMISORMUNICIPIO")
        txtEstado.Texto = r.Item("EMISORESTADO")
        txtCP.Texto = r.Item("EMISORCODPOS")

        txtCtaPago.Texto = r.Item("CTAPAGO")

        ID = r.Item("ID")
        txtUUID.Text = r.Item("UUID")
        ' strSelloCFD and FechaEmisionTimbrado are form-level values kept for later use by other
        ' members, such as printing.
        strSelloCFD = r.Item("SELLOCFD")

        txtRetencionIVA.Valor = r.Item("RET_IVA")
        txtRetencionISR.Valor = r.Item("RET_ISR")
        txtPRetIVA.Valor = r.Item("PRET_IVA")
        txtPRetISR.Valor = r.Item("PRET_ISR")

        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        txtCtaPago.Enabled = False

        ' FECHA is turned into an eight-digit year, month, day string with no separators.
        FechaEmisionTimbrado = CDate(r.Item("FECHA")).ToString("yyyyMMdd")

        lblMensaje.Visible = False
        ' STATUS 0 marks a CFDI cancelled with SAT, and the red banner in txtArea shows that.
        If r.Item("STATUS") = 0 Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If

        ' The items are ordered by their own ID, so the grid lists them in the order they were
        ' stored.
        strSQL = "SELECT     TOP (100) PERCENT CANTIDAD, UNIDAD, CODIGO,  DESCRIPCION, PRECIOUNISD, IMPORTESD, PRECIOUNICD, IMPORTECD, PORC_IVA, PORC_IEPS, CLAVEPRODSERV, CLAVEUNIDAD FROM CFDI_PART " & _
                    " WHERE IDCFDI = " & ID & " ORDER BY ID"

        ' The header DataTable is no longer needed, so t is replaced by the item table, which then
        ' becomes the grid's data source.
        t = Conexiones.LeerSQL(strSQL, Cn)

        gridPartidas.DataSource = t
        gridPartidas.Refresh()

        Finally
            Cn.Close()
        End Try
        btnCancelarsat.Visible = True
    End Sub


    ''' <summary>
    ''' Builds the CFDI into the shared factura field. It returns True only when every row was added
    ''' and the tax summary was created. A missing catalogue key or any exception leaves it False,
    ''' and the caller then skips sealing.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean
        '33
        Dim bRet As Boolean = False
        Dim strCant As String
        Dim strClaveSat, strClaveSatUnidad As String
        Dim strDescripcion, strCodigo As String
        Dim cImporteIVA As String
        Dim PaseIEPS As Boolean, PaseExento As Boolean, PaseIva As Boolean
        Dim i As Integer, iPartidas As Long
        Dim strIvaPart As String, cIEPS As String
        Dim strUdMedida As String
        Dim strSubTot As String
        Dim iTipoCambio As String
        Dim CPrecioSIVA As String
        Dim iDescuento As String
        Dim Moneda As String

        Try
            Dim Sum01 As Double    ' Sumatorias por partida
            Dim Sum02 As Double
            Dim Sum03 As Double

            Dim oMetodoPago As String    ' PUE o PPD
            oMetodoPago = ""

            Dim TipoComprobante As String
            TipoComprobante = ""

            If cboTipoDocto.Text = "ingreso" Then
                TipoComprobante = "I"
            ElseIf cboTipoDocto.Text = "egreso" Then
                TipoComprobante = "E"
            End If

            If optUnaSola.Checked Then          'PUE
                oMetodoPago = "PUE"
            ElseIf optParcialidades.Checked Then    'PPD
                oMetodoPago = "PPD"
            End If

            ' Takes characters 2 to 4 of the currency text. For a text such as "[MXN] Peso", this
            ' yields "MXN".
            Moneda = Mid(cboMoneda.Text, 2, 3)
            ' With the "##.0000" pattern, 19.5 becomes "19.5000", and 0 becomes ".0000" because
            ' the # places are optional.
            iTipoCambio = Format(txtTipoCambio.Valor, "##.0000")

            ' A zero header discount is passed as Nothing, so no discount value goes to
            ' P01DatosGenerales.
            If txtDescuento.Valor > 0 Then
                iDescuento = FormaTEO(txtDescuento.Valor)
            Else
                iDescuento = Nothing
            End If

            ' factura is a new object on each call, so a failed earlier attempt leaves nothing
            ' behind in it.
            factura = New FachadaCfdv33()

            factura.P00Setup(2, 2, 2, rutaCertificado, rutaKey, passwordKey)
            ' The first two characters of the selected payment form are used as its code, and the
            ' remaining header amounts are formatted by FormaTEO.
            factura.P01DatosGenerales(txtSerie.Texto, txtFolio.Texto, txtFecha.Texto, Mid(cboForma.Text, 1, 2), txtCondicionesPago.Texto, FormaTEO(txtSubTotalAntes.Valor), iDescuento, Moneda, iTipoCambio, FormaTEO(txtTotal.Valor), TipoComprobante, oMetodoPago, txtLugarExpedicion.Texto, "")

            ' When chkPrevio is visible, the relation type is fixed to "04" instead of taken from
            ' cboRelacion. In both cases, a relation is added only if the related-UUID box is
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


            factura.P03Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(cboRegimen.Text, 2, 3))
            factura.P04Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, "", "", ClaveUSO(cboUSOCFDI.SelectedIndex))

            ' The upper bound is Rows.Count - 1 and the loop includes it, so every grid row is
            ' visited.
            iPartidas = gridPartidas.Rows.Count - 1

            PaseExento = False : PaseIva = False : PaseIEPS = False
            Sum01 = 0 : Sum02 = 0 : Sum03 = 0

            For i = 0 To iPartidas

                strCodigo = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, i).Value
                strDescripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value

                ' Both catalogue keys must be present. A DBNull in either one shows a message,
                ' restores the cursor and exits with bRet still False, so no partial document is
                ' sealed.
                If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & strCodigo & ", " & strDescripcion & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                ElseIf gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & strCodigo & ", " & strDescripcion & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If

                strClaveSat = gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value
                strClaveSatUnidad = gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value
                strCant = CStr(Trunca(gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value, 2))

                strUdMedida = gridPartidas.Item(gridPartidas.Columns("UMEDIDA").Index, i).Value
                strDescripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value

                CPrecioSIVA = CStr(Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, i).Value, 2))
                strSubTot = CStr(Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value, 2))
                cIEPS = CStr(Trunca(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, i).Value, 2))

                strIvaPart = CStr(Trunca(gridPartidas.Item(gridPartidas.Columns("IVA").Index, i).Value, 2))
                iDescuento = CStr(Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value, 2))

                ' This first value is the IEPS base, subtotal less discount. It is stored in a
                ' String variable through implicit conversion.
                cImporteIVA = Trunca((gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value), 2) - Trunca((gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value), 2)

                ' A zero line discount becomes Nothing, so the concept is added without a discount
                ' value.
                If Val(iDescuento) = 0 Then iDescuento = Nothing

                If strCodigo = "11" Then
                    Beep()
                End If

                ' Rows whose truncated quantity or unit price text is exactly "0" are skipped and
                ' produce no concept.
                If strCant = "0" Or CPrecioSIVA = "0" Then Continue For

                Dim Concepto As ComprobanteConcepto

                ' In period invoicing, each row becomes a generic "Venta" concept. Its code comes
                ' from DameFolio applied to the row description, and it has no unit text.
                If varFacturaPeriodo Then       'No modificar
                    strCodigo = DameFolio(gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value)
                    strDescripcion = "Venta"
                    strUdMedida = Nothing
                End If

                Concepto = factura.P05ConceptosAgregar(strClaveSat, strCodigo, strCant, strClaveSatUnidad, strUdMedida, strDescripcion, CPrecioSIVA, strSubTot, iDescuento)

                If Val(cIEPS) > 0 Then

                    PaseIEPS = True

                    ' Only IEPS percentages 3, 6 and 8 are mapped to a rate. For any other
                    ' percentage, PaseIEPS is set but no IEPS tax is attached to the concept.
                    If gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 3 Then

                        factura.P05ConceptoAgregarImpuestoTraslado(cImporteIVA, "003", "Tasa", "0.030000", cIEPS, Concepto)
                        Sum01 += cIEPS

                    ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 6 Then

                        factura.P05ConceptoAgregarImpuestoTraslado(cImporteIVA, "003", "Tasa", "0.060000", cIEPS, Concepto)
                        Sum02 += cIEPS

                    ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 8 Then

                        factura.P05ConceptoAgregarImpuestoTraslado(cImporteIVA, "003", "Tasa", "0.080000", cIEPS, Concepto)
                        Sum03 += cIEPS

                    End If
                End If

                'Procesando Iva
                cImporteIVA = Trunca((gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value), 2) - Trunca((gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value), 2) + Trunca((gridPartidas.Item(gridPartidas.Columns("IEPS").Index, i).Value), 2)

                ' Any positive line IVA is sent at the 16% rate with the grid's IVA amount. A zero
                ' or negative value is sent as a 0% transfer with amount "0.00".
                If Val(strIvaPart) > 0 Then

                    PaseIva = True

                    factura.P05ConceptoAgregarImpuestoTraslado(cImporteIVA, "002", "Tasa", "0.160000", strIvaPart, Concepto)

                Else
                    PaseExento = True

                    factura.P05ConceptoAgregarImpuestoTraslado(cImporteIVA, "002", "Tasa", "0.000000", "0.00", Concepto)

                End If

                ' The withholding base excludes IEPS, unlike the IVA base above.
                Dim strBaseRet As String = Trunca((gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value), 2) - Trunca((gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value), 2)

                'Retencion IVA
                If txtPRetIVA.Valor > 0 Then

                    PaseIva = True

                    ' The percentage entered is converted to a six-decimal rate. For example,
                    ' 10.6667 becomes "0.106667".
                    Dim svaTasaRetIVA As String = Format(Math.Round(txtPRetIVA.Valor / 100, 6), "0.000000")

                    ' The withholding is taken on the line subtotal less its discount.
                    ' For example, 1000 × 0.106667 = 106.667, which Math.Round makes 106.67
                    ' (halves go to even).
                    Dim vatRetIVA As Double = CDbl(strBaseRet) * CDbl(svaTasaRetIVA)
                    Dim svatRetIVA As String = Format(Math.Round(vatRetIVA, 2), "0.00")

                    factura.P05ConceptoAgregarImpuestoRetencion(strBaseRet, "002", "Tasa", svaTasaRetIVA, svatRetIVA, Concepto)

                End If

                'Retencion ISR
                If txtPRetISR.Valor > 0 Then
                    ' ISR withholding uses the same base and rounding as the IVA withholding. For
                    ' example, 10% on a base of 1000 gives rate "0.100000" and amount "100.00".
                    Dim svaTasaRetISR As String = Format(Math.Round(txtPRetISR.Valor / 100, 6), "0.000000")
                    Dim vatRetISR As Double = CDbl(strBaseRet) * CDbl(svaTasaRetISR)
                    Dim svatRetISR As String = Format(Math.Round(vatRetISR, 2), "0.00")

                    factura.P05ConceptoAgregarImpuestoRetencion(strBaseRet, "001", "Tasa", svaTasaRetISR, svatRetISR, Concepto)
                End If

            Next i

            ' The summary is created only after all concepts and their taxes have been added, so
            ' it covers every row that was not skipped.
            factura.P06ImpuestosCrearResumenPorConceptos()
            bRet = True

        Catch ex As Exception
            ' Any failure during building is reported through Err.Description, and the function
            ' returns False.
            MsgBox(Err.Description)
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Validates the form, then either only records an existing XML in the database or builds,
    ''' seals and stamps a new CFDI. Ok is set to True after a successful record or stamp.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnAceptar.Click

        ' Each check shows a message, puts focus on the offending control and stops. The first
        ' failing check wins.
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

        ElseIf cboRelacion.Visible Then

            If cboRelacion.Text = "" Then
                modCFDI.Mensaje.Mensaje("No has especificado el tipo de Relación del egreso", "", True, False, True)
                cboRelacion.Focus()
                Exit Sub
            End If

        End If

        ' This TipoComprobante is a form-level value compared with tipoTimbrado, not the local
        ' string built inside ComprobanteBasico.
        If TipoComprobante = tipoTimbrado.egreso Then
            If txtUUIDRelacion.Visible Then

                If txtUUIDRelacion.Texto = "" Then      'Egreso 
                    modCFDI.Mensaje.Mensaje("No has especificado el UUID", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                ElseIf Not Len(txtUUIDRelacion.Texto) = 36 Then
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
                ElseIf Not Len(txtUUIDRelacion.Texto) = 36 Then
                    modCFDI.Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If

            End If

        End If

        ' The last chosen CFDI use is saved only when lblMostrador is hidden. The last payment
        ' form is always saved, under the key name as written.
        If Not lblMostrador.Visible Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULTIMOUSO", cboUSOCFDI.SelectedIndex)
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", cboForma.SelectedIndex)

        ' The file name is series followed by folio. For example, series "A" and folio "15" give
        ' "A15.xml" in RutaXML.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"

        ' An existing XML is never stamped again. Answering Yes, with No as the default button,
        ' only writes its data through GrabaDatosCFDI.
        If System.IO.File.Exists(Path) Then

            If MsgBox("Ya existe el archivo " & Path & vbCrLf & "No debes sobre escribir un CFDI" & vbCrLf & "¿Deseas continuar?", vbCritical + vbYesNo + vbDefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            Else
                MsgBox("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.", vbInformation)
                GrabaDatosCFDI()
                MsgBox("Datos de CFDI Registrados con éxito.")
                Ok = True
            End If

        Else
            Dim bOKgeneral As Boolean

            Me.Cursor = Cursors.WaitCursor

            ' ComprobanteBasico must succeed before the seal is generated, because it creates and
            ' fills factura. On failure the cursor is reset and nothing is written.
            bOKgeneral = ComprobanteBasico()

            If Not bOKgeneral Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            factura.P08GenerarSelloDigital()
            ' The sealed document is written to Temp.xml before Timbrado is called.
            factura.Cfd.SaveToFile(RutaXML & "\Temp.xml", "YOUR_LICENSE_KEY")

            ' Ok becomes True only when Timbrado reports success. On failure, the user is only
            ' asked to try again later.
            If Timbrado() Then
                Ok = True
                modCFDI.Mensaje.Mensaje("CFDI Generado con Éxito", "", True, False, True)
            Else
                MsgBox("Error al timbrar, intenta más tarde.", vbInformation)
            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

End Class
