' Loads a saved sales or payment note into this point-of-sale form and lets the cashier edit or
' delete its lines. CargarNota reads the header, chosen from the CABEZAS or PARTIDAS tables or
' their _PAGOS counterparts by TIPOCAJA, and fills the date, folio, status, totals, note type and
' client. It then queries the lines joined to INVENTARIO and passes them to LLenaGrid. LLenaGrid
' writes each line through LLenaRenglonReferenciado and then recalculates rows and totals with
' Calculos and Totales. EliminarPartida decides whether the current line may be removed,
' optionally behind a password dialog, and logs the line through RegistroCancelados.
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

#Region "DECLARACIONES"


#End Region

#Region "GRID"

    Private Sub CargarNota(Optional Abierta As Boolean = False)

        Me.CancelButton = btnCancelar
        btnImprimir.Visible = False

        ' Payment cashboxes keep their notes in separate tables, so both queries below are built
        ' from these two names.
        Dim TCabeza As String
        Dim TPartidas As String

        If TIPOCAJA = "COBROS" Then
            TCabeza = "CABEZAS_PAGOS"
            TPartidas = "PARTIDAS_PAGOS"
        Else
            TCabeza = "CABEZAS"
            TPartidas = "PARTIDAS"
        End If

        Dim FACTURA As New clsNotas
        Dim CABEZA As System.Data.DataTable
        CABEZA = New System.Data.DataTable

        CABEZA = FACTURA.LeerSQL("SELECT * FROM " & TCabeza & " WHERE ID=" & ID)

        Dim dr As System.Data.DataRow
        ' Expects the ID to exist; an empty result makes indexing row 0 throw.
        dr = CABEZA(0)

        ' An open note keeps its stored date in FechaAbierta instead of overwriting the date shown
        ' on screen.
        If Not Abierta Then
            txtFecha.Fecha = dr!FECHA
        End If

        If Abierta Then
            FechaAbierta = dr!FECHA
        End If

        txtFolio.Texto = dr!FOLIO

        ' "A" changes nothing; "C" also blocks cancelling again.
        Select Case dr!STATUS
            Case "A"

            Case "C"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO CANCELADO"
                btnCancelar.Enabled = False

            Case "P"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO PAGADO"
                lblStatus.BackColor = System.Drawing.Color.AliceBlue
            ' Only this status clears the grid, so for the others LLenaGrid appends the loaded
            ' lines after any existing rows.
            Case "M"
                lblAbierta.Visible = True
                Grid.Rows.Clear()
        End Select

        txtSubtotal.Valor = dr!SUBTOTAL_ANTES_DESC
        txtDescuento.Valor = dr!DESCUENTO_MONTO
        txtIVA.Valor = dr!IVA
        txtIEPS.Valor = dr!IEPS
        txtTotal.Valor = dr!TOTAL
        lblTotal.Text = Format(dr!TOTAL, "#,##0.00")

        ' The stored TIPO is compared with the button captions in order, and the first match wins;
        ' if none matches, the current note type is kept.
        If btnVenta1.Text = dr!TIPO Then
            CambiaNota(1)
        ElseIf btnVenta2.Text = dr!TIPO Then
            CambiaNota(2)
        ElseIf btnVenta3.Text = dr!TIPO Then
            CambiaNota(3)
        ElseIf btnVenta4.Text = dr!TIPO Then
            CambiaNota(4)
        ElseIf btnVenta5.Text = dr!TIPO Then
            CambiaNota(5)
        ElseIf btnVenta6.Text = dr!TIPO Then
            CambiaNota(6)
        ElseIf btnVenta7.Text = dr!TIPO Then
            CambiaNota(7)
        ElseIf btnVenta8.Text = dr!TIPO Then
            CambiaNota(8)
        End If

        ID = dr!ID


        txtCliente.Texto = dr!CLIENTE
        ' Single quotes in the client key are doubled for the SQL literal, e.g. AB'C becomes
        ' AB''C; if the client is not found, the name box is left unchanged.
        CABEZA = FACTURA.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(CStr(dr!CLIENTE), "'", "''") & "'")
        If CABEZA.Rows.Count > 0 Then
            txtNombreCliente.Texto = CABEZA(0)(0)
        End If


        ' The aliases give the result the same column names the grid uses, which LLenaGrid reads
        ' by name. Lines without a matching INVENTARIO code are left out by the inner join, and
        ' ordering by line ID keeps the capture order.
        tabla = FACTURA.LeerSQL("SELECT " & TPartidas & ".NUM_PARTIDA AS RENGLON, INVENTARIO.UMEDIDA AS [UMED], " & TPartidas & ".CANTIDAD, " & TPartidas & ".CODIGO, INVENTARIO.DESCRIPCION,  INVENTARIO.EXISTENCIA,  " _
                   & TPartidas & ".PRECIO_LISTA AS [PRECIO], " & TPartidas & ".DESCUENTO_PORC AS [%DESCTO], " & TPartidas & ".IVA_PORC AS [%IVA], " & TPartidas & ".IEPS_PORC AS [%IEPS],   " & TPartidas & ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " & TPartidas & ".DESCUENTO AS [DESCUENTO], " & TPartidas & ".SUBTOTAL_DESP_DESC AS [SUB_DESC], " & TPartidas & ".IVA, " & TPartidas & ".IEPS,  " & TPartidas & ".OBSERVACIONES,  " & TPartidas & ".TOTAL, " & TPartidas & ".TIPO_PROCTO AS [TIPO] FROM " _
                    & TPartidas & " INNER JOIN  INVENTARIO ON " & TPartidas & ".CODIGO = INVENTARIO.CODIGO  WHERE " & TPartidas & ".IDVENTA = " & ID & " ORDER BY " & TPartidas & ".ID")


        LLenaGrid(tabla)

        AjustaGrid()

        ' Positions the editing cursor on the CANTIDAD column of the last row.
        Columna = Grid.Columns("CANTIDAD").Index
        Renglon = Grid.Rows.Count - 1


        ' PrimeroCantidad chooses whether the cashier starts on quantity or on the product code.
        If PrimeroCantidad Then
            Me.txtCantidad.Enfoca()
        Else
            txtCodigo.Enfoca()
        End If

    End Sub

    Private Sub LLenaGrid(ByVal tabla As System.Data.DataTable)

        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Descuento As Double
        Dim Observaciones As String
        Dim Renglon As Integer
        Dim Umed As String
        Dim IVA As Double
        Dim IEPS As Double

        Dim RenglonAdd As Integer
        ' New lines start at the current row count, e.g. 2 existing rows and 3 fetched lines fill
        ' rows 2, 3 and 4.
        RenglonAdd = Grid.Rows.Count

        ' All rows are added in one call before they are filled by index.
        Grid.Rows.Add(tabla.Rows.Count)

        Observaciones = ""
        For R As Integer = 0 To tabla.Rows.Count - 1

            Dim Tipo As String

            Codigo = tabla(R)("CODIGO")
            Cantidad = tabla(R)("CANTIDAD")
            Precio = tabla(R)("PRECIO")
            Descuento = tabla(R)("%DESCTO")
            Descripcion = tabla(R)("DESCRIPCION")
            IEPS = tabla(R)("%IEPS")
            IVA = tabla(R)("%IVA")
            Umed = tabla(R)("UMED")

            Tipo = tabla(R)("TIPO")

            ' Code "*" marks a free-text line, whose visible description comes from OBSERVACIONES.
            If Codigo = "*" Then
                Descripcion = tabla(R)("OBSERVACIONES")
            End If

            LLenaRenglonReferenciado(Tipo, RenglonAdd, Cantidad, Codigo, Descripcion, Umed, Precio, Descuento, IEPS, IVA, tabla(R)("EXISTENCIA"))

            RenglonAdd = RenglonAdd + 1


        Next


        AjustaGrid()

        ' After filling, rows from index 1 through the last are recalculated, and then Totales
        ' sums the note.
        For x = 1 To Grid.Rows.Count - 1
            Calculos(x, True)
        Next
        Totales()

    End Sub

    ''' <summary>
    ''' Each cell is located by column name, so the grid's column order does not matter.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(ByVal Tipo As String, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Existencia As Double)

        Dim Columnas As Integer = Grid.Columns("CANTIDAD").Index

        Grid.Item(Columnas, Renglon).Value = Cantidad


        Columnas = Grid.Columns("UMED").Index
        Grid.Item(Columnas, Renglon).Value = Umed

        Columnas = Grid.Columns("CODIGO").Index
        Grid.Item(Columnas, Renglon).Value = Codigo

        Columnas = Grid.Columns("DESCRIPCION").Index
        Grid.Item(Columnas, Renglon).Value = Descripcion

        Columnas = Grid.Columns("%DESCTO").Index
        Grid.Item(Columnas, Renglon).Value = PDesc

        Columnas = Grid.Columns("PRECIO").Index
        Grid.Item(Columnas, Renglon).Value = Precio

        Columnas = Grid.Columns("%IEPS").Index
        Grid.Item(Columnas, Renglon).Value = PIEPS

        Columnas = Grid.Columns("%IVA").Index
        Grid.Item(Columnas, Renglon).Value = PIVA

        ' TOTAL is first set to price times quantity (3 × 12.50 = 37.50) before Calculos
        ' recomputes the row with discount and taxes.
        Columnas = Grid.Columns("TOTAL").Index
        Grid.Item(Columnas, Renglon).Value = Precio * Cantidad

        ' EXISTENCIA is written only when that column is present in this grid layout.
        If ExisteColumna("EXISTENCIA") Then
            Columnas = Grid.Columns("EXISTENCIA").Index
            Grid.Item(Columnas, Renglon).Value = Existencia
        End If
        Calculos(Renglon, True)

    End Sub

    ''' <summary>
    ''' Logs one removed line to CANCELADOS with the cashbox, user and the current date and time.
    ''' </summary>
    Private Sub RegistroCancelados(ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Precio As Double)
        Dim Conexion As New clsConexiones.clsConexiones
        Dim cnn As New System.Data.SqlClient.SqlConnection
        Conexion.Conexion(cnn)

        ' The date is stored as yyyyMMdd text and the time as HH:mm:ss in 24-hour form.
        Dim Fecha As String = Format(Date.Now, ("yyyyMMdd"))
        Dim Hora As String = Now.ToString("HH:mm:ss")

        ' Total is computed from the rounded values, e.g. 1.23456 × 10.0004 becomes 1.235 × 10 =
        ' 12.35.
        Cantidad = Math.Round(Cantidad, 3)
        Precio = Math.Round(Precio, 3)

        Dim SQL As String
        SQL = "INSERT INTO CANCELADOS (FECHA, HORA, CAJA, USUARIO, CODIGO, DESCRIPCION, CANTIDAD, PRECIO, TOTAL) VALUES (@FECHA, @HORA, @CAJA, @USUARIO, @CODIGO, @DESCRIPCION, @CANTIDAD, @PRECIO, @TOTAL)"
        Try
        Using cmd As New System.Data.SqlClient.SqlCommand(SQL, cnn)
            cmd.Parameters.AddWithValue("@FECHA", Fecha)
            cmd.Parameters.AddWithValue("@HORA", Hora)
            ' Null text values are sent as empty strings.
            cmd.Parameters.AddWithValue("@CAJA", If(Me.txtCaja.Texto, ""))
            cmd.Parameters.AddWithValue("@USUARIO", If(txtUsuario.Texto, ""))
            cmd.Parameters.AddWithValue("@CODIGO", If(Codigo, ""))
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(Descripcion, ""))
            cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
            cmd.Parameters.AddWithValue("@PRECIO", Precio)
            cmd.Parameters.AddWithValue("@TOTAL", Cantidad * Precio)
            If cnn.State <> System.Data.ConnectionState.Open Then
                cnn.Open()
            End If
            cmd.ExecuteNonQuery()
        End Using
        Finally
            ' The connection is closed even when the insert throws, and the exception still
            ' reaches the caller.
            cnn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns whether the current grid line may be deleted. It logs the line when allowed but does
    ''' not remove it from the grid.
    ''' </summary>
    Private Function EliminarPartida() As Boolean
        EliminarPartida = False
        Dim archivo As String = AppPath()
        archivo = archivo & "\Ticket.ini"

        Dim Elimiar As String
        Elimiar = ObtenerDatosIni(archivo, "DATOS", "ELIMINAR", "")

        ' A missing or empty ELIMINAR key in Ticket.ini allows deletion with no prompt.
        If Elimiar = "" Then
            EliminarPartida = True
            RegistroCancelados(Grid(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value, Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value, Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value, Grid(Grid.Columns("PRECIO").Index, Grid.CurrentRow.Index).Value)
        Else
            ' Otherwise the dialog's Ok result decides, and the line is logged only on approval.
            FEl = New frmClaveEliminar
            FEl.ShowDialog()

            EliminarPartida = FEl.Ok

            If EliminarPartida Then
                RegistroCancelados(Grid(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value, Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value, Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value, Grid(Grid.Columns("PRECIO").Index, Grid.CurrentRow.Index).Value)
            End If

            FEl.Dispose()
            FEl = Nothing
        End If
    End Function

    Private Sub Grid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' Lines can be edited only while the note can still be saved.
        If Not btnGrabar.Enabled Then
            Exit Sub
        End If

        Try
            ' JALVIRO in Conf.ini defaults to False. When it is true, double-click edits quantity
            ' and price. Otherwise it edits the line's notes.
            Dim Jalviro As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "JALVIRO", False)
            If Jalviro Then
                Dim FDesc As New frmCantidadPrecio
                FDesc.Codigo = Grid.Item("CODIGO", Grid.CurrentRow.Index).Value
                FDesc.Cantidad = Grid.Item("CANTIDAD", Grid.CurrentRow.Index).Value
                ' Passes the selected price list so the dialog can price the product.
                FDesc.LPrecio = Me.cboPrecio.SelectedIndex
                FDesc.ShowDialog()

                If FDesc.Ok Then
                    Grid.Item("CANTIDAD", Grid.CurrentRow.Index).Value = FDesc.Cantidad
                    Grid.Item("PRECIO", Grid.CurrentRow.Index).Value = FDesc.Precio
                    ' Recomputes the row so amounts and taxes follow the new quantity and price.
                    Calculos(Grid.CurrentRow.Index, True)
                End If

                Exit Sub
            End If


            ' Opens the description dialog in notes mode and writes back only when confirmed.
            Dim FDesc1 As New frmDescripcion
            FDesc1.Descripcion = Grid.Item("OBSERVACIONES", Grid.CurrentRow.Index).Value
            FDesc1.Observaciones = True
            FDesc1.ShowDialog()
            If FDesc1.Ok Then
                Grid.Item("OBSERVACIONES", Grid.CurrentRow.Index).Value = FDesc1.Descripcion
            End If


        Catch ex As Exception

        End Try

    End Sub


#End Region


End Class
