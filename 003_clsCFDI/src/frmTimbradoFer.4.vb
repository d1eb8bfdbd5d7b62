' Loads a stored invoice and its line items into the form for read-only viewing, and turns the
' grid's line items into invoice concepts with their transfer taxes. VerCFDI looks up the invoice
' row in CFDI by the form's Serie and Folio and copies its fields into the controls. It then uses
' the row's ID to load the CFDI_PART items into gridPartidas. Revision walks gridPartidas row by
' row, adding each item and its IEPS and IVA taxes to factura, then adds one summary tax entry per
' rate used. Revision reads grid columns named UMEDIDA, PRECIOSINIMP, SUBTOTAL, IEPS, IVA, DESCTO
' and %IEPS, so the grid must carry those columns when it runs.
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports QuasaRo
Partial Public Class frmTimbradoFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the controls from the stored invoice and disables editing, so the form only shows the
    ''' invoice and allows printing.
    ''' </summary>
    Private Sub VerCFDI()
        Dim clsConn As New clsConexiones.clsConexiones

        Dim connLocal As New SqlClient.SqlConnection
        Dim tblLocal As New DataTable
        Dim renglon As DataRow
        Dim strSQLLocal As String
        Dim FechaR As Date
        Dim IDCFDI As Long

        ' The connection opened here is reused for both queries and is closed in the Finally
        ' block, even when a query or a field read throws.
        clsConn.Conexion(connLocal)
        Try
        ' Quotes in the series are doubled so they stay inside the SQL literal. Val turns the
        ' folio into a number, so "12abc" becomes 12 and non-numeric text becomes 0.
        tblLocal = clsConn.LeerSQL("SELECT * FROM CFDI WHERE SERIE='" & Replace(Serie, "'", "''") & "' AND FOLIO=" & Val(Folio), sqlConn:=connLocal)
        ' When no invoice matches, Rows(0) throws. There is no Catch here, so the exception
        ' reaches the caller after Finally closes the connection.
        renglon = tblLocal.Rows(0)
        ' Any value other than "ingreso" selects the second document type.
        If renglon("TipoComprobante") = "ingreso" Then
            cboTipoDocto.SelectedIndex = 0
        Else
            cboTipoDocto.SelectedIndex = 1
        End If

        ' LIBRENUM1 is read as the exchange rate only for USD invoices; for other currencies the
        ' exchange rate box is left unchanged.
        If renglon("MONEDA") = "USD" Then
            cboMoneda.SelectedIndex = 1
            Me.txtTipoCambio.Valor = renglon("LIBRENUM1")
        Else
            cboMoneda.SelectedIndex = 0
        End If
        cboMoneda.Enabled = False
        txtTipoCambio.Enabled = False
        txtSerie.Texto = renglon("SERIE")
        txtFolio.Texto = renglon("FOLIO")
        txtFecha.Texto = renglon("FECHAHORA")
        txtCondicionesPago.Texto = renglon("CONDICIONESPAGO")
        txtCondicionesPago.Enabled = False

        optUnaSola.Enabled = False
        optParcialidades.Enabled = False


        txtSubTotalAntes.Valor = renglon("SUBTOTALAD")
        txtDescuento.Valor = renglon("IMPORTEDESC")
        txtIVA.Valor = renglon("IVA")
        txtTotal.Valor = renglon("TOTAL")
        ' The subtotal is derived rather than read, e.g. SUBTOTALAD 1000 minus IMPORTEDESC 50
        ' shows 950.
        txtSubtotal.Valor = txtSubTotalAntes.Valor - txtDescuento.Valor

        'Datos Fiscales del cliente

        txtRFCCliente.Texto = renglon("RECEPRFC")
        txtNombreCliente.Texto = renglon("RECEPNOMBRE")
        txtCalleCliente.Texto = renglon("RECEPCALLE")
        txtNoExtCliente.Texto = renglon("RECEPNUMEXT")
        txtNoIntCliente.Texto = renglon("RECEPNUMINT")
        txtColoniaCliente.Texto = renglon("RECEPCOLONIA")
        txtLocalidadCliente.Texto = renglon("RECEPLOCALIDAD")
        txtReferenciaCliente.Texto = renglon("RECEPREFERENCIA")
        txtMunicipioCliente.Texto = renglon("RECEPMUNICIPIO")
        txtEstadoCliente.Texto = renglon("RECEPESTADO")
        txtCPCliente.Texto = renglon("RECEPCODPOS")
        ' The list is replaced by the single stored description so the combo shows exactly what
        ' was saved, then it is locked.
        cboUSOCFDI.Items.Clear()
        cboUSOCFDI.Items.Add(renglon("DESCRIPCIONUSOCFDI"))
        cboUSOCFDI.SelectedIndex = 0
        cboUSOCFDI.Enabled = False

        cboForma.Items.Clear()
        cboForma.Items.Add(renglon("FORMAPAGO"))
        cboForma.SelectedIndex = 0
        cboForma.Enabled = False

        ' InStr returns the 1-based position of the text, so any match selects single payment and
        ' no match selects installments.
        If InStr(renglon("METODOPAGO"), "una sola exhibición") > 0 Then
            optUnaSola.Checked = True
        Else
            optParcialidades.Checked = True
        End If

        ' Issuing-place fields are filled only when the checkbox is already checked; otherwise
        ' those boxes keep their current contents.
        If chkExpedicion.Checked = True Then

            txtCalleEmision.Texto = renglon("EXPIDECALLE")
            txtNoExteriorEmision.Texto = renglon("EXPIDENUMEXT")
            txtNoInteriorEmision.Texto = renglon("EXPIDENUMINT")
            txtColoniaEmision.Texto = renglon("EXPIDECOLONIA")
            txtLocalidadEmision.Texto = renglon("EXPIDELOCALIDAD")
            txtReferenciaEmision.Texto = renglon("EXPIDEREFERENCIA")
            txtMunicipioEmision.Texto = renglon("EXPIDEMUNICIPIO")
            txtEstadoEmision.Texto = renglon("EXPIDEESTADO")
            txtCPEmision.Texto = renglon("EXPIDECODPOS")
        End If

        txtRFC.Texto = renglon("EMISORRFC")
        txtNombreRazon.Texto = renglon("EMISORNOMBRE")
        txtCalle.Texto = renglon("EMISORCALLE")
        txtNoExterior.Texto = renglon("EMISORNUMEXT")
        txtNoInterior.Texto = renglon("EMISORNUMINT")
        txtColonia.Texto = renglon("EMISORCOLONIA")
        txtLocalidad.Texto = renglon("EMISORLOCALIDAD")
        txtReferencia.Texto = renglon("EMISORREFERENCIA")
        txtMunicipio.Texto = renglon("EMISORMUNICIPIO")
        txtEstado.Texto = renglon("EMISORESTADO")
        txtCP.Texto = renglon("EMISORCODPOS")
        txtCtaPago.Texto = renglon("CTAPAGO")

        ' The invoice ID is kept to select its line items below.
        IDCFDI = renglon("ID")


        txtUUID.Text = renglon("UUID")

        ' The seal and the issue date go into form-level fields rather than controls. The date is
        ' formatted as eight digits: year, month, day.
        strSelloCFD = renglon("SELLOCFD")
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        txtCtaPago.Enabled = False
        FechaR = renglon("FECHA")
        FechaEmisionTimbrado = FechaR.ToString("yyyyMMdd")

        lblMensaje.Visible = False

        ' A STATUS of 0 marks the invoice as cancelled and shows a red banner.
        If renglon("STATUS") = 0 Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If
        ' Items are sorted by their own ID, which keeps the order in which they were stored.
        strSQLLocal = "SELECT " _
                    & "    TOP (100) PERCENT CANTIDAD, UNIDAD, CODIGO,  DESCRIPCION, PRECIOUNISD, IMPORTESD, PRECIOUNICD, IMPORTECD, PORC_IVA, PORC_IEPS, CLAVEPRODSERV, CLAVEUNIDAD " _
                    & "FROM CFDI_PART " _
                    & " WHERE IDCFDI = " & IDCFDI _
                    & " ORDER BY ID"

        tblLocal = clsConn.LeerSQL(strSQLLocal, sqlConn:=connLocal)

        ' Binding the table replaces whatever the grid showed before with this invoice's items.
        gridPartidas.DataSource = tblLocal
        gridPartidas.Refresh()

        connLocal.Close()
        btnCancelarsat.Visible = True
        Finally
            connLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after every row has been handled and the summary taxes added. A missing
    ''' key returns False after showing a message. So does any exception, which is caught and shown
    ''' in a message.
    ''' </summary>
    Private Function Revision() As Boolean
        Dim strCantidad As String, strClaveProdServ As String, strClaveUnidad As String, strCodigo As String, strUnidad As String, strDescr As String
        Dim strPrecio As String, strSubtotal As String, strIEPS As String, strIVA As String, strDescuento As String, strBase As String
        Dim noIVA0 As Boolean, siIVA As Boolean, siIEPS3 As Boolean
        Dim intCol As Integer
        Dim iFin As Long
        Dim comprobanteConcepto As Cfdv33.ComprobanteConcepto
        Dim ieps3 As Double
        Dim ieps6 As Double
        Dim ieps8 As Double
        Revision = False
        Try
            ' With an empty grid iFin is -1, so the loop does not run, no flags are set and the
            ' function returns True without adding anything.
            iFin = gridPartidas.Rows.Count - 1
            noIVA0 = False
            siIVA = False
            siIEPS3 = False
            ieps3 = 0
            ieps6 = 0
            ieps8 = 0
            For intCol = 0 To iFin
                strCodigo = gridPartidas(gridPartidas.Columns("CODIGO").Index, intCol).Value
                strDescr = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, intCol).Value

                ' The product and unit keys are checked for DBNull before being read into strings.
                If gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, intCol).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & strCodigo & ", " & strDescr & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If
                If gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, intCol).Value Is DBNull.Value Then
                    MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & strCodigo & ", " & strDescr & vbCrLf & "No es posible continuar")
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If

                strClaveProdServ = gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, intCol).Value
                strClaveUnidad = gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, intCol).Value

                ' Amounts are truncated to two decimals rather than rounded before being passed on
                ' as strings.
                strCantidad = modCFDI.Trunca(gridPartidas(gridPartidas.Columns("CANTIDAD").Index, intCol).Value, 2)
                strUnidad = gridPartidas(gridPartidas.Columns("UMEDIDA").Index, intCol).Value
                strDescr = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, intCol).Value
                strPrecio = Trunca(gridPartidas(gridPartidas.Columns("PRECIOSINIMP").Index, intCol).Value, 2)
                strSubtotal = Trunca(gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, intCol).Value, 2)
                strIEPS = Trunca(gridPartidas(gridPartidas.Columns("IEPS").Index, intCol).Value, 2)
                strIVA = Trunca(gridPartidas(gridPartidas.Columns("IVA").Index, intCol).Value, 2)
                strDescuento = Trunca(gridPartidas(gridPartidas.Columns("DESCTO").Index, intCol).Value, 2)
                ' The discounted base is computed as a number and stored as text, e.g. SUBTOTAL
                ' 100.00 minus DESCTO 10.00 gives 90.
                strBase = Trunca(gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, intCol).Value, 2) - Trunca(gridPartidas(gridPartidas.Columns("DESCTO").Index, intCol).Value, 2)

                ' A zero discount is passed as Nothing rather than "0".
                If Val(strDescuento) = 0 Then
                    strDescuento = Nothing
                End If

                If strCodigo = "11" Then
                    Beep()
                End If
                ' Rows whose truncated quantity or price is exactly "0" are skipped, with no
                ' concept or tax added.
                If strCantidad = "0" Or strPrecio = "0" Then
                    GoTo SiguienteRenglon
                End If

                ' For period invoices the code comes from DameFolio applied to the description,
                ' the description becomes "Venta" and no unit is sent.
                If varFacturaPeriodo Then
                    strCodigo = DameFolio(gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, intCol).Value)
                    strDescr = "Venta"
                    strUnidad = Nothing
                End If

                ' The returned concept is the object that the row's taxes below are attached to.
                comprobanteConcepto = factura.P05ConceptosAgregar(strClaveProdServ, strCodigo, strCantidad, strClaveUnidad, strUnidad, strDescr, strPrecio, strSubtotal, strDescuento)

                ' IEPS is recorded only for rates 3, 6 and 8; another rate still sets siIEPS3 but
                ' adds no tax.
                If Val(strIEPS) > 0 Then
                    siIEPS3 = True
                    If gridPartidas(gridPartidas.Columns("%IEPS").Index, intCol).Value = 3 Then
                        factura.P05ConceptoAgregarImpuestoTraslado(strBase, "003", "Tasa", "0.030000", strIEPS, comprobanteConcepto)
                        ieps3 = ieps3 + strIEPS
                    ElseIf gridPartidas(gridPartidas.Columns("%IEPS").Index, intCol).Value = 6 Then
                        factura.P05ConceptoAgregarImpuestoTraslado(strBase, "003", "Tasa", "0.060000", strIEPS, comprobanteConcepto)
                        ieps6 = ieps6 + strIEPS
                    ElseIf gridPartidas(gridPartidas.Columns("%IEPS").Index, intCol).Value = 8 Then
                        factura.P05ConceptoAgregarImpuestoTraslado(strBase, "003", "Tasa", "0.080000", strIEPS, comprobanteConcepto)
                        ieps8 = ieps8 + strIEPS
                    End If
                End If
                ' The IVA base adds the IEPS to the discounted base. For example, subtotal 100.00,
                ' discount 10.00 and IEPS 2.70 give an IEPS base of 90 and an IVA base of 92.7.
                strBase = Trunca(gridPartidas(gridPartidas.Columns("SUBTOTAL").Index, intCol).Value, 2) - Trunca(gridPartidas(gridPartidas.Columns("DESCTO").Index, intCol).Value, 2) + Trunca(gridPartidas(gridPartidas.Columns("IEPS").Index, intCol).Value, 2)
                If Val(strIVA) > 0 Then
                    siIVA = True
                    factura.P05ConceptoAgregarImpuestoTraslado(strBase, "002", "Tasa", "0.160000", strIVA, comprobanteConcepto)
                Else
                    noIVA0 = True
                    ' Rows without IVA still get a 0% IVA transfer with a zero amount.
                    factura.P05ConceptoAgregarImpuestoTraslado(strBase, "002", "Tasa", "0.000000", "0.00", comprobanteConcepto)
                End If


SiguienteRenglon:
            Next intCol

            ' The 16% summary uses the form's IVA total, while the IEPS summaries use the per-rate
            ' sums collected in the loop.
            If siIVA Then factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.160000", FormaTEO(txtIVA.Valor))
            If noIVA0 Then factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.000000", FormaTEO(0))
            If siIEPS3 Then
                If ieps3 > 0 Then factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.030000", FormaTEO(ieps3))
                If ieps6 > 0 Then factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.060000", FormaTEO(ieps6))
                If ieps8 > 0 Then factura.P06ImpuestosTrasladosAgregar("003", "Tasa", "0.080000", FormaTEO(ieps8))
            End If

            ' Reached only after all rows were processed without an early exit or exception.
            Revision = True


        Catch ex As Exception ' se provocó un error
            ' Any exception is shown to the user and the function returns False, since Revision
            ' was set to False at the start.
            MsgBox(Err.Description)
        End Try
    End Function

End Class
