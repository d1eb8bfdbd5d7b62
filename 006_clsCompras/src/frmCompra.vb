' Captures the line items of a purchase in a DataGridView: quantity, product code, cost, and
' optional discounts and VAT for each row. Cell begin-edit decides which cells may be edited and
' in what order. Cell end-edit looks up the product, fills description, taxes, unit and before-tax
' cost, calls Calculos for the row and picks the next cell. The next cell is kept in Renglon and
' Columna and reached through the one-shot tmrPosicionar timer, because the grid cannot change its
' current cell as a reentrant call from inside its own end-edit event. The editing text box is
' hooked to filter quantity keys and to open product search (F2), a calculator (F9) or a scale
' reading (*).
Imports LibPrintTicketMatriz
Imports System.Drawing.Printing
Imports clsCompras.modCompras
Imports clsLotes.clsLotes
Imports clsReportesCompras.clsReportes
Imports clsInventario.clsInventario
Imports clsMinv.clsMinv
Imports clsConexiones.clsConexiones
Imports clsCrearTablas.clsCrearTabla
Imports clsProcedures.clsProcedures
Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, the end of a %DESCTO edit leads on to %DESCTO2 and then %DESCTO3 before moving to
    ''' the next row.
    ''' </summary>
    Dim VariosDescuentos As Boolean
    ''' <summary>
    ''' Target row for tmrPosicionar_Tick; it may be one past the row just edited.
    ''' </summary>
    Dim Renglon As Integer
    ''' <summary>
    ''' Target column index for tmrPosicionar_Tick, set together with Renglon before the timer is
    ''' enabled.
    ''' </summary>
    Dim Columna As Integer
    ''' <summary>
    ''' Asks tmrPosicionar_Tick to open the target cell for editing, not just select it.
    ''' </summary>
    Dim IniciarEdicion As Boolean
    ''' <summary>
    ''' Value written into the edited cell at end-edit when Basculin is set.
    ''' </summary>
    Dim ValorRecibido As Double

    ''' <summary>
    ''' tmrPosicionar is enabled once per move and turns itself off on its first tick; tmrBascula is
    ''' started when "*" is typed in a quantity cell.
    ''' </summary>
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents tmrBascula As System.Windows.Forms.Timer

    ''' <summary>
    ''' Validates the finished cell, fills the row when a code was entered, recalculates it with
    ''' Calculos and queues the next cell. Each branch sets Renglon and Columna before it enables
    ''' tmrPosicionar.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Codigo As String
        ' A pending scale reading replaces whatever was typed, and the flag is cleared before the
        ' column checks so the reading is used only once.
        If Basculin Then
            Grid.Item(e.ColumnIndex, e.RowIndex).Value = ValorRecibido
            Cursor = Cursors.Default
        End If
        Basculin = False
        Select Case Grid.Columns(e.ColumnIndex).Name
            Case "CANTIDAD"
                Try
                    ' A zero quantity sends the cursor back to the same cell. A non-numeric value
                    ' skips this check and goes on to the code check below.
                    If (Grid.Item(e.ColumnIndex, e.RowIndex).Value Is Nothing OrElse IsNumeric(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) AndAlso CDbl(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                        Mensaje.Mensaje("La cantidad no puede ser 0.", "", True, False, True)
                        Renglon = e.RowIndex
                        Columna = e.ColumnIndex
                        tmrPosicionar.Enabled = True
                        Exit Sub
                    End If
                    ' An entry longer than six characters is taken as a scanned code unless
                    ' NoCortar is set: "1234567" in CANTIDAD becomes CODIGO "1234567" with
                    ' quantity 1. Any conversion error in these checks is swallowed.
                    If Len(CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) > 6 And Not NoCortar Then
                        Dim Val As String = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                        Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                        Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Val
                        Codigo = Val
                        GoTo BuscarCodigo
                    End If
                Catch ex As Exception

                End Try
                Try
                    ' On a row that already has a description, a quantity of two or more
                    ' characters (such as "12") jumps straight to COSTO through Posicionar. A
                    ' single character such as "5" falls through to the next column.
                    If Len(Grid.Item(e.ColumnIndex, e.RowIndex).Value) > 1 AndAlso Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then
                        GoTo Posicionar
                    End If
                Catch ex As Exception
                End Try
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                ' Moves to the column to the right of CANTIDAD.
                Columna = e.ColumnIndex + 1
                tmrPosicionar.Enabled = True
            Case "CODIGO"
                Codigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                ' An empty code leaves the row untouched and does not queue any cell move.
                If Codigo = "" Then Exit Sub
                Codigo = Codigo.ToUpper
                Grid.Item(e.ColumnIndex, e.RowIndex).Value = Codigo
' Also reached from the quantity branch when a long entry is treated as a code.
BuscarCodigo:
                Dim C As New clsConexiones.clsConexiones
                Dim cn As New SqlClient.SqlConnection
                If Not C.Conexion(cn) Then Exit Sub
                Dim Rw As DataRow
                ' Opens a connection only for this lookup and closes it right after, before any
                ' grid cell is written.
                Rw = C.BuscaCodigo(Codigo, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA, ULT_COSTO, TIPO, TXTLIBRE1 ", cn)
                cn.Close()
                ' An unknown code has a DBNull first item. The row's data cells are reset and
                ' recalculated, and the cursor returns to the code cell.
                If Rw.Item(0) Is DBNull.Value Then
                    Mensaje.Mensaje("CODIGO DESCONOCIDO", "", False, False, True)
                    Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                    Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                    Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = 0
                    Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = 0
                    Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = 0
                    Calculos(e.RowIndex)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If
                ' When the result has an EQUIVALENCIA column, its value replaces the quantity
                ' typed by the user.
                If ExisteColumnaEquivalencia("EQUIVALENCIA", Rw) Then Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = Rw.Item("EQUIVALENCIA")


                ' Products of type "S" are refused with the same reset as an unknown code.
                If Rw.Item("TIPO") = "S" Then
                    Mensaje.Mensaje("El código capturado no es de un producto inventariable.", "", False, False, True)
                    Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                    Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                    Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = 0
                    Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = 0
                    Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = 0
                    Calculos(e.RowIndex)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If
                Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Rw.Item("CODIGO")
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = Rw.Item("DESCRIPCION")
                Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = Rw.Item("P_IVA")
                Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = Rw.Item("P_IEPS")
                ' ULT_COSTO has IEPS and VAT removed in turn: 116 with IEPS 0 and IVA 16 gives 116
                ' / 1 / 1.16 = 100.
                Dim COSTO As Double = Rw.Item("ULT_COSTO") / (1 + (Rw.Item("P_IEPS") / 100)) / (1 + (Rw.Item("P_IVA") / 100))
                Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = COSTO
                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = Rw.Item("UMEDIDA").ToString

                Dim Existencia As Double = Rw.Item("EXISTENCIA")
                ' Lot capture runs only when Conf.ini, section DATOS, sets LOTES to true (default
                ' False) and the product's TXTLIBRE1 is "L".
                Dim lotes As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", "False")
                If lotes Then
                    If Rw.Item("TXTLIBRE1") = "L" Then
                        Dim lote As New clsLotes.clsLote
                        lote.Lote(Rw.Item("CODIGO"))
                    End If
                End If
' Shared end of the code lookup and of the quantity shortcut: the row is recalculated and COSTO
' opens for editing.
Posicionar:
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                Columna = Grid.Columns("COSTO").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            ' After cost, the next stop is the first discount when per-row discounts are enabled,
            ' else VAT when VAT capture is on, else CANTIDAD of the next row.
            Case "COSTO"
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                If CapturarDesctoPartidas Then
                    Columna = Grid.Columns("%DESCTO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                ElseIf CapturaIVA Then
                    Columna = Grid.Columns("%IVA").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If
            ' The first discount leads to the second only when VariosDescuentos is set; otherwise
            ' the order follows the same VAT-or-next-row rule as COSTO.
            Case "%DESCTO"
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                If VariosDescuentos Then
                    Columna = Grid.Columns("%DESCTO2").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If
                If CapturaIVA Then
                    Columna = Grid.Columns("%IVA").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If
            Case "%DESCTO2"
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                IniciarEdicion = True
                Columna = Grid.Columns("%DESCTO3").Index
                tmrPosicionar.Enabled = True
            ' The third discount is always the last step of a row.
            Case "%DESCTO3"
                Calculos(e.RowIndex)
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            ' VAT is always the last step of a row, so the cursor goes to the next row's quantity.
            Case "%IVA"
                Calculos(e.RowIndex)
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Refills description, taxes and unit of a row from its current code. It takes COSTO_PROM as
    ''' the cost only when BuscaCosto is True, then recalculates the row. Unlike the end-edit
    ''' lookup, it does not check TIPO.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaCosto As Boolean)
        Dim codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        Dim rw As DataRow
        Dim C As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If Not C.Conexion(cn) Then Exit Sub
        rw = C.BuscaCodigo(codigo, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, COSTO_PROM", cn)
        cn.Close()
        ' An unknown code clears only the description; the other cells keep their old values and
        ' the row is not recalculated.
        If rw.Item(0) Is DBNull.Value Then
            Mensaje.Mensaje("Código desconocido", "", True, False, True)
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Exit Sub
        End If
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = rw.Item("DESCRIPCION")
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = rw.Item("P_IVA")
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = rw.Item("P_IEPS")
        If BuscaCosto Then Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = rw.Item("COSTO_PROM").ToString
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = rw.Item("UMEDIDA").ToString
        Calculos(Renglon)
    End Sub

    ''' <summary>
    ''' Reads a product from the Inventario table by code. It returns the first match or an empty
    ''' row with the same columns, and Nothing when no connection can be opened.
    ''' </summary>
    Private Function BuscaDatos(ByVal Codigo As String, ByVal Renglon As String) As DataRow
        Dim Dt As DataTable
        Dim C As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If Not C.Conexion(cn) Then Exit Function
        Dt = C.Leer("Inventario", "Codigo", Codigo, cn, "DESCRIPCION", "ULT_COSTO", "P_IVA", "P_IEPS", "UMEDIDA")
        cn.Close()
        If Dt.Rows.Count > 0 Then
            Return Dt.Rows.Item(0)
        Else
            Return Dt.NewRow
        End If
    End Function
    ''' <summary>
    ''' Refuses an edit unless its column is open to capture and the row has reached the right step.
    ''' CANTIDAD, CODIGO and COSTO are always open; discounts are open only with
    ''' CapturarDesctoPartidas, and %IVA only with CapturaIVA.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String

        Select Case Grid.Columns.Item(e.ColumnIndex).Name

            Case "CANTIDAD", "CODIGO", "COSTO"

            Case Else
                If CapturarDesctoPartidas And _
                (Grid.Columns.Item(e.ColumnIndex).Name = "%DESCTO" Or _
                    Grid.Columns.Item(e.ColumnIndex).Name = "%DESCTO2" Or _
                    Grid.Columns.Item(e.ColumnIndex).Name = "%DESCTO3") Then

                ElseIf CapturaIVA And Grid.Columns.Item(e.ColumnIndex).Name = "%IVA" Then
                Else
                    e.Cancel = True
                End If
        End Select
        Dim cantidadIndex As Integer = Grid.Columns("CANTIDAD").Index
        Dim codigoIndex As Integer = Grid.Columns("CODIGO").Index
        Dim descripcionIndex As Integer = Grid.Columns("DESCRIPCION").Index
        Dim costoIndex As Integer = Grid.Columns("COSTO").Index
        Dim DesctoPIndex As Integer = Grid.Columns("%DESCTO").Index
        ' From the second row on, the checks look at the previous row, so a new line cannot start
        ' until the one above has a quantity and a description.
        If e.RowIndex > 0 Then
            If Grid.Item(cantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(cantidadIndex, e.RowIndex).Value Is Nothing Then cantidad = 0 Else cantidad = Grid.Item(cantidadIndex, e.RowIndex).Value
            If Grid.Item(codigoIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(codigoIndex, e.RowIndex).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(codigoIndex, e.RowIndex).Value
            If Grid.Item(descripcionIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(descripcionIndex, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(descripcionIndex, e.RowIndex).Value

            Select Case Grid.Columns.Item(e.ColumnIndex).Name
                ' Quantity on a new row needs the previous row to have a non-zero quantity and a
                ' description.
                Case "CANTIDAD"

                    If Grid.Item(cantidadIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(cantidadIndex, e.RowIndex - 1).Value Is Nothing Then cantidad = 0 Else cantidad = Grid.Item(cantidadIndex, e.RowIndex - 1).Value
                    If Grid.Item(codigoIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(codigoIndex, e.RowIndex - 1).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(codigoIndex, e.RowIndex - 1).Value
                    If Grid.Item(descripcionIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(descripcionIndex, e.RowIndex - 1).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(descripcionIndex, e.RowIndex - 1).Value

                    If cantidad = 0 Then e.Cancel = True Else If Descripcion = "" Then e.Cancel = True

                ' The code needs this row's quantity first, and the previous row's description.
                Case "CODIGO"
                    If Grid.Item(cantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(cantidadIndex, e.RowIndex).Value Is Nothing Then cantidad = 0 Else cantidad = Grid.Item(cantidadIndex, e.RowIndex).Value
                    If Grid.Item(descripcionIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(descripcionIndex, e.RowIndex - 1).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(descripcionIndex, e.RowIndex - 1).Value
                    If Descripcion = "" Or cantidad = 0 Then e.Cancel = True
                ' Cost and first discount need this row's quantity and a description filled by the
                ' code lookup.
                Case "COSTO", "%DESCTO"
                    If Grid.Item(cantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(cantidadIndex, e.RowIndex).Value Is Nothing Then cantidad = 0 Else cantidad = Grid.Item(cantidadIndex, e.RowIndex).Value
                    If Grid.Item(descripcionIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(descripcionIndex, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(descripcionIndex, e.RowIndex).Value

                    If Descripcion = "" Or cantidad = 0 Then e.Cancel = True

            End Select
        Else
            ' On the first row the quantity is always allowed; the code needs a non-zero quantity,
            ' and cost or discount also need a description.
            If Grid.Columns.Item(e.ColumnIndex).Name = "CODIGO" Then
                cantidad = Grid.Item(cantidadIndex, e.RowIndex).Value
                Codigo = Grid.Item(codigoIndex, e.RowIndex).Value
                Descripcion = Grid.Item(descripcionIndex, e.RowIndex).Value
                If cantidad = 0 Then e.Cancel = True
            ElseIf Grid.Columns.Item(e.ColumnIndex).Name = "COSTO" Or Grid.Columns.Item(e.ColumnIndex).Name = "%DESCTO" Then
                If Grid.Item(cantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(cantidadIndex, e.RowIndex).Value Is Nothing Then cantidad = 0 Else cantidad = Grid.Item(cantidadIndex, e.RowIndex).Value

                If Grid.Item(codigoIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(codigoIndex, e.RowIndex).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(codigoIndex, e.RowIndex).Value
                If Grid.Item(descripcionIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(descripcionIndex, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(descripcionIndex, e.RowIndex).Value

                If cantidad = 0 Or Descripcion = "" Then e.Cancel = True

            End If
        End If

    End Sub

    ''' <summary>
    ''' Keys handled while a cell is being edited: F2 opens the product search in the code column,
    ''' and F9 opens a calculator in the quantity or cost column.
    ''' </summary>
    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        If e.KeyCode = Keys.F2 Then
            If Grid.CurrentCell.ColumnIndex = Grid.Columns("CODIGO").Index Then
                Dim buscar As String = cellTextBox.Text
                ' A cancelled search returns "", so the typed text is cleared.
                cellTextBox.Text = HelpInventario(buscar)
            End If
        ElseIf e.KeyCode = Keys.F9 Then
            If Grid.Columns("CANTIDAD").Index = Grid.CurrentCell.ColumnIndex Then
                Dim cal As New clsCalculadora.clsCalculadora

                cal.MostrarCalculadora()
                ' The result is rounded to DECIMALES from Conf.ini, one place by default.
                Dim Decimales As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1)
                If cal.Ok Then cellTextBox.Text = Math.Round(cal.Valor, Decimales)
            ElseIf Grid.Columns("COSTO").Index = Grid.CurrentCell.ColumnIndex Then
                Dim CalCosto As New clsCalculadora.clsCalculadora
                ' CALCULADORACOSTO defaults to True, which opens the cost calculator seeded with
                ' Val of the current text ("" gives 0).
                Dim UsarCalCosto As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CALCULADORACOSTO", True)
                If Not UsarCalCosto Then
                    CalCosto.MostrarCalculadora()
                Else
                    CalCosto.CalculadoraCosto(Val(cellTextBox.Text))
                End If

                Dim Decimales As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1)
                If CalCosto.Ok Then cellTextBox.Text = Math.Round(CalCosto.Valor, Decimales)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the inventory search through Tardio in purchase mode, shows it with the typed text
    ''' and returns the chosen code. It returns "" when the user cancels or the current cell is not
    ''' in the code column.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        HelpInventario = ""
        If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
            Dim Inv As Object = Tardio("clsInventario.clsInventario")
            Inv.TD = TardioEnum("clsInventario.clsInventario+TipoDocto", "Compra")
            Inv.Mostrar(Buscar)
            If Inv.OK Then
                Return Inv.Codigo
            End If
            Inv = Nothing
        End If
    End Function

    ''' <summary>
    ''' Editing control of the cell being edited, declared WithEvents so that cellTextBox_KeyDown
    ''' receives its keys.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        Dim tb As TextBox = e.Control
        ' The grid reuses one editing control, so the handler is removed before it is added again.
        ' Without this, each key press would run validar_Keypress once per earlier edit.
        RemoveHandler tb.KeyPress, AddressOf validar_Keypress
        AddHandler tb.KeyPress, AddressOf validar_Keypress

        Me.cellTextBox = TryCast(e.Control, _
            DataGridViewTextBoxEditingControl)

        Dim txtEdicion As TextBox = e.Control
        With e.CellStyle
            ' Static keeps this font across calls, so it is built once from the font family seen
            ' on the first edit.
            Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With



    End Sub
    ''' <summary>
    ''' Filters keys in the quantity column only. Digits, backspace and one decimal point pass, and
    ''' "*" passes only when Bascula is on. With Bascula on, "*" shows the wait cursor, calls
    ''' LeerPuerto and starts tmrBascula.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim col As Integer = Grid.CurrentCell.ColumnIndex
        If col = Grid.Columns("CANTIDAD").Index Then
            Dim key As Char = e.KeyChar
            Dim txt As TextBox = sender

            If key = "*" Then
                If Not Bascula Then
                    e.Handled = True
                    Exit Sub
                Else
                    e.Handled = False
                    Me.Cursor = Cursors.WaitCursor
                    LeerPuerto()
                    tmrBascula.Enabled = True
                End If

            ElseIf Char.IsNumber(key) Or key = Chr(8) Or (key = "." And Not txt.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        ' Disabled first so that each request moves the cursor only once.
        tmrPosicionar.Enabled = False
        ' Column index 3 always opens for editing, even when the branch that queued the move did
        ' not ask for it.
        If Columna = 3 Then IniciarEdicion = True
        ' A target past the last row (Renglon 5 when Rows.Count is 5) is ignored, and
        ' IniciarEdicion keeps its value until the next tick.
        If Grid.Rows.Count - 1 < Renglon Then
        Else
            Grid.CurrentCell = Grid.Item(Columna, Renglon)
            If IniciarEdicion Then Grid.BeginEdit(True)
            IniciarEdicion = False
        End If
    End Sub
End Class
