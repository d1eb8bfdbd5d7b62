''' <summary>
''' The grid handlers and the print button of the order form, the same as the quote form's (frmCotizaciones);
''' the order prints as invoices and delivery notes do (modDocumentos.ImprimeDocumento: the format chosen in
''' frmRuta, through 040's preview).
''' </summary>
Partial Public Class frmPedidos

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim Nombre As String = Grid.Columns(e.ColumnIndex).Name
        ' CANTIDAD and CODIGO always take typing; PRECIO, %DESCTO and %IVA only when the document allows it.
        e.Cancel = Not (Nombre = "CANTIDAD" Or Nombre = "CODIGO" Or (Nombre = "PRECIO" And MODIFICAR_PRECIOS) Or _
                        (Nombre = "%DESCTO" And CapturarDesctoPartidas) Or (Nombre = "%IVA" And CapturaIVA))
    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString) Then
                Return
            End If
        End If
    End Sub

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        With e.CellStyle
            Static Negrita As New Font(e.CellStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If Not btnAceptar.Enabled Or Grid.CurrentRow Is Nothing Then Exit Sub
        ' F8 drops the current line; F2 on the code column opens the product search.
        If e.KeyCode = Keys.F8 AndAlso Not Grid.CurrentRow.IsNewRow Then
            Grid.Rows.Remove(Grid.CurrentRow)
            Numerar()
            Totales()
        ElseIf e.KeyCode = Keys.F2 AndAlso Grid.CurrentCell.ColumnIndex = Grid.Columns("CODIGO").Index Then
            Dim Busca As Object = Tardio("clsInventario.clsInventario")
            Busca.Mostrar("")
            If Busca.OK Then Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = Busca.Codigo
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimeDocumento(frmRuta.tipoDocumento.Pedidos, "PEDIDOS", txtSerie.Texto, txtFolio.Texto, "Impresión de Pedido")
    End Sub

End Class
