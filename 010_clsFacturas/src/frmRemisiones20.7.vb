' Drives the item grid of this form. Keys pressed in the code box or the grid change quantities,
' remove rows or start payment, and each change is recomputed through Calculos and added up by
' Totales. Variables reads one grid row into a RenglonLLeno and writes 0 or empty text back into
' blank cells. Calculos passes that row to clsCalculos and fills PRECIO_NETO and TOTAL. Form-level
' state (Editar, EsDevolucion, PrimeroCantidad, CantidadOriginal) decides which keys and cells
' respond. The other handlers move focus, export the grid to a DataTable, and load the pending
' lines of quotations or orders chosen in frmReferencias into the grid through LLenaGrid.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsCalculos.clsCalculos.Resultado
Imports clsTermica80.clsTermica80
Partial Public Class frmRemisiones20
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keyboard shortcuts while the code box has focus. F4, + and - act on grid rows only when the
    ''' box is empty after ActualizaDato. This lets a typed code take priority over a shortcut.
    ''' </summary>
    Private Sub txtCodigo_KeyPush(e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyPush
        If e.KeyCode = Keys.F1 Then
        ElseIf e.KeyCode = Keys.F4 Then
            e.Handled = True
            ' With no rows there is nothing to edit, so the shortcut is ignored.
            If Grid.Rows.Count = 0 Then Exit Sub
            txtCodigo.ActualizaDato()

            ' ActualizaDato runs first so Texto reflects what was typed. Any pending code text
            ' cancels the quantity dialog.
            If Len(txtCodigo.Texto) > 0 Then Exit Sub

            Dim RenglonGrid As Integer = Grid.Rows.Count - 1

            Dim Columna As Integer = Grid.Columns.Item("CANTIDAD").Index
            Dim Cantidad As Double = Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value
            ' The dialog edits the row under the grid's current cell, not the last row that + and
            ' - use.
            Dim f As New frmCantidad
            f.Descripcion = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Grid.CurrentCell.RowIndex).Value
            f.Cantidad = Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value
            f.Precio = Grid.Item(Grid.Columns.Item("PRECIO").Index, Grid.CurrentCell.RowIndex).Value
            f.ShowDialog()
            ' Only a confirmed dialog writes the new quantity back. The row is then recomputed,
            ' and Calculos already totals by default before Totales runs again.
            If f.Ok Then
                Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value = f.Cantidad
                Calculos(Grid.CurrentCell.RowIndex)
                Totales()
            End If

        ElseIf e.KeyCode = Keys.F6 Then
        ElseIf e.KeyCode = Keys.F9 Then
            e.Handled = True
            Pagar()
        ElseIf e.KeyCode = Keys.Up Then
            ' Up arrow moves focus into the grid and selects the last row, which is the most
            ' recently added one.
            If Grid.Rows.Count > 0 Then
                Grid.Focus()
                Grid.Rows.Item(Grid.Rows.Count - 1).Selected = True
            End If
        ElseIf e.KeyCode = Keys.Add Then
            ' Handled stops the plus character from reaching the code box.
            e.Handled = True
            If Grid.Rows.Count = 0 Then Exit Sub
            txtCodigo.ActualizaDato()

            If Len(txtCodigo.Texto) > 0 Then Exit Sub

            ' + and - always target the last row, whatever row is current in the grid.
            Dim RenglonGrid As Integer = Grid.Rows.Count - 1

            Dim Columna As Integer = Grid.Columns.Item("CANTIDAD").Index
            ' Adds one unit, for example 3 becomes 4, then recomputes that row. Calculos also
            ' refreshes the totals.
            Grid.Item(Columna, RenglonGrid).Value = Grid.Item(Columna, RenglonGrid).Value + 1
            Calculos(RenglonGrid)
            Mensajito("Añadido a ultima partida")
            ' The timer later clears the code box text. See tmrLimpiar_Tick.
            tmrLimpiar.Enabled = True
        ElseIf e.KeyCode = Keys.Subtract Then
            If Grid.Rows.Count = 0 Then Exit Sub
            txtCodigo.ActualizaDato()

            If Len(txtCodigo.Texto) > 0 Then Exit Sub

            Dim RenglonGrid As Integer = Grid.Rows.Count - 1

            Dim Columna As Integer = Grid.Columns.Item("CANTIDAD").Index
            ' The quantity never drops below 1 here: a row at 1 stays at 1 and shows no message.
            If Grid.Item(Columna, RenglonGrid).Value > 1 Then
                Grid.Item(Columna, RenglonGrid).Value = Grid.Item(Columna, RenglonGrid).Value - 1
                Calculos(RenglonGrid)
                Mensajito("Restado a ultima partida")
            End If
            tmrLimpiar.Enabled = True
        ElseIf e.KeyCode = Keys.F2 And e.Modifiers = Keys.Control Then
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Draws Borde around the code box on focus, 8 pixels left of it and 23 above, with a fixed
    ''' width of 124.
    ''' </summary>
    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus
        Borde.Width = 124
        Borde.Location = New Point(txtCodigo.Left - 8, txtCodigo.Top - 23)
        Borde.Visible = True
    End Sub

    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        Borde.Visible = False
    End Sub

    ''' <summary>
    ''' Sends a Tab keystroke when the date control loads, so focus moves on to the next control.
    ''' </summary>
    Private Sub txtFecha_Load(sender As System.Object, e As System.EventArgs) Handles txtFecha.Load

        SendKeys.Send("{TAB}")
    End Sub

    Private Sub Grid_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        ' Any row insertion renumbers the whole grid, so the row numbers stay sequential.
        Numerar()
    End Sub
    ''' <summary>
    ''' Writes 1-based positions into column 0. For example, after removing the second of four rows,
    ''' the remaining rows read 1, 2, 3.
    ''' </summary>
    Private Sub Numerar()
        For I = 0 To Grid.Rows.Count - 1
            Grid.Item(0, I).Value = I + 1
        Next
    End Sub
    ''' <summary>
    ''' One-shot timer: it disables itself before clearing the code box, so the text is cleared once
    ''' per + or - press.
    ''' </summary>
    Private Sub tmrLimpiar_Tick(sender As System.Object, e As System.EventArgs) Handles tmrLimpiar.Tick
        tmrLimpiar.Enabled = False
        txtCodigo.Texto = ""
    End Sub

    ''' <summary>
    ''' Reads the row's cells into a RenglonLLeno. Nothing or DBNull cells are replaced in the grid
    ''' itself by 0 for numbers or empty text for strings, so later reads see a value. Numbers pass
    ''' through Val, which reads the leading numeric part: "12abc" gives 12 and non-numeric text
    ''' gives 0.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Datos As RenglonLLeno


        Dim Cantidad As Double
        If Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            Cantidad = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Renglon).Value)
        End If

        Dim Precio As Double
        If Grid.Item(Grid.Columns.Item("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns.Item("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        ElseIf Grid.Item(Grid.Columns.Item("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns.Item("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            Precio = Val(Grid.Item(Grid.Columns.Item("PRECIO").Index, Renglon).Value)
        End If

        Dim PorcentajeDesc As Double
        If Grid.Item(Grid.Columns.Item("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns.Item("%DESCTO").Index, Renglon).Value = 0
            PorcentajeDesc = 0
        ElseIf Grid.Item(Grid.Columns.Item("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns.Item("%DESCTO").Index, Renglon).Value = 0
            PorcentajeDesc = 0
        Else
            PorcentajeDesc = Val(Grid.Item(Grid.Columns.Item("%DESCTO").Index, Renglon).Value)
        End If

        Dim Codigo As String
        If Grid.Item(Grid.Columns.Item("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns.Item("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        ElseIf Grid.Item(Grid.Columns.Item("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns.Item("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            Codigo = Grid.Item(Grid.Columns.Item("CODIGO").Index, Renglon).Value
        End If

        Dim Descripcion As String
        If Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Renglon).Value
        End If

        Dim PorcentIVA As Double
        If Grid.Item(Grid.Columns.Item("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns.Item("%IVA").Index, Renglon).Value = 0
            PorcentIVA = 0
        ElseIf Grid.Item(Grid.Columns.Item("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns.Item("%IVA").Index, Renglon).Value = 0
            PorcentIVA = 0
        Else
            PorcentIVA = Val(Grid.Item(Grid.Columns.Item("%IVA").Index, Renglon).Value)
        End If


        Dim PorcentIEPS As Double
        If Grid.Item(Grid.Columns.Item("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns.Item("%IEPS").Index, Renglon).Value = 0
            PorcentIEPS = 0
        ElseIf Grid.Item(Grid.Columns.Item("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns.Item("%IEPS").Index, Renglon).Value = 0
            PorcentIEPS = 0
        Else
            PorcentIEPS = Val(Grid.Item(Grid.Columns.Item("%IEPS").Index, Renglon).Value)
        End If


        Datos.Cantidad = Cantidad
        Datos.Codigo = Codigo
        Datos.PDescto = PorcentajeDesc
        Datos.Precio = Precio
        Datos.PIEPS = PorcentIEPS
        Datos.PIVA = PorcentIVA
        Datos.Descripcion = Descripcion
        Return Datos
    End Function
    ''' <summary>
    ''' Recomputes one row. clsCalculos receives price, quantity, discount, IVA and IEPS, and its
    ''' CalculosPOS result supplies TOTAL. The net unit price is computed here instead. Pass
    ''' Totalizar False to skip the Totales call, for example when several rows are recomputed in a
    ''' batch.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer, _
                         Optional ByVal Totalizar As Boolean = True)
        Dim Datos As RenglonLLeno = Variables(Renglon)
        Dim Codigo As String = Datos.Codigo
        Dim Precio As Double = Datos.Precio
        Dim Cantidad As Double = Datos.Cantidad
        Dim PDesc As Double = Datos.PDescto
        Dim PIVA As Double = Datos.PIVA
        Dim PIEPS As Double = Datos.PIEPS
        Dim Calculos As New clsCalculos.clsCalculos
        Calculos.Precio = Precio
        Calculos.Cantidad = Cantidad
        Calculos.PDesc = PDesc
        Calculos.IVA = PIVA
        Calculos.IEPS = PIEPS
        Dim Resultado1 As clsCalculos.clsCalculos.Resultado
        Resultado1 = Calculos.CalculosPOS()
        Dim Neto As Double
        ' Net price is the list price less the percentage discount, rounded to two decimals. For
        ' example, price 250 with 10% gives (90/100)*250 = 225.00.
        Neto = ((100 - PDesc) / 100) * Precio
        Neto = Math.Round(Neto, 2)
        Grid.Item(Grid.Columns.Item("PRECIO_NETO").Index, Renglon).Value = Math.Round(Neto, 2)
        Grid.Item(Grid.Columns.Item("TOTAL").Index, Renglon).Value = Resultado1.Total
        If Totalizar Then Totales()
    End Sub
    ''' <summary>
    ''' Enter in the grid is swallowed and sends the user back to whichever entry box comes first,
    ''' quantity or code, depending on PrimeroCantidad.
    ''' </summary>
    Private Sub Grid_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            If PrimeroCantidad Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Grid shortcuts on the current row. While Editar is True, every key here is ignored.
    ''' </summary>
    Private Sub Grid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If Editar = True Then
            Exit Sub
        End If
        ' F4 opens the same quantity dialog as in the code box, but for the grid's current row,
        ' and recomputes the row only when the dialog is confirmed.
        If e.KeyCode = Keys.F4 Then
            If Grid.Rows.Count > 0 Then
                Dim Cantidad As Double = Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value
                Dim f As New frmCantidad
                f.Descripcion = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                f.Cantidad = Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value
                f.Precio = Grid.Item(Grid.Columns.Item("PRECIO").Index, Grid.CurrentRow.Index).Value
                f.ShowDialog()
                If f.Ok Then
                    Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value = f.Cantidad
                    Dim cod As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    Calculos(Grid.CurrentRow.Index)

                End If
            End If
        ElseIf e.KeyCode = Keys.F8 Then
            ' Any exception while removing the row is caught and discarded, so the key press
            ' simply ends.
            Try
                If Grid.Rows.Count > 0 Then
                    ' Rows whose POLITICA is X or K cannot be removed with F8 or Delete.
                    If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or _
                    Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then Exit Sub
                    Dim cod As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value()
                    Grid.Rows.Remove(Grid.CurrentRow)
                    ' Numbers are rewritten after removal, because RowsAdded does not fire for
                    ' removals. The form-level Renglon counter then drops by one for each removed
                    ' row.
                    Numerar()
                    'SACAR TOTALES

                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Totales()

                End If
            Catch ex As Exception

            End Try
        ElseIf e.KeyCode = Keys.Delete Then

            'SI ES QUE LO PASO DE PEDIDO A FACTURA NO PERMITE BORRAR
            Try
                ' Delete does the same as F8, and afterwards returns focus to the entry box chosen
                ' by PrimeroCantidad.
                If Grid.Rows.Count > 0 Then
                    If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or _
                    Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then Exit Sub
                    Dim cod As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value()
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Numerar()
                    'SACAR TOTALES

                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Totales()
                    If PrimeroCantidad Then
                        txtCantidad.Enfoca()
                    Else
                        txtCodigo.Enfoca()
                    End If
                End If
            Catch ex As Exception
            End Try
        ElseIf e.KeyCode = Keys.Add Then
            ' Val makes a blank quantity count as 0, so + on an empty cell gives 1.
            If Grid.Rows.Count > 0 Then
                Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value) + 1

                Dim cod As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                Calculos(Grid.CurrentRow.Index)
                Totales()
            End If
        ElseIf e.KeyCode = Keys.Subtract Then
            If Grid.Rows.Count > 0 Then
                ' Same floor as in the code box: the quantity is only lowered while it is above 1.
                If Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value > 1 Then
                    Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - 1

                    Dim cod As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    Calculos(Grid.CurrentRow.Index)
                    Totales()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Controls which cells may enter edit mode. In devolution mode only DEVOLUCIONES is editable.
    ''' Otherwise only CANTIDAD, PRECIO and %DESCTO are, and every other column's edit is cancelled.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        PV = True
        Try
            Dim sColumna As String = Grid.Columns.Item(e.ColumnIndex).Name
            If EsDevolucion Then
                If sColumna = "DEVOLUCIONES" Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
                Exit Sub
            End If


            If Not (sColumna = "CANTIDAD" Or sColumna = "PRECIO" Or sColumna = "%DESCTO") Then
                e.Cancel = True
                ' CantidadOriginal takes the row's quantity in the branch that refuses the edit.
                ' CellEndEdit later compares the edited quantity against it.
                CantidadOriginal = Grid.Item("CANTIDAD", e.RowIndex).Value
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' After an edit to quantity, price or discount, the row is recomputed, and Calculos also
    ''' refreshes the totals.
    ''' </summary>
    Private Sub Grid_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        If Grid.Columns.Item(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns.Item(e.ColumnIndex).Name = "PRECIO" Or _
            Grid.Columns.Item(e.ColumnIndex).Name = "%DESCTO" Then
            Calculos(e.RowIndex)
            If CantidadOriginal > Grid.Item("CANTIDAD", Grid.CurrentCell.RowIndex).Value Then
                Dim cod As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Moving on from the credit-days field goes to the salesperson field when it is usable,
    ''' otherwise straight to the item code.
    ''' </summary>
    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        If txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub

    Private Sub txtDiasCredito_Load(sender As System.Object, e As System.EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub txtCliente_Load(sender As System.Object, e As System.EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub txtCodigo_Load(sender As System.Object, e As System.EventArgs) Handles txtCodigo.Load

    End Sub


    ''' <summary>
    ''' Copies every grid row into a DataTable with typed CANTIDAD, P_IVA and COSTO_PRECIO columns
    ''' (default 0) and hands it to clsExportar.Exportar2. %IVA is stored as Int32 and PRECIO as
    ''' COSTO_PRECIO.
    ''' </summary>
    Private Sub btnExportar_Click(sender As System.Object, e As System.EventArgs) Handles btnExportar.Click
        Dim dt As New DataTable
        dt.Columns.Add("CODIGO")
        dt.Columns.Add("DESCRIPCION")
        Dim DataColumn1 As New DataColumn("CANTIDAD")
        DataColumn1.DataType = Type.GetType("System.Double")
        DataColumn1.DefaultValue = 0
        dt.Columns.Add(DataColumn1)
        Dim dataColumn2 As New DataColumn("P_IVA")
        dataColumn2.DataType = Type.GetType("System.Int32")
        dataColumn2.DefaultValue = 0
        dt.Columns.Add(dataColumn2)
        Dim dataColumn3 As New DataColumn("COSTO_PRECIO")
        dataColumn3.DataType = Type.GetType("System.Double")
        dataColumn3.DefaultValue = 0
        dt.Columns.Add(dataColumn3)
        Dim dr As DataRow
        For I = 0 To Grid.Rows.Count - 1
            dr = dt.NewRow
            dr("CODIGO") = Grid.Item(Grid.Columns.Item("CODIGO").Index, I).Value
            dr("DESCRIPCION") = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, I).Value
            dr("CANTIDAD") = Grid.Item(Grid.Columns.Item("CANTIDAD").Index, I).Value
            dr("P_IVA") = Grid.Item(Grid.Columns.Item("%IVA").Index, I).Value
            dr("COSTO_PRECIO") = Grid.Item(Grid.Columns.Item("PRECIO").Index, I).Value
            dt.Rows.Add(dr)
        Next

        Dim exporte As New clsExportar
        exporte.Exportar2(dt)
        exporte = Nothing
    End Sub

    Private Sub cboElaboracion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' Only the second option, index 1, uses a reference document. Any other choice hides the
        ' field and clears its text, so no earlier reference is kept.
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Loads lines from quotations or orders picked in frmReferencias. A customer name is required
    ''' before the picker opens.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtNombreCliente.Focus()
            Exit Sub
        End If
        Dim fClientes As New frmReferencias
        fClientes.Remision = True
        fClientes.Cliente = txtCliente.Texto
        fClientes.txtNombreCliente.Texto = txtNombreCliente.Texto
        fClientes.ShowDialog()
        If fClientes.Ok Then
            ' strID is a comma-separated list of IDs that goes into the SQL IN list. Each part
            ' must parse as a Long once spaces and single quotes are trimmed, otherwise nothing is
            ' loaded. For example, "12,'15'" passes as 12 and 15, while "12,x" stops here.
            Dim ID As String = fClientes.strID
            If Len(ID) = 0 Then Exit Sub
            For Each Parte As String In ID.Split(","c)
                Dim Numero As Long
                If Not Long.TryParse(Parte.Trim().Trim("'"c), Numero) Then Exit Sub
            Next
            Dim cConn As New clsConexiones.clsConexiones
            Dim cnn2 As New SqlConnection
            ' If no connection can be opened, the load stops quietly. Once inside the Try, the
            ' Finally closes cnn2 on every exit, including the Exit Sub inside it.
            If Not cConn.Conexion(cnn2) Then Exit Sub
            Try

            Dim t As New DataTable
            ' Grid.Tag and strTipo record the source document type, C or P, for the loaded lines.
            Grid.Tag = fClientes.TD
            If fClientes.TD = "C" Then
                strTipo = "C"
                ' Quotation lines bring only the pending quantity, CANTIDAD minus ENLAZADOS, and
                ' only lines not yet fully linked. For example, 10 quoted with 4 linked yields a
                ' line of 6.
                t = cConn.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], " & _
                              "dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                              "  dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                              " dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],  " & _
                              " dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] " & _
                              " , dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,  " & _
                              " dbo.COTIZACIONES_PART.TOTAL, " & _
                              " dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO, " & _
                              " dbo.COTIZACIONES_CAB.TXTLIBRE1" & _
                              " FROM  dbo.COTIZACIONES_CAB INNER JOIN " & _
                              " dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN " & _
                              " dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                              " WHERE dbo.COTIZACIONES_CAB.ID IN(" & ID & ") " & _
                              " AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", cnn2)
                ' With no pending quotation lines, the grid is left unchanged. Otherwise the
                ' customer name is taken from the first row's TXTLIBRE1.
                If t.Rows.Count = 0 Then Exit Sub
                txtNombreCliente.Texto = t(0).Item("TXTLIBRE1")
            ElseIf fClientes.TD = "P" Then
                strTipo = "P"
                ' Order lines follow the same pending-quantity rule as quotations, but carry no
                ' TXTLIBRE1 and have no check for an empty result before the grid is filled.
                t = cConn.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS AS [CANTIDAD], " & _
            "dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
            "  dbo.PEDIDOS_PART.PRECIO_LISTA AS [PRECIO], dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
            " dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS],  " & _
            " dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] " & _
            " , dbo.PEDIDOS_PART.IVA, dbo.PEDIDOS_PART.IEPS,  " & _
            " dbo.PEDIDOS_PART.TOTAL, " & _
            " dbo.PEDIDOS_PART.ID as [ID], dbo.PEDIDOS_PART.ENLAZADOS, dbo.PEDIDOS_PART.TIPO_PROCTO " & _
            " FROM   dbo.PEDIDOS_CAB INNER JOIN " & _
            " dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO INNER JOIN " & _
            " dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
            " WHERE dbo.PEDIDOS_CAB.ID IN (" & ID & ") " & _
            " AND dbo.PEDIDOS_PART.ENLAZADOS<dbo.PEDIDOS_PART.CANTIDAD", cnn2)
            End If


            ' Any TD value other than C or P leaves t as the new empty DataTable, which is still
            ' passed to LLenaGrid.
            LLenaGrid(t, fClientes.TD)
            fClientes = Nothing
            Finally
                cnn2.Close()
            End Try
        End If

    End Sub
End Class
