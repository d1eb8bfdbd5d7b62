' Displays a stored electronic invoice (CFDI) and builds, seals and stamps a new one from this
' form's fields and its line-item grid. VerCFDI reads one CFDI row and its lines from SQL Server
' by the Serie and Folio fields, fills the controls and locks the form for viewing and printing.
' btnAceptar_Click validates the selections, saves the last usage and payment choices to Conf.ini,
' and checks that RutaXML exists and that Serie+Folio.xml is absent. It then calls
' ComprobanteBasico, which drives the FenlaTix facade from certificate setup through the seal to a
' temp XML, and then Timbrado. The shared fields factura, Path and Ok carry results between these
' steps.
#Region "Imports"

Imports System.IO
Imports System.Xml
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System
Imports System.Linq
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports System.Data
Imports modCFDI.Mensaje

#End Region

Partial Public Class frmTimbrado40
    Inherits System.Windows.Forms.Form

#Region "Procedimientos Privados"

    ''' <summary>
    ''' Loads the CFDI whose SERIE and FOLIO match the form's Serie and Folio fields. It fills the
    ''' controls in read-only mode, disables btnAceptar and enables printing, so this view cannot
    ''' start a new stamping.
    ''' </summary>
    Private Sub VerCFDI()
        'Declaraciones

        Dim b As New clsConexiones.clsConexiones
        Dim sqlCon As New SqlClient.SqlConnection
        Dim rs As DataTable = New DataTable

        b.Conexion(sqlCon)
        Dim cmd As New SqlCommand("SELECT * FROM CFDI WHERE SERIE=@Serie AND FOLIO=@Folio", sqlCon)
        cmd.Parameters.AddWithValue("@Serie", Serie)
        cmd.Parameters.AddWithValue("@Folio", Folio)
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(rs)

        If rs.Rows.Count = 0 Then sqlCon.Close()
        Dim dr As DataRow = rs.Rows(0)
        Dim Fecha As Date

        'Cargar los datos

        If dr("TipoComprobante") = "ingreso" Then
            cboTipoDocto.SelectedIndex = 0
        Else
            cboTipoDocto.SelectedIndex = 1
        End If

        ' Only "USD" selects the second currency entry and loads the exchange rate from LIBRENUM1.
        ' Any other currency shows the first entry and leaves the rate unchanged.
        If dr("MONEDA") = "USD" Then
            cboMoneda.SelectedIndex = 1
            txtTipoCambio.Valor = dr("LIBRENUM1")
        Else
            cboMoneda.SelectedIndex = 0
        End If
        cboMoneda.Enabled = False
        txtTipoCambio.Enabled = False


        txtSerie.Texto = dr("SERIE")
        txtFolio.Texto = dr("FOLIO")
        txtFecha.Texto = dr("FECHAHORA")


        optUnaSola.Enabled = False
        optParcialidades.Enabled = False

        txtSubTotalAntes.Valor = dr("SUBTOTALAD")
        txtDescuento.Valor = dr("IMPORTEDESC")
        txtIVA.Valor = dr("IVA")
        txtTotal.Valor = dr("TOTAL")
        ' The net subtotal is recomputed rather than read from the row: a SUBTOTALAD of 100 with
        ' IMPORTEDESC of 10 shows 90.
        txtSubtotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor

        '************************* Datos del Cliente (Receptor) ******************
        txtRFCCliente.Texto = dr("RECEPRFC")
        txtNombreCliente.Texto = dr("RECEPNOMBRE")
        txtCalleCliente.Texto = dr("RECEPCALLE")
        txtNoExtCliente.Texto = dr("RECEPNUMEXT")
        txtNoIntCliente.Texto = dr("RECEPNUMINT")
        txtColoniaCliente.Texto = dr("RECEPCOLONIA")
        txtLocalidadCliente.Texto = dr("RECEPLOCALIDAD")
        txtReferenciaCliente.Texto = dr("RECEPREFERENCIA")
        txtMunicipioCliente.Texto = dr("RECEPMUNICIPIO")
        txtEstadoCliente.Texto = dr("RECEPESTADO")
        txtCPCliente.Texto = dr("RECEPCODPOS")

        ' The usage and payment-form combos are emptied and given only the stored description, so
        ' the saved value is shown even if it is not one of the normal choices.
        cboUSOCFDI.Items.Clear()
        cboUSOCFDI.Items.Add(dr("DESCRIPCIONUSOCFDI"))
        cboUSOCFDI.SelectedIndex = 0

        cboUSOCFDI.Enabled = False
        cboForma.Items.Clear()
        cboForma.Items.Add(dr("FORMAPAGO"))
        cboForma.SelectedIndex = 0
        cboForma.Enabled = False

        ' The payment method is inferred from text: when METODOPAGO contains "una sola exhibición"
        ' the single-payment option is checked, otherwise the installments option is.
        If InStr(dr("METODOPAGO"), "una sola exhibición") > 0 Then
            optUnaSola.Checked = True
        Else
            optParcialidades.Checked = True
        End If


        '************************ Datos del Emisor ********************************

        txtRFC.Texto = dr("EMISORRFC")
        txtNombreRazon.Texto = dr("EMISORNOMBRE")
        txtCalle.Texto = dr("EMISORCALLE")
        txtNoExterior.Texto = dr("EMISORNUMEXT")
        txtNoInterior.Texto = dr("EMISORNUMINT")
        txtColonia.Texto = dr("EMISORCOLONIA")
        txtLocalidad.Texto = dr("EMISORLOCALIDAD")
        txtReferencia.Texto = dr("EMISORREFERENCIA")
        txtMunicipio.Texto = dr("EMISORMUNICIPIO")
        txtEstado.Texto = dr("EMISORESTADO")
        txtCP.Texto = dr("EMISORCODPOS")
        txtCtaPago.Texto = dr("CTAPAGO")
        ' The row ID is kept so the matching line items in CFDI_PART can be read below.
        Dim IdCFDI As Long = dr("ID")


        txtUUID.Text = dr("UUID")
        strSelloCFD = dr("SELLOCFD")
        txtRetencionIVA.Valor = dr("RET_IVA")
        txtRetencionISR.Valor = dr("RET_ISR")
        txtPRetIVA.Valor = dr("PRET_IVA")
        txtPRetISR.Valor = dr("PRET_ISR")

        btnAceptar.Enabled = False
        btnImprimir.Enabled = True

        txtCtaPago.Enabled = False

        Fecha = dr("FECHA")
        ' The issue date is stored as yyyyMMdd in FechaEmisionTimbrado for later use by other
        ' members of the form.
        FechaEmisionTimbrado = Fecha.ToString("yyyyMMdd")

        lblMensaje.Visible = False

        ' A STATUS of 0 marks the invoice as cancelled and shows a red notice.
        If dr("STATUS") = 0 Then
            txtMensaje.Visible = True
            txtMensaje.ForeColor = Color.Red
            txtMensaje.Text = "CANCELADO ANTE EL SAT"
        End If

        ' Cargar las partidas

        Dim strSQL = "SELECT     TOP (100) PERCENT CANTIDAD, UNIDAD, CODIGO, " & _
        " DESCRIPCION, PRECIOUNISD AS PRECIONETO, IMPORTESD, PRECIOUNICD, " & _
         " IMPORTECD AS TOTAL, PORC_IVA, PORC_IEPS, CLAVEPRODSERV, CLAVEUNIDAD FROM CFDI_PART " & _
        " WHERE IDCFDI = " & IdCFDI & " ORDER BY ID"

        ' The lines are read on the same connection and in ID order. The grid is bound to the
        ' result, and the connection is closed only after this read.
        rs = b.LeerSQL(strSQL, sqlCon)
        gridPartidas.DataSource = rs
        gridPartidas.Refresh()
        sqlCon.Close()
        btnCancelarsat.Visible = True

    End Sub

    ''' <summary>
    ''' Pads a trimmed rate string of 6 or 7 characters with zeros to 8 characters: "0.1067" becomes
    ''' "0.106700" and "0.10667" becomes "0.106670". Strings of any other length, such as "0.16" or
    ''' "0.106667", are returned unchanged.
    ''' </summary>
    Private Function Completa(ByVal Cadena As String) As String
        Cadena = Trim(Cadena)
        If Len(Cadena) = 6 Then
            Cadena = Cadena & "00"
        ElseIf Len(Cadena) = 7 Then
            Cadena = Cadena & "0"
        End If

        Return Cadena

    End Function

    ''' <summary>
    ''' Builds the whole CFDI in the facade and writes it to temp.xml in RutaXML, returning True
    ''' only after the XML is generated. The calls run in this order: setup, relations, emitter,
    ''' receiver, concepts with their taxes, tax summary, general data, original chain, seal, XML.
    ''' Any validation stop, missing seal or exception leaves the result False.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean
        ComprobanteBasico = False
        Dim cadOriginal As FenlaTix.Utilerias.CadenaOriginalGenerador

        Dim strCantidad As String
        Dim strClaveUnidad As String
        Dim strClaveProdServ As String
        Dim strDescripcion As String
        Dim strCodigo As String
        Dim Descto As Double
        Dim SubTotal As Double
        Dim IvaP As Boolean
        Dim IEPSP As Boolean
        Dim RetIVA As Boolean
        Dim i As Integer
        Dim Importe As String

        Dim Pretenidos As String
        Dim PImporte As Double
        Dim Resultado As String
        Dim totalretIVA As Double
        Dim retISR As String
        Dim totalretISR As Double
        Dim STR_ISR As String

        Dim FormaPago As String
        Dim MetodoPago As String
        Dim Moneda As String
        Dim TipoCambio As String
        Dim iva As Double
        Dim totalIVA As Double
        Dim Total As Double

        Dim strUsoCFDI As String
        Dim strTipoComprobante As String
        Dim PRet_IEPS As Double
        Dim TPRet_IEPS As Double
        Try

            MetodoPago = ""
            strTipoComprobante = ""
            If cboTipoDocto.Text = "ingreso" Then
                strTipoComprobante = "I"
            ElseIf cboTipoDocto.Text = "egreso" Then
                strTipoComprobante = "E"
            End If


            If optUnaSola.Checked = True Then
                MetodoPago = "PUE"
            ElseIf optParcialidades.Checked = True Then
                MetodoPago = "PPD"
            End If


            ' The currency code is taken from characters 2 to 4 of the combo text, and the
            ' exchange rate is formatted with four decimals, so 17.5 becomes "17.5000".
            Moneda = Mid(cboMoneda.Text, 2, 3)
            TipoCambio = Format(txtTipoCambio.Valor, "##.0000")

            factura = New FenlaTix.FachadaCfdiV4

            ' A new facade is created on each call and loaded with the certificate, key and
            ' password, so nothing from an earlier attempt is reused.
            factura.P00Setup(rutaCertificado, rutaKey, passwordKey)

            ' A related CFDI is added only when the UUID text is exactly 36 characters long. For
            ' an egreso the relation type is the first two characters of cboRelacion, and for an
            ' ingreso it is fixed as "04".
            If (Len(txtUUIDRelacion.Texto) = 36) Then

                If TipoComprobante = tipoTimbrado.egreso Then
                    factura.P03CfdiRelacionadoAgregar(Mid(cboRelacion.Text, 1, 2), txtUUIDRelacion.Texto)
                ElseIf TipoComprobante = tipoTimbrado.ingreso Then
                    factura.P03CfdiRelacionadoAgregar("04", txtUUIDRelacion.Texto)
                End If


            End If

            ' The emitter's tax regime code is characters 2 to 4 of the cboRegimen text.
            factura.P04Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(cboRegimen.Text, 2, 3), "")
            ' The receiver's usage key comes from ClaveUSO using the selected index of cboUSOCFDI.
            factura.P05Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, txtCPCliente.Texto, "", "", RegimenCliente, ClaveUSO(cboUSOCFDI.SelectedIndex))

            Dim numrenglones As Long = gridPartidas.Rows.Count - 1

            '**************************** Agregar los conceptos ********************
            IvaP = False
            RetIVA = False
            IEPSP = False
            SubTotal = 0
            Descto = 0
            TPRet_IEPS = 0
            totalIVA = 0
            Total = 0
            Resultado = ""
            retISR = ""
            totalretIVA = 0
            totalretISR = 0
            ' Each grid row becomes one concept. SubTotal, Descto, TPRet_IEPS, totalIVA,
            ' totalretIVA and totalretISR add up across the rows and feed the general data after
            ' the loop.
            For i = 0 To numrenglones

                strCodigo = gridPartidas(gridPartidas.Columns("CODIGO").Index, i).Value
                strDescripcion = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, i).Value

                ' A row without CLAVEPRODSERV or CLAVEUNIDAD stops the whole build before anything
                ' is sealed. The cursor is reset here because the caller set it to waiting.
                If gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & strCodigo & ", " & strDescripcion & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function

                End If

                If gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & strCodigo & ", " & strDescripcion & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If

                strClaveProdServ = gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value
                strClaveUnidad = gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value
                strCantidad = Trunca(gridPartidas("CANTIDAD", i).Value, 3)
                ' strUsoCFDI holds the row's UMEDIDA value here, and it is passed to P06Concepto
                ' right after the unit key.
                strUsoCFDI = (gridPartidas(gridPartidas.Columns("UMEDIDA").Index, i).Value)
                strDescripcion = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, i).Value

                Dim strPrecioUnitario As String = Trunca((gridPartidas(gridPartidas.Columns("PRECIOSINIMP").Index, i).Value), 3)

                ' Quantity and unit price are each rounded to 3 decimals before they are
                ' multiplied, and the product is rounded to 2: a quantity of 2 at 10.333 gives an
                ' Importe of 20.67.
                Importe = Trunca(CDbl(strCantidad) * CDbl(strPrecioUnitario), 2)


                SubTotal = SubTotal + CDbl(Importe)

                PRet_IEPS = Trunca(gridPartidas(gridPartidas.Columns("IEPS").Index, i).Value, 2)
                ' The line's IEPS is the import less its discount times %IEPS/100, rounded to 2.
                ' For example, 100 less 10 at 8% gives 7.20.
                PRet_IEPS = Trunca((Importe - Trunca(gridPartidas(gridPartidas.Columns("DESCTO").Index, i).Value, 2)) * (gridPartidas("%IEPS", i).Value / 100), 2)

                iva = Trunca(gridPartidas(gridPartidas.Columns("IVA").Index, i).Value, 2)
                iva = Trunca((Importe + PRet_IEPS) * (gridPartidas("%IVA", i).Value / 100), 2)

                Dim descuento As Double = Trunca(gridPartidas(gridPartidas.Columns("DESCTO").Index, i).Value, 2)

                ' BaseDescIEPS is the import less the discount to 4 decimals, and it is used as
                ' the IEPS base for the row.
                Dim BaseDescIEPS As String = Trunca(Importe - descuento, 4)

                Descto = Descto + descuento

                'Agregar Conceptos


                Dim strForcConcepto As String = factura.P06Concepto(strClaveProdServ, strCodigo, strCantidad, strClaveUnidad, strUsoCFDI, strDescripcion, CDec(strPrecioUnitario), CDec(Importe), descuento, "02")


                ' An IEPS transfer is attached only for %IEPS values of 3, 6, 7, 8 or 9, each sent
                ' as the matching six-decimal rate. The row's IEPS is added to TPRet_IEPS whatever
                ' the rate.
                If PRet_IEPS > 0 Then
                    IEPSP = True

                    If gridPartidas(gridPartidas.Columns("%IEPS").Index, i).Value = 3 Then
                        factura.P06ConceptoImpuestosTraslados(BaseDescIEPS, "003", "Tasa", "0.030000", PRet_IEPS, strForcConcepto)
                    ElseIf gridPartidas(gridPartidas.Columns("%IEPS").Index, i).Value = 6 Then
                        factura.P06ConceptoImpuestosTraslados(BaseDescIEPS, "003", "Tasa", "0.060000", PRet_IEPS, strForcConcepto)
                    ElseIf gridPartidas(gridPartidas.Columns("%IEPS").Index, i).Value = 8 Then
                        factura.P06ConceptoImpuestosTraslados(BaseDescIEPS, "003", "Tasa", "0.080000", PRet_IEPS, strForcConcepto)
                    ElseIf gridPartidas(gridPartidas.Columns("%IEPS").Index, i).Value = 9 Then
                        factura.P06ConceptoImpuestosTraslados(BaseDescIEPS, "003", "Tasa", "0.090000", PRet_IEPS, strForcConcepto)
                    ElseIf gridPartidas(gridPartidas.Columns("%IEPS").Index, i).Value = 7 Then
                        factura.P06ConceptoImpuestosTraslados(BaseDescIEPS, "003", "Tasa", "0.070000", PRet_IEPS, strForcConcepto)
                    End If


                End If


                BaseDescIEPS = Trunca(Importe - descuento, 4)

                TPRet_IEPS = TPRet_IEPS + PRet_IEPS
                ' The %IVA-based amount only chooses the branch. Inside it the IVA is recomputed
                ' at a fixed 16% on the discounted base plus IEPS, and rows with no IVA get a 0%
                ' IVA transfer on the plain discounted base.
                If iva > 0 Then
                    RetIVA = True
                    ' The IVA base is the line net of discount plus its IEPS. For an import of
                    ' 100, a discount of 10 and IEPS of 7.20 the base is 97.20, and IVA at 16% is 15.55.
                    BaseDescIEPS = CDbl(BaseDescIEPS) + PRet_IEPS
                    iva = Trunca(Val(BaseDescIEPS) * 0.16, 2)
                    totalIVA = totalIVA + iva
                    factura.P06ConceptoImpuestosTraslados(BaseDescIEPS, "002", "Tasa", "0.160000", iva, strForcConcepto)

                Else
                    IvaP = True

                    factura.P06ConceptoImpuestosTraslados(BaseDescIEPS, "002", "Tasa", "0.000000", 0, strForcConcepto)
                End If


                '*********************************
                If txtPRetIVA.Valor > 0 Then
                    RetIVA = True

                    Pretenidos = Math.Round(txtPRetIVA.Valor / 100, 6)

                    Pretenidos = Completa(Pretenidos)

                    PImporte = (Importe - descuento) * Pretenidos
                    Resultado = Math.Round(PImporte, 2)

                    factura.P06ConceptoImpuestoRetencion(Importe - descuento, "002", "Tasa", Pretenidos, Resultado, strForcConcepto)
                    totalretIVA = totalretIVA + Val(Resultado)

                End If

                ' The ISR withholding works the same way on the import less the discount: 10%
                ' becomes "0.1", so a base of 90 withholds 9.00 under tax code "001".
                If txtPRetISR.Valor > 0 Then
                    STR_ISR = Math.Round(txtPRetISR.Valor / 100, 6)


                    STR_ISR = Completa(STR_ISR)

                    Dim BASEISR As Double = ((Importe - descuento) * STR_ISR)
                    retISR = Math.Round(BASEISR, 2)

                    factura.P06ConceptoImpuestoRetencion(Importe - descuento, "001", "Tasa", STR_ISR, retISR, strForcConcepto)
                    totalretISR = totalretISR + Val(retISR)
                End If
            Next


            ' The payment-form code is the first two characters of the cboForma text, and no
            ' account number is sent.
            FormaPago = Mid(cboForma.Text, 1, 2)

            Dim NumCtaPago As String = ""

            ' The tax summary is created only after the loop, so it covers the taxes of every
            ' concept added above.
            factura.P07ImpuestosCrearResumenPorConceptos()

            Descto = Trunca(Descto, 2)
            ' For a subtotal of 100, a discount of 10, IVA of 15.55, IEPS of 7.20 and no
            ' withholdings, the total is 112.75.
            Total = Trunca(SubTotal - Descto + totalIVA + TPRet_IEPS - totalretIVA - totalretISR, 2)

            ' The computed amounts are written back to the form, so the totals shown match what is
            ' declared in the CFDI.
            txtSubtotal.Valor = SubTotal - Descto
            txtDescuento.Valor = Descto
            txtIVA.Valor = totalIVA
            txtTotal.Valor = Total

            ' The general data declares the currency selected in cboMoneda with the rate of
            ' txtTipoCambio (the facade leaves the rate out for MXN).
            factura.P01DatosGenerales(txtSerie.Texto, txtFolio.Texto, CDate(txtFecha.Texto), FormaPago, NumCtaPago, SubTotal, Descto, Moneda, TipoCambio, Total, strTipoComprobante, "01", MetodoPago, txtCP.Texto, "")


            ' The original chain must be built before P09 can produce the seal from it.
            cadOriginal = factura.P08GenerarCadenaOriginal

            factura.P09GenearSelloDigital()

            ' A missing seal is the only sign checked here for a certificate, key or password
            ' problem. It returns False with a red message and does not write the XML.
            If factura.SelloDigital Is Nothing Then
                ComprobanteBasico = False
                txtMensaje.Text = "Error en los archivos de certificado, no existen en la ruta expecificada en la configuración, incongruencia entre el .key y el .cer o contraseña de certificado incorrecta"
                txtMensaje.ForeColor = Color.Red
                txtMensaje.BackColor = Color.Black
                Beep()
                Exit Function
            Else
                ' The sealed CFDI is written as temp.xml in RutaXML rather than under its Serie
                ' and Folio name.
                Dim GeneratedXmlText = factura.P10GenerarCfdi(RutaXML & "\temp.xml")
                ComprobanteBasico = True

            End If
            ComprobanteBasico = True
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Function

    ''' <summary>
    ''' Rounds with Math.Round instead of truncating, and Math.Round uses banker's rounding:
    ''' Trunca(0.125, 2) gives 0.12, not 0.13. The default is 4 decimals.
    ''' </summary>
    Public Function Trunca(ByVal Valor As Double, Optional ByVal Decimales As Integer = 4) As Double
        Return Math.Round(Valor, Decimales)
    End Function

    ''' <summary>
    ''' Converts the value to Decimal and rounds it to even with the given decimals, then returns it
    ''' as Double.
    ''' </summary>
    Public Function TruncaA(ByVal Valor As Double, Optional ByVal Decimales As Integer = 4) As Double
        Return Decimal.Round(Valor, Decimales, MidpointRounding.ToEven)

    End Function


    ''' <summary>
    ''' Validates the form and then stamps the CFDI through ComprobanteBasico and Timbrado. Ok is
    ''' set to True only when a CFDI was stamped or its data was registered again.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        If cboForma.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debe seleccionar el método de pago.", , True, , True)
            cboForma.Focus()
            Exit Sub
        End If

        If cboUSOCFDI.SelectedIndex = -1 Then
            Mensaje.Mensaje("No has especificado el uso que se le dará al CFDI", , True, , True)
            cboUSOCFDI.Focus()
            Exit Sub
        End If

        ' The relation type is required whenever its combo is shown, whatever the document type.
        If cboRelacion.Visible Then
            If cboRelacion.Text = "" Then
                Mensaje.Mensaje("No has especificado el tipo de Relación del egreso", , True, , True)
                cboRelacion.Focus()
                Exit Sub
            End If
        End If

        ' For an egreso, a visible UUID field must hold exactly 36 characters, and a relation type
        ' must also be selected. For an ingreso, only the UUID is checked.
        If TipoComprobante = tipoTimbrado.egreso Then

            If txtUUIDRelacion.Visible Then
                If txtUUIDRelacion.Texto = "" Then
                    Mensaje.Mensaje("No has especificado el UUID", , True, , True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                Else
                    If Len(txtUUIDRelacion.Texto) <> 36 Then
                        Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", , True, , True)
                        txtUUIDRelacion.Enfoca()
                        Exit Sub
                    End If
                End If


                If cboRelacion.SelectedIndex = -1 Then
                    Mensaje.Mensaje("Debes especificar el tipo de relación del comprobante de egreso", , True, , True)
                    cboRelacion.Focus()
                    Exit Sub
                End If
            End If

        ElseIf TipoComprobante = tipoTimbrado.ingreso Then
            If txtUUIDRelacion.Visible Then
                If txtUUIDRelacion.Texto = "" Then
                    Mensaje.Mensaje("No has especificado el UUID", , True, , True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                Else
                    If Len(txtUUIDRelacion.Texto) <> 36 Then
                        Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", , True, , True)
                        txtUUIDRelacion.Enfoca()
                        Exit Sub
                    End If
                End If
            End If


        End If


        ' The last usage choice is saved to Conf.ini only when lblMostrador is hidden, while the
        ' payment-form choice below is always saved.
        If Not lblMostrador.Visible Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULTIMOUSO", cboUSOCFDI.SelectedIndex)
        End If


        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", cboForma.SelectedIndex)


        'Hay que asegurarnos que solo se puede timbrar (generar el cfdi, una sola vez) 
        'si ya existe el achivo no lo sobreescribimos.

        If Not System.IO.Directory.Exists(RutaXML) Then
            Mensaje.Mensaje("No se tiene acceso al directorio. " & RutaXML, "Verifica que exista la carpeta y si es carpeta de red que tengas acceso ella.", True, , True)
            Exit Sub
        End If

        ' The target file name is Serie followed by Folio, so an XML already written for the same
        ' pair blocks stamping again.
        Path = RutaXML & "\" & txtSerie.Texto & txtFolio.Texto & ".xml"

        If System.IO.File.Exists(Path) = True Then
            ' When the file exists, the user can only cancel or record the CFDI data in the
            ' database again, and no new stamp is made.
            Dim r As Boolean = Mensaje.Mensaje("Ya existe el archivo " & Path & vbCrLf & "No debes sobre escribir un CFDI", "¿Deseas continuar?", True, True, True)
            If r = False Then
                Exit Sub
            Else
                Mensaje.Mensaje("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.", , True, , True)
                GrabaDatosCFDI()
                Mensaje.Mensaje("Datos de CFDI registrados con éxito.", , True, , True)
                Ok = True
                Exit Sub
            End If
        End If


        Me.Cursor = Cursors.WaitCursor

        ' Timbrado runs only after ComprobanteBasico has generated and sealed the XML. Each
        ' failure restores the cursor and leaves Ok unset.
        If ComprobanteBasico() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        If Timbrado() = False Then

            Mensaje.Mensaje("Error al timbrar, intenta más tarde.", , True, , True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Ok = True

        Mensaje.Mensaje("CFDI Generado con Éxito", , True, , True)

        Me.Cursor = Cursors.Default

    End Sub


#End Region

End Class
