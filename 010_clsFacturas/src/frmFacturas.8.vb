' Handles the keys, row additions, data errors and closing of a form that edits document lines in
' Grid. F8 deletes the current row and F2 fills the code cell from an article lookup. F4 opens a
' price panel over the price cell. Numerar and Totales keep the row numbers and totals in step
' after a deletion, and new rows pick up the discount fields. Advancing from the customer field
' moves focus to the next visible input, or to the grid through a timer.
Imports clsAccesos.clsAcceso
Imports clsInventario
Imports clsTermica80

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        ' Keys do nothing in ticket mode or while Editar is set; neither flag is changed here.
        If EsTicket Then
            Exit Sub
        End If

        If Editar Then
            Exit Sub
        End If

        If e.KeyCode = Keys.F8 Then
            If Grid.Rows.Count >= 1 Then
                ' Removing a row leaves gaps in the first-column numbering and stale totals, so
                ' Numerar and then Totales must follow.
                Grid.Rows.Remove(Grid.CurrentRow)
                Numerar()
                Totales()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            If Grid.Columns.Item("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
                ' The lookup is created late-bound by type name through Tardio, so Mostrar, OK and
                ' Codigo are resolved at run time; the code cell is overwritten only when OK is
                ' true.
                Dim dlgArt As Object = Tardio("clsInventario.clsInventario")
                dlgArt.Mostrar("")
                If dlgArt.OK Then
                    Grid.Item(Grid.Columns.Item("CODIGO").Index, Grid.CurrentRow.Index).Value = dlgArt.Codigo
                End If
                dlgArt = Nothing
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            If MODIFICAR_PRECIOS Then
                If Grid.Columns.Item("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then
                    Dim Codigo As String = CStr(Grid.Item(Grid.Columns.Item("CODIGO").Index, Grid.CurrentRow.Index).Value)
                    Dim Descripcion As String = CStr(Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Grid.CurrentRow.Index).Value)
                    ' A row with an empty description has nothing to price, so the panel is not
                    ' opened.
                    If Descripcion = "" Then
                        Exit Sub
                    End If
                    ' The row index is kept in RengloPrecios before CargarPrecios loads the prices
                    ' for this code.
                    RengloPrecios = Grid.CurrentRow.Index
                    CargarPrecios(Codigo)
                    Dim EsteRect As Rectangle
                    EsteRect = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
                    ' The cell rectangle is relative to the grid, so adding the grid's location
                    ' places the panel over the cell; a cell at (300,40) in a grid at (10,120)
                    ' puts the panel at (310,160).
                    panelPrecios.Location = New Point(EsteRect.Location.X + Grid.Location.X, EsteRect.Location.Y + Grid.Location.Y)
                    panelPrecios.Visible = True
                    gridPrecios.Focus()
                    ' Selecting cell (0,0) requires CargarPrecios to have left gridPrecios with at
                    ' least one row and column.
                    gridPrecios.CurrentCell = gridPrecios.Item(0, 0)
                End If
            End If
        End If

    End Sub
    Private Sub Numerar()
        For Ren As Integer = 0 To Grid.Rows.Count - 1
            ' Column 0 holds a 1-based line number; three rows get 1, 2 and 3.
            Grid.Item(0, Ren).Value = Ren + 1
        Next
    End Sub

    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Dim Rengl As Integer
        If PV Then
            Numerar()
        End If
        If Grid.Columns.Count > 1 Then
            If Editar Then
                Exit Sub
            End If
            Rengl = e.RowIndex
            ' The discounts go to the row above the added one, so e.RowIndex 4 fills row 3. A
            ' first row (index 0) gets nothing here, and nothing is written when IDSaldar is
            ' nonzero.
            If Rengl > 0 And IDSaldar = 0 Then
                Rengl = Rengl - 1
                Grid.Item(Grid.Columns.Item("%DESCTO").Index, Rengl).Value = txtDescuentoGeneral.Valor
                If VariosDescuentos Then
                    ' %DESCTO2 and %DESCTO3 are set only when VariosDescuentos is on and %DESCTO2
                    ' exists; %DESCTO3 is expected alongside it.
                    If ExisteColumna("%DESCTO2") Then
                        Grid.Item(Grid.Columns.Item("%DESCTO2").Index, Rengl).Value = txtDescto2.Valor
                        Grid.Item(Grid.Columns.Item("%DESCTO3").Index, Rengl).Value = txtDescto3.Valor
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
            End If
        End If
    End Sub

    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        ' Each data error first shows its context, then a message for each single context value it
        ' equals.
        MessageBox.Show("Error happened " & e.Context.ToString())
        If e.Context = DataGridViewDataErrorContexts.Commit Then
            MessageBox.Show("Commit error")
        End If

        If e.Context = DataGridViewDataErrorContexts.CurrentCellChange Then
            MessageBox.Show("Cell change")
        End If

        If e.Context = DataGridViewDataErrorContexts.Parsing Then
            MessageBox.Show("parsing error")
        End If

        If e.Context = DataGridViewDataErrorContexts.LeaveControl Then
            MessageBox.Show("leave control error")
        End If

        ' Only ConstraintException errors mark the row and cell and are suppressed; other errors
        ' keep the grid's ThrowException setting.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView
            view = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Confirmation is asked only while the accept button is enabled and visible; a negative
        ' answer keeps the form open.
        If btnAceptar.Enabled And btnAceptar.Visible Then
            If Not modFacturas.Mensaje.Mensaje("¿Deseas salir de la elaboración del documento?", "", True, True, True) Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        ' Focus goes to the first of discount, credit days or salesperson that is visible, and the
        ' salesperson field must also be enabled; otherwise it goes to the grid.
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtDiasCredito.Visible Then
            txtDiasCredito.Focus()
        ElseIf txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else
            ' Renglon and Columna are set before tmrPosicionar is enabled, so they already name
            ' row 0 in the CANTIDAD column when the timer ticks.
            Renglon = 0
            Columna = Grid.Columns.Item("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub
End Class
