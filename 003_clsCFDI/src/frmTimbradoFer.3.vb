' Sets up the CFDI stamping form when it opens and recalculates its line items. It reads settings
' from Conf.ini, fills the issuer fields from modCFDI globals and the customer fields from the
' Clientes table, then reprices every row of gridPartidas and writes the header totals. In view
' mode (Ver) it calls VerCFDI and stops before the database read and the calculations. For each
' row, the net price has IEPS and then IVA taken out, a percentage or amount discount is applied,
' and IEPS and IVA are worked out again on the discounted amount. Refrescar relies on the SAT
' columns that the Load handler adds to dtPartidas.
Imports System.Data.SqlClient
Imports clsCFDI.modCFDI
Imports ClassLibrary1
Imports ThoughtWorks.QRCode.Codec
Imports Org.BouncyCastle.Crypto

Partial Public Class frmTimbradoFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both are hidden when the form opens in view mode.
    ''' </summary>
    Private WithEvents lblMensaje As System.Windows.Forms.Label
    Private WithEvents txtArea As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Steps run in a fixed order: settings, combo lists, the view-mode exit, issuer and customer
    ''' data, grid binding, then the per-row pricing loop and the totals built from it.
    ''' </summary>
    Private Sub frmTimbradoCFDI33_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Complemento As tComplemento
        Dim Descripcion As tDescripcion

        Dim mostrarMoneda As Boolean

        Dim obj As clsConexiones.clsConexiones
        Dim cn As SqlConnection
        Dim DatosCliente As DataTable
        Dim Dato As DataRow

        Cursor = Cursors.WaitCursor

        ' Each Conf.ini read passes a default that is used when the key is absent, so a missing
        ' MONEDA leaves the currency controls hidden.
        mostrarMoneda = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False))

        lblMoneda.Visible = mostrarMoneda
        cboMoneda.Visible = mostrarMoneda

        Dim SubtotalSinDescuento, TotalDescuento, SubtotalDespDescuento, Subtotal, IVA, SinImpuestos, Precio, PrecioCalc, IVACalc, IEPSCalc As Double
        Dim indice As Integer
        With gridPartidas
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With

        ' RFC must be read first because it chooses the section for the certificate, key, password
        ' and XML path: the section name is "EMPRESA" followed by the RFC.
        RFC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")

        txtSerie.Texto = Serie
        txtFolio.Texto = Folio

        Paper = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False))

        rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
        rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
        passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")
        RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", "")

        Dim Año, Mes, Dia, Hora As String
        Año = Date.Now().ToString("yyyy")
        Mes = Date.Now().ToString("MM")
        Dia = Date.Now().ToString("dd")
        Hora = Date.Now().ToString("hh:mm:ss")

        ' The type list is fixed to two entries and locked, so index 0 always means ingreso and
        ' index 1 means egreso.
        With cboTipoDocto
            .Items.Add("ingreso")
            .Items.Add("egreso")
            .Enabled = False

            If TipoComprobante = tipoTimbrado.ingreso Then
                .SelectedIndex = 0
            ElseIf TipoComprobante = tipoTimbrado.egreso Then
                .SelectedIndex = 1
            End If
        End With

        Call LlenaUSO()
        Call LlenaFormas()

        txtLugarExpedicion.Texto = clsCFDI.modCFDI.gloLUGAREXPEDICION

        ' View mode shows an existing document through VerCFDI and returns before any database
        ' access or price recalculation.
        If Ver Then
            lblMensaje.Visible = False
            txtArea.Visible = False
            VerCFDI()
            Cursor = Cursors.Default
            Exit Sub
        End If

        cboMoneda.SelectedIndex = 0
        If TipoComprobante = tipoTimbrado.ingreso Then
            chkPrevio.Visible = True
        End If

        ' Uses the 24-hour HH pattern with a literal T, which gives a value such as
        ' 2024-01-31T17:05:09.
        txtFecha.Texto = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")

        lblObservaciones.Text = Observaciones

        ' The stored index is applied directly, so it must be -1, which clears the selection, or
        ' within the item count that LlenaUSO loaded; the same holds for the form combo on the
        ' next line.
        cboUSOCFDI.SelectedIndex = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULTIMOUSO", -1))

        cboForma.SelectedIndex = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", -1))

        txtRFC.Texto = clsCFDI.modCFDI.gloRFC
        txtNombreRazon.Texto = clsCFDI.modCFDI.gloEMPRESA
        txtCalle.Texto = clsCFDI.modCFDI.gloCALLE
        txtNoExterior.Texto = clsCFDI.modCFDI.gloNO_EXT
        txtNoInterior.Texto = clsCFDI.modCFDI.gloNO_INT
        txtColonia.Texto = clsCFDI.modCFDI.gloCOLONIA
        txtLocalidad.Texto = clsCFDI.modCFDI.gloLOCALIDAD
        txtReferencia.Texto = clsCFDI.modCFDI.gloREFERENCIA
        txtMunicipio.Texto = clsCFDI.modCFDI.gloMUNICIPIO
        txtEstado.Texto = clsCFDI.modCFDI.gloESTADO
        txtCP.Texto = clsCFDI.modCFDI.gloCP

        BuscaEnCombo(cboRegimen, modCFDI.gloREGIMEN)
        txtLugarExpedicion.Texto = modCFDI.gloLUGAREXPEDICION

        ' The separate issuing address is filled only when gloEXPEDIDO is set; otherwise those
        ' fields keep their designer values.
        If modCFDI.gloEXPEDIDO Then
            chkExpedicion.Checked = True
            txtCalleEmision.Texto = modCFDI.gloCALLEE
            txtNoExteriorEmision.Texto = modCFDI.gloNO_EXTE
            txtNoInteriorEmision.Texto = modCFDI.gloNO_INTE
            txtColoniaEmision.Texto = modCFDI.gloCOLONIAE
            txtLocalidadEmision.Texto = modCFDI.gloLOCALIDADE
            txtReferenciaEmision.Texto = modCFDI.gloREFERENCIAE
            txtMunicipioEmision.Texto = modCFDI.gloMUNICIPIOE
            txtEstadoEmision.Texto = modCFDI.gloESTADOE
            txtCPEmision.Texto = modCFDI.gloCPE
        End If

        obj = New clsConexiones.clsConexiones
        cn = New SqlConnection

        ' If the connection fails, the per-period flag is cleared so the next opening does not
        ' inherit it, and the form stays without customer data or totals.
        If Not obj.Conexion(cn) Then
            modCFDI.varFacturaPeriodo = False
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' The customer is looked up by Clave, and only the first returned row is used; if nothing
        ' matches, the customer fields stay unchanged.
        DatosCliente = obj.Leer("Clientes", "Clave", Cliente, cn, "", "", "", "", "")

        ' The connection is closed at once, since nothing later in the handler reads the database.
        cn.Close()

        If DatosCliente.Rows.Count > 0 Then
            Dato = DatosCliente.Rows(0)

            With Dato
                txtNombreCliente.Texto = CStr(.Item("NOMBRE"))
                txtRFCCliente.Texto = CStr(.Item("RFC"))
                txtCalleCliente.Texto = CStr(.Item("CALLE"))
                txtColoniaCliente.Texto = CStr(.Item("COLONIA"))
                txtCPCliente.Texto = CStr(.Item("CP"))
                txtNoExtCliente.Texto = CStr(.Item("NO_EXT"))
                txtNoIntCliente.Texto = CStr(.Item("NO_INT"))
                txtLocalidadCliente.Texto = CStr(.Item("LOCALIDAD"))
                txtMunicipioCliente.Texto = CStr(.Item("MUNICIPIO"))
                txtEstadoCliente.Texto = CStr(.Item("ESTADO"))
                txtPaisCliente.Texto = CStr(.Item("PAIS"))
                txtReferenciaCliente.Texto = CStr(.Item("Referencia"))
                txtEmailCliente.Texto = CStr(.Item("EMAIL"))
            End With
        End If

        lsNivelCorreccion.SelectedIndex = 1

        txtEscalaPixel.Text = 4
        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = Color.FromArgb(colorQR)


        ' These SAT columns are added before the table is bound, so the grid exposes them for the
        ' complement keys written in the loop and for the checks in Refrescar.
        dtPartidas.Columns.Add("CLAVEPRODSERV")
        dtPartidas.Columns.Add("DESCRIPCIONSAT")
        dtPartidas.Columns.Add("CLAVEUNIDAD")
        dtPartidas.Columns.Add("UNIDADSAT")

        gridPartidas.DataSource = dtPartidas
        gridPartidas.Refresh()

        If TipoComprobante = tipoTimbrado.egreso Then
            txtUUIDRelacion.Visible = True
            lblUUIDRelacion.Visible = True
            lblRelacion.Visible = True
            cboRelacion.Visible = True
        End If
        txtUUIDRelacion.Texto = UUID

        Dim SumaSubtotal, SumaDescuento, SumaIEPS, SumaIVA, Importe As Double

        SumaSubtotal = 0
        SumaIVA = 0
        Importe = 0

        Dim baul As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BAUL", False))

        Dim DescuentoEnPartida As Boolean = False

        ' For a per-period invoice, the last use option is forced and locked, and a single payment
        ' is forced, so the user cannot change them.
        If modCFDI.varFacturaPeriodo Then
            lblMostrador.Visible = True
            cboUSOCFDI.SelectedIndex = cboUSOCFDI.Items.Count - 1
            cboUSOCFDI.Enabled = False
            optUnaSola.Checked = True
            optUnaSola.Enabled = False
            optParcialidades.Checked = False
            optParcialidades.Enabled = False
        End If

        ' The shared flag is cleared once it has been read, so it affects only this opening of the
        ' form.
        modCFDI.varFacturaPeriodo = False

        For indice = 0 To gridPartidas.Rows.Count - 1

            ' CONSUMO rows get fixed product and unit keys; every other code is looked up through
            ' DameComplemento.
            If gridPartidas(gridPartidas.Columns("CODIGO").Index, indice).Value = "CONSUMO" Then
                Complemento.CLAVEPRODSERV = "01010101"
                Complemento.CLAVEUNIDAD = "ACT"
            Else
                Complemento = DameComplemento(gridPartidas(gridPartidas.Columns("CODIGO").Index, indice).Value)
            End If
            gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, indice).Value = Complemento.CLAVEPRODSERV
            gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, indice).Value = Complemento.CLAVEUNIDAD

            If gridPartidas(gridPartidas.Columns("CODIGO").Index, indice).Value = "CAN" Then
                Beep()
            End If

            ' The net price is reduced in two steps, IEPS first and then IVA. Example: PRECIONETO
            ' 116, %IEPS 0, %IVA 16 gives SinImpuestos 116 and Precio 100.
            SinImpuestos = modCFDI.Trunca(CDbl(gridPartidas(gridPartidas.Columns("PRECIONETO").Index, indice).Value), 6)

            SinImpuestos = modCFDI.Trunca(SinImpuestos / (1 + (gridPartidas(gridPartidas.Columns("%IEPS").Index, indice).Value / 100)), 6)

            Precio = modCFDI.Trunca(SinImpuestos / (1 + (gridPartidas(gridPartidas.Columns("%IVA").Index, indice).Value / 100)), 6)

            ' With PAPER set, only IEPS is taken out, so the IVA stays inside the unit price.
            If Paper Then
                Precio = SinImpuestos
            End If

            ' For the generic public RFC XAXX010101000 with BAUL on, the IVA stays inside the
            ' price and the row's %IVA is set to 0, so no IVA is added later.
            If baul And txtRFCCliente.Texto = "XAXX010101000" Then
                Precio = SinImpuestos
                gridPartidas(gridPartidas.Columns("%IVA").Index, indice).Value = 0
            End If

            gridPartidas(gridPartidas.Columns("PRECIOSINIMP").Index, indice).Value = Precio

            ' The branch depends on which discount field is filled: a percentage alone, an amount
            ' alone, or anything else.
            If gridPartidas(gridPartidas.Columns("%DESCTO").Index, indice).Value > 0 And gridPartidas(gridPartidas.Columns("DESCTO").Index, indice).Value = 0 Then

                ' Percentage discount example: Precio 100, 10 percent, quantity 2 gives PrecioCalc
                ' 90, Subtotal 200 and a discount of 200 - 180 = 20.
                PrecioCalc = CDbl(gridPartidas(gridPartidas.Columns("%DESCTO").Index, indice).Value)
                PrecioCalc = Precio * (1 - (PrecioCalc / 100))
                PrecioCalc = modCFDI.Trunca(PrecioCalc, 6)

                gridPartidas(gridPartidas.Columns("PRECIOCONDESC").Index, indice).Value = PrecioCalc

                Subtotal = Precio * gridPartidas(gridPartidas.Columns("CANTIDAD").Index, indice).Value
                Subtotal = modCFDI.Trunca(Subtotal, 6)

                gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, indice).Value = Subtotal

                SubtotalSinDescuento += modCFDI.Trunca(Subtotal, 2)

                TotalDescuento = Subtotal - (PrecioCalc * gridPartidas(gridPartidas.Columns("CANTIDAD").Index, indice).Value)
                TotalDescuento = modCFDI.Trunca(TotalDescuento, 6)

                gridPartidas(gridPartidas.Columns("DESCTO").Index, indice).Value = TotalDescuento

            ElseIf gridPartidas(gridPartidas.Columns("%DESCTO").Index, indice).Value = 0 And gridPartidas(gridPartidas.Columns("DESCTO").Index, indice).Value > 0 Then

                ' Amount-only case: PrecioCalc equals Precio because the percentage is 0, and the
                ' DESCTO amount is treated as IVA-inclusive. Example: DESCTO 23.2 at 16 percent
                ' gives 20 net, Precio 100 - 20/2 = 90 for quantity 2, and 20 written back to
                ' DESCTO.
                PrecioCalc = CDbl(gridPartidas(gridPartidas.Columns("%DESCTO").Index, indice).Value)
                PrecioCalc = Precio * (1 - (PrecioCalc / 100))
                PrecioCalc = modCFDI.Trunca(PrecioCalc, 6)

                Subtotal = Precio * gridPartidas(gridPartidas.Columns("CANTIDAD").Index, indice).Value
                Subtotal = modCFDI.Trunca(Subtotal, 6)

                IVA = modCFDI.Trunca(gridPartidas(gridPartidas.Columns("DESCTO").Index, indice).Value / (1 + (gridPartidas(gridPartidas.Columns("%IVA").Index, indice).Value / 100)), 6)
                Precio = PrecioCalc - (IVA / gridPartidas(gridPartidas.Columns("CANTIDAD").Index, indice).Value)

                gridPartidas(gridPartidas.Columns("PRECIOCONDESC").Index, indice).Value = Precio

                gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, indice).Value = Subtotal

                SubtotalSinDescuento += modCFDI.Trunca(Subtotal, 2)

                TotalDescuento = Subtotal - (Precio * gridPartidas(gridPartidas.Columns("CANTIDAD").Index, indice).Value)
                TotalDescuento = Math.Abs(TotalDescuento)
                TotalDescuento = modCFDI.Trunca(TotalDescuento, 6)

                gridPartidas(gridPartidas.Columns("DESCTO").Index, indice).Value = IVA

            Else

                ' Covers both fields at zero, which gives no discount, and both fields filled,
                ' where the percentage wins and DESCTO is overwritten with the computed amount.
                PrecioCalc = CDbl(gridPartidas(gridPartidas.Columns("%DESCTO").Index, indice).Value)
                PrecioCalc = Precio * (1 - (PrecioCalc / 100))
                PrecioCalc = modCFDI.Trunca(PrecioCalc, 6)

                gridPartidas(gridPartidas.Columns("PRECIOCONDESC").Index, indice).Value = PrecioCalc

                Subtotal = Precio * gridPartidas(gridPartidas.Columns("CANTIDAD").Index, indice).Value
                Subtotal = modCFDI.Trunca(Subtotal, 6)

                gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, indice).Value = Subtotal

                SubtotalSinDescuento += modCFDI.Trunca(Subtotal, 2)

                TotalDescuento = Subtotal - (PrecioCalc * gridPartidas(gridPartidas.Columns("CANTIDAD").Index, indice).Value)
                TotalDescuento = modCFDI.Trunca(TotalDescuento, 6)

                gridPartidas(gridPartidas.Columns("DESCTO").Index, indice).Value = TotalDescuento

            End If

            SubtotalDespDescuento += Subtotal

            ' From here on, Subtotal is the discounted line amount that IEPS and IVA are based on.
            Subtotal = Subtotal - TotalDescuento

            SumaDescuento += modCFDI.Trunca(TotalDescuento, 2)

            'ieps
            IEPSCalc = modCFDI.Trunca((Subtotal * gridPartidas(gridPartidas.Columns("%IEPS").Index, indice).Value) / 100, 6)
            Subtotal = Subtotal
            'iva
            IVACalc = modCFDI.Trunca(((Subtotal + IEPSCalc) * gridPartidas(gridPartidas.Columns("%IVA").Index, indice).Value) / 100, 6)

            gridPartidas(gridPartidas.Columns("IEPS").Index, indice).Value = IEPSCalc
            gridPartidas(gridPartidas.Columns("IVA").Index, indice).Value = IVACalc

            gridPartidas(gridPartidas.Columns("TOTAL").Index, indice).Value = modCFDI.Trunca(Subtotal + IEPSCalc + IVACalc, 6)
            gridPartidas(gridPartidas.Columns("IVA").Index, indice).Value = IVACalc

            ' Each line amount is cut to two decimals before it is added, so the header totals
            ' match the sum of the two-decimal line values.
            SumaSubtotal += modCFDI.Trunca(Subtotal, 2)
            SumaIEPS += modCFDI.Trunca(IEPSCalc, 2)
            SumaIVA += modCFDI.Trunca(IVACalc, 2)

        Next

        Importe = SumaSubtotal + SumaIVA + SumaIEPS

        txtSubTotalAntes.Valor = modCFDI.Trunca(SubtotalSinDescuento, 2)
        txtDescuento.Valor = modCFDI.Trunca(SumaDescuento, 2)
        txtSubtotal.Valor = modCFDI.Trunca(SumaSubtotal, 2)
        txtIEPS.Valor = modCFDI.Trunca(SumaIEPS, 2)
        txtIVA.Valor = modCFDI.Trunca(SumaIVA, 2)
        txtRetencionISR.Valor = 0
        txtRetencionIVA.Valor = 0
        ' The total is built from the header fields already displayed, not from the Importe sum.
        txtTotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor + txtIVA.Valor + txtIEPS.Valor

        ' If ColumnasGrid returns False, the payment form, use and accept controls are disabled,
        ' so the document cannot be sent from this form.
        If Not ColumnasGrid() Then
            cboForma.Enabled = False
            cboUSOCFDI.Enabled = False
            btnAceptar.Enabled = False
        End If

        Timer2.Enabled = True

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Marks in light red every row that lacks any of the four SAT values; Convert.ToString turns
    ''' Nothing or DBNull into an empty string, so missing cells count as empty. Rows that were
    ''' filled in later keep their previous color, because nothing here resets it.
    ''' </summary>
    Public Sub Refrescar()

        For laFila As Integer = 0 To gridPartidas.Rows.Count - 1
            If Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, laFila).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, laFila).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, laFila).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, laFila).Value) = "" Then
                gridPartidas.Rows(laFila).DefaultCellStyle.BackColor = ConvertToRbg("#ff9999")
            End If
        Next

        gridPartidas.Refresh()

    End Sub

End Class
