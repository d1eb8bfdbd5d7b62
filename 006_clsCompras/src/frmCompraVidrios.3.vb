' Event handlers and helpers for the item grid of a purchase form whose rows can be sized by
' height and width. Key presses in the grid or its editing text box open the inventory lookup, a
' calculator, a scale reading or follow-up forms for the current item. A row's cells are cleaned
' by Variables and priced by Calculos, which writes the row results and then has Totales refill
' the footer boxes from every row. Shared form state links the handlers: cellTextBox is set when
' editing starts, and IniciarEdicion with Columna and Renglon tells tmrPosicionar where to move
' and whether to reopen editing. The flags Editar, VariosDescuentos, Bascula and PV choose which
' branches run.
Imports clsMinv.ModuloFacturas
Imports clsCalculos.clsCalculos
Imports clsInventario.clsInventario
Imports clsAccesos.clsAccesos
Imports clsInventario.clsInventario.TipoDocto
Imports clsProveedores.clsProveedores
Imports clsDocto.clsDoctos
Imports clsMensaje.clsMensaje
Imports clsMensaje.clsMensaje.Botones
Imports clsMensaje.clsMensaje.Imagenes
Imports clsInventario
Imports clsSyncRenreRo
Imports System.IO.Ports

Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs while a cell is being edited, so results go into the editing text box rather than the
    ''' cell value, and the grid commits them when editing ends.
    ''' </summary>
    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        'account for situations where the user...

        'Presses F2 to search an article
        If e.KeyCode = Keys.F2 Then
            ' If the lookup is cancelled, HelpInventario returns "", so F2 in CODIGO clears
            ' whatever was typed.
            If Me.Grid.CurrentCell.ColumnIndex = Me.Grid.Columns("CODIGO").Index Then
                Dim codigo As String = Me.cellTextBox.Text
                Me.cellTextBox.Text = HelpInventario(codigo)
            End If

            'Presses F9 to call up the Calc-Like-PDV 
        ElseIf e.KeyCode = Keys.F9 Then
            If Me.Grid.Columns("CANTIDAD").Index = Me.Grid.CurrentCell.ColumnIndex Then ' si esta en la columna 1

                Dim Calc As New clsCalculadora.clsCalculadora
                Calc.MostrarCalculadora()
                ' Reads the DECIMALES setting from Conf.ini, passing 1 as the fallback. The
                ' calculator result is rounded to that many places; for example 2.3456 with
                ' DECIMALES 2 becomes 2.35.
                Dim Dif As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1)

                If Calc.Ok = True Then
                    Me.cellTextBox.Text = Math.Round(Calc.Valor, Dif)
                End If

            ElseIf Me.Grid.Columns("COSTO").Index = Me.Grid.CurrentCell.ColumnIndex Then
                Dim Calculadora As New clsCalculadora.clsCalculadora
                ' The CALCULADORACOSTO setting chooses the calculator mode, passing True as the
                ' fallback. Only an explicit False gives the plain calculator; otherwise the cost
                ' calculator is seeded with Val of the current text, which is 0 for an empty box.
                Dim blnCalculadoraCosto As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CALCULADORACOSTO", True)

                If blnCalculadoraCosto = False Then
                    Calculadora.MostrarCalculadora()
                Else
                    Calculadora.CalculadoraCosto(Val(Me.cellTextBox.Text))
                End If

                Dim Dif As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1)

                If Calculadora.Ok = True Then
                    Me.cellTextBox.Text = Math.Round(Calculadora.Valor, Dif)
                End If
            End If
        End If
    End Sub 'cellTextBox_KeyDown

    ''' <summary>
    ''' Opens the late-bound inventory lookup in purchase mode, starting from the given text. It
    ''' returns the chosen code, or "" when the dialog is not confirmed or the current column is not
    ''' CODIGO.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim Codigo = ""

        If Me.Grid.Columns("CODIGO").Index = Me.Grid.CurrentCell.ColumnIndex Then

            Dim Certificado As Object = Tardio("clsInventario.clsInventario")
            Certificado.TD = TardioEnum("clsInventario.clsInventario+TipoDocto", "Compras")
            Certificado.Mostrar(Buscar)

            If Certificado.OK Then
                Codigo = Certificado.Codigo
            End If
            Certificado = Nothing

            Return Codigo
        Else

        End If

        Return Codigo
    End Function

    ''' <summary>
    ''' DataGridView reuses its editing control between cells, so the KeyPress handler is removed
    ''' before it is added. Otherwise each edit would attach validar_Keypress once more and it would
    ''' run several times per key.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        Dim tb As TextBox = CType(e.Control, TextBox)
        RemoveHandler tb.KeyPress, AddressOf validar_Keypress
        AddHandler tb.KeyPress, AddressOf validar_Keypress
        'References cell


        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim box As TextBox = CType(e.Control, TextBox)
        Dim cellStyle As DataGridViewCellStyle = e.CellStyle

        With cellStyle
            ' Static makes the bold size-10 font be built once, from the family of the first
            ' edited cell's style, and shared by all later edits.
            Static Negrita As New Font(cellStyle.Font.FontFamily, 10, FontStyle.Bold)
            ' Only the style of the active editor changes: the cell being edited shows white bold
            ' text on red.
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    ''' <summary>
    ''' Because the editing control is shared, this handler fires in every column, so the column
    ''' test limits the filtering to CANTIDAD.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Column As Integer = Me.Grid.CurrentCell.ColumnIndex

        If Column = Me.Grid.Columns("CANTIDAD").Index Then
            Dim Character As Char = e.KeyChar
            Dim txt As TextBox = CType(sender, TextBox)

            ' Check for the flag being set in the Keypress event.
            If Character = "*" Then
                ' With Bascula on, the asterisk is let through, the cursor shows busy and
                ' LeerPuerto is called. tmrBascula is then enabled to finish the scale reading on
                ' a later tick. Without Bascula the asterisk is swallowed.
                If Bascula = True Then
                    e.Handled = False
                    Me.Cursor = Cursors.WaitCursor
                    LeerPuerto()
                    tmrBascula.Enabled = True

                Else
                    e.Handled = True
                End If
            Else

                ' Stop the character from being entered into the control.
                If Char.IsNumber(Character) Or Character = Chr(8) Or (Character = "." And (Not txt.Text.Contains(".")) = True) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' One-shot timer: it turns itself off first, then moves to the cell stored in Columna and
    ''' Renglon. Running on a tick lets the move happen after the key handler that armed it has
    ''' returned.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        Me.tmrPosicionar.Enabled = False

        ' Renglon past the last row index leaves the timer disabled and does nothing else,
        ' including leaving IniciarEdicion unchanged.
        If Me.Grid.Rows.Count - 1 < Renglon Then
            Exit Sub
        End If

        Me.Grid.CurrentCell = Me.Grid.Item(Columna, Renglon)
        If Me.IniciarEdicion = True Then
            Me.Grid.BeginEdit(True)
        End If

        ' Clears the flag so that a later tick caused by something else does not reopen editing.
        Me.IniciarEdicion = False

    End Sub

    ''' <summary>
    ''' Collects the seven inputs of one row into a RenglonLLeno. Any cell that is Nothing or DBNull
    ''' is written back as 0, or as "" for CODIGO and DESCRIPCION, so the row is left filled as well
    ''' as read. Numeric cells go through Val, which keeps the leading number of the text; for
    ''' example "12abc" gives 12.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Cantidad As Double
        Dim Codigo As String
        Dim PDescto As Double
        Dim Costo As Double
        Dim Descripcion As String
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Datos As RenglonLLeno

        If Me.Grid(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Me.Grid(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            If Me.Grid(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
                Me.Grid(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
                Cantidad = 0
            Else
                Cantidad = Val(Me.Grid(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value)
            End If
        End If

        If Me.Grid(Me.Grid.Columns("COSTO").Index, Renglon).Value Is Nothing Then
            Me.Grid(Me.Grid.Columns("COSTO").Index, Renglon).Value = 0
            Costo = 0
        Else
            If Me.Grid(Me.Grid.Columns("COSTO").Index, Renglon).Value Is DBNull.Value Then
                Me.Grid(Me.Grid.Columns("COSTO").Index, Renglon).Value = 0
                Costo = 0
            Else
                Costo = Val(Me.Grid(Me.Grid.Columns("COSTO").Index, Renglon).Value)
            End If
        End If

        If Me.Grid(Me.Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Me.Grid(Me.Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            If Me.Grid(Me.Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
                Me.Grid(Me.Grid.Columns("%DESCTO").Index, Renglon).Value = 0
                PDescto = 0
            Else
                PDescto = Val(Me.Grid(Me.Grid.Columns("%DESCTO").Index, Renglon).Value)
            End If
        End If

        If Me.Grid(Me.Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Me.Grid(Me.Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            If Me.Grid(Me.Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
                Me.Grid(Me.Grid.Columns("CODIGO").Index, Renglon).Value = ""
                Codigo = ""
            Else
                Codigo = Me.Grid(Me.Grid.Columns("CODIGO").Index, Renglon).Value
            End If
        End If

        If Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            If Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
                Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
                Descripcion = ""
            Else
                Descripcion = Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value
            End If
        End If

        If Me.Grid(Me.Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Me.Grid(Me.Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            If Me.Grid(Me.Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
                Me.Grid(Me.Grid.Columns("%IVA").Index, Renglon).Value = 0
                PIVA = 0
            Else
                PIVA = Val(Me.Grid(Me.Grid.Columns("%IVA").Index, Renglon).Value)
            End If
        End If

        If Me.Grid(Me.Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Me.Grid(Me.Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            If Me.Grid(Me.Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
                Me.Grid(Me.Grid.Columns("%IEPS").Index, Renglon).Value = 0
                PIEPS = 0
            Else
                PIEPS = Val(Me.Grid(Me.Grid.Columns("%IEPS").Index, Renglon).Value)
            End If
        End If

        Datos.Cantidad = Cantidad
        Datos.Codigo = Codigo
        Datos.PDescto = PDescto
        Datos.Costo = Costo
        Datos.PIEPS = PIEPS
        Datos.PIVA = PIVA
        Datos.Descripcion = Descripcion
        Return Datos
    End Function

    ''' <summary>
    ''' Prices one row. It reads the cleaned inputs, adjusts the quantity by the item type, passes
    ''' the figures to clsCalculos.CalculosCompra, writes that row's result columns and then
    ''' refreshes the footer totals.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)
        Dim Datos As RenglonLLeno = Variables(Renglon)
        Dim Codigo As String = Datos.Codigo
        Dim Costo As Double = Datos.Costo
        Dim Cantidad As Double = Datos.Cantidad
        Dim PDescto As Double = Datos.PDescto
        Dim PIVA As Double = Datos.PIVA
        Dim PIEPS As Double = Datos.PIEPS

        Dim Calculo As New clsCalculos.clsCalculos
        Dim Tipo As String

        ' Only DBNull is treated as an empty type here; any other value is used as the type text.
        If Me.Grid(Me.Grid.Columns("TIPO").Index, Renglon).Value Is DBNull.Value Then
            Tipo = ""
        Else
            Tipo = Me.Grid(Me.Grid.Columns("TIPO").Index, Renglon).Value
        End If

        Calculo.Costo = Costo
        Calculo.Cantidad = Cantidad
        Calculo.PDesc = PDescto
        Calculo.IVA = PIVA
        Calculo.IEPS = PIEPS

        Select Case Tipo
            ' For types "V" and "T", MTS is set to ALTO times ANCHO and the priced quantity
            ' becomes pieces times area. For example, ALTO 2, ANCHO 1.5 and CANTIDAD 3 give MTS 3
            ' and a priced quantity of 9, while the CANTIDAD cell still shows 3. Type "P" and any
            ' other value price the plain quantity.
            Case "V"
                Me.Grid(Me.Grid.Columns("MTS").Index, Renglon).Value = Me.Grid(Me.Grid.Columns("ALTO").Index, Renglon).Value * Me.Grid(Me.Grid.Columns("ANCHO").Index, Renglon).Value
                Calculo.Cantidad = Calculo.Cantidad * CDbl(Me.Grid(Me.Grid.Columns("MTS").Index, Renglon).Value)
            Case "T"
                Me.Grid(Me.Grid.Columns("MTS").Index, Renglon).Value = Me.Grid(Me.Grid.Columns("ALTO").Index, Renglon).Value * Me.Grid(Me.Grid.Columns("ANCHO").Index, Renglon).Value
                Calculo.Cantidad = Calculo.Cantidad * CDbl(Me.Grid(Me.Grid.Columns("MTS").Index, Renglon).Value)
            Case "P"
        End Select
        ' The second and third discounts are only sent to the calculation when VariosDescuentos is
        ' on, with DBNull counted as 0.
        If VariosDescuentos Then

            If Me.Grid(Me.Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
                Calculo.PDesc2 = 0
            Else
                Calculo.PDesc2 = Me.Grid(Me.Grid.Columns("%DESCTO2").Index, Renglon).Value
            End If
            If Me.Grid(Me.Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
                Calculo.PDesc3 = 0
            Else
                Calculo.PDesc3 = Me.Grid(Me.Grid.Columns("%DESCTO3").Index, Renglon).Value
            End If
        End If

        ' The result columns below are filled only from Result, so these cells hold computed
        ' values rather than user input.
        Dim Result As Resultado = Calculo.CalculosCompra()

        Me.Grid(Me.Grid.Columns("SUBTOTAL").Index, Renglon).Value = Result.Subtotal
        Me.Grid(Me.Grid.Columns("DESCUENTO").Index, Renglon).Value = Result.Descuentos
        If VariosDescuentos Then
            If Me.Grid(Me.Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
                Calculo.PDesc2 = 0
            Else
                Calculo.PDesc2 = Me.Grid(Me.Grid.Columns("%DESCTO2").Index, Renglon).Value
            End If
            If Me.Grid(Me.Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
                Calculo.PDesc3 = 0
            Else
                Calculo.PDesc3 = Me.Grid(Me.Grid.Columns("%DESCTO3").Index, Renglon).Value
            End If
        End If
        Me.Grid(Me.Grid.Columns("IVA").Index, Renglon).Value = Result.IVA
        Me.Grid(Me.Grid.Columns("IEPS").Index, Renglon).Value = Result.IEPS
        Me.Grid(Me.Grid.Columns("TOTAL").Index, Renglon).Value = Result.Total


        Totales()
    End Sub

    ''' <summary>
    ''' Rebuilds the footer boxes by summing SUBTOTAL, DESCUENTO, IVA, IEPS and TOTAL over every
    ''' grid row, skipping DBNull cells. Because it reads cell values, it shows the latest figures
    ''' only for rows that Calculos has already written.
    ''' </summary>
    Private Sub Totales()
        Dim cantidad As Double
        Dim Descuentos As Double
        Dim IVA As Double
        Dim IEPS As Double
        Dim SubTotal As Double = 0
        Dim Total As Double = 0
        For i As Integer = 0 To Me.Grid.Rows.Count - 1
            If Not Grid(Grid.Columns("SUBTOTAL").Index, i).Value Is DBNull.Value Then
                SubTotal = SubTotal + Val(Grid(Grid.Columns("SUBTOTAL").Index, i).Value)
            End If
            If Not Grid(Grid.Columns("IVA").Index, i).Value Is DBNull.Value Then
                IVA = IVA + Val(Grid(Grid.Columns("IVA").Index, i).Value)
            End If
            If Not Grid(Grid.Columns("IEPS").Index, i).Value Is DBNull.Value Then
                IEPS = IEPS + Val(Grid(Grid.Columns("IEPS").Index, i).Value)
            End If
            'Descuentos
            If Not Grid(Grid.Columns("DESCUENTO").Index, i).Value Is DBNull.Value Then
                Descuentos = Descuentos + Val(Grid(Grid.Columns("DESCUENTO").Index, i).Value)
            End If

            If Not Grid(Grid.Columns("TOTAL").Index, i).Value Is DBNull.Value Then
                Total = Total + Val(Grid(Grid.Columns("TOTAL").Index, i).Value)
                cantidad = cantidad + Val(Grid(Grid.Columns("CANTIDAD").Index, i).Value)
            End If

        Next

        Me.txtSubTotal.Valor = SubTotal
        Me.txtDescuento.Valor = Descuentos
        Me.txtIVA.Valor = IVA
        Me.txtIEPS.Valor = IEPS
        Me.txtTotal.Valor = Total
        Total = Math.Round(Total, 2)

    End Sub

    ''' <summary>
    ''' Handles keys on the grid itself when no cell is being edited. Editar chooses between the
    ''' capture branch (F8, F2, F9) and the branch that opens follow-up forms (F9, F1).
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If Editar = False Then
            If e.KeyCode = Keys.F8 Then
                ' F8 deletes the current row only if it is not the placeholder new row and the
                ' grid has more than one row. It then renumbers and retotals so the numbering
                ' column and the footer stay consistent.
                If Grid.Rows.Count > 1 AndAlso Not Grid.CurrentRow.IsNewRow Then
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Numerar()
                    Totales()
                End If
            ElseIf e.KeyCode = Keys.F2 Then

                If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then

                    Dim Certificado As Object = Tardio("clsInventario.clsInventario")
                    Certificado.TD = TardioEnum("clsInventario.clsInventario+TipoDocto", "Compras")
                    Certificado.Mostrar(Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value)

                    If Certificado.OK Then
                        Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = Certificado.Codigo
                    End If
                    Certificado = Nothing
                End If
            ElseIf e.KeyCode = Keys.F9 And btnAceptar.Enabled = False Then
                If Grid.Rows.Count > 0 Then
                    Dim codigo As String = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    Dim descripcion As String = Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    If Len(codigo) > 0 And Len(descripcion) > 0 Then
                        Dim c As New frmUtilidades
                        c.Codigo = codigo
                        c.Editar = True
                        c.Show()
                    End If

                End If
            ElseIf e.KeyCode = Keys.F9 And btnAceptar.Enabled = True Then
                If Grid.Columns("CANTIDAD").Index = Grid.CurrentCell.ColumnIndex Then 'si esta en la columna 1
                    Dim Calculadora As New clsCalculadora.clsCalculadora
                    Calculadora.MostrarCalculadora()

                    If Calculadora.Ok = True Then
                        ' The calculator value goes straight into the cell. IniciarEdicion plus
                        ' the timer then reopen editing once the key event has finished, at the
                        ' cell held in Columna and Renglon.
                        Grid(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Calculadora.Valor
                        Me.IniciarEdicion = True
                        Me.tmrPosicionar.Enabled = True
                        Grid.Focus()

                    End If
                ElseIf Grid.Columns("COSTO").Index = Grid.CurrentCell.ColumnIndex Then
                    Dim Calculadora As New clsCalculadora.clsCalculadora
                    Calculadora.MostrarCalculadora()

                    If Calculadora.Ok = True Then
                        Grid(Grid.Columns("COSTO").Index, Grid.CurrentRow.Index).Value = Calculadora.Valor
                        Me.IniciarEdicion = True
                        Me.tmrPosicionar.Enabled = True
                        Grid.Focus()
                    End If
                End If
            End If
        Else

            ' TALLASCOLORES is read again on each key in this branch, with False as the fallback,
            ' so a change to Conf.ini takes effect without reopening the form.
            TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
            If e.KeyCode = Keys.F9 Then
                If Grid.Rows.Count > 0 Then
                    Dim CodigoPr As String = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    Dim Descripcion As String = Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    If Len(CodigoPr) > 0 And Len(Descripcion) > 0 Then
                        Dim c As New frmUtilidades
                        c.Codigo = CodigoPr
                        c.Editar = True
                        c.Show()
                    End If

                End If
            ElseIf e.KeyCode = Keys.F1 Then
                If TallaColor = False Then
                    Exit Sub
                End If
                Dim CodigoPr As String = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                Dim Descripcion As String = Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                Dim Conexion As New clsConexiones.clsConexiones
                Dim cn As New SqlClient.SqlConnection
                Dim dt As New DataTable

                ' The query uses a parameter for the code. The connection is closed in Finally, so
                ' it is released even if Fill throws.
                Conexion.Conexion(cn)
                Dim cmd As New SqlClient.SqlCommand("SELECT TALLA, COLOR, PRECIO1, EXISTENCIA FROM INVENTARIO WHERE CODIGO=@CODIGO", cn)
                cmd.Parameters.AddWithValue("@CODIGO", CodigoPr)
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                Try
                    da.Fill(dt)
                Finally
                    cn.Close()
                End Try

                If dt.Rows.Count = 0 Then
                    Exit Sub
                End If

                ' Only the first matching inventory row is used. Nothing opens when no row matches
                ' or when both TALLA and COLOR are false.
                If dt(0)("TALLA") = False And dt(0)("COLOR") = False Then
                    Exit Sub
                End If

                If Len(CodigoPr) > 0 And Len(Descripcion) > 0 Then

                    ' With both TALLA and COLOR true, frmImprimeTallayColor opens with the code
                    ' and price. When only one is true, frmImprimeTallaColor opens instead and
                    ' also receives the size flag, the description and the stock as quantity.
                    If dt(0)("TALLA") = True And dt(0)("COLOR") = True Then

                        'si cumple hace cosas
                        Dim frm As New frmImprimeTallayColor
                        frm.Codigo = CodigoPr
                        frm.Precio = dt(0)("PRECIO1")
                        frm.Show()


                    Else
                        Dim frm As New frmImprimeTallaColor
                        frm.Talla = dt(0)("TALLA")
                        frm.Precio = dt(0)("PRECIO1")
                        frm.Codigo = CodigoPr
                        frm.Descripcion = Descripcion
                        frm.Cantidad = dt(0)("EXISTENCIA")
                        frm.Show()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes 1-based sequence numbers into column 0 of every row, including the new-row
    ''' placeholder. For example, rows 0, 1 and 2 get 1, 2 and 3.
    ''' </summary>
    Private Sub Numerar()
        For i As Integer = 0 To Me.Grid.Rows.Count - 1
            Me.Grid(0, i).Value = i + 1
        Next
    End Sub

    ''' <summary>
    ''' When the grid appends a row, the row just above it, at index e.RowIndex - 1, gets the
    ''' general discount and, when several discounts apply, the second and third as well. A row
    ''' added at index 0 gets nothing.
    ''' </summary>
    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        If PV Then
            Numerar()
        End If
        If Editar = False Then
            If Grid.Columns.Count > 1 Then

                Dim i = e.RowIndex
                If i > 0 Then
                    i = i - 1
                    Grid.Item(Grid.Columns("%DESCTO").Index, i).Value = Me.txtDescuentoGeneral.Valor
                    If VariosDescuentos Then
                        ' Only %DESCTO2 is checked for existence, but %DESCTO3 is written under
                        ' the same test.
                        If ExisteColumna("%DESCTO2") Then
                            Grid.Item(Grid.Columns("%DESCTO2").Index, i).Value = Me.txtDescto2.Valor
                            Grid.Item(Grid.Columns("%DESCTO3").Index, i).Value = Me.txtDescto3.Valor
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An emptied CANTIDAD cell is set to "0" so that validation and later Val reads see a number
    ''' instead of an empty string.
    ''' </summary>
    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
                Grid(e.ColumnIndex, e.RowIndex).Value = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the error context and then a message for the matching context. Context is a flags
    ''' value, so each equality test matches only when exactly that one flag is set.
    ''' </summary>
    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        MessageBox.Show("Error happened " + e.Context.ToString())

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

        ' Only a ConstraintException is absorbed by marking the row and cell with error text. For
        ' any other exception, ThrowException keeps whatever value the grid gave it.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        ' Asks for confirmation only while btnAceptar is enabled and visible, that is, while the
        ' document can still be saved. Answering No keeps the form open.
        If Me.btnAceptar.Enabled And Me.btnAceptar.Visible Then
            If MsgBox("¿Deseas salir de la elaboración del documento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' The serial port is closed before the form closes so that it is not left open after the
        ' form is gone.
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Me.Close()
    End Sub

    Private Sub txtProveedor_Avanza() Handles txtProveedor.Avanza
        ' Sends TAB to move focus to the next control when the supplier box signals it should
        ' advance.
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Opens the late-bound supplier lookup and copies its Clave into the box only when the dialog
    ''' is confirmed. Focus then returns to the supplier box either way.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim c As Object = Tardio("clsProveedores.clsProveedores")
        With c
            .Mostrar()
            If .OK Then
                Me.txtProveedor.Texto = .Clave
            End If
        End With
        c = Nothing
        Me.txtProveedor.Enfoca()
    End Sub

    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        ' The supplier details are loaded each time the box loses focus, whether the value was
        ' typed or picked from the lookup.
        DatosProveedor()
    End Sub

End Class
