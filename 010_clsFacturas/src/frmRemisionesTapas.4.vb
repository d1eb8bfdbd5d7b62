' Records a remisión from the grid in this form. Pagar first validates the header and lines and
' asks how it will be paid. It then drops incomplete grid rows and writes everything in one SQL
' transaction: inventory exits, the next folio, the header and detail rows, any income, the
' quantities linked back to source documents, and a CxC charge. ActualizaPartida and CreaCargo run
' inside that transaction with the caller's connection and SqlTransaction, so their writes commit
' or roll back with the document. After the commit the form is locked so that only Nuevo and
' Imprimir stay usable.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsConexiones.clsConexiones.TipoDoctos
Imports System.Math
Imports clsFormasPago
Imports clsFormasPago.clsIngresos
Imports clsMinv.clsMinv
Imports clsDocto
Imports clsCrearTablas.clsCrearTablas
Imports clsFacturas.modFacturas

Partial Public Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check before the connection is opened returns without touching the database, so there
    ''' is nothing to undo on those early exits.
    ''' </summary>
    Private Overloads Sub Pagar()
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            Me.cboDocumento.Focus()
            Return
        End If

        'Validates

        If Microsoft.VisualBasic.Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Return
        End If

        ' This runs only when the seller field is shown and empty. The dialog defaults to No, and
        ' answering No cancels the save.
        If txtVendedor.Visible = True And txtVendedor.Texto = "" Then
            If MsgBox("No has especificado el vendedor del documento." & vbNewLine & "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
        End If

        ' Any row with a non-empty DESCRIPCION jumps to Contunua. If there is none, the message
        ' depends on the total, e.g. a total of 0 gives the "remisión en 0" warning and any other
        ' total asks for at least one line.
        For i = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value <> "" Then
                GoTo Contunua
            End If
        Next
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes realizar una remisión en 0.", "", True, False, True)
        Else
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
        End If
        Exit Sub

Contunua:
        ' Going over the credit limit only asks for confirmation, defaulting to No; it never
        ' blocks the sale on its own.
        If panelCredito.Visible = True Then
            If txtTotal.Valor > txtMontoMax.Valor Then
                If MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & vbCr & "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub
            End If
        End If

        ' PorCobrar starts as CONTADO and becomes CREDITO only on the credit paths below. It later
        ' decides the header's CARGOS/SALDO, FORMA_PAGO and AFECTA_CXC, and whether CreaCargo
        ' runs.
        Dim PorCobrar As String = "CONTADO"
        ' DatosFP comes from the DATOS/PAGOFACT key in Conf.ini. When it is True a second dialog,
        ' frmFPago, captures the payment detail in dtIng, which GrabaIngresoAtomico saves near the
        ' end.
        Dim DatosFP As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOFACT", False))
        Dim ForG As Boolean = False, dtIng As New DataTable

        Dim frmNew As frmFormaPago

        ' Credit is offered only when AfectaCxC is already True and the label marks a credit
        ' customer. A dialog that returns neither Contado nor Credito cancels the save.
        If AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO" Then
            frmNew = New frmFormaPago
            frmNew.CreditoPermitido = True
            frmNew.DesctoContado = 0
            frmNew.Total = txtTotal.Valor
            frmNew.lblDocumento.Text = cboDocumento.Text

            frmNew.ShowDialog()
            If frmNew.Credito = True Then
                AfectaCxC = True
                PorCobrar = "CREDITO"
            ElseIf frmNew.Contado = True Then
                PorCobrar = "CONTADO"
                If DatosFP = True Then
                    FPag = New frmFPago
                    FPag.TotalaPagar = txtTotal.Valor
                    FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                    FPag.ShowDialog()
                    ' Leaving frmFPago without Ok but with Credito set turns the sale into credit
                    ' and jumps straight to ContCredito. Any other non-Ok result cancels.
                    If FPag.Ok = False And FPag.Credito = True Then
                        AfectaCxC = True
                        PorCobrar = "CREDITO"
                        GoTo ContCredito
                    End If
                    If FPag.Ok = False Then
                        Exit Sub
                    End If
                    dtIng = FPag.dtIng
                    ForG = True
                    ' Clearing AfectaCxC after a confirmed payment makes the final block save the
                    ' captured dtIng.
                    AfectaCxC = False
                End If
            Else
                If frmNew.Contado = False And frmNew.Credito = False Then
                    Exit Sub
                End If
            End If
            frmNew = Nothing
        Else
            frmNew = New frmFormaPago
            frmNew.lblDocumento.Text = cboDocumento.Text
            frmNew.CreditoPermitido = False
            frmNew.DesctoContado = 0
            frmNew.Total = txtTotal.Valor
            frmNew.ShowDialog()
            If frmNew.Credito = True Then
            ElseIf frmNew.Contado = True Then
                PorCobrar = "CONTADO"
                If DatosFP = True Then
                    FPag = New frmFPago
                    FPag.TotalaPagar = txtTotal.Valor
                    FPag.Referencia = NotaActual & "-" & txtFolio.Texto
                    FPag.ShowDialog()
                    If FPag.Ok = False And FPag.Credito = True Then
                        AfectaCxC = True
                        PorCobrar = "CREDITO"
                        GoTo ContCredito
                    End If
                    If FPag.Ok = False Then
                        Exit Sub
                    End If
                    dtIng = FPag.dtIng
                    ForG = True
                    AfectaCxC = False
                End If
            Else
                If frmNew.Contado = False And frmNew.Credito = False Then
                    Exit Sub
                End If
            End If
            frmNew = Nothing
            ' The jump at 114 skips this line, which is how a credit choice made inside frmFPago
            ' survives as CREDITO.
            PorCobrar = "CONTADO"
        End If

ContCredito:

        ' The bound stops one row short, leaving out the trailing new-row placeholder. A row is
        ' removed unless it has quantity > 0, a code and a description. After a removal the loop
        ' restarts from ContCredito, because indices shift and the For bound was fixed at entry.
        ' Example: with [A ok, B qty 0, placeholder], i=1 removes B, the loop restarts over A
        ' only, and then ends.
        For i = 0 To Grid.Rows.Count - 2
            ' A null %IVA is set to 0 so later tax calculations receive a number.
            If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is DBNull.Value Then Grid.Item(Grid.Columns("%IVA").Index, i).Value = 0
            Dim Cantidad As Double

            If Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value Is DBNull.Value Then
                Cantidad = 0
            Else
                Cantidad = (Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
            End If

            Dim Codigo As String
            If Grid.Item(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = (Grid.Item(Grid.Columns("CODIGO").Index, i).Value)
            End If
            Dim descripcion As String
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value Is Nothing Then
                descripcion = ""
            Else
                descripcion = (Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value)
            End If

            If Cantidad > 0 And Codigo.Length > 0 And descripcion.Length > 0 Then

            Else
                Grid.Rows.RemoveAt(i)
                Grid.Refresh()
                GoTo ContCredito
            End If
        Next

        ' Every exit from here on restores the default cursor.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim Cnn As New clsConexiones.clsConexiones
        Dim Cnn1 As New SqlConnection

        ' If the connection fails, the method returns before any transaction exists.
        If Cnn.Conexion(Cnn1) = False Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' All database work below passes Cnn1 and Trans, so it either commits as one unit or is
        ' rolled back.
        Dim Trans As SqlTransaction = Cnn1.BeginTransaction("COMPRA")

        ' F1 keeps the folio as typed, and is compared after the commit to detect a change made by
        ' IncrementaFolioAtomico.
        Dim F1 As Long = Val(txtFolio.Texto), NewF As Long


        ' INICIO DE LA TRANSACCION ATOMICA 

        Dim IDCargo As String = ""
        Try
            Dim Kardex As New clsMinv.clsMinv

            ' Kardex collects the lines in memory here. They are validated against stock and
            ' posted by SalidaAtomica only after the document has been saved.
            If gloAfectarInventario = True Then

                Kardex.Inicializa(False, True)
                Kardex.CostoPromedio = AfectaCtoPromedio
                Kardex.UltimoCosto = AfectaUltCosto

                Dim CodigoL As String
                ' Inicio Alta de Partidas de Inventario 
                For i = 0 To Grid.Rows.Count - 2
                    CodigoL = Grid.Item(Grid.Columns("CODIGO").Index, i).Value


                    ' Verificamos costo para no vender debajo del costo 
                    ' Obtenemos el precio del producto en la lista 
                    Dim CtoPromedio As Double
                    Dim PrecioConIVA As Double = Grid.Item(Grid.Columns("PRECIO").Index, i).Value

                    ' With VenderAbajo on, each line's average cost is compared with its gross
                    ' price (taxes included). Declining to continue rolls back, closes the
                    ' connection and leaves.
                    If VenderAbajo = True Then
                        CtoPromedio = Kardex.DameCostoPromedio(CodigoL, Cnn1, Trans)
                        If CtoPromedio > PrecioConIVA Then
                            If (MsgBox("El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value & " [" & CtoPromedio & "] es mayor que el precio de venta NETO [" & PrecioConIVA & "]" + vbNewLine + vbNewLine + "¿Deseas continuar con la venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)) = vbNo Then
                                Trans.Rollback()
                                Me.Cursor = System.Windows.Forms.Cursors.Default
                                Cnn1.Close()
                                Exit Sub
                            End If

                        End If

                    End If

                    ' Validamos precio SIN Iva
                    PrecioConIVA = PrecioMENOSIVA(PrecioConIVA, Grid.Item(Grid.Columns("%IEPS").Index, i).Value, Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                    ' The price passed in is net of IEPS and IVA through PrecioMENOSIVA. The folio
                    ' passed is the typed one, read before the atomic increment below.
                    Kardex.AddPartida("R", Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value, 0, PrecioConIVA, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, Me.Concepto, Val(txtFolio.Texto), False, True, "MATRIZ", "", False, Grid.Item(Grid.Columns("TIPO").Index, i).Value, 0)
                Next

                ' Validamos Existencias 
                If gloPermitirNegativos = False Then
                    ' When negative stock is not allowed, a failed check rolls back and exits with
                    ' no message from this method.
                    If Kardex.ValidaInventarioAtomica(Cnn1, Trans) = False Then
                        Trans.Rollback()
                        Cnn1.Close()
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If
                End If
            End If


            ' Obtenemos el numero de folio del documento
            NewF = Cnn.IncrementaFolioAtomico(TipoDoctos.REMISIONES, Concepto, txtFolio.Texto, Cnn1, Trans)
            ' From here on, the header FOLIO and REFERENCIA, SalidaAtomica and CreaCargo all read
            ' the new folio from txtFolio.
            txtFolio.Texto = NewF

            ' Creamos los datatables 
            Dim Tabla1 As DataTable
            Dim Row1 As DataRow
            Dim TablaD1 As DataTable
            Dim RowD1 As DataRow

            Dim Tabla As New clsCrearTablas.clsCrearTablas


            ' Creamos la tabla y su renglon de factura Cabeza

            Tabla1 = Tabla.RemisionesCabeza()
            ' Builds the single header row from the form's totals and fields.
            Row1 = Tabla1.NewRow

            '  Llenamos la tabla 
            Row1("TIPO") = strTipo
            Row1("FECHA") = txtFecha.Fecha
            Row1("FECHAV") = txtFechaVencimiento.Fecha
            Row1("DOCUMENTO") = Concepto
            Row1("SERIE") = txtSerie.Texto
            Row1("FOLIO") = txtFolio.Texto
            Row1("USUARIO") = txtUsuario.Texto
            Row1("STATUS") = "A"
            Row1("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            Row1("CLIENTE") = txtCliente.Texto
            Row1("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            Row1("DESCUENTO_PORC") = 0
            Row1("DESCUENTO_MONTO") = txtDescuento.Valor
            ' This value is derived rather than read from a control, e.g. subtotal 100 with
            ' discount 10 gives 90.
            Row1("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            Row1("IVA") = txtIVA.Valor
            Row1("IEPS") = txtIEPS.Valor
            Row1("TOTAL") = txtTotal.Valor

            ' On credit the whole total is owed, e.g. 116 gives CARGOS 116, SALDO 116 and SALDADO
            ' False. Cash stores zeros and SALDADO True.
            If PorCobrar = "CREDITO" Then
                Row1("CARGOS") = txtTotal.Valor
                Row1("ABONOS") = 0
                Row1("SALDO") = txtTotal.Valor
                Row1("SALDADO") = False
            Else
                Row1("CARGOS") = 0
                Row1("ABONOS") = 0
                Row1("SALDO") = 0
                Row1("SALDADO") = True
            End If
            Row1("VENDEDOR") = txtVendedor.Texto
            Row1("OBSERVACIONES") = txtObservaciones.Text
            Row1("FORMA_PAGO") = PorCobrar
            If PorCobrar = "CONTADO" Then
                Row1("AFECTA_CXC") = 0
            ElseIf PorCobrar = "CREDITO" Then
                Row1("AFECTA_CXC") = 1
            End If


            ' The price list is stored 1-based, so combo index 0 is saved as list 1.
            Row1("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1
            ' The customer's name as typed is kept in the first free-text column.
            Row1("TXTLIBRE1") = txtNombreCliente.Texto
            Row1("TXTLIBRE2") = ""
            Row1("TXTLIBRE3") = ""
            Tabla1.Rows.Add(Row1)

            ' Creamos la tabla de Facturas Partidas
            TablaD1 = New DataTable
            TablaD1 = Tabla.RemisionesPart()
            Dim cantidad1 As Double
            Dim Desc1 As String
            Dim Codigo As String

            ' Ciclo para el llenado de la tabla detalle de la factura
            For i = 0 To Grid.Rows.Count - 1
                cantidad1 = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                Desc1 = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                If cantidad1 = 0 Or Desc1 = "" Then GoTo Continua5

                RowD1 = TablaD1.NewRow
                RowD1("IDDOCTO") = 0
                RowD1("NUM_PARTIDA") = i + 1
                RowD1("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                RowD1("TIPO_PROCTO") = "I"
                RowD1("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, i).Value
                RowD1("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is DBNull.Value Then
                    RowD1("IVA_PORC") = 0
                Else
                    RowD1("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                End If
                If Grid.Item(Grid.Columns("%IEPS").Index, i).Value Is DBNull.Value Then
                    RowD1("IEPS_PORC") = 0
                Else
                    RowD1("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, i).Value)
                End If
                RowD1("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
                ' PRECIO_SIVA uses this row's own IEPS_PORC and IVA_PORC, which are already
                ' defaulted to 0 when the grid held null.
                RowD1("PRECIO_SIVA") = PrecioMENOSIVA(Grid.Item(Grid.Columns("PRECIO").Index, i).Value, RowD1("IEPS_PORC"), RowD1("IVA_PORC"))
                If Grid.Item(Grid.Columns("%DESCTO").Index, i).Value Is DBNull.Value Then
                    RowD1("DESCUENTO_PORC") = 0
                Else
                    RowD1("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value)
                End If
                ' This overwrites the "I" set above with the grid's TIPO value.
                RowD1("TIPO_PROCTO") = Grid.Item(Grid.Columns("TIPO").Index, i).Value
                RowD1("IVA") = Grid.Item(Grid.Columns("IVA").Index, i).Value
                RowD1("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, i).Value
                RowD1("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value

                RowD1("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value

                RowD1("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value
                RowD1("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUB_DESC").Index, i).Value

                RowD1("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                RowD1("DEVOLUCIONES") = 0

                ' REFERENCIA keeps the ID of the source line (pedido, cotización or remisión) when
                ' the grid has an ID column and a value, and 0 otherwise. The source's linked
                ' quantities are updated after the document is saved.
                If ExisteColumna("ID") = True Then
                    If Not Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value Then


                        Dim IDP As Long = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)

                        RowD1("REFERENCIA") = IDP


                        ' Actualizamos las partidad enlazadas 
                        ' En el procedimiento de Enlace 

                    Else
                        RowD1("REFERENCIA") = 0
                    End If
                Else
                    RowD1("REFERENCIA") = 0
                End If

                Dim PrecioGuardar As Double = 0
                PrecioGuardar = Grid.Item(Grid.Columns("PRECIO").Index, i).Value

                ' The stored policy price ends up as the discounted price PREC_DESC.
                PrecioGuardar = Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value

                RowD1("APLICO_POLITICA") = False
                RowD1("PRECIO_POLITICA") = PrecioGuardar

                ' Insertamos el renglon 
                TablaD1.Rows.Add(RowD1)
Continua5:
            Next

            ' Creamos el documento 
            Dim docto As New clsDocto.clsDocto

            Dim iddocto As Integer
            ' The header and detail tables are written as a REMISIONES document inside the same
            ' transaction.
            iddocto = docto.GrabaDoctoAtomico(Tabla1, TablaD1, "REMISIONES", Cnn1, Trans)

            ' This posts the stock exits queued in Kardex, now under the new folio.
            If gloAfectarInventario Then Kardex.SalidaAtomica(txtFecha.Fecha, Val(txtFolio.Texto), Cnn1, Trans, False, False, True)


            Kardex = Nothing

            ' Procesos Finales 
            If PorCobrar = "CONTADO" And FormaPago = True Then
                ' Grabar el ingresos si es de contado
                Dim newIng As New clsFormasPago.clsIngresos

                ' A cash sale with FormaPago on records one income entry, tagged "REM", for the
                ' full total.
                newIng.GrabaIngreso(0, "REM", txtTotal.Valor, "", txtObservaciones.Text, txtFecha.Fecha, rIngEg.Ingreso, False, Cnn1, Trans)

                newIng = Nothing
            End If

            ' AQUI VA EL PROCESO PARA ACTUALIZAR LOS ENLAZADOS EN PARTIDAS 
            If ExisteColumna("ID") = True Then
                ' Actualizamos los Enlazados 
                Dim Cantidad As Double
                Dim Descripcion As String
                ' This second pass repeats the same row filter and sends each linked row with ID >
                ' 0 to ActualizaPartida. The REF column tells ActualizaPartida which source table
                ' to update.
                For i = 0 To Grid.Rows.Count - 1
                    Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                    Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                    If Cantidad = 0 Or Descripcion = "" Then GoTo Continua7

                    If Not Grid.Item(Grid.Columns("ID").Index, i).Value Is DBNull.Value Then
                        Dim IDP As Long = Val(Grid.Item(Grid.Columns("ID").Index, i).Value)


                        ' Actualizamos las partidad enlazadas 
                        ' En el procedimiento de Enlace 
                        If IDP > 0 Then
                            ActualizaPartida(Cnn1, Trans, Grid.Item(Grid.Columns("REF").Index, i).Value, IDP, Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                        End If
                    End If
Continua7:
                Next
            End If


            ' CreaCargo runs only for credit. Its text result is checked after the commit.
            If PorCobrar = "CREDITO" Then IDCargo = CreaCargo(Cnn1, Trans)

            ' AfectaCxC is cleared after a confirmed frmFPago, but it can also already be False on
            ' entry. In that case dtIng is still the empty table created above.
            If DatosFP = True And AfectaCxC = False Then
                GrabaIngresoAtomico(dtIng, txtFecha.Fecha, Cnn1, Trans, 0, False)
            End If


            ' fin de la transaccion Atomica
            Trans.Commit()
        Catch ex As Exception

            ' Any failure rolls back the whole remisión. If the rollback itself throws, the error
            ' is logged to the console and the connection, cursor and message are still handled
            ' the same way.
            Try
                Trans.Rollback()
                Cnn1.Close()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." + vbNewLine + ex.Message, "", True, False, True)
                Exit Sub
            Catch eex As Exception
                Console.WriteLine("Rollback Exception Type: {0}", eex.GetType())
                Console.WriteLine("  Message: {0}", eex.Message)
                Cnn1.Close()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." + vbNewLine + ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try


        ' TERMINA AQUI
        Cnn1.Close()

        Me.Cursor = System.Windows.Forms.Cursors.Default

        Dim msg As String = ""

        ' Example: typed 120, and IncrementaFolioAtomico returned 121, so the user is told about
        ' the new folio.
        If F1 <> Val(txtFolio.Texto) Then
            msg = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If
        ' IDCargo stays empty for cash, or when CreaCargo left early. Any text other than the
        ' exact success string is shown as the charge error, while the remisión itself is already
        ' committed.
        If IDCargo <> "" Then
            If IDCargo <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Remisión registrada con éxito, pero error al crear el cargo: ", IDCargo, True, False, True)
            Else
                Mensaje.Mensaje("Remisión registrada con éxito.", msg, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Remisión registrada con éxito.", msg, True, False, True)
        End If


        ' After a save the document is read-only: only Nuevo and Imprimir stay enabled, and the
        ' grid no longer accepts edits, new rows or deletions.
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
    ''' <summary>
    ''' Adds Cantidad to ENLAZADOS on the source line (ID) in the table selected by Ref. For pedidos
    ''' it also lowers INVENTARIO.PENDXSURTIR by the same amount. Example: Ref "P", ID 55, quantity
    ''' 3 gives PEDIDOS_part ENLAZADOS +3 and PENDXSURTIR −3. It writes with the caller's
    ''' transaction.
    ''' </summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim Tb As String
        If Ref = "P" Then
            Tb = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tb = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tb = "REMISIONES"
        End If

        Dim CmdGrabar1 As New SqlClient.SqlCommand
        ' The table name is built from the Ref mapping, while the quantity and ID go in as
        ' parameters.
        Dim strgrabar1 As String = "Update " & Tb & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        CmdGrabar1 = New SqlClient.SqlCommand(strgrabar1, cnl)
        CmdGrabar1.Parameters.AddWithValue("@Cantidad", Cantidad)
        CmdGrabar1.Parameters.AddWithValue("@ID", ID)
        CmdGrabar1.Transaction = Trans
        CmdGrabar1.ExecuteNonQuery()

        ' Actualizamos los pendiente de surtir en inventario 
        If Ref = "P" Then
            strgrabar1 = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            CmdGrabar1 = New SqlClient.SqlCommand(strgrabar1, cnl)
            CmdGrabar1.Parameters.AddWithValue("@Cantidad", Cantidad)
            ' A code of Nothing is sent as an empty string.
            CmdGrabar1.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            CmdGrabar1.Transaction = Trans
            CmdGrabar1.ExecuteNonQuery()
        End If
    End Sub
    ''' <summary>
    ''' Returns the CxC class's result text. It leaves with the default Nothing when CxC is off or
    ''' no concept is set, and Nothing compares equal to "" in the caller's check.
    ''' </summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String

        If gloAfectarCxC = False Then Exit Function

        If AfectaCxC = True And ConceptoCxC = "" Then
            Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
            Exit Function
        End If

        ' Creamos el Cargo
        Dim Cobrar1 As Object = Tardio("clsCxC.clsCxC")
        ' DFolio combines serie and folio (e.g. "A-121"), and referencia combines the document
        ' concept and folio.
        Dim DFolio As String = txtSerie.Texto + "-" + txtFolio.Texto
        Dim referencia As String = Concepto + "-" + txtFolio.Texto
        ' Charges the full total with the due date from txtFechaVencimiento, inside the caller's
        ' transaction.
        CreaCargo = Cobrar1.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, txtVendedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, DFolio, referencia, "", 0, False, False, "A", 0, False, "", "", False, "R")
        Cobrar1 = Nothing

    End Function

End Class
