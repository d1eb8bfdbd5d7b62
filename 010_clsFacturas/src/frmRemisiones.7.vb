' Saves a remisión (delivery note) when the user presses Aceptar, then locks the form. The handler
' first checks the document type, the customer, the salesperson, that there are lines, and the
' credit limit. It then asks for the payment form, and optionally the payment breakdown, and drops
' incomplete grid rows. Every database write then runs in one SqlTransaction on one connection:
' the folio increment, inventory exits, the header and line tables, income, the updates to source
' lines and the customer charge. Any exception rolls all of it back. After the commit, it reports
' the result, makes the grid read-only and can mark a linked order with status 'E'.
Imports clsClientes.clsClientes
Imports clsFiltroVistas.clsFiltro
Imports System.Data.SqlClient
Imports clsMensaje.clsMensaje
Imports clsFormasPago.clsFormasPago
Imports clsCrypto.clsCrypto
Imports clsClientes
Imports ReportesImpresiones
Imports clsDocto.clsDocto
Imports clsInventario.clsInventario
Imports clsCrearTablas.clsCrearTablas
Imports clsFacturas.modFacturas
Imports clsFacturas.AyudaClientes
Imports clsFacturas.PuntoVenta
Imports clsCalculos.clsCalculos
Imports clsReportesFacturas.clsReportesFacturas
Imports clsAccesos
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsTermica80
Imports clsReportesCxC.clsReportesCxC
Imports clsConexiones.clsConexiones

Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Dim cantidad As Double
        Dim clave As String
        Dim descripcion As String

        ' SelectedIndex is -1 when nothing is chosen, so a document type must be picked before
        ' anything is saved.
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If

        ' The customer is judged by the name box, not the code box, so a code that resolved to no
        ' name is rejected.
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        ' A missing salesperson only matters when that field is visible, and the user may still
        ' choose to go on without one.
        If txtVendedor.Visible And txtVendedor.Texto = "" Then
            Dim acc_val As MsgBoxResult
            acc_val = MsgBox("No has especificado el vendedor del documento." & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If acc_val = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Dim i As Integer
        ' Looks for the first row whose description is not empty; when no row has one, the For
        ' loop ends with i equal to Rows.Count.
        For i = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value <> "" Then
                Exit For
            End If
        Next

        ' Example: with three rows and all descriptions blank, i ends at 3, which equals Count, so
        ' saving stops. The message depends on whether the total is zero.
        If i = Grid.Rows.Count Then
            If txtTotal.Valor = 0 Then
                Mensaje.Mensaje("No puedes realizar una remisión en 0.", "", True, False, True)
                Exit Sub
            Else
                Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
                Exit Sub
            End If
        End If

        If Me.panelCredito.Visible Then
            ' txtMontoMax is compared with the sale total only while the credit panel is shown,
            ' and going over it only asks for confirmation; it does not block the sale.
            If txtTotal.Valor > txtMontoMax.Valor Then
                Dim q As MsgBoxResult
                q = MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & Chr(13) & "¿Deseas continuar?", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If q = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        Dim Contado As String = "CONTADO"
        ' PAGOFACT in the DATOS section of Conf.ini, defaulting to False, decides whether a cash
        ' sale also opens the payment breakdown dialog.
        Dim PagoFact As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOFACT", False)
        Dim RegistraIngreso As Boolean = False
        Dim dtTempIngresos As New DataTable

        ' Only a customer labelled as a credit customer, with AfectaCxC already on, gets a payment
        ' dialog that offers credit.
        If (AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO") Then
            Dim fpr As New frmFormaPago
            fpr.CreditoPermitido = True
            fpr.DesctoContado = 0
            fpr.Total = txtTotal.Valor
            fpr.lblDocumento.Text = cboDocumento.Text
            fpr.ShowDialog()
            fpr.Dispose()
            ' The dialog's results are read after it has closed: credit marks the sale as a
            ' receivable, cash may open the breakdown, and neither ends the save.
            If fpr.Credito = True Then
                AfectaCxC = True
                Contado = "CREDITO"
            ElseIf fpr.Contado Then
                Contado = "CONTADO"
                If PagoFact = True Then
                    FPag = New frmFPago
                    FPag.TotalaPagar = txtTotal.Valor
                    ' The payment reference joins NotaActual and the folio shown now, which can
                    ' still change when the folio is incremented later.
                    FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                    FPag.ShowDialog()
                    ' Cancelling the breakdown while choosing credit turns the sale into credit.
                    ' Cancelling otherwise aborts the save. Accepting keeps the income table for
                    ' the transaction and clears AfectaCxC so no receivable is charged.
                    If FPag.Ok = False And FPag.Credito = True Then
                        AfectaCxC = True
                        Contado = "CREDITO"
                    ElseIf FPag.Ok = False Then
                        Exit Sub
                    Else
                        dtTempIngresos = FPag.dtIng
                        RegistraIngreso = True
                        AfectaCxC = False
                    End If
                End If

            ElseIf fpr.Contado = False And fpr.Credito = False Then
                Exit Sub
            End If

            fpr = Nothing

        Else
            ' For a cash customer the dialog is opened with credit not allowed.
            Dim fpr As New frmFormaPago
            fpr.lblDocumento.Text = cboDocumento.Text
            fpr.CreditoPermitido = False
            fpr.DesctoContado = 0
            fpr.Total = txtTotal.Valor
            fpr.ShowDialog()
            fpr.Dispose()
            ' A credit answer here leaves Contado at its starting value of "CONTADO".
            If fpr.Credito = True Then
            ElseIf fpr.Contado Then
                Contado = "CONTADO"
                If PagoFact = True Then
                    FPag = New frmFPago
                    FPag.TotalaPagar = txtTotal.Valor
                    FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                    FPag.ShowDialog()
                    If FPag.Ok = False And FPag.Credito = True Then
                        AfectaCxC = True
                        Contado = "CREDITO"
                    ElseIf FPag.Ok = False Then
                        Exit Sub
                    Else
                        dtTempIngresos = FPag.dtIng
                        RegistraIngreso = True
                        AfectaCxC = False
                    End If
                End If

            ElseIf fpr.Contado = False And fpr.Credito = False Then
                Exit Sub
            End If
            fpr = Nothing
            ' After this line Contado is always either "CREDITO" or "CONTADO".
            If Contado <> "CREDITO" Then Contado = "CONTADO"
        End If

        ' Stops one row short of the end, so the last grid row, which is the entry row while the
        ' grid allows adding rows, is not checked.
        For i = 0 To Grid.Rows.Count - 2
            ' An empty %IVA cell is set to 0 so later tax math and PrecioMENOSIVA get a number.
            If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("%IVA").Index, i).Value = 0
            End If

            If Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value Is System.DBNull.Value Then
                cantidad = 0
            Else
                cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
            End If

            If Grid.Item(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then
                clave = ""
            Else
                clave = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            End If

            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value Is Nothing Then
                descripcion = ""
            Else
                descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
            End If

            ' A line counts as complete only with a quantity above zero, a code and a description.
            If (cantidad > 0 And clave.Length > 0 And descripcion.Length > 0) Then

            Else
                ' Only the first incomplete row is removed and the save ends there, so the user
                ' has to press Aceptar again to continue.
                Grid.Rows.RemoveAt(i)
                Grid.Refresh()
                Exit Sub
            End If

        Next

        Me.Cursor = Cursors.WaitCursor
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cn As New SqlConnection
        ' If no connection can be opened, the save stops silently after restoring the cursor.
        If Conn.Conexion(Cn) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim t As SqlTransaction
        ' Every later database call receives Cn and t, so one Commit or Rollback covers the folio,
        ' inventory, document, income and charge writes.
        t = Cn.BeginTransaction("COMPRA")
        ' Keeps the folio shown before the increment; after the commit it is compared with the new
        ' one to tell the user if it changed.
        Dim FOLIO As Long = Val(txtFolio.Texto)
        Dim mensaje_err As String = ""
        Try
            Dim nfolio As Long


            'Incementamos el folio
            nfolio = Conn.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.REMISION, Concepto, CInt(txtFolio.Texto), Cn, t)
            ' The folio returned inside the transaction replaces the one shown, and every later
            ' write takes its folio from this box.
            txtFolio.Texto = nfolio
            Dim mini As New clsMinv.clsMinv
            If gloAfectarInventario = True Then
                ' Inventory lines are collected only when gloAfectarInventario is on; cost-update
                ' flags come from AfectaCtoPromedio and AfectaUltCosto.
                mini.Inicializa(False, True)
                mini.CostoPromedio = AfectaCtoPromedio
                mini.UltimoCosto = AfectaUltCosto

                For i = 0 To Grid.Rows.Count - 2
                    Dim codigoProducto As String = Grid.Item(Grid.Columns("CODIGO").Index, i).Value

                    Dim precio_venta_neto As Double

                    ' Picks the net selling price for each line. Policy "K" uses PrecioPolitica
                    ' refined by PrecioRealPoliticaKitts against the grid price. Policy "$" uses
                    ' the PP column. Any other policy uses PREC_DESC. With no policy, PRECIO is
                    ' used.
                    If (Not Grid.Item(Grid.Columns("POLITICA").Index, i).Value Is System.DBNull.Value) Then
                        If Grid.Item(Grid.Columns("POLITICA").Index, i).Value = "K" Then
                            precio_venta_neto = PrecioPolitica(codigoProducto)
                            precio_venta_neto = PrecioRealPoliticaKitts(codigoProducto, precio_venta_neto, Grid.Item(Grid.Columns("PRECIO").Index, i).Value)

                        ElseIf Grid.Item(Grid.Columns("POLITICA").Index, i).Value = "$" Then
                            precio_venta_neto = Val(Grid.Item(Grid.Columns("PP").Index, i).Value)

                        Else
                            precio_venta_neto = Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value

                        End If

                    Else

                        precio_venta_neto = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                    End If


                    ' With VenderAbajo on, a price under the average cost returned for this
                    ' product inside the transaction asks for confirmation. Answering No rolls
                    ' back everything, including the folio increment.
                    If VenderAbajo = True Then
                        Dim cp As Double = mini.DameCostoPromedio(codigoProducto, Cn, t)
                        If cp > precio_venta_neto Then
                            Dim q As MsgBoxResult
                            q = MsgBox("El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value & " [" & cp & "] es mayor que el precio de venta NETO [" & precio_venta_neto & "]" & "¿Deseas continuar con la venta?", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                            If q = MsgBoxResult.No Then
                                t.Rollback()
                                Me.Cursor = Cursors.Default
                                Cn.Close()
                                Exit Sub
                            End If
                        End If
                    End If

                    ' When chkIVA is hidden, grid prices include IEPS and IVA, so they are reduced
                    ' to a pre-tax price before being recorded as the inventory exit price.
                    If chkIVA.Visible = False Then precio_venta_neto = PrecioMENOSIVA(precio_venta_neto, Grid.Item(Grid.Columns("%IEPS").Index, i).Value, Grid.Item(Grid.Columns("%IVA").Index, i).Value)

                    ' Each line is queued as an "R" movement with the new folio, warehouse
                    ' "MATRIZ" and the row's TIPO; nothing leaves stock until SalidaAtomica runs.
                    mini.AddPartida("R", Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value, 0, precio_venta_neto, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, Grid.Item(Grid.Columns("TIPO").Index, i).Value, 0)

                Next

                ' When negative stock is not allowed, the queued lines are checked inside the
                ' transaction and a failure rolls back without a message from this method.
                If gloPermitirNegativos = False Then
                    If mini.ValidaInventarioAtomica(Cn, t) = False Then
                        t.Rollback()
                        Cn.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If

            'Creamos la encabezado de la venta

            Dim v As New clsCrearTablas.clsCrearTablas

            Dim dtCMovs As DataTable
            dtCMovs = v.RemisionesCabeza

            ' When MONEDA is on in Conf.ini, a TC column is added before NewRow is called, so the
            ' new header row has a field for the exchange rate.
            Dim MND As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
            If MND = True Then
                Dim ncccc As New DataColumn("TC")
                ncccc.DataType = System.Type.GetType("System.Double")
                dtCMovs.Columns.Add(ncccc)
            End If

            Dim drCMovs As DataRow
            drCMovs = dtCMovs.NewRow

            If MND = True Then
                drCMovs("TC") = txtTC.Valor
            End If

            drCMovs("TIPO") = strTipo
            drCMovs("FECHA") = txtFecha.Fecha
            drCMovs("FECHAV") = txtFechaVencimiento.Fecha
            drCMovs("DOCUMENTO") = Concepto
            drCMovs("SERIE") = txtSerie.Texto
            drCMovs("FOLIO") = txtFolio.Texto
            drCMovs("USUARIO") = txtUsuario.Texto
            drCMovs("STATUS") = "A"
            ' The reference is built as series-folio from the folio that was just incremented.
            drCMovs("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            drCMovs("CLIENTE") = txtCliente.Texto
            drCMovs("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            drCMovs("DESCUENTO_PORC") = 0
            drCMovs("DESCUENTO_MONTO") = txtDescuento.Valor
            drCMovs("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            drCMovs("IVA") = txtIVA.Valor
            drCMovs("IEPS") = txtIEPS.Valor
            drCMovs("TOTAL") = txtTotal.Valor

            ' Example: a credit sale totalling 1160 stores CARGOS 1160, ABONOS 0, SALDO 1160 and
            ' SALDADO False. A cash sale stores zeros and SALDADO True.
            If Contado = "CREDITO" Then
                drCMovs("CARGOS") = txtTotal.Valor
                drCMovs("ABONOS") = 0
                drCMovs("SALDO") = txtTotal.Valor
                drCMovs("SALDADO") = False
            Else
                drCMovs("CARGOS") = 0
                drCMovs("ABONOS") = 0
                drCMovs("SALDO") = 0
                drCMovs("SALDADO") = True
            End If

            drCMovs("VENDEDOR") = txtVendedor.Texto

            drCMovs("OBSERVACIONES") = txtObservaciones.Text
            drCMovs("FORMA_PAGO") = Contado
            ' AFECTA_CXC follows the payment form, not the AfectaCxC field.
            If Contado = "CONTADO" Then
                drCMovs("AFECTA_CXC") = False
            ElseIf Contado = "CREDITO" Then
                drCMovs("AFECTA_CXC") = True
            End If
            ' The price list is stored one-based; the first list in the combo is saved as 1.
            drCMovs("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1
            drCMovs("TXTLIBRE1") = txtNombreCliente.Texto
            drCMovs("TXTLIBRE2") = ""
            drCMovs("TXTLIBRE3") = ""

            dtCMovs.Rows.Add(drCMovs)

            Dim dtDMovs As New DataTable

            dtDMovs = v.RemisionesPart

            Dim cantidad2 As Double
            Dim descripcionproducto As String
            Dim clave_producto As String

            ' This loop covers every row, including the last one, and skips rows with zero
            ' quantity or an empty description.
            For i = 0 To Grid.Rows.Count - 1
                cantidad2 = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                descripcionproducto = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                clave_producto = Grid.Item(Grid.Columns("CODIGO").Index, i).Value

                If (cantidad2 = 0 Or descripcionproducto = "") Then

                Else
                    Dim drDMovs As DataRow
                    drDMovs = dtDMovs.NewRow
                    drDMovs("IDDOCTO") = 0
                    drDMovs("NUM_PARTIDA") = i + 1
                    drDMovs("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                    drDMovs("TIPO_PROCTO") = "I"
                    drDMovs("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, i).Value
                    drDMovs("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                    If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is System.DBNull.Value Then
                        drDMovs("IVA_PORC") = 0
                    Else
                        drDMovs("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                    End If
                    If Grid.Item(Grid.Columns("%IEPS").Index, i).Value Is System.DBNull.Value Then
                        drDMovs("IEPS_PORC") = 0
                    Else
                        drDMovs("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, i).Value)
                    End If

                    ' When chkIVA is hidden the grid price is tax-inclusive: it becomes
                    ' PRECIO_LISTA and the tax-free price is derived from it. Otherwise the grid
                    ' price is tax-free and the list price is derived by adding the taxes.
                    If chkIVA.Visible = False Then
                        drDMovs("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                        drDMovs("PRECIO_SIVA") = PrecioMENOSIVA(Grid.Item(Grid.Columns("PRECIO").Index, i).Value, drDMovs("IEPS_PORC"), drDMovs("IVA_PORC"))
                    Else
                        drDMovs("PRECIO_LISTA") = PrecioMASIVA(Grid.Item(Grid.Columns("PRECIO").Index, i).Value, drDMovs("IEPS_PORC"), drDMovs("IVA_PORC"))
                        drDMovs("PRECIO_SIVA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                    End If

                    If Grid.Item(Grid.Columns("%DESCTO").Index, i).Value Is System.DBNull.Value Then
                        drDMovs("DESCUENTO_PORC") = 0
                    Else
                        drDMovs("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value)
                    End If
                    drDMovs("TIPO_PROCTO") = Grid.Item(Grid.Columns("TIPO").Index, i).Value
                    drDMovs("IVA") = Grid.Item(Grid.Columns("IVA").Index, i).Value
                    drDMovs("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, i).Value
                    drDMovs("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value
                    drDMovs("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value
                    drDMovs("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value
                    drDMovs("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUB_DESC").Index, i).Value
                    drDMovs("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                    drDMovs("DEVOLUCIONES") = 0
                    ' A row loaded from an earlier document carries its line ID in column ID,
                    ' which is stored as REFERENCIA; new rows store 0.
                    If ExisteColumna("ID") Then
                        If Not Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value Then
                            Dim id_partida_anterior As Int64 = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)
                            drDMovs("REFERENCIA") = id_partida_anterior
                        Else
                            drDMovs("REFERENCIA") = 0
                        End If

                    Else
                        drDMovs("REFERENCIA") = 0
                    End If
                    ' The policy price starts as the grid price and follows the same K / "$" /
                    ' other rules as the inventory step. With no policy, APLICO_POLITICA is left
                    ' unset.
                    Dim prec_politica As Double = Grid.Item(Grid.Columns("PRECIO").Index, i).Value

                    If (Not Grid.Item(Grid.Columns("POLITICA").Index, i).Value Is System.DBNull.Value) Then
                        If Grid.Item(Grid.Columns("POLITICA").Index, i).Value = "K" Then
                            prec_politica = PrecioPolitica(clave_producto)
                            prec_politica = PrecioRealPoliticaKitts(clave_producto, prec_politica, Grid.Item(Grid.Columns("PRECIO").Index, i).Value)

                            drDMovs("APLICO_POLITICA") = True

                        ElseIf Grid.Item(Grid.Columns("POLITICA").Index, i).Value = "$" Then
                            prec_politica = Val(Grid.Item(Grid.Columns("PP").Index, i).Value)
                            drDMovs("APLICO_POLITICA") = True

                        Else
                            prec_politica = Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value

                            drDMovs("APLICO_POLITICA") = False
                        End If
                    End If
                    drDMovs("PRECIO_POLITICA") = prec_politica

                    dtDMovs.Rows.Add(drDMovs)
                End If
            Next

            'Guardamos el documento
            Dim Doc As New clsDocto.clsDocto
            ' The header and lines are written together in the transaction, and the returned value
            ' is kept in ID.
            ID = Doc.GrabaDoctoAtomico(dtCMovs, dtDMovs, "REMISIONES", Cn, t)

            ' The queued inventory exits are applied only after the document has been saved, with
            ' the same date and folio.
            If gloAfectarInventario Then mini.SalidaAtomica(txtFecha.Fecha, CLng(txtFolio.Texto), Cn, t, False, False, True)
            mini = Nothing

            ' When FormaPago is on, a cash sale also records a single income for the full total
            ' under "REM".
            If Contado = "CONTADO" And FormaPago = True Then
                Dim ing As New clsFormasPago.clsIngresos
                ing.GrabaIngreso(0, "REM", txtTotal.Valor, "", txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Ingreso, False, Cn, t)
                ing = Nothing
            End If

            ' The source-line update loop stops at the first row with zero quantity or an empty
            ' description, so rows after it are not passed to ActualizaPartida.
            If ExisteColumna("ID") Then
                For i = 0 To Grid.Rows.Count - 1
                    cantidad2 = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                    descripcionproducto = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value

                    If (cantidad2 = 0 Or descripcionproducto = "") Then
                        Exit For
                    End If


                    If Not Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value Then
                        Dim id_partida_anterior As Int64 = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)
                        ' Only rows with a positive earlier line ID update that line, passing the
                        ' REF value, the code and the quantity.
                        If id_partida_anterior > 0 Then
                            ActualizaPartida(Cn, t, Grid.Item(Grid.Columns("REF").Index, i).Value, id_partida_anterior, Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)

                        End If
                    End If
                Next
            End If

            If Contado = "CREDITO" Then
                ' CreaCargo returns a status text that is kept and only shown after the commit; it
                ' does not cause a rollback.
                mensaje_err = CreaCargo(Cn, t)
            End If

            'Registramos el ingreso

            If PagoFact = True And AfectaCxC = False Then
                ' The breakdown kept from the payment dialog is recorded only when PagoFact is on
                ' and no receivable is being charged.
                GrabaIngresoAtomico(dtTempIngresos, txtFecha.Fecha, Cn, t, 0, False)
            End If

            ' Nothing written since BeginTransaction is final until this commit.
            t.Commit()

        Catch ex As Exception
            ' A failing rollback is caught separately so the connection is still closed, the
            ' cursor restored and the original error shown.
            Try
                t.Rollback()
                Cn.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Cn.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        Cn.Close()
        Me.Cursor = Cursors.Default
        Dim MsgFolio As String = ""
        ' Tells the user when the saved folio differs from the one on screen when Aceptar was
        ' pressed.
        If Not FOLIO = Val(txtFolio.Texto) Then
            MsgFolio = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If

        ' An empty result or the exact success text from CreaCargo both count as success. Any
        ' other text is shown as a charge error, although the remisión itself is already saved.
        If mensaje_err <> "" Then
            If mensaje_err <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Remisión registrada con éxito, pero error al crear el cargo: ", mensaje_err, True, False, True)
            Else
                Mensaje.Mensaje("Remisión registrada con éxito.", MsgFolio, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Remisión registrada con éxito.", MsgFolio, True, False, True)
        End If

        ' The saved document is locked against editing, leaving only extras, new and print.
        btnExtras.Enabled = True
        cboDocumento.Enabled = False
        txtDoctoReferencia.Enabled = False
        cboElaboracion.Enabled = False

        txtObservaciones.Enabled = False
        cboDocumento.Enabled = False
        cboPrecio.Enabled = False
        txtDescuentoGeneral.Enabled = False

        txtDiasCredito.Enabled = False
        txtNombreCliente.Enabled = False

        btnNuevo.Enabled = True
        btnImprimir.Enabled = True
        btnAceptar.Enabled = False
        txtCliente.Enabled = False

        txtFecha.Enabled = False
        txtVendedor.Enabled = False
        cboPrecio.Enabled = False
        txtDoctoReferencia.Enabled = False
        cboDocumento.Enabled = False
        cboPrecio.Enabled = False
        cboElaboracion.Enabled = False

        ' The grid becomes read-only with full-row selection, so the saved lines cannot be
        ' changed.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        ' When the remisión came from an order (IDP above zero), the order's status is set to 'E'
        ' after the commit, in a table named with the EMPRESA prefix. This runs outside the
        ' transaction, and its response is not checked.
        If Me.IDP > 0 Then


            Dim EMP As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")

            Dim wsP As Object = Tardio("clsPOS.ws.wsPedidosOff")
            Dim Rsp As String = wsP.EjecutaSQL("UPDATE " & EMP & "_PEDIDOS SET STATUS='E' WHERE ID=" & IDP)
        End If
    End Sub

End Class
