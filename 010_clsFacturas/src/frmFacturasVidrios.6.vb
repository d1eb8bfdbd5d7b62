' Controls editing of the invoice grid and computes the amounts for each line item and for the
' whole invoice. Grid_CellBeginEdit decides which cells may be edited. Grid_EditingControlShowing
' attaches key filtering and F2/F4 handling to the editor's text box, and tmrPosicionar moves the
' current cell later using the shared Columna, Renglon and IniciarEdicion fields. Calculos or
' Calculos33 fill one row's computed columns through clsCalculos and then call Totales. Totales
' adds up both grids into the summary boxes and, when VenderAbajo is set, calls RevisaPrecios to
' flag rows whose cost exceeds their selling price.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsCalculos.clsCalculos

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    'posicion del precio

    Private Sub Grid_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        ' Decides whether the cell may enter edit mode. The first block filters by column and
        ' feature flags; the second block applies row-order rules. Neither block sets e.Cancel
        ' back to False, so a cancel from the first block stands whatever the second block finds.
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String

        Dim ColumnaNombre As String = Grid.Columns(e.ColumnIndex).Name

        ' Columns other than CANTIDAD and CODIGO are read-only unless a flag or the row type
        ' allows them. The discount columns need CapturarDesctoPartidas, PRECIO needs
        ' MODIFICAR_PRECIOS, and ALTO/ANCHO need TIPO "V" or "T". The empty branches simply leave
        ' the edit allowed.
        If Not (ColumnaNombre = "CANTIDAD" Or ColumnaNombre = "CODIGO") Then

            If CapturarDesctoPartidas And (ColumnaNombre = "%DESCTO" Or ColumnaNombre = "%DESCTO2" Or ColumnaNombre = "%DESCTO3") Then

            ElseIf MODIFICAR_PRECIOS And ColumnaNombre = "PRECIO" Then

            ElseIf ColumnaNombre = "ALTO" Or ColumnaNombre = "ANCHO" Then

                If Grid.Item(Grid.Columns("TIPO").Index, e.RowIndex).Value = "V" Or Grid.Item(Grid.Columns("TIPO").Index, e.RowIndex).Value = "T" Then
                Else
                    e.Cancel = True
                End If

            Else
                e.Cancel = True
            End If

        End If

        Dim ColCantidad As Integer = Grid.Columns("CANTIDAD").Index
        Dim ColCodigo As Integer = Grid.Columns("CODIGO").Index
        Dim ColDescripcion As Integer = Grid.Columns("DESCRIPCION").Index
        Dim ColPrecio As Integer = Grid.Columns("PRECIO").Index
        Dim ColDescto As Integer = Grid.Columns("%DESCTO").Index

        If e.RowIndex > 0 Then

            '//////////////////////////////////////////////////////////
            '///////////////  S I   H A Y   A N T E R I O R   /////////
            '//////////////////////////////////////////////////////////
            If (Grid.Item(ColCantidad, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCantidad, e.RowIndex).Value Is Nothing Then
                Cantidad = 0
            Else
                Cantidad = Grid.Item(ColCantidad, e.RowIndex).Value
            End If

            If (Grid.Item(ColCodigo, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCodigo, e.RowIndex).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(ColCodigo, e.RowIndex).Value
            If (Grid.Item(ColDescripcion, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex).Value

            ' CANTIDAD on a row after the first depends only on the previous row. For example, if
            ' row 3 has quantity 0 or an empty description, editing the quantity of row 4 is
            ' refused. This keeps lines from being filled out of order.
            If ColumnaNombre = "CANTIDAD" Then

                'C A N T I D A D

                If (Grid.Item(ColCantidad, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColCantidad, e.RowIndex - 1).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid.Item(ColCantidad, e.RowIndex - 1).Value
                End If

                If (Grid.Item(ColCodigo, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColCodigo, e.RowIndex - 1).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(ColCodigo, e.RowIndex - 1).Value
                If (Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex - 1).Value

                If Cantidad = 0 Then

                    e.Cancel = True

                Else
                    If Descripcion = "" Then e.Cancel = True

                End If

            ElseIf ColumnaNombre = "CODIGO" Then

                'C O D I G O

                If (Grid.Item(ColCantidad, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCantidad, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid.Item(ColCantidad, e.RowIndex).Value
                End If

                ' CODIGO checks a mix of rows: the quantity comes from the current row, but the
                ' description comes from the row above.
                If (Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex - 1).Value

                If Descripcion = "" Or Cantidad = 0 Then e.Cancel = True

            ElseIf ColumnaNombre = "PRECIO" Or ColumnaNombre = "%DESCTO" Then

                'P R E C I O

                If (Grid.Item(ColCantidad, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCantidad, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid.Item(ColCantidad, e.RowIndex).Value
                End If

                ' PRECIO and %DESCTO look only at the current row, which must already have a
                ' quantity and a description.
                If (Grid.Item(ColDescripcion, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex).Value
                If Descripcion = "" Or Cantidad = 0 Then e.Cancel = True

            End If

            '//////////////////////////////////////////////////////////
            '///////////////  N O   H A Y   A N T E R I O R   /////////
            '//////////////////////////////////////////////////////////
        Else

            ' On the first row, only CODIGO and PRECIO/%DESCTO are checked here. CANTIDAD on row 0
            ' passes this block without any check.
            If ColumnaNombre = "CODIGO" Then

                Cantidad = Grid.Item(ColCantidad, e.RowIndex).Value
                If (Grid.Item(ColCodigo, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCodigo, e.RowIndex).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(ColCodigo, e.RowIndex).Value
                If (Grid.Item(ColDescripcion, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex).Value

                If Cantidad = 0 Then e.Cancel = True

            ElseIf ColumnaNombre = "PRECIO" Or ColumnaNombre = "%DESCTO" Then

                'P R E C I O

                If (Grid.Item(ColCantidad, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCantidad, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid.Item(ColCantidad, e.RowIndex).Value
                End If

                If (Grid.Item(ColCodigo, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCodigo, e.RowIndex).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(ColCodigo, e.RowIndex).Value
                If (Grid.Item(ColDescripcion, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex).Value

                If Cantidad = 0 Or Descripcion = "" Then e.Cancel = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs on the shared editing text box captured in Grid_EditingControlShowing. Columna is the
    ''' form-level column index, not the current cell read from the event.
    ''' </summary>
    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown

        Dim Codigo As String

        If e.KeyCode = Keys.F2 Then

            If Columna = Grid.Columns("CODIGO").Index Then

                Codigo = cellTextBox.Text
                ' The text is replaced even when the lookup is cancelled, because HelpInventario
                ' then returns an empty string and the typed code is cleared.
                cellTextBox.Text = HelpInventario(Codigo)

            End If

        ElseIf e.KeyCode = Keys.F4 Then

            If MODIFICAR_PRECIOS Then

                If Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then

                    'precios
                    strCodigoPrecios = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    ' Both values are kept in form-level fields. A row without a description stops
                    ' here, before the grid or the timers are touched.
                    strDescripcionPrecios = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    If strDescripcionPrecios = "" Then Exit Sub

                    ' The order matters here. The grid is disabled and tmrPosicionar is stopped
                    ' before tmrPosicionarPrecios starts, so a pending cell move cannot run while
                    ' the price step is in progress.
                    Grid.Enabled = False
                    tmrPosicionar.Enabled = False
                    tmrPosicionarPrecios.Enabled = True

                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Returns an empty string unless the current cell is in CODIGO and the lookup reports OK.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        HelpInventario = ""

        If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then

            ' The object returned by Tardio is typed as Object. Mostrar, OK and Codigo are
            ' therefore late-bound calls, and a member-name mismatch only fails at run time.
            Dim Ayuda As Object = Tardio("clsInventario.clsInventario")
            Ayuda.Mostrar(Buscar)
            If Ayuda.OK Then HelpInventario = Ayuda.Codigo
            Ayuda = Nothing

        Else

        End If

    End Function

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing

        ' Every editable column must use a text box editor, because this CType throws for any
        ' other editing control.
        Dim Edicion As TextBox = CType(e.Control, TextBox)
        ' The grid reuses one editing control across cells. Removing the handler before adding it
        ' keeps validar_Keypress attached exactly once, instead of running once per edit started.
        RemoveHandler Edicion.KeyPress, AddressOf validar_Keypress
        AddHandler Edicion.KeyPress, AddressOf validar_Keypress

        ' Assigning cellTextBox is what connects cellTextBox_KeyDown to the current editor.
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim txt As TextBox = CType(e.Control, TextBox)
        Dim style As DataGridViewCellStyle = e.CellStyle
        ' Changes only the style used while the cell is being edited: bold 10-point white text on
        ' red.
        With style
            .Font = New Drawing.Font(style.Font.FontFamily, 10, FontStyle.Bold)
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With


    End Sub

    ''' <summary>
    ''' Filters keystrokes by the current column. Columns other than CANTIDAD and PRECIO accept any
    ''' key.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim col As Integer = Grid.CurrentCell.ColumnIndex
        Dim letra As Char

        If col = Grid.Columns("CANTIDAD").Index Then

            letra = e.KeyChar
            Dim txt As TextBox = CType(sender, TextBox)

            ' And binds tighter than Or, so a period is accepted only when the text has none yet.
            ' Typing "." into "2.5" is rejected, while digits and Backspace are always allowed.
            ' Char.IsNumber also accepts non-ASCII numeric characters.
            If Char.IsNumber(letra) Or letra = ChrW(Keys.Back) Or letra = "." And Not txt.Text.Contains(".") Then
                e.Handled = False
            Else
                e.Handled = True
            End If

        ElseIf col = Grid.Columns("PRECIO").Index Then

            ' PRECIO rejects every typed key unless PrecioPos is True.
            If PrecioPos = False Then
                e.Handled = True
            Else

            End If

        End If

    End Sub

    ''' <summary>
    ''' Acts as a one-shot timer: it disables itself first, then moves to the cell stored in Columna
    ''' and Renglon.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick

        tmrPosicionar.Enabled = False

        ' When Renglon is past the last row, the sub leaves early, and IniciarEdicion keeps its
        ' value for the next tick.
        If Grid.Rows.Count - 1 < Renglon Then Exit Sub
        Grid.CurrentCell = Grid.Item(Columna, Renglon)
        ' Editing begins only when IniciarEdicion was requested, and the flag is cleared
        ' afterwards so a later move does not open an editor.
        If IniciarEdicion Then Grid.BeginEdit(True)
        IniciarEdicion = False

    End Sub

    ''' <summary>
    ''' Computes one row's amounts and writes them back into that row, then refreshes the invoice
    ''' totals. DBNull inputs count as 0.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)

        Dim Calculo As New clsCalculos.clsCalculos
        Dim Resultados As clsCalculos.clsCalculos.Resultado

        Dim Tipo As String

        If Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value Is DBNull.Value Then Tipo = "" Else Tipo = Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value
        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then Calculo.Precio = 0 Else Calculo.Precio = Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then Calculo.Cantidad = 0 Else Calculo.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then Calculo.PDesc = 0 Else Calculo.PDesc = Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value

        ' The second and third discount rates are read only when VariosDescuentos is set;
        ' otherwise clsCalculos keeps its own values for them.
        If VariosDescuentos Then
            If Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then Calculo.PDesc2 = 0 Else Calculo.PDesc2 = Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value
            If Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then Calculo.PDesc3 = 0 Else Calculo.PDesc3 = Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value
        End If


        ' The rates keep their decimals, so a rate of 8.5 is used as 8.5.
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then Calculo.IVA = 0 Else Calculo.IVA = CDbl(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then Calculo.IEPS = 0 Else Calculo.IEPS = CDbl(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)

        ' When chkIVA is hidden, the grid price goes through PrecioMENOSIVA with the row's IEPS
        ' and IVA rates before the calculation. PrecioMASIVA is applied to the discounted price
        ' afterwards in every case.
        If Not chkIVA.Visible Then
            Calculo.Precio = PrecioMENOSIVA(Calculo.Precio, Calculo.IEPS, Calculo.IVA)
        End If

        ' Rows of type "V" and "T" are charged by area. MTS is set to ALTO times ANCHO and
        ' multiplies the quantity: for example, quantity 2 with ALTO 1.5 and ANCHO 2 gives MTS 3
        ' and a billed quantity of 6. Type "P" and any other type use the quantity as entered.
        Select Case Tipo
            Case "V"
                Grid.Item(Grid.Columns("MTS").Index, Renglon).Value = Grid.Item(Grid.Columns("ALTO").Index, Renglon).Value * Grid.Item(Grid.Columns("ANCHO").Index, Renglon).Value
                Calculo.Cantidad = Calculo.Cantidad * CDbl(Grid.Item(Grid.Columns("MTS").Index, Renglon).Value)
            Case "T"
                Grid.Item(Grid.Columns("MTS").Index, Renglon).Value = Grid.Item(Grid.Columns("ALTO").Index, Renglon).Value * Grid.Item(Grid.Columns("ANCHO").Index, Renglon).Value
                Calculo.Cantidad = Calculo.Cantidad * CDbl(Grid.Item(Grid.Columns("MTS").Index, Renglon).Value)
            Case "P"
        End Select


        Resultados = Calculo.Calculos
        ' Only PrecioConDesc is passed back through PrecioMASIVA; the subtotal, discount, tax and
        ' total columns receive the clsCalculos results unchanged.
        Resultados.PrecioConDesc = PrecioMASIVA(Resultados.PrecioConDesc, Calculo.IEPS, Calculo.IVA)
        '============================== P R E C I O   c o n   D E S C T O

        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total

        Totales()


        'el objetivo es calcular los importes de cada partida
        'luego se llama la funcion Totales

    End Sub

    ''' <summary>
    ''' Same row calculation as Calculos but without the area step: TIPO, ALTO, ANCHO and MTS are
    ''' not read, so the quantity goes to clsCalculos as entered.
    ''' </summary>
    Private Sub Calculos33(ByVal Renglon As Integer)

        Dim Calculo As New clsCalculos.clsCalculos
        Dim Resultados As clsCalculos.clsCalculos.Resultado

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then Calculo.Precio = 0 Else Calculo.Precio = Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then Calculo.Cantidad = 0 Else Calculo.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then Calculo.PDesc = 0 Else Calculo.PDesc = Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value

        If VariosDescuentos Then
            If Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then Calculo.PDesc2 = 0 Else Calculo.PDesc2 = Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value
            If Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then Calculo.PDesc3 = 0 Else Calculo.PDesc3 = Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then Calculo.IVA = 0 Else Calculo.IVA = CDbl(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then Calculo.IEPS = 0 Else Calculo.IEPS = CDbl(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)


        If Not chkIVA.Visible Then
            Calculo.Precio = PrecioMENOSIVA(Calculo.Precio, Calculo.IEPS, Calculo.IVA)
        End If

        ' As in Calculos, the discounted price is passed through PrecioMASIVA whether or not the
        ' price was reduced beforehand.
        Resultados = Calculo.Calculos
        Resultados.PrecioConDesc = PrecioMASIVA(Resultados.PrecioConDesc, Calculo.IEPS, Calculo.IVA)

        '============================== P R E C I O   c o n   D E S C T O

        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total

        Totales()


        'el objetivo es calcular los importes de cada partida
        'luego se llama la funcion Totales

    End Sub

    ''' <summary>
    ''' PoliticasPartidas and PoliticasKitts run before the sums, so whatever they change in the
    ''' grids is included in the totals.
    ''' </summary>
    Private Sub Totales()

        PoliticasPartidas()
        PoliticasKitts()

        Dim Subtotal As Double
        Dim Descuento As Double
        Dim IEPS As Double
        Dim IVA As Double
        Dim Total As Double

        ' Each running sum starts at 0 on every call, so the totals are rebuilt from the rows
        ' rather than adjusted.
        Dim a%

        'aqui va el sumador
        For a = 0 To Grid.Rows.Count - 1
            ' Val reads the leading number from the value's text using a period as the decimal
            ' separator; skipped DBNull cells add nothing.
            If Not (Grid.Item(Grid.Columns("SUBTOTAL").Index, a).Value Is DBNull.Value) Then Subtotal = Subtotal + Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("IVA").Index, a).Value Is DBNull.Value) Then IVA = IVA + Val(Grid.Item(Grid.Columns("IVA").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("IEPS").Index, a).Value Is DBNull.Value) Then IEPS = IEPS + Val(Grid.Item(Grid.Columns("IEPS").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("DESCUENTO").Index, a).Value Is DBNull.Value) Then Descuento = Descuento + Val(Grid.Item(Grid.Columns("DESCUENTO").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("TOTAL").Index, a).Value Is DBNull.Value) Then Total = Total + Val(Grid.Item(Grid.Columns("TOTAL").Index, a).Value)

        Next

        ' Rows of gridDescuento are added into the same five sums as the main grid, so their
        ' SUBTOTAL, DESCUENTO, IVA, IEPS and TOTAL columns affect the invoice totals too.
        For a = 0 To gridDescuento.Rows.Count - 1
            If Not (gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, a).Value Is DBNull.Value) Then Subtotal = Subtotal + Val(gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("IVA").Index, a).Value Is DBNull.Value) Then IVA = IVA + Val(gridDescuento.Item(gridDescuento.Columns("IVA").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("IEPS").Index, a).Value Is DBNull.Value) Then IEPS = IEPS + Val(gridDescuento.Item(gridDescuento.Columns("IEPS").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, a).Value Is DBNull.Value) Then Descuento = Descuento + Val(gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, a).Value Is DBNull.Value) Then Total = Total + Val(gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, a).Value)

        Next

        txtSubTotal.Valor = Subtotal
        txtDescuento.Valor = Descuento
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        txtTotal.Valor = Total

        ' With VenderAbajo set, every recalculation also runs the cost check, which opens a
        ' database connection each time.
        If VenderAbajo Then
            RevisaPrecios()
        End If
    End Sub

    ''' <summary>
    ''' Compares each filled row's cost with its discounted selling price and marks rows sold below
    ''' cost. The connection opened here is closed in Finally even if a cost lookup throws.
    ''' </summary>
    Private Sub RevisaPrecios()
        Dim Conec As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Conec.Conexion(Cnn)
        Try

        Dim a%
        Dim Codigo$
        Dim Costo#
        Dim PrecioVenta#
        Dim msg$

        For a = 0 To Grid.Rows.Count - 1

            ' Convert.ToString turns DBNull and Nothing into "", so a row is skipped only when
            ' both CODIGO and DESCRIPCION are empty.
            If Not (Convert.ToString(Grid.Item(Grid.Columns("CODIGO").Index, a).Value) = "" And Convert.ToString(Grid.Item(Grid.Columns("DESCRIPCION").Index, a).Value) = "") Then

                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, a).Value
                PrecioVenta = Grid.Item(Grid.Columns("PREC_DESC").Index, a).Value

                ' The default comparison uses the stored cost against PREC_DESC as it is, and the
                ' default message labels them NETO.
                Costo = Conec.SoloDameCosto(Codigo, Cnn)
                msg = "El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, a).Value & " [" & Costo & "] es mayor que el precio de venta NETO [" & PrecioVenta & "]" _
                & "¿Deseas continuar con la venta?"

                ' When chkIVA is visible, both cost and price go through PrecioMENOSIVA with the
                ' row's own rates, and the message is replaced by the before-taxes wording.
                If chkIVA.Visible Then
                    Costo = PrecioMENOSIVA(Costo, CDbl(Grid.Item(Grid.Columns("%IEPS").Index, a).Value), CDbl(Grid.Item(Grid.Columns("%IVA").Index, a).Value))
                    PrecioVenta = PrecioMENOSIVA(PrecioVenta, CDbl(Grid.Item(Grid.Columns("%IEPS").Index, a).Value), CDbl(Grid.Item(Grid.Columns("%IVA").Index, a).Value))
                    msg = "El Costo del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, a).Value & " [" & Costo & "] es mayor que el precio de venta [" & PrecioVenta & "]" _
                    & "[ANTES DE IMPUESTOS] ¿Deseas continuar con la venta?"
                End If

                ' For example, a cost of 120 against a price of 100 flags the row, while 100
                ' against 100 does not.
                If Costo > PrecioVenta Then

                    ' The "*" in ABAJO ensures the message and recoloring happen once per row.
                    ' Later recalculations skip rows that are already marked, until the price
                    ' rises and the mark is cleared.
                    If Grid.Item(Grid.Columns("ABAJO").Index, a).Value = "" Then
                        Grid.Item(Grid.Columns("ABAJO").Index, a).Value = "*"
                        ' ColorBase is a single form-level field, so it holds the color saved from
                        ' the most recently flagged row.
                        ColorBase = Grid.Rows(a).DefaultCellStyle.BackColor
                        Grid.Rows(a).DefaultCellStyle.BackColor = ConvertToRbg("#ff8566")
                        MsgBox(msg, vbInformation)
                    End If

                Else
                    ' Rows at or above cost have the mark cleared and the color in ColorBase
                    ' restored on every pass, including rows that were never flagged.
                    Grid.Item(Grid.Columns("ABAJO").Index, a).Value = ""
                    Grid.Rows(a).DefaultCellStyle.BackColor = ColorBase

                End If

            End If

        Next

        Finally
            Cnn.Close()
        End Try
    End Sub

End Class
