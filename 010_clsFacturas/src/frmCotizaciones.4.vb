' Computes the per-row amounts of a quote grid, keeps the summary totals up to date, flags rows
' priced below cost, and loads customer data into the form. Calculos passes one row's inputs to
' clsCalculos and writes the results back into that row, then calls Totales; Totales sums every
' row into the summary boxes and, when VenderAbajo is set, calls RevisaPrecios to compare each
' row's price with its stored cost. Grid keys delete a row (F8), open an inventory picker (F2), or
' show the five stored prices through CargarPrecios (F4). The Editando and Editar flags decide
' whether the grid handlers run, and ColorBase carries a row color between flagging a row and
' clearing it. DatosCliente reads a CLIENTES row and sets the price list, the general discount and
' whether btnAceptar can be used.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports System.Data.OleDb
Imports BigText


Partial Public Class frmCotizaciones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads seven cells of row Renglon into a RenglonLLeno. A cell holding Nothing or DBNull is
    ''' overwritten in the grid itself with 0, or with an empty string for CODIGO and DESCRIPCION,
    ''' so calling this also writes those defaults into the row. Any other value goes through CDbl
    ''' or CStr, and CDbl throws if a cell holds text that is not a number.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Resultado As RenglonLLeno
        Dim cantidad As Double
        Dim codigo, Descripcion As String
        Dim pDescto As Double
        Dim precio As Double
        Dim pIEPS, pIVA As Double

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            cantidad = 0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            cantidad = 0
        Else
            cantidad = CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            precio = 0
        ElseIf Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            precio = 0
        Else
            precio = CDbl(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            pDescto = 0
        ElseIf Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            pDescto = 0
        Else
            pDescto = CDbl(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            codigo = ""
        ElseIf Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            codigo = ""
        Else
            codigo = CStr(Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = CStr(Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            pIVA = 0
        ElseIf Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            pIVA = 0
        Else
            pIVA = CDbl(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            pIEPS = 0
        ElseIf Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            pIEPS = 0
        Else
            pIEPS = CDbl(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If
        ' The structure is filled from the locals, so the returned value carries the same defaults
        ' that were just written into the grid.
        With Resultado
            .Cantidad = cantidad
            .Codigo = codigo
            .PDescto = pDescto
            .Precio = precio
            .PIEPS = pIEPS
            .PIVA = pIVA
            .Descripcion = Descripcion
        End With
        Return Resultado
    End Function
    ''' <summary>
    ''' Loads one row's values into a new clsCalculos, runs its Calculos, and writes seven results
    ''' to the row's output columns. It then calls Totales, so every recalculated row also refreshes
    ''' the summary boxes.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)
        Dim Calcular As New clsCalculos.clsCalculos
        Dim Resultados As clsCalculos.clsCalculos.Resultado

        ' Only DBNull is replaced by 0 here; any other cell value is assigned to the property as
        ' it is, through Visual Basic's implicit conversion.
        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Calcular.Precio = 0
        Else
            Calcular.Precio = Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value
        End If
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Calcular.Cantidad = 0
        Else
            Calcular.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
        End If
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Calcular.PDesc = 0
        Else
            Calcular.PDesc = Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value
        End If
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Calcular.IVA = 0
        Else
            ' The rate keeps its decimals, so a 16.5 rate is calculated as 16.5.
            Calcular.IVA = CDbl(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Calcular.IEPS = 0
        Else
            Calcular.IEPS = CDbl(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If
        ' When chkIVA is hidden, the price passes through PrecioMENOSIVA with the row's %IEPS and
        ' %IVA before the calculation. The discounted price always goes through PrecioMASIVA
        ' afterwards, whatever chkIVA shows, so PREC_DESC holds that function's result.
        If Not chkIVA.Visible Then Calcular.Precio = PrecioMENOSIVA(Calcular.Precio, Calcular.IEPS, Calcular.IVA)
        Resultados = Calcular.Calculos
        Resultados.PrecioConDesc = PrecioMASIVA(Resultados.PrecioConDesc, Calcular.IEPS, Calcular.IVA)
        ' These output columns are the ones Totales sums, and RevisaPrecios reads its price from
        ' PREC_DESC.
        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total

        Totales()
    End Sub
    ''' <summary>
    ''' Sums five output columns over every grid row, skipping DBNull cells, and writes each sum to
    ''' its summary box. For example, two rows with SUBTOTAL 100 and 50 put 150 in txtSubTotal.
    ''' </summary>
    Private Sub Totales()
        Dim totalSubtotal As Double
        Dim totalDescuento As Double
        Dim totalIVA As Double
        Dim totalIEPS As Double
        Dim totalTotal As Double
        For Cambio As Integer = 0 To Grid.Rows.Count - 1
            If Not Grid.Item(Grid.Columns("SUBTOTAL").Index, Cambio).Value Is DBNull.Value Then totalSubtotal += Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("IVA").Index, Cambio).Value Is DBNull.Value Then totalIVA += Val(Grid.Item(Grid.Columns("IVA").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("IEPS").Index, Cambio).Value Is DBNull.Value Then totalIEPS += Val(Grid.Item(Grid.Columns("IEPS").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("DESCUENTO").Index, Cambio).Value Is DBNull.Value Then totalDescuento += Val(Grid.Item(Grid.Columns("DESCUENTO").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("TOTAL").Index, Cambio).Value Is DBNull.Value Then totalTotal += Val(Grid.Item(Grid.Columns("TOTAL").Index, Cambio).Value)
        Next Cambio
        txtSubTotal.Valor = totalSubtotal
        txtDescuento.Valor = totalDescuento
        txtIVA.Valor = totalIVA
        txtIEPS.Valor = totalIEPS
        txtTotal.Valor = totalTotal
        ' The below-cost check runs only when VenderAbajo is set, and only after the new totals
        ' are shown.
        If VenderAbajo Then Me.RevisaPrecios()
    End Sub

    ''' <summary>
    ''' For each row with both a code and a description, compares PREC_DESC with the cost that
    ''' conx.SoloDameCosto returns. All lookups share one connection, which the Finally closes even
    ''' if a lookup throws. A row whose cost is higher gets "*" in ABAJO, a highlight color and a
    ''' message; any other checked row has ABAJO cleared and its color set to ColorBase.
    ''' </summary>
    Private Sub RevisaPrecios()
        Dim conx As New clsConexiones.clsConexiones
        Dim CONN As New SqlClient.SqlConnection
        conx.Conexion(CONN)
        Dim codigo As String
        Dim CostoSinIVA As Double
        Dim PrecioSinIVA As Double


        Try
        For rr As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("CODIGO").Index, rr).Value Is DBNull.Value Or Grid.Item(Grid.Columns("DESCRIPCION").Index, rr).Value Is DBNull.Value Then
                Continue For
            End If
            ' In Visual Basic a cell holding Nothing compares equal to "", so blank rows are
            ' skipped here as well as empty strings.
            If Grid.Item(Grid.Columns("CODIGO").Index, rr).Value <> "" And Grid.Item(Grid.Columns("DESCRIPCION").Index, rr).Value <> "" Then
                codigo = Grid.Item(Grid.Columns("CODIGO").Index, rr).Value
                PrecioSinIVA = Grid.Item(Grid.Columns("PREC_DESC").Index, rr).Value
                CostoSinIVA = conx.SoloDameCosto(codigo, CONN)
                ' When Paper is set, both cost and price are divided by 1 + %IVA/100 before the
                ' comparison; with %IVA 16, a price of 116 becomes 100.
                If Paper Then
                    CostoSinIVA = CostoSinIVA / (1 + Grid.Item(Grid.Columns("%IVA").Index, rr).Value / 100)
                    PrecioSinIVA = PrecioSinIVA / (1 + Grid.Item(Grid.Columns("%IVA").Index, rr).Value / 100)
                End If
                ' Only a strictly higher cost flags the row; a cost equal to the price does not.
                If CostoSinIVA > PrecioSinIVA Then
                    ' The empty-ABAJO test means a row already marked is not recolored, and its
                    ' message is not repeated each time totals run. ColorBase is a single field
                    ' for all rows and holds the color of the row most recently flagged.
                    If Grid.Item(Grid.Columns("ABAJO").Index, rr).Value = "" Then
                        Grid.Item(Grid.Columns("ABAJO").Index, rr).Value = "*"
                        ColorBase = Grid.Rows(rr).DefaultCellStyle.BackColor
                        Grid.Rows(rr).DefaultCellStyle.BackColor = ConvertToRbg("#ff8566")
                        MsgBox("El Precio del código " & codigo & "[" & PrecioSinIVA & "] es menor que el costo [" & CostoSinIVA & "] (SIN IMPUESTOS)")
                    End If
                Else
                    Grid.Item(Grid.Columns("ABAJO").Index, rr).Value = ""
                    Grid.Rows(rr).DefaultCellStyle.BackColor = ColorBase
                End If

            End If
        Next
        Finally
            CONN.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The empty Editando branch lets the keys act while editing. Otherwise Editar makes the
    ''' handler return, so the keys work when Editando is set or when neither flag is set.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If Editando Then
        ElseIf Editar Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F8 Then
            ' Deletes the current row only while more than one row remains, then renumbers and
            ' re-totals so the numbers and summary boxes match the remaining rows.
            If Grid.Rows.Count > 1 Then
                Grid.Rows.Remove(Grid.CurrentRow)
                Me.Numerar()
                Me.Totales()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
                ' In the CODIGO column, opens a late-bound picker created by Tardio; the chosen
                ' code is written into the current row only when the picker reports OK.
                Dim mostrar As Object = Tardio("clsInventario.clsInventario")
                mostrar.Mostrar("")
                If mostrar.OK Then
                    Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = mostrar.Codigo
                End If
                mostrar = Nothing
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' In the PRECIO column, and only when MODIFICAR_PRECIOS is set, shows the price panel
            ' for the row's code. A row with an empty description is ignored, and RengloPrecios
            ' records which row the panel belongs to.
            If MODIFICAR_PRECIOS Then
                If Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then
                    Dim CODE, descripcion As String
                    CODE = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    If descripcion = "" Then Exit Sub
                    RengloPrecios = Grid.CurrentRow.Index
                    CargarPrecios(CODE)
                    ' CargarPrecios clears the columns when the code has no Inventario row, so
                    ' zero columns means there is nothing to show and the panel stays hidden.
                    If gridPrecios.Columns.Count = 0 Then Exit Sub
                    Dim RECT As System.Drawing.Rectangle
                    RECT = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
                    ' The cell rectangle is relative to Grid, so adding Grid's Location places the
                    ' panel over the cell in the coordinates that Grid itself is positioned in.
                    panelPrecios.Location = New Point(RECT.Location.X + Grid.Location.X, RECT.Location.Y + Grid.Location.Y)
                    panelPrecios.Visible = True
                    gridPrecios.Focus()
                    gridPrecios.CurrentCell = gridPrecios.Item(0, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads Precio1 to Precio5 for one Inventario code and shows them as five rows of a
    ''' single-column gridPrecios, so row 0 holds Precio1 and row 4 holds Precio5. Single quotes in
    ''' the code are doubled before it goes into the SQL text, and the connection is closed right
    ''' after the read.
    ''' </summary>
    Private Sub CargarPrecios(ByVal Codigo As String)
        Dim CONEXION As New clsConexiones.clsConexiones
        Dim conn As SqlClient.SqlConnection
        Dim r As System.Data.DataRow
        Dim TablaPrecios As New DataTable

        conn = New SqlClient.SqlConnection
        CONEXION.Conexion(conn)

        TablaPrecios = CONEXION.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", conn)
        conn.Close()

        ' A code not found in Inventario leaves the table empty, so the price grid is cleared.
        If TablaPrecios.Rows.Count = 0 Then
            Me.gridPrecios.Columns.Clear()
            Exit Sub
        End If
        ' If several Inventario rows share the code, only the first one is used.
        r = TablaPrecios.Rows(0)

        With Me.gridPrecios
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("Precio", "Precio")
            .Rows.Add(r.Item(0))
            .Rows.Add(r.Item(1))
            .Rows.Add(r.Item(2))
            .Rows.Add(r.Item(3))
            .Rows.Add(r.Item(4))
            .Refresh()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Writes each row's 1-based position into the first column; after the second of three rows is
    ''' deleted, the remaining rows read 1 and 2.
    ''' </summary>
    Private Sub Numerar()
        For Renglon As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, Renglon).Value = Renglon + 1
        Next
    End Sub

    ''' <summary>
    ''' Uses the same Editando/Editar gate as Grid_KeyDown and renumbers rows when PV is set. When a
    ''' row is added at an index above 0, the row just before it receives txtDescuentoGeneral as its
    ''' %DESCTO.
    ''' </summary>
    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Dim Rengglon As Integer
        If Editando Then
        ElseIf Editar Then
            Exit Sub
        End If
        If PV Then Me.Numerar()
        If Grid.Rows.Count > 1 Then
            Rengglon = e.RowIndex
            If Rengglon > 0 Then
                Rengglon = Rengglon - 1
                ' While editing, rows below CuantosRows keep the discount they were loaded with.
                ' For example, with CuantosRows 3, a row added at index 4 sets row 3's discount,
                ' but a row added at index 3 leaves row 2 unchanged.
                If Not Editando Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, Rengglon).Value = txtDescuentoGeneral.Valor
                ElseIf Editando Then
                    If Not Rengglon < Me.CuantosRows Then Grid.Item(Grid.Columns("%DESCTO").Index, Rengglon).Value = txtDescuentoGeneral.Valor
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty CANTIDAD entry returns early, and no branch sets e.Cancel, so this handler never
    ''' blocks an edit.
    ''' </summary>
    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString) Then
                Return
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the error context, then one extra message for the Commit, CurrentCellChange, Parsing
    ''' or LeaveControl context. Only a ConstraintException is marked on the row and cell and kept
    ''' from being rethrown; for any other exception, ThrowException keeps the value the grid set.
    ''' </summary>
    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        MessageBox.Show("Error happened " & e.Context.ToString())

        If (e.Context = DataGridViewDataErrorContexts.Commit) Then
            MessageBox.Show("Commit error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.CurrentCellChange) Then
            MessageBox.Show("Cell change")
        End If
        If (e.Context = DataGridViewDataErrorContexts.Parsing) Then
            MessageBox.Show("parsing error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.LeaveControl) Then
            MessageBox.Show("leave control error")
        End If

        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Asks for confirmation only while btnAceptar is enabled and visible; answering No keeps
        ' the form open.
        If btnAceptar.Enabled And btnAceptar.Visible Then
            If MsgBox("¿Deseas salir de la elaboración del documento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        End If
        Me.Close()
    End Sub
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        ' The customer picker is late-bound through Tardio. txtCliente gets Clave only when the
        ' picker reports OK, and focus returns to txtCliente either way.
        Dim mostrar As Object = Tardio("clsClientes.clsClientes")
        With mostrar
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        mostrar = Nothing
        txtCliente.Enfoca()
        mostrar = Nothing
    End Sub
    ''' <summary>
    ''' Looks up the key in txtCliente in CLIENTES and applies the row to the form: customer name,
    ''' price list in cboPrecio, general discount, and whether btnCliente and btnAceptar are
    ''' enabled. The outer Catch shows any exception raised here in a message box.
    ''' </summary>
    Private Sub DatosCliente()
        Try


            Dim conx As New clsConexiones.clsConexiones
            Dim CONN As New System.Data.SqlClient.SqlConnection
            Dim r As DataRow
            Dim DtCliente As New DataTable
            Dim sqlSTR As String
            ' An empty key disables btnCliente and returns without running a query.
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                btnCliente.Enabled = False
                Exit Sub
            End If

            ' While editing, the MOSTR key is left as loaded and no query is run.
            If Editando And txtCliente.Texto = "MOSTR" Then Exit Sub
            conx.Conexion(CONN)
            sqlSTR = "SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, STATUS, PRECIO " & _
            "FROM CLIENTES WHERE CLAVE='" & Replace(Me.txtCliente.Texto, "'", "''") & "'"
            ' The Finally closes the connection even when LeerSQL throws; the exception still
            ' reaches the outer Catch.
            Try
                DtCliente = conx.LeerSQL(sqlSTR, CONN)
            Finally
                CONN.Close()
            End Try
            ' For an unknown key, shows a message, marks txtCliente in ErrorProvider1 and clears
            ' the name, leaving btnAceptar as it was.
            If DtCliente.Rows.Count = 0 Then
                Mensaje.Mensaje("El cliente con la clave " & Me.txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & Me.txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                txtNombreCliente.Texto = ""
                Exit Sub
            Else
                r = DtCliente.Rows(0)
                txtNombreCliente.Texto = r("NOMBRE")
                btnCliente.Enabled = True
            End If

            If Len(txtNombreCliente.Texto) > 0 Then
                Me.btnCliente.Enabled = True
                ' The MOSTR key makes the name editable and starts tmrMostr; any other key locks
                ' the name to the stored one.
                If Me.txtCliente.Texto = "MOSTR" Then
                    Me.txtNombreCliente.Enabled = True
                    Me.tmrMostr.Enabled = True
                Else
                    Me.txtNombreCliente.Enabled = False
                End If
                ' PRECIO selects the price list by its 1-based number, so PRECIO 2 selects
                ' cboPrecio index 1. A value of 0 or less falls back to LISTA_PRECIOS in the same
                ' way.
                If r.Item("PRECIO") > 0 Then
                    Me.cboPrecio.SelectedIndex = r.Item("PRECIO") - 1
                Else
                    Me.cboPrecio.SelectedIndex = Me.LISTA_PRECIOS - 1
                End If
                ' Any STATUS other than "A" disables btnAceptar and returns before the discount is
                ' applied; only "S" and "C" get a message explaining why.
                If r.Item("STATUS") <> "A" Then
                    If r.Item("STATUS") = "S" Then
                        MsgBox("El Status del cliente es Suspendido, y no se le puede vender.", MsgBoxStyle.Information)
                    ElseIf r.Item("STATUS") = "C" Then
                        MsgBox("El Status del cliente es Cancelado, y no se le puede vender.", MsgBoxStyle.Information)
                    End If
                    Me.btnAceptar.Enabled = False
                    Exit Sub
                End If
                Me.btnAceptar.Enabled = True

                ' The general discount comes from DESCTO_CONTADO, and ErrorProvider1 is cleared
                ' only on this path.
                Me.txtDescuentoGeneral.Valor = r.Item("DESCTO_CONTADO")
                ErrorProvider1.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try


    End Sub
    
End Class
