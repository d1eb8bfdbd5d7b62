''' <summary>
''' The handlers of the receiving screen with price columns, as frmRapida's: Devolución turns the
''' receipt into a return to the supplier; the new-product button opens the product card; Preciar, after the save,
''' prices the purchase's products by margin (frmUtilidades2); a double click changes a line's cost and quantity;
''' only the price cells are typed in, numbers only, and F9 stores the line's prices in the product; Supr drops a
''' line; the column widths are kept in POS.ini; the capture box being typed in is shown red.
''' </summary>
Partial Class frmRapida20

    ''' <summary>
    ''' Flips EsCompra and swaps both captions: the button always names the other mode, e.g. in
    ''' purchase mode it reads "&amp;Devolución". CargarConceptos is called after the flag changes,
    ''' so it sees the new mode, and focus goes back to the code box.
    ''' </summary>
    Private Sub btnInvertir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvertir.Click
        EsCompra = Not EsCompra
        btnInvertir.Text = If(EsCompra, "&Devolución", "&Compra")
        lblRecepcion.Text = If(EsCompra, "Recepción de mercancía", "Devolución de mercancía")
        CargarConceptos()
        txtCodigo.Enfoca()
    End Sub

    Private Sub btnNuevoP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevoP.Click
        ' Opens the inventory class's new-code entry with True and ignores any result; focus then
        ' returns to the code box so the new code can be captured.
        Call New clsInventario.clsInventario().NuevoCodigo(True)
        txtCodigo.Enfoca()
    End Sub

    Private Sub btnPreciar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreciar.Click
        ' Pricing needs a purchase with an ID; ID 0 or return mode leaves without opening
        ' anything.
        If ID = 0 Or Not EsCompra Then Exit Sub
        Dim F As New frmUtilidades2
        ' frmUtilidades2 receives only the purchase ID and is shown modally, so the receiving
        ' screen waits until pricing is closed.
        F.IDCompra = ID
        F.ShowDialog()
    End Sub

    Private Sub chkPrecio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrecio.CheckedChanged
        txtPrecio.Visible = chkPrecio.Checked
        lblPrecio.Visible = chkPrecio.Checked
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' A negative RowIndex is the header row; with Aceptar disabled the lines are locked, so no
        ' dialog opens.
        If e.RowIndex < 0 Or Not btnAceptar.Enabled Then Exit Sub
        ' Price cells are typed in place, so a double click on them changes nothing here.
        If Grid.Columns(e.ColumnIndex).Name.StartsWith("PRECIO") Then Exit Sub
        ' Mono puts the clicked cell in edit on a double click whatever EditMode says: the line is changed here only.
        Grid.CancelEdit() : Grid.EndEdit()
        ' The dialog starts from the line's code, quantity and cost; appending "" turns a Nothing
        ' cell into "" and Val gives 0 for it.
        Dim F As New frmCantidadPrecio
        F.Codigo = Grid("CODIGO", e.RowIndex).Value & ""
        F.Cantidad = Val(Grid("CANTIDAD", e.RowIndex).Value & "")
        F.Precio = Val(Grid("COSTO", e.RowIndex).Value & "")
        F.ShowDialog()
        ' Repeated after the modal dialog so that no cell is left in edit before the new values
        ' are written.
        Grid.CancelEdit() : Grid.EndEdit()
        If Not F.Ok Then Exit Sub
        ' Zero or negative quantities are refused, but the cost is not checked, so a cost of 0 is
        ' accepted. Example: quantity 3 and cost 12.5 store TOTAL 37.5.
        If F.Cantidad <= 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            Exit Sub
        End If
        Grid("CANTIDAD", e.RowIndex).Value = F.Cantidad
        Grid("COSTO", e.RowIndex).Value = F.Precio
        Grid("TOTAL", e.RowIndex).Value = F.Cantidad * F.Precio
        ' Totales is called again so the document totals include the changed line.
        Totales()
    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        ' Cancelling here blocks editing by any route, whether keyboard or mouse, for every column
        ' whose name does not start with PRECIO.
        If Not Grid.Columns(e.ColumnIndex).Name.StartsWith("PRECIO") Then e.Cancel = True
    End Sub

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        ' The editing control can be reused, so the handler is removed first; otherwise each new
        ' edit would attach it again and every key would be checked once per attachment.
        RemoveHandler e.Control.KeyPress, AddressOf Precio_KeyPress
        AddHandler e.Control.KeyPress, AddressOf Precio_KeyPress
    End Sub

    ''' <summary>
    ''' Allows digits, Backspace and a single dot. With "12.5" already typed, a second "." is
    ''' rejected. Char.IsNumber also accepts Unicode numeric characters beyond 0-9.
    ''' </summary>
    Private Sub Precio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Caja As TextBox = CType(sender, TextBox)
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or (e.KeyChar = "." And Not Caja.Text.Contains(".")))
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Grid.KeyDown
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Dim R As Integer = Grid.CurrentRow.Index
        ' Delete removes the current line only while Aceptar is enabled; Totales then recounts
        ' without it.
        If e.KeyCode = Keys.Delete And btnAceptar.Enabled Then
            e.Handled = True
            Grid.Rows.RemoveAt(R)
            Totales()
        ElseIf e.KeyCode = Keys.F9 Then
            e.Handled = True
            Dim Precios As New List(Of Double)
            ' Only the PRECIO1 to PRECIO4 columns that exist are collected, so positions shift. If
            ' PRECIO2 is missing, the array holds PRECIO1, PRECIO3, PRECIO4.
            For i As Integer = 1 To 4
                If ExisteColumna("PRECIO" & i) Then Precios.Add(Val(Grid("PRECIO" & i, R).Value & ""))
            Next
            ' If the first collected price is 0 or less, nothing is stored.
            If Precios(0) <= 0 Then Exit Sub
            frmRapida.GrabaPrecios(Grid("CODIGO", R).Value & "", Precios.ToArray())
        End If
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Every width change writes a key named after the column under DATOSRAPIDA in the POS.ini
        ' beside the application.
        EscribirDatosIni(AppPath() & "\POS.ini", "DATOSRAPIDA", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtCodigo_KeyPush(ByVal e As KeyEventArgs) Handles txtCodigo.KeyPush
        ' F2 works like the code box's button. Down moves to the grid only when it has lines.
        If e.KeyCode = Keys.F2 Then
            e.Handled = True
            txtCodigo_btnClick()
        ElseIf e.KeyCode = Keys.Down And Grid.Rows.Count > 0 Then
            e.Handled = True
            Grid.Focus()
        End If
    End Sub

    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus
        ' Each capture box turns Rojo on when it gains focus and off when it loses it.
        txtCodigo.Rojo = True
    End Sub

    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        txtCodigo.Rojo = False
    End Sub

    Private Sub txtCantidad_txtGotFocus() Handles txtCantidad.txtGotFocus
        txtCantidad.Rojo = True
    End Sub

    Private Sub txtCantidad_txtLostFocus() Handles txtCantidad.txtLostFocus
        txtCantidad.Rojo = False
    End Sub

    Private Sub txtCosto_txtGotFocus() Handles txtCosto.txtGotFocus
        txtCosto.Rojo = True
    End Sub

    Private Sub txtCosto_txtLostFocus() Handles txtCosto.txtLostFocus
        txtCosto.Rojo = False
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        ' Avanza chains the capture order: date to supplier, and observations to Aceptar.
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtObservaciones_Avanza() Handles txtObservaciones.Avanza
        btnAceptar.Focus()
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub txtCosto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCosto.Load

    End Sub

    Private Sub txtFecha_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.Load

    End Sub

    Private Sub txtObservaciones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObservaciones.Load

    End Sub

End Class
