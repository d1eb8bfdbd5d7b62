' Saves and prints remissions from the form's grid and header fields. The accept handler validates
' the input and asks for the payment form. It then runs every database write on one connection and
' one transaction: inventory exits, the atomic folio, the header and line rows, income or
' receivable entries, and updates to source-document lines. It commits only when all of them
' succeed. After a save the form stays locked until the new-document button calls Limpiar.
' Printing reads the saved remission back by folio and series, so it relies on txtFolio holding
' the folio assigned during the save.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsCrearTablas.clsCrearTablas
Imports clsDocto.clsDocto

Imports clsMinv.clsMinv
Imports clsFormasPago.clsIngresos

Imports System.Math

Partial Public Class frmRemisiones20
    Inherits Form

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The And is evaluated after the comparison, so this is true when the returns button is
        ' visible but disabled; in that state saving is handed to HasDevolucion instead.
        If btnDevoluciones.Visible And btnDevoluciones.Enabled = False Then

            HasDevolucion()
            Exit Sub

        End If

        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If

        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        If txtVendedor.Visible And txtVendedor.Texto = "" Then
            If MsgBox("No has especificado el vendedor del documento." & vbNewLine & "¿Deseas continuar?",
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Scans for the first row with a non-empty description and leaves at once when found; only
        ' if every row is blank does the last iteration report an error, e.g. three blank rows
        ' reach I = 2 and show a message.
        For I As Integer = 0 To Grid.Rows.Count - 1

            If Not Grid.Item(Grid.Columns("DESCRIPCION").Index, I).Value = "" Then Exit For

            If I = Grid.Rows.Count - 1 Then
                ' The wording depends on the total: a zero total gets the zero-amount message,
                ' otherwise the missing-line message.
                If txtTotal.Valor = 0 Then
                    Mensaje.Mensaje("No puedes realizar una remisión en 0.", "", True, False, True)
                Else
                    Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
                End If
                Exit Sub
            End If

        Next

        'Si tenenos limite de credito ... de averiguar si rebasa el limite de credito

        If panelCredito.Visible Then

            ' Compares the sale total with the value shown in txtMontoMax; No is the default
            ' button, so pressing Enter cancels the save.
            If txtTotal.Valor > txtMontoMax.Valor Then

                If MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & vbCr & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then
                    Exit Sub
                End If

            End If
        End If

        ' sFormasPago starts as cash and only becomes CREDITO through the dialogs below; it later
        ' decides the header balances, AFECTA_CXC and whether a receivable charge is created.
        Dim sFormasPago As String = "CONTADO"
        ' PAGOFACT in the DATOS section of Conf.ini, defaulting to False, enables the detailed
        ' payment dialog here and the GrabaIngresoAtomico call after the save.
        Dim blFP As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOFACT", False))
        Dim EntraFPago As Boolean = False
        Dim dtIngresos As DataTable = New DataTable

        ' Credit customers with receivables enabled get the payment-form dialog with credit
        ' allowed; everyone else goes to the branch where credit is not permitted.
        If AfectaCxC And lblContado.Text = "CLIENTE DE CREDITO" Then

            Dim FP As frmFormaPago = New frmFormaPago() With {.CreditoPermitido = True, .DesctoContado = 0, .Total = txtTotal.Valor}
            FP.lblDocumento.Text = cboDocumento.Text
            FP.ShowDialog()
            If FP.Credito Then
                AfectaCxC = True
                sFormasPago = "CREDITO"
            ElseIf FP.Contado Then
                sFormasPago = "CONTADO"
                If blFP Then
                    FPag = New frmFPago
                    With FPag

                        .TotalaPagar = txtTotal.Valor
                        .Referencia = NotaActual & "-" & txtFolio.Texto
                        .ShowDialog()

                        ' Cancelling the detailed payment while choosing credit switches the sale
                        ' to credit and jumps straight to the save; cancelling without credit
                        ' aborts; accepting keeps the captured income rows and clears AfectaCxC so
                        ' they are recorded after the save.
                        If Not .Ok And .Credito Then
                            AfectaCxC = True
                            sFormasPago = "CREDITO"
                            GoTo continua
                        ElseIf Not .Ok Then
                            Exit Sub
                        Else
                            dtIngresos = .dtIng
                            EntraFPago = True
                            AfectaCxC = False
                        End If

                    End With
                End If
            ElseIf Not FP.Contado And Not FP.Credito Then
                Exit Sub

            End If

            FP = Nothing

        Else
            Dim FP As frmFormaPago = New frmFormaPago
            FP.lblDocumento.Text = cboDocumento.Text
            FP.CreditoPermitido = False
            FP.DesctoContado = 0
            FP.Total = txtTotal.Valor
            FP.ShowDialog()
            ' Choosing credit here leaves sFormasPago as cash, since credit is not permitted for
            ' this customer.
            If FP.Credito Then
            ElseIf FP.Contado Then
                sFormasPago = "CONTADO"
                If blFP Then
                    FPag = New frmFPago
                    With FPag

                        .TotalaPagar = txtTotal.Valor
                        .Referencia = NotaActual & "-" & txtFolio.Texto
                        .ShowDialog()

                        If Not .Ok And .Credito Then
                            AfectaCxC = True
                            sFormasPago = "CREDITO"
                            GoTo continua
                        ElseIf Not .Ok Then
                            Exit Sub
                        Else
                            dtIngresos = .dtIng
                            EntraFPago = True
                            AfectaCxC = False
                        End If

                    End With
                End If
            ElseIf Not FP.Contado And Not FP.Credito Then
                Exit Sub

            End If

            FP = Nothing
            ' Any path that reaches this line ends as cash; only the jump at the GoTo below skips
            ' it and keeps CREDITO.
            sFormasPago = "CONTADO"

        End If

' Both payment branches meet here, with sFormasPago, AfectaCxC and dtIngresos already settled.
continua:
        Dim sAfectaCxC = ""
        Cursor = Cursors.WaitCursor

        ' *** regos para realizar transaccion

        'Creamos un objeto de conexxion
        Dim miconexcion = New clsConexiones.clsConexiones
        Dim myConn = New SqlConnection
        If Not miconexcion.Conexion(myConn) Then
            Cursor = Cursors.Default
            Mensaje.Mensaje("No se pudo conectar a la base de datos.", "", True, False, True)
            Exit Sub
        End If

        'ahora si comenzar la transaccion
        Dim sqlTran As SqlTransaction
        ' Every later read and write receives myConn and sqlTran, so the whole remission commits
        ' or rolls back as a unit.
        sqlTran = myConn.BeginTransaction("COMPRA")

        ' Keeps the folio typed before the atomic increment so the user can be told after the save
        ' if it changed.
        Dim lFolioCompara As Long = Val(txtFolio.Texto)

        Dim sIdDocto As Long
        Try


            Dim InvMinv As New clsMinv.clsMinv
            Dim sCodigo As String


            If gloAfectarInventario Then


                InvMinv.Inicializa(False, True)
                InvMinv.CostoPromedio = AfectaCtoPromedio
                InvMinv.UltimoCosto = AfectaUltCosto

                Dim precioneto As Double
                Dim mysoperc As Double
                Dim myseps As Double

                Dim CostoPromedio As Double

                ' Stops at the first row with a null or zero quantity or an empty description;
                ' rows after that are ignored, matching the other grid loops in this method.
                For I As Integer = 0 To Grid.Rows.Count - 1
                    If Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value Is System.DBNull.Value Then Exit For
                    If Val(Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value) = 0 Or Grid.Item(Grid.Columns("DESCRIPCION").Index, I).Value = "" Then Exit For
                    sCodigo = Grid(Grid.Columns("CODIGO").Index, I).Value
                    precioneto = Convert.ToDouble(Grid(Grid.Columns("PRECIO_NETO").Index, I).Value)

                    '===================================================================================
                    If VenderAbajo Then

                        ' The average cost is read inside the open transaction; if the user
                        ' refuses to sell below cost, the transaction is rolled back before
                        ' anything is saved.
                        CostoPromedio = InvMinv.DameCostoPromedio(sCodigo, myConn, sqlTran)
                        If CostoPromedio > precioneto Then
                            If MsgBox("El Costo NETO del producto " & Grid(Grid.Columns("DESCRIPCION").Index, I).Value & " [" & CostoPromedio & "] es mayor que el precio de venta NETO [" & precioneto & "]" & "¿Deseas continuar con la venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then
                                sqlTran.Rollback()
                                Cursor = Cursors.Default
                                myConn.Close()
                                Exit Sub
                            End If
                        End If

                    End If


                    '==================================================================================

                    mysoperc = Grid(Grid.Columns("%IEPS").Index, I).Value
                    myseps = Grid(Grid.Columns("%IVA").Index, I).Value
                    precioneto = PrecioMENOSIVA(precioneto, mysoperc, myseps)

                    'VALORES NOTA: COD, Cant, PrecioSinIAUC, PrecioLista, Fecha, Cliente, Observ, Usuario, Vendedor, Concepto, Folio, VModificar, 

                    InvMinv.AddPartida("R", Grid(Grid.Columns("CODIGO").Index, I).Value, Grid(Grid.Columns("CANTIDAD").Index, I).Value, 0, precioneto, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, _
                                       Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, "I", 0)
                Next
                ' When negative stock is not allowed, the queued movements are validated inside
                ' the transaction; on failure everything is rolled back and the method returns
                ' without its own message.
                If Not gloPermitirNegativos Then
                    If Not InvMinv.ValidaInventarioAtomica(myConn, sqlTran) Then
                        sqlTran.Rollback()
                        myConn.Close()
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If

            End If


            'tengo que obtener un folio a base de un documento .... incrementar folios

            'Actualiza el Folio Atomicamente

            sIdDocto = miconexcion.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Remisiones, Concepto, CInt(txtFolio.Texto), myConn, sqlTran)
            txtFolio.Texto = sIdDocto

            Dim CrearTablaRem As New clsCrearTablas.clsCrearTablas
            Dim dtRemCab As DataTable = CrearTablaRem.RemisionesCabeza

            Dim newrowCab As DataRow = dtRemCab.NewRow

            newrowCab.Item("TIPO") = strTipo
            newrowCab.Item("FECHA") = txtFecha.Fecha
            newrowCab.Item("FECHAV") = txtFechaVencimiento.Fecha
            newrowCab.Item("DOCUMENTO") = Concepto
            newrowCab.Item("SERIE") = txtSerie.Texto
            newrowCab.Item("FOLIO") = txtFolio.Texto
            newrowCab.Item("USUARIO") = txtUsuario.Texto
            newrowCab.Item("STATUS") = "A"
            ' Series and folio joined with a dash, e.g. series A and folio 15 give "A-15".
            newrowCab.Item("REFERENCIA") = txtSerie.Texto + "-" + txtFolio.Texto
            newrowCab.Item("CLIENTE") = txtCliente.Texto
            newrowCab.Item("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            newrowCab.Item("DESCUENTO_PORC") = 0
            newrowCab.Item("DESCUENTO_MONTO") = txtDescuento.Valor
            ' Net subtotal is subtotal minus discount, e.g. 100 - 10 = 90.
            newrowCab.Item("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            newrowCab.Item("IVA") = txtIVA.Valor
            newrowCab.Item("IEPS") = txtIEPS.Valor
            newrowCab.Item("TOTAL") = txtTotal.Valor

            ' A credit sale is charged for the full total and left open with that balance; a cash
            ' sale is recorded with no charge and already settled.
            If sFormasPago = "CREDITO" Then

                newrowCab.Item("CARGOS") = txtTotal.Valor
                newrowCab.Item("ABONOS") = 0
                newrowCab.Item("SALDO") = txtTotal.Valor
                newrowCab.Item("SALDADO") = False

            Else

                newrowCab.Item("CARGOS") = 0
                newrowCab.Item("ABONOS") = 0
                newrowCab.Item("SALDO") = 0
                newrowCab.Item("SALDADO") = True

            End If

            newrowCab.Item("VENDEDOR") = txtVendedor.Texto
            newrowCab.Item("OBSERVACIONES") = txtObservaciones.Text
            newrowCab.Item("FORMA_PAGO") = sFormasPago

            ' AFECTA_CXC follows the payment form, as CARGOS/SALDO above do.
            If sFormasPago = "CONTADO" Then
                newrowCab.Item("AFECTA_CXC") = False
            ElseIf sFormasPago = "CREDITO" Then
                newrowCab.Item("AFECTA_CXC") = True
            End If


            ' The combo index is zero-based and price lists start at 1, so index 0 is stored as
            ' list 1; Limpiar applies the reverse.
            newrowCab.Item("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1

            newrowCab.Item("TXTLIBRE1") = txtNombreCliente.Texto
            newrowCab.Item("TXTLIBRE2") = ""
            newrowCab.Item("TXTLIBRE3") = ""
            dtRemCab.Rows.Add(newrowCab)

            Dim dtRemPart As New DataTable
            dtRemPart = CrearTablaRem.RemisionesPart


            Dim Existencia As Double
            Dim sDescr As String
            Dim dDescuentos As Double = 0

            ' Builds one line row per grid row, stopping at the first null quantity or blank line,
            ' like the inventory loop.
            For i As Integer = 0 To Grid.Rows.Count - 1


                If Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value Is System.DBNull.Value Then Exit For


                Existencia = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                sDescr = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                sCodigo = Grid(Grid.Columns("CODIGO").Index, i).Value

                ' PrecioSINImp splits the grid price into its tax-free unit price and per-unit IVA
                ' and IEPS, which are multiplied by the quantity below.
                Dim DPrecioSI As DetalleImpuestos = PrecioSINImp(CDbl(Grid.Item(Grid.Columns("PRECIO").Index, i).Value),
                                                          CDbl(Grid.Item(Grid.Columns("%IEPS").Index, i).Value), CDbl(Grid.Item(Grid.Columns("%IVA").Index, i).Value))

                If Existencia = 0 Or sDescr = "" Then Exit For

                Dim newrowPart As DataRow = dtRemPart.NewRow

                newrowPart.Item("TIPO_PROCTO") = "I"

                newrowPart.Item("NUM_PARTIDA") = i + 1
                newrowPart.Item("CODIGO") = sCodigo
                newrowPart.Item("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                newrowPart.Item("PRECIO_SIVA") = DPrecioSI.Precio
                newrowPart.Item("CANTIDAD") = Existencia
                ' Tax-free unit price times quantity, e.g. 50 × 3 = 150.
                newrowPart.Item("SUBTOTAL_ANTES_DESC") = DPrecioSI.Precio * Existencia

                If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is System.DBNull.Value Then
                    newrowPart.Item("IVA_PORC") = 0
                Else
                    newrowPart.Item("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                End If

                If Grid.Item(Grid.Columns("%DESCTO").Index, i).Value Is System.DBNull.Value Then
                    newrowPart.Item("DESCUENTO_PORC") = 0
                Else
                    newrowPart.Item("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value)
                End If

                newrowPart.Item("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, i).Value
                ' The discount percentage is stored, but the discounted price equals the tax-free
                ' price and the discount amount is 0, so the line subtotal is not reduced here.
                newrowPart.Item("PRECIO_CON_DESC") = DPrecioSI.Precio
                newrowPart.Item("DESCUENTO") = 0
                newrowPart.Item("SUBTOTAL_DESP_DESC") = DPrecioSI.Precio * Existencia
                newrowPart.Item("IVA") = DPrecioSI.IVA * Existencia
                newrowPart.Item("IEPS") = DPrecioSI.IEPS * Existencia
                ' The line total is copied from the grid rather than recomputed from the tax
                ' figures above.
                newrowPart.Item("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value

                newrowPart.Item("REFERENCIA") = 0
                ' Cost is read inside the same transaction and stored with the line.
                Dim Costo As Double = miconexcion.DameCosto(sCodigo, myConn, sqlTran, 0)
                newrowPart.Item("COSTO") = Costo
                newrowPart.Item("PRECIO_POLITICA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                dtRemPart.Rows.Add(newrowPart)

            Next

            Dim docto As New clsDocto.clsDocto

            Dim idr As Integer

            ' Writes the header and line tables to the remission tables in one transactional call.
            idr = docto.GrabaDoctoAtomico(dtRemCab, dtRemPart, "REMISIONES", myConn, sqlTran)

            ' Posts the inventory movements queued earlier, only when inventory is affected, which
            ' matches the block that queued them.
            If gloAfectarInventario Then InvMinv.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, myConn, sqlTran, False, False, True)
            InvMinv = Nothing


            ' A cash sale also records an income entry for the full total when FormaPago is set.
            If sFormasPago = "CONTADO" And FormaPago Then
                Dim ing As New clsFormasPago.clsIngresos()
                ing.GrabaIngreso(0, "REM", txtTotal.Valor, "", txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Ingreso, False, myConn, sqlTran)
                ing = Nothing
            End If

            ' Only grids that have an ID column carry lines from another document; each such line
            ' with a positive ID is updated through ActualizaPartida, using its REF, code and sold
            ' quantity.
            If ExisteColumna("ID") Then
                For I As Integer = 0 To Grid.Rows.Count - 1
                    Existencia = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value)
                    sDescr = Grid.Item(Grid.Columns("DESCRIPCION").Index, I).Value

                    If Existencia = 0 Or sDescr = "" Then Exit For

                    If Grid(Grid.Columns("ID").Index, I).Value IsNot System.DBNull.Value Then
                        Dim IdPart As Long = Val(Grid(Grid.Columns("ID").Index, I).Value)
                        If IdPart > 0 Then
                            ActualizaPartida(myConn, sqlTran, Grid(Grid.Columns("REF").Index, I).Value, IdPart, Grid(Grid.Columns("CODIGO").Index, I).Value, Grid(Grid.Columns("CANTIDAD").Index, I).Value)
                        End If
                    End If
                Next
            End If


            ' CreaCargo returns a status text that is only checked after the commit, so a charge
            ' message never undoes the saved remission.
            If sFormasPago = "CREDITO" Then

                sAfectaCxC = CreaCargo(myConn, sqlTran)

            End If
            ' Records the payment rows captured by the detailed payment dialog; AfectaCxC is False
            ' only when that dialog was accepted or the flag was already off.
            If blFP Then
                If Not AfectaCxC Then

                    Call GrabaIngresoAtomico(dtIngresos, txtFecha.Fecha, myConn, sqlTran, 0, False)
                End If
            End If

            ' Reached only when no step above threw; any exception skips it and lands in the
            ' rollback below.
            sqlTran.Commit()

        Catch ex As Exception
            ' Attempt to roll back the transaction. 

            Try
                ' Rollback is wrapped in its own Try because it can itself throw; either way the
                ' connection is closed, the cursor reset and the original error shown.
                sqlTran.Rollback()
                myConn.Close()
                Cursor = Cursors.Default

                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub

            Catch exRollback As Exception
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                myConn.Close()
                Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            End Try

        End Try

        myConn.Close()
        Cursor = Cursors.Default

        Dim sIncremento As String = ""

        ' The folio can differ from the typed one when another save took it first, e.g. 120 typed
        ' and 121 assigned, and the user is told of the new number.
        If lFolioCompara <> Val(txtFolio.Texto) Then
            sIncremento = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If

        ' An empty status means no charge was attempted; any text other than the exact success
        ' message is shown as a charge error even though the remission is already committed.
        If sAfectaCxC <> "" Then

            If sAfectaCxC <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Remisión registrada con éxito, pero error al crear el cargo: ", sAfectaCxC, True, False, True)
            Else
                Mensaje.Mensaje("Remisión registrada con éxito.", sIncremento, True, False, True)
            End If

        Else
            Mensaje.Mensaje("Remisión registrada con éxito.", sIncremento, True, False, True)
        End If

        ' Locks the header and makes the grid read-only so the saved remission can only be printed
        ' or replaced with a new one.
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
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Resets the form for a new remission; it runs from the new-document button after a save.
    ''' </summary>
    Private Sub Limpiar()

        strTipo = ""
        lblDiasCredito.Visible = False
        txtDiasCredito.Visible = False
        lblFechaVencimiento.Visible = False
        txtFechaVencimiento.Visible = False

        btnImprimir.Enabled = False
        lblAfectoCxC.Visible = False
        txtCliente.Texto = ""
        txtCliente.Enabled = True
        txtFecha.Fecha = DameFecha()
        txtFecha.Enabled = True
        txtFechaVencimiento.Texto = ""
        lblContado.Visible = False
        txtDoctoReferencia.Enabled = True
        cboElaboracion.Enabled = True
        txtObservaciones.Enabled = True
        cboDocumento.Enabled = True
        cboPrecio.Enabled = True
        txtDescuentoGeneral.Enabled = True
        btnCliente.Enabled = False
        txtDiasCredito.Enabled = True

        ' Selects the default price list, converting its one-based number to the zero-based combo
        ' index.
        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1

        txtArticulos.Texto = ""
        txtPartidas.Texto = ""

        With Grid
            .DataSource = Nothing
            .Rows.Clear()
            ' Rebuilds the grid columns after clearing both the data source and the rows.
            ColumnasGrid()
        End With

        ' Restores AfectaCxC from auxAfectaCxC because the payment choices in btnAceptar overwrite
        ' it for each sale.
        AfectaCxC = Me.auxAfectaCxC

        txtSubTotal.Valor = 0
        txtDescuento.Valor = 0
        txtIVA.Valor = 0
        txtIEPS.Valor = 0
        txtTotal.Valor = 0

        txtVendedor.Enabled = True
        txtVendedor.Texto = ""
        txtDoctoReferencia.Texto = ""
        txtDoctoReferencia.Enabled = True

        txtObservaciones.Text = ""

        ' Shows the next folio as a suggestion; the folio actually stored is assigned atomically
        ' during the save.
        txtFolio.Texto = Val(txtFolio.Texto) + 1

        txtNombreCliente.Texto = ""
        btnNuevo.Enabled = False
        btnAceptar.Enabled = True


        txtDiasCredito.Texto = ""

        cboDocumento.Enabled = True
        cboPrecio.Enabled = True
        cboElaboracion.Enabled = True

        txtCliente.Enfoca()

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Prints the saved remission chosen by the current folio and series, either on the thermal
    ''' printer or through the report module.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim FImp As New frmImprimir
        FImp.TDocto = frmImprimir.tipoDocumento.Remisiones
        FImp.ShowDialog()
        If Not FImp.Ok Then
            FImp = Nothing
            Exit Sub
        End If

        If FImp.Tipo = "MINI" Then
            Dim conMini As New clsConexiones.clsConexiones
            Dim ConnMini As New SqlConnection
            If Not conMini.Conexion(ConnMini) Then
                Exit Sub
            End If
            Dim cmdId As New SqlCommand("SELECT ID FROM REMISIONES_CAB WHERE FOLIO = @FOLIO AND SERIE = @SERIE", ConnMini)
            cmdId.Parameters.AddWithValue("@FOLIO", txtFolio.Texto)
            cmdId.Parameters.AddWithValue("@SERIE", txtSerie.Texto)
            ' ExecuteScalar returns the ID from the first matching row, which the thermal printer
            ' then uses to load the remission.
            ID = cmdId.ExecuteScalar()
            ConnMini.Close()
            Dim t As New clsTermica80.clsTermica
            t.ImprimeRemision(Me.ID)
            Exit Sub
        End If

        ' The format is read before the dialog reference is released.
        Dim sForm As String = FImp.Formato
        FImp = Nothing

        Cursor = Cursors.WaitCursor

        Dim conex As New clsConexiones.clsConexiones
        Dim ConnLocal As New SqlConnection
        If Not conex.Conexion(ConnLocal) Then
            Exit Sub
        End If

        Dim ds As DataSet = New DataSet
        Dim sSQL As String = "SELECT     dbo.REMISIONES_CAB.*, dbo.CLIENTES.*  " + _
                             "FROM dbo.REMISIONES_CAB INNER JOIN  " + _
                             "dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE  " + _
                             "WHERE dbo.REMISIONES_CAB.FOLIO = @FOLIO AND dbo.REMISIONES_CAB.SERIE = @SERIE"

        'Para sacar el ID del documento
        Dim dtMax As DataTable = New DataTable
        Dim roModCab As DataRow
        Dim cmdMax As New SqlCommand("SELECT ID FROM REMISIONES_CAB WHERE FOLIO = @FOLIO AND SERIE = @SERIE", ConnLocal)
        cmdMax.Parameters.AddWithValue("@FOLIO", txtFolio.Texto)
        cmdMax.Parameters.AddWithValue("@SERIE", txtSerie.Texto)
        Dim daMax As New SqlDataAdapter(cmdMax)
        daMax.Fill(dtMax)
        ' Takes the first row of the ID lookup; its ID is then used for the line query.
        roModCab = dtMax.AsEnumerable.ElementAtOrDefault(0)
        ID = roModCab.Item("ID")
        dtMax = Nothing

        ' A second query is appended after a semicolon so one Fill returns both tables, header
        ' first and lines second.
        sSQL = sSQL + ";SELECT     dbo.REMISIONES_PART.*, dbo.INVENTARIO.*  " + _
                      "FROM   dbo.REMISIONES_PART INNER JOIN  " + _
                      "dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " + _
                      " WHERE dbo.REMISIONES_PART.IDDOCTO = " & ID

        Dim strSql = New SqlDataAdapter(sSQL, ConnLocal)
        strSql.SelectCommand.Parameters.AddWithValue("@FOLIO", txtFolio.Texto)
        strSql.SelectCommand.Parameters.AddWithValue("@SERIE", txtSerie.Texto)

        ' Closing before Fill is fine because SqlDataAdapter.Fill opens a closed connection itself
        ' and closes it again afterwards.
        ConnLocal.Close()

        strSql.Fill(ds)

        ' The report reads the tables by these names.
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"

        Dim sNomReporte As String = AppPath()
        ' The XML goes to a folder named XML at the root of the application's drive, e.g. an
        ' application in C:\App writes C:\XML\Remision.xml.
        sNomReporte = System.IO.Path.GetPathRoot(AppPath()) + "XML\Remision.xml"

        ' The schema is written with the data so the report can rebuild column types from the
        ' file.
        ds.WriteXml(sNomReporte, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default

        Dim impRem As New ReportesImpresiones.clsReportesImpresiones

        impRem.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Pantalla
        impRem.Titulo = "Impresión de Remisión"
        impRem.Periodo = ""
        ' Shows on screen the report for the chosen format, fed from the XML file just written.
        impRem.SeleccionFormato(sForm, sNomReporte)
        impRem = Nothing


    End Sub

End Class
