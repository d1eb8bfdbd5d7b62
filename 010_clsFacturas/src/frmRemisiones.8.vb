' Lets the user pull pending order or quotation lines into a delivery note (remisión), cancel a
' saved note, and move between the client fields. Referenced lines are loaded into Grid by
' LLenaGrid and LLenaRenglonReferenciado, each row tagged with its source line ID and type letter.
' The type letter is also kept in strTipo, which btnCancelar_Click reads later to decide whether
' order or quotation lines get their linked quantities given back. The cancellation runs the
' linked-quantity rollback, inventory entry, status change, CxC cancellation and optional payment
' egress in one SQL transaction. Cloud notifications are sent only after that transaction commits.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks
Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A client name must be resolved before picking references, because the picker is filtered by
    ''' txtCliente.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtNombreCliente.Focus()
        Else
            Dim Modal As New frmReferencias
            Modal.Remision = True
            Modal.Cliente = txtCliente.Texto
            Modal.txtNombreCliente.Texto = txtNombreCliente.Texto
            Modal.ShowDialog()
            ' Only an accepted dialog continues. Modal.strID may hold several comma-separated
            ' document IDs, and Modal.TD says whether they are quotations ("C") or orders ("P").
            If Modal.Ok = True Then
                Dim dblID As String = ListaIDs(Modal.strID)
                ' ListaIDs returns an empty string when any ID is not an integer, so nothing is
                ' queried in that case.
                If Len(dblID) = 0 Then
                    Exit Sub
                End If

                Dim loConexion As New clsConexiones.clsConexiones
                Dim cnn As New System.Data.SqlClient.SqlConnection
                If loConexion.Conexion(cnn) = False Then
                    Exit Sub
                End If

                ' Every Exit Sub inside this Try still runs the Finally block, so the connection
                ' is closed on each path.
                Try
                Dim tabla As New DataTable
                ' Grid.Tag and strTipo both record the source type. strTipo is what the cancel
                ' routine later uses to choose PEDIDOS_PART or COTIZACIONES_PART.
                Grid.Tag = Modal.TD
                If Modal.TD = "C" Then
                    strTipo = "C"
                    ' The returned CANTIDAD is what is still unlinked, e.g. a line of 10 with
                    ' ENLAZADOS 4 comes back as 6. Fully linked lines are filtered out by
                    ' ENLAZADOS<CANTIDAD.
                    tabla = loConexion.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.COTIZACIONES_PART.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                               "dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                               "dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS], " & _
                               "dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] ,  " & _
                               "dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS, " & _
                               "dbo.COTIZACIONES_PART.TOTAL, " & _
                               "dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO, " & _
                               "dbo.COTIZACIONES_CAB.TXTLIBRE1 FROM " & _
                               " dbo.COTIZACIONES_CAB INNER JOIN " & _
                               " dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN " & _
                               " dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                               " WHERE dbo.COTIZACIONES_CAB.ID IN(" & dblID & ")  AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", cnn)

                    If tabla.Rows.Count = 0 Then Exit Sub
                    ' For quotations, the client name shown is replaced by the first row's header
                    ' TXTLIBRE1 value.
                    txtNombreCliente.Texto = tabla(0)("TXTLIBRE1")

                ElseIf Modal.TD = "P" Then
                    strTipo = "P"
                    tabla = loConexion.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, dbo.PEDIDOS_PART.UMEDIDA AS [UMED], dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS AS [CANTIDAD], dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                               "dbo.PEDIDOS_PART.PRECIO_LISTA AS [PRECIO], dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                               "dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS], " & _
                               "dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] ,  " & _
                               "dbo.PEDIDOS_PART.IVA, dbo.PEDIDOS_PART.IEPS, " & _
                               "dbo.PEDIDOS_PART.TOTAL, " & _
                               "dbo.PEDIDOS_PART.ID as [ID], dbo.PEDIDOS_PART.ENLAZADOS, dbo.PEDIDOS_PART.TIPO_PROCTO  FROM  " & _
                               " dbo.PEDIDOS_CAB INNER JOIN " & _
                               " dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO INNER JOIN " & _
                               " dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                               " WHERE dbo.PEDIDOS_CAB.ID IN (" & dblID & ")  AND dbo.PEDIDOS_PART.ENLAZADOS<dbo.PEDIDOS_PART.CANTIDAD", cnn)

                End If


                ' If TD is neither "C" nor "P", tabla stays empty, so no rows are added but the
                ' grid is still adjusted and totals recomputed.
                LLenaGrid(tabla, Modal.TD)

                Modal = Nothing
                Finally
                    cnn.Close()
                End Try
            End If
        End If
    End Sub

    Private Function ListaIDs(ByVal strIDs As String) As String
        ' Normalizes a comma-separated ID list into integers joined by commas, e.g. " 12, 7"
        ' becomes "12,7". Any non-numeric or empty part, as in "12,,7" or "12,x", makes the whole
        ' result empty.
        If String.IsNullOrEmpty(strIDs) Then Return ""
        Dim lista As New System.Collections.Generic.List(Of String)
        For Each parte As String In strIDs.Split(","c)
            Dim valor As Long
            If Not Long.TryParse(parte.Trim(), valor) Then Return ""
            lista.Add(valor.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", lista)
    End Function

    ''' <summary>
    ''' Appends one grid row per table row and then recomputes every row and the totals.
    ''' </summary>
    Private Sub LLenaGrid(ByVal tabla As DataTable, Ref As String)
        ' Filling starts at the grid's current last index and moves down one per source row. E.g.
        ' with a count of 1 and three source rows, three rows are added and indexes 0, 1 and 2 are
        ' written.
        Dim LastRow As Integer = Grid.Rows.Count - 1
        Dim i As Integer

        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)

        For i = 0 To tabla.Rows.Count - 1
            Dim ID As Long = tabla(i)("ID")
            Dim Codigo As String = tabla(i)("CODIGO")
            Dim Cantidad As Double = tabla(i)("CANTIDAD")
            Dim Precio As Double = tabla(i)("PRECIO")
            Dim Desc As Double = tabla(i)("%DESCTO")
            Dim Descripcion As String = tabla(i)("DESCRIPCION")
            Dim PIEPS As Double = tabla(i)("%IEPS")
            Dim PIVA As Double = tabla(i)("%IVA")
            Dim UMED As String = tabla(i)("UMED")
            Dim Tipo As String = tabla(i)("TIPO_PROCTO")


            Dim PrecioLista As Double

            ' PrecioLista is never assigned here, so it is passed with its default value.
            LLenaRenglonReferenciado(Ref, ID, LastRow, Cantidad, Codigo, Descripcion, UMED, Precio, PrecioLista, Desc, PIEPS, PIVA, Tipo)

            LastRow = LastRow + 1

        Next

        ' Rows are recalculated again after AjustaGrid so that totals reflect the final grid
        ' layout.
        AjustaGrid()
        For i = 1 To Grid.Rows.Count - 1
            Calculos(i)
        Next

        Totales()
    End Sub

    ''' <summary>
    ''' Writes one referenced source line into the given grid row and recalculates that row.
    ''' </summary>
    Sub LLenaRenglonReferenciado(ByVal Ref As String, ByVal ID As Long, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PrecioLista As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Tipo As String)
        ' The ID and REF columns are created only on the first referenced fill. They carry the
        ' source line ID and the "C"/"P" type for each row.
        If Grid.Columns("ID") Is Nothing = True Then
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF")
        End If

        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("ID").Index, Renglon).Value = ID
        Grid.Item(Grid.Columns("REF").Index, Renglon).Value = Ref
        Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value = Tipo

        Calculos(Renglon)
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No, so pressing Enter does not cancel the note.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        If MsgBox("¿Deseas cancelar la Remisión?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim Cxc As Object = Nothing
        Dim lonMovto As Long
        ' When gloAfectarCxC is False, Cxc stays Nothing and no receivable checks run. The later
        ' CxC cancellation is guarded by the same flag.
        If gloAfectarCxC = False Then
        Else
            Cxc = Tardio("clsCxC.clsCxC")
            ' Only credit documents are checked for payments. A note with abonos is refused so
            ' those payments are cancelled first.
            If AfectaCxC = True Then
                If lblContado.Text <> "CONTADO" Then
                    If Abonos <> 0 Then
                        MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    ' The movement is located by client, serie-folio and concepto-folio. A value
                    ' of 0 or less means not found, and the user may still proceed.
                    lonMovto = Cxc.ValidaMovimientoCxC(txtCliente.Texto, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto)
                    If lonMovto <= 0 Then
                        If MsgBox("No se encontró el registro de CxC." & vbCrLf & _
                                  "¿Deseas continuar?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        Dim loConexion As New clsConexiones.clsConexiones
        Dim cnn As New System.Data.SqlClient.SqlConnection
        If loConexion.Conexion(cnn) = False Then
            Exit Sub
        End If

        ' Every database change below shares this transaction, so a failure in any step rolls back
        ' all of them.
        Dim cmdTransaccion As SqlTransaction = cnn.BeginTransaction("COMPRA")
        Dim strResultCap As String = ""

        Try
            Dim Tabla As New DataTable

            ' Linked quantities on the source lines are given back. E.g. a row of 6 referencing a
            ' line with ENLAZADOS 10 leaves it at 4, making those units available to reference
            ' again.
            If strTipo = "P" Then
                Tabla = loConexion.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", cnn, cmdTransaccion)
                For Each Renglon As DataRow In Tabla.Rows
                    loConexion.EjecutaSQLAtomico("UPDATE PEDIDOS_PART SET ENLAZADOS=ENLAZADOS - " & Renglon("CANTIDAD") & " WHERE ID=" & Renglon("REFERENCIA"), cnn, cmdTransaccion)
                Next
            ElseIf strTipo = "C" Then
                Tabla = loConexion.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", cnn, cmdTransaccion)
                For Each Renglon As DataRow In Tabla.Rows
                    loConexion.EjecutaSQLAtomico("UPDATE COTIZACIONES_PART SET ENLAZADOS=ENLAZADOS - " & Renglon("CANTIDAD") & " WHERE ID=" & Renglon("REFERENCIA"), cnn, cmdTransaccion)
                Next
            End If

            If gloAfectarInventario = True Then
                Dim Inv As New clsMinv.clsMinv

                Inv.Inicializa(True, False)

                Inv.CostoPromedio = AfectaCtoPromedio
                Inv.UltimoCosto = AfectaUltCosto

                Dim Renglon As Integer
                Dim dblCosto As Double
                ' Grid rows are walked until the first row with an empty CANTIDAD, which ends the
                ' data rows.
                For Renglon = 0 To Grid.Rows.Count - 1
                    If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value) = 0 Then
                        Exit For
                    End If

                    ' Each product's cost is looked up for this document inside the transaction
                    ' and used for its return entry.
                    dblCosto = Inv.DameCostoPartida(Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value, Concepto & "-" & txtFolio.Texto, cnn, cmdTransaccion)

                    Inv.AddPartida("FC", Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value, dblCosto, Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, "C_" & Concepto, txtFolio.Texto, True, False, "MATRIZ", "", False, "", 0)

                Next

                ' All collected lines are posted as one inventory entry within the same
                ' transaction.
                Inv.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, cnn, cmdTransaccion, False, True)

                Inv = Nothing
            End If

            ' The serie has its apostrophes doubled because it is embedded in the SQL text. The
            ' folio is converted with CLng, which throws on non-numeric text and triggers the
            ' rollback.
            loConexion.EjecutaSQLAtomico("UPDATE REMISIONES_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & CLng(txtFolio.Texto), cnn, cmdTransaccion)

            If AfectaCxC = True AndAlso gloAfectarCxC = True Then
                ' The returned text is kept and compared after commit to decide whether the cloud
                ' CxC cancellation is sent.
                strResultCap = Cxc.CancelaMovimientoCxCAtomico(lonMovto, cnn, cmdTransaccion, "R") 'Cancelar CxC
            End If

            ' PAGOFACT is read from Conf.ini and defaults to False when absent.
            Dim blnPagoFact As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOFACT", CStr(False)))

            ' For a cash note with PAGOFACT on, the total is recorded as a negative egress to
            ' reverse the payment.
            If lblContado.Text = "CONTADO" And blnPagoFact = True Then
                Dim Ingreso As New clsFormasPago.clsIngresos
                Ingreso.GrabaIngreso(0, "REM", -txtTotal.Valor, "", txtObservaciones.Text, DameFecha, clsFormasPago.clsIngresos.rIngEg.Egreso, False, cnn, cmdTransaccion)
                Ingreso = Nothing
            End If

            cmdTransaccion.Commit()

        Catch ex As Exception
            ' After rolling back, Exit Sub skips the success steps below. The nested Catch handles
            ' a failing rollback by logging it to the console and still reporting the original
            ' error.
            Try
                cmdTransaccion.Rollback()
                cnn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        Finally
            cnn.Close()
        End Try

        ' These steps run only after a successful commit.
        lblCancelado.Visible = True
        btnCancelar.Enabled = False
        Mensaje.Mensaje("Remisión cancelada con éxito.", "", True, False, True)

        Dim Proc As New clsProcedures.clsProcedures
        Proc.EnviarExistenciasCloud()
        Proc = Nothing

        ' The cloud charge is cancelled only when the local CxC cancellation returned exactly this
        ' message and both cloud flags are on. Only a connection failure from the remote call is
        ' reported to the user.
        If strResultCap = "Movimiento cancelado con éxito." Then
            If gloCLOUDCxC = True And gloCLOUDRegistroCxC = True Then
                Dim SyncSAPy As New clsSyncRenreRo.clsSyncRenreRo
                Dim resultCloud As New clsSyncRenreRo.clsMensaje
                resultCloud = SyncSAPy.CancelaCargoCxC(txtSerie.Texto & "-" & txtFolio.Texto, "")
                If resultCloud.Mensaje = "No es posible conectar con el servidor remoto" Then Mensaje.Mensaje("Error al enviar movimiento a CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                SyncSAPy = Nothing
            End If
        End If

    End Sub

    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        ' Access is checked before anything else, and a denial ends the handler silently.
        If Acceso.Acceso(1102, True, "") = False Then
            Exit Sub
        End If

        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If

        ' An empty name means the typed client code did not resolve, so there is nothing to edit.
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
        Else
            Dim Modal As Object = Tardio("clsClientes.clsClientes")
            Modal.EditarCliente(txtCliente.Texto, False)
        End If
    End Sub

    ''' <summary>
    ''' Focus moves to the first visible field among general discount, credit days and enabled
    ''' vendor. Otherwise it goes to the grid, at row 0 of the CANTIDAD column.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        If txtDescuentoGeneral.Visible = True Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtDiasCredito.Visible = True Then
            txtDiasCredito.Focus()
        ElseIf txtVendedor.Visible = True And txtVendedor.Enabled = True Then
            txtVendedor.Focus()
        Else
            Renglon = 0
            ' Renglon and Columna hold the target cell, and tmrPosicionar applies it once the grid
            ' has taken focus.
            Columna = Grid.Columns("CANTIDAD").Index

            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Client data is reloaded every time the client code box loses focus.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

End Class
