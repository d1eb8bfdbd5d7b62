' Validates and saves the remission shown on the form. btnAceptar_Click checks the header and
' grid, asks frmFormaPago whether the sale is cash or credit, and drops incomplete grid rows.
' Then, in one SQL transaction, it queues and validates inventory movements, takes the next folio,
' writes the header and line tables through clsDocto, and posts the inventory exit, a cash income
' or a receivable charge, and updates any referenced lines. A failure inside the transaction rolls
' everything back and shows the error. After commit the form is locked read-only, stock is pushed
' to the cloud, and a created charge may be sent to cloud receivables.
Imports clsSyncRenreRo.clsSyncRenreRo
Imports System.Data.SqlClient

Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method runs guard steps that can Exit Sub before any database work. Once the transaction
    ''' exists, every exit path rolls back and closes objCmd before leaving.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim i As Integer, Cantidad As Double, ID As Long
        Dim CodigoProd As String = "", Descripcion As String = ""

        ' SelectedIndex -1 means no document type was chosen.
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If

        ' The check uses the resolved client name, not the code, so a code that did not resolve to
        ' a name blocks the save. Len of an unset string is 0.
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        ' A missing vendor only prompts, with No as the default button, and only when the vendor
        ' box is shown at all.
        If txtVendedor.Visible = True And txtVendedor.Texto = "" Then
            If MsgBox("No has especificado el vendedor del documento." & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Finds the first row with a non-empty DESCRIPCION. If none exists, the loop finishes with
        ' i equal to Rows.Count, which the next check detects.
        For i = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value <> "" Then
                Exit For
            End If
        Next

        ' Example: three rows, all without description, leave i = 3 > 2, so the save stops. A zero
        ' total gets its own message ahead of the generic no-lines message.
        If i > Grid.Rows.Count - 1 Then
            If txtTotal.Valor = 0 Then
                Mensaje.Mensaje("No puedes realizar una remisión en 0.", "", True, False, True)
                Exit Sub
            End If
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If

        ' Exceeding txtMontoMax only warns; answering Yes continues the sale.
        If panelCredito.Visible = True Then
            If txtTotal.Valor > txtMontoMax.Valor Then
                If MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & Chr(13) & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' Starts as CONTADO and becomes CREDITO only when the credit-allowed dialog returns
        ' Credito.
        Dim FormaDatosPagos As String = "CONTADO"
        ' Credit is offered only when the client is labelled as a credit client and AfectaCxC is
        ' already on. Credito keeps AfectaCxC on, Contado turns it off, and neither flag (dialog
        ' closed without a choice) aborts the save.
        If AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO" Then
            Dim frmFP As New frmFormaPago
            frmFP.CreditoPermitido = True
            frmFP.DesctoContado = 0
            frmFP.Total = txtTotal.Valor
            frmFP.lblDocumento.Text = cboDocumento.Text
            frmFP.ShowDialog()
            frmFP.Dispose()
            If frmFP.Credito = True Then
                AfectaCxC = True
                FormaDatosPagos = "CREDITO"
            ElseIf frmFP.Contado = True Then
                AfectaCxC = False
                FormaDatosPagos = "CONTADO"
            ElseIf frmFP.Contado = False And frmFP.Credito = False Then
                Exit Sub
            End If
            frmFP = Nothing
        Else
            ' Credit is not offered here. A Credito answer leaves AfectaCxC untouched, and the
            ' payment form always ends as CONTADO.
            Dim frmFP As New frmFormaPago
            frmFP.lblDocumento.Text = cboDocumento.Text
            frmFP.CreditoPermitido = False
            frmFP.DesctoContado = 0
            frmFP.Total = txtTotal.Valor
            frmFP.ShowDialog()
            frmFP.Dispose()
            If frmFP.Credito = True Then
            ElseIf frmFP.Contado = True Then
                AfectaCxC = False
                FormaDatosPagos = "CONTADO"
            ElseIf frmFP.Contado = False And frmFP.Credito = False Then
                Exit Sub
            End If
            frmFP = Nothing
            FormaDatosPagos = "CONTADO"
        End If

' RemoveAt shifts the indexes of the rows after it, and the For bound was fixed on entry. After
' each removal, GoTo restarts the scan from row 0. Example: rows A ok, B with quantity 0, C ok: B
' is removed at i = 1, the scan restarts, and A and C are kept.
Limpiar:
        ' The bound Count-2 leaves the last grid row alone, the entry row the grid keeps while
        ' users may add rows.
        For i = 0 To Grid.Rows.Count - 2
            ' A null %IVA is written back as 0 in the grid itself, so later tax calculations and
            ' IVA_PORC always see a number.
            If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is DBNull.Value Then Grid.Item(Grid.Columns("%IVA").Index, i).Value = 0
            If Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value Is DBNull.Value Then Cantidad = 0 Else Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
            If Grid.Item(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then CodigoProd = "" Else CodigoProd = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value

            ' A row is kept only when its quantity is positive and both code and description are
            ' non-empty. The empty Then branch is the keep case.
            If Cantidad > 0 And CodigoProd.Length > 0 And Descripcion.Length > 0 Then
            Else
                Grid.Rows.RemoveAt(i)
                Grid.Refresh()
                GoTo Limpiar
            End If
        Next


        Me.Cursor = Cursors.WaitCursor

        Dim Tabla As String
        Dim objConn As New clsConexiones.clsConexiones
        Dim objCmd As New SqlConnection
        ' On False no transaction has been started yet, so only the cursor needs resetting.
        If objConn.Conexion(objCmd) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        'FOLIOS------------------------------------------------------------
        Dim tx As SqlTransaction = objCmd.BeginTransaction("COMPRA")
        ' Kept so the success message can tell the user when the folio increment below produced a
        ' different number.
        Dim FolioAnterior As Long = Val(txtFolio.Texto)
        Dim Respuesta As String = ""

        Try
            Dim objCostos As New clsMinv.clsMinv
            ' Runs only when inventory is affected. AddPartida takes no connection or transaction;
            ' the stock movement is written later by SalidaAtomica inside tx.
            If gloAfectarInventario = True Then
                objCostos.Inicializa(False, True)
                objCostos.CostoPromedio = AfectaCtoPromedio
                objCostos.UltimoCosto = AfectaUltCosto
                For i = 0 To Grid.Rows.Count - 2
                    Tabla = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                    Dim Precio As Double = CDbl(Grid(Grid.Columns("PRECIO").Index, i).Value)
                    ' With VenderAbajo on, each line's average cost, read inside the transaction,
                    ' is compared with its sale price. Cost above price asks the user, and No
                    ' rolls back everything and closes the connection.
                    If VenderAbajo Then
                        Dim PrecioCostoProm As Double
                        PrecioCostoProm = objCostos.DameCostoPromedio(Tabla, objCmd, tx)
                        If PrecioCostoProm > Precio Then
                            If MsgBox("El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value & " [" & PrecioCostoProm & "] es mayor que el precio de venta NETO [" & Precio & "]" & "¿Deseas continuar con la venta?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                tx.Rollback()
                                Me.Cursor = Cursors.Default
                                objCmd.Close()
                                Exit Sub
                            End If
                        End If
                    End If
                    ' When chkIVA is hidden, grid prices include IEPS and IVA, so the price is
                    ' stripped before being queued as the movement price. The same rule drives
                    ' PRECIO_SIVA below.
                    If chkIVA.Visible = False Then Precio = PrecioMENOSIVA(Precio, Grid.Item(Grid.Columns("%IEPS").Index, i).Value, Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                    ' For types V and T the moved quantity is MTS times CANTIDAD. Example: MTS 2.5
                    ' and CANTIDAD 4 move 10. Other types move CANTIDAD as entered.
                    If Grid.Item(Grid.Columns("TIPO").Index, i).Value = "V" Or Grid.Item(Grid.Columns("TIPO").Index, i).Value = "T" Then
                        objCostos.AddPartida("R", CStr(Grid.Item(Grid.Columns("CODIGO").Index, i).Value), CDbl(Grid.Item(Grid.Columns("MTS").Index, i).Value * Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value), 0, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, CStr(Grid.Item(Grid.Columns("TIPO").Index, i).Value), 0)
                    Else
                        objCostos.AddPartida("R", CStr(Grid.Item(Grid.Columns("CODIGO").Index, i).Value), CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value), 0, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, CStr(Grid.Item(Grid.Columns("TIPO").Index, i).Value), 0)
                    End If
                Next
                ' With negatives disallowed, ValidaInventarioAtomica checks the queued lines
                ' against stock within tx. False rolls back, so nothing of the remission is
                ' written.
                If gloPermitirNegativos = False Then
                    If objCostos.ValidaInventarioAtomica(objCmd, tx) = False Then
                        tx.Rollback()
                        objCmd.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If
            'CREAR LA TABLA------------------------------------------- -
            Dim FolioNuevo As Long
            ' The next folio is taken inside the same transaction, starting from the displayed
            ' folio. The returned number replaces txtFolio, so the header FOLIO, the REFERENCIA,
            ' the inventory exit and the income reference all use it.
            FolioNuevo = objConn.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Remisiones, Concepto, CInt(txtFolio.Texto), objCmd, tx)
            txtFolio.Texto = FolioNuevo

            Dim ObjTabla As New clsCrearTablas.clsCrearTablas
            ' RemisionesCabeza supplies an empty table with the header schema, and exactly one row
            ' is added to it.
            Dim dtEncabezado As DataTable = ObjTabla.RemisionesCabeza()
            Dim Registro As DataRow = dtEncabezado.NewRow
            Registro("TIPO") = strTipo
            Registro("FECHA") = txtFecha.Fecha
            Registro("FECHAV") = txtFechaVencimiento.Fecha
            Registro("DOCUMENTO") = Concepto
            Registro("SERIE") = txtSerie.Texto
            Registro("FOLIO") = txtFolio.Texto
            Registro("USUARIO") = txtUsuario.Texto
            Registro("STATUS") = "A"
            ' The same serie-folio string identifies the cash income and the cloud receivable
            ' charge later on.
            Registro("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            Registro("CLIENTE") = txtCliente.Texto
            Registro("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            Registro("DESCUENTO_PORC") = 0
            Registro("DESCUENTO_MONTO") = txtDescuento.Valor
            ' Example: subtotal 1000 and discount 50 store 950.
            Registro("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            Registro("IVA") = txtIVA.Valor
            Registro("IEPS") = txtIEPS.Valor
            Registro("TOTAL") = txtTotal.Valor
            ' A sale that affects receivables opens a balance equal to the total and stays
            ' unsettled. Otherwise both charges and balance are 0 and the document is marked
            ' settled.
            If AfectaCxC = True Then
                Registro("CARGOS") = txtTotal.Valor
                Registro("ABONOS") = 0
                Registro("SALDO") = txtTotal.Valor
                Registro("SALDADO") = False
            Else
                Registro("CARGOS") = 0
                Registro("ABONOS") = 0
                Registro("SALDO") = 0
                Registro("SALDADO") = True
            End If
            Registro("VENDEDOR") = txtVendedor.Texto
            Registro("OBSERVACIONES") = txtObservaciones.Text
            Registro("FORMA_PAGO") = FormaDatosPagos

            ' FormaDatosPagos can only be CONTADO or CREDITO at this point, so AFECTA_CXC is
            ' always set, and to the same value in both branches.
            If FormaDatosPagos = "CONTADO" Then
                Registro("AFECTA_CXC") = AfectaCxC
            ElseIf FormaDatosPagos = "CREDITO" Then
                Registro("AFECTA_CXC") = AfectaCxC
            End If
            ' Combo index 0 is stored as price list 1.
            Registro("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1
            dtEncabezado.Rows.Add(Registro)

            Dim dtPartidas As New DataTable
            dtPartidas = ObjTabla.RemisionesPart()
            ' This loop reaches the last grid row but stops at the first row with zero quantity or
            ' empty description. After the cleanup above, that is the entry row. NUM_PARTIDA = i +
            ' 1 numbers the lines from 1 with no gaps.
            For i = 0 To Grid.Rows.Count - 1
                Dim CantidadPart As Double = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                Dim DescripcionPart As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                Dim CodigoPart As String

                CodigoPart = CStr(Grid.Item(Grid.Columns("CODIGO").Index, i).Value)
                If CantidadPart = 0 Or DescripcionPart = "" Then
                    Exit For
                Else
                    Dim RegPartidas As DataRow = dtPartidas.NewRow
                    RegPartidas("IDDOCTO") = 0
                    RegPartidas("NUM_PARTIDA") = i + 1
                    RegPartidas("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                    ' This "I" is overwritten further down by the grid's TIPO value.
                    RegPartidas("TIPO_PROCTO") = "I"
                    RegPartidas("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, i).Value
                    RegPartidas("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                    If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is DBNull.Value Then
                        RegPartidas("IVA_PORC") = 0
                    Else
                        RegPartidas("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                    End If
                    If Grid.Item(Grid.Columns("%IEPS").Index, i).Value Is DBNull.Value Then
                        RegPartidas("IEPS_PORC") = 0
                    Else
                        RegPartidas("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, i).Value)
                    End If

                    ' With chkIVA hidden, the grid price is gross: PRECIO_LISTA keeps it and
                    ' PRECIO_SIVA removes IEPS and IVA. Otherwise the grid price is net:
                    ' PRECIO_SIVA keeps it and PRECIO_LISTA adds the taxes.
                    If chkIVA.Visible = False Then
                        RegPartidas("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                        RegPartidas("PRECIO_SIVA") = PrecioMENOSIVA(CDbl(Grid.Item(Grid.Columns("PRECIO").Index, i).Value), CDbl(RegPartidas("IEPS_PORC")), CDbl(RegPartidas("IVA_PORC")))
                    Else
                        RegPartidas("PRECIO_LISTA") = PrecioMASIVA(CDbl(Grid.Item(Grid.Columns("PRECIO").Index, i).Value), CDbl(RegPartidas("IEPS_PORC")), CDbl(RegPartidas("IVA_PORC")))
                        RegPartidas("PRECIO_SIVA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                    End If

                    If Grid.Item(Grid.Columns("%DESCTO").Index, i).Value Is DBNull.Value Then
                        RegPartidas("DESCUENTO_PORC") = 0
                    Else
                        RegPartidas("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value)
                    End If
                    RegPartidas("TIPO_PROCTO") = Grid.Item(Grid.Columns("TIPO").Index, i).Value
                    RegPartidas("IVA") = Grid.Item(Grid.Columns("IVA").Index, i).Value
                    RegPartidas("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, i).Value
                    RegPartidas("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value
                    RegPartidas("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value
                    RegPartidas("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value
                    RegPartidas("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUB_DESC").Index, i).Value
                    RegPartidas("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                    RegPartidas("DEVOLUCIONES") = 0

                    ' REFERENCIA holds the grid ID of the source line when the optional ID column
                    ' exists and is not null, and 0 otherwise. The same ID later selects which
                    ' lines ActualizaPartida touches.
                    If ExisteColumna("ID") = True Then
                        If Not Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value Then
                            ID = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)
                            RegPartidas("REFERENCIA") = ID
                        Else
                            RegPartidas("REFERENCIA") = 0
                        End If
                    Else
                        RegPartidas("REFERENCIA") = 0
                    End If

                    ' PRECIO_POLITICA stores the raw grid price in either tax mode.
                    Dim PRECIO_POLITICA As Double = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                    RegPartidas("PRECIO_POLITICA") = PRECIO_POLITICA

                    ' The free fields keep the line type and the ALTO, ANCHO and MTS values with
                    ' the saved line.
                    RegPartidas("TXTLIBRE1") = Grid.Item(Grid.Columns("TIPO").Index, i).Value
                    RegPartidas("NUMLIBRE1") = Grid.Item(Grid.Columns("ALTO").Index, i).Value
                    RegPartidas("NUMLIBRE2") = Grid.Item(Grid.Columns("ANCHO").Index, i).Value
                    RegPartidas("NUMLIBRE3") = Grid.Item(Grid.Columns("MTS").Index, i).Value

                    dtPartidas.Rows.Add(RegPartidas)

                End If
            Next
            Dim ObjDocto As New clsDocto.clsDocto
            Dim IdDocto As Integer
            ' Header and lines are written through the shared connection and transaction, so they
            ' commit or roll back together with the inventory and folio steps.
            IdDocto = ObjDocto.GrabaDoctoAtomico(dtEncabezado, dtPartidas, "REMISIONES", objCmd, tx)

            ' The inventory exit is posted after the document is written and uses the updated
            ' folio.
            If gloAfectarInventario Then objCostos.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, objCmd, tx, False, False, True)
            objCostos = Nothing

            ' A cash income is recorded only for a CONTADO sale when FormaPago is set, as EFECT
            ' for the full total.
            If FormaDatosPagos = "CONTADO" And FormaPago = True Then
                Dim GrabaIngresos As New clsFormasPago.clsIngresos
                GrabaIngresos.GrabaIngreso(0, "EFECT", txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Ingreso, False, objCmd, tx)
                GrabaIngresos = Nothing
            End If

            ' For each line carrying a positive ID, ActualizaPartida runs inside tx with that
            ' line's REF, ID, code and quantity. It uses the same stop rule as the line-building
            ' loop.
            If ExisteColumna("ID") = True Then
                For i = 0 To Grid.Rows.Count - 1
                    Dim CantidadPart As Double = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                    Dim DescripcionPart As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value

                    If CantidadPart = 0 Or DescripcionPart = "" Then
                        Exit For
                    Else
                        If Not Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value Then
                            ID = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)
                            If ID > 0 Then
                                ActualizaPartida(objCmd, tx, CStr(Grid.Item(Grid.Columns("REF").Index, i).Value), ID, CStr(Grid.Item(Grid.Columns("CODIGO").Index, i).Value), CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value))
                            End If
                        End If
                    End If
                Next
            End If
            ' For credit sales CreaCargo runs inside the transaction. Its returned text later
            ' decides the final message and the cloud sync.
            If FormaDatosPagos = "CREDITO" Then Respuesta = CreaCargo(objCmd, tx)

            ' The commit happens only after every step succeeds. An exception anywhere above jumps
            ' to the Catch, so no partial remission remains.
            tx.Commit()
        Catch ex As Exception
            ' The inner Try ensures a failed rollback still closes the connection, resets the
            ' cursor and reports the original error, not the rollback error.
            Try
                ' Attempt to roll back the transaction. 
                tx.Rollback()
                objCmd.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception
                ' Throws an InvalidOperationException if the connection 
                ' is closed or the transaction has already been rolled 
                ' back on the server. 
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                objCmd.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        ' Reached only after a successful commit.
        objCmd.Close()

        Me.Cursor = Cursors.Default
        Dim strMsg As String = ""

        ' Example: the form showed folio 120, but the increment returned 121, so the user is told
        ' the new number.
        If FolioAnterior <> Val(txtFolio.Texto) Then strMsg = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        ' Any charge result other than the exact success text is shown as an error, but the
        ' remission is already committed. The folio-change note is not shown in that branch.
        If Respuesta <> "" Then
            If Respuesta <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Remisión registrada con éxito, pero error al crear el cargo: ", Respuesta, True, False, True)
            Else
                Mensaje.Mensaje("Remisión registrada con éxito.", strMsg, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Remisión registrada con éxito.", strMsg, True, False, True)
        End If

        'HABILITAR BOTONES
        btnExtras.Enabled = True
        ' The saved document is locked: only Nuevo, Imprimir and Extras stay usable, and the
        ' header controls are disabled.
        cboDocumento.Enabled = False
        txtDoctoReferencia.Enabled = False
        cboElaboracion.Enabled = False
        txtObservaciones.Enabled = False
        cboDocumento.Enabled = False
        cboPrecio.Enabled = False
        txtDescuentoGeneral.Enabled = False
        txtDiasCredito.Enabled = False
        btnNuevo.Enabled = True
        btnImprimir.Enabled = True
        btnAceptar.Enabled = False
        'DESHABILITAR CAJAS DE TEXTOS------------------------------------------------------------
        txtCliente.Enabled = False
        txtFecha.Enabled = False
        txtVendedor.Enabled = False
        cboPrecio.Enabled = False
        txtDoctoReferencia.Enabled = False
        cboDocumento.Enabled = False
        cboPrecio.Enabled = False
        cboElaboracion.Enabled = False
        ' The grid becomes read-only with whole-row selection, so the saved lines cannot be
        ' edited.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        ' Stock is sent to the cloud after every successful save, whether or not inventory was
        ' affected.
        Dim objCloud As New clsProcedures.clsProcedures
        objCloud.EnviarExistenciasCloud()
        objCloud = Nothing

        ' The charge is sent to cloud receivables only when CreaCargo reported the exact success
        ' text and both cloud flags are on. Only an unreachable-server result is shown; other
        ' results produce no message.
        If Respuesta = "Movimiento creado con éxito" Then
            If gloCLOUDCxC And gloCLOUDRegistroCxC Then
                Dim objSync As New clsSyncRenreRo.clsSyncRenreRo
                Dim Men As New clsSyncRenreRo.clsMensaje
                Men = objSync.EnviaCargoCxC(CStr(txtSerie.Texto & "-" & txtFolio.Texto), "")
                If Men.Mensaje = "No es posible conectar con el servidor remoto" Then
                    Mensaje.Mensaje("Error al enviar movimiento a CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                End If
                objSync = Nothing
            End If
        End If


    End Sub

    ''' <summary>
    ''' Grid.Columns with an unknown name returns Nothing, so this tests for an optional column such
    ''' as ID without raising an error.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            ExisteColumna = False
        Else
            ExisteColumna = True
        End If
    End Function

End Class
