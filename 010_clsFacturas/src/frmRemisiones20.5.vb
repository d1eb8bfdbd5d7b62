' Records a remission (sale note) from this form's grid and totals. Pagar first validates the
' document, the client and the lines, then asks through payment dialogs whether the sale is cash
' or credit. It then removes incomplete grid rows and, inside a single SQL transaction, affects
' inventory, takes the next folio and saves the header and detail. Still in that transaction it
' updates linked source lines through ActualizaPartida, creates the receivable charge through
' CreaCargo and records income. It commits and locks the form against further edits.
' ActualizaPartida and CreaCargo are only called from inside that open transaction.
Imports clsConexiones.clsConexiones
Imports System.Windows.Forms.DataGridViewCellStyle
Imports System.Math
Imports clsFacturas.modFacturas
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports clsFormasPago

Partial Public Class frmRemisiones20
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every validation failure or dialog cancel leaves through Exit Sub before any connection is
    ''' opened, so nothing has to be undone until the transaction starts further down.
    ''' </summary>
    Private Sub Pagar()
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim Articulo As String

        'PASO 0 VALIDACIONES: que el documento tenga todos los datos necesarios
        If cboDocumento.SelectedIndex = -1 Then
            modFacturas.Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If
        ' Len returns 0 for both an empty string and Nothing, so a blank or missing client name
        ' stops the sale here.
        If Len(txtNombreCliente.Texto) = 0 Then
            modFacturas.Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        ' The vendor is only required when its box is visible, and even then the user may
        ' continue; No is the default button.
        If txtVendedor.Visible And txtVendedor.Texto = "" Then
            If MsgBox("No has especificado el vendedor del documento." & vbCrLf & "¿Deseas continuar?", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub
        End If

        ' The loop stops at the first row with a description. Only when it reaches the last row
        ' without finding one does it report, choosing the zero-total message when txtTotal is 0
        ' and the missing-lines message otherwise. Example: with three empty rows and a total of
        ' 0, the user sees the zero-total message.
        Dim renglon As Integer
        For renglon = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, renglon).Value <> "" Then Exit For
            If renglon = Grid.Rows.Count - 1 Then
                If txtTotal.Valor = 0 Then
                    modFacturas.Mensaje.Mensaje("No puedes realizar una remisión en 0.", "", True, False, True)
                    Return
                End If
                modFacturas.Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
                Exit Sub
            End If
        Next renglon

        If VERSION = "REPOSTERIA" Then
            ' These members are set through the class name, so they are shared state that the
            ' clsCorte instance created below can read during ValidaStatusCorte.
            clsCorte.ClienteActual = txtNombreCliente.Texto
            clsCorte.TotalNeto = txtTotal.Valor
            clsCorte.StatusCorte = ""
            clsCorte.AfectaCorte = False
            Dim Corte As New clsCorte
            ' Only the date part is used to find the cut.
            If Corte.ValidaStatusCorte(txtFecha.Fecha.Date) = False Then
                If MsgBox("La fecha elegida corresponde a un corte ya cerrado" & vbCrLf &
                          "¿Deseas continuar?", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub
            End If
        End If

        ' The limit check only runs when the credit panel is shown, and exceeding txtMontoMax only
        ' asks for confirmation rather than blocking the sale.
        If panelCredito.Visible Then
            If txtTotal.Valor > txtMontoMax.Valor Then
                If MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & vbCrLf & _
                          "¿Deseas continuar?", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub
            End If
        End If

        'PASO 1 VERIFICAR Y CONOCER DE DONDE SE COMPROMETERA EL DINERO

        Dim FormaPagoRemision As String = "CONTADO"
        ' PAGOFACT is read from the DATOS section of Conf.ini and defaults to False. When True, a
        ' cash sale also opens frmFPago to capture the actual payments.
        Dim PAGOFACT As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOFACT", False))
        ' dtIngresos stays empty unless frmFPago is accepted, and it is what GrabaIngresoAtomico
        ' later saves.
        Dim dtIngresos As New DataTable
        Dim IngresosAplicados As Boolean = False

        ' Credit is offered only when the sale affects receivables and the client is labelled as a
        ' credit client; every other client goes to the second branch with CreditoPermitido set to
        ' False.
        If AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO" Then

            Dim formaPago As New frmFormaPago
            formaPago.CreditoPermitido = True
            formaPago.DesctoContado = 0
            formaPago.Total = txtTotal.Valor
            formaPago.lblDocumento.Text = cboDocumento.Text

            ' ShowDialog blocks until the user closes the dialog, and the Credito and Contado
            ' properties are read afterwards to decide the branch. If both are False, the user
            ' cancelled.
            formaPago.ShowDialog()
            formaPago.Dispose()

            If formaPago.Credito = True Then
                'Si contesta que a Credito
                AfectaCxC = True
                FormaPagoRemision = "CREDITO"

            ElseIf formaPago.Contado = True Then
                'Si contesta que es de Contado
                FormaPagoRemision = "CONTADO"

                If PAGOFACT = True Then

                    FPag = New frmFPago
                    FPag.TotalaPagar = txtTotal.Valor
                    ' The payment reference joins NotaActual and the folio, for example "R" and
                    ' folio 120 give "R-120".
                    FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                    FPag.ShowDialog()
                    ' frmFPago has three outcomes: not accepted but switched to credit, not
                    ' accepted (cancel), or accepted with its payments table.
                    If FPag.Ok = False And FPag.Credito = True Then
                        AfectaCxC = True
                        FormaPagoRemision = "CREDITO"
                        ' Jumping to Checarfolio skips the rest of this branch, going straight to
                        ' row cleanup with the chosen payment form.
                        GoTo Checarfolio
                    ElseIf FPag.Ok = False Then
                        Exit Sub
                    Else
                        dtIngresos = FPag.dtIng
                        IngresosAplicados = True
                        AfectaCxC = False
                        GoTo Checarfolio
                    End If
                End If
            ElseIf formaPago.Contado = False And formaPago.Credito = False Then
                'Si cancela que no siga
                Exit Sub
            End If

            formaPago = Nothing
        Else

            'formaPago 2
            Dim formaPago2 As New frmFormaPago
            ' Same dialog as above, but with credit disallowed, so only cash or cancel are
            ' expected outcomes.
            formaPago2.lblDocumento.Text = cboDocumento.Text
            formaPago2.CreditoPermitido = False
            formaPago2.DesctoContado = 0
            formaPago2.Total = txtTotal.Valor
            formaPago2.ShowDialog()
            formaPago2.Dispose()
            If formaPago2.Credito = True Then
                'Aqui no entra por lo de que AfectaCxC = False
            ElseIf formaPago2.Contado = True Then
                'Si contesta que es de Contado
                FormaPagoRemision = "CONTADO"
                If PAGOFACT = True Then

                    FPag = New frmFPago
                    FPag.TotalaPagar = txtTotal.Valor
                    FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                    FPag.ShowDialog()

                    If FPag.Ok = False And FPag.Credito = True Then
                        AfectaCxC = True
                        FormaPagoRemision = "CREDITO"
                        ' This jump matters here. Without it execution would reach the line below
                        ' the If block that forces FormaPagoRemision back to "CONTADO", losing the
                        ' switch to credit.
                        GoTo Checarfolio
                    ElseIf FPag.Ok = False Then
                        Exit Sub
                    Else
                        dtIngresos = FPag.dtIng
                        IngresosAplicados = True
                        AfectaCxC = False
                        GoTo Checarfolio
                    End If

                End If
            ElseIf formaPago2.Contado = False And formaPago2.Credito = False Then
                'Si cancela que no siga
                Exit Sub
            End If
            formaPago2 = Nothing
            ' Any path that falls through this branch, rather than jumping, ends as a cash sale.
            FormaPagoRemision = "CONTADO"
        End If

' Both the payment jumps and the row-removal restart below land on this label.
Checarfolio:

        ' The loop stops one row short of the end. While the grid allows adding rows, that last
        ' row is the empty new-row placeholder.
        For rw = 0 To Grid.Rows.Count - 2
            ' A null VAT percent becomes 0 so the later price-without-tax calculation receives a
            ' number.
            If Grid.Item(Grid.Columns("%IVA").Index, rw).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%IVA").Index, rw).Value = 0
            End If

            ' A null quantity is treated as 0, which makes the row fail the completeness test
            ' below and get removed.
            If Grid.Item(Grid.Columns("CANTIDAD").Index, rw).Value Is DBNull.Value Then
                Cantidad = 0
            Else
                Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, rw).Value
            End If

            If Grid.Item(Grid.Columns("CODIGO").Index, rw).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, rw).Value
            End If

            If Grid.Item(Grid.Columns("DESCRIPCION").Index, rw).Value Is Nothing Then
                Descripcion = ""
            Else
                Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, rw).Value
            End If

            ' A row is kept only if it has a positive quantity, a code and a description.
            ' Otherwise it is deleted and the scan restarts from row 0, because the removal shifts
            ' the following rows up. Example: if row 1 of rows 0 to 3 has quantity 0, it is
            ' removed and the rows formerly at 2 and 3 are checked again as 1 and 2.
            If Cantidad > 0 And Codigo.Length > 0 And Descripcion.Length > 0 Then
                Continue For
            Else
                Grid.Rows.RemoveAt(rw)
                Grid.Refresh()
                GoTo Checarfolio
            End If
        Next rw

        ' The wait cursor is reset on every exit path below, including the rollbacks and the error
        ' handler.
        Me.Cursor = Cursors.WaitCursor
        '----------------------------------------
        'PASO 2 PAGAR
        'Pasos 
        '1. Crear una transaccion para todo.
        '2. Actualizar folio atomico
        '3. Crear Encabezado
        '4. Crear detalle e inventario
        '5. Crear cargo si es credito
        '6. Crear abono si se pagara


        '----------------------------------------
        'PASO 1. ACTUALIZAR FOLIO
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnl As New SqlConnection
        ' Conexion reports through its Boolean result whether the connection is usable. On False
        ' the sale stops before any transaction exists.
        Dim Continuar As Boolean = cnn.Conexion(cnl)
        If Continuar = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Every write below receives this same connection and transaction, so a rollback at any
        ' point discards the folio, the header, the detail, the inventory movements, the income
        ' and the charge together.
        Dim Trans As SqlTransaction = cnl.BeginTransaction("COMPRA")

        Dim fol2 As Long = Val(txtFolio.Texto) 'PARA COMPARAR EL FOLIO ANTES DE INICIAR LA TRANSACCION
        Dim Msg As String = ""

        Try
            '----------------------------------------
            'PASO 2 AFECTAR INVENTARIO
            Dim clsMinv As New clsMinv.clsMinv
            ' Inventory lines are queued with AddPartida first, then checked for stock, and only
            ' written by SalidaAtomica after the document is saved.
            If gloAfectarInventario = True Then
                clsMinv.Inicializa(False, True)
                clsMinv.CostoPromedio = AfectaCtoPromedio
                clsMinv.UltimoCosto = AfectaUltCosto

                For rw = 0 To Grid.Rows.Count - 2
                    Articulo = Grid.Item(Grid.Columns("CODIGO").Index, rw).Value
                    Dim PrecioPasoValidacion As Double
                    PrecioPasoValidacion = Grid.Item(Grid.Columns("PRECIO").Index, rw).Value

                    ' When VenderAbajo is on, each line's average cost is read inside the
                    ' transaction and compared with the gross grid price. If the cost is higher,
                    ' the user can abort, which rolls back and closes the connection.
                    If VenderAbajo = True Then
                        Dim CostoPromedio As Double
                        CostoPromedio = clsMinv.DameCostoPromedio(Articulo, cnl, Trans)

                        If CostoPromedio > PrecioPasoValidacion Then
                            If MsgBox("El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, rw).Value & " [" & CostoPromedio & "]" &
                                          " es mayor que el precio de venta NETO [" & PrecioPasoValidacion & "]", vbQuestion + vbYesNo + vbDefaultButton2,
                                          "¿Deseas continuar con la venta?") = vbNo Then
                                Trans.Rollback()
                                Me.Cursor = Cursors.Default
                                cnl.Close()
                                Exit Sub
                            End If
                        End If

                    End If

                    ' Each line is queued as an "R" movement with its price passed through
                    ' PrecioMENOSIVA using the row's IEPS and VAT percents.
                    clsMinv.AddPartida("R",
                                         Grid.Item(Grid.Columns("CODIGO").Index, rw).Value,
                                         Grid.Item(Grid.Columns("CANTIDAD").Index, rw).Value,
                                         0,
                                         PrecioMENOSIVA(PrecioPasoValidacion,
                                                        Grid.Item(Grid.Columns("%IEPS").Index, rw).Value,
                                                        Grid.Item(Grid.Columns("%IVA").Index, rw).Value),
                                         txtFecha.Fecha, txtCliente.Texto, "",
                                         txtUsuario.Texto,
                                         txtVendedor.Texto, Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False,
                                         Grid.Item(Grid.Columns("TIPO").Index, rw).Value, 0)
                Next rw

                ' With negatives disallowed, ValidaInventarioAtomica can reject the queued
                ' movements, which rolls back the whole sale.
                If gloPermitirNegativos = False Then
                    If clsMinv.ValidaInventarioAtomica(cnl, Trans) = False Then
                        Trans.Rollback()
                        cnl.Close()

                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If
            '-------------------------------------------

            Dim fol As Long = cnn.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.REMISIONES,
                                                         Concepto, txtFolio.Texto, cnl, Trans)

            ' From here on the form shows the folio returned by the atomic increment. The header,
            ' the inventory exit and the charge all read it from txtFolio.
            txtFolio.Texto = fol

            'PASO 3. CREAR ENCABEZADO
            Dim clsCrear As New clsCrearTablas.clsCrearTablas
            ' The header row is built on the table layout returned by RemisionesCabeza and holds a
            ' single row.
            Dim EncabezadoDocto As DataTable = clsCrear.RemisionesCabeza
            Dim Encabezado As DataRow
            Encabezado = EncabezadoDocto.NewRow

            Encabezado("TIPO") = strTipo
            Encabezado("FECHA") = txtFecha.Fecha
            Encabezado("FECHAV") = txtFechaVencimiento.Fecha
            Encabezado("DOCUMENTO") = Concepto
            Encabezado("SERIE") = txtSerie.Texto
            Encabezado("FOLIO") = txtFolio.Texto
            Encabezado("USUARIO") = txtUsuario.Texto
            Encabezado("STATUS") = "A"
            Encabezado("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            Encabezado("CLIENTE") = txtCliente.Texto
            Encabezado("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            Encabezado("DESCUENTO_PORC") = 0
            Encabezado("DESCUENTO_MONTO") = txtDescuento.Valor
            ' The discounted subtotal is derived from the two boxes, for example 1000 minus a
            ' discount of 50 gives 950.
            Encabezado("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            Encabezado("IVA") = txtIVA.Valor
            Encabezado("IEPS") = txtIEPS.Valor
            Encabezado("TOTAL") = txtTotal.Valor
            ' A credit sale starts with its whole total as charge and balance and not settled. A
            ' cash sale is stored with zero charges and balance and marked settled.
            If FormaPagoRemision = "CREDITO" Then
                Encabezado("CARGOS") = txtTotal.Valor
                Encabezado("ABONOS") = 0
                Encabezado("SALDO") = txtTotal.Valor
                Encabezado("SALDADO") = False
            Else
                Encabezado("CARGOS") = 0
                Encabezado("ABONOS") = 0
                Encabezado("SALDO") = 0
                Encabezado("SALDADO") = True
            End If
            Encabezado("VENDEDOR") = txtVendedor.Texto
            Encabezado("OBSERVACIONES") = txtObservaciones.Text
            Encabezado("FORMA_PAGO") = FormaPagoRemision
            ' AFECTA_CXC mirrors the payment form as 1 for credit and 0 for cash.
            If FormaPagoRemision = "CONTADO" Then
                Encabezado("AFECTA_CXC") = 0
            ElseIf FormaPagoRemision = "CREDITO" Then
                Encabezado("AFECTA_CXC") = 1
            End If
            ' The price list is stored one-based, so combo index 0 is saved as list 1.
            Encabezado("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1
            Encabezado("TXTLIBRE1") = txtNombreCliente.Texto
            Encabezado("TXTLIBRE2") = ""
            Encabezado("TXTLIBRE3") = ""

            ' REFERENCIA is assigned again here, so the stored value is REF rather than the
            ' serie-folio text set above.
            Encabezado("REFERENCIA") = REF

            EncabezadoDocto.Rows.Add(Encabezado)

            'PASO 4. CREAR DETALLE
            Dim Detalle As New DataTable
            Detalle = clsCrear.RemisionesPart

            Dim Detalleins As DataRow

            ' This loop runs to the grid's last row but ends at the first row with zero quantity
            ' or no description, so the placeholder row is never saved.
            For i As Integer = 0 To Grid.Rows.Count - 1
                Dim Tipo As String

                Dim Cant As Double = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                Dim Descrip As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                If Cant = 0 Or Descrip = "" Then Exit For
                Detalleins = Detalle.NewRow
                Detalleins("IDDOCTO") = 0 'Importante que comienze en 0 por tigger
                ' Line numbers are one-based grid positions, which stay consecutive because
                ' incomplete rows were already removed.
                Detalleins("NUM_PARTIDA") = i + 1
                Detalleins("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                ' The "I" set earlier is replaced by the grid's TIPO value, so the stored product
                ' type always comes from the grid.
                Detalleins("TIPO_PROCTO") = "I"
                Detalleins("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, i).Value
                Detalleins("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is DBNull.Value Then
                    Detalleins("IVA_PORC") = 0
                Else
                    Detalleins("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                End If
                If Grid.Item(Grid.Columns("%IEPS").Index, i).Value Is DBNull.Value Then
                    Detalleins("IEPS_PORC") = 0
                Else
                    Detalleins("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, i).Value)
                End If
                Detalleins("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                ' The price without tax is computed from the gross grid price with the IEPS and
                ' VAT percents stored just above, which are 0 when the cells were null.
                Detalleins("PRECIO_SIVA") = PrecioMENOSIVA(Grid.Item(Grid.Columns("PRECIO").Index, i).Value, Detalleins("IEPS_PORC"), Detalleins("IVA_PORC"))
                If Grid.Item(Grid.Columns("%DESCTO").Index, i).Value Is DBNull.Value Then
                    Detalleins("DESCUENTO_PORC") = 0
                Else
                    Detalleins("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value)
                End If
                Tipo = Grid.Item(Grid.Columns("TIPO").Index, i).Value
                Detalleins("TIPO_PROCTO") = Tipo
                Detalleins("IVA") = Grid.Item(Grid.Columns("IVA").Index, i).Value
                Detalleins("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, i).Value
                Detalleins("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value
                Detalleins("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value
                Detalleins("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value
                Detalleins("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUB_DESC").Index, i).Value
                Detalleins("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                Detalleins("DEVOLUCIONES") = 0

                ' When the grid has an ID column, a non-null ID links this line to the source
                ' document line it came from and is stored as REFERENCIA. Otherwise REFERENCIA is
                ' 0.
                If ExisteColumna("ID") = True Then
                    If Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value = False Then
                        Dim ID As Long = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)
                        Detalleins("REFERENCIA") = ID
                    Else
                        Detalleins("REFERENCIA") = 0
                    End If
                Else
                    Detalleins("REFERENCIA") = 0
                End If

                Dim PREC_COD As Double = Grid.Item(Grid.Columns("PRECIO").Index, i).Value

                ' No pricing policy is applied here, so the policy price is just the grid price.
                Detalleins("APLICO_POLITICA") = False

                Detalleins("PRECIO_POLITICA") = (PREC_COD)
                Detalle.Rows.Add(Detalleins)
            Next i

            Dim FacturasLocal As New clsDocto.clsDocto
            Dim IDFactura As Integer
            ' The header and detail are saved together inside the transaction. After this, when
            ' inventory is affected, SalidaAtomica writes the queued movements dated with the sale
            ' date and the new folio.
            IDFactura = FacturasLocal.GrabaDoctoAtomico(EncabezadoDocto, Detalle, "REMISIONES", cnl, Trans)

            'Actualizar inventarios
            If gloAfectarInventario Then clsMinv.SalidaAtomica(txtFecha.Fecha, CLng(txtFolio.Texto), cnl, Trans, False, False, True)

            clsMinv = Nothing
            'Grabar el Ingreso
            If FormaPagoRemision = "CONTADO" And FormaPago = True Then

                ' A cash sale records its full total as income when the FormaPago flag is set;
                ' this is separate from the frmFPago payments saved further down.
                Dim cvIngresos As New clsFormasPago.clsIngresos
                cvIngresos.GrabaIngreso(0, "REM",
                                   txtTotal.Valor, "",
                                   txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Ingreso, False,
                                   cnl, Trans)


                cvIngresos = Nothing
            End If

            ' For linked lines, the same stop rule as the detail loop applies, and only IDs
            ' greater than 0 update their source document.
            If ExisteColumna("ID") Then

                For i As Integer = 0 To Grid.Rows.Count - 1
                    Dim Cant As Double = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                    Dim Descrip As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                    If Cant = 0 Or Descrip = "" Then Exit For

                    If Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value = False Then
                        Dim ID As Long = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)
                        If ID > 0 Then
                            ' The REF column chooses the source table, and the line's quantity is
                            ' added to that source line as linked.
                            ActualizaPartida(cnl, Trans, Grid.Item(Grid.Columns("REF").Index, i).Value, ID,
                                             Grid.Item(Grid.Columns("CODIGO").Index, i).Value,
                                             Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                        End If
                    End If
                Next i

            End If

            'CREAR EL CARGO
            If FormaPagoRemision = "CREDITO" Then
                ' Only credit sales create a charge, and its message is kept to report after
                ' commit.
                Msg = CreaCargo(cnl, Trans)
            End If

            '-----------------------------------------------
            'CREAR EL INGRESO INICIAL EN CASO DE QUE LA FACTURA SEA PAGADA...
            If PAGOFACT = True And AfectaCxC = False Then
                ' The payments captured in frmFPago are saved only when PAGOFACT is on and the
                ' sale ended as cash, that is with AfectaCxC False.
                GrabaIngresoAtomico(dtIngresos, txtFecha.Fecha, cnl, Trans, 0, False)
            End If
            '-----------------------------------


            Trans.Commit()


        Catch ex As Exception
            ' If the rollback itself throws, the error goes to the console, the connection is
            ' closed and the error is shown before leaving.
            Try
                ' Any exception from the steps above rolls the whole sale back, so no folio,
                ' document, inventory or income is kept.
                Trans.Rollback()
                cnl.Close()
                Me.Cursor = Cursors.Default
                modFacturas.Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                cnl.Close()
                Me.Cursor = Cursors.Default
                modFacturas.Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        ' This is reached only after a successful commit.
        cnl.Close()
        Me.Cursor = Cursors.Default
        Dim msgfolio As String = ""
        ' The folio message appears only when the atomic increment changed the number. For
        ' example, typing 120 and receiving 121 shows that the folio changed to 121.
        If fol2 <> Val(txtFolio.Texto) Then
            msgfolio = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If
        ' In Visual Basic a Nothing string compares equal to "", so when CreaCargo exits early
        ' without a value this test treats it as empty and the plain success message is shown.
        If Msg <> "" Then
            ' Any charge message other than this exact success text is shown as an error, after
            ' the remission itself was already committed.
            If Msg <> "Movimiento creado con éxito" Then
                modFacturas.Mensaje.Mensaje("Remisión registrada con éxito, pero error al crear el cargo: ", Msg, True, False, True)
            Else
                modFacturas.Mensaje.Mensaje("Remisión registrada con éxito.", msgfolio, True, False, True)
            End If

        Else
            modFacturas.Mensaje.Mensaje("Remisión registrada con éxito.", msgfolio, True, False, True)
        End If

        ' After a successful save the header fields are locked, leaving only a new document or
        ' printing as next steps.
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

        With Grid
            ' The grid becomes read-only with full-row selection, so the saved lines cannot be
            ' edited or deleted.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

    End Sub
    ''' <summary>
    ''' Adds the given quantity to ENLAZADOS on the source line whose ID matches, in the table
    ''' chosen by Ref: "P" for PEDIDOS, "C" for COTIZACIONES, "R" for REMISIONES. It runs on the
    ''' caller's connection and transaction, so it is undone if the sale rolls back.
    ''' </summary>
    Private Sub ActualizaPartida(ByVal cnl As SQLClient.SQLConnection, ByVal Trans As SQLClient.SQLTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cvSql As SQLClient.SQLCommand
        Dim Tabla As String
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If
        cvSql = New SQLClient.SQLCommand

        ' The table name comes only from the literals above, and the values are passed as
        ' parameters. Example: Ref "P", ID 57 and quantity 3 add 3 to ENLAZADOS on PEDIDOS_part
        ' row 57.
        Dim sql As String = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        cvSql = New SQLClient.SQLCommand(sql, cnl)
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
        cvSql.Parameters.AddWithValue("@ID", ID)
        cvSql.ExecuteNonQuery()

        ' Only order lines also reduce the item's pending-to-deliver quantity in INVENTARIO by the
        ' same amount, so linking 3 units lowers PENDXSURTIR by 3.
        If Ref = "P" Then
            sql = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            cvSql = New SQLClient.SQLCommand(sql, cnl)
            cvSql.Transaction = Trans
            cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
            ' A Nothing code is replaced by an empty string so the parameter always has a value.
            cvSql.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            cvSql.ExecuteNonQuery()
        End If
    End Sub
    ''' <summary>
    ''' Creates the receivable charge for a credit sale and returns the message from the receivables
    ''' component. The caller treats the exact success text as success and any other non-empty text
    ''' as an error.
    ''' </summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String

        ' Exit Function without a value returns Nothing, both here and when the concept is
        ' missing.
        If gloAfectarCxC = False Then
            Exit Function
        Else
            ' A charge that affects receivables needs ConceptoCxC. Without it the user is told and
            ' no movement is created, though the remission still commits.
            If (AfectaCxC) And ConceptoCxC = "" Then
                modFacturas.Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
                Exit Function
            End If

            Dim cvSerie As String
            Dim cvfolio As String

            ' The component is held as Object, so CreaMovimientoCxCAtomico is resolved at run time
            ' by late binding rather than checked at compile time.
            Dim clsCargo As Object = Tardio("clsCxC.clsCxC")
            ' Two references are built from the new folio, for example serie "A" with folio 121
            ' gives "A-121" and concept "REM" gives "REM-121".
            cvSerie = txtSerie.Texto & "-" & txtFolio.Texto
            cvfolio = Concepto & "-" & txtFolio.Texto

            Dim Msg1 As String
            ' The charge for the full total is created inside the caller's transaction and dated
            ' with the sale and due dates, so it is committed or rolled back with the remission.
            Msg1 = clsCargo.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, txtVendedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, cvSerie, cvfolio, "", 0, False, False, "A", 0, False, "", "", False, "R")
            clsCargo = Nothing
            Return Msg1
        End If
    End Function
End Class
