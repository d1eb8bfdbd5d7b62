' Captures and views a warehouse stock document. Its lines of quantity, code, description, cost
' and total sit in a DataGridView, and the form keeps a running grand total. New documents take
' their settings from Def_Doctos. Saving runs in one SQL transaction that assigns the folio,
' writes the header and lines, and moves stock. When Editar is set, an existing document is loaded
' read-only from Doctos_cab and DOCTOS_PART, and it can then be printed, exported or cancelled;
' cancelling reverses the stock movement and sets status C. Editing runs through CellBeginEdit
' (which cells may be edited), CellEndEdit (product lookup and stock check) and Calculos/Totales
' (line and grand totals). Cursor moves are deferred to tmrPosicionar through the shared Renglon,
' Columna and IniciarEdicion fields, and Suma and Resta choose between entry and exit logic
' everywhere.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsCalculos.clsCalculos
Imports clsMinv.clsMinv
Imports clsDocto.clsDocto
Imports clsCrearTablas.clsCrearTablas
Imports clsMensaje.clsMensaje
Imports ReportesImpresiones.clsReportesImpresiones
Imports ReportesImpresiones.clsReportesImpresiones.ModoReporte
Imports clsProcedures.clsProcedures
Imports System.Drawing.Printing


''' <summary>
''' The caller must set the public fields Documento, Folio, Editar and Cancelar before the form is
''' shown, because the Load handler reads them to choose between capturing a new document and
''' viewing a saved one.
''' </summary>
Public Class frmDoctoNeutro
    ''' <summary>
    ''' Document key, matched against Def_Doctos.CLAVE and Doctos_cab.Documento in every query on
    ''' this form.
    ''' </summary>
    Public Documento As String
    ''' <summary>
    ''' Used only in view mode, to find the header row in Doctos_cab. btnAceptar declares a local
    ''' Folio that hides this field.
    ''' </summary>
    Public Folio As Long
    ''' <summary>
    ''' True opens a saved document read-only. It also makes Grid_KeyDown and Grid_RowsAdded return
    ''' at once.
    ''' </summary>
    Public Editar As Boolean
    ''' <summary>
    ''' One-shot flag read by tmrPosicionar_Tick to open the editor on the target cell. The tick
    ''' clears it once it has positioned the cursor.
    ''' </summary>
    Private IniciarEdicion As Boolean = False
    ''' <summary>
    ''' Only decides whether btnCancelar is visible, in view mode and after an import.
    ''' </summary>
    Public Cancelar As Boolean
    ''' <summary>
    ''' Doctos_cab ID of the shown document, used to load its lines. btnImprimir looks it up again
    ''' from the folio.
    ''' </summary>
    Private ID As Long
    ''' <summary>
    ''' Renglon and Columna hold the target cell for the next tmrPosicionar tick. Columna also keeps
    ''' the last target, and cellTextBox_KeyDown compares it with the code column.
    ''' </summary>
    Private Renglon As Integer
    Private Columna As Integer
    ''' <summary>
    ''' Set to True at the end of a new-document load. Until then Grid_RowsAdded does not renumber,
    ''' so rows created while the grid is being built are not renumbered one by one.
    ''' </summary>
    Private PV As Boolean = False
    ''' <summary>
    ''' Suma means the document adds stock and Resta means it subtracts stock. Load, Importar and
    ''' btnCancelar derive them from Def_Doctos.AFECTA_INV, where 1 gives Suma.
    ''' </summary>
    Private Suma As Boolean
    Private Resta As Boolean
    ''' <summary>
    ''' Passed to clsMinv as CostoPromedio and UltimoCosto. They are read from Def_Doctos
    ''' COSTO_PROMEDIO and ULTIMO_COSTO in view and import mode.
    ''' </summary>
    Private AfectaCtoPromedio As Boolean
    Private AfectaUltCosto As Boolean

    ''' <summary>
    ''' Dispatches on the edited column. CANTIDAD rejects zero and treats long input as a product
    ''' code; on a row that is already filled it re-checks stock, otherwise it recalculates. CODIGO
    ''' looks up the product, fills the row, checks stock when subtracting and moves the cursor.
    ''' COSTO and %DESCTO recalculate and move to the next row's quantity. The labels BuscaCodigo
    ''' and CodigoSolo let the quantity branch reuse the lookup and stock-check code.
    ''' </summary>
    Private Sub Grid_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Codigo As String
        Dim Existencia As Double

        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then

            Try
                ' CDbl on an empty or non-numeric value throws, and the empty Catch then lets the
                ' handler go on to the next block.
                If CDbl(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    Mensaje.Mensaje("La cantidad no puede ser 0.", "", True, False, True)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    ' Setting CurrentCell from inside CellEndEdit is a reentrant call that the
                    ' DataGridView rejects. The move is therefore stored in Renglon and Columna
                    ' and done by tmrPosicionar after the event has finished; here it keeps the
                    ' cursor on the zero quantity.
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If

                'Capturaron codigo en lugar de cantidad

                If Len(CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) > 6 Then
                    ' Input whose text is longer than six characters is treated as a product code
                    ' entered in the quantity cell. For example, 1234567 becomes quantity 1 with
                    ' code 1234567, and control jumps to the product lookup.
                    Dim CodigoCapturado As String = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                    Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = CodigoCapturado
                    Codigo = CodigoCapturado
                    GoTo BuscaCodigo
                End If
            Catch ex As Exception            'Vale, no importa
            End Try


            Try
                'El código ya esta en el grid y ahora se modifico la cantidad
                If Len(Grid.Item(e.ColumnIndex, e.RowIndex).Value) > 0 Then
                    ' This applies when the quantity changes on a row that already has a
                    ' description. The stock is read again from Inventario and the product lookup
                    ' is skipped. Any non-empty quantity comes here, so 5 re-checks stock as 12 does.
                    If Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then

                        ' GoTo CodigoSolo keeps the description, cost and unit already in the row
                        ' and only refreshes the stock figure. If the read throws, the empty Catch
                        ' sends control on to Calculos instead.
                        Existencia = DameExistencia(Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value)
                        GoTo CodigoSolo
                    End If
                End If
            Catch ex As Exception            'Vale, no importa
            End Try

            ' Reached when the row has no description yet. The cursor moves one column right, and
            ' in the ColumnasGrid order that is from CANTIDAD (index 2) to CODIGO (index 3), so
            ' the code is entered after the quantity.
            Calculos(e.RowIndex)
            Renglon = e.RowIndex
            Columna = e.ColumnIndex + 1
            tmrPosicionar.Enabled = True

        ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then

            Codigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
            ' In VB a Nothing string compares equal to "", so a cleared code cell also leaves the
            ' row untouched.
            If Codigo = "" Then Exit Sub

            ' The code is stored in upper case in the cell, and that form is the one sent to the
            ' lookup.
            Codigo = Codigo.ToUpper()
            Grid.Item(e.ColumnIndex, e.RowIndex).Value = Codigo

' Reached both from a code edit and from the quantity-as-code case. In the second case
' e.ColumnIndex is the CANTIDAD column, so the error paths below return the cursor to the quantity
' cell rather than the code cell.
BuscaCodigo:
            Dim objConsulta As New clsConexiones.clsConexiones
            Dim objConn As New SqlConnection
            ' If no connection can be opened the handler returns silently and the row keeps
            ' whatever it had.
            If Not objConsulta.Conexion(objConn) Then Exit Sub

            Dim Row As DataRow

            ' A returned row whose first field is DBNull is treated as "code not found" by the
            ' check that follows.
            Row = objConsulta.BuscaCodigo(Codigo, "CODIGO, EXISTENCIA, DESCRIPCION, UMEDIDA, COSTO_PROM, TIPO", objConn)
            objConn.Close()

            ' For an unknown code the unit and description are cleared and the cost is set to 0.
            ' The line total is then recomputed, and the cursor goes back to the edited cell.
            If Row(0) Is DBNull.Value Then
                Mensaje.Mensaje("CODIGO DESCONOCIDO", "", False, False, True)
                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = 0
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                Columna = e.ColumnIndex
                tmrPosicionar.Enabled = True
                Exit Sub
            End If

            ' Products with TIPO "S" are rejected in the same way as unknown codes, with their own
            ' message.
            If Row!TIPO = "S" Then
                Mensaje.Mensaje("El código capturado no es de un producto inventariable.", "", False, False, True)
                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = 0
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                Columna = e.ColumnIndex
                tmrPosicionar.Enabled = True
                Exit Sub
            End If

            ' The code is rewritten with the value stored in the database. The cost comes from
            ' COSTO_PROM, the product's average cost.
            Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Row!CODIGO
            Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = Row!DESCRIPCION
            Dim Costo As Double = Row!COSTO_PROM
            Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = Costo
            Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = Row("UMEDIDA").ToString
            Existencia = Row!EXISTENCIA

' Stock is checked only for subtracting documents and only when the PermitirNegativos setting is
' off. For example, with stock 3 and quantity 5 the message is shown and the cursor returns to
' CANTIDAD. Calculos is not run, so TOTAL keeps its previous value.
CodigoSolo:
            'Checar existencia
            If Resta And Not PermitirNegativos Then

                Dim Cant As Double
                ' On the code path this is the quantity already typed in the row, because
                ' CellBeginEdit lets a code be entered only after a non-zero quantity.
                Cant = Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value

                If Cant > Existencia Then
                    Mensaje.Mensaje("La existencia (" & Existencia & ") es menor que la cantidad que se desea vender (" & Cant & ").", "", True, False, True)

                    Renglon = e.RowIndex
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If
            End If

            Calculos(e.RowIndex)

            ' Entry documents jump to COSTO and open its editor so the purchase cost can be typed.
            ' Exit documents go to the next row's quantity. When neither flag is set the cursor
            ' stays where it is.
            If Suma Then
                Renglon = e.RowIndex
                Columna = Grid.Columns("COSTO").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            ElseIf Resta Then
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            End If

            Row = Nothing

        ElseIf Grid.Columns(e.ColumnIndex).Name = "COSTO" Then

            ' After a cost is entered the line total is refreshed and the next row's quantity
            ' becomes current. tmrPosicionar skips the move when that row does not exist.
            Calculos(e.RowIndex)
            Renglon = e.RowIndex + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True

        ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
            ' Calculos always passes a discount of 0, so this branch only recalculates and moves
            ' on to the next row.
            Calculos(e.RowIndex)
            Renglon = e.RowIndex + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the EXISTENCIA of one code from Inventario, taken from the first field of the first
    ''' row of the query. If the connection fails the function returns 0, the default for Double. If
    ''' no row matches, the indexer throws and the caller's Try handles it.
    ''' </summary>
    Private Function DameExistencia(ByVal Codigo As String) As Double
        Dim DobleVistaConsulta As New clsConexiones.clsConexiones
        Dim objConn As New SqlConnection
        If Not DobleVistaConsulta.Conexion(objConn) Then Exit Function

        Dim Existencias As New DataTable
        ' Single quotes in the code are doubled, so a code containing ' still matches literally
        ' inside the SQL string.
        Existencias = DobleVistaConsulta.LeerSQL("Select existencia from Inventario where Codigo='" & Replace(Codigo, "'", "''") & "'", objConn)
        objConn.Close()

        DameExistencia = Existencias(0).Item(0)

        DobleVistaConsulta = Nothing
    End Function

    ''' <summary>
    ''' Decides in two stages whether an edit may begin, and each stage can only set Cancel. By
    ''' column: CANTIDAD and CODIGO are editable, COSTO only when Suma, and everything else is
    ''' refused. By row: from the second row on, a quantity needs the previous row to have a
    ''' quantity and a description, so lines are filled in order. A code needs this row's quantity
    ''' and the previous row's description. Cost needs this row's quantity and description.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim NombreColumna As String
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String


        NombreColumna = Grid.Columns(e.ColumnIndex).Name
        If NombreColumna = "CANTIDAD" Or NombreColumna = "CODIGO" Then
        ElseIf Suma = True Then
            If NombreColumna = "COSTO" Then
            Else
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If


        Dim CantidadIndex As Integer = Grid.Columns("CANTIDAD").Index
        Dim CodigoIndex As Integer = Grid.Columns("CODIGO").Index
        Dim DescripcionIndex As Integer = Grid.Columns("DESCRIPCION").Index
        Dim CostoIndex As Integer = Grid.Columns("COSTO").Index

        ' Row 0 has no previous row, so it uses its own values only.
        If e.RowIndex > 0 Then
            If Grid.Item(CantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(CantidadIndex, e.RowIndex).Value Is Nothing Then
                Cantidad = 0
            Else
                Cantidad = CDbl(Grid.Item(CantidadIndex, e.RowIndex).Value)
            End If

            If Grid.Item(CodigoIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(CodigoIndex, e.RowIndex).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = Grid.Item(CodigoIndex, e.RowIndex).Value
            End If

            If Grid.Item(CodigoIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(CodigoIndex, e.RowIndex).Value Is Nothing Then
                Descripcion = ""
            Else
                Descripcion = Grid.Item(DescripcionIndex, e.RowIndex).Value
            End If

            If NombreColumna = "CANTIDAD" Then
                ' For example, starting a quantity on row 3 while row 2 has no description is
                ' refused, because lines must be completed in order.
                If Grid.Item(CantidadIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(CantidadIndex, e.RowIndex - 1).Value Is Nothing Then
                    Cantidad = 0
                Else

                    Cantidad = CDbl(Grid.Item(CantidadIndex, e.RowIndex - 1).Value)
                End If
                If Grid.Item(CodigoIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(CodigoIndex, e.RowIndex - 1).Value Is Nothing Then
                    Codigo = ""
                Else
                    Codigo = Grid.Item(CodigoIndex, e.RowIndex - 1).Value
                End If
                If Grid.Item(DescripcionIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(DescripcionIndex, e.RowIndex - 1).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid.Item(DescripcionIndex, e.RowIndex - 1).Value
                End If
                If Cantidad = 0 Then
                    e.Cancel = True
                ElseIf Descripcion = "" Then
                    e.Cancel = True
                End If

            ElseIf NombreColumna = "CODIGO" Then
                If Grid.Item(CantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(CantidadIndex, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = CDbl(Grid.Item(CantidadIndex, e.RowIndex).Value)
                End If

                If Grid.Item(DescripcionIndex, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(DescripcionIndex, e.RowIndex - 1).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid.Item(DescripcionIndex, e.RowIndex - 1).Value
                End If

                If Descripcion = "" Or Cantidad = 0 Then
                    e.Cancel = True
                End If
            ElseIf NombreColumna = "COSTO" Then
                If Grid.Item(CantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(CantidadIndex, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = CDbl(Grid.Item(CantidadIndex, e.RowIndex).Value)
                End If

                If Grid.Item(DescripcionIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(DescripcionIndex, e.RowIndex).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid.Item(DescripcionIndex, e.RowIndex).Value
                End If
                If Descripcion = "" Or Cantidad = 0 Then
                    e.Cancel = True
                End If
            End If
        Else
            If NombreColumna = "CODIGO" Then

                ' On the first row a code may be typed only after a non-zero quantity. An empty
                ' cell holds Nothing, which converts to 0 here.
                Cantidad = Grid.Item(CantidadIndex, e.RowIndex).Value
                Codigo = Grid.Item(CodigoIndex, e.RowIndex).Value
                Descripcion = Grid.Item(DescripcionIndex, e.RowIndex).Value
                If Cantidad = 0 Then e.Cancel = True

            ElseIf NombreColumna = "COSTO" Or NombreColumna = "%DESCTO" Then


                If Grid.Item(CantidadIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(CantidadIndex, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = CDbl(Grid.Item(CantidadIndex, e.RowIndex).Value)
                End If

                If Grid.Item(CodigoIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(CodigoIndex, e.RowIndex).Value Is Nothing Then
                    Codigo = ""
                Else
                    Codigo = Grid.Item(CodigoIndex, e.RowIndex).Value
                End If
                If Grid.Item(DescripcionIndex, e.RowIndex).Value Is DBNull.Value Or Grid.Item(DescripcionIndex, e.RowIndex).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid.Item(DescripcionIndex, e.RowIndex).Value
                End If

                ' Cost on the first row needs both a quantity and a filled description, that is, a
                ' product already looked up.
                If Cantidad = 0 Or Descripcion = "" Then e.Cancel = True
            End If


        End If
    End Sub

    ''' <summary>
    ''' The DataGridView reuses its editing TextBox from one edit to the next. Removing the KeyPress
    ''' handler before adding it keeps exactly one subscription. The control is also kept in
    ''' cellTextBox for F2 handling, and the edited cell is drawn bold white on red.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        ' DirectCast is valid because every column created by ColumnasGrid is a text box column.
        Dim validar As TextBox = DirectCast(e.Control, TextBox)
        RemoveHandler validar.KeyPress, AddressOf Me.validar_Keypress
        AddHandler validar.KeyPress, AddressOf Me.validar_Keypress


        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        Dim txtCell As TextBox = DirectCast(e.Control, System.Windows.Forms.TextBox)

        Dim CurrentCellStyle As DataGridViewCellStyle = e.CellStyle
        With CurrentCellStyle

            ' Static keeps one Font for the form instead of creating a new one on every edit.
            Static Negrita As New Font(CurrentCellStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With


    End Sub

    ''' <summary>
    ''' WithEvents lets the form handle keys pressed inside the cell editor, which the grid's own
    ''' KeyDown does not see while a cell is being edited.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' F2 while editing a code opens the inventory search, seeded with the text typed so far. The
    ''' editor text is replaced by the result, which is "" when the search is not confirmed.
    ''' </summary>
    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        If e.KeyCode = Keys.F2 Then
            If Columna = Grid.Columns("CODIGO").Index Then
                Dim Texto As String = cellTextBox.Text
                cellTextBox.Text = HelpInventario(Texto)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the chosen code, or "" unless the current cell is in the code column and the search
    ''' was confirmed.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        HelpInventario = ""
        If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
            ' Tardio creates the search object from a type name. Mostrar, OK and Codigo are
            ' late-bound calls resolved at run time.
            Dim HelpInv As Object = Tardio("clsInventario.clsInventario")
            HelpInv.Mostrar(Buscar)
            If HelpInv.OK Then
                HelpInventario = HelpInv.Codigo
            End If

            HelpInv = Nothing
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Filters typing in the quantity editor only. Digits and Backspace pass, and a period passes
    ''' only if the text has none yet. VB binds And tighter than Or, so the period test stays
    ''' grouped; in "12." a second period is rejected.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim columnaActual As Integer = Grid.CurrentCell.ColumnIndex

        If columnaActual = Grid.Columns("CANTIDAD").Index Then
            Dim caracter As Char = e.KeyChar
            Dim txt As TextBox = DirectCast(sender, TextBox)
            If (Char.IsNumber(caracter)) Or (caracter = ChrW(Keys.Back)) Or (caracter = ".") And (txt.Text.Contains(".") = False) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' One row's values after empty cells have been turned into 0 or "".
    ''' </summary>
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Costo As Double
        Dim Cantidad As Double
        Dim Descripcion As String
    End Structure

    ''' <summary>
    ''' Reads quantity, cost, code and description for one row. Any cell that is Nothing or DBNull
    ''' is written back into the grid as 0 or "", so calling this also fills blank cells of that
    ''' row.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Datos As RenglonLLeno

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Datos.Cantidad = 0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Datos.Cantidad = 0
        Else
            Datos.Cantidad = CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
            Datos.Costo = 0
        ElseIf Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
            Datos.Costo = 0
        Else
            Datos.Costo = CDbl(Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Datos.Codigo = ""
        ElseIf Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Datos.Codigo = ""
        Else
            Datos.Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Datos.Descripcion = ""
        ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Datos.Descripcion = ""
        Else
            Datos.Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        Return Datos
    End Function

    ''' <summary>
    ''' Computes one line total through clsCalculos.CalculosPOS. Only cost and quantity are given
    ''' values; the discount is 0, and Iva and Ieps are never assigned, so they pass 0. The result
    ''' goes into TOTAL, and then every row is summed again.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)
        Dim DatosRenglon As RenglonLLeno
        DatosRenglon = Variables(Renglon)

        Dim Codigo As String = DatosRenglon.Codigo
        Dim Costo As Double = DatosRenglon.Costo
        Dim Cantidad As Double = DatosRenglon.Cantidad
        Dim Desct As Double = 0
        Dim Ieps As Double
        Dim Iva As Double

        Dim Calcula As New clsCalculos.clsCalculos
        With Calcula

            .Precio = Costo
            .Cantidad = Cantidad
            .PDesc = Desct
            .IVA = Iva
            .IEPS = Ieps
            Dim Resultado As clsCalculos.clsCalculos.Resultado
            Resultado = .CalculosPOS
            Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultado.Total
        End With

        Totales()
    End Sub

    ''' <summary>
    ''' Sums TOTAL over all rows, the new-row placeholder included, and skips rows whose TOTAL is
    ''' DBNull. Empty cells add 0 through Val. The unrounded sum is shown in txtTotal, and that is
    ''' the value saved in the header.
    ''' </summary>
    Private Sub Totales()
        Dim Total As Double
        Dim Cantidades As Double

        For X As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("TOTAL").Index, X).Value Is DBNull.Value Then
            Else
                Total = Total + Val(Grid.Item(Grid.Columns("TOTAL").Index, X).Value)
                Cantidades = Cantidades + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, X).Value)
            End If
        Next

        txtTotal.Valor = Total

        Total = System.Math.Round(Total, 2)


    End Sub

    ''' <summary>
    ''' Has no effect in view mode. F8 removes the current row when the grid has more than one row,
    ''' then renumbers and re-totals. F2 in the code column, outside the editor, opens the inventory
    ''' search and writes only the chosen code into the cell; this handler does no product lookup.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If Editar Then Exit Sub
        If e.KeyCode = Keys.F8 Then
            If Grid.Rows.Count > 1 Then
                Grid.Rows.Remove(Grid.CurrentRow)
                Numerar()
                Totales()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
                Dim HelpInv As Object = Tardio("clsInventario.clsInventario")
                HelpInv.Mostrar("")
                If HelpInv.OK Then
                    Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = HelpInv.Codigo
                End If

                HelpInv = Nothing
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes 1-based line numbers into column 0, which ColumnasGrid creates as RENGLON. For
    ''' example, after row 2 of 4 is removed the remaining rows show 1, 2, 3.
    ''' </summary>
    Private Sub Numerar()
        For X As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, X).Value = X + 1
        Next
    End Sub

    ''' <summary>
    ''' In capture mode, after PV is set, every added row renumbers the whole grid.
    ''' </summary>
    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        If Editar Then Exit Sub

        If PV Then
            Numerar()
        End If

    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the grid's error context, plus one message for each known context. For a
    ''' ConstraintException it marks the row and cell with error text and stops the exception from
    ''' being rethrown.
    ''' </summary>
    Private Sub Grid_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        MessageBox.Show("Error happened " & e.Context.ToString())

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

        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    ''' <summary>
    ''' Builds the capture grid in the order RENGLON, UMED, CANTIDAD, CODIGO, DESCRIPCION, COSTO,
    ''' TOTAL. Numerar and the quantity-to-code move in CellEndEdit depend on this order. CANTIDAD,
    ''' COSTO and TOTAL are typed Double, so non-numeric input fails parsing and raises DataError.
    ''' Programmatic sort mode stops header clicks from reordering the lines.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")

            Dim Texto As New DataGridViewTextBoxColumn

            ' NullValue only changes what an empty cell displays. Its Value stays Nothing, which
            ' is why the rest of the code tests for Nothing.
            Texto.DefaultCellStyle.NullValue = "0"
            Texto.HeaderText = "CANTIDAD"
            Texto.Name = "CANTIDAD"
            Texto.ValueType = Type.GetType("System.Double")
            .Columns.Add(Texto)
            .Columns.Add("CODIGO", "CODIGO")

            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim NumC As New DataGridViewTextBoxColumn
            NumC.DefaultCellStyle.NullValue = "0.00"
            NumC.HeaderText = "COSTO"
            NumC.Name = "COSTO"
            NumC.ValueType = Type.GetType("System.Double")
            .Columns.Add(NumC)

            Dim NumT As New DataGridViewTextBoxColumn
            NumT.DefaultCellStyle.Format = "N2"
            NumT.DefaultCellStyle.NullValue = "0.00"
            NumT.HeaderText = "TOTAL"
            NumT.Name = "TOTAL"
            NumT.ValueType = Type.GetType("System.Double")
            .Columns.Add(NumT)

            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35

            ' Saved widths can only be applied once the columns exist. Changing a width raises
            ' ColumnWidthChanged, which writes the same value back to the ini file.
            AjustaGrid()

            For Each Columna As DataGridViewColumn In .Columns
                Columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' This reads saved widths from ALMACEN.ini, section DATOS, keyed by column name. A missing key
    ''' gives -1 and the width is left as it is.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim Ancho As Integer
        Dim NombreColumna As String
        For A = 0 To Grid.Columns.Count - 1
            NombreColumna = Grid.Columns(A).Name
            Ancho = Val(ObtenerDatosIni(AppPath() & "\ALMACEN.ini", "DATOS", NombreColumna, "-1"))
            If Ancho <> -1 Then Grid.Columns(A).Width = Ancho
        Next

        With Grid
            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
    End Sub

    ''' <summary>
    ''' Opens a connection first, and if that fails the form stays empty. In capture mode it builds
    ''' the grid, sets date and user, reads the document definition, lists the warehouses and puts
    ''' the cursor on row 0's quantity. In view mode it locks the inputs, reads the saved header,
    ''' binds the saved lines, and enables cancellation according to Cancelar and the access check.
    ''' </summary>
    Private Sub frmESAlmacen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objConsulta As New clsConexiones.clsConexiones
        Dim objConn As New SqlConnection

        If Not objConsulta.Conexion(objConn) Then Exit Sub

        If Not Editar Then

            ColumnasGrid()

            txtFecha.Fecha = DameFecha()
            txtUsuario.Texto = Usuario

            Dim Dt As DataTable
            Dt = objConsulta.LeerSQL("Select * from Def_Doctos where CLAVE='" & Replace(Documento, "'", "''") & "'", objConn)

            ' Without a definition for Documento the document cannot be saved, so Aceptar is
            ' disabled.
            If Dt.Rows.Count = 0 Then
                MsgBox("No se encontro la configuración del documento " & Documento, MsgBoxStyle.Information)
                btnAceptar.Enabled = False
                objConn.Close()
                Exit Sub
            End If

            Dim Fila As DataRow = Dt(0)

            If Fila!AFECTA_INV = 1 Then
                Suma = True
                Resta = False
            Else
                Suma = False
                Resta = True
            End If

            Suma = False
            Resta = False

            picResta.Visible = Resta
            picSuma.Visible = Suma

            AfectaCtoPromedio = False
            AfectaUltCosto = False

            Me.Text = Fila("Concepto")

            ' Only the proposed folio. The number actually assigned comes from
            ' IncrementaFolioAtomico when the document is saved.
            txtFolio.Texto = Fila("Folio")
            Dt = New DataTable
            Dt = objConsulta.LeerSQL("Select Bodega from Bodegas order by Prioridad", objConn)
            For Each Fila In Dt.Rows
                cboBodega.Items.Add(Fila(0))
            Next
            ' The first warehouse by Prioridad is the default, and DropDownList allows only listed
            ' warehouses.
            cboBodega.SelectedIndex = 0
            cboBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

            ' The cursor starts on the first row's quantity once the form has finished loading.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            tmrPosicionar.Enabled = True
            Numerar()
            PV = True
            btnImportar.Enabled = True

        Else
            btnExcel.Enabled = False
            'Cargar Renglones
            Me.CancelButton = btnCerrar
            txtFecha.Enabled = False
            cboBodega.Enabled = False
            btnAceptar.Enabled = False
            btnImprimir.Enabled = True
            txtObservaciones.Enabled = False
            txtFolio.Enabled = False
            txtTotal.Enabled = False

            Dim Dt As DataTable
            Dt = objConsulta.LeerSQL("Select * from Def_Doctos where CLAVE='" & Replace(Documento, "'", "''") & "'", objConn)

            Dim Fila As DataRow = Dt(0)

            If Fila!AFECTA_INV = 1 Then
                Suma = True
                Resta = False
            Else
                Suma = False
                Resta = True
            End If

            ' These flags are needed here for cancelling, where they are passed to clsMinv again.
            AfectaCtoPromedio = Fila!COSTO_PROMEDIO
            AfectaUltCosto = Fila!ULTIMO_COSTO

            Dt = objConsulta.LeerSQL("Select * from Doctos_cab where Documento='" & Replace(Documento, "'", "''") & "' and folio=" & Folio, objConn)
            Fila = Dt(0)

            ' A status of C marks a document that has already been cancelled.
            If Fila!STATUS = "C" Then
                lblCancelado.Visible = True
            End If

            ID = Fila!ID
            txtFecha.Fecha = Fila!FECHA
            txtUsuario.Texto = Fila!USUARIO
            txtFolio.Texto = Fila!FOLIO
            txtTotal.Valor = Fila!TOTAL
            txtObservaciones.Text = Fila!OBSERVACIONES
            ' In view mode the combo holds only the document's stored warehouse.
            cboBodega.Items.Add(Fila!BODEGAORIGEN)
            cboBodega.SelectedIndex = 0

            ' The INNER JOIN with INVENTARIO supplies description and unit, so lines whose code is
            ' not in INVENTARIO are not shown. With no ColumnasGrid call, the grid columns come
            ' from these field names. CANTIDAD, CODIGO, COSTO and TOTAL keep the names btnCancelar
            ' reads.
            Dt = objConsulta.LeerSQL("SELECT     TOP (100) PERCENT dbo.DOCTOS_PART.NUM_PARTIDA AS [Renglon], dbo.INVENTARIO.UMEDIDA, dbo.DOCTOS_PART.CANTIDAD, dbo.DOCTOS_PART.CODIGO, " & _
                                " dbo.INVENTARIO.DESCRIPCION, dbo.DOCTOS_PART.COSTO, dbo.DOCTOS_PART.TOTAL " & _
                                " FROM         dbo.DOCTOS_PART INNER JOIN " & _
                                " dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                " WHERE(dbo.DOCTOS_PART.IDDOCTO = " & ID & ") ORDER BY dbo.DOCTOS_PART.NUM_PARTIDA", objConn)

            With Grid
                .DataSource = Dt
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            btnCancelar.Visible = Cancelar
            ' The button is enabled only when Acceso.Acceso returns True for this permission.
            btnCancelar.Enabled = Acceso.Acceso(544, False, "")

            btnExportar.Enabled = True
        End If

        objConn.Close()
        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White    'Background color of the grid cells.
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue 'Alternating grid rows are colored with this background.
        End With
    End Sub

    ''' <summary>
    ''' Disables itself first, so each request moves the cursor once. It does nothing when the
    ''' target row is past the end. For example, with 2 lines plus the placeholder (3 rows), a
    ''' target of row 2 is allowed and lands on the placeholder. On that early exit IniciarEdicion
    ''' stays set for the next request.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False

        If Grid.Rows.Count - 1 < Renglon Then Exit Sub
        Grid.CurrentCell = Grid.Item(Columna, Renglon)

        If IniciarEdicion Then
            Grid.BeginEdit(True)
        End If
        IniciarEdicion = False
    End Sub

    Private Sub Grid_RowHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Grid.RowHeaderMouseDoubleClick
        Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
    End Sub

    ''' <summary>
    ''' Asks for confirmation only while the document can still be saved, that is, while Aceptar is
    ''' enabled and visible.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        If btnAceptar.Enabled And btnAceptar.Visible Then
            If MsgBox("¿Deseas salir de la elaboración del documento?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        End If

        Me.Close()
    End Sub
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Checks that at least one row has a description, removes incomplete rows, and then saves in
    ''' one transaction. Stock is validated for exits, the folio is assigned, header and lines are
    ''' written and stock is moved, and all of it is committed or rolled back together. After
    ''' success the form is locked and printing, export and New are enabled.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim A As Integer = 0
        For A = 0 To Grid.Rows.Count - 1
            ' Exit For leaves A on the first described row. If none is found the loop ends with A
            ' equal to Rows.Count, for example 3 for three blank rows. A Nothing description
            ' compares as empty.
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, A).Value <> "" Then Exit For
        Next

        If A = Grid.Rows.Count Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If
        Dim Cantidad As Double, Codigo As String, Descripcion As String
        Dim C As Integer = 0
' Rows with quantity 0 or less, an empty code or an empty description are removed. After each
' removal the scan restarts from row 0, because RemoveAt shifts the later indexes. When present, the
' last row is the new-row placeholder and is never checked. For example, with 4 rows including the
' placeholder only indexes 0 to 2 are scanned.
Inicio:
        For C = 0 To Grid.Rows.Count - If(Grid.AllowUserToAddRows, 2, 1)
            ' A Nothing quantity becomes 0 on assignment, so such rows are dropped just like
            ' DBNull ones.
            If Grid.Item(Grid.Columns("CANTIDAD").Index, C).Value Is DBNull.Value Then
                Cantidad = 0
            Else
                Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, C).Value
            End If

            If Grid.Item(Grid.Columns("CODIGO").Index, C).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, C).Value
            End If

            If Grid.Item(Grid.Columns("DESCRIPCION").Index, C).Value Is Nothing Then
                Descripcion = ""
            Else
                Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, C).Value
            End If

            If Cantidad > 0 And Codigo.Length > 0 And Descripcion.Length > 0 Then
            Else
                Grid.Rows.RemoveAt(C)
                Grid.Refresh()
                GoTo Inicio
            End If

        Next

        Me.Cursor = Cursors.WaitCursor

        Dim objConsulta As New clsConexiones.clsConexiones
        Dim objConn As New SqlConnection
        If Not objConsulta.Conexion(objConn) Then Exit Sub

        Dim objTrans As SqlTransaction
        ' Every later atomic call receives objConn and objTrans, so the folio increment, document
        ' rows and stock movement commit or roll back as one unit.
        objTrans = objConn.BeginTransaction("COMPRA")

        ' The proposed folio is kept so it can be compared with the one assigned once the save
        ' succeeds.
        Dim Folio As Long = Val(Me.txtFolio.Texto)

        Try

            Dim Mnv As New clsMinv.clsMinv
            ' Each remaining line is queued in clsMinv with its code, quantity, cost, date, user,
            ' document, folio and warehouse, and the direction flags are passed along.
            Mnv.Inicializa(Suma, Resta)
            Mnv.CostoPromedio = AfectaCtoPromedio
            Mnv.UltimoCosto = AfectaUltCosto
            For C = 0 To Grid.Rows.Count - If(Grid.AllowUserToAddRows, 2, 1)
                Mnv.AddPartida("ES", Grid.Item(Grid.Columns("CODIGO").Index, C).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, C).Value, Grid.Item(Grid.Columns("COSTO").Index, C).Value, 0, Me.txtFecha.Fecha, "", "", Usuario, "", Me.Documento, Me.txtFolio.Texto, Suma, Resta, cboBodega.Text, "", False, "", 0)
            Next

            ' For exits, stock is validated inside the transaction before anything is written. A
            ' failure rolls back and leaves the form editable.
            If Resta And Not PermitirNegativos Then
                If Not Mnv.ValidaInventarioAtomica(objConn, objTrans) Then
                    objTrans.Rollback()
                    objConn.Close()
                    Exit Sub
                End If
            End If

            ' The returned folio can differ from the one on screen. It replaces the shown value
            ' and is used for the header and the stock movement.
            Dim Folio2 As Long = objConsulta.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.CodigosInternos, Me.Documento, CInt(Me.txtFolio.Texto), objConn, objTrans)
            Me.txtFolio.Texto = Folio2

            Dim Builder As New clsCrearTablas.clsCrearTablas
            Dim DtCabeza As DataTable = Builder.DoctosCabeza
            Dim Row As DataRow = DtCabeza.NewRow

            Row("FECHA") = txtFecha.Fecha
            Row("DOCUMENTO") = Documento
            Row("FOLIO") = txtFolio.Texto
            Row("USUARIO") = txtUsuario.Texto
            Row("STATUS") = "A"
            Row("TOTAL") = txtTotal.Valor
            Row("OBSERVACIONES") = txtObservaciones.Text
            Row("BODEGAORIGEN") = cboBodega.Text
            Row("BODEGADESTINO") = ""
            DtCabeza.Rows.Add(Row)

            Dim DtPartidas As DataTable = Builder.DoctosPart
            For C = 0 To Grid.Rows.Count - If(Grid.AllowUserToAddRows, 2, 1)
                Row = DtPartidas.NewRow
                Row("IDDOCTO") = 0
                ' Line numbers are taken from the grid position, so after removals they run from 1
                ' with no gaps.
                Row("NUM_PARTIDA") = C + 1
                Row("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, C).Value
                Row("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, C).Value
                Row("COSTO") = Grid.Item(Grid.Columns("COSTO").Index, C).Value
                Row("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, C).Value

                DtPartidas.Rows.Add(Row)
            Next

            Dim Doctos As New clsDocto.clsDocto

            Dim DoctoAtomico As Integer = Doctos.GrabaDoctoAtomico(DtCabeza, DtPartidas, "DOCTOS", objConn, objTrans)

            ' The stock movement follows the document direction: an entry for Suma, an exit for
            ' Resta.
            If Suma Then
                Mnv.EntradaAtomica(txtFecha.Fecha, Me.txtFolio.Texto, objConn, objTrans, False, False)
            ElseIf Resta Then
                Mnv.SalidaAtomica(txtFecha.Fecha, Me.txtFolio.Texto, objConn, objTrans, False, True, False)
            End If
            objTrans.Commit()
        Catch ex As Exception

            ' The rollback sits in its own Try, so even a failing rollback still closes the
            ' connection and shows the original error message.
            Try
                objTrans.Rollback()
                objConn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception

                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)

                objConn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        objConn.Close()
        Dim Auxiliar As String = ""
        ' The user is told when the saved folio differs from the one proposed when the save began.
        If Folio <> Val(Me.txtFolio.Texto) Then
            Auxiliar = "Por actualización el Folio a cambiado a " & Me.txtFolio.Texto
        End If

        Mensaje.Mensaje("Documento de almácen registrado con éxito.", Auxiliar, True, False, True)
        btnExcel.Enabled = False
        txtObservaciones.Enabled = False
        cboBodega.Enabled = False
        txtFecha.Enabled = False
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        btnNuevo.Enabled = True
        btnImportar.Enabled = False
        btnExportar.Enabled = True
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        Me.Cursor = Cursors.Default

        ' Runs only after a successful commit, because every failure path above has already
        ' exited.
        Dim Act As New clsProcedures.clsProcedures
        Act.EnviarExistenciasCloud()
        Act = Nothing

    End Sub

    ''' <summary>
    ''' Returns the form to capture mode for another document of the same type. It unbinds and
    ''' rebuilds the grid, re-enables inputs and proposes the next folio, for example 58 after 57.
    ''' Suma, Resta and the warehouse list are kept.
    ''' </summary>
    Private Sub Limpiar()
        btnAceptar.Enabled = True
        txtFecha.Enabled = True
        cboBodega.Enabled = True

        With Grid
            ' A bound grid does not allow Rows.Clear, so the DataSource is removed first.
            .DataSource = Nothing
            .Rows.Clear()
            ColumnasGrid()

            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        End With
        btnExcel.Enabled = True

        txtObservaciones.Enabled = True
        txtObservaciones.Text = ""
        txtTotal.Valor = 0
        txtFolio.Texto = Val(txtFolio.Texto) + 1
        txtFecha.Focus()

        btnNuevo.Enabled = False
        btnImprimir.Enabled = False

        btnImportar.Enabled = True
        btnExportar.Enabled = False


    End Sub

    ''' <summary>
    ''' This writes the header and the lines to \XML\Almacen.xml, with its schema, on the drive the
    ''' application runs from. GetPathRoot(AppPath()) gives the drive root, for example "C:\". The report is
    ''' then shown and the form closes.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' frmRuta chooses the print format, and cancelling it stops the print.
        RutaXML = "c:\xml\"
        Dim frmR As New frmRuta
        frmR.ShowDialog()
        If Not frmR.Ok Then
            frmR = Nothing
            Exit Sub
        End If

        Dim Formato As String = frmR.Formato

        frmR = Nothing

        Me.Cursor = Cursors.WaitCursor

        Dim objConsulta As New clsConexiones.clsConexiones
        Dim objConn As New SqlConnection
        If Not objConsulta.Conexion(objConn) Then Exit Sub

        Dim DtsCpte As New DataSet

        Dim ConsultaSql As String


        ' Header query for the current document and folio. A second SELECT for the lines is
        ' appended to it, separated by ";".
        ConsultaSql = "SELECT  ID, DOCUMENTO, FOLIO, HORA, FECHA, OBSERVACIONES, " & _
                           "TOTAL, STATUS, USUARIO, BODEGAORIGEN, BODEGADESTINO " & _
                            "FROM     dbo.DOCTOS_CAB WHERE  DOCUMENTO = '" & Replace(Documento, "'", "''") & "' AND FOLIO = " & txtFolio.Texto


        'Obtener IDDocto
        Dim Dt As New DataTable
        ' The ID is looked up from the folio because after a save the form holds only the folio.
        Dt = objConsulta.LeerSQL("SELECT ID FROM DOCTOS_CAB WHERE FOLIO = " & Me.txtFolio.Texto & " AND DOCUMENTO = '" & Replace(Me.Documento, "'", "''") & "'", objConn)
        Dim Fila As DataRow = Dt(0)
        Me.ID = Fila!ID
        Dt = Nothing
        'Fin obtener IDDocto


        ConsultaSql = ConsultaSql & ";SELECT     TOP (100) PERCENT dbo.DOCTOS_PART.IDDOCTO, dbo.DOCTOS_PART.NUM_PARTIDA, dbo.DOCTOS_PART.CODIGO, dbo.DOCTOS_PART.UMEDIDA, dbo.DOCTOS_PART.COSTO, " & _
                                         " dbo.DOCTOS_PART.CANTIDAD, dbo.DOCTOS_PART.TOTAL, dbo.DOCTOS_PART.OBSERVACIONES, dbo.INVENTARIO.DESCRIPCION " & _
                                        " FROM         dbo.DOCTOS_PART INNER JOIN " & _
                                       " dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                       " WHERE dbo.DOCTOS_PART.IDDOCTO = " & Me.ID & " ORDER BY dbo.DOCTOS_PART.IDDOCTO"

        ' One adapter runs both SELECTs and fills two tables in order: the header first, then the
        ' lines.
        Dim Adaptador As New SqlDataAdapter(ConsultaSql, objConn)
        Adaptador.Fill(DtsCpte)

        ' The tables are renamed CABEZA and PARTIDAS, and the written XML carries these names.
        ' Importar reads the same layout back by position.
        DtsCpte.Tables(0).TableName = "CABEZA"
        DtsCpte.Tables(1).TableName = "PARTIDAS"
        objConn.Close()

        Dim Auxiliar As String
        'Archivo.XML
        Auxiliar = AppPath()
        Auxiliar = System.IO.Path.GetPathRoot(AppPath()) & "XML\Almacen.xml"

        ' WriteSchema stores column types along with the data, so reading the file back keeps
        ' them.
        DtsCpte.WriteXml(Auxiliar, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default
        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Doctos
        Reporte.Titulo = ""
        Reporte.Periodo = ""
        Reporte.SeleccionFormato(Formato, Auxiliar)
        Reporte = Nothing

        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default. Inside one transaction it replays the saved
    ''' lines in the opposite direction and sets Doctos_cab STATUS to C. For example, cancelling a
    ''' document that added 10 units removes those 10 units, after first checking stock unless
    ''' PermitirNegativos is on.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        If MsgBox("¿Deseas cancelar el documento?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

        Dim objConsulta As New clsConexiones.clsConexiones
        Dim objConn As New SqlConnection
        If Not objConsulta.Conexion(objConn) Then Exit Sub

        Dim objTrans As SqlTransaction
        objTrans = objConn.BeginTransaction("COMPRA")

        'Destruir las partidas del docto
        Try
            Dim Conparts As New DataTable
            Dim Minv As New clsMinv.clsMinv
            ' Inverting both flags makes clsMinv run the reverse movement of the saved document.
            Minv.Inicializa(Not Suma, Not Resta)
            Minv.CostoPromedio = AfectaCtoPromedio
            Minv.UltimoCosto = AfectaUltCosto
            For C = 0 To Grid.Rows.Count - 1
                ' The loop stops at the first row with an empty quantity, since Len(Nothing) is 0.
                If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, C).Value) = 0 Then Exit For

                Minv.AddPartida("ES", Grid.Item(Grid.Columns("CODIGO").Index, C).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, C).Value, Grid.Item(Grid.Columns("COSTO").Index, C).Value, 0, txtFecha.Fecha, "", "", "", "", Documento, txtFolio.Texto, Suma, Resta, cboBodega.Text, "", True, "", 0)
            Next

            ' Reversing an entry takes stock out, so it is validated first, just as a normal exit
            ' is.
            If Not Resta And Not PermitirNegativos Then
                If Not Minv.ValidaInventarioAtomica(objConn, objTrans) Then
                    objTrans.Rollback()
                    objConn.Close()
                    Exit Sub
                End If
            End If

            ' An exit document is reversed with an entry, and an entry document with an exit.
            If Not Suma Then
                Minv.EntradaAtomica(CDate(Me.txtFecha.Fecha.ToString), txtFolio.Texto, objConn, objTrans, True, False)
            ElseIf Not Resta Then
                Minv.SalidaAtomica(CDate(Me.txtFecha.Fecha.ToString), Me.txtFolio.Texto, objConn, objTrans, True, False, False)
            End If

            objConsulta.EjecutaSQLAtomico("UPDATE DOCTOS_CAB SET STATUS='C' WHERE DOCUMENTO='" & Replace(Me.Documento, "'", "''") & "' AND FOLIO=" & CLng(Me.txtFolio.Texto), objConn, objTrans)

            objTrans.Commit()
        Catch ex As Exception

            Try
                objTrans.Rollback()
                objConn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception

                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)

                objConn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        objConn.Close()

        MsgBox("Documento cancelado con éxito.", MsgBoxStyle.Information)
        btnCancelar.Enabled = False

    End Sub

    ''' <summary>
    ''' Fills description, unit and, when BuscaCosto is set, the average cost for a row that already
    ''' holds a code, then recalculates totals. For an unknown code only the description is cleared.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaCosto As Boolean)

        Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value

        Dim objConsulta As New clsConexiones.clsConexiones
        Dim objConn As New SqlConnection
        If Not objConsulta.Conexion(objConn) Then Exit Sub

        Dim Row As DataRow

        Row = objConsulta.BuscaCodigo(Codigo, "DESCRIPCION, COSTO_PROM, UMEDIDA", objConn)
        objConn.Close()
        If Row(0) Is DBNull.Value Then
            MsgBox("Código desconocido")
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Exit Sub
        End If

        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Row("DESCRIPCION")
        If BuscaCosto Then Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = Row("COSTO_PROM").ToString
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Row("UMEDIDA").ToString

        Calculos(Renglon)
    End Sub

    ''' <summary>
    ''' Opens the Excel importer set to the warehouse document type, as a modal dialog.
    ''' </summary>
    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Dim frmE As New frmImportarExcel
        frmE.TipoDocto = frmImportarExcel.famCompras.Almacen
        frmE.ShowDialog()
        frmE = Nothing
    End Sub

    ''' <summary>
    ''' Every width change is saved to ALMACEN.ini under DATOS, keyed by column name. AjustaGrid and
    ''' the Resize handler read these values back.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\ALMACEN.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    ''' <summary>
    ''' Applies the saved widths again on each resize, in the same way as AjustaGrid.
    ''' </summary>
    Private Sub frmESAlmacen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim Ancho As Integer
        Dim NombreColumna As String
        For A = 0 To Grid.Columns.Count - 1
            NombreColumna = Grid.Columns(A).Name
            Ancho = Val(ObtenerDatosIni(AppPath() & "\ALMACEN.ini", "DATOS", NombreColumna, "-1"))
            If Ancho <> -1 Then Grid.Columns(A).Width = Ancho
        Next
    End Sub

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Dim Exporta As New clsExportar
        Exporta.Exportar(Documento, txtFolio.Texto)
        Exporta = Nothing
    End Sub

    ''' <summary>
    ''' An .Alm file is the XML written by btnImprimir. Cancelling the dialog leaves FileName empty,
    ''' so nothing is imported.
    ''' </summary>
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Dim DialogoAbrir As New OpenFileDialog
        With DialogoAbrir
            .Filter = "Importación de modelo documento Almácen (*.Alm)|*.Alm"
            .CheckFileExists = False
            .Title = "Selección del archivo"
            .ShowDialog()
            If .FileName <> "" Then
                Dim NombreArchivo As String
                NombreArchivo = .FileName
                Importar(NombreArchivo)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads a saved document as a model. The header comes from the first table and the lines from
    ''' the second, in the CABEZA/PARTIDAS layout written by btnImprimir. The flags come from
    ''' Def_Doctos, and the grid is rebuilt from the file's lines and made read-only. The reader
    ''' rejects DTDs and has no resolver, so it loads no external entities.
    ''' </summary>
    Private Sub Importar(ByVal Archivo As String)
        btnExcel.Visible = False
        Me.CancelButton = btnCerrar
        txtFolio.Enabled = False
        txtTotal.Enabled = False

        Dim DsModelo As New DataSet
        Dim AjustesLectura As New System.Xml.XmlReaderSettings
        AjustesLectura.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        AjustesLectura.XmlResolver = Nothing
        Using Lector As System.Xml.XmlReader = System.Xml.XmlReader.Create(Archivo, AjustesLectura)
            DsModelo.ReadXml(Lector)
        End Using

        Dim DtModeloCabeza As DataTable = DsModelo.Tables(0)
        Dim Fila As DataRow
        Dim DtModeloPartidas As DataTable = DsModelo.Tables(1)

        Dim objConsulta As New clsConexiones.clsConexiones
        Dim objConn As New SqlConnection

        If Not objConsulta.Conexion(objConn) Then Exit Sub

        Dim Dt As DataTable
        Dt = objConsulta.LeerSQL("Select * from Def_Doctos where CLAVE='" & Replace(Documento, "'", "''") & "'", objConn)

        Dim Row As DataRow = Dt(0)

        objConn.Close()

        If Row!AFECTA_INV = 1 Then
            Suma = True
            Resta = False
        Else
            Suma = False
            Resta = True
        End If

        AfectaCtoPromedio = Row("COSTO_PROMEDIO")
        AfectaUltCosto = Row("ULTIMO_COSTO")
        Me.Text = Row("Concepto")
        ' The folio from Def_Doctos is replaced a few lines below by the folio stored in the model
        ' file.
        txtFolio.Texto = Row("Folio")

        Row = DtModeloCabeza(0)

        ID = Row("ID")

        txtFecha.Fecha = Row("FECHA")
        txtUsuario.Texto = Row("USUARIO")
        txtFolio.Texto = Row("FOLIO")
        txtTotal.Valor = Row("TOTAL")
        txtObservaciones.Text = Row("OBSERVACIONES")
        cboBodega.Items.Add(Row("BODEGAORIGEN"))
        cboBodega.SelectedIndex = 0

        ' An untyped table holding only the columns the grid shows, renamed so that UMEDIDA
        ' becomes UMED.
        Dim DtGrid As DataTable
        DtGrid = New DataTable
        With DtGrid
            .Columns.Add("UMED")
            .Columns.Add("CANTIDAD")
            .Columns.Add("CODIGO")
            .Columns.Add("DESCRIPCION")
            .Columns.Add("COSTO")
            .Columns.Add("TOTAL")
        End With
        For Each Fila In DtModeloPartidas.Rows
            Row = DtGrid.NewRow
            Row("UMED") = Fila("UMEDIDA")
            Row("CANTIDAD") = Fila("CANTIDAD")
            Row("CODIGO") = Fila("CODIGO")
            Row("DESCRIPCION") = Fila("DESCRIPCION")
            Row("COSTO") = Fila("COSTO")
            Row("TOTAL") = Fila("TOTAL")
            DtGrid.Rows.Add(Row)
        Next

        With Grid
            .DataSource = Nothing
            ' Clearing the columns removes those built by ColumnasGrid, so the grid takes its
            ' columns from DtGrid.
            .Columns.Clear()
            .DataSource = DtGrid
            .Refresh()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        btnCancelar.Visible = Cancelar
        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White    'Background color of the grid cells.
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue 'Alternating grid rows are colored with this background.
        End With

        Mensaje.Mensaje("Documento modelo cargado con éxito.", "", True, False, True)
    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub tmrPres_Tick(sender As Object, e As EventArgs)

    End Sub


End Class
