' Loads the invoice-stamping form for glass sales in one of two modes: it either shows a stored
' CFDI read-only or prepares a new one from the line items in the grid. Settings come from
' Conf.ini, and the issuer comes from global values. In the new-invoice path, the handler reads
' the customer from the Clientes table, fills each grid row's SAT keys, recomputes net price,
' subtotal, IVA and total per row, and sums them into the totals boxes. VerCFDI instead reads the
' header from CFDI and the rows from CFDI_PART on one connection and locks the controls. Refrescar
' highlights rows that still lack SAT product or unit data.
Imports System.Data.SqlClient
Imports clsConexiones
Imports System.Drawing.Imaging

Partial Public Class frmTimbrado33Vidrios
    Inherits System.Windows.Forms.Form

    Private Sub frmTimbradoCFDI33_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim dia As String
        Dim mes As String
        Dim año As String
        Dim hora As String
        Dim bTraslada As Boolean


        ' bTraslada only shows or hides the currency label and combo; VerCFDI and the new-invoice
        ' path still set cboMoneda's index even when it is hidden.
        bTraslada = obtenerDatosIni(AppPath + "\Conf.ini", "DATOS", "MONEDA", False)
        lblMoneda.Visible = bTraslada
        cboMoneda.Visible = bTraslada

        With gridPartidas
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With

        ' RFC must be read before the company keys below, because the section names are built as
        ' "EMPRESA" plus this value.
        RFC = obtenerDatosIni(AppPath + "\Conf.ini", "DATOS", "RFC")

        txtSerie.Texto = Serie
        txtFolio.Texto = Folio
        Paper = obtenerDatosIni(AppPath + "\Conf.ini", "DATOS", "PAPER", False)

        RutaXML = obtenerDatosIni(AppPath + "\Conf.ini", "EMPRESA" + RFC, "RUTAXML")
        rutaCertificado = obtenerDatosIni(AppPath + "\Conf.ini", "EMPRESA" + RFC, "RUTACER")
        rutaKey = obtenerDatosIni(AppPath + "\Conf.ini", "EMPRESA" + RFC, "RUTAKEY")
        passwordKey = obtenerDatosIni(AppPath + "\Conf.ini", "EMPRESA" + RFC, "CLAVEPRIVADA")

        año = Date.Now.ToString("yyyy")
        mes = Date.Now.ToString("MM")
        dia = Date.Now.ToString("dd")
        hora = Date.Now.ToString("hh:mm:ss")

        ' The document type is fixed by TipoComprobante and the combo is disabled, so the user
        ' cannot switch between ingreso and egreso here.
        With cboTipoDocto
            .Items.Add("ingreso")
            .Items.Add("egreso")
            .Enabled = False
        End With

        If TipoComprobante = tipoTimbrado.ingreso Then
            cboTipoDocto.SelectedIndex = 0
        ElseIf TipoComprobante = tipoTimbrado.egreso Then
            cboTipoDocto.SelectedIndex = 1
        End If

        LlenaUSO()
        LlenaFormas()
        txtLugarExpedicion.Texto = gloLUGAREXPEDICION

        ' The message label and txtArea are hidden before VerCFDI runs, so txtArea becomes visible
        ' again only when the stored document has STATUS 0.
        If Ver = True Then
            lblMensaje.Visible = False
            txtArea.Visible = False
            VerCFDI()
        Else

            cboMoneda.SelectedIndex = 0

            If (TipoComprobante = tipoTimbrado.ingreso) Then chkPrevio.Visible = True
            txtFecha.Texto = Date.Now().ToString("yyyy-MM-ddTHH:mm:ss")
            ' The stored indexes restore the last use and payment form; the -1 fallback leaves a
            ' combo with nothing selected when the key is missing.
            cboUSOCFDI.SelectedIndex = obtenerDatosIni(AppPath + "\Conf.ini", "DATOS", "ULTIMOUSO", -1)
            cboForma.SelectedIndex = obtenerDatosIni(AppPath & "\Conf.ini", "DATOS", "ULITMAFORMA", -1)

            'Pone datos de emisor
            txtRFC.Texto = gloRFC
            txtNombreRazon.Texto = gloEMPRESA
            txtCalle.Texto = gloCALLE
            txtNoExterior.Texto = gloNO_EXT
            txtNoInterior.Texto = gloNO_INT
            txtColonia.Texto = gloCOLONIA
            txtLocalidad.Texto = gloLOCALIDAD
            txtReferencia.Texto = gloREFERENCIA
            txtMunicipio.Texto = gloMUNICIPIO
            txtEstado.Texto = gloESTADO
            txtCP.Texto = gloCP
            BuscaEnCombo(cboRegimen, gloREGIMEN)
            txtLugarExpedicion.Texto = gloLUGAREXPEDICION
            ' The separate place-of-issue address is copied only when gloEXPEDIDO is set;
            ' otherwise those boxes and the checkbox keep their designer state.
            If gloEXPEDIDO Then
                chkExpedicion.Checked = True
                txtCalleEmision.Texto = gloCALLEE
                txtNoExteriorEmision.Texto = gloNO_EXTE
                txtNoInteriorEmision.Texto = gloNO_INTE
                txtColoniaEmision.Texto = gloCOLONIAE
                txtLocalidadEmision.Texto = gloLOCALIDADE
                txtReferenciaEmision.Texto = gloREFERENCIAE
                txtMunicipioEmision.Texto = gloMUNICIPIOE
                txtEstadoEmision.Texto = gloESTADOE
                txtCPEmision.Texto = gloCPE

            End If


            Dim conClientes As New clsConexiones.clsConexiones
            Dim SqlConClientes As New SqlClient.SqlConnection
            Dim rsClientes As DataTable
            Dim renClientes As DataRow

            ' If the connection fails, the handler exits here, so the grid columns, totals, QR
            ' settings and Timer2 start below never run.
            If conClientes.Conexion(SqlConClientes) = False Then
                Exit Sub
            End If

            rsClientes = conClientes.Leer("Clientes", "Clave", Cliente, SqlConClientes)
            SqlConClientes.Close()
            ' Only the first matching customer row is used; if Clave matches nothing, the customer
            ' boxes stay as they were.
            If rsClientes.Rows.Count > 0 Then
                renClientes = rsClientes.Rows(0)
                txtNombreCliente.Texto = renClientes("NOMBRE")
                txtRFCCliente.Texto = renClientes("RFC")
                txtCalleCliente.Texto = renClientes("CALLE")
                txtColoniaCliente.Texto = renClientes("COLONIA")
                txtCPCliente.Texto = renClientes("CP")
                txtNoExtCliente.Texto = renClientes("NO_EXT")
                txtNoIntCliente.Texto = renClientes("NO_INT")
                txtLocalidadCliente.Texto = renClientes("LOCALIDAD")
                txtMunicipioCliente.Texto = renClientes("MUNICIPIO")
                txtEstadoCliente.Texto = renClientes("ESTADO")
                txtPaisCliente.Texto = renClientes("PAIS")
                txtReferenciaCliente.Texto = renClientes("Referencia")
                txtEmailCliente.Texto = renClientes("EMAIL")
            End If


            ' QR defaults: correction level index 1, pixel scale 4, and background and foreground
            ' colors built from the ARGB integers colorFondoQR and colorQR.
            lsNivelCorreccion.SelectedIndex = 1
            txtEscalaPixel.Text = 4
            pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
            pColorQR.BackColor = Color.FromArgb(colorQR)


            ' The SAT key and description columns are added to dtPartidas before binding, so the
            ' loops below can write into them by column name.
            dtPartidas.Columns.Add("CLAVEPRODSERV")
            dtPartidas.Columns.Add("DESCRIPCIONSAT")
            dtPartidas.Columns.Add("CLAVEUNIDAD")
            dtPartidas.Columns.Add("UNIDADSAT")
            gridPartidas.DataSource = dtPartidas
            gridPartidas.Refresh()

            Dim I As Integer
            Dim varImporte As Double
            Dim varDescuento As Double
            Dim varSubTotal As Double
            Dim varSubTotalAD As Double
            Dim varSumaImportes As Double
            Dim varPrecio As Double
            Dim varPrecioSinImp As Double
            Dim varPrecioCondesc As Double
            Dim varIVA As Double
            Dim varIVAPartida As Double
            Dim varTotal As Double
            Dim varImpRel As Double
            Dim escapa As Boolean
            Dim comp As New tComplemento
            Dim desc As New tDescripcion

            ' Only egreso documents show the related-UUID and relation fields, but UUID is copied
            ' into txtUUIDRelacion for either type.
            If (TipoComprobante = tipoTimbrado.egreso) Then
                txtUUIDRelacion.Visible = True
                lblUUIDRelacion.Visible = True
                lblRelacion.Visible = True
                cboRelacion.Visible = True
            End If

            txtUUIDRelacion.Texto = UUID

            varSubTotal = 0
            varIVA = 0
            varTotal = 0
            escapa = False


            ' Both branches walk every grid row and accumulate the same running totals; they
            ' differ in how the price and the discount are taken.
            If Not varFacturaPeriodo Then
                For I = 0 To gridPartidas.Rows.Count - 1


                    ' Rows coded CONSUMO get the fixed keys 01010101 and ACT; any other code is
                    ' looked up through DameComplemento.
                    If gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, I).Value = "CONSUMO" Then
                        comp.CLAVEPRODSERV = "01010101"
                        comp.CLAVEUNIDAD = "ACT"
                    Else

                        comp = DameComplemento(gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, I).Value)
                    End If

                    gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, I).Value = comp.CLAVEPRODSERV
                    gridPartidas.Item(
                    gridPartidas.Columns("CLAVEUNIDAD").Index, I).Value = comp.CLAVEUNIDAD

                    ' The net price includes IVA. For example, PRECIONETO 116 with %IVA 16 gives
                    ' 116 / 1.16 = 100 for PRECIOSINIMP.
                    varPrecio = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIONETO").Index, I).Value, 6)


                    varPrecioSinImp = Trunca(varPrecio / (1 + (gridPartidas.Item(gridPartidas.Columns("%IVA").Index, I).Value / 100)), 6)

                    gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, I).Value = varPrecioSinImp

                    ' PRECIOCONDESC applies %DESCTO as a percentage, so 100 at 10% gives 90. The
                    ' amount below is still built from PRECIOSINIMP, not from this value.
                    varPrecioCondesc = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, I).Value
                    varPrecioCondesc = varPrecioSinImp * (1 - (varPrecioCondesc / 100))
                    varPrecioCondesc = Trunca(varPrecioCondesc, 6)
                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, I).Value = varPrecioCondesc


                    ' For TIPO V or T, the quantity is MTS times CANTIDAD, passed through Trunca
                    ' at 2 places. With MTS 1.5 and CANTIDAD 3 that gives 4.5, and at price 100
                    ' the amount is 450.
                    If gridPartidas.Item(gridPartidas.Columns("TIPO").Index, I).Value = "V" Or gridPartidas.Item(gridPartidas.Columns("TIPO").Index, I).Value = "T" Then
                        Dim varCantidad As Double
                        Dim varSubConIva As Double
                        varCantidad = Trunca(gridPartidas.Item(gridPartidas.Columns("MTS").Index, I).Value * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, I).Value, 2)
                        varSubConIva = Trunca(varPrecioSinImp * varCantidad, 6)
                        varImporte = varSubConIva
                    Else
                        varImporte = varPrecioSinImp * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, I).Value
                    End If

                    ' The row amount is taken to 2 places before it is stored in SUBTOTAL and
                    ' added to the pre-discount sum.
                    varImporte = Trunca(varImporte, 2)
                    gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, I).Value = varImporte

                    varSubTotalAD = varSubTotalAD + Trunca(varImporte, 2)

                    ' In this branch the per-row discount amount is zero. DESCTO is overwritten
                    ' with 0, and varTotal ends up equal to varSubTotalAD.
                    varImpRel = 0

                    varImpRel = Trunca(varImpRel, 6)
                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, I).Value = varImpRel

                    varSumaImportes = varSumaImportes + varImporte
                    varImporte = varImporte - varImpRel
                    varDescuento = varDescuento + Trunca(varImpRel, 2)

                    ' Row IVA is the amount times %IVA / 100. The 450 example gives 72, and the
                    ' row TOTAL becomes 522.
                    varIVAPartida = Trunca((varImporte * gridPartidas.Item(gridPartidas.Columns("%IVA").Index, I).Value) / 100, 6)
                    gridPartidas.Item(gridPartidas.Columns("IVA").Index, I).Value = varIVAPartida


                    gridPartidas.Item(
                    gridPartidas.Columns("TOTAL").Index, I).Value = Trunca(varImporte + varIVAPartida, 6)


                    gridPartidas.Item(gridPartidas.Columns("IVA").Index, I).Value = varIVAPartida

                    ' The header sums add each row's amount and IVA after Trunca at 2 places, so
                    ' they can differ from summing the 6-place row values.
                    varTotal = varTotal + Trunca(varImporte, 2)
                    varIVA = varIVA + Trunca(varIVAPartida, 2)

                Next


                varSubTotal = varTotal + varIVA

                txtSubTotalAntes.Valor = Trunca(varSubTotalAD, 2)
                txtDescuento.Valor = Trunca(varDescuento, 2)
                txtSubtotal.Valor = Trunca(varTotal, 2)
                txtIVA.Valor = Trunca(varIVA, 2)
                txtRetencionISR.Valor = 0
                txtRetencionIVA.Valor = 0
                ' The total is built from the displayed boxes, pre-discount subtotal minus
                ' discount plus IVA, so retentions, set to 0 just above, never reduce it.
                txtTotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor + txtIVA.Valor

            ElseIf varFacturaPeriodo Then
                ' Period invoicing forces the last use-of-CFDI item and a single payment, and
                ' locks those controls.
                lblMostrador.Visible = True
                cboUSOCFDI.SelectedIndex = cboUSOCFDI.Items.Count - 1
                cboUSOCFDI.Enabled = False
                optUnaSola.Checked = True
                optUnaSola.Enabled = False
                optParcialidades.Checked = False
                optParcialidades.Enabled = False

                For I = 0 To gridPartidas.Rows.Count - 1

                    If gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, I).Value = "CONSUMO" Then
                        comp.CLAVEPRODSERV = "01010101"
                        comp.CLAVEUNIDAD = "ACT"
                    Else

                        comp = DameComplemento(gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, I).Value)
                    End If

                    gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, I).Value = comp.CLAVEPRODSERV
                    gridPartidas.Item(
                    gridPartidas.Columns("CLAVEUNIDAD").Index, I).Value = comp.CLAVEUNIDAD


                    varPrecio = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIONETO").Index, I).Value, 6)

                    varPrecioSinImp = Trunca(varPrecio / (1 + (gridPartidas.Item(gridPartidas.Columns("%IVA").Index, I).Value / 100)), 6)

                    ' When PAPER is set in Conf.ini, the net price is used as the price before
                    ' tax, so IVA is added on top of it instead of being extracted.
                    If Paper Then
                        varPrecioSinImp = varPrecio
                    End If

                    gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, I).Value = varPrecioSinImp

                    ' Here DESCTO is read as an amount for the whole row, not a percentage.
                    ' PRECIOCONDESC is the unit price minus that amount.
                    varImpRel = gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, I).Value
                    varPrecioCondesc = varPrecioSinImp - varImpRel

                    varPrecioCondesc = Trunca(varPrecioCondesc, 6)
                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, I).Value = varPrecioCondesc


                    ' Period rows multiply by CANTIDAD only, and the amount is kept at 6 places.
                    ' For example, price 100 and quantity 2 give 200, minus a DESCTO of 5 gives
                    ' 195, IVA 31.2 and TOTAL 226.2.
                    varImporte = varPrecioSinImp * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, I).Value
                    varImporte = Trunca(varImporte, 6)
                    gridPartidas.Item(
                    gridPartidas.Columns("SUBTOTAL").Index, I).Value = varImporte

                    varSubTotalAD = varSubTotalAD + Trunca(varImporte, 2)

                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, I).Value = varImpRel
                    varSumaImportes = varSumaImportes + varImporte
                    varImporte = varImporte - varImpRel
                    ' The discount column total adds each row's DESCTO amount, which the total
                    ' formula below subtracts from the pre-discount subtotal.
                    varDescuento = varDescuento + Trunca(varImpRel, 2)

                    varIVAPartida = Trunca((varImporte * gridPartidas.Item(gridPartidas.Columns("%IVA").Index, I).Value) / 100, 6)
                    gridPartidas.Item(gridPartidas.Columns("IVA").Index, I).Value = varIVAPartida


                    gridPartidas.Item(gridPartidas.Columns("TOTAL").Index, I).Value = Trunca(varImporte + varIVAPartida, 6)
                    gridPartidas.Item(gridPartidas.Columns("IVA").Index, I).Value = varIVAPartida

                    varTotal = varTotal + Trunca(varImporte, 2)
                    varIVA = varIVA + Trunca(varIVAPartida, 2)

                Next

                varSubTotal = varTotal + varIVA

                txtSubTotalAntes.Valor = Trunca(varSubTotalAD, 2)
                txtDescuento.Valor = Trunca(varDescuento, 2)
                txtSubtotal.Valor = Trunca(varTotal, 2)
                txtIVA.Valor = Trunca(varIVA, 2)
                txtRetencionISR.Valor = 0
                txtRetencionIVA.Valor = 0

                txtTotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor + txtIVA.Valor

            End If

            ' When ColumnasGrid returns False, payment form, use and the accept button are
            ' disabled, so the invoice cannot be accepted from this form.
            If Not ColumnasGrid() Then
                cboForma.Enabled = False
                cboUSOCFDI.Enabled = False
                btnAceptar.Enabled = False
            End If

            ' Timer2 is started only in the new-invoice path, after the totals are in place.
            Timer2.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Paints a row light red when any of its four SAT columns holds an empty string. Rows that
    ''' pass keep their current color, so an earlier red stays until the grid is redrawn
    ''' differently.
    ''' </summary>
    Sub Refrescar()
        For I = 0 To gridPartidas.Rows.Count - 1
            If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, I).Value = "" Or gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, I).Value = "" Or
               gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, I).Value = "" Or gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, I).Value = "" Then

                gridPartidas.Rows(I).DefaultCellStyle.BackColor = ConvertToRbg("#ff9999")
            End If
        Next
        gridPartidas.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the form from a stored CFDI matched by Serie and Folio and disables editing. One
    ''' connection is opened here and reused for both queries until the final Close.
    ''' </summary>
    Private Sub VerCFDI()
        Dim strSQL As String
        Dim IDCFDI As Long

        Dim con As New clsConexiones.clsConexiones
        Dim SqlCon As New SqlClient.SqlConnection

        con.Conexion(SqlCon)
        Dim rstCFD As DataRow
        Dim rsCFD As New DataTable
        Dim fecha As Date

        ' Single quotes in Serie are doubled inside the literal, and Folio goes through Val, so a
        ' non-numeric folio becomes 0.
        rsCFD = con.LeerSQL("SELECT * FROM CFDI WHERE SERIE='" & Replace(Serie, "'", "''") & "' AND FOLIO=" & Val(Folio), SqlCon)
        ' If no row matches, the connection is closed and Rows(0) throws.
        If rsCFD.Rows.Count = 0 Then SqlCon.Close()
        rstCFD = rsCFD.Rows(0)
        ' Any TipoComprobante other than "ingreso" selects the egreso item.
        If rstCFD("TipoComprobante") = "ingreso" Then
            cboTipoDocto.SelectedIndex = 0
        Else
            cboTipoDocto.SelectedIndex = 1
        End If

        ' Only USD selects the second currency item and loads the exchange rate from LIBRENUM1;
        ' every other currency shows the first item.
        If rstCFD("MONEDA") = "USD" Then
            cboMoneda.SelectedIndex = 1
            txtTipoCambio.Valor = rstCFD("LIBRENUM1")
        Else
            cboMoneda.SelectedIndex = 0

        End If

        cboMoneda.Enabled = False
        txtTipoCambio.Enabled = False


        txtSerie.Texto = rstCFD("SERIE")
        txtFolio.Texto = rstCFD("FOLIO")
        txtFecha.Texto = rstCFD("FECHAHORA")
        txtCondicionesPago.Texto = rstCFD("CONDICIONESPAGO")
        txtCondicionesPago.Enabled = False


        optUnaSola.Enabled = False
        optParcialidades.Enabled = False

        txtSubTotalAntes.Valor = rstCFD("SUBTOTALAD")
        txtDescuento.Valor = rstCFD("IMPORTEDESC")
        txtIVA.Valor = rstCFD("IVA")
        txtTotal.Valor = rstCFD("TOTAL")
        ' The subtotal is rebuilt as SUBTOTALAD minus IMPORTEDESC instead of being read from the
        ' row.
        txtSubtotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor


        txtRFCCliente.Texto = rstCFD("RECEPRFC")
        txtNombreCliente.Texto = rstCFD("RECEPNOMBRE")
        txtCalleCliente.Texto = rstCFD("RECEPCALLE")
        txtNoExtCliente.Texto = rstCFD("RECEPNUMEXT")
        txtNoIntCliente.Texto = rstCFD("RECEPNUMINT")
        txtColoniaCliente.Texto = rstCFD("RECEPCOLONIA")
        txtLocalidadCliente.Texto = rstCFD("RECEPLOCALIDAD")
        txtReferenciaCliente.Texto = rstCFD("RECEPREFERENCIA")
        txtMunicipioCliente.Texto = rstCFD("RECEPMUNICIPIO")
        txtEstadoCliente.Texto = rstCFD("RECEPESTADO")
        txtCPCliente.Texto = rstCFD("RECEPCODPOS")

        ' The use and payment combos are cleared and left with the single stored description, so
        ' the lists filled by LlenaUSO and LlenaFormas are replaced.
        cboUSOCFDI.Items.Clear()
        cboUSOCFDI.Items.Add(rstCFD("DESCRIPCIONUSOCFDI"))
        cboUSOCFDI.SelectedIndex = 0
        cboUSOCFDI.Enabled = False


        cboForma.Items.Clear()
        cboForma.Items.Add(rstCFD("FORMAPAGO"))
        cboForma.SelectedIndex = 0
        cboForma.Enabled = False

        ' Payment is shown as a single exhibition only when METODOPAGO contains that exact phrase;
        ' any other text checks the installments option.
        If InStr(rstCFD("METODOPAGO"), "una sola exhibición") > 0 Then
            optUnaSola.Checked = True
        Else
            optParcialidades.Checked = True
        End If

        ' The Ver path of the load handler never sets chkExpedicion, so these fields are filled
        ' only when the checkbox is already checked.
        If chkExpedicion.Checked Then

            txtCalleEmision.Texto = rstCFD("EXPIDECALLE")
            txtNoExteriorEmision.Texto = rstCFD("EXPIDENUMEXT")
            txtNoInteriorEmision.Texto = rstCFD("EXPIDENUMINT")
            txtColoniaEmision.Texto = rstCFD("EXPIDECOLONIA")
            txtLocalidadEmision.Texto = rstCFD("EXPIDELOCALIDAD")
            txtReferenciaEmision.Texto = rstCFD("EXPIDEREFERENCIA")
            txtMunicipioEmision.Texto = rstCFD("EXPIDEMUNICIPIO")
            txtEstadoEmision.Texto = rstCFD("EXPIDEESTADO")
            txtCPEmision.Texto = rstCFD("EXPIDECODPOS")

        End If

        txtRFC.Texto = rstCFD("EMISORRFC")
        txtNombreRazon.Texto = rstCFD("EMISORNOMBRE")
        txtCalle.Texto = rstCFD("EMISORCALLE")
        txtNoExterior.Texto = rstCFD("EMISORNUMEXT")
        txtNoInterior.Texto = rstCFD("EMISORNUMINT")
        txtColonia.Texto = rstCFD("EMISORCOLONIA")
        txtLocalidad.Texto = rstCFD("EMISORLOCALIDAD")
        txtReferencia.Texto = rstCFD("EMISORREFERENCIA")
        txtMunicipio.Texto = rstCFD("EMISORMUNICIPIO")
        txtEstado.Texto = rstCFD("EMISORESTADO")
        txtCP.Texto = rstCFD("EMISORCODPOS")
        txtCtaPago.Texto = rstCFD("CTAPAGO")

        'Obtener el ID del documento'
        IDCFDI = rstCFD("ID")
        txtUUID.Text = rstCFD("UUID")
        ' The stored seal and the yyyyMMdd issue date are kept in shared fields, and printing is
        ' enabled.
        strSelloCFD = rstCFD("SELLOCFD")

        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        txtCtaPago.Enabled = False

        fecha = rstCFD("FECHA")
        FechaEmisionTimbrado = fecha.ToString("yyyyMMdd")

        lblMensaje.Visible = False

        ' STATUS 0 marks the document as cancelled with the SAT, shown in red in txtArea.
        If rstCFD("STATUS") = 0 Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If

        'Carga las partidas'
        strSQL = "SELECT     TOP (100) PERCENT CANTIDAD, UNIDAD, CODIGO, " &
                        " DESCRIPCION, PRECIOUNISD, IMPORTESD, PRECIOUNICD, IMPORTECD, PORC_IVA, PORC_IEPS, CLAVEPRODSERV, CLAVEUNIDAD" &
                        " FROM CFDI_PART " &
                        " WHERE IDCFDI = " & IDCFDI &
                        " ORDER BY ID"


        ' The grid is rebound to the CFDI_PART rows in ID order, replacing the dtPartidas binding,
        ' so the columns shown are those selected by this query.
        rsCFD = con.LeerSQL(strSQL, SqlCon)
        gridPartidas.DataSource = rsCFD
        gridPartidas.Refresh()

        SqlCon.Close()

        btnCancelar.Visible = True
    End Sub
End Class
