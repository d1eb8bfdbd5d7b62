' Handles keyboard, row and error events for the invoice line grid, and moves focus through the
' header fields. F8 deletes a line, F2 opens a product search, and F4 opens a floating price list
' over the PRECIO cell. After deletions, and on row additions in PV mode, Numerar renumbers the
' lines. When a line is added, the previous line receives the general discounts. Key handling does
' nothing while EsTicket or Editar is set.
Imports System.Windows.Forms
Imports clsConexiones.clsConexion
Imports ClassLibrary1
Imports System.Data.SqlClient
Imports clsConexiones
Imports clsInventario
Imports clsMensaje
Imports clsCxC

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If EsTicket Then Exit Sub
        If Editar Then Exit Sub

        If e.KeyCode = Keys.F8 Then
            'ELiminar
            If Grid.Rows.Count >= 1 AndAlso Grid.CurrentRow IsNot Nothing AndAlso Not Grid.CurrentRow.IsNewRow Then
                ' Totals are recalculated after the row is removed, and Numerar closes the gap so
                ' line numbers stay consecutive.
                Grid.Rows.Remove(Grid.CurrentRow)
                Numerar()
                Totales()
            End If
        ElseIf e.KeyCode = Keys.F2 AndAlso Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
            ' The inventory class is created late-bound. If the user confirms with OK, the chosen
            ' Codigo is written into the CODIGO cell of the current row.
            Dim Productos As Object = Tardio("clsInventario.clsInventario")
            Productos.Mostrar("")
            If Productos.OK Then Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = Productos.Codigo
            Productos = Nothing

        ElseIf e.KeyCode = Keys.F4 AndAlso MODIFICAR_PRECIOS AndAlso Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then
            Dim rectangulo As Rectangle
            Dim Codigo As String
            Dim Descripcion As String
            Codigo = CStr(Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value)
            Descripcion = CStr(Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value)
            ' An empty description means the row has no product yet, so there are no prices to
            ' show.
            If Descripcion = "" Then Exit Sub

            ' Records which row the price panel was opened for.
            RengloPrecios = Grid.CurrentRow.Index

            CargarPrecios(Codigo)
            rectangulo = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
            ' GetCellDisplayRectangle is relative to the grid, so adding the grid's Location
            ' places the panel over the PRECIO cell in the grid's container.
            panelPrecios.Location = New Point(rectangulo.Location.X + Grid.Location.X, rectangulo.Location.Y + Grid.Location.Y)
            panelPrecios.Visible = True
            gridPrecios.Focus()
            gridPrecios.CurrentCell = gridPrecios(0, 0)

        End If

    End Sub

    Private Sub Numerar()
        For Renglon As Integer = 0 To Grid.Rows.Count - 1
            ' Column 0 holds the 1-based line number. For example, with three rows the cells
            ' become 1, 2 and 3. The uncommitted new row is counted too if present.
            Grid(0, Renglon).Value = Renglon + 1
        Next
    End Sub

    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Dim Renglon As Integer

        If PV Then Numerar()

        ' Exits while the grid columns are not set up yet, because the named columns below would
        ' not exist.
        If Grid.Columns.Count <= 1 Then Exit Sub

        If Editar Then Exit Sub

        Renglon = e.RowIndex

        ' The added row is the blank entry row, so the discounts go to the row just above it. For
        ' example, if e.RowIndex is 3, row 2 gets them. This is skipped when IDSaldar is nonzero.
        If Renglon > 0 And IDSaldar = 0 Then
            Renglon = Renglon - 1
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = txtDescuentoGeneral.Valor
            If VariosDescuentos Then
                ' The second and third discounts are copied only when those columns exist.
                If ExisteColumna("%DESCTO2") Then
                    Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value = txtDescto2.Valor
                    Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value = txtDescto3.Valor
                End If
            End If
        End If

    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating

        If (Grid.Columns(e.ColumnIndex).Name = "CANTIDAD") Or (Grid.Columns(e.ColumnIndex).Name = "PRECIO") Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString()) = True Then
            End If
        End If
    End Sub

    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        Dim dgv As DataGridView

        MessageBox.Show("Error happened " & e.Context.ToString)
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

        ' For constraint violations, the row and cell are marked with error text and the exception
        ' is suppressed. Other errors fall back to the grid's default handling.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            dgv = CType(sender, DataGridView)
            dgv.Rows(e.RowIndex).ErrorText = "an error"
            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"
            e.ThrowException = False
        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Asks for confirmation only while the accept button is enabled and visible.
        If btnAceptar.Enabled And btnAceptar.Visible Then
            If MsgBox("¿Deseas salir de la elaboración del documento?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtDiasCredito.Visible Then
            txtDiasCredito.Focus()
        ElseIf txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else
            ' If no header field is available, the target cell (row 0, CANTIDAD) is stored in
            ' fields and tmrPosicionar is enabled, instead of setting the cell directly here.
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If

    End Sub

End Class
