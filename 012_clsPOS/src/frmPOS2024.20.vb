' Handles four actions of the point-of-sale form: cancelling the current sale note, loading lines
' from an app order or from quotations, opening a quick-search window, and working out costs and
' pre-tax prices for those steps. Cancelling a stored note runs as one SQL transaction on one
' connection. It marks the header 'C', reverses a cash income or a receivable movement, and can
' return stock to inventory line by line. The loading paths run a query, close the connection,
' then pass each row to Meter to add it to the grid. Which tables, costs and forms are used is
' chosen by INI keys and by the globals TIPOCAJA, GloCadaVenta and gloAfectarInventario.
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    Private Sub btnCancelar_Click(sender As Object, e As System.EventArgs) Handles btnCancelar.Click
        Dim Clave As String
        Dim Confirmar As Boolean = True
        ' An empty CANCELAR key in Ticket.ini selects the branch where the Acceso check alone
        ' decides; any other value enables the frmClaveEliminar fallback.
        Clave = ObtenerDatosIni(AppPath() & "\Ticket.ini", "DATOS", "CANCELAR", "")
        If Clave = "" Then
            If Acceso.Acceso(654, True, "") = False Then
                Exit Sub
            Else
                '  AQUI CORRESPONDE CANCELAR LA NOTA ABIERTA.
                If AbiertaCargada Then
                    CancelaAbierta()
                    Exit Sub
                End If
            End If
        Else
            If Acceso.Acceso(654, False, "") = False Then
                Dim FCC = New frmClaveEliminar()
                Dim OKS As Boolean
                FCC.ShowDialog()
                ' Ok is read before Dispose because the form is not used after that.
                OKS = FCC.Ok
                FCC.Dispose()
                If OKS Then
                    If AbiertaCargada Then
                        CancelaAbierta()
                        Exit Sub
                    End If
                    ' Typing the key stands in for the yes/no question, so that question is
                    ' skipped on this path.
                    Confirmar = False
                Else
                    Exit Sub
                End If
            Else
                If AbiertaCargada Then
                    CancelaAbierta()
                    Exit Sub
                End If
            End If
        End If
        If Confirmar Then
            ' Answering No leaves the note untouched before any connection is opened.
            If MsgBox("¿Deseas cancelar la nota de Venta?", 32 + 4 + 256 + 0) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Dim cnn As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        Dim Notas As New clsNotas

        Dim OK As Boolean
        Dim DT As New DataTable
        Dim DR As DataRow
        Dim TablaIngresos As DataTable
        Dim Columna As DataColumn
        Dim Forma_pago As String
        Dim ClaveDetalle As String
        Dim Peps As Boolean
        OK = cnn.Conexion(cnx)
        If OK = False Then
            Exit Sub
        End If
        ' The status read and every later change share this transaction, so any early exit must
        ' roll it back and close the connection.
        Dim TRAN As SqlClient.SqlTransaction = cnx.BeginTransaction("COMPRA")
        ClaveDetalle = ""
        ' The header table read here must match the one updated below: CABEZAS_PAGOS when TIPOCAJA
        ' is "COBROS", CABEZAS otherwise.
        If TIPOCAJA = "COBROS" Then
            DT = cnn.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS_PAGOS WHERE ID=" & ID, cnx, TRAN)
        Else
            DT = cnn.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS WHERE ID=" & ID, cnx, TRAN)
        End If

        ' An empty result makes Rows.Item(0) throw, and this catch turns that into a rollback and
        ' an error message.
        Try
        DR = DT.Rows.Item(0)
        ' Status "C" (already cancelled) and "P" (paid) both refuse the cancellation.
        If DR("STATUS") = "C" Then
            Mensaje.Mensaje("No puedes cancelar una nota que ya cancelado.", "", True, False, True)
            TRAN.Rollback()
            cnx.Close()
            Exit Sub
        End If
        If DR("STATUS") = "P" Then
            Mensaje.Mensaje("No puedes cancelar una nota que ya fue pagada.", "", True, False, True)
            TRAN.Rollback()
            cnx.Close()
            Exit Sub
        End If
        Forma_pago = DR("FORMA_PAGO")
        ClaveDetalle = DR("REFERENCIA")
        Catch ex As Exception
            TRAN.Rollback()
            cnx.Close()
            Mensaje.Mensaje("Error al cancelar la nota." & vbNewLine & ex.Message, "", True, False, True)
            Exit Sub
        End Try
        Dim Cxc As Long
        Dim DetalleCancelacion As String
        DetalleCancelacion = ""
        ' PEPS from Conf.ini, False by default, decides whether each line's cost is re-read from
        ' PARTIDAS instead of the DameCostoPartida cost.
        Peps = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PEPS", False)
        Try
            If TIPOCAJA = "COBROS" Then
                Notas.EjecutaSQLAtomico("UPDATE CABEZAS_PAGOS SET STATUS='C' WHERE ID=" & ID, cnx, TRAN)
            Else
                Notas.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='C' WHERE ID=" & ID, cnx, TRAN)
            End If

            ' A cash note gets one negative EFECT income row; for a total of 250 both CANTIDAD and
            ' IMPORTE are -250.
            If Forma_pago = "CONT" Then
                TablaIngresos = New DataTable
                TablaIngresos = New DataTable("INGRESOS")
                TablaIngresos.Columns.Add("TIPO")
                TablaIngresos.Columns.Add("CONCEPTO")
                Columna = New DataColumn("CANTIDAD")
                Columna.DataType = System.Type.GetType("System.Double")
                TablaIngresos.Columns.Add(Columna)
                Columna = New DataColumn("IMPORTE")
                Columna.DataType = System.Type.GetType("System.Double")
                TablaIngresos.Columns.Add(Columna)
                TablaIngresos.Columns.Add("STATUS")
                DR = TablaIngresos.NewRow
                DR("TIPO") = "E"
                DR("CONCEPTO") = "EFECT"
                DR("CANTIDAD") = -txtTotal.Valor
                DR("IMPORTE") = -txtTotal.Valor
                DR("STATUS") = "A"
                TablaIngresos.Rows.Add(DR)
                Notas.GrabaIngresoAtomico(TablaIngresos, txtFecha.Fecha, cnx, TRAN, ID, False)
            End If

            ' A credit note needs a receivable movement found by client and folio; an ID of zero
            ' or less rolls back the status change too and exits without a message.
            If Forma_pago = "CRED" Then
                Dim Cx As New clsCxC.clsCxC
                Cxc = Cx.ValidaMovimientoCxC(txtCliente.Texto, txtFolio.Texto, txtFolio.Texto)
                If Cxc > 0 Then
                    DetalleCancelacion = Cx.CancelaMovimientoCxCAtomico(Cxc, cnx, TRAN, "")
                Else
                    TRAN.Rollback()
                    cnx.Close()
                    Exit Sub
                End If
            End If
            ' Stock is returned only when TIPOCAJA is not "VENTAS" and both GloCadaVenta and
            ' gloAfectarInventario are True.
            If TIPOCAJA <> "VENTAS" And GloCadaVenta = True Then
                If gloAfectarInventario = True Then
                    Dim Min As New clsMinv.clsMinv
                    Dim Costo As Double
                    Dim ClaveProducto As String
                    Dim Precio As Double

                    Costo = 0
                    ' Min accumulates cancellation lines valued at average cost until
                    ' EntradaAtomica posts them.
                    Min.Inicializa(True, False)
                    Min.CostoPromedio = True
                    Min.UltimoCosto = False
                    Dim Bandera As Integer
                    For Bandera = 0 To Grid.Rows.Count - 1
                        ' The first row with an empty CANTIDAD ends the loop, so rows after it are
                        ' ignored.
                        If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, Bandera).Value) = 0 Then Exit For
                        ClaveProducto = Grid.Item(Grid.Columns("CODIGO").Index, Bandera).Value
                        If ClaveProducto <> "DESC" Then
                            ' The cost is looked up by code and by a reference built from
                            ' lblNota.Tag, a dash and the folio.
                            Costo = Min.DameCostoPartida(Grid.Item(Grid.Columns("CODIGO").Index, Bandera).Value, lblNota.Tag & "-" & txtFolio.Texto, cnx, TRAN)

                            Precio = Grid.Item(Grid.Columns("PRECIO_POLITICA").Index, Bandera).Value
                            ' The grid price is turned into a pre-tax price with PrecioSINIVA
                            ' before it is recorded.
                            Precio = PrecioSINIVA(Precio, Grid.Item(Grid.Columns("%IEPS").Index, Bandera).Value, Grid.Item(Grid.Columns("%IVA").Index, Bandera).Value)
                            If Peps Then
                                Costo = CostoPEPSAtomico(Grid.Item("CODIGO", Bandera).Value, Grid.Item("CANTIDAD", Bandera).Value, ID, cnn, cnx, TRAN)
                            End If

                            ' The movement carries "C_" plus NotaActual as its reference.
                            Min.AddPartidaCancelación("V", Grid.Item(Grid.Columns("CODIGO").Index, Bandera).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, Bandera).Value, Costo, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", "C_" & NotaActual, txtFolio.Texto, True, False, "MATRIZ", "", False, "")
                        End If
                    Next
                    Min.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, cnx, TRAN, False, True)
                    Min = Nothing
                End If
            End If
            ' The commit happens only after header, payment and inventory steps all succeed.
            TRAN.Commit()
        Catch ex As Exception
            ' Rollback can throw too, so the inner catch still closes the connection and reports
            ' the original error ex.
            Try
                TRAN.Rollback()
                cnx.Close()
                Mensaje.Mensaje("Error al cancelar la nota." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                cnx.Close()
                Mensaje.Mensaje("Error al cancelar la nota." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        ' The status label is shown and the button disabled only after a commit, which stops a
        ' second cancellation of the same note.
        cnx.Close()
        lblStatus.Visible = True
        Mensaje.Mensaje("Nota cancelada con éxito.", "", True, False, True)
        btnCancelar.Enabled = False
        Notas = Nothing

    End Sub

    ''' <summary>
    ''' Returns the COSTO of the sale line matching code, exact quantity and sale ID. The quantity
    ''' is written with "R" in the invariant culture, so 2.5 becomes "2.5" whatever the machine's
    ''' decimal separator. Quotes in the code are doubled. No match makes Rows(0) throw, and when
    ''' several lines match, the first row returned is used.
    ''' </summary>
    Private Function CostoPEPS(Codigo As String, Cantidad As String, IDVenta As Long, cls As clsConexiones.clsConexiones, cnx As SqlClient.SqlConnection) As Double

        Dim dt As New DataTable

        Dim CantidadSQL As String = CDbl(Cantidad).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
        dt = cls.LeerSQL("SELECT COSTO FROM PARTIDAS WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND CANTIDAD=" & CantidadSQL & " AND IDVENTA=" & IDVenta, cnx)
        Return dt.Rows(0)(0)

    End Function
    ''' <summary>
    ''' Same lookup as CostoPEPS, but run inside the caller's transaction so it reads data the
    ''' cancellation is changing; the cancel path calls this one.
    ''' </summary>
    Private Function CostoPEPSAtomico(Codigo As String, Cantidad As String, IDVenta As Long, cls As clsConexiones.clsConexiones, cnx As SqlClient.SqlConnection, TRAN As SqlClient.SqlTransaction) As Double

        Dim CantidadSQL As String = CDbl(Cantidad).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
        Dim dt As DataTable = cls.LeerSQLAtomico("SELECT COSTO FROM PARTIDAS WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND CANTIDAD=" & CantidadSQL & " AND IDVENTA=" & IDVenta, cnx, TRAN)
        Return dt.Rows(0)(0)

    End Function
    ''' <summary>
    ''' Removes VAT by dividing by 1 + IVA/100; a price of 116 with IVA 16 gives 116 / 1.16 = 100.
    ''' </summary>
    Private Function PrecioSINIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double

        Dim SumaIVA As Double
        Dim Resultado As Double = 0
        SumaIVA = 1 + (IVA / 100)
        Resultado = Precio / SumaIVA
        Resultado = Resultado
        Return (Resultado)

    End Function

    ''' <summary>
    ''' Adds the lines of order IDPedidoAPP to the grid in detail-ID order, each with discount 0.
    ''' With JALVIRO set in Conf.ini, the lines come from DETALLE_PEDIDOS and the price from
    ''' INVENTARIO.PRECIO1 instead of the order's own price. The connection is closed before the
    ''' rows are passed to Meter.
    ''' </summary>
    Private Sub CargaAPPedido()
        Dim CnC As New clsConexiones.clsConexiones
        Dim CnX As New SqlClient.SqlConnection
        Dim dt As DataTable
        CnC.Conexion(CnX)
        Dim SQL As String = "SELECT        TOP (100) PERCENT dbo.PEDIDOS_DETALLE.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.UMEDIDA, dbo.PEDIDOS_DETALLE.CANTIDAD, dbo.PEDIDOS_DETALLE.PRECIO, dbo.INVENTARIO.P_IEPS AS [%IEPS],  dbo.INVENTARIO.P_IVA AS [%IVA] FROM            dbo.PEDIDOS_DETALLE INNER JOIN   dbo.INVENTARIO ON dbo.PEDIDOS_DETALLE.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.PEDIDOS_DETALLE.IDPEDIDO = " & IDPedidoAPP & " ORDER BY dbo.PEDIDOS_DETALLE.ID"

        Dim JALVIRO As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "JALVIRO", False)
        If JALVIRO = True Then
            SQL = "SELECT        dbo.DETALLE_PEDIDOS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.UMEDIDA, dbo.DETALLE_PEDIDOS.CANTIDAD, dbo.INVENTARIO.PRECIO1 AS PRECIO, dbo.INVENTARIO.P_IEPS AS [%IEPS],  dbo.INVENTARIO.P_IVA AS [%IVA] FROM dbo.DETALLE_PEDIDOS INNER JOIN dbo.INVENTARIO ON dbo.DETALLE_PEDIDOS.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.DETALLE_PEDIDOS.IDPEDIDO = " & IDPedidoAPP & " ORDER BY dbo.DETALLE_PEDIDOS.ID"
        End If
        dt = New DataTable
        dt = CnC.LeerSQL(SQL, CnX)
        CnX.Close()

        For Each renglon As DataRow In dt.Rows
            Meter(renglon("CODIGO"), renglon("DESCRIPCION"), renglon("UMEDIDA"), renglon("CANTIDAD"), renglon("PRECIO"), renglon("%IEPS"), renglon("%IVA"), 0)
        Next
    End Sub

    Private Sub btnEnlazar_Click(sender As Object, e As System.EventArgs) Handles btnEnlazar.Click
        ' In APP mode, the chosen order's Observaciones are shown in lblStatus, its lines are
        ' loaded, and the quotation path below is skipped.
        If APP Then
            Dim frmPed As New frmPedido()
            frmPed.ShowDialog()

            If frmPed.Ok = False Then
                Exit Sub
            End If

            IDPedidoAPP = frmPed.ID
            lblStatus.Text = frmPed.Observaciones
            lblStatus.Visible = True
            CargaAPPedido()
            Exit Sub

        End If


        ' Quotations are looked up by client, so a client name must already be resolved.
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", 64)
            txtCliente.Focus()
            Exit Sub
        End If
        Dim CLAVE_CLIENTE As String = Me.txtCliente.Texto
        Dim Referencias = New frmReferencias()
        Referencias.Cliente = CLAVE_CLIENTE
        Referencias.txtNombreCliente.Texto = txtNombreCliente.Texto
        Referencias.ShowDialog()
        If Referencias.Ok Then
            Dim ID As String
            ID = Referencias.strID
            If Len(ID) = 0 Then Exit Sub

            Dim clsCnt As New clsConexiones.clsConexiones
            Dim cnx As New SqlClient.SqlConnection
            If clsCnt.Conexion(cnx) = False Then
                Exit Sub
            End If

            Dim DetalleTemporal As DataTable
            DetalleTemporal = New DataTable
            ' Grid.Tag keeps the TD value from the reference form.
            Grid.Tag = Referencias.TD
            ' strID is placed inside IN (...), so it can hold several quotation IDs. Only active
            ' quotations (STATUS 'A') with lines not fully linked are read. The quantity is the
            ' amount still open: 10 quoted with 4 linked loads 6.
            DetalleTemporal = clsCnt.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.UMEDIDA,   dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],   dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,   dbo.COTIZACIONES_PART.TOTAL,  dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO FROM  dbo.COTIZACIONES_CAB INNER JOIN  dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.COTIZACIONES_CAB.ID IN (" & ID & ")  AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD AND dbo.COTIZACIONES_CAB.STATUS='A'", cnx)
            cnx.Close()
            For Each Fila As DataRow In DetalleTemporal.Rows
                ' The discount passed to Meter is the DESCUENTO amount column, not %DESCTO.
                Meter(Fila("CODIGO"), Fila("DESCRIPCION"), Fila("UMEDIDA"), Fila("CANTIDAD"), Fila("PRECIO"), Fila("%IEPS"), Fila("%IVA"), Fila("DESCUENTO"))
            Next
            Referencias = Nothing

        End If


    End Sub

    Private Sub btnRapida_Click(sender As System.Object, e As System.EventArgs) Handles btnRapida.Click
        Dim BusquedaRapida As Integer
        ' HASTAPRECIO defaults to 1; values above 1 open frmRapida20, anything else opens
        ' frmRapida, both non-modal.
        BusquedaRapida = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "HASTAPRECIO", 1)
        If BusquedaRapida > 1 Then
            Dim Busqueda As New frmRapida20()
            Busqueda.Show()
        Else
            Dim Busqueda As New frmRapida()
            Busqueda.Show()

        End If
    End Sub

End Class
