''' <summary>
''' The grid and key handlers of the delivery note form: which cells take typing, the editing box (F2 product
''' search, F4 price lists), dropping a line with F8, F3 to accept, and the linked elaboration's reference
''' box, the same as the quote form's (frmCotizaciones) and the invoice form's (frmFacturas); CargarPrecios is
''' the order form's.
''' </summary>
Partial Public Class frmRemisiones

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
        ' The cell being edited is shown bold, 10 pt, white on red.
        With e.CellStyle
            Static Negrita As New Font(e.CellStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        If e.KeyCode = Keys.F2 AndAlso Grid.CurrentCell.ColumnIndex = Grid.Columns("CODIGO").Index Then
            Dim Ayuda As Object = Tardio("clsInventario.clsInventario")
            Ayuda.Mostrar(cellTextBox.Text)
            cellTextBox.Text = If(Ayuda.OK, Ayuda.Codigo, "")
        ElseIf e.KeyCode = Keys.F4 AndAlso MODIFICAR_PRECIOS AndAlso Grid.CurrentCell.ColumnIndex = Grid.Columns("PRECIO").Index Then
            ' F4 on the price of a described product opens the price lists (tmrPosicionarPrecios).
            strCodigoPrecios = CStr(Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value)
            strDescripcionPrecios = CStr(Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value)
            If strDescripcionPrecios = "" Then Exit Sub
            Grid.Enabled = False
            tmrPosicionar.Enabled = False
            tmrPosicionarPrecios.Enabled = True
        End If
    End Sub

    Private Sub tmrPosicionarPrecios_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionarPrecios.Tick
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        Grid.Enabled = True
        RengloPrecios = Grid.CurrentRow.Index
        CargarPrecios(strCodigoPrecios)
        If gridPrecios.Columns.Count = 0 Then Exit Sub
        Dim Rect As Rectangle = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
        panelPrecios.Location = New Point(Rect.Location.X + Grid.Location.X, Rect.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True
        gridPrecios.Focus()
        gridPrecios.CurrentCell = gridPrecios.Item(0, 0)
    End Sub

    Private Sub CargarPrecios(ByVal Codigo As String)
        Dim objConexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        objConexion.Conexion(Cnn)
        Dim Tabla As DataTable = objConexion.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", Cnn)
        Cnn.Close()
        With gridPrecios
            .Columns.Clear()
            .Rows.Clear()
            ' A code not found in Inventario leaves the price grid empty.
            If Tabla.Rows.Count = 0 Then Exit Sub
            .Columns.Add("Precio", "Precio")
            ' Row i holds list i + 1.
            For Lista As Integer = 0 To 4
                .Rows.Add(Tabla.Rows(0)(Lista))
            Next
        End With
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If Editar Or Not btnAceptar.Enabled Or Grid.CurrentRow Is Nothing Then Exit Sub
        ' F8 drops the current line, as in the quote grid.
        If e.KeyCode = Keys.F8 AndAlso Not Grid.CurrentRow.IsNewRow Then
            Grid.Rows.Remove(Grid.CurrentRow)
            Grid_RowsAdded(Grid, Nothing)
            Totales()
        End If
    End Sub

    Private Sub frmRemisiones_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 accepts the note, as in the invoice form.
        If e.KeyCode = Keys.F3 Then
            e.Handled = True
            btnAceptar.PerformClick()
        End If
    End Sub

    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' Only the second elaboration option takes a reference document; any other choice clears it.
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If
    End Sub

End Class
