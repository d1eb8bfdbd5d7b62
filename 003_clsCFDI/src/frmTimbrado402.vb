' Prepares a CFDI invoice for stamping when the form loads. It reads settings from Conf.ini, fills
' the issuer fields from global values and loads the client record, optionally switching to the
' client named in its FACTURARA column. It then recomputes every line in gridPartidas: price
' without taxes, discount, IEPS, IVA and line total, and the summary totals and retentions. Values
' such as Ver, TipoComprobante, Cliente, Serie, Folio and varFacturaPeriodo must be set before the
' form is shown. When Ver is true, the load hands off to VerCFDI instead. Refrescar later marks
' rows whose SAT fields are still empty.
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports clsCFDI.modCFDI
Imports QuasaRo.SinLetra
Imports FenlaTix
Imports BrataVan
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports ThoughtWorks.QRCode.Codec
Imports ThoughtWorks.QRCode.Codec.Data
Imports ThoughtWorks.QRCode.Codec.Util
Imports clsCFDI.clsDocto
Partial Public Class frmTimbrado40
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared across all instances of the form and overwritten on each load from the Conf.ini
    ''' section for the current RFC.
    ''' </summary>
    Private Shared rutaCertificado As String
    Private Shared rutaKey As String
    Private Shared passwordKey As String

    ''' <summary>
    ''' In view mode (Ver true) the load hides this label and txtMensaje before calling VerCFDI.
    ''' </summary>
    Private WithEvents lblMensaje As System.Windows.Forms.Label
    Private WithEvents txtMensaje As System.Windows.Forms.RichTextBox

    Private Sub frmTimbradoCFDI40_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor


        ' MONEDA defaults to False, so the currency label and combo stay hidden unless Conf.ini
        ' enables them.
        Dim verMoneda As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
        lblMoneda.Visible = verMoneda
        cboMoneda.Visible = verMoneda

        'CONFIGURACION 
        With gridPartidas
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With
        '''''''''''''''''''''''''''''' 29052018
        lblVigencia.Text = "Certificado vigente hasta: " & gloVIGENCIA

        ' RFC must be read before the certificate settings, because their section name is built as
        ' "EMPRESA" plus this RFC.
        RFC = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "RFC", "")

        txtSerie.Texto = Serie
        txtFolio.Texto = Folio

        ''generar CFDI
        rutaCertificado = ObtenerDatosIni(AppPath() + "\Conf.ini", "EMPRESA" + RFC, "RUTACER", "")
        ' An empty string comes back when the key is absent from the company section.
        rutaKey = ObtenerDatosIni(AppPath() + "\Conf.ini", "EMPRESA" + RFC, "RUTAKEY", "")
        passwordKey = ObtenerDatosIni(AppPath() + "\Conf.ini", "EMPRESA" + RFC, "CLAVEPRIVADA", "")
        RutaXML = ObtenerDatosIni(AppPath() + "\Conf.ini", "EMPRESA" + RFC, "RUTAXML", "")

        ''fin

        Dim AÑO As String = Date.Now.ToString("yyyy")
        Dim MES As String = Date.Now.ToString("MM")
        Dim DIA As String = Date.Now.ToString("dd")
        Dim Hora As String = Date.Now.ToString("hh:mm:ss")


        ' The document type is fixed by TipoComprobante and the user cannot change it. If the type
        ' is neither ingreso nor egreso, nothing is selected.
        With cboTipoDocto
            .Items.Add("ingreso")
            .Items.Add("egreso")
            .Enabled = False

            ' Index 0 matches "ingreso" and index 1 matches "egreso", following the order of the
            ' Add calls above.
            If TipoComprobante = tipoTimbrado.ingreso Then
                .SelectedIndex = 0
            ElseIf TipoComprobante = tipoTimbrado.egreso Then
                .SelectedIndex = 1
            End If

        End With

        Me.LlenaUSO()
        Me.LlenaFormas()

        txtLugarExpedicion.Texto = gloLUGAREXPEDICION

        ' Ver false means a new invoice is being prepared. The Else branch at the end only
        ' displays an existing one.
        If Not Ver Then
            cboMoneda.SelectedIndex = 0

            If TipoComprobante = tipoTimbrado.ingreso Then
                chkPrevio.Visible = True

            End If

            txtFecha.Texto = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")

            lblObservaciones.Text = Observaciones

            ' Restores the last USO index saved in Conf.ini. The default of -1 leaves the combo
            ' without a selection.
            cboUSOCFDI.SelectedIndex = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ULTIMOUSO", -1)

            ' Uses the key "ULITMAFORMA" exactly as spelled. A different spelling in the saving
            ' code would never restore the value.
            cboForma.SelectedIndex = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ULITMAFORMA", -1)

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

            Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
            Dim Conexion As SqlConnection = New SqlConnection
            ' If the connection fails, the cursor is reset and varFacturaPeriodo is cleared. The
            ' rest of the load is then skipped, leaving the client data, totals and timer unset.
            If cnn.Conexion(Conexion) = False Then Me.Cursor = Cursors.Default : varFacturaPeriodo = False : Exit Sub

            ' Loads the client whose Clave equals the global Cliente. The fields copied further
            ' down come from the first row only.
            Dim DtClientes As DataTable = cnn.Leer("Clientes", "Clave", Cliente, Conexion, "", "", "", "", "")
            Dim FACTURARA As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FACTURARA", False)


            ' With FACTURARA on, the branch data comes from the original client. The invoice
            ' itself may go to another client, found by exact NOMBRE match against this client's
            ' FACTURARA value.
            If FACTURARA Then
                NombreSucursal = DtClientes.Rows(0)("NOMBRE")
                DireccionSucursal = DtClientes.Rows(0)("CALLE") & " #" & DtClientes.Rows(0)("NO_EXT")
                CiudadSucursal = DtClientes.Rows(0)("LOCALIDAD")
                CPSucursal = DtClientes.Rows(0)("CP")
                Dim nombreFacturarA As String = DtClientes.Rows(0)("FACTURARA")
                If nombreFacturarA <> "" Then
                    Dim cmdFacturarA As New SqlCommand("SELECT * FROM CLIENTES WHERE NOMBRE=@NOMBRE", Conexion)
                    cmdFacturarA.Parameters.AddWithValue("@NOMBRE", nombreFacturarA)
                    ' DtClientes is replaced by the query result. If no client matches, the table
                    ' is empty, a message is shown and the client fields below stay blank.
                    DtClientes = New DataTable
                    Dim daFacturarA As New SqlDataAdapter(cmdFacturarA)
                    daFacturarA.Fill(DtClientes)
                    If DtClientes.Rows.Count > 0 Then
                        ' Cliente is switched globally to the billed client's CLAVE, so later code
                        ' that reads Cliente sees the FACTURARA client.
                        Cliente = DtClientes.Rows(0)("CLAVE")
                    Else
                        Mensaje.Mensaje("No se encontro el registro del cliente FacturarA", nombreFacturarA, True, False, True)
                    End If
                End If
            End If
            Conexion.Close()

            If DtClientes.Rows.Count > 0 Then
                Dim dRow As DataRow = DtClientes.Rows(0)
                txtNombreCliente.Texto = dRow("NOMBRE")
                txtRFCCliente.Texto = dRow("RFC")
                txtCalleCliente.Texto = dRow("CALLE")
                txtColoniaCliente.Texto = dRow("COLONIA")
                txtCPCliente.Texto = dRow("CP")
                txtNoExtCliente.Texto = dRow("NO_EXT")
                txtNoIntCliente.Texto = dRow("NO_INT")
                txtLocalidadCliente.Texto = dRow("LOCALIDAD")
                txtMunicipioCliente.Texto = dRow("MUNICIPIO")
                txtEstadoCliente.Texto = dRow("ESTADO")
                txtPaisCliente.Texto = dRow("PAIS")
                txtReferenciaCliente.Texto = dRow("Referencia")
                txtEmailCliente.Texto = dRow("EMAIL")
                ' Only REGIMEN is checked for DBNull. When present it is stored in RegimenCliente
                ' and resolved by BuscaRegimen.
                If dRow("REGIMEN") IsNot DBNull.Value Then
                    RegimenCliente = dRow("REGIMEN")
                    BuscaRegimen()
                Else
                    txtRegimenCliente.Texto = ""
                End If

            End If

            ' These are the default QR settings: the second error-correction level, pixel scale 4,
            ' and colors from the colorFondoQR and colorQR values.
            lsNivelCorreccion.SelectedIndex = 1
            txtEscalaPixel.Text = 4
            pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
            pColorQR.BackColor = Color.FromArgb(colorQR)

            ' The four SAT columns are added to dtPartidas before binding. The loop below writes
            ' CLAVEPRODSERV and CLAVEUNIDAD into them, and Refrescar checks all four.
            dtPartidas.Columns.Add("CLAVEPRODSERV")
            dtPartidas.Columns.Add("DESCRIPCIONSAT")
            dtPartidas.Columns.Add("CLAVEUNIDAD")
            dtPartidas.Columns.Add("UNIDADSAT")

            gridPartidas.DataSource = dtPartidas
            gridPartidas.Refresh()

            ' Only egreso documents show the related-UUID and relation controls. The UUID text is
            ' filled in either way.
            If TipoComprobante = tipoTimbrado.egreso Then
                txtUUIDRelacion.Visible = True
                lblUUIDRelacion.Visible = True
                lblRelacion.Visible = True
                cboRelacion.Visible = True
            End If
            txtUUIDRelacion.Texto = UUID


            Dim Subtotal As Double
            Dim Descuento As Double
            Dim subDTotal As Double
            Dim porcentajeIVA As Double
            Dim IVA As Double
            Dim IEPS As Double
            Dim Total As Double
            Dim descuentoCapturado As Boolean

            Dim subTotalGeneral As Double
            Dim precioSinIEPS As Double
            Dim subTotalPartida As Double
            Dim preciosinDescuento As Double
            Dim descuentoPartida As Double

            Dim sumaSubtotal As Double
            Dim sumaIVA As Double
            Dim ClaveProducto As String
            Dim Complemento As tComplemento


            sumaSubtotal = 0
            sumaIVA = 0
            Total = 0

            descuentoCapturado = False

            ' A period invoice locks USO to the last item in the combo and locks payment to a
            ' single payment.
            If varFacturaPeriodo Then
                lblMostrador.Visible = True
                cboUSOCFDI.SelectedIndex = cboUSOCFDI.Items.Count - 1
                cboUSOCFDI.Enabled = False

                optUnaSola.Checked = True
                optUnaSola.Enabled = False
                optParcialidades.Checked = False
                optParcialidades.Enabled = False

            End If

            ' The flag is cleared here, so the locks apply to this load only.
            varFacturaPeriodo = False

            For registro As Integer = 0 To gridPartidas.Rows.Count - 1

                ' CODIGO "CONSUMO" rows get fixed SAT keys. All other codes are looked up through
                ' DameComplemento.
                If gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, registro).Value = "CONSUMO" Then
                    Complemento.CLAVEPRODSERV = "01010101"
                    Complemento.CLAVEUNIDAD = "ACT"
                Else
                    Complemento = DameComplemento(gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, registro).Value)
                End If

                gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, registro).Value = Complemento.CLAVEPRODSERV
                gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, registro).Value = Complemento.CLAVEUNIDAD

                If gridPartidas("CODIGO", registro).Value = "7501026026577" Then Beep()
                ' IEPS and then IVA are removed from the net price, each step passed through
                ' Trunca at 4 places. For example, PRECIONETO 116 with %IEPS 0 and %IVA 16 gives a
                ' subDTotal of about 100.
                precioSinIEPS = Trunca(gridPartidas.Item(gridPartidas.Columns("PRECIONETO").Index, registro).Value, 4)
                precioSinIEPS = Trunca(precioSinIEPS / (1 + (gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, registro).Value / 100)), 4)
                subDTotal = Trunca(precioSinIEPS / (1 + (gridPartidas.Item(gridPartidas.Columns("%IVA").Index, registro).Value) / 100), 4)
                gridPartidas.Item(gridPartidas.Columns("PRECIOSINIMP").Index, registro).Value = subDTotal

                ' The first branch handles a percentage discount with no amount. For example, a
                ' price of 100 with 10% off and CANTIDAD 2 gives PRECIOCONDESC 90, SUBTOTAL 200
                ' and DESCTO 200 - 180 = 20.
                If gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, registro).Value > 0 And gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, registro).Value = 0 Then

                    preciosinDescuento = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, registro).Value

                    preciosinDescuento = subDTotal * (1 - (preciosinDescuento / 100))
                    preciosinDescuento = Trunca(preciosinDescuento, 4)
                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, registro).Value = preciosinDescuento

                    subTotalPartida = Trunca(subDTotal * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, registro).Value, 4)
                    gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, registro).Value = subTotalPartida
                    subTotalGeneral = subTotalGeneral + Trunca(subTotalPartida, 4)


                    ''''''''''''''''''''''''''''20146'''''''''''''''
                    descuentoPartida = subTotalPartida - (preciosinDescuento * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, registro).Value)



                    descuentoPartida = Trunca(descuentoPartida, 4)
                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, registro).Value = descuentoPartida

                ElseIf gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, registro).Value = 0 And gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, registro).Value > 0 Then
                    preciosinDescuento = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, registro).Value

                    preciosinDescuento = subDTotal * (1 - (preciosinDescuento / 100))
                    preciosinDescuento = Trunca(preciosinDescuento, 4)

                    subTotalPartida = Trunca(subDTotal * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, registro).Value, 4)

                    ' The captured DESCTO includes IVA, so it is divided by 1 + %IVA/100. For
                    ' example, 23.2 at 16% becomes 20, spread over CANTIDAD 2 as 10 per unit,
                    ' giving a unit price of 100 - 10 = 90.
                    Dim descuentoSinIVA As Double = Trunca(gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, registro).Value / (1 + (gridPartidas.Item(gridPartidas.Columns("%IVA").Index, registro).Value / 100)), 4)

                    ' subDTotal is reused here as the discounted unit price, so the SUBTOTAL
                    ' written below is still the pre-discount figure computed above.
                    subDTotal = preciosinDescuento - (descuentoSinIVA / gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, registro).Value)

                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, registro).Value = subDTotal
                    gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, registro).Value = subTotalPartida
                    subTotalGeneral = subTotalGeneral + Trunca(subTotalPartida, 4)

                    ''''''''''''''''''''''''''''20146'''''''''''''''
                    descuentoPartida = subTotalPartida - (subDTotal * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, registro).Value)
                    ' Abs keeps the discount positive. With the numbers above it is |200 - 180| =
                    ' 20.
                    descuentoPartida = Math.Abs(descuentoPartida)


                    descuentoPartida = Trunca(descuentoPartida, 4)
                    ' DESCTO is replaced by the amount without the line's VAT, so the grid shows
                    ' the reduced figure and not the captured one.
                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, registro).Value = descuentoSinIVA

                Else

                    ' This branch runs when both %DESCTO and DESCTO are zero, which gives a zero
                    ' discount. It also runs when both are positive, in which case the percentage
                    ' wins and DESCTO is overwritten.
                    preciosinDescuento = gridPartidas.Item(gridPartidas.Columns("%DESCTO").Index, registro).Value

                    preciosinDescuento = subDTotal * (1 - (preciosinDescuento / 100))
                    preciosinDescuento = Trunca(preciosinDescuento, 4)
                    gridPartidas.Item(gridPartidas.Columns("PRECIOCONDESC").Index, registro).Value = preciosinDescuento

                    subTotalPartida = Trunca(subDTotal * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, registro).Value, 4)
                    gridPartidas.Item(gridPartidas.Columns("SUBTOTAL").Index, registro).Value = subTotalPartida
                    subTotalGeneral = subTotalGeneral + Trunca(subTotalPartida, 4)

                    ''''''''''''''''''''''''''''20146'''''''''''''''
                    descuentoPartida = subTotalPartida - (preciosinDescuento * gridPartidas.Item(gridPartidas.Columns("CANTIDAD").Index, registro).Value)
                    descuentoPartida = Trunca(descuentoPartida, 4)
                    gridPartidas.Item(gridPartidas.Columns("DESCTO").Index, registro).Value = descuentoPartida
                End If


                ' Subtotal accumulates the pre-discount amounts. subTotalPartida then becomes the
                ' net base for the line's taxes.
                Subtotal = Subtotal + subTotalPartida
                subTotalPartida = subTotalPartida - descuentoPartida

                Descuento = Descuento + Trunca(descuentoPartida, 4)

                ' IEPS is charged on the net line amount. IVA is then charged on the net plus
                ' IEPS, so IEPS is part of the IVA base.
                IEPS = Trunca((subTotalPartida * gridPartidas.Item(gridPartidas.Columns("%IEPS").Index, registro).Value) / 100, 4)
                subTotalPartida = subTotalPartida
                ' Continuing the 10% example: a net of 180 at 16% IVA gives 28.8, so TOTAL is
                ' 208.8 when IEPS is 0.
                IVA = Trunca(((subTotalPartida + IEPS) * gridPartidas.Item(gridPartidas.Columns("%IVA").Index, registro).Value) / 100, 4)

                gridPartidas.Item(gridPartidas.Columns("IEPS").Index, registro).Value = IEPS
                gridPartidas.Item(gridPartidas.Columns("IVA").Index, registro).Value = IVA
                gridPartidas.Item(gridPartidas.Columns("TOTAL").Index, registro).Value = Trunca(subTotalPartida + IEPS + IVA, 4)

                gridPartidas.Item(gridPartidas.Columns("IVA").Index, registro).Value = IVA


                sumaSubtotal = sumaSubtotal + Trunca(subTotalPartida, 4)
                ' Despite its name, porcentajeIVA accumulates IEPS amounts. It feeds txtIEPS and
                ' both grand totals.
                porcentajeIVA = porcentajeIVA + Trunca(IEPS, 4)
                sumaIVA = sumaIVA + Trunca(IVA, 4)
            Next

            Total = sumaSubtotal + sumaIVA + porcentajeIVA
            txtSubTotalAntes.Valor = Trunca(subTotalGeneral, 2)
            txtDescuento.Valor = Trunca(Descuento, 2)
            txtSubtotal.Valor = Trunca(sumaSubtotal, 2)
            txtIEPS.Valor = Trunca(porcentajeIVA, 2)
            txtIVA.Valor = Trunca(sumaIVA, 2)

            ' Val turns the retention values into numbers. A non-numeric value becomes 0.
            txtRetencionISR.Valor = Val(RetencionISR)
            txtRetencionIVA.Valor = Val(RetencionIVA)
            txtPRetIVA.Valor = Val(PRetencionIVA)
            txtPRetISR.Valor = Val(PRetencionISR)

            ' If either retention percentage is positive, both retention labels turn red.
            If txtPRetISR.Valor > 0 Or txtPRetIVA.Valor > 0 Then
                lblPRetISR.ForeColor = Color.Red
                lblPRetIVA.ForeColor = Color.Red
            End If

            ' The displayed total is the pre-discount subtotal minus discount, plus IVA and IEPS,
            ' minus both retentions, cut to 2 places.
            txtTotal.Valor = Trunca(subTotalGeneral - Descuento + sumaIVA + porcentajeIVA - RetencionISR - RetencionIVA, 2)


            ' When ColumnasGrid returns False, payment form, USO and Aceptar are disabled, so the
            ' invoice cannot be accepted from this form.
            If Not ColumnasGrid() Then
                cboForma.Enabled = False       ''20171018
                cboUSOCFDI.Enabled = False
                btnAceptar.Enabled = False
            End If

            ' Timer2 starts only at the end of a successful new-invoice load.
            Timer2.Enabled = True

            Me.Cursor = Cursors.Default

        Else
            lblMensaje.Visible = False
            txtMensaje.Visible = False
            VerCFDI()
            Me.Cursor = Cursors.Default
        End If


    End Sub


    ''' <summary>
    ''' Paints a row in color "#ff9999" when any of its four SAT fields is empty. Rows that were
    ''' already painted are not reset by this method.
    ''' </summary>
    Public Sub Refrescar()
        For registro As Integer = 0 To gridPartidas.Rows.Count - 1
            If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, registro).Value = "" Or gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, registro).Value = "" Or gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, registro).Value = "" Or gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, registro).Value = "" Then
                gridPartidas.Rows(registro).DefaultCellStyle.BackColor = ConvertToRbg("#ff9999")
            End If
        Next
        gridPartidas.Refresh()

    End Sub

End Class
