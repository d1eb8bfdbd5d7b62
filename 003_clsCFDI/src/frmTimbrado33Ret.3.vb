' Sets up a CFDI stamping form and computes its line and header amounts. On load it reads display
' and certificate settings from Conf.ini, fills the issuer and expedition fields from global
' values, and fills the client fields from the Clientes table. It then recomputes every row of
' gridPartidas: untaxed price, discount, IEPS, IVA and row total are written back into the grid
' and summed into the header boxes, with retentions subtracted. In view mode (Ver) the load hands
' off to VerCFDI and skips the rest. Refrescar can be called afterwards to colour rows whose SAT
' product or unit data is still blank.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Web.Services
Imports System.Xml.Serialization
Imports ThoughtWorks.QRCode.Codec
Imports System.Web

Imports clsGeneraComprobante33
Imports clsTools

Partial Public Class frmTimbrado33Ret
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both controls are hidden when the form opens in view mode, before VerCFDI runs.
    ''' </summary>
    Private WithEvents lblMensaje As System.Windows.Forms.Label
    Private WithEvents txtArea As System.Windows.Forms.RichTextBox

    Private Sub frmTimbradoCFDI33_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        Dim compl As tComplemento

        ' The MONEDA flag only controls whether the currency label and combo are shown; it
        ' defaults to False when the key is absent.
        Dim tesEmision As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
        lblMoneda.Visible = tesEmision
        cboMoneda.Visible = tesEmision

        With gridPartidas
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With
        RFC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")
        txtSerie.Texto = Serie
        txtFolio.Texto = Folio
        Paper = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False)

        ' Company-specific keys live in a section named "EMPRESA" plus the RFC, so RFC must be
        ' read (above) before these four lookups.
        rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
        rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
        passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")
        RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", "")

        Dim Year, mes, dia, hora As String
        Year = DateTime.Now.ToString("yyyy")
        mes = DateTime.Now.ToString("MM")
        dia = DateTime.Now.ToString("dd")
        hora = DateTime.Now.ToString("hh:mm:ss")

        With cboTipoDocto
            .Items.Add("ingreso")
            .Items.Add("egreso")
            .Enabled = False

            ' A TipoComprobante other than ingreso or egreso leaves the disabled combo with no
            ' selection.
            If TipoComprobante = tipoTimbrado.ingreso Then
                .SelectedIndex = 0
            ElseIf TipoComprobante = tipoTimbrado.egreso Then
                .SelectedIndex = 1
            End If
        End With

        LlenaUSO()
        LlenaFormas()

        txtLugarExpedicion.Texto = gloLUGAREXPEDICION

        ' View mode returns here, so none of the defaults, client data, grid columns or totals
        ' below are set up.
        If Ver = True Then
            lblMensaje.Visible = False
            txtArea.Visible = False
            VerCFDI()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        cboMoneda.SelectedIndex = 0
        If TipoComprobante = tipoTimbrado.ingreso Then chkPrevio.Visible = True

        txtFecha.Texto = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        lblObservaciones.Text = Observaciones

        ' The last-used indexes are restored from Conf.ini; the default of -1 leaves the combo
        ' with nothing selected.
        Me.cboUSOCFDI.SelectedIndex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULTIMOUSO", -1)
        Me.cboForma.SelectedIndex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", -1)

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

        If gloEXPEDIDO = True Then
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

        Dim cnCliente As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        ' If the connection cannot be opened, the load ends here, skipping the client data, grid
        ' setup and all totals.
        If Not cnCliente.Conexion(cn) Then Exit Sub

        ' Only the first row returned for the Cliente key is used; with no rows, the client fields
        ' stay empty.
        Dim dtCliente As DataTable = cnCliente.Leer("Clientes", "Clave", Cliente, cn, "", "", "", "", "")
        cn.Close()

        If dtCliente.Rows.Count > 0 Then
            With dtCliente.Rows(0)


                txtNombreCliente.Texto = .Item("NOMBRE")

                txtRFCCliente.Texto = .Item("RFC")

                txtCalleCliente.Texto = .Item("CALLE")
                txtColoniaCliente.Texto = .Item("COLONIA")
                txtCPCliente.Texto = .Item("CP")
                txtNoExtCliente.Texto = .Item("NO_EXT")
                txtNoIntCliente.Texto = .Item("NO_INT")
                txtLocalidadCliente.Texto = .Item("LOCALIDAD")
                txtMunicipioCliente.Texto = .Item("MUNICIPIO")
                txtEstadoCliente.Texto = .Item("ESTADO")
                txtPaisCliente.Texto = .Item("PAIS")
                txtReferenciaCliente.Texto = .Item("Referencia")
                txtEmailCliente.Texto = .Item("EMAIL")

            End With
        End If


        ' These are the QR code defaults: error-correction list index 1, pixel scale 4, and
        ' colours built from the stored ARGB integers.
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4


        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = Color.FromArgb(colorQR)

        ' The four SAT columns are added before binding so the grid shows them. DataTable rejects
        ' a duplicate column name, so dtPartidas must not already hold them.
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

        ' The related UUID is always copied, but its field is made visible only for egreso
        ' documents.
        txtUUIDRelacion.Texto = UUID

        Dim __SubTotal, _IEPS, _IVA, _Total As Double
        Dim _SubTotalAntes, _DesctoNeto As Double
        __SubTotal = 0
        _IEPS = 0
        _IVA = 0
        _Total = 0

        ' The BAUL flag, together with the generic RFC XAXX010101000, makes rows below keep IVA
        ' inside the price and report 0% IVA.
        Dim reportaResICoa As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BAUL", False)

        Dim esMostrador As Boolean = False
        ' For a period invoice the last usage entry is forced and payment is locked to a single
        ' payment. The flag is then cleared so the next load starts unaffected.
        If varFacturaPeriodo Then
            lblMostrador.Visible = True
            cboUSOCFDI.SelectedIndex = cboUSOCFDI.Items.Count - 1
            cboUSOCFDI.Enabled = False

            optUnaSola.Checked = True
            optUnaSola.Enabled = False

            optParcialidades.Checked = False
            optParcialidades.Enabled = False
        End If

        varFacturaPeriodo = False

        Dim i As Integer
        For i = 0 To gridPartidas.Rows.Count - 1
            ' CONSUMO rows get fixed SAT codes. Every other code is looked up through
            ' DameComplemento, so compl is reassigned on each pass.
            If gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, i).Value = "CONSUMO" Then
                With compl
                    .CLAVEPRODSERV = "01010101"
                    .CLAVEUNIDAD = "ACT"
                End With

            Else
                compl = DameComplemento(gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, i).Value)

            End If


            gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value = compl.CLAVEPRODSERV
            gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value = compl.CLAVEUNIDAD
            If gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, i).Value = "CAN" Then Beep()

            Dim _PrecioNeto As Double
            Dim _PrecioSinIVADesc As Double
            Dim Subtotal, DescuentoD As Double
            Dim _SubTotal As Double
            Dim _Dscto As Double
            Dim _IEPS_DESC, _IVAPartida, divisorI As Double


            ' The untaxed price strips IEPS, then IVA. Example: PRECIONETO 116 with 0% IEPS and
            ' 16% IVA gives 116 → 116 → 100.
            _PrecioNeto = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIONETO").Index, i).Value, 6)
            _PrecioNeto = Trunca(_PrecioNeto / (1 + gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value / 100), 6)

            _PrecioSinIVADesc = Trunca(_PrecioNeto / (1 + gridPartidas.Item(gridPartidas.Columns("%IVA").Index, i).Value / 100), 6)

            ' With Paper set, IVA is not stripped, and the price after removing IEPS is used as
            ' the base.
            If Paper Then _PrecioSinIVADesc = _PrecioNeto

            If reportaResICoa And txtRFCCliente.Texto = "XAXX010101000" Then
                _PrecioSinIVADesc = _PrecioNeto

                gridPartidas.Item(gridPartidas.Columns("%IVA").Index, i).Value = 0
            End If

            gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, i).Value = _PrecioSinIVADesc

            ' Percentage-only discount. Example: price 100, 10%, quantity 2 gives a discounted
            ' price of 90, a subtotal of 200 and a DESCTO of 200 − 180 = 20.
            If gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, i).Value > 0 And gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value = 0 Then

                DescuentoD = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, i).Value
                DescuentoD = (_PrecioSinIVADesc * (1 - (DescuentoD / 100)))

                DescuentoD = Trunca(DescuentoD, 6)
                gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, i).Value = DescuentoD
                Subtotal = (_PrecioSinIVADesc * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value)

                Subtotal = Trunca(Subtotal, 6)
                gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value = Subtotal

                _SubTotalAntes = _SubTotalAntes + Trunca(Subtotal, 2)

                _Dscto = Subtotal - (DescuentoD * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value)
                _Dscto = Trunca(_Dscto, 6)

                gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value = _Dscto


            ElseIf gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, i).Value = 0 And gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value > 0 Then
                ' Amount-only discount. %DESCTO is 0 here, so DescuentoD equals the untaxed price,
                ' and the discount comes from the DESCTO amount instead.
                DescuentoD = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, i).Value

                DescuentoD = (_PrecioSinIVADesc * (1 - (DescuentoD / 100)))

                DescuentoD = Trunca(DescuentoD, 6)

                Subtotal = (_PrecioSinIVADesc * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value)
                Subtotal = Trunca(Subtotal, 6)

                _Dscto = gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value

                ' DESCTO is treated as tax-inclusive and is divided by the IEPS factor and the IVA
                ' factor (IVA is skipped when Paper is set). Example: DESCTO 23.2, 0% IEPS, 16%
                ' IVA gives 20.
                divisorI = Trunca(_Dscto / (1 + gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value / 100) / (1 + IIf(Paper, 0, gridPartidas.Item(gridPartidas.Columns("%IVA").Index, i).Value / 100)), 6)

                ' The net discount is spread over the quantity. Example: 100 − 20/2 = 90 per unit
                ' with quantity 2.
                _PrecioSinIVADesc = DescuentoD - (divisorI / gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value)

                gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, i).Value = _PrecioSinIVADesc
                gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value = Subtotal

                _SubTotalAntes = _SubTotalAntes + Trunca(Subtotal, 2)

                _Dscto = Subtotal - (_PrecioSinIVADesc * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value)
                ' Abs keeps the discount positive. The grid's DESCTO is then replaced by the net
                ' divisorI, for example 20 instead of 23.2.
                _Dscto = Math.Abs(_Dscto)
                _Dscto = Trunca(_Dscto, 6)

                gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value = divisorI
            Else
                ' This branch covers both no discount (both fields 0, so the discount is 0) and
                ' both fields set, where the percentage wins and DESCTO is overwritten.
                DescuentoD = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, i).Value
                DescuentoD = _PrecioSinIVADesc * (1 - (DescuentoD / 100))

                DescuentoD = Trunca(DescuentoD, 6)

                gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, i).Value = DescuentoD
                Subtotal = (_PrecioSinIVADesc * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value)
                Subtotal = Trunca(Subtotal, 6)
                gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, i).Value = Subtotal

                _SubTotalAntes = _SubTotalAntes + Trunca(Subtotal, 2)

                _Dscto = Subtotal - (DescuentoD * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, i).Value)

                _Dscto = Trunca(_Dscto, 6)

                gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, i).Value = _Dscto

            End If

            ' From here on, Subtotal is the row's net amount after the discount, which becomes the
            ' base for IEPS and IVA.
            _SubTotal = _SubTotal + Subtotal
            Subtotal = Subtotal - _Dscto
            _DesctoNeto = _DesctoNeto + Trunca(_Dscto, 2)


            ' IEPS is charged on the net amount, and IVA is then charged on the net amount plus
            ' IEPS. Example: net 180, 16% IVA gives IVA 28.8.
            _IEPS_DESC = Trunca((Subtotal * gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, i).Value) / 100, 6)

            _PrecioSinIVADesc = Subtotal

            _IVAPartida = Trunca(((_PrecioSinIVADesc + _IEPS_DESC) * gridPartidas.Item(gridPartidas.Columns("%IVA").Index, i).Value) / 100, 6)

            gridPartidas.Item(gridPartidas.Columns("IEPS").Index, i).Value = _IEPS_DESC
            gridPartidas.Item(gridPartidas.Columns("IVA").Index, i).Value = _IVAPartida
            ' The row TOTAL is the net amount plus IVA, for example 180 + 28.8 = 208.8.
            gridPartidas.Item(gridPartidas.Columns("TOTAL").Index, i).Value = Trunca((_PrecioSinIVADesc + _IVAPartida), 6)
            gridPartidas.Item(gridPartidas.Columns("IVA").Index, i).Value = _IVAPartida

            ' Each row's amounts pass through Trunca with 2 places before being added. The header
            ' totals are therefore sums of per-row two-place figures.
            __SubTotal = __SubTotal + Trunca(_PrecioSinIVADesc, 2)
            _IEPS = _IEPS + Trunca(_IEPS_DESC, 2)
            _IVA = _IVA + Trunca(_IVAPartida, 2)

        Next

        _Total = __SubTotal + _IVA + _IEPS

        ' txtSubTotalAntes shows the pre-discount sum, while txtSubtotal shows the net sum after
        ' discounts.
        txtSubTotalAntes.Valor = Trunca(_SubTotalAntes, 2)
        txtDescuento.Valor = Trunca(_DesctoNeto, 2)

        txtSubtotal.Valor = Trunca(__SubTotal, 2)

        txtIEPS.Valor = Trunca(_IEPS, 2)
        txtIVA.Valor = Trunca(_IVA, 2)

        ' Val reads the leading numeric part of the retention text and yields 0 when there is
        ' none.
        txtRetencionISR.Valor = Val(RetencionISR)
        txtRetencionIVA.Valor = Val(RetencionIVA)

        txtPRetIVA.Valor = Val(PRetencionIVA)
        txtPRetISR.Valor = Val(PRetencionISR)

        ' The total adds VAT and IEPS to the pre-discount subtotal minus the discount and subtracts
        ' both retentions.
        txtTotal.Valor = Trunca((_SubTotalAntes - _DesctoNeto) + _IVA + _IEPS - Val(RetencionISR) - Val(RetencionIVA), 2)


        ' When ColumnasGrid reports false, payment form, usage and the accept button are locked,
        ' so the document cannot be confirmed from this form.
        If Not ColumnasGrid() Then
            cboForma.Enabled = False
            cboUSOCFDI.Enabled = False
            btnAceptar.Enabled = False
        End If


        Timer2.Enabled = True

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Colours a row light red when any of the four SAT fields is empty. Convert.ToString turns
    ''' Nothing and DBNull into an empty string, so unset cells count as empty. Rows that are
    ''' complete keep whatever colour they already had.
    ''' </summary>
    Public Sub Refrescar()
        For i As Integer = 0 To gridPartidas.Rows.Count - 1
            If Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, i).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, i).Value) = "" Then
                gridPartidas.Rows(i).DefaultCellStyle.BackColor = ConvertToRbg("#ff9999")
            End If
        Next
        gridPartidas.Refresh()
    End Sub

End Class
