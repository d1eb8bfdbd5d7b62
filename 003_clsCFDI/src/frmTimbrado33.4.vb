' Loads an already stamped CFDI from the database into locked, read-only controls, or builds a new
' version 3.3 comprobante from the form and its grid lines and sends it for stamping. VerCFDI
' reads the header row by series and folio, fills the emitter, receiver and totals controls,
' disables editing and binds the CFDI_PART lines to gridPartidas. btnAceptar_Click validates the
' selections, saves the last choices to Conf.ini, and then either only records the data when the
' XML file already exists, or calls ComprobanteBasico, seals the document, saves it and calls
' Timbrado. ComprobanteBasico fills the class-level factura object through the facade's numbered
' calls in order: setup, general data, related CFDI, emitter, receiver, concepts with their taxes,
' then document-level tax totals. Class-level fields such as factura, Path, strSelloCFD and
' FechaEmisionTimbrado carry state between these methods.
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports QuasaRo.Cfdv33
Imports FenlaTix.Docto
Imports System.Xml.Serialization
Imports System.Xml


Partial Public Class frmTimbrado33
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form into view mode for the stored CFDI matching Serie and Folio: it fills the
    ''' controls, disables editing and accept, and enables print and SAT cancel. If no row matches,
    ''' Rows(0) raises an exception and the Finally still closes the connection.
    ''' </summary>
    Private Sub VerCFDI()

        Dim objCnn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        ' Cnn is passed to objCnn.Conexion before any read and is closed in the Finally, so a
        ' failure reading the header or the lines still releases it.
        objCnn.Conexion(Cnn)
        Try
        Dim Tabla As New DataTable

        ' Single quotes in the series are doubled so the value stays inside the SQL string
        ' literal. Val turns the folio into a number, so "12A" becomes 12 and text with no leading
        ' digits becomes 0.
        Tabla = objCnn.LeerSQL("SELECT * FROM CFDI WHERE SERIE='" & Replace(Serie, "'", "''") & "' AND FOLIO=" & Val(Folio), Cnn)
        Dim Dr As DataRow
        Dr = Tabla.Rows(0)

        ' Only the exact stored value "ingreso" selects the first type; every other value selects
        ' index 1.
        If Dr("TipoComprobante") = "ingreso" Then
            Me.cboTipoDocto.SelectedIndex = 0
        Else
            Me.cboTipoDocto.SelectedIndex = 1
        End If

        ' USD selects the second currency entry and shows the rate stored in LIBRENUM1. Any other
        ' currency selects the first entry and leaves the rate control unchanged.
        If Dr("MONEDA") = "USD" Then
            Me.cboMoneda.SelectedIndex = 1
            txtTipoCambio.Valor = Dr("LIBRENUM1")
        Else
            Me.cboMoneda.SelectedIndex = 0
        End If

        Me.cboMoneda.Enabled = False
        Me.txtTipoCambio.Enabled = False

        Me.txtSerie.Texto = Dr("SERIE")
        Me.txtFolio.Texto = CStr(Dr("FOLIO"))
        Me.txtFecha.Texto = CStr(Dr("FECHAHORA"))
        Me.txtCondicionesPago.Texto = CStr(Dr("CONDICIONESPAGO"))
        Me.txtCondicionesPago.Enabled = False
        Me.optUnaSola.Enabled = False
        Me.optParcialidades.Enabled = False
        txtSubTotalAntes.Valor = Dr("SUBTOTALAD")
        txtDescuento.Valor = Dr("IMPORTEDESC")
        txtIEPS.Valor = Dr("IEPS")
        txtIVA.Valor = Dr("IVA")
        txtTotal.Valor = Dr("TOTAL")
        ' The subtotal is derived rather than read: 1000 before discount minus a discount of 50
        ' shows 950.
        Me.txtSubtotal.Valor = Me.txtSubTotalAntes.Valor - Me.txtDescuento.Valor

        Me.txtRFCCliente.Texto = Dr("RECEPRFC")
        Me.txtNombreCliente.Texto = Dr("RECEPNOMBRE")

        Me.txtCalleCliente.Texto = Dr("RECEPCALLE")
        Me.txtNoExtCliente.Texto = Dr("RECEPNUMEXT")
        Me.txtNoIntCliente.Texto = Dr("RECEPNUMINT")
        Me.txtColoniaCliente.Texto = Dr("RECEPCOLONIA")
        Me.txtLocalidadCliente.Texto = Dr("RECEPLOCALIDAD")
        Me.txtReferenciaCliente.Texto = Dr("RECEPREFERENCIA")
        Me.txtMunicipioCliente.Texto = Dr("RECEPMUNICIPIO")
        Me.txtEstadoCliente.Texto = Dr("RECEPESTADO")
        Me.txtCPCliente.Texto = Dr("RECEPCODPOS")

        ' The use and payment-form combos are refilled with only the stored text, so the saved
        ' value shows as the selection even when it is not among the normal entries.
        Me.cboUSOCFDI.Items.Clear()
        cboUSOCFDI.Items.Add(Dr("DESCRIPCIONUSOCFDI"))
        Me.cboUSOCFDI.SelectedIndex = 0
        Me.cboUSOCFDI.Enabled = False

        Me.cboForma.Items.Clear()
        Me.cboForma.Items.Add(Dr("FORMAPAGO"))
        Me.cboForma.SelectedIndex = 0
        Me.cboForma.Enabled = False

        ' The payment method is inferred from text: a METODOPAGO containing "una sola exhibición"
        ' checks the single-payment option, and anything else checks installments.
        If InStr(Dr("METODOPAGO"), "una sola exhibición") > 0 Then
            Me.optUnaSola.Checked = True
        Else
            Me.optParcialidades.Checked = True
        End If


        ' Issuing-place fields are filled only when the expedition box is already checked;
        ' otherwise they keep their current text.
        If Me.chkExpedicion.Checked Then
            Me.txtCalleEmision.Texto = CStr(Dr("EXPIDECALLE"))
            Me.txtNoExteriorEmision.Texto = CStr(Dr("EXPIDENUMEXT"))
            Me.txtNoInteriorEmision.Texto = CStr(Dr("EXPIDENUMINT"))
            Me.txtColoniaEmision.Texto = CStr(Dr("EXPIDECOLONIA"))
            Me.txtLocalidadEmision.Texto = CStr(Dr("EXPIDELOCALIDAD"))
            Me.txtReferenciaEmision.Texto = CStr(Dr("EXPIDEREFERENCIA"))
            Me.txtMunicipioEmision.Texto = CStr(Dr("EXPIDEMUNICIPIO"))
            Me.txtEstadoEmision.Texto = CStr(Dr("EXPIDEESTADO"))
            Me.txtCPEmision.Texto = CStr(Dr("EXPIDECODPOS"))
        End If

        txtRFC.Texto = Dr("EMISORRFC")
        txtNombreRazon.Texto = Dr("EMISORNOMBRE")
        txtCalle.Texto = Dr("EMISORCALLE")
        txtNoExterior.Texto = Dr("EMISORNUMEXT")
        txtNoInterior.Texto = Dr("EMISORNUMINT")
        txtColonia.Texto = Dr("EMISORCOLONIA")
        txtLocalidad.Texto = Dr("EMISORLOCALIDAD")
        txtReferencia.Texto = Dr("EMISORREFERENCIA")
        txtMunicipio.Texto = Dr("EMISORMUNICIPIO")
        txtEstado.Texto = Dr("EMISORESTADO")
        txtCP.Texto = Dr("EMISORCODPOS")
        txtCtaPago.Texto = Dr("CTAPAGO")
        Dim mId As Long
        mId = CLng(Dr("ID"))

        txtUUID.Text = Dr("UUID")
        ' The stored seal is kept in a class-level field so it can be used outside this method.
        strSelloCFD = Dr("SELLOCFD")
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        txtCtaPago.Enabled = False

        Dim Fecha11 As Date
        Fecha11 = Dr("FECHA")
        ' FECHA becomes an eight-digit year-month-day string for later use.
        FechaEmisionTimbrado = Fecha11.ToString("yyyyMMdd")
        Me.lblMensaje.Visible = False

        ' STATUS 0 marks a CFDI canceled with SAT, shown in red in txtArea; any other status
        ' leaves txtArea as it was.
        If Dr("STATUS") = 0 Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If

        Dim Cadena As String
        Cadena = "SELECT     TOP (100) PERCENT CANTIDAD, UNIDAD, CODIGO,  DESCRIPCION, PRECIOUNISD, IMPORTESD, PRECIOUNICD, IMPORTECD, " & _
                         " PORC_IVA, PORC_IEPS, CLAVEPRODSERV, CLAVEUNIDAD " & _
                         "FROM CFDI_PART " & _
                         " WHERE IDCFDI = " & mId & " ORDER BY ID"
        ' Tabla is reused for the lines, which are selected by the header's ID and sorted by line
        ' ID.
        Tabla = objCnn.LeerSQL(Cadena, Cnn)
        Me.gridPartidas.DataSource = Tabla
        Me.gridPartidas.Refresh()
        Finally
            Cnn.Close()
        End Try
        ' Runs only when no exception left the Try, so the SAT cancel button appears only after a
        ' successful load.
        Me.btnCancelarsat.Visible = True

    End Sub

    ''' <summary>
    ''' Returns True only after every step has run without error. It returns False after a missing
    ''' product or unit key, with a message, or after any exception. On True, factura holds an
    ''' unsealed comprobante ready for P08GenerarSelloDigital.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean

        ComprobanteBasico = False

        Dim Partida As QuasaRo.Cfdv33.ComprobanteConcepto

        Dim Cantidad As String
        Dim ClaveProdServ As String
        Dim ClaveUnidad As String
        Dim Descripcion As String
        Dim PrecioSinIVA As String
        Dim Importe As String
        Dim strIEPS As String
        Dim strIVA As String
        Dim Descuento As String
        Dim NoIdentificacion As String
        Dim ContadorProductosSinIVA As Boolean
        Dim ContadorProductosConIVA As Boolean
        Dim Renglon As Boolean
        Dim i As Integer
        Dim ImporteConDesc As String

        Dim Ieps3 As Double
        Dim Ieps6 As Double
        Dim Ieps8 As Double
        Dim Ieps7 As Double
        Dim Ieps9 As Double

        Try

            Dim TipoComprobanteSat As String = ""
            Dim FormaPagoSat As String = ""

            If cboTipoDocto.Text = "ingreso" Then TipoComprobanteSat = "I" Else If cboTipoDocto.Text = "egreso" Then TipoComprobanteSat = "E"

            ' PUE is used for a single payment and PPD for installments; with neither option
            ' checked the method stays empty.
            If optUnaSola.Checked Then
                FormaPagoSat = "PUE"
            Else
                If optParcialidades.Checked Then
                    FormaPagoSat = "PPD"
                End If
            End If

            Dim MonedaSat As String
            ' Codes are cut from the combo text by position: three characters from the second, so
            ' "(USD) ..." gives USD. The rate gets four decimals, so 18.5 becomes "18.5000".
            MonedaSat = Mid(cboMoneda.Text, 2, 3)
            Dim TipoCambioSat As String
            TipoCambioSat = Format(txtTipoCambio.Valor, "##.0000")

            Dim MotivoDescuentoSat As String
            ' The total discount is sent only when positive; Nothing leaves it out of the general
            ' data.
            If txtDescuento.Valor > 0 Then
                MotivoDescuentoSat = FormaTEO(txtDescuento.Valor)
            Else
                MotivoDescuentoSat = Nothing
            End If
            Dim Partidas As Long


            factura = New QuasaRo.FachadaCfdv33
            ' Setup with the certificate, key and password must come first; each later numbered
            ' call adds to this same factura object.
            factura.P00Setup(2, 2, 2, rutaCertificado, rutaKey, passwordKey)
            factura.P01DatosGenerales(txtSerie.Texto, txtFolio.Texto, txtFecha.Texto, Mid(Me.cboForma.Text, 1, 2), txtCondicionesPago.Texto, FormaTEO(txtSubTotalAntes.Valor), MotivoDescuentoSat, MonedaSat, TipoCambioSat, FormaTEO(txtTotal.Valor), TipoComprobanteSat, FormaPagoSat, txtLugarExpedicion.Texto, "")
            ' With chkPrevio hidden, the relation type is the first two characters of cboRelacion;
            ' with it visible, the type is fixed at "04". In both cases a related UUID is added
            ' only when its box is visible.
            If Not chkPrevio.Visible Then
                If txtUUIDRelacion.Visible Then
                    factura.P02CfdiRelacionadosAgregarOpcional(Mid(Me.cboRelacion.Text, 1, 2), txtUUIDRelacion.Texto)
                End If
            Else  'Es CFDI de Previo
                If chkPrevio.Visible Then
                    If txtUUIDRelacion.Visible Then
                        'Es CFDI de Previo
                        factura.P02CfdiRelacionadosAgregarOpcional("04", txtUUIDRelacion.Texto)
                    End If
                End If
            End If

            ' The regime is three characters from position 2 of cboRegimen. ClaveUSO maps the
            ' selected use index to the code sent for the receiver.
            factura.P03Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(Me.cboRegimen.Text, 2, 3))
            factura.P04Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, "", "", ClaveUSO(cboUSOCFDI.SelectedIndex))
            ' Partidas is the last row index, so the loop visits rows 0 through Rows.Count - 1.
            Partidas = gridPartidas.Rows.Count - 1
            ' The flags record whether any line had IVA, any had zero IVA and any had IEPS. The
            ' per-rate IEPS sums feed the document-level totals after the loop.
            ContadorProductosConIVA = False : ContadorProductosSinIVA = False
            Renglon = False
            Ieps3 = 0 : Ieps6 = 0 : Ieps8 = 0 : Ieps7 = 0 : Ieps9 = 0


            For i = 0 To Partidas

                NoIdentificacion = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, i).Value

                Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value

                ' A missing product or unit key stops the whole build with a message and resets
                ' the cursor, and the function returns False.
                If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value Is System.DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & NoIdentificacion & ", " & Descripcion & vbNewLine & "No es posible continuar")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Function
                End If

                If gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value Is System.DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & NoIdentificacion & ", " & Descripcion & vbNewLine & "No es posible continuar")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Function
                End If

                ClaveProdServ = gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value
                ClaveUnidad = gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value

                Cantidad = Trunca(gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value, 2)
                Dim Unidad As String
                Unidad = gridPartidas.Item(gridPartidas.Columns("UMEDIDA").Index, i).Value
                Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value

                PrecioSinIVA = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, i).Value, 2) 'El precio sin IVA y sin Descto.

                Importe = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value, 2)
                strIEPS = Trunca(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, i).Value, 2)
                strIVA = Trunca(gridPartidas.Item(gridPartidas.Columns("IVA").Index, i).Value, 2)

                Descuento = Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value, 2)
                ' The IEPS base is the line subtotal less its discount, for example 100 - 10 = 90.
                ImporteConDesc = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value, 2) - Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value, 2)


                ' A zero discount becomes Nothing, so the concept is sent without one.
                If Val(Descuento) = 0 Then Descuento = Nothing

                ' A line whose quantity or price is "0" is skipped entirely and gets no concept
                ' and no taxes.
                If Cantidad = "0" Or PrecioSinIVA = "0" Then
                Else
                    ' For period invoices each line goes out as a generic "Venta" concept with no
                    ' unit text, and its identifier is taken from DameFolio applied to the line
                    ' description.
                    If varFacturaPeriodo = True Then
                        NoIdentificacion = DameFolio(gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value)
                        Descripcion = "Venta"
                        Unidad = Nothing

                    End If
                    ' The returned concept is passed to each tax call below so that the taxes
                    ' attach to this line.
                    Partida = factura.P05ConceptosAgregar(ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad, Unidad, Descripcion, PrecioSinIVA, Importe, Descuento)

                    ' IEPS is attached only for %IEPS rates 3, 6, 7, 8 and 9, each as code 003
                    ' with a six-decimal rate such as 0.080000 for 8, and its amount is added to
                    ' that rate's sum. A positive IEPS at any other rate sets Renglon but adds no
                    ' tax.
                    If Val(strIEPS) > 0 Then
                        Renglon = True
                        If gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 3 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(ImporteConDesc, "003", "Tasa", "0.030000", strIEPS, Partida)
                            Ieps3 = Ieps3 + strIEPS
                        ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 6 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(ImporteConDesc, "003", "Tasa", "0.060000", strIEPS, Partida)
                            Ieps6 = Ieps6 + strIEPS
                        ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 8 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(ImporteConDesc, "003", "Tasa", "0.080000", strIEPS, Partida)
                            Ieps8 = Ieps8 + strIEPS
                        ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 7 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(ImporteConDesc, "003", "Tasa", "0.070000", strIEPS, Partida)
                            Ieps7 = Ieps7 + strIEPS
                        ElseIf gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value = 9 Then
                            factura.P05ConceptoAgregarImpuestoTraslado(ImporteConDesc, "003", "Tasa", "0.090000", strIEPS, Partida)
                            Ieps9 = Ieps9 + strIEPS
                        End If

                    End If
                    ' The IVA base is recomputed to include the line's IEPS: subtotal 100,
                    ' discount 10 and IEPS 7.2 give a base of 97.2.
                    ImporteConDesc = Trunca(gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value, 2) - Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value, 2) + Trunca(gridPartidas.Item(gridPartidas.Columns("IEPS").Index, i).Value, 2)
                    ' A positive IVA adds a 0.160000 tax. Otherwise a 0.000000 tax with amount
                    ' 0.00 is added, so every included line carries code 002.
                    If Val(strIVA) > 0 Then
                        ContadorProductosConIVA = True
                        factura.P05ConceptoAgregarImpuestoTraslado(ImporteConDesc, "002", "Tasa", "0.160000", strIVA, Partida)
                    Else
                        ContadorProductosSinIVA = True
                        factura.P05ConceptoAgregarImpuestoTraslado(ImporteConDesc, "002", "Tasa", "0.000000", "0.00", Partida)
                    End If
                End If
            Next


            ' The 16% total comes from the form's txtIVA value rather than a sum of the lines. A
            ' zero-rate entry is added when any line lacked IVA, so both entries can appear.
            If ContadorProductosConIVA = True Then
                factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.160000", FormaTEO(txtIVA.Valor))
            End If

            If ContadorProductosSinIVA Then
                factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.000000", FormaTEO(0))
            End If


            ' One summary entry is added per IEPS rate whose accumulated total is positive.
            If Renglon = True Then


                If Ieps3 > 0 Then
                    factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.030000", FormaTEO(Ieps3))
                End If
                If Ieps6 > 0 Then
                    factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.060000", FormaTEO(Ieps6))
                End If
                If Ieps8 > 0 Then
                    factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.080000", FormaTEO(Ieps8))
                End If
                If Ieps7 > 0 Then
                    factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.070000", FormaTEO(Ieps7))
                End If
                If Ieps9 > 0 Then
                    factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.090000", FormaTEO(Ieps9))
                End If

            End If

            ' This is reached only when no line was rejected and no call threw.
            ComprobanteBasico = True
        Catch ex As Exception
            ' Any exception shows its description, and the function still returns False.
            MsgBox(Err.Description)
        End Try

    End Function
    ''' <summary>
    ''' Validates the form, stores the last choices, guards against rewriting an existing XML, then
    ''' builds, seals, saves and stamps the CFDI. Ok is set only on a recorded or successful
    ''' stamping.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'Procedemos a timbrar CFDIS de Factura y Notas de Crédito

        If cboForma.SelectedIndex = -1 Then
            ' Each failed check shows a message, focuses the control at fault and exits before
            ' anything is built or written.
            Mensaje.Mensaje("Debe seleccionar el método de pago.", "", True, False, True)
            Me.cboForma.Focus()
            Exit Sub
        End If

        If cboUSOCFDI.SelectedIndex = -1 Then
            Mensaje.Mensaje("No has especificado el uso que se le dará al CFDI", "", True, False, True)
            Me.cboUSOCFDI.Focus()
            Exit Sub
        End If

        If cboRelacion.Visible Then
            If cboRelacion.Text = "" Then
                Mensaje.Mensaje("No has especificado el tipo de Relación del egreso", "", True, False, True)
                Me.cboRelacion.Focus()
                Exit Sub
            End If

        End If

        ' For egreso and ingreso alike, a visible related UUID must be filled in and exactly 36
        ' characters long, as in the hyphenated 8-4-4-4-12 form. Egreso also requires a relation
        ' type.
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
        Else
            If TipoComprobante = tipoTimbrado.ingreso Then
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
        End If


        ' The use index is saved only when lblMostrador is hidden; the payment-form index is
        ' always saved under key ULITMAFORMA.
        If lblMostrador.Visible = False Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULTIMOUSO", CStr(cboUSOCFDI.SelectedIndex))
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", CStr(cboForma.SelectedIndex))

        ' The file name is series plus folio, so series A with folio 15 gives RutaXML\A15.xml.
        Path = String.Concat(RutaXML & "\", Me.txtSerie.Texto & Me.txtFolio.Texto & ".xml")


        ' An existing file is treated as an already stamped CFDI. After confirmation, where No is
        ' the default, GrabaDatosCFDI only records the data and Ok is set with no new stamping.
        If File.Exists(Path) Then
            If MsgBox("Ya existe el archivo " & Path & vbNewLine & _
                   "No debes sobre escribir un CFDI" & vbNewLine & _
                   "¿Deseas continuar?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
            MsgBox("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.", MsgBoxStyle.Information)
            GrabaDatosCFDI()
            MsgBox("Datos de CFDI Registrados con éxito.")
            Me.Ok = True
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor


        ' The build must succeed before sealing, because P08GenerarSelloDigital works on the
        ' factura that ComprobanteBasico filled.
        If ComprobanteBasico() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        factura.P08GenerarSelloDigital()
        ' The sealed XML is written to Temp.xml in RutaXML before Timbrado runs.
        factura.Cfd.SaveToFile(RutaXML & "\Temp.xml", "YOUR-LIBRARY-LICENSE-KEY")

        ' Ok is set only when Timbrado reports success, and the cursor is reset in both branches.
        If Timbrado() Then
            Me.Ok = True
            Mensaje.Mensaje("CFDI Generado con Éxito", "", True, False, True)
        Else
            MsgBox("Error al timbrar, intenta más tarde.", vbInformation)
        End If
        Me.Cursor = Cursors.Default
    End Sub


End Class
