' Drives the price-lookup popup and the row bookkeeping of a grid-based document entry form. A
' timer tick reads five prices for the stored code from Inventario into a one-column grid. If the
' code was found, the tick shows that panel over the main grid's current cell. Added rows get
' sequence numbers when PV is set and pass the general discount to the row before them; both steps
' are skipped while Editar is true. Grid data errors are reported through message boxes, and
' closing asks for confirmation while the accept button is usable.
Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

    Private Sub CargarPrecios(ByVal Codigo As String)
        Dim Clase As New clsConexiones.clsConexiones
        Dim Con As SqlClient.SqlConnection
        Dim Registro As DataRow
        Dim Tabla As New DataTable
        Con = New SqlClient.SqlConnection
        Clase.Conexion(Con)
        ' Single quotes in the code are doubled so it sits inside the SQL string literal.
        Tabla = Clase.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", Con)
        Con.Close()
        ' A code not found in Inventario leaves the price grid empty.
        If Tabla.Rows.Count = 0 Then gridPrecios.Columns.Clear() : Exit Sub
        Registro = Tabla.Rows(0)
        With gridPrecios
            ' The grid is rebuilt on every call, so rows 0 to 4 always hold Precio1 to Precio5 in
            ' that order.
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("Precio", "Precio")
            .Rows.Add(Registro(0))
            .Rows.Add(Registro(1))
            .Rows.Add(Registro(2))
            .Rows.Add(Registro(3))
            .Rows.Add(Registro(4))
            .Refresh()
            .Focus()
        End With
    End Sub
    Private Sub tmrPosicionarPrecios_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionarPrecios.Tick
        Dim R As Rectangle
        ' Both timers are switched off first so each arming produces a single lookup.
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        ' RengloPrecios records which main-grid row the open popup belongs to.
        RengloPrecios = Grid.CurrentRow.Index
        CargarPrecios(strCodigoPrecios)
        ' No columns means CargarPrecios found no matching code, so the panel stays hidden.
        If gridPrecios.Columns.Count = 0 Then Exit Sub
        R = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
        ' The cell rectangle is relative to Grid, so Grid's position is added; a cell at (50,20)
        ' in a grid at (10,100) places the panel at (60,120).
        panelPrecios.Location = New Point(R.Location.X + Grid.Location.X, R.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True
        gridPrecios.Focus()
        gridPrecios.CurrentCell = gridPrecios(0, 0)
    End Sub

    Private Sub Numerar()
        Dim intContador As Integer
        ' Column 0 gets 1-based numbers, and every row is renumbered on each call.
        For intContador = 0 To Grid.Rows.Count - 1
            Grid.Item(0, intContador).Value = intContador + 1
        Next
    End Sub
    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Dim R As Integer
        If Editar = True Then
            Exit Sub
        End If
        If Me.PV = True Then
            Numerar()
        End If
        If Grid.Columns.Count > 1 Then
            R = e.RowIndex
            ' The discount goes to the row before the added one, so a row added at index 3 sets
            ' %DESCTO on row 2; index 0 has no predecessor.
            If R > 0 Then
                R = R - 1
                Grid(Grid.Columns.Item("%DESCTO").Index, R).Value = txtDescuentoGeneral.Valor
            End If
        End If
    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        Dim intColumna As Integer
        Dim strColumna As String
        Dim strValor As String
        intColumna = e.ColumnIndex
        strValor = e.FormattedValue.ToString
        strColumna = Grid.Columns(intColumna).Name
        If strColumna = "CANTIDAD" Or strColumna = "PRECIO" Then
            If String.IsNullOrEmpty(strValor) Then
            End If
        End If
    End Sub

    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError

        ' The generic message always appears, followed by one naming the context when it matches.
        MessageBox.Show(("Error happened " + e.Context.ToString()))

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
        ' Only ConstraintException is marked on the row and cell and kept from being rethrown.
        If (TypeOf e.Exception Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"
            e.ThrowException = False
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Confirmation is asked only while the accept button is both visible and enabled;
        ' otherwise the form closes at once.
        If btnAceptar.Enabled = True And btnAceptar.Visible = True Then
            If MsgBox("¿Deseas salir de la elaboración del documento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

End Class
