' Records a remission from the grid in a single SQL transaction and prints it afterwards.
' btnAceptar_Click validates the form and asks how the sale will be paid. Then, inside one
' transaction, it checks and queues inventory, takes the next folio, builds header and line
' DataTables for clsDocto, and records income or an accounts-receivable charge before committing.
' After a save the form is locked so that only Nuevo and Imprimir are useful, and Limpiar reopens
' it for the next document. btnImprimir_Click reloads the saved header and lines by folio and
' series, writes them to an XML file and passes that file to the chosen report format.
Imports System.Data.SqlClient
Imports clsConexiones
Imports ReportesImpresiones
Imports clsCrearTablas
Imports clsDocto
Imports clsMinv
Imports clsFormasPago
Partial Public Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each validation failure shows a message and returns before any connection is opened, so
    ''' nothing is written until the Grabar section is reached.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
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

        If txtVendedor.Visible = True And txtVendedor.Texto = "" Then
            If MsgBox("No has especificado el vendedor del documento." & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Nothing) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The first row with a description jumps to HayPartidas. With no such row, a zero total
        ' gets its own message, any other total asks for at least one line, and both cases return.
        Dim i As Integer = 0
        For i = 0 To ((Grid.Rows.Count) - 1)
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value <> "" Then
                GoTo HayPartidas
            End If
        Next

        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes realizar una remisión en 0.", "", True, False, True)
            Exit Sub
        End If

        Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
        Exit Sub

HayPartidas:
        ' The limit check runs only while the credit panel is shown. Exceeding txtMontoMax only
        ' asks for confirmation and does not block the sale.
        If panelCredito.Visible Then
            If txtTotal.Valor > txtMontoMax.Valor Then
                If MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & Chr(13) & "¿Deseas continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Nothing) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' strForma starts as cash and becomes CREDITO only through a dialog choice. It later
        ' decides the header balance fields, AFECTA_CXC, and whether income or a charge is
        ' recorded.
        Dim strForma As String = "CONTADO"

        ' When the PAGOFACT flag in Conf.ini is on, a cash sale also opens frmFPago to capture the
        ' individual payments, which are kept in dtFPagos for GrabaIngresoAtomico.
        Dim LeerPagoFac As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOFACT", False)

        Dim LeerPAgo As Boolean = False
        Dim dtFPagos As New DataTable


        ' Only a client labelled as credit with AfectaCxC set gets a payment dialog that allows
        ' credit; every other sale goes through the else branch with CreditoPermitido off.
        If AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO" Then

            Dim frmF As New frmFormaPago
            frmF.CreditoPermitido = True

            frmF.DesctoContado = 0
            frmF.Total = txtTotal.Valor
            frmF.lblDocumento.Text = cboDocumento.Text

            frmF.ShowDialog()
            frmF.Dispose()
            ' Credito and Contado are read from the dialog after it closes. If both are False the
            ' user cancelled, and the save stops.
            If frmF.Credito = True Then
                AfectaCxC = True
                strForma = "CREDITO"
            Else
                If frmF.Contado = True Then
                    strForma = "CONTADO"

                    If LeerPagoFac = True Then

                        FPag = New frmFPago
                        FPag.TotalaPagar = txtTotal.Valor
                        FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                        FPag.ShowDialog()

                        ' After frmFPago, a not-Ok result with Credito set turns the sale into
                        ' credit, a plain not-Ok cancels, and Ok keeps the captured payments and
                        ' clears AfectaCxC. The first and last cases jump straight to Grabar.
                        If FPag.Ok = False And FPag.Credito = True Then
                            AfectaCxC = True
                            strForma = "CREDITO"
                            GoTo Grabar
                        Else
                            If FPag.Ok = False Then
                                Exit Sub
                            Else
                                dtFPagos = FPag.dtIng
                                LeerPAgo = True
                                AfectaCxC = False
                                GoTo Grabar
                            End If
                        End If

                    End If

                Else
                    If frmF.Contado = False And frmF.Credito = False Then
                        Exit Sub
                    End If
                End If

            End If
            frmF = Nothing
        Else
            Dim frmF As New frmFormaPago
            frmF.lblDocumento.Text = cboDocumento.Text
            frmF.CreditoPermitido = False
            frmF.DesctoContado = 0
            frmF.Total = txtTotal.Valor
            frmF.ShowDialog()
            frmF.Dispose()
            If frmF.Credito = True Then
            Else
                If frmF.Contado = True Then
                    strForma = "CONTADO"

                    If LeerPagoFac = True Then
                        FPag = New frmFPago
                        FPag.TotalaPagar = txtTotal.Valor
                        FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                        FPag.ShowDialog()

                        If FPag.Ok = False And FPag.Credito = True Then
                            AfectaCxC = True
                            strForma = "CREDITO"
                            GoTo Grabar
                        Else
                            If FPag.Ok = False Then
                                Exit Sub
                            Else
                                dtFPagos = FPag.dtIng
                                LeerPAgo = True
                                AfectaCxC = False
                                GoTo Grabar
                            End If
                        End If

                    End If

                Else
                    If frmF.Contado = False And frmF.Credito = False Then
                        Exit Sub
                    End If
                End If

            End If
            frmF = Nothing

            ' This line is reached only when no GoTo Grabar was taken, so in this branch the sale
            ' is saved as cash whichever flag the dialog returned.
            strForma = "CONTADO"
        End If

' Grabar is the common entry for every payment path. From here on, each early exit must roll back,
' close Cnn and restore the cursor.
Grabar:
        Me.Cursor = Cursors.WaitCursor

        Dim aConexion As New clsConexiones.clsConexiones

        Dim Cnn As New SqlConnection

        If aConexion.Conexion(Cnn) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        Dim Transa As SqlClient.SqlTransaction

        ' Every database call below is passed Cnn and Transa so that they share this transaction,
        ' which is committed only at the end.
        Transa = Cnn.BeginTransaction("COMPRA")

        ' Keeps the folio shown before saving. It is compared afterwards with the folio actually
        ' assigned, so the user can be told if it changed.
        Dim nFolio As Long = Val(txtFolio.Texto)

        Dim strForig As String = ""

        Try
            Dim Minv As New clsMinv.clsMinv

            ' Inventory is touched only when gloAfectarInventario is on. Each grid row becomes a
            ' pending movement in Minv, which SalidaAtomica posts once the document has been
            ' written.
            If gloAfectarInventario Then
                Minv.Inicializa(False, True)
                Minv.CostoPromedio = AfectaCtoPromedio
                Minv.UltimoCosto = AfectaUltCosto

                For r As Integer = 0 To (Grid.Rows.Count) - 1
                    Dim codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, r).Value
                    Dim precio As Double = Grid.Item(Grid.Columns("PRECIO_NETO").Index, r).Value

                    ' With VenderAbajo on, a row whose average cost exceeds its net price asks for
                    ' confirmation, and answering No rolls back and stops.
                    If VenderAbajo Then
                        Dim CtoProm As Double = Minv.DameCostoPromedio(codigo, Cnn, Transa)

                        If CtoProm > precio Then

                            If MsgBox("El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, r).Value & " [" & CtoProm & "] es mayor que el precio de venta NETO [" & precio & "]" & "¿Deseas continuar con la venta?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Nothing) = MsgBoxResult.No Then
                                Transa.Rollback()

                                Me.Cursor = Cursors.Default
                                Cnn.Close()

                                Exit Sub
                            End If
                        End If
                    End If

                    ' The movement price is the row's net price with IEPS and IVA removed using
                    ' that row's percentages, so the movement carries a pre-tax amount.
                    precio = PrecioMENOSIVA(precio, Grid.Item(Grid.Columns("%IEPS").Index, r).Value, Grid.Item(Grid.Columns("%IVA").Index, r).Value)

                    Minv.AddPartida("R", Grid.Item(Grid.Columns("CODIGO").Index, r).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value, 0, precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, Me.Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, "I", 0)

                Next

                ' Unless negative stock is allowed, ValidaInventarioAtomica checks the queued
                ' movements inside the transaction, and a failure rolls back and returns.
                If gloPermitirNegativos = False Then
                    If Minv.ValidaInventarioAtomica(Cnn, Transa) = False Then

                        Transa.Rollback()
                        Cnn.Close()
                        Me.Cursor = Cursors.Default

                        Exit Sub
                    End If
                End If
            End If

            ' The folio is taken atomically inside the transaction, starting from the typed folio.
            ' The returned value is written back so that the header, the inventory posting and the
            ' final message all use it.
            Dim nFolioNuevo As Long = aConexion.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Remision, Concepto, CInt(txtFolio.Texto), Cnn, Transa)

            txtFolio.Texto = nFolioNuevo

            Dim aCrear As New clsCrearTablas.clsCrearTablas

            Dim dtCab As DataTable = aCrear.RemisionesCabeza

            Dim Rw As DataRow = dtCab.NewRow

            Rw("TIPO") = strTipo
            Rw("FECHA") = txtFecha.Fecha
            Rw("FECHAV") = txtFechaVencimiento.Fecha
            Rw("DOCUMENTO") = Concepto
            Rw("SERIE") = txtSerie.Texto
            Rw("FOLIO") = txtFolio.Texto
            Rw("USUARIO") = txtUsuario.Texto
            Rw("STATUS") = "A"
            Rw("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            Rw("CLIENTE") = txtCliente.Texto
            Rw("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            Rw("DESCUENTO_PORC") = 0
            Rw("DESCUENTO_MONTO") = txtDescuento.Valor
            Rw("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            Rw("IVA") = txtIVA.Valor
            Rw("IEPS") = txtIEPS.Valor
            Rw("TOTAL") = txtTotal.Valor

            ' A credit sale opens a balance equal to the total; for example, a 1160 sale stores
            ' CARGOS 1160, ABONOS 0, SALDO 1160 and SALDADO False. Any other sale is stored as
            ' settled with a zero balance.
            If AfectaCxC = True And strForma = "CREDITO" Then
                Rw("CARGOS") = txtTotal.Valor
                Rw("ABONOS") = 0
                Rw("SALDO") = txtTotal.Valor

                Rw("SALDADO") = False
            Else
                Rw("CARGOS") = 0
                Rw("ABONOS") = 0
                Rw("SALDO") = 0

                Rw("SALDADO") = True
            End If

            Rw("VENDEDOR") = txtVendedor.Texto
            Rw("OBSERVACIONES") = txtObservaciones.Text
            Rw("FORMA_PAGO") = strForma
            ' AFECTA_CXC follows strForma, not the AfectaCxC field, which can still be True for a
            ' cash sale.
            If strForma = "CONTADO" Then
                Rw("AFECTA_CXC") = False
            Else
                If strForma = "CREDITO" Then
                    Rw("AFECTA_CXC") = True
                End If
            End If

            ' The price list is stored 1-based, so combo index 0 is saved as list 1; Limpiar
            ' applies the inverse.
            Rw("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1

            Rw("TXTLIBRE1") = txtNombreCliente.Texto
            Rw("TXTLIBRE2") = ""
            Rw("TXTLIBRE3") = ""

            dtCab.Rows.Add(Rw)


            'Partidas
            Dim dtParti As New DataTable
            dtParti = aCrear.RemisionesPart

            Dim nCant As Double
            Dim nCosto As Double

            ' Lines are read from the top, and the loop stops at the first row with a null or zero
            ' quantity or an empty description. Rows after such a row are not saved.
            For Renglon = 0 To (Grid.Rows.Count - 1)
                If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is System.DBNull.Value Then
                    Exit For
                End If

                nCant = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
                Dim nDesc As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
                Dim ncodigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value

                ' PrecioSINImp splits the row's list price into a pre-tax unit price plus per-unit
                ' IVA and IEPS. These are multiplied by the quantity below; for example, quantity
                ' 3 at a unit price of 10 gives subtotals of 30.
                Dim monto As DetalleImpuestos = PrecioSINImp(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value, Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value, Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)

                If nCant = 0 Or nDesc = "" Then Exit For

                Dim RwNvo As DataRow = dtParti.NewRow

                RwNvo("TIPO_PROCTO") = "I"
                RwNvo("NUM_PARTIDA") = Renglon + 1

                RwNvo("CODIGO") = ncodigo
                RwNvo("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value

                RwNvo("PRECIO_SIVA") = monto.Precio
                RwNvo("CANTIDAD") = nCant
                RwNvo("SUBTOTAL_ANTES_DESC") = monto.Precio * nCant

                If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is System.DBNull.Value Then
                    RwNvo("IVA_PORC") = 0
                Else
                    RwNvo("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
                End If

                If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is System.DBNull.Value Then
                    RwNvo("DESCUENTO_PORC") = 0
                Else
                    RwNvo("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
                End If

                RwNvo("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, Renglon).Value
                ' No line-level discount amount is stored here: the discounted price equals the
                ' pre-tax price and DESCUENTO is 0, while the grid percentage is still kept in
                ' DESCUENTO_PORC.
                RwNvo("PRECIO_CON_DESC") = monto.Precio
                RwNvo("DESCUENTO") = 0
                RwNvo("SUBTOTAL_DESP_DESC") = monto.Precio * nCant
                RwNvo("IVA") = monto.IVA * nCant
                RwNvo("IEPS") = monto.IEPS * nCant

                ' TOTAL is copied from the grid rather than recomputed from the split amounts.
                RwNvo("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value

                RwNvo("REFERENCIA") = 0

                ' The cost is read through the same connection and transaction and is stored on
                ' the line.
                nCosto = aConexion.DameCosto(ncodigo, Cnn, Transa, 0)
                RwNvo("COSTO") = nCosto

                RwNvo("PRECIO_POLITICA") = Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value

                dtParti.Rows.Add(RwNvo)

            Next

            Dim aDoc As New clsDocto.clsDocto
            Dim fID As Integer

            ' Header and lines are handed over together after the folio has been taken and before
            ' the inventory movements are posted.
            fID = aDoc.GrabaDoctoAtomico(dtCab, dtParti, "REMISIONES", Cnn, Transa)

            ' Posts the movements queued in Minv under the final folio and the document date.
            If gloAfectarInventario Then Minv.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, Cnn, Transa, False, False, True)

            Minv = Nothing

            ' A cash sale records one income for the whole total when the form's FormaPago option
            ' is set.
            If strForma = "CONTADO" And Me.FormaPago = True Then
                Dim ingreso As New clsFormasPago.clsIngresos
                ingreso.GrabaIngreso(0, "REM", txtTotal.Valor, "", txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Ingreso, False, Cnn, Transa)
                ingreso = Nothing
            End If

            Dim nCAntA As Double
            Dim nDescA As String
            Dim nIdA As Long


            ' When the grid has an ID column, each saved row with a positive ID is passed to
            ' ActualizaPartida with its REF, code and quantity. This loop uses the same blank-row
            ' stop as the line loop.
            If Me.ExisteColumna("ID") Then

                For nFilaG = 0 To (Grid.Rows.Count - 1)
                    nCAntA = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, nFilaG).Value)
                    nDescA = Grid.Item(Grid.Columns("DESCRIPCION").Index, nFilaG).Value

                    If nCAntA = 0 Or nDescA = "" Then
                        Exit For
                    End If

                    If Not Grid.Item(Grid.Columns("ID").Index, nFilaG).Value Is System.DBNull.Value Then
                        nIdA = Val(Grid.Item(Grid.Columns("ID").Index, nFilaG).Value)
                        If nIdA > 0 Then
                            ActualizaPartida(Cnn, Transa, Grid.Item(Grid.Columns("REF").Index, nFilaG).Value, nIdA, Grid.Item(Grid.Columns("CODIGO").Index, nFilaG).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, nFilaG).Value)
                        End If
                    End If
                Next

            End If

            ' CreaCargo returns a message string. After commit, its text decides which success
            ' message is shown.
            If strForma = "CREDITO" Then
                strForig = CreaCargo(Cnn, Transa)
            End If

            ' The detailed payments from frmFPago are stored only when PAGOFACT is on and the sale
            ' did not end up on accounts receivable.
            If LeerPagoFac = True And AfectaCxC = False Then
                GrabaIngresoAtomico(dtFPagos, txtFecha.Fecha, Cnn, Transa, 0, False)

            End If

            ' Commit is reached only when every step above finished without an exception; any
            ' exception jumps to the Catch instead.
            Transa.Commit()

        Catch Excp As Exception
            ' If the rollback itself throws, the nested Catch logs its type and message to the
            ' console. It still closes the connection, restores the cursor and reports the
            ' original error.
            Try
                Transa.Rollback()
                Cnn.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & Excp.Message, "", True, False, True)
                Exit Sub
            Catch ExRoollback As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ExRoollback.GetType())
                Console.WriteLine("  Message: {0}", ExRoollback.Message)
                Cnn.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & Excp.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        Cnn.Close()
        Me.Cursor = Cursors.Default

        Dim str As String = ""

        ' A changed folio is mentioned in the success message; for example, typed 15 but saved as
        ' 16.
        If nFolio <> Val(txtFolio.Texto) Then
            str = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If

        ' Only CreaCargo's exact success text counts as success. Any other non-empty text is shown
        ' as a charge error, and that message leaves out the folio notice.
        If strForig <> "" Then
            If strForig <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Remisión registrada con éxito, pero error al crear el cargo: ", strForig, True, False, True)
            Else
                Mensaje.Mensaje("Remisión registrada con éxito.", str, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Remisión registrada con éxito.", str, True, False, True)
        End If
        ' After saving, the document is read-only: inputs are disabled, only Nuevo and Imprimir
        ' stay enabled, and the grid can be changed only by code.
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

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub


    ''' <summary>
    ''' Resets the form for a new remission. It clears totals, client and vendor, rebuilds the grid
    ''' columns, re-enables the inputs that the save disabled, and disables Imprimir until the next
    ''' save.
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

        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1

        With Grid
            .DataSource = Nothing
            .Rows.Clear()
            ColumnasGrid()
        End With

        ' AfectaCxC is restored from auxAfectaCxC because the save path can change it depending on
        ' the payment chosen.
        AfectaCxC = auxAfectaCxC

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
        ' Advances the displayed folio by one. The folio actually saved is still assigned by
        ' IncrementaFolioAtomico.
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

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Imprimir is enabled only after a save, so this uses the folio and series still shown for the
    ''' saved remission.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim frmR As New frmRuta
        frmR.TDocto = frmRuta.tipoDocumento.Remisiones
        frmR.ShowDialog()

        ' Cancelling the format dialog ends printing. Otherwise Formato is the format that is
        ' later passed to SeleccionFormato.
        If Not frmR.Ok Then
            frmR = Nothing
            Exit Sub
        End If

        Dim nRuta As String = frmR.Formato
        frmR = Nothing

        Me.Cursor = Cursors.WaitCursor

        Dim aConexion As New clsConexiones.clsConexiones

        Dim Cnn As New SqlConnection

        If aConexion.Conexion(Cnn) = False Then
            Exit Sub
        End If

        Dim ds As New DataSet

        ' The folio is converted through Long so that only a number enters the SQL text. Single
        ' quotes in the series are doubled, so A'B becomes A''B.
        Dim nFolioSql As String = CStr(CLng(Val(Me.txtFolio.Texto)))
        Dim nSerieSql As String = Replace(Me.txtSerie.Texto, "'", "''")

        Dim nSql As String

        nSql = "SELECT     dbo.REMISIONES_CAB.*, dbo.CLIENTES.*  " & _
                                  "FROM dbo.REMISIONES_CAB INNER JOIN  " & _
                                  "dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE  " & _
                                  "WHERE dbo.REMISIONES_CAB.FOLIO = " & nFolioSql & " AND dbo.REMISIONES_CAB.SERIE = '" & nSerieSql & "'"


        Dim dtID As New DataTable
        ' The ID is looked up first by folio and series because the line query selects lines by
        ' IDDOCTO.
        dtID = aConexion.LeerSQL("SELECT ID FROM REMISIONES_CAB WHERE FOLIO = " & nFolioSql & " AND SERIE = '" & nSerieSql & "'", Cnn)
        Dim Rw As DataRow = dtID.Rows(0)
        Me.ID = Rw("ID")
        dtID = Nothing


        ' Both SELECTs are sent as one batch, so Fill creates two tables in order: the header
        ' joined with client data, then the lines joined with inventory data.
        nSql = nSql & _
                                 ";SELECT     dbo.REMISIONES_PART.*, dbo.INVENTARIO.*  " & _
                                    "FROM   dbo.REMISIONES_PART INNER JOIN  " & _
                                  "dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                                  "WHERE dbo.REMISIONES_PART.IDDOCTO = " & Me.ID

        Dim da As New SqlDataAdapter(nSql, Cnn)
        ' SqlDataAdapter.Fill opens a closed connection for the query and closes it again
        ' afterwards.
        Cnn.Close()

        da.Fill(ds)

        ' The tables are renamed so that the XML holds CABEZA and PARTIDAS elements instead of the
        ' default table names.
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"

        Dim nPath As String

        nPath = AppPath()

        ' The XML goes to an XML folder at the root of the drive holding the application, for
        ' example C:\XML\Remision.xml when the application runs from C:. It is written together
        ' with its schema.
        nPath = System.IO.Path.GetPathRoot(AppPath()) & "XML\Remision.xml"

        ds.WriteXml(nPath, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        Dim reportes As New clsReportesImpresiones


        reportes.Modo = clsReportesImpresiones.ModoReporte.Formato

        reportes.Titulo = "Impresión de Remisión"
        reportes.Periodo = ""

        ' SeleccionFormato receives the chosen format and the XML path, with the report in Formato
        ' mode.
        reportes.SeleccionFormato(nRuta, nPath)

        reportes = Nothing

    End Sub


End Class
