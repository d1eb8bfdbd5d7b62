''' <summary>
''' The invoice form's handlers, the same as the customer variant frmFacturasFer's: cancelling a saved invoice
''' (stock back, receivables movement or cash cancelled, header marked C), F3 to accept, and the ticket panel's
''' Mostrar button (the same as Enter in its ID box).
''' </summary>
Partial Public Class frmFacturas

    ''' <summary>
    ''' Cancels the shown invoice along one of three paths. A POS-ticket invoice goes to
    ''' CancelaTicket and the counter customer MOSTR goes to CancelaFacturaMostrador. Any other
    ''' invoice is reversed in a single transaction, and the screen and the remote sync are touched
    ''' only after the commit succeeds.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim oCxC As Object
        Dim IdMovCardex As Long

        ' DefaultButton2 makes No the default answer, so a stray Enter does not cancel.
        If MsgBox("¿Deseas cancelar la Factura?", MsgBoxStyle.YesNo + vbQuestion + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' An observation holding all four markers (ID:, CAJA:, [ and ]) identifies an invoice
        ' built from a ticket; CancelaTicket cancels it and none of the steps below run.
        If InStr(txtObservaciones.Text, "ID:") > 0 And InStr(txtObservaciones.Text, "CAJA:") > 0 And InStr(txtObservaciones.Text, "[") > 0 And InStr(txtObservaciones.Text, "]") > 0 Then
            Call CancelaTicket(txtObservaciones.Text)
            Exit Sub
        End If

        If txtCliente.Texto = "MOSTR" Then
            CancelaFacturaMostrador()
            Exit Sub
        End If

        ' With receivables off the checks are skipped, oCxC stays Nothing and IdMovCardex stays 0;
        ' the cancel call further down is guarded by the same flag.
        If gloAfectarCxC = False Then GoTo Saltar
        oCxC = Tardio("clsCxC.clsCxC")

        If AfectaCxC = True Then
            If lblContado.Text <> "CONTADO" Then
                ' A credit invoice with any payment applied stops here; its payments must be
                ' cancelled first.
                If Abonos <> 0 Then
                    MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Finds the receivables charge by customer, serie-folio and concept-folio: serie
                ' A, folio 15 and concept FAC give the keys A-15 and FAC-15. When none is found
                ' only a message shows, and the cancel goes on with Id 0.
                IdMovCardex = oCxC.ValidaMovimientoCxC(txtCliente.Texto, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto)
                If IdMovCardex > 0 Then

                Else
                    MsgBox("No se encontró el registro de CxC")
                End If
            End If
        End If
Saltar:
        'Procesar los movimientos de cancelacion
        Dim oConSQL_Local As New clsConexiones.clsConexiones
        Dim CnLocal As New SqlClient.SqlConnection

        If oConSQL_Local.Conexion(CnLocal) = False Then Exit Sub

        Dim TransLocal As SqlClient.SqlTransaction
        ' Everything from here to the commit shares this transaction, so a failure in any step
        ' rolls all of them back.
        TransLocal = CnLocal.BeginTransaction("COMPRA")

        Dim MsgCancelaCxC As String = ""
        Try
            Dim Dtb As New DataTable
            Dim Sqlstring As String = ""
            'Cancelar Documentos
            If strTipo = "P" Then
                ' An invoice made from orders (strTipo P) gives back the linked quantities. Each
                ' line whose REFERENCIA holds an order line ID lowers that line's ENLAZADOS and
                ' raises the product's PENDXSURTIR by the same amount.
                Dtb = oConSQL_Local.LeerSQLAtomico("SELECT CODIGO, CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", CnLocal, TransLocal)

                Dim RowRall As DataRow
                For Each RowRall In Dtb.Rows
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE PEDIDOS_PART SET ENLAZADOS=ENLAZADOS - " & RowRall("CANTIDAD") & " WHERE ID=" & RowRall("REFERENCIA"), CnLocal, TransLocal)
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE INVENTARIO SET PENDXSURTIR=PENDXSURTIR + " & RowRall("CANTIDAD") & " WHERE CODIGO='" & Replace(RowRall("CODIGO").ToString(), "'", "''") & "'", CnLocal, TransLocal)

                Next
            ElseIf strTipo = "C" Then
                Dtb = oConSQL_Local.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM COTIZACIONES_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", CnLocal, TransLocal)

                Dim RowRall As DataRow
                For Each RowRall In Dtb.Rows
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE COTIZACIONES_PART SET ENLAZADOS=ENLAZADOS - " & RowRall("CANTIDAD") & " WHERE ID=" & RowRall("REFERENCIA"), CnLocal, TransLocal)
                Next
            End If

            If gloAfectarInventario = True Then
                Dim oMov_Local As New clsMinv.clsMinv
                Dim Costo As Double
                Dim Precio As Double

                oMov_Local.Inicializa(True, False)
                oMov_Local.CostoPromedio = AfectaCtoPromedio
                oMov_Local.UltimoCosto = AfectaUltCosto

                Dim k As Integer
                For k = 0 To Grid.Rows.Count - 1
                    ' The loop ends at the first row whose CANTIDAD is empty.
                    If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, k).Value) = 0 Then Exit For

                    Costo = oMov_Local.DameCostoPartida(Grid.Item(Grid.Columns("CODIGO").Index, k).Value, Concepto & "-" & txtFolio.Texto, CnLocal, TransLocal)
                    ' When Paper is False the price goes through PrecioMENOSIVA with the line's
                    ' %IEPS and %IVA; otherwise it is used as entered.
                    If Paper = False Then
                        Precio = PrecioMENOSIVA(Grid.Item(Grid.Columns("PRECIO").Index, k).Value, Grid.Item(Grid.Columns("%IEPS").Index, k).Value, Grid.Item(Grid.Columns("%IVA").Index, k).Value)
                    ElseIf Paper = True Then
                        Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, k).Value)
                    End If

                    oMov_Local.AddPartida("F", Grid.Item(Grid.Columns("CODIGO").Index, k).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, k).Value, Costo, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, "C_" & Concepto, txtFolio.Texto, True, False, "MATRIZ", "", False, "", 0)
                Next

                ' The collected lines post as an entry under concept C_ plus the invoice concept,
                ' inside the same transaction.
                oMov_Local.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, CnLocal, TransLocal, False, True)

                oMov_Local = Nothing
            End If
            Sqlstring = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO='" & Replace(txtFolio.Texto, "'", "''") & "'"
            oConSQL_Local.EjecutaSQLAtomico(Sqlstring, CnLocal, TransLocal)

            ' The receivables movement is cancelled inside the transaction; its returned text
            ' decides the remote sync after the commit.
            If AfectaCxC = True AndAlso gloAfectarCxC = True Then MsgCancelaCxC = oCxC.CancelaMovimientoCxCAtomico(IdMovCardex, CnLocal, TransLocal, "")

            'Afectar Formas de Pago
            If lblContado.Text = "CONTADO" And FormaPago = True Then
                Dim oFP As New clsFormasPago.clsIngresos
                oFP.GrabaIngreso(0, "EFECT", -txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Egreso, False, CnLocal, TransLocal)
                oFP = Nothing
            End If

            TransLocal.Commit()
            CnLocal.Close()
        Catch ex As Exception
            ' If the rollback itself fails its details go to the console; either way the
            ' connection closes and the original error is shown.
            Try
                TransLocal.Rollback()
                CnLocal.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                CnLocal.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        lblCancelado.Visible = True
        btnCancelar.Enabled = False

        Mensaje.Mensaje("Factura cancelado con éxito.", "", True, False, True)

        Dim oProc As New clsProcedures.clsProcedures

        oProc.EnviarExistenciasCloud()


        oProc = Nothing

        ' The remote charge is cancelled only when the local receivables cancel returned exactly
        ' this success text and both cloud flags are on. A connection failure there only shows a
        ' message, and the local cancellation stands.
        If MsgCancelaCxC = "Movimiento cancelado con éxito." Then
            'Actualizar CxC a la nube
            If gloCLOUDCxC = True And gloCLOUDRegistroCxC = True Then

                Dim oCloudSyncSap As New clsSyncRenreRo.clsSyncRenreRo
                Dim oMsgError As New clsSyncRenreRo.clsMensaje

                oMsgError = oCloudSyncSap.CancelaCargoCxC(txtSerie.Texto & "-" & txtFolio.Texto, "")
                If oMsgError.Mensaje = "No es posible conectar con el servidor remoto" Then
                    Mensaje.Mensaje("Error al enviar movimiento a CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                End If

                oCloudSyncSap = Nothing
            End If
        End If

        Exit Sub


    End Sub

    ''' <summary>
    ''' F3 acts as Aceptar; e.Handled keeps the key from going further.
    ''' </summary>
    Private Sub frmFacturas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '-------------------------
        '   SCAN DE PRECIOS
        '-------------------------
        If e.KeyCode = Keys.F3 Then
            e.Handled = True
            btnAceptar.PerformClick()

        End If
        '-------------------------
    End Sub


    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        MeteTicket()
    End Sub

End Class
