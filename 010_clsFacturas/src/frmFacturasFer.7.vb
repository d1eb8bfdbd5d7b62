' Manages the line-item grid of an invoice form: it decides which cells may be edited, filters
' keystrokes, offers lookups and price lists on function keys, prices each line and keeps the
' document totals current. A line is priced by Calculos or Calculos33, which read the rate and
' amount cells of one row, write the derived columns back and then call Totales. Totales first
' applies PoliticasPartidas and PoliticasKitts, then sums Grid and gridDescuento into the total
' boxes, and may run RevisaPrecios to flag lines sold below cost. The handlers share form fields:
' Columna, Renglon and IniciarEdicion drive the repositioning timer, cellTextBox holds the active
' editor, and ColorBase holds the row colour that RevisaPrecios restores.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsFiltroVistas
Imports clsInventario
Imports clsClientes
Imports ClassLibrary1
Imports clsFormasPago
Imports clsDocto
Imports clsCxC
Imports clsAccesos
Imports clsMensaje
Imports clsCalculos
Imports clsSyncRenreRo.MeldeVo
Imports clsCertificadoDigital
Imports clsComprobante
Imports clsCFDI.clsCFDI
Imports clsProcedures
Imports clsCrearTablas
Imports System.Web
Imports Newtonsoft.Json
Imports System.Web.Services

Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    'Precios GRID

    '2da.forma de el grid, usando el EditingControlShowing

    Private Sub Grid_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim strColumna As String
        Dim dblCantidad As Double
        Dim strCodigo As String
        Dim strDescripcion As String
        Dim bytColumnaCantidad As Integer
        Dim bytColumnaCodigo As Integer
        Dim bytColumnaDescripcion As Integer
        Dim bytColumnaPrecio As Integer
        Dim bytColumnaDescuento As Integer
        strColumna = Grid.Columns(e.ColumnIndex).Name

        ' Any column other than CANTIDAD and CODIGO is locked unless it is a discount column while
        ' CapturarDesctoPartidas is on, or PRECIO while MODIFICAR_PRECIOS is on. Checks further
        ' down only ever set Cancel to True, so they can narrow this rule but never reopen a
        ' locked column.
        If strColumna <> "CANTIDAD" And strColumna <> "CODIGO" Then
            If CapturarDesctoPartidas = True And (strColumna = "%DESCTO" Or strColumna = "%DESCTO2" Or strColumna = "%DESCTO3") Then

            Else
                If MODIFICAR_PRECIOS = True And strColumna = "PRECIO" Then
                Else
                    e.Cancel = True
                End If
            End If
        End If

        bytColumnaCantidad = Grid.Columns("CANTIDAD").Index
        bytColumnaCodigo = Grid.Columns("CODIGO").Index
        bytColumnaDescripcion = Grid.Columns("DESCRIPCION").Index
        bytColumnaPrecio = Grid.Columns("PRECIO").Index
        bytColumnaDescuento = Grid.Columns("%DESCTO").Index

        ' Row 0 has no row above it, so it is handled in the Else branch. Every later row may
        ' depend on the state of the previous line.
        If e.RowIndex > 0 Then
            ' These are the current row's values. Each branch below reads again the values its own
            ' rule needs, sometimes from the row above.
            If Grid(bytColumnaCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaCantidad, e.RowIndex).Value Is Nothing Then
                dblCantidad = 0
            Else
                dblCantidad = CType(Grid(bytColumnaCantidad, e.RowIndex).Value, Double)
            End If
            If Grid(bytColumnaCodigo, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaCodigo, e.RowIndex).Value Is Nothing Then
                strCodigo = ""
            Else
                strCodigo = CType(Grid(bytColumnaCodigo, e.RowIndex).Value, String)
            End If
            If Grid(bytColumnaDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaDescripcion, e.RowIndex).Value Is Nothing Then
                strDescripcion = ""
            Else
                strDescripcion = CType(Grid(bytColumnaDescripcion, e.RowIndex).Value, String)
            End If

            ' A new quantity may only be typed once the line above is complete. For example,
            ' editing CANTIDAD on row 3 is cancelled when row 2 has quantity 5 but an empty
            ' description, and also when row 2 has quantity 0.
            If strColumna = "CANTIDAD" Then

                If Grid(bytColumnaCantidad, e.RowIndex - 1).Value Is DBNull.Value Or Grid(bytColumnaCantidad, e.RowIndex - 1).Value Is Nothing Then
                    dblCantidad = 0
                Else
                    dblCantidad = CType(Grid(bytColumnaCantidad, e.RowIndex - 1).Value, Double)
                End If
                If Grid(bytColumnaCodigo, e.RowIndex - 1).Value Is DBNull.Value Or Grid(bytColumnaCodigo, e.RowIndex - 1).Value Is Nothing Then
                    strCodigo = ""
                Else
                    strCodigo = CType(Grid(bytColumnaCodigo, e.RowIndex - 1).Value, String)
                End If
                If Grid(bytColumnaDescripcion, e.RowIndex - 1).Value Is DBNull.Value Or Grid(bytColumnaDescripcion, e.RowIndex - 1).Value Is Nothing Then
                    strDescripcion = ""
                Else
                    strDescripcion = CType(Grid(bytColumnaDescripcion, e.RowIndex - 1).Value, String)
                End If

                If dblCantidad = 0 Then
                    e.Cancel = True
                Else
                    If strDescripcion = "" Then
                        e.Cancel = True
                    End If
                End If
            ElseIf strColumna = "CODIGO" Then
                ' A code may be entered only when this row already has a quantity and the previous
                ' row has a description. Quantity is therefore captured before the code.
                If Grid(bytColumnaCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaCantidad, e.RowIndex).Value Is Nothing Then
                    dblCantidad = 0
                Else
                    dblCantidad = CType(Grid(bytColumnaCantidad, e.RowIndex).Value, Double)
                End If
                If Grid(bytColumnaDescripcion, e.RowIndex - 1).Value Is DBNull.Value Or Grid(bytColumnaDescripcion, e.RowIndex - 1).Value Is Nothing Then
                    strDescripcion = ""
                Else
                    strDescripcion = CType(Grid(bytColumnaDescripcion, e.RowIndex - 1).Value, String)
                End If

                If strDescripcion = "" Or dblCantidad = 0 Then
                    e.Cancel = True
                End If

            ElseIf strColumna = "PRECIO" Or strColumna = "%DESCTO" Then

                ' Price and first discount stay locked until the line has both a quantity and a
                ' description, meaning a product has been resolved. %DESCTO2 and %DESCTO3 are not
                ' checked here.
                If Grid(bytColumnaCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaCantidad, e.RowIndex).Value Is Nothing Then
                    dblCantidad = 0
                Else
                    dblCantidad = CType(Grid(bytColumnaCantidad, e.RowIndex).Value, Double)
                End If
                If Grid(bytColumnaDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaDescripcion, e.RowIndex).Value Is Nothing Then
                    strDescripcion = ""
                Else
                    strDescripcion = CType(Grid(bytColumnaDescripcion, e.RowIndex).Value, String)
                End If

                If strDescripcion = "" Or dblCantidad = 0 Then
                    e.Cancel = True
                End If
            End If
        Else

            ' On the first row only the quantity is required before a code can be typed. CANTIDAD
            ' itself is never restricted on row 0.
            If strColumna = "CODIGO" Then

                ' These lines test only for DBNull, not for Nothing as the later branches do.
                dblCantidad = If(Grid(bytColumnaCantidad, e.RowIndex).Value Is DBNull.Value, 0, CType(Grid(bytColumnaCantidad, e.RowIndex).Value, Double))
                strCodigo = If(Grid(bytColumnaCodigo, e.RowIndex).Value Is DBNull.Value, "", CType(Grid(bytColumnaCodigo, e.RowIndex).Value, String))
                strDescripcion = If(Grid(bytColumnaDescripcion, e.RowIndex).Value Is DBNull.Value, "", CType(Grid(bytColumnaDescripcion, e.RowIndex).Value, String))

                If dblCantidad = 0 Then
                    e.Cancel = True
                End If

            ElseIf strColumna = "PRECIO" Or strColumna = "%DESCTO" Then

                If Grid(bytColumnaCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaCantidad, e.RowIndex).Value Is Nothing Then
                    dblCantidad = 0
                Else
                    dblCantidad = CType(Grid(bytColumnaCantidad, e.RowIndex).Value, Double)
                End If

                If Grid(bytColumnaCodigo, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaCodigo, e.RowIndex).Value Is Nothing Then
                    strCodigo = ""
                Else
                    strCodigo = CType(Grid(bytColumnaCodigo, e.RowIndex).Value, String)
                End If

                If Grid(bytColumnaDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(bytColumnaDescripcion, e.RowIndex).Value Is Nothing Then
                    strDescripcion = ""
                Else
                    strDescripcion = CType(Grid(bytColumnaDescripcion, e.RowIndex).Value, String)
                End If

                If dblCantidad = 0 Or strDescripcion = "" Then
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        Dim strCodigo As String
        If e.KeyCode = Windows.Forms.Keys.F2 Then
            ' Columna is the shared column field, not the current cell's column. F2 swaps the
            ' typed text for the lookup result, so cancelling the lookup leaves the editor empty
            ' because HelpInventario then returns "".
            If Columna = Grid.Columns("CODIGO").Index Then

                strCodigo = cellTextBox.Text
                cellTextBox.Text = HelpInventario(strCodigo)

            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F4 Then
            If MODIFICAR_PRECIOS = True Then
                If Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then

                    ' The code and description are stored in form fields, and the grid and the
                    ' cursor timer are disabled. tmrPosicionarPrecios is enabled so the price list
                    ' opens from its tick, outside this editing-control key event.
                    strCodigoPrecios = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    strDescripcionPrecios = Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    ' A row with no description has no product yet, so there is no price list to
                    ' show.
                    If strDescripcionPrecios = "" Then Exit Sub
                    Grid.Enabled = False
                    tmrPosicionar.Enabled = False
                    tmrPosicionarPrecios.Enabled = True

                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Returns "" unless the current cell is in CODIGO and the lookup reports OK. The lookup object
    ''' comes from Tardio and is used late-bound through Mostrar, OK and Codigo.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim Codigo As String
        Codigo = ""
        If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
            Dim obj As Object = Tardio("clsInventario.clsInventario")

            obj.Mostrar(Buscar)

            If obj.OK Then
                Codigo = obj.Codigo
            End If
            obj = Nothing

            Return Codigo
        Else
            Return Codigo
        End If

    End Function


    Private Sub Grid_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        ' The editing control is cast straight to TextBox, so every editable column is expected to
        ' use a text editor.
        Dim txt_box As TextBox = CType(e.Control, TextBox)
        ' DataGridView reuses one editing control across cells. Removing the handler before adding
        ' it keeps exactly one KeyPress subscription, so validar_Keypress does not run several
        ' times per key.
        RemoveHandler txt_box.KeyPress, AddressOf validar_Keypress
        AddHandler txt_box.KeyPress, AddressOf validar_Keypress

        ' This stores the editor in cellTextBox, whose KeyDown handler gives F2 and F4 inside an
        ' open cell.
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim txtFac As TextBox = CType(e.Control, TextBox)
        Dim cellStyle = e.CellStyle
        With cellStyle
            ' The Static font is built once, on the first call, from that cell's font family.
            ' Every later edit reuses it.
            Static Negrita As New Font(cellStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With


    End Sub
    ''''''ANTERIOR25_FEB_2021''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Quantity accepts digits, backspace and at most one decimal point. With "2.5" already
        ' typed, a second "." is swallowed.
        If Grid.CurrentCell.ColumnIndex = Grid.Columns("CANTIDAD").Index Then

            Dim caracter As Char = e.KeyChar
            Dim txt As TextBox = CType(sender, TextBox)

            '  comprobamos si el carácter pulsado es un número o se trata de una tecla de control
            If Char.IsNumber(caracter) Or caracter = ChrW(Keys.Back) Or
                (caracter = "." And Not txt.Text.Contains(".")) Then

                e.Handled = False
            Else
                e.Handled = True
            End If
        ElseIf Grid.CurrentCell.ColumnIndex = Grid.Columns("PRECIO").Index Then
            ' When PrecioPos is False, every key typed into PRECIO is discarded, even if the cell
            ' was allowed to open. Columns other than CANTIDAD and PRECIO are not filtered.
            If PrecioPos = False Then
                e.Handled = True
            Else


            End If
        End If
    End Sub
    ''''''ANTERIOR25_FEB_2021''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        'se utiliza para posicionar el cursor al regresar de la descripcion
        tmrPosicionar.Enabled = False
        ' The timer is one-shot: it disables itself first, then moves to the cell stored in
        ' Columna and Renglon. If that row no longer exists it returns early, and IniciarEdicion
        ' stays set for the next tick.
        If (Grid.Rows.Count - 1) < Renglon Then
            Exit Sub
        End If

        Grid.CurrentCell = Grid.Item(Columna, Renglon)
        If IniciarEdicion Then
            Grid.BeginEdit(True)
        End If
        ' The request to start editing is used up only after a successful move.
        IniciarEdicion = False

    End Sub

    ''' <summary>
    ''' Prices one row. It copies the row's inputs into clsCalculos, with DBNull read as 0, asks it
    ''' for a result, writes the seven derived columns and then recalculates the whole document.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)

        Dim objCalculos As New clsCalculos.clsCalculos
        Dim resTotales As clsCalculos.clsCalculos.Resultado

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.Precio = 0
        Else
            objCalculos.Precio = CType(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value, Double)
        End If

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.Cantidad = 0
        Else
            objCalculos.Cantidad = CType(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value, Double)
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.PDesc = 0
        Else
            objCalculos.PDesc = CType(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value, Double)
        End If

        ' The second and third discounts are passed on only when VariosDescuentos is set.
        ' Otherwise PDesc2 and PDesc3 keep whatever default clsCalculos gives them.
        If VariosDescuentos Then
            If Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
                objCalculos.PDesc2 = 0
            Else
                objCalculos.PDesc2 = CType(Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value, Double)
            End If

            If Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
                objCalculos.PDesc3 = 0
            Else
                objCalculos.PDesc3 = CType(Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value, Double)
            End If
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.IVA = 0
        Else
            objCalculos.IVA = CType(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value, Double)
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.IEPS = 0
        Else
            objCalculos.IEPS = CType(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value, Double)
        End If

        ' When chkIVA is hidden, the captured price is first passed through PrecioMENOSIVA with
        ' the row's IEPS and IVA rates, and only then given to the calculator.
        If chkIVA.Visible = False Then
            'Cuando el precio es CON iva
            objCalculos.Precio = PrecioMENOSIVA(objCalculos.Precio, objCalculos.IEPS, objCalculos.IVA)
        End If

        resTotales = objCalculos.Calculos

        'Regresamos el precio CON IVA en la propiedad del renglon.

        resTotales.PrecioConDesc = PrecioMASIVA(resTotales.PrecioConDesc, objCalculos.IEPS, objCalculos.IVA)

        ' The other six columns are written exactly as the calculator returned them. Totales then
        ' sums these columns.
        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = resTotales.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = resTotales.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = resTotales.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = resTotales.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = resTotales.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = resTotales.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = resTotales.Total

        ' Totales recalculates every row and the discount grid, not just this row, so the total
        ' boxes always match the grid after any edit.
        Totales()

    End Sub

    ''' <summary>
    ''' Follows the same steps as Calculos, with the same columns read and written and the same
    ''' final call to Totales.
    ''' </summary>
    Private Sub Calculos33(ByVal Renglon As Integer)

        Dim objCalculos As New clsCalculos.clsCalculos
        Dim resTotales As clsCalculos.clsCalculos.Resultado

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.Precio = 0
        Else
            objCalculos.Precio = CType(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value, Double)
        End If

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.Cantidad = 0
        Else
            objCalculos.Cantidad = CType(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value, Double)
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.PDesc = 0
        Else
            objCalculos.PDesc = CType(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value, Double)
        End If

        If VariosDescuentos Then
            If Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
                objCalculos.PDesc2 = 0
            Else
                objCalculos.PDesc2 = CType(Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value, Double)
            End If

            If Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
                objCalculos.PDesc3 = 0
            Else
                objCalculos.PDesc3 = CType(Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value, Double)
            End If
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.IVA = 0
        Else
            objCalculos.IVA = CType(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value, Double)
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            objCalculos.IEPS = 0
        Else
            objCalculos.IEPS = CType(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value, Double)
        End If

        If chkIVA.Visible = False Then
            'Cuando el precio es CON iva
            objCalculos.Precio = PrecioMENOSIVA(objCalculos.Precio, objCalculos.IEPS, objCalculos.IVA)
        End If

        ' Only PrecioConDesc is passed through PrecioMASIVA after the calculation. This happens
        ' whether or not chkIVA is visible.
        resTotales = objCalculos.Calculos

        'Regresamos el precio CON IVA en la propiedad del renglon.

        resTotales.PrecioConDesc = PrecioMASIVA(resTotales.PrecioConDesc, objCalculos.IEPS, objCalculos.IVA)

        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = resTotales.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = resTotales.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = resTotales.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = resTotales.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = resTotales.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = resTotales.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = resTotales.Total

        Totales()

    End Sub

    ''' <summary>
    ''' Sums are recalculated from scratch on each call, since local accumulators start at zero.
    ''' Running it again after a row is removed therefore gives correct totals.
    ''' </summary>
    Private Sub Totales()
        'se hace cada vez que se calcula una partida, o se cambia de factura
        'si es el mismo docto solo se modifica el valor

        Dim SUBTOTAL As Double
        Dim Descuento As Double
        Dim IEPS As Double
        Dim IVA As Double
        Dim dblTotal As Double
        ' The policy routines run before summing, so any changes they make to grid rows are
        ' included in the totals.
        PoliticasPartidas()
        PoliticasKitts()
        'Sumatoria de Columnaas Generador DBNULL
        For i As Integer = 0 To Grid.Rows.Count - 1 Step 1
            ' Blank cells are skipped and the others are read with Val.
            If Not Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value Is DBNull.Value Then SUBTOTAL = SUBTOTAL + Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value)
            If Not Grid.Item(Grid.Columns("IVA").Index, i).Value Is DBNull.Value Then IVA = IVA + Val(Grid.Item(Grid.Columns("IVA").Index, i).Value)
            If Not Grid.Item(Grid.Columns("IEPS").Index, i).Value Is DBNull.Value Then IEPS = IEPS + Val(Grid.Item(Grid.Columns("IEPS").Index, i).Value)
            If Not Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value Is DBNull.Value Then Descuento = Descuento + Val(Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value)
            If Not Grid.Item(Grid.Columns("TOTAL").Index, i).Value Is DBNull.Value Then dblTotal = dblTotal + Val(Grid.Item(Grid.Columns("TOTAL").Index, i).Value)
        Next

        ' Rows of gridDescuento are added to the same accumulators, so its lines affect subtotal,
        ' discount, taxes and total like regular lines.
        For i As Integer = 0 To gridDescuento.Rows.Count - 1 Step 1
            If Not gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, i).Value Is DBNull.Value Then SUBTOTAL = SUBTOTAL + Val(gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, i).Value)
            If Not gridDescuento.Item(gridDescuento.Columns("IVA").Index, i).Value Is DBNull.Value Then IVA = IVA + Val(gridDescuento.Item(gridDescuento.Columns("IVA").Index, i).Value)
            If Not gridDescuento.Item(gridDescuento.Columns("IEPS").Index, i).Value Is DBNull.Value Then IEPS = IEPS + Val(gridDescuento.Item(gridDescuento.Columns("IEPS").Index, i).Value)
            If Not gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, i).Value Is DBNull.Value Then Descuento = Descuento + Val(gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, i).Value)
            If Not gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, i).Value Is DBNull.Value Then dblTotal = dblTotal + Val(gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, i).Value)
        Next


        txtSubTotal.Valor = SUBTOTAL
        txtDescuento.Valor = Descuento
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        txtTotal.Valor = dblTotal
        ' The below-cost check runs only when VenderAbajo is set, and it runs after the totals are
        ' shown.
        If VenderAbajo = True Then RevisaPrecios()
    End Sub

    ''' <summary>
    ''' Compares each complete line's discounted price against the cost from SoloDameCosto on one
    ''' connection. The connection is closed in Finally even when a lookup throws.
    ''' </summary>
    Private Sub RevisaPrecios()

        Dim clsSQL As New clsConexiones.clsConexiones
        Dim conSQL As New SqlClient.SqlConnection
        clsSQL.Conexion(conSQL)
        Try

        Dim strCodigo As String
        Dim dblCosto As Double
        Dim dblPreciovta As Double
        Dim i As Integer
        Dim strMensaje As String

        For i = 0 To Grid.Rows.Count - 1

            ' Rows missing a code or a description are skipped, so partly entered lines are never
            ' checked.
            If Convert.ToString(Grid.Item(Grid.Columns("CODIGO").Index, i).Value) <> "" And Convert.ToString(Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value) <> "" Then

                strCodigo = CType(Grid.Item(Grid.Columns("CODIGO").Index, i).Value, String)
                dblPreciovta = CType(Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value, Double)

                dblCosto = clsSQL.SoloDameCosto(strCodigo, conSQL)

                ' The net message is used when chkIVA is hidden. When chkIVA is visible, the cost,
                ' the price and the message are replaced below.
                strMensaje = "El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value & " [" & dblCosto & "] es mayor que el precio de venta NETO [" & dblPreciovta & "]" & "¿Deseas continuar con la venta?"

                ' With chkIVA visible, the cost and the price both pass through PrecioMENOSIVA
                ' with the row's own rates, so they are compared on the same basis the message
                ' describes.
                If chkIVA.Visible Then
                    dblCosto = PrecioMENOSIVA(dblCosto, Grid.Item(Grid.Columns("%IEPS").Index, i).Value, Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                    dblPreciovta = PrecioMENOSIVA(dblPreciovta, Grid.Item(Grid.Columns("%IEPS").Index, i).Value, Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                    strMensaje = "El Costo del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value & " [" & dblCosto & "] es mayor que el precio de venta [" & dblPreciovta & "]" & "[ANTES DE IMPUESTOS] ¿Deseas continuar con la venta?"
                End If

                ' For example, cost 80 against price 75 flags the line. A later recalculation at
                ' price 90 clears it.
                If dblCosto > dblPreciovta Then
                    ' The ABAJO marker makes the warning fire once per line. Because Totales runs
                    ' after every edit, without it the message box would reappear on each
                    ' recalculation.
                    If Grid.Item(Grid.Columns("ABAJO").Index, i).Value = "" Then
                        Grid.Item(Grid.Columns("ABAJO").Index, i).Value = "*"
                        ' ColorBase is a single form field. It records the row's colour just
                        ' before it is painted, and that value is restored to any row that stops
                        ' being below cost.
                        ColorBase = Grid.Rows(i).DefaultCellStyle.BackColor
                        Grid.Rows(i).DefaultCellStyle.BackColor = ConvertToRbg("#ff8566")
                        MsgBox(strMensaje, MsgBoxStyle.Information)
                    End If

                Else
                    ' This branch clears the marker and resets the colour on every row that is not
                    ' below cost, including rows that were never flagged.
                    Grid.Item(Grid.Columns("ABAJO").Index, i).Value = ""
                    Grid.Rows(i).DefaultCellStyle.BackColor = ColorBase
                End If

            End If
        Next

        Finally
            conSQL.Close()
        End Try

    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown

        ' While Editar is set, the grid ignores every function key, so rows can't be deleted or
        ' looked up.
        If Editar Then
            Exit Sub
        End If

        If e.KeyCode = Keys.F8 Then
            If Grid.Rows.Count >= 1 Then
                ' After a deletion the line numbers are rewritten and totals recalculated, so
                ' numbering stays continuous and the removed line's amounts leave the totals.
                Grid.Rows.Remove(Grid.CurrentRow)
                Numerar()
                Totales()
            End If

        ElseIf e.KeyCode = Keys.F2 Then
            If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then

                Dim obj As Object = Tardio("clsInventario.clsInventario")

                ' With an empty search text, the chosen code is written straight into the cell,
                ' unlike the in-editor F2, which replaces the editor text.
                obj.Mostrar("")

                If obj.OK Then
                    Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = obj.Codigo
                End If
                obj = Nothing
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            If MODIFICAR_PRECIOS = True Then
                If Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then

                    Dim strCodigo As String
                    Dim strDescripcion As String
                    strCodigo = CType(Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value, String)
                    strDescripcion = CType(Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value, String)

                    If strDescripcion = "" Then Exit Sub

                    ' RengloPrecios remembers which row the price list belongs to, because focus
                    ' moves to gridPrecios.
                    RengloPrecios = Grid.CurrentRow.Index
                    CargarPrecios(strCodigo)

                    ' GetCellDisplayRectangle is relative to the grid, so Grid.Location is added.
                    ' A cell at (120, 40) in a grid at (10, 80) puts the panel at (130, 120), over
                    ' the price cell.
                    Dim r As Rectangle = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
                    panelPrecios.Location = New Point(r.Location.X + Grid.Location.X, r.Location.Y + Grid.Location.Y)

                    panelPrecios.Visible = True
                    gridPrecios.Focus()
                    ' Focus moves to the price list with its first cell selected, ready for
                    ' keyboard choice.
                    gridPrecios.CurrentCell = gridPrecios(0, 0)


                End If
            End If

        End If

    End Sub
    Private Sub Numerar()
        For i As Integer = 0 To Grid.Rows.Count - 1 Step 1
            ' Column 0 holds a 1-based line number. After the middle row of three is deleted, the
            ' remaining rows read 1 and 2.
            Grid.Item(0, i).Value = i + 1
        Next
    End Sub
End Class
