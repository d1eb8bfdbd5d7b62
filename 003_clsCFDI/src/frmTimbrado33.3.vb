' Prepares the CFDI 3.3 stamping form and works out the invoice amounts. The Load handler reads
' issuer settings from Conf.ini and global variables, and reads the customer from the Clientes
' table. It then walks every row of gridPartidas, which is bound to dtPartidas, and removes IEPS
' and IVA from each net price. From the untaxed amount it derives the discount, the IEPS, the IVA
' and the row total, writing each back into the grid and into the form's total boxes. In view mode
' it calls VerCFDI and stops before any of this. Refrescar can be called afterwards to mark rows
' that still lack SAT catalogue data.
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports QuasaRo.clsSDK
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic
Imports ThoughtWorks.QRCode
Imports System.Drawing
Imports FenlaTix

Imports BrataVan
Imports System.Net.Mail
Imports System.Media
Imports System.Drawing.Imaging

Partial Public Class frmTimbrado33
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden together with txtArea when the form opens in view mode (Ver = True).
    ''' </summary>
    Private WithEvents lblMensaje As System.Windows.Forms.Label
    Private WithEvents txtArea As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Runs once when the form opens. Every step runs in this order: settings, combo setup, the
    ''' view-mode exit, issuer and customer fields, grid binding, the per-row tax calculation, then
    ''' the totals.
    ''' </summary>
    Private Sub frmTimbradoCFDI33_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception restores the cursor and shows only its message, and the rest of the setup
        ' is skipped, so totals may be left unfilled.
        Try

            Cursor = Cursors.WaitCursor

            Dim tComplemento As tComplemento
            Dim tDesc As tDescripcion

            Dim PP As Boolean

            'ocultar moneda ========================
            Dim bMoneda As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
            ' The MONEDA key defaults to False, so both the currency label and the combo stay
            ' hidden unless the key is set.
            lblMoneda.Visible = bMoneda : cboMoneda.Visible = bMoneda
            '========================================


            Dim subtotal As Double
            Dim descuento As Double
            Dim iva As Double
            Dim subtotaltotal As Double
            Dim ieps As Double
            Dim subtotalAntesDesc As Double
            Dim BAUL As Boolean
            Dim SinIVA As Boolean

            With gridPartidas
                .RowsDefaultCellStyle.BackColor = Color.White
                .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
            End With

            ' RFC must be read first, because the certificate, key, password and XML path below
            ' come from the section "EMPRESA" & RFC.
            RFC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")

            txtSerie.Texto = Serie
            txtFolio.Texto = Folio

            Paper = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False)

            rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
            rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
            passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")
            RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", "")
            '@2014
            Dim Year As String = DateTime.Now.ToString("yyyy")
            '@03
            Dim Mes As String = DateTime.Now.ToString("MM")
            '@25 
            Dim Dia As String = DateTime.Now.ToString("dd")
            '@04:02:52
            Dim M As String = DateTime.Now.ToString("hh:mm:ss")

            With cboTipoDocto.Items
                .Add("ingreso")
                .Add("egreso")
            End With
            ' Only ingreso and egreso get a selection, and the combo is disabled so the user
            ' cannot change the document type.
            If TipoComprobante = tipoTimbrado.ingreso Then cboTipoDocto.SelectedIndex = 0
            If TipoComprobante = tipoTimbrado.egreso Then cboTipoDocto.SelectedIndex = 1
            cboTipoDocto.Enabled = False

            LlenaUSO()
            LlenaFormas()

            txtLugarExpedicion.Texto = gloLUGAREXPEDICION

            lblVigencia.Text = "Certificado vigente hasta: " & gloVIGENCIA

            ' View mode shows an existing CFDI via VerCFDI and returns before the date, combos,
            ' customer lookup and amount calculation, so none of those are filled here.
            If Ver = True Then
                lblMensaje.Visible = False
                txtArea.Visible = False

                VerCFDI()
                Cursor = Cursors.Default
                Return
            End If

            cboMoneda.SelectedIndex = 0


            If TipoComprobante = tipoTimbrado.ingreso Then chkPrevio.Visible = True


            ' The date is written with a literal T and a 24-hour clock, for example
            ' 2014-03-25T16:02:52.
            txtFecha.Texto = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")

            lblObservaciones.Text = Observaciones

            ' The stored indexes default to -1, which leaves the combo with no selection when the
            ' key is absent.
            cboUSOCFDI.SelectedIndex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULTIMOUSO", -1)
            cboForma.SelectedIndex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ULITMAFORMA", -1)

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

            ' Issuing-address fields are copied only when gloEXPEDIDO is set, otherwise they keep
            ' their designer values.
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


            Dim obj As New clsConexiones.clsConexiones
            Dim cn As New SqlClient.SqlConnection

            ' If the connection fails the form stays open with no message and no customer data or
            ' totals.
            If Not obj.Conexion(cn) Then
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' Looks up the customer by the Cliente key, and only the first returned row is used.
            Dim dt As DataTable = obj.Leer("Clientes", "Clave", Cliente, cn, "", "", "", "", "")
            cn.Close()

            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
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
                    ' PAIS is the only column checked for DBNull before it is assigned.
                    If .Item("PAIS") IsNot DBNull.Value Then
                        txtPaisCliente.Texto = .Item("PAIS")
                    End If
                    txtReferenciaCliente.Texto = .Item("Referencia")
                    txtEmailCliente.Texto = .Item("EMAIL")
                End With
            End If

            ' Default QR settings: the second error-correction level and a pixel scale of 4.
            lsNivelCorreccion.SelectedIndex = 1
            txtEscalaPixel.Text = 4

            pColorFondo.BackColor = System.Drawing.Color.FromArgb(colorFondoQR)
            pColorQR.BackColor = System.Drawing.Color.FromArgb(colorQR)

            ' The four SAT columns are added to dtPartidas before binding, so the loop below can
            ' write keys into every row. The other columns it reads (CODIGO, PRECIONETO, %IEPS,
            ' %IVA, CANTIDAD, %DESCTO, DESCTO and the result columns) must already be in
            ' dtPartidas.
            dtPartidas.Columns.Add("CLAVEPRODSERV")
            dtPartidas.Columns.Add("DESCRIPCIONSAT")
            dtPartidas.Columns.Add("CLAVEUNIDAD")
            dtPartidas.Columns.Add("UNIDADSAT")

            gridPartidas.DataSource = dtPartidas
            gridPartidas.Refresh()

            ' Only an egreso shows the related-UUID and relation-type controls, although
            ' txtUUIDRelacion is filled in either case.
            If TipoComprobante = tipoTimbrado.egreso Then
                txtUUIDRelacion.Visible = True
                lblUUIDRelacion.Visible = True
                lblRelacion.Visible = True
                cboRelacion.Visible = True
            End If
            txtUUIDRelacion.Texto = UUID

            Dim SumSubtotal As Double = 0
            Dim SumDescuento As Double = 0
            Dim SumIVA As Double = 0
            Dim SumSubTotalTotal As Double = 0
            Dim SumSubTotalREAL As Double = 0
            Dim SumSubTotalANTES As Double = 0

            BAUL = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BAUL", False)

            PP = False

            ' A period invoice forces the last CFDI use and the single-payment option, and locks
            ' both.
            If varFacturaPeriodo Then

                lblMostrador.Visible = True
                cboUSOCFDI.SelectedIndex = cboUSOCFDI.Items.Count - 1
                cboUSOCFDI.Enabled = False
                optUnaSola.Checked = True
                optUnaSola.Enabled = False
                optParcialidades.Checked = False
                optParcialidades.Enabled = False

            End If
            ' The flag is cleared after use, so the next load of the form starts as a normal
            ' invoice unless it is set again.
            varFacturaPeriodo = False

            ' The numeric cell values are combined through late binding, so a non-numeric cell
            ' raises an exception that ends the load through the Catch.
            For row As Integer = 0 To gridPartidas.Rows.Count - 1

                ' CONSUMO rows get fixed product and unit keys. Every other code is resolved
                ' through DameComplemento.
                If gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, row).Value = "CONSUMO" Then
                    tComplemento.CLAVEPRODSERV = "01010101"
                    tComplemento.CLAVEUNIDAD = "ACT"
                Else
                    tComplemento = DameComplemento(gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, row).Value)
                End If

                gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, row).Value = tComplemento.CLAVEPRODSERV
                gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, row).Value = tComplemento.CLAVEUNIDAD


                ' A CAN code only sounds a beep, and the row is still calculated like any other.
                If gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, row).Value = "CAN" Then
                    Beep()
                End If

                'div total precioneto para quitar ieps
                Dim Totalxx As Double
                Dim PrecioXX As Double

                Dim PrecioSinImp As Double


                ' Strips taxes from the net price, truncating to 6 decimals at each step. For
                ' example, 121.8 with 5% IEPS and 16% IVA gives 121.8 / 1.05 = 116, then 116 /
                ' 1.16 = 100.
                PrecioXX = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIONETO").Index, row).Value, 6)
                PrecioXX = Trunca(PrecioXX / (1 + (gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, row).Value / 100)), 6)
                Totalxx = Trunca(PrecioXX / (1 + (gridPartidas.Item(gridPartidas.Columns("%IVA").Index, row).Value / 100)), 6)

                ' With the PAPER setting only IEPS is removed, and IVA stays inside the unit
                ' price.
                If Paper Then Totalxx = PrecioXX

                ' With BAUL set and the customer RFC equal to XAXX010101000, IVA is left in the
                ' price and the row's %IVA is zeroed, so no IVA is added below.
                If BAUL And txtRFCCliente.Texto = "XAXX010101000" Then
                    Totalxx = PrecioXX
                    gridPartidas.Item(gridPartidas.Columns("%IVA").Index, row).Value = 0
                End If

                gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, row).Value = Totalxx

                Dim PrecioConDesc As Double
                Dim CantidadTotal As Double
                Dim Importe As Double

                ' Percentage discount only. For example, with a price of 100, quantity 2 and 10%:
                ' PrecioConDesc = 90, CantidadTotal = 200 and the discount is 200 - 180 = 20.
                If gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, row).Value > 0 And gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, row).Value = 0 Then

                    PrecioConDesc = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, row).Value
                    PrecioConDesc = Totalxx * (1 - (PrecioConDesc / 100))
                    PrecioConDesc = Trunca(PrecioConDesc, 6)

                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, row).Value = PrecioConDesc

                    CantidadTotal = Totalxx * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, row).Value
                    CantidadTotal = Trunca(CantidadTotal, 6)

                    gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, row).Value = CantidadTotal

                    ' subtotaltotal adds up the gross amounts before discount, truncated to cents
                    ' row by row, and becomes txtSubTotalAntes.
                    subtotaltotal = subtotaltotal + Trunca(CantidadTotal, 2)


                    Importe = CantidadTotal

                    ' In every branch the variable iva holds the row discount, not a tax. It is
                    ' written to DESCTO and subtracted from Importe further down.
                    iva = CantidadTotal - (PrecioConDesc * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, row).Value)
                    iva = Trunca(iva, 6)

                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, row).Value = iva

                ElseIf gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, row).Value = 0 And gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, row).Value > 0 Then

                    ' %DESCTO is 0 in this branch, so PrecioConDesc starts equal to Totalxx.
                    PrecioConDesc = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, row).Value
                    PrecioConDesc = Totalxx * (1 - (PrecioConDesc / 100))
                    PrecioConDesc = Trunca(PrecioConDesc, 6)


                    CantidadTotal = Totalxx * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, row).Value
                    CantidadTotal = Trunca(CantidadTotal, 6)

                    Dim MontoDesc As Double

                    ' The entered discount is treated as tax-inclusive and has IEPS and IVA
                    ' removed. For example, 11.6 with 16% IVA becomes 10, and at quantity 2 the
                    ' unit price drops by 5, from 100 to 95.
                    MontoDesc = gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, row).Value / (1 + (gridPartidas("%IEPS", row).Value / 100))
                    MontoDesc = MontoDesc / (1 + (gridPartidas("%IVA", row).Value / 100))

                    PrecioConDesc = PrecioConDesc - (MontoDesc / gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, row).Value)

                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, row).Value = PrecioConDesc
                    gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, row).Value = CantidadTotal

                    subtotaltotal = subtotaltotal + Trunca(CantidadTotal, 2)

                    Importe = CantidadTotal

                    iva = CantidadTotal - (PrecioConDesc * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, row).Value)
                    ' The absolute value keeps the discount positive even if the reduced price
                    ' exceeds the original.
                    iva = Math.Abs(iva)
                    iva = Trunca(iva, 6)

                    ' DESCTO is replaced by the untaxed amount, which is not truncated, unlike the
                    ' other branches.
                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, row).Value = MontoDesc
                Else
                    ' Covers rows with neither discount and rows with both. When both are set the
                    ' percentage wins, and DESCTO is overwritten with the discount it produces.
                    PrecioConDesc = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, row).Value
                    PrecioConDesc = Totalxx * (1 - (PrecioConDesc / 100))
                    PrecioConDesc = Trunca(PrecioConDesc, 6)
                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, row).Value = PrecioConDesc

                    CantidadTotal = Totalxx * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, row).Value
                    CantidadTotal = Trunca(CantidadTotal, 6)
                    gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, row).Value = CantidadTotal
                    subtotaltotal = subtotaltotal + Trunca(CantidadTotal, 2)

                    iva = CantidadTotal - (PrecioConDesc * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, row).Value)
                    iva = Trunca(iva, 6)

                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, row).Value = iva
                    Importe = CantidadTotal

                End If

                SumSubtotal += Importe

                ' Importe becomes the net amount after discount and is the base for both taxes. In
                ' the 10% example it goes from 200 to 180.
                Importe = Importe - iva

                ' Discounts are truncated to cents per row before summing, so the total discount
                ' is the sum of the truncated row values.
                descuento += Trunca(iva, 2)


                'TRUNCAR
                Dim importeieps As Double = Trunca((Importe * gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, row).Value) / 100, 6)

                Importe = Importe
                ' IVA is computed on the amount plus IEPS. For example, 100 with 5% IEPS gives
                ' IEPS 5 and IVA (100 + 5) * 16% = 16.8, for a row total of 121.8.
                Dim importeiva As Double = Trunca(((Importe + importeieps) * gridPartidas.Item(gridPartidas.Columns("%IVA").Index, row).Value) / 100, 6)

                gridPartidas.Item(gridPartidas.Columns("IEPS").Index, row).Value = importeieps

                gridPartidas.Item(gridPartidas.Columns("IVA").Index, row).Value = importeiva

                gridPartidas.Item(gridPartidas.Columns("TOTAL").Index, row).Value = Trunca(Importe + importeieps + importeiva, 6)

                gridPartidas.Item(gridPartidas.Columns("IVA").Index, row).Value = importeiva

                ' Subtotal, IEPS and IVA are each truncated to cents per row before accumulating,
                ' so the totals match the sum of the displayed row values.
                SumSubTotalTotal += Trunca(Importe, 2)

                ieps += Trunca(importeieps, 2)
                SumIVA += Trunca(importeiva, 2)

            Next

            subtotalAntesDesc = SumSubTotalTotal + SumIVA + ieps

            ' Each box receives its accumulated sum truncated to two decimals. Retentions are
            ' always set to zero here.
            txtSubTotalAntes.Valor = Trunca(subtotaltotal, 2)
            txtDescuento.Valor = Trunca(descuento, 2)
            txtSubtotal.Valor = Trunca(SumSubTotalTotal, 2)
            txtIEPS.Valor = Trunca(ieps, 2)
            txtIVA.Valor = Trunca(SumIVA, 2)
            txtRetencionISR.Valor = 0
            txtRetencionIVA.Valor = 0
            ' The total is the gross subtotal minus the discount plus the taxes. In the 10%
            ' example this is 200 - 20 + 28.8 = 208.8.
            txtTotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor + txtIVA.Valor + txtIEPS.Valor

            ' When ColumnasGrid returns False, the payment-form and use combos and the accept
            ' button are disabled, so the document cannot be submitted from this form.
            If Not ColumnasGrid() Then
                cboForma.Enabled = False
                cboUSOCFDI.Enabled = False
                btnAceptar.Enabled = False
            End If

            ' Timer2 starts only after the totals are set, and only on the non-view path.
            Timer2.Enabled = True

            Cursor = Cursors.Default

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks in light red each row where any of the four SAT columns equals an empty string. The
    ''' colour is only ever set here, never cleared, so a marked row stays marked across calls.
    ''' </summary>
    Public Sub Refrescar()
        Dim row As Integer
        For row = 0 To gridPartidas.Rows.Count - 1

            ' Or does not short-circuit, so all four cells are read and compared for every row.
            If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, row).Value = "" Or gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, row).Value = "" Or gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, row).Value = "" Or gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, row).Value = "" Then
                gridPartidas.Rows(row).DefaultCellStyle.BackColor = ConvertToRbg("#ff9999")
            End If

        Next

        gridPartidas.Refresh()

    End Sub

End Class
