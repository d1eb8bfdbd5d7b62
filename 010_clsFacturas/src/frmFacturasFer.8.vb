' Handles the document form's grid and navigation events. When rows are added it renumbers them if
' PV is set, then copies the header discount fields into the row just above the new one. It
' reports grid data errors in message boxes and asks before closing while the accept button is
' active. When the customer field advances, focus moves to the first available input, or to the
' grid's CANTIDAD column.
Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Dim Ren As Integer
        ' Numerar runs whenever PV is set, even before the grid has columns or while Editar is
        ' true.
        If PV Then Numerar()
        If Grid.Columns.Count > 1 Then
            If Editar Then Exit Sub
            Ren = e.RowIndex
            ' The discount values go to the row above e.RowIndex, so adding row 0 writes nothing.
            ' Nothing is copied while Editar is set or IDSaldar is nonzero.
            If Ren > 0 And IDSaldar = 0 Then
                Ren = Ren - 1
                Grid(Grid.Columns("%DESCTO").Index, Ren).Value = txtDescuentoGeneral.Valor
                If VariosDescuentos Then
                    If ExisteColumna("%DESCTO2") Then
                        Grid(Grid.Columns("%DESCTO2").Index, Ren).Value = txtDescto2.Valor
                        Grid(Grid.Columns("%DESCTO3").Index, Ren).Value = txtDescto3.Valor
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString) Then
            End If
        End If
    End Sub

    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        MessageBox.Show("Error happened " & e.Context.ToString())
        ' The generic "Error happened" message always shows first; each matching context then adds
        ' a second message.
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

        ' Only ConstraintException errors are flagged on the row and cell and kept from being
        ' rethrown.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = DirectCast(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' The confirmation appears only when btnAceptar is both enabled and visible; answering No
        ' cancels the close.
        If btnAceptar.Enabled And btnAceptar.Visible Then If MsgBox("¿Deseas salir de la elaboración del documento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Me.Close()
    End Sub

    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        ' Focus goes to the first visible field in this order: discount, credit days, then vendor
        ' (which must also be enabled).
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtDiasCredito.Visible Then
            txtDiasCredito.Focus()
        ElseIf txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else
            ' Row 0 and the CANTIDAD column index are stored in Renglon and Columna before
            ' tmrPosicionar is enabled.
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub

End Class
