' Drives line entry in the quotation grid: each edited row is checked, filled from the inventory
' by product code, recalculated through Calculos, and then focus moves on to the next cell to
' capture. The CellBeginEdit handler decides which cells may open, and the CellEndEdit handler
' validates the value, loads product data and picks the next cell. The handlers never move the
' current cell themselves; they store the target in Renglon, Columna and IniciarEdicion and enable
' tmrPosicionar, whose tick applies it. MODIFICAR_PRECIOS, CapturarDesctoPartidas and CapturaIVA
' decide both which optional columns are editable and the order focus follows: PRECIO, then
' %DESCTO, then %IVA, then the next row's CANTIDAD.
Imports System.Data.SqlClient

Partial Public Class frmCotizaciones
    Inherits Form

    ''' <summary>
    ''' Runs after a cell edit is committed and branches on the column name, so renaming a grid
    ''' column silently disables its branch. CurrentCell cannot be changed from inside CellEndEdit
    ''' without a reentrant-call error, which is why every branch hands its target cell to
    ''' tmrPosicionar instead.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Codigo As String
        Dim _EXIS As Double
        ' Keypress filtering lets only digits and a dot into CANTIDAD, so a barcode read into this
        ' cell arrives as a long number; the length test below relies on that.
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            Try
                ' A zero quantity is rejected and focus returns to the same cell. A value that
                ' cannot be converted throws instead and is swallowed by the Catch, so the checks
                ' go on.
                If CDbl(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    Mensaje.Mensaje("La cantidad no puede ser 0.", "", True, False, True)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Exit Sub
                ElseIf Len(CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) > 6 Then
                    Dim strCodigo As String
                    strCodigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                    Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = strCodigo
                    Codigo = strCodigo
                    ' The jump reaches the lookup with e.ColumnIndex still pointing at CANTIDAD,
                    ' so an unknown code sends focus back to the quantity cell rather than the
                    ' code cell.
                    GoTo cargar_datos
                End If
            Catch ex As Exception
            End Try
            Try
                ' A row whose product is already loaded (description present) only needs its
                ' totals recomputed and focus advanced, so it skips the inventory query.
                If Len(Grid.Item(e.ColumnIndex, e.RowIndex).Value) > 0 Then
                    If Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then
                        _EXIS = 0
                        GoTo calcular
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Recalculates the row even when the quantity is kept as typed, so amounts follow the
            ' new quantity before focus moves on.
            Calculos(e.RowIndex)

            Try
                If CDbl(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    Mensaje.Mensaje("La cantidad no puede ser 0.", "", True, False, True)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Exit Sub
                ElseIf Len(CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) > 6 Then
                    Dim strCodigo As String
                    strCodigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                    Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = strCodigo
                    Codigo = strCodigo
                    GoTo cargar_datos
                End If
            Catch ex As Exception
            End Try

            Try
                If Len(Grid.Item(e.ColumnIndex, e.RowIndex).Value) > 1 Then
                    If Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then
                        _EXIS = 0
                        GoTo calcular
                    End If
                End If
            Catch ex As Exception
            End Try
            Calculos(e.RowIndex)
            Renglon = e.RowIndex
            Columna = e.ColumnIndex + 1
            tmrPosicionar.Enabled = True

            Try
                If CDbl(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    Mensaje.Mensaje("La cantidad no puede ser 0.", "", True, False, True)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Exit Sub
                ElseIf Len(CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) > 6 Then
                    Dim strCodigo As String
                    strCodigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                    Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = strCodigo
                    Codigo = strCodigo
                    GoTo cargar_datos
                End If
            Catch ex As Exception
            End Try
            Try
                If Len(Grid.Item(e.ColumnIndex, e.RowIndex).Value) > 1 Then
                    If Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then
                        _EXIS = 0
                        GoTo calcular
                    End If
                End If
            Catch ex As Exception
            End Try
            Calculos(e.RowIndex)
            Renglon = e.RowIndex
            Columna = e.ColumnIndex + 1
            tmrPosicionar.Enabled = True

            ' Default target after a quantity edit that neither exits nor jumps: the cell to the
            ' right of CANTIDAD on the same row.
            Renglon = e.RowIndex
            Columna = e.ColumnIndex + 1
            tmrPosicionar.Enabled = True

        ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
            ' A cleared code cell leaves the rest of the row untouched.
            Codigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
            If Codigo = "" Then
                Exit Sub
            End If
            ' Codes are upper-cased and written back so the grid shows the same text that is
            ' looked up.
            Codigo = Codigo.ToUpper
            Grid.Item(e.ColumnIndex, e.RowIndex).Value = Codigo
' Entry point shared with the quantity branch when a long quantity is turned into a code. At this
' point Codigo holds the code to search.
cargar_datos:
            Dim Conn As New clsConexiones.clsConexiones
            Dim cn As New SqlConnection
            ' If no connection can be opened the handler stops quietly and the row keeps its
            ' previous data.
            If Conn.Conexion(cn) = False Then
                Exit Sub
            End If
            ' The text of cboPrecio is used as a column name, so the selected price list decides
            ' which price column is fetched and read back below.
            Dim rowDatos As DataRow = Conn.BuscaCodigo(Codigo, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS,  UMEDIDA," & cboPrecio.Text & ", TIPO, MONEDA", cn)
            cn.Close()
            ' An empty first field means the code was not found. The row is blanked with zero
            ' price and taxes so Calculos leaves it with no amounts, and focus returns to the
            ' edited cell.
            If rowDatos(0) Is DBNull.Value Then
                Mensaje.Mensaje("Código Desconocido.", "", True, False, True)
                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("PRECIO").Index, e.RowIndex).Value = 0
                Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = 0
                Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = 0
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                Columna = e.ColumnIndex
                tmrPosicionar.Enabled = True
                Exit Sub
            Else

                'Si se maneja equivalencia
                If ExisteColumnaEquivalencia("EQUIVALENCIA", rowDatos) Then
                    ' When the product carries an EQUIVALENCIA value, it replaces whatever
                    ' quantity the user typed.
                    Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = rowDatos("EQUIVALENCIA")
                End If

                Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = rowDatos("CODIGO")
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = rowDatos("DESCRIPCION")
                Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = rowDatos("P_IVA")
                Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = rowDatos("P_IEPS")
                Grid.Item(Grid.Columns("TIPO").Index, e.RowIndex).Value = rowDatos("TIPO")

                Dim dblPrecio As Double
                ' The price comes through ToString and is converted implicitly back to Double, so
                ' the column must hold a numeric value for the selected list.
                dblPrecio = rowDatos(cboPrecio.Text).ToString
                ' The DATOS/MONEDA setting in Conf.ini turns on currency conversion and defaults
                ' to False when missing. With it on, a USD product priced 10 and a txtTC value of
                ' 17.5 is stored at 175.
                Dim bMonedaTipoCambio As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
                If bMonedaTipoCambio Then
                    If rowDatos("MONEDA") = "USD" Then
                        dblPrecio = dblPrecio * txtTC.Valor
                    End If
                End If

                ' With chkIVA visible, the list price is taken as tax-included and the tax is
                ' removed. Example: 116 with P_IVA 16 gives 116 / 1.16 = 100.
                If chkIVA.Visible Then
                    dblPrecio = dblPrecio / (1 + (rowDatos("P_IVA") / 100))
                End If

                Grid.Item(Grid.Columns("PRECIO").Index, e.RowIndex).Value = dblPrecio
                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = rowDatos("UMEDIDA").ToString
                _EXIS = rowDatos("EXISTENCIA")
            End If
' Also reached directly from the quantity branch when the row already had a product. From here
' focus goes to the first optional column that is enabled, or else to CANTIDAD on the next row.
calcular:
            Calculos(e.RowIndex)
            If MODIFICAR_PRECIOS Then
                Columna = Grid.Columns("PRECIO").Index
                ' IniciarEdicion makes the timer open the editor as well, so the user can type the
                ' price at once.
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            ElseIf CapturarDesctoPartidas Then
                Me.Columna = Grid.Columns("%DESCTO").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            ElseIf CapturaIVA Then
                Me.Columna = Grid.Columns("%IVA").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            Else
                ' With no optional column enabled, focus jumps to the quantity of the following
                ' row to start the next line.
                Renglon = e.RowIndex + 1
                Me.Columna = Grid.Columns("CANTIDAD").Index

                tmrPosicionar.Enabled = True
            End If
        ElseIf Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then
            ' After a price edit the chain continues from %DESCTO, so the price cell is never
            ' revisited here.
            Calculos(e.RowIndex)
            If CapturarDesctoPartidas Then
                Me.Columna = Grid.Columns("%DESCTO").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            ElseIf CapturaIVA Then
                Me.Columna = Grid.Columns("%IVA").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            Else
                Renglon = e.RowIndex + 1
                Me.Columna = Grid.Columns("CANTIDAD").Index

                tmrPosicionar.Enabled = True
            End If
        ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
            ' A discount edit can lead only to %IVA or to the next row.
            Calculos(e.RowIndex)
            If CapturaIVA Then
                Me.Columna = Grid.Columns("%IVA").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            Else
                Renglon = e.RowIndex + 1
                Me.Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            End If
        ElseIf Grid.Columns(e.ColumnIndex).Name = "%IVA" Then
            ' %IVA is the last capture column, so its edit always closes the line and moves to the
            ' next row.
            Calculos(e.RowIndex)
            Renglon = e.RowIndex + 1
            Me.Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Reads the selected price-list column together with description, taxes and unit from
    ''' Inventario for one code. It returns the first matching row, or a detached blank row with the
    ''' same columns when nothing matches. If no connection opens, it returns Nothing.
    ''' </summary>
    Private Function BuscaDatos(ByVal Codigo As String, ByVal Renglon As String) As DataRow
        Dim Conn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Conn.Conexion(cn) = False Then
            Exit Function
        End If
        Dim dt As DataTable
        dt = Conn.Leer("Inventario", "Codigo", Codigo, cn, "DESCRIPCION", cboPrecio.Text, "P_IVA", "P_IEPS", "UMEDIDA")
        cn.Close()
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0)
        Else
            Return dt.NewRow
        End If
    End Function
    ''' <summary>
    ''' Decides whether a cell may enter edit mode. e.Cancel is only ever set to True here, so a
    ''' refusal from the column check stands whatever the row checks below find.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim CANTIDAD As Double
        Dim CODIGO, DESCRIPCION As String
        Dim ColCant As Integer, ColCodigo As Integer, ColDesc As Integer, ColPrecio As Integer, ColDescto As Integer
        Dim NombreColumna As String = Grid.Columns(e.ColumnIndex).Name
        ' CANTIDAD and CODIGO are always open, and UMED is open too. PRECIO, %DESCTO and %IVA open
        ' only when their capture flag is on. Every other column is read-only.
        If Not (NombreColumna = "CANTIDAD" Or NombreColumna = "CODIGO") Then
            If CapturarDesctoPartidas And NombreColumna = "%DESCTO" Then
            ElseIf MODIFICAR_PRECIOS And NombreColumna = "PRECIO" Then
            ElseIf CapturaIVA And NombreColumna = "%IVA" Then
            ElseIf NombreColumna = "UMED" Then
            Else
                e.Cancel = True
            End If
        End If
        ColCant = Grid.Columns("CANTIDAD").Index
        ColCodigo = Grid.Columns("CODIGO").Index
        ColDesc = Grid.Columns("DESCRIPCION").Index
        ColPrecio = Grid.Columns("PRECIO").Index
        ColDescto = Grid.Columns("%DESCTO").Index
        ' Rows after the first are filled strictly in order: the checks look at the previous row,
        ' so a new line cannot start until the one above is complete.
        If e.RowIndex > 0 Then
            If Grid.Item(ColCant, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColCant, e.RowIndex).Value Is Nothing Then
                CANTIDAD = 0
            Else
                CANTIDAD = Grid.Item(ColCant, e.RowIndex).Value
            End If
            If Grid.Item(ColCodigo, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColCodigo, e.RowIndex).Value Is Nothing Then
                CODIGO = ""
            Else
                CODIGO = Grid.Item(ColCodigo, e.RowIndex).Value
            End If
            If Grid.Item(ColDesc, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColDesc, e.RowIndex).Value Is Nothing Then
                DESCRIPCION = ""
            Else
                DESCRIPCION = Grid.Item(ColDesc, e.RowIndex).Value
            End If
            Select Case NombreColumna
                Case "CANTIDAD"
                    ' A quantity cell opens only if the row above has a nonzero quantity and a
                    ' description. Example: row 3 can be edited only when row 2 holds quantity 5
                    ' and a loaded product.
                    If Grid.Item(ColCant, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColCant, e.RowIndex - 1).Value Is Nothing Then
                        CANTIDAD = 0
                    Else
                        CANTIDAD = Grid.Item(ColCant, e.RowIndex - 1).Value
                    End If
                    If Grid.Item(ColCodigo, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColCodigo, e.RowIndex - 1).Value Is Nothing Then
                        CODIGO = ""
                    Else
                        CODIGO = Grid.Item(ColCodigo, e.RowIndex - 1).Value
                    End If
                    If Grid.Item(ColDesc, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColDesc, e.RowIndex - 1).Value Is Nothing Then
                        DESCRIPCION = ""
                    Else
                        DESCRIPCION = Grid.Item(ColDesc, e.RowIndex - 1).Value
                    End If

                    If CANTIDAD = 0 Then
                        e.Cancel = True
                    ElseIf DESCRIPCION = "" Then
                        e.Cancel = True
                    End If
                Case "CODIGO"
                    ' A code cell needs a nonzero quantity on its own row and a description on the
                    ' row above. This is the order the quantity branch sets up: quantity first,
                    ' then code.
                    If Grid.Item(ColCant, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColCant, e.RowIndex).Value Is Nothing Then
                        CANTIDAD = 0
                    Else
                        CANTIDAD = Grid.Item(ColCant, e.RowIndex).Value
                    End If
                    If Grid.Item(ColDesc, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColDesc, e.RowIndex - 1).Value Is Nothing Then
                        DESCRIPCION = ""
                    Else
                        DESCRIPCION = Grid.Item(ColDesc, e.RowIndex - 1).Value
                    End If
                    If DESCRIPCION = "" Or CANTIDAD = 0 Then
                        e.Cancel = True
                    End If
                Case "PRECIO", "%DESCTO"
                    ' Price and discount need a product already loaded on the same row with a
                    ' nonzero quantity.
                    If Grid.Item(ColCant, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColCant, e.RowIndex).Value Is Nothing Then
                        CANTIDAD = 0
                    Else
                        CANTIDAD = Grid.Item(ColCant, e.RowIndex).Value
                    End If
                    If Grid.Item(ColDesc, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColDesc, e.RowIndex).Value Is Nothing Then
                        DESCRIPCION = ""
                    Else
                        DESCRIPCION = Grid.Item(ColDesc, e.RowIndex).Value
                    End If
                    If DESCRIPCION = "" Or CANTIDAD = 0 Then
                        e.Cancel = True
                    End If
            End Select
        Else
            ' The first row has no previous row to check. Its code cell opens only once a nonzero
            ' quantity is present, and an empty quantity converts to 0 and blocks it.
            If NombreColumna = "CODIGO" Then
                CANTIDAD = Grid.Item(ColCant, e.RowIndex).Value
                CODIGO = Grid.Item(ColCodigo, e.RowIndex).Value
                DESCRIPCION = Grid.Item(ColDesc, e.RowIndex).Value
                If CANTIDAD = 0 Then
                    e.Cancel = True
                End If
            Else
                If NombreColumna = "PRECIO" Or NombreColumna = "%DESCTO" Then
                    If Grid.Item(ColCant, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColCant, e.RowIndex).Value Is Nothing Then
                        CANTIDAD = 0
                    Else
                        CANTIDAD = Grid.Item(ColCant, e.RowIndex).Value
                    End If
                    If Grid.Item(ColCodigo, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColCodigo, e.RowIndex).Value Is Nothing Then
                        CODIGO = ""
                    Else
                        CODIGO = Grid.Item(ColCodigo, e.RowIndex).Value
                    End If
                    If Grid.Item(ColDesc, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColDesc, e.RowIndex).Value Is Nothing Then
                        DESCRIPCION = ""
                    Else
                        DESCRIPCION = Grid.Item(ColDesc, e.RowIndex).Value
                    End If
                    If CANTIDAD = 0 Or DESCRIPCION = "" Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Keyboard shortcuts for the active cell editor, which is attached as cellTextBox when editing
    ''' starts.
    ''' </summary>
    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        ' F2 in the code cell replaces the typed text with the code chosen in the inventory
        ' search, or with an empty string if the search is cancelled.
        If e.KeyCode = Keys.F2 Then
            Dim Columna As Integer = Grid.CurrentCell.ColumnIndex
            If Columna = Grid.Columns("CODIGO").Index Then
                Dim Texto As String = cellTextBox.Text
                cellTextBox.Text = HelpInventario(Texto)
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 on the price cell stores the row's code and description for tmrPosicionarPrecios,
            ' then disables the grid and the normal positioning timer so neither moves focus
            ' meanwhile.
            If MODIFICAR_PRECIOS Then
                If Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then
                    strCodigoPrecios = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    strDescripcionPrecios = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    ' A row with no description has no product to price. A Nothing value also
                    ' compares equal to "" here, so empty rows exit too.
                    If strDescripcionPrecios = "" Then
                        Exit Sub
                    Else
                        Grid.Enabled = False
                        tmrPosicionar.Enabled = False
                        tmrPosicionarPrecios.Enabled = True
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string unless the current cell is CODIGO and the search window is
    ''' confirmed.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim funcValor As String = ""
        If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
            ' The search object is created late-bound from its class name, so Mostrar, OK and
            ' Codigo are resolved only at run time.
            Dim Ayuda As Object = Tardio("clsInventario.clsInventario")
            Ayuda.Mostrar(Buscar)
            If Ayuda.OK Then
                funcValor = Ayuda.Codigo
            End If
            Ayuda = Nothing
            Return funcValor
        End If
        Return funcValor
    End Function
    ''' <summary>
    ''' One bold editing font shared by every edit session. It is created on first use and disposed
    ''' when the form closes.
    ''' </summary>
    Private fuenteEdicion As Font

    Private Sub frmCotizaciones_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If fuenteEdicion IsNot Nothing Then
            fuenteEdicion.Dispose()
            fuenteEdicion = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs each time a cell editor is shown. The grid reuses the same editing control across
    ''' cells, so the handler is removed before being added again; otherwise each edit would attach
    ''' one more copy and a key would be filtered several times.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        'Referenciamos el DataGridViewTextBoxEditingControl subyacente
        Dim valida As TextBox = CType(e.Control, TextBox)
        RemoveHandler valida.KeyPress, AddressOf validar_Keypress
        AddHandler valida.KeyPress, AddressOf validar_Keypress

        'Control para Columna CODIGO mayúsculas
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        'Control para Colorear groups
        Dim txtGroupBeginEdit As TextBox = CType(e.Control, System.Windows.Forms.TextBox)
        ' The active editor is shown white on red in 10-point bold so the cell being typed into
        ' stands out.
        With e.CellStyle
            If fuenteEdicion Is Nothing Then
                fuenteEdicion = New Font(e.CellStyle.Font.FontFamily, 10, FontStyle.Bold)
            End If
            .Font = fuenteEdicion
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With

    End Sub
    ''' <summary>
    ''' Filters keys only for CANTIDAD and PRECIO; other columns accept any key.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Numero As Char
        Dim valida As TextBox
        If Grid.CurrentCell.ColumnIndex = Grid.Columns("CANTIDAD").Index Then
            Numero = e.KeyChar
            valida = CType(sender, TextBox)
            ' Allows digits, backspace and a single decimal point. For example, typing "12.5"
            ' works, but a second "." is dropped because the text already contains one.
            If Char.IsNumber(Numero) Or Numero = Chr(8) Or (Numero = "." And Not valida.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        ElseIf Grid.CurrentCell.ColumnIndex = Grid.Columns("PRECIO").Index Then
            ' When PrecioPOS is off, every key is swallowed, so the price can be opened but not
            ' typed over.
            If PrecioPOS = False Then e.Handled = True : Exit Sub
            Numero = e.KeyChar
            valida = CType(sender, TextBox)
            If Char.IsNumber(Numero) Or Numero = Chr(8) Or (Numero = "." And Not valida.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the target cell stored by the edit handlers once the grid has left its event. The
    ''' timer turns itself off first, so each enable moves focus once.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False
        ' A target past the last row is ignored. Example: with 5 rows (indexes 0 to 4), Renglon 5
        ' leaves the current cell where it is.
        If Grid.Rows.Count - 1 < Renglon Then
            Exit Sub
        Else
            Grid.CurrentCell = Grid.Item(Columna, Renglon)
            If IniciarEdicion Then
                ' BeginEdit(True) selects the cell's whole text, so the next keystroke replaces
                ' it. The flag is cleared afterwards so later moves only select the cell.
                Grid.BeginEdit(True)
            End If
            IniciarEdicion = False
        End If
    End Sub
End Class
