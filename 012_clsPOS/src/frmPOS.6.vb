' Controls editing of the sale lines in Grid: which cells may enter edit mode, which keys the
' editing box accepts, the function-key shortcuts typed while editing, and a price list shown over
' the current cell. Grid_EditingControlShowing connects the shared editing TextBox to
' validar_Keypress and to cellTextBox, whose handlers catch the shortcuts. F4 on a price cell
' stores the row's code in strCodigoPrecios, disables Grid and starts tmrPosicionarPrecios. That
' timer's tick loads the eight Inventario prices through CargarPrecios and places panelPrecios
' over the cell. Permissions come from the flags of TNotas(IDentificadorNota), and Inventario is
' queried with the code spliced into SQL after its single quotes are doubled.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports clsConexiones

Imports clsCalculos.DataGridView

Imports clsProcedures
Imports System.Math

Imports clsAccesos.clsPermisosH1

Imports clsTermica80
Imports clsMinv
Imports clsMensaje
Imports clsFiltroVistas.clsFiltro


Imports clsInventario
Imports clsAccesos
Imports clsCxC
Imports clsIngresos
Imports clsClientes
Imports System.Drawing.Drawing2D
Imports clsCFDI
Imports clsDocto.clsDocumentosElectronicos
Imports AyudaInventario
Imports AyudaClientes
Imports clsCalculos
Imports AyudaProveedores
Imports clsLotes
Imports clsProveedores
Imports clsCxP

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides whether a sale-line cell may enter edit mode by setting e.Cancel. The code only ever
    ''' sets it to True, so the permission check at the top and the row checks below can only add
    ''' refusals. EditarPartida acts as a further gate for lines that already hold a code or
    ''' description, and a False result cancels the edit. Any exception ends the checks silently and
    ''' leaves e.Cancel as already set.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        PV = True

        Dim Existencia As Double

        Dim Codigo, Descripcion As String

        Dim ColIndxCANTIDAD As Integer, ColIndxCODIGO As Integer, ColIndxDESCRIPCION As Integer, _
            ColIndxPRECIO As Integer, _
            ColIndxDESCTO As Integer

        Dim ColumnaColocada As String

        Try
            ColumnaColocada = Grid.Columns.Item(e.ColumnIndex).Name
            ' CANTIDAD and CODIGO are always open. %DESCTO is open only when the note allows
            ' per-line discounts, and PRECIO only when it allows price changes. Cancelling here
            ' does not skip the checks below.
            If Not (ColumnaColocada = "CANTIDAD" Or ColumnaColocada = "CODIGO") Then
                If Not (TNotas(IDentificadorNota).CapturarDesctoPartidas And ColumnaColocada = "%DESCTO") Then
                    If Not (TNotas(IDentificadorNota).MODIFICAR_PRECIOS And ColumnaColocada = "PRECIO") Then
                        e.Cancel = True
                    End If
                End If
            End If


            ' Columns are found by name, so the checks hold whatever order the columns appear in.
            ColIndxCANTIDAD = Grid.Columns.Item("CANTIDAD").Index
            ColIndxCODIGO = Grid.Columns.Item("CODIGO").Index
            ColIndxDESCRIPCION = Grid.Columns.Item("DESCRIPCION").Index
            ColIndxPRECIO = Grid.Columns.Item("PRECIO").Index
            ColIndxDESCTO = Grid.Columns.Item("%DESCTO").Index

            ' Rows after the first also look at the row above, so a line can be started only once
            ' the previous one is complete. The first row has no such rule.
            If e.RowIndex > 0 Then

                ' A missing cell value counts as a zero quantity or as empty text.
                If Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is Nothing Then
                    Existencia = 0
                Else
                    Existencia = Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value
                End If

                If Grid.Item(ColIndxCODIGO, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxCODIGO, e.RowIndex).Value Is Nothing Then
                    Codigo = ""
                Else
                    Codigo = Grid.Item(ColIndxCODIGO, e.RowIndex).Value
                End If

                If Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value
                End If


                ' A quantity may be edited only if the previous row has a nonzero quantity and a
                ' description. For example, row 3 is refused while row 2 still shows quantity 0.
                If Grid.Columns.Item(e.ColumnIndex).Name = "CANTIDAD" Then
                    If Grid.Item(ColIndxCANTIDAD, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColIndxCANTIDAD, e.RowIndex - 1).Value Is Nothing Then
                        Existencia = 0
                    Else
                        Existencia = Grid.Item(ColIndxCANTIDAD, e.RowIndex - 1).Value
                    End If

                    If Grid.Item(ColIndxCODIGO, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColIndxCODIGO, e.RowIndex - 1).Value Is Nothing Then
                        Codigo = ""
                    Else
                        Codigo = Grid.Item(ColIndxCODIGO, e.RowIndex - 1).Value
                    End If

                    If Grid.Item(ColIndxDESCRIPCION, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColIndxDESCRIPCION, e.RowIndex - 1).Value Is Nothing Then
                        Descripcion = ""
                    Else
                        Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex - 1).Value
                    End If

                    If Existencia = 0 Then
                        e.Cancel = True
                    Else
                        If Descripcion = "" Then
                            e.Cancel = True
                        End If
                    End If
                    ' Codigo and Descripcion switch back from the previous row's values to the
                    ' edited row's own values.
                    Codigo = Grid.Item(ColIndxCODIGO, e.RowIndex).Value
                    Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value


                    ' The quantity and code as they stand before the edit are kept in
                    ' CantidadOriginal and CodigoOriginal.
                    CantidadOriginal = Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value
                    CodigoOriginal = Codigo

                    ' Only a line that is already filled goes through EditarPartida; a blank new
                    ' line skips it.
                    If Len(Codigo) > 0 And Len(Descripcion) > 0 Then
                        If Not EditarPartida() Then e.Cancel = True
                    End If

                ElseIf Grid.Columns.Item(e.ColumnIndex).Name = "CODIGO" Then
                    ' CodigoAnt keeps the code the cell held before this edit.
                    CodigoAnt = Grid.Item(ColIndxCODIGO, e.RowIndex).Value

                    If Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is Nothing Then
                        Existencia = 0
                    Else
                        Existencia = Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value
                    End If

                    ' The description comes from the previous row while the quantity comes from
                    ' this row. So the code cell stays locked while this row's quantity is zero or
                    ' the row above has no description.
                    If Grid.Item(ColIndxDESCRIPCION, e.RowIndex - 1).Value Is DBNull.Value Or Grid.Item(ColIndxDESCRIPCION, e.RowIndex - 1).Value Is Nothing Then
                        Descripcion = ""
                    Else
                        Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex - 1).Value
                    End If


                    ' Codigo still holds this row's code, read before the column checks.
                    If Len(Codigo) > 0 And Len(Descripcion) > 0 Then
                        If Not EditarPartida() Then e.Cancel = True
                    End If

                    If Descripcion = "" Or Existencia = 0 Then
                        e.Cancel = True
                    End If

                ElseIf Grid.Columns.Item(e.ColumnIndex).Name = "PRECIO" Or Grid.Columns.Item(e.ColumnIndex).Name = "%DESCTO" Then
                    ' Price and discount can only be changed on a line that already has a quantity
                    ' and a description.
                    If Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is Nothing Then
                        Existencia = 0
                    Else
                        Existencia = Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value
                    End If

                    If Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value Is Nothing Then
                        Descripcion = ""
                    Else
                        Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value
                    End If

                    If Descripcion = "" Or Existencia = 0 Then
                        e.Cancel = True
                    End If
                End If

            Else
                ' First row: values are read straight from the row with no previous-row rule, and
                ' only a row with a description is passed to EditarPartida.
                If Grid.Columns.Item(e.ColumnIndex).Name = "CODIGO" Then
                    Existencia = Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value
                    Codigo = Grid.Item(ColIndxCODIGO, e.RowIndex).Value
                    Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value
                    CodigoAnt = Grid.Item(ColIndxCODIGO, e.RowIndex).Value

                    Codigo = Grid.Item(ColIndxCODIGO, e.RowIndex).Value
                    Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value

                    If Len(Descripcion) > 0 Then
                        If Not EditarPartida() Then e.Cancel = True
                    End If
                ElseIf Grid.Columns.Item(e.ColumnIndex).Name = "PRECIO" Or Grid.Columns.Item(e.ColumnIndex).Name = "%DESCTO" Then
                    If Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value Is Nothing Then
                        Existencia = 0
                    Else
                        Existencia = Grid.Item(ColIndxCANTIDAD, e.RowIndex).Value
                    End If

                    If Grid.Item(ColIndxCODIGO, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxCODIGO, e.RowIndex).Value Is Nothing Then
                        Codigo = ""
                    Else
                        Codigo = Grid.Item(ColIndxCODIGO, e.RowIndex).Value
                    End If

                    If Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value Is DBNull.Value Or Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value Is Nothing Then
                        Descripcion = ""
                    Else
                        Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value
                    End If

                    If Existencia = 0 Or Descripcion = "" Then
                        e.Cancel = True
                    End If
                ElseIf Grid.Columns.Item(e.ColumnIndex).Name = "CANTIDAD" Then
                    Codigo = Grid.Item(ColIndxCODIGO, e.RowIndex).Value
                    Descripcion = Grid.Item(ColIndxDESCRIPCION, e.RowIndex).Value

                    If Len(Descripcion) > 0 Then
                        If Not EditarPartida() Then e.Cancel = True
                    End If
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills gridPrecios with a single column holding Precio1 through Precio8 of the given code,
    ''' one price per row in that order, so row 0 is Precio1. The connection is closed before the
    ''' grid is touched.
    ''' </summary>
    Private Sub CargarPrecios(ByVal Codigo As String)
        Dim clsConexion As New clsConexiones.clsConexiones

        Dim Conn As SqlConnection
        Dim dtPrecios As New DataTable
        Conn = New SqlConnection

        clsConexion.Conexion(Conn)

        dtPrecios = clsConexion.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5, Precio6, Precio7, Precio8 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", Conn)
        Conn.Close()

        With gridPrecios
            Dim dr As DataRow
            ' A code not found in Inventario leaves the price grid empty.
            If dtPrecios.Rows.Count = 0 Then .Columns.Clear() : Exit Sub
            dr = dtPrecios.Rows(0)

            ' Both columns and rows are cleared, so a second lookup replaces the earlier list
            ' instead of adding to it.
            .Columns.Clear()
            .Rows.Clear()

            .Columns.Add("Precio", "Precio")

            .Rows.Add(dr(0))
            .Rows.Add(dr(1))
            .Rows.Add(dr(2))
            .Rows.Add(dr(3))
            .Rows.Add(dr(4))
            .Rows.Add(dr(5))
            .Rows.Add(dr(6))
            .Rows.Add(dr(7))

            .Refresh()
            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' A typed apostrophe becomes a hyphen, so a single quote typed by the user never reaches the
    ''' cell text.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cellTextBox.KeyPress
        Select Case e.KeyChar
            Case "'"
                e.KeyChar = "-"
        End Select
    End Sub


    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cellTextBox.KeyDown
        Dim ColumnaD As Integer
        Dim Codigo As String
        Dim m As LibPrintTicketMatriz.Class1.CreaTicket
        ' Mono gives the form no KeyPreview of the edit box's keys: its shifted and F11/F12 shortcuts are passed on here.
        If e.Shift Or e.KeyCode = Keys.F11 Or e.KeyCode = Keys.F12 Then frmPOS_KeyDown(Me, e) : Exit Sub
        ' F2 in the code column replaces the typed text with what HelpInventario returns, and that
        ' call receives the partial text as its input.
        If e.KeyCode = Keys.F2 Then
            ColumnaD = Grid.CurrentCell.ColumnIndex
            If ColumnaD = Grid.Columns.Item("CODIGO").Index Then
                Codigo = cellTextBox.Text
                cellTextBox.Text = HelpInventario(Codigo)
            End If

        ElseIf e.KeyCode = Keys.F4 Then
            If TNotas(IDentificadorNota).MODIFICAR_PRECIOS Then
                If Grid.Columns.Item("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then

                    ' Code and description are stored for tmrPosicionarPrecios_Tick. A line with
                    ' no description gets no price list.
                    strCodigoPrecios = Grid.Item(Grid.Columns.Item("CODIGO").Index, Grid.CurrentRow.Index).Value
                    strDescripcionPrecios = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Grid.CurrentRow.Index).Value

                    If strDescripcionPrecios = "" Then
                        Exit Sub
                    End If

                    ' The price list is opened later, from tmrPosicionarPrecios_Tick, outside this
                    ' key event. Grid is disabled in the meantime.
                    tmrPosicionar.Enabled = False
                    tmrPosicionarPrecios.Enabled = True

                    Grid.Enabled = False

                End If
            End If

        ElseIf e.KeyCode = Keys.F9 Then
            ' Setting e.Handled keeps the key from reaching the editing box.
            e.Handled = True
            TerminaNota()
        ElseIf e.KeyCode = Keys.F1 Then
            Verificador()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F7 Then
            ' F7 builds a new CreaTicket on each press and calls its AbreCajon.
            m = New LibPrintTicketMatriz.Class1.CreaTicket
            m.AbreCajon()
        End If
    End Sub

    ''' <summary>
    ''' Runs once per F4 press because both timers are stopped on entry. RengloPrecios records the
    ''' Grid row the list was opened for.
    ''' </summary>
    Private Sub tmrPosicionarPrecios_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionarPrecios.Tick
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        RengloPrecios = Grid.CurrentRow.Index
        CargarPrecios(strCodigoPrecios)
        ' When the code has no Inventario row, CargarPrecios leaves no columns and the panel is
        ' not shown.
        If gridPrecios.Columns.Count = 0 Then Exit Sub

        Dim rectCelda As Rectangle
        ' The cell rectangle is measured relative to Grid, so Grid.Location is added to express it
        ' in the coordinates Grid.Location uses. For example, a cell at (120, 40) in a grid at
        ' (10, 80) puts the panel at (130, 120).
        rectCelda = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
        panelPrecios.Location = New Point(rectCelda.Location.X + Grid.Location.X, rectCelda.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True
        gridPrecios.Focus()
        ' The first row, Precio1, starts selected.
        gridPrecios.CurrentCell = gridPrecios(0, 0)

    End Sub

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        ' The editing control is reused between edits, so the handler is removed before being
        ' added; this keeps it from firing twice per key. Removing a handler that is not attached
        ' does nothing.
        Dim tb = DirectCast(e.Control, TextBox)
        RemoveHandler tb.KeyPress, AddressOf validar_Keypress
        AddHandler tb.KeyPress, AddressOf validar_Keypress

        ' Assigning cellTextBox attaches its KeyPress and KeyDown handlers to the current editing
        ' box.
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim tx = DirectCast(e.Control, TextBox)
        Dim estilo = e.CellStyle
        With estilo
            ' Because the font is Static, it is built on the first call only, so later changes to
            ' TamFuente or to the grid font do not reach it.
            Static Negrita As New Font(.Font.FontFamily, TamFuente, FontStyle.Bold)
            .Font = Negrita
            ' The highlight colour is read from Tema.ini on every edit as a signed ARGB integer,
            ' with CStr(-47872) passed as the fallback argument.
            .BackColor = Color.FromArgb(CLng(ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORSELECCION", CStr(-47872))))
            .ForeColor = Color.White
        End With

    End Sub

    ''' <summary>
    ''' Filters keys typed into the editing box by column. Quantity accepts digits, backspace and a
    ''' single decimal point; price accepts nothing unless PrecioPOS is set; other columns are left
    ''' alone.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keychar As Char
        Dim txt As TextBox
        Dim ColumnaD As Integer

        ColumnaD = Grid.CurrentCell.ColumnIndex
        If ColumnaD = Grid.Columns.Item("CANTIDAD").Index Then
            keychar = e.KeyChar
            txt = DirectCast(sender, TextBox)
            Select Case keychar

                Case "*"
                    ' '*' is let through only when Bascula is on. It shows the wait cursor, reads
                    ' the port through LeerPuerto and enables tmrBascula.
                    If Bascula Then
                        e.Handled = False
                        Me.Cursor = Cursors.WaitCursor
                        LeerPuerto()
                        tmrBascula.Enabled = True
                    Else
                        e.Handled = True
                    End If
                Case Else
                    ' A second point is refused: with '2.5' already typed, a further '.' is marked
                    ' handled and dropped. Char.IsNumber also admits non-ASCII numeric characters.
                    If Not (Char.IsNumber(keychar) Or keychar = ControlChars.Back Or (keychar = "." And Not txt.Text.Contains("."))) Then
                        e.Handled = True
                    End If
            End Select
        ElseIf ColumnaD = Grid.Columns.Item("PRECIO").Index Then
            If Not PrecioPOS Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the existencia column of the first matching Inventario row; Tipo is fetched but not
    ''' read. If no connection can be opened, it returns 0, the Double default.
    ''' </summary>
    Private Function DameExistencia(ByVal Codigo As String) As Double
        Dim clsConexion As New clsConexiones.clsConexiones
        Dim dtExistencia As New DataTable
        Dim Conn As New SqlConnection

        If Not clsConexion.Conexion(Conn) Then
            Exit Function
        End If

        Try
            dtExistencia = clsConexion.LeerSQL("Select existencia,Tipo from Inventario where Codigo='" & Replace(Codigo, "'", "''") & "'", Conn)

            ' A code with no matching row makes this read fail. The exception then leaves the
            ' function after Finally closes the connection.
            DameExistencia = dtExistencia(0).Item(0)
        Finally
            Conn.Close()
        End Try

    End Function


End Class
