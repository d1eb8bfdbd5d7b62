' Drives item entry in the point-of-sale grid. When a cell edit ends, the handler looks codes up
' in the database, including scale-label barcodes that carry a price or weight. It then fills the
' row, checks stock, can merge duplicate rows, and picks the next cell for the tmrPosicionar timer
' through the shared Renglon, Columna and IniciarEdicion fields. Function keys in the grid open
' lookups, price and discount dialogs, row deletion and note-level actions. Calculos and Totales
' are called after changes so row and note totals stay current, and cancelled lines can be logged
' to the CANCELADOS table.
Imports System.Data.SqlClient
Imports AyudaInventario

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for every finished cell edit and branches on the edited column's name. The cursor is
    ''' never moved directly here: Renglon, Columna and IniciarEdicion are set and tmrPosicionar is
    ''' enabled, so the move happens outside this event.
    ''' </summary>
    Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        ' While NoHacerNada is set, finished edits are ignored entirely.
        If NoHacerNada Then Exit Sub
        ' When Basculin is set, the value held in ValorRecibido replaces what was typed, the wait
        ' cursor is restored and the flag is cleared, so it applies to one edit only.
        If Basculin Then Grid.Item(e.ColumnIndex, e.RowIndex).Value = ValorRecibido : Cursor = Cursors.Default : Basculin = Nothing
        If TIPOCAJA = "COBROS" Then groupCobrador.Visible = True

        Dim Cantidad As Double
        Dim Existencia As Double
        Dim PrecioEtiqueta As Double
        Dim Precio As Double
        Dim Verifica As Boolean
        Dim HayTallayColor As Boolean
        Dim Talla As Boolean
        Dim Color As Boolean
        Dim Codigo As String
        Dim Articulo As String
        Dim sConex As String

        Dim strCodigo As String
        Dim strMaterial As String

        Dim Porcentaje As Double

        ' Read on each edit. When true, the lookup also fetches TALLA and COLOR, and the
        ' size/colour selection runs after a successful match.
        HayTallayColor = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", CStr(False)))

        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then

            Try
                ' A zero quantity leaves the row in place, refreshes totals and puts the cursor
                ' back on the same cell. A non-numeric value makes CDbl throw, and the empty Catch
                ' sends control on to the next block.
                If CDbl(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Totales()
                    Exit Sub
                ElseIf Len(CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) >= LongitudDigitos Then
                    If Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> "" Then
                        Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = CantidadOriginal
                        Exit Sub
                    End If
                    Articulo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                    Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Articulo
                    Codigo = Articulo
                    GoTo CONSULTAR
                End If
            Catch ex As Exception

            End Try
            Try
                ' On a filled row a new quantity skips the lookup: current stock comes from
                ' DameExistencia, and control jumps to ENEX for the stock check, grouping and
                ' recalculation.
                If Len(Grid.Item(e.ColumnIndex, e.RowIndex).Value) > 0 Then
                    If Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then

                        Existencia = DameExistencia(Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value)
                        GoTo ENEX
                    End If
                End If
            Catch ex As Exception

            End Try
            ' Reached when the row has no description or reading stock failed; the row is
            ' recalculated and editing opens in the column to the right.
            Calculos(e.RowIndex)

            IniciarEdicion = True
            Renglon = e.RowIndex
            Columna = e.ColumnIndex + 1
            tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
            Codigo = CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)

            ' Clearing the code of a filled row puts CodigoAnt back instead of leaving the row
            ' without a code.
            If Codigo = "" Then
                If Len(Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value) > 0 Then
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = CodigoAnt
                End If
                Totales()
                Exit Sub
            End If

            Codigo = UCase(Codigo)
            Grid.Item(e.ColumnIndex, e.RowIndex).Value = Codigo

            ' Verifica records that scale-label decoding was already tried, so the retry through
            ' CONSULTAR cannot loop. PrecioEtiqueta stays 0 unless a price label is decoded.
            Verifica = False
            PrecioEtiqueta = 0

' Also entered from the quantity column when a long value is treated as a code.
CONSULTAR:
            Dim dr As DataRow
            Dim Conex As New clsConexiones.clsConexiones
            Dim Sqlconn As New SqlClient.SqlConnection

            ' Without a connection the edit is dropped with no message.
            If Conex.Conexion(Sqlconn) = False Then
                Exit Sub
            End If
            sConex = ""
            If HayTallayColor Then
                sConex = ", TALLA, COLOR "
            End If
            ' The selected text of cboPrecio is used as a column name, so it must match a column
            ' returned by BuscaCodigo. TALLA and COLOR are appended only when configured.
            dr = Conex.BuscaCodigo(Codigo, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA," & cboPrecio.Text & ", TIPO " & sConex, Sqlconn)
            Sqlconn.Close()

            ' A DBNull first field means no item matched the code.
            If dr(0) Is System.DBNull.Value Then
                ' Only codes that start with the DIGITOSINICIALES prefix from Conf.ini are decoded
                ' as scale labels; any other code goes straight to the unknown-item path.
                If EtiquetaBascula = True And Verifica = False Then
                    ' validamos los digitos iniciales

                    Articulo = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOSINICIALES", "")
                    Dim C As String = Mid(Codigo, 1, Len(Articulo))

                    If C <> Articulo Then
                        GoTo SALTARSE
                    End If

                    ' CodigoI to CodigoF delimit the item number. The code is then cut to DigitoF
                    ' characters, and the value part runs from DigitoI to that end.
                    strCodigo = Mid(Codigo, CodigoI, CodigoF - CodigoI + 1)

                    Codigo = Mid(Codigo, 1, DigitoF)
                    strMaterial = Mid(Codigo, DigitoI)

                    ' A value part of 0 or 1 is not decoded. Otherwise Val drops leading zeros
                    ' from the item part, so "00123" becomes "123". With PrecioBascula the value
                    ' part is a price in hundredths ("01250" gives 12.50); without it, the value
                    ' part is a quantity in thousandths ("01250" gives 1.25). The lookup is then
                    ' retried once with the item number.
                    If Val(strMaterial) > 1 Then
                        Codigo = CStr(Val(strCodigo))
                        If PrecioBascula = True Then
                            PrecioEtiqueta = CDbl(strMaterial) / 100
                        ElseIf PrecioBascula = False Then
                            Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = Val(strMaterial) / 1000
                        End If

                        Verifica = True
                        GoTo CONSULTAR
                    End If
                End If
SALTARSE:
                ' Unknown item: warn, blank the item fields, recalculate and keep the cursor on
                ' the edited cell.
                Mensaje.Desconocido()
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
                ' ExisteColumna guards the optional EQUIVALENCIA column, which overrides the
                ' quantity when it is returned.
                If ExisteColumna("EQUIVALENCIA", dr) = True Then
                    'PONGO LO CAPTURADO EJ (32 TONS) Y ME LO PONE EN LA COLUMNA CANTIDAD (32)
                    Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = dr("EQUIVALENCIA")
                End If
                Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = dr("CODIGO")
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = dr("DESCRIPCION")
                Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = dr("P_IVA")
                Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = dr("P_IEPS")
                Grid.Item(Grid.Columns("POLITICA").Index, e.RowIndex).Value = dr("POLITICA")
                Grid.Item(Grid.Columns("TIPO").Index, e.RowIndex).Value = dr("TIPO")

                Precio = CDbl(dr(cboPrecio.Text).ToString)
                ' For a price label the quantity comes from the list price before any increment. A
                ' 12.50 label on a 25.00 item gives 0.5, rounded to three decimals.
                If PrecioEtiqueta > 0 Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = Math.Round(PrecioEtiqueta / Precio, 3)
                End If

                ' When active, PORCINC from PromosInc.ini raises the price shown by that
                ' percentage, so 25.00 with 10 becomes 27.50.
                If IncrementoPrecios() = True Then
                    Porcentaje = CDbl(ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "PORCINC", 0))
                    Precio = Precio * (1 + (Porcentaje / 100))
                End If

                Grid.Item(Grid.Columns("PRECIO").Index, e.RowIndex).Value = Precio

                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = dr("UMEDIDA").ToString
                Existencia = dr("EXISTENCIA")
' Shared stock check, also reached from a quantity change on a filled row. It applies only when
' inventory is affected and negatives are not allowed. Rows with TIPO "S" and AutoConversiones are
' exempt. A quantity above stock keeps the row and sends the cursor back to CANTIDAD.
ENEX:
                If GloCadaVenta = True Then
                    If gloAfectarInventario = True And gloPermitirNegativos = False And Grid.Item(Grid.Columns("TIPO").Index, e.RowIndex).Value <> "S" And AutoConversiones = False Then
                        Cantidad = CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value)
                        If Cantidad > Existencia Then
                            Mensaje.Mensaje("La existencia (" & Existencia & ") es menor que la cantidad que se desea vender (" & Cantidad & ").", "", True, False, True)
                            Renglon = e.RowIndex
                            Columna = Grid.Columns("CANTIDAD").Index
                            tmrPosicionar.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If

                ' When Agrupamelo merges the row, it has already recalculated and placed the
                ' cursor, so nothing more is done here.
                If Agrupar Then
                    If Agrupamelo(e.RowIndex) = True Then Exit Sub
                End If
                Calculos(e.RowIndex)

                ' The next cell depends on the note type: the price column when prices may be
                ' edited, the discount column when line discounts are captured, otherwise quantity
                ' on the next row. The first two cases leave Renglon at its current value.
                If TNotas(IDentificadorNota).MODIFICAR_PRECIOS = True Then
                    Columna = Grid.Columns("PRECIO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                ElseIf TNotas(IDentificadorNota).CapturarDesctoPartidas = True Then
                    Columna = Grid.Columns("%DESCTO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If

                ' dr is Nothing when control arrives through ENEX from the quantity column, so
                ' size and colour are asked for only after a fresh lookup. A code that already
                ' contains "-" is taken as already carrying its size/colour suffix.
                If HayTallayColor AndAlso dr IsNot Nothing Then

                    If InStr(Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value, "-") Then
                        GoTo NOHAY
                    End If

                    Talla = CBool(dr("TALLA"))
                    Color = CBool(dr("COLOR"))

                    ' Items with both size and colour use one dialog. Items with only one use the
                    ' other dialog, with Talla telling it which. The choice is appended to the
                    ' code as "-" plus StrTallaColor.
                    If Talla And Color Then
                        Dim Sele As New frmSeleccionTallayColor

                        Sele.Codigo = CStr(Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value)
                        Sele.ShowDialog()
                        Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value & "-" & Sele.StrTallaColor
                        Sele = Nothing

                    ElseIf Talla Or Color Then

                        Dim Sele As New frmSeleccionTallaColor

                        Sele.Talla = Talla
                        Sele.Codigo = CStr(Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value)
                        Sele.ShowDialog()
                        Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value & "-" & Sele.StrTallaColor
                        Sele = Nothing

                    End If

                Else
NOHAY:

                End If
            End If

        ElseIf Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then
            ' After a price edit the row is recalculated. The cursor then goes to the discount
            ' column if line discounts are captured, otherwise to the next row's quantity.
            Calculos(e.RowIndex)
            If TNotas(IDentificadorNota).CapturarDesctoPartidas = True Then
                Columna = Grid.Columns("%DESCTO").Index
                IniciarEdicion = True
                tmrPosicionar.Enabled = True
            Else
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            End If
        ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
            Calculos(e.RowIndex)
            Renglon = e.RowIndex + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Merges the row at aRenglon into another row with the same code. It adds the quantity there,
    ''' recalculates that row, removes aRenglon and puts the cursor back at the same index,
    ''' returning True when a merge happened. For example, 2 units on row 3 and 1 unit of the same
    ''' code on row 1 leaves 3 on row 1 and removes row 3.
    ''' </summary>
    Private Function Agrupamelo(ByVal aRenglon As Integer) As Boolean
        Dim Codigo As String
        Dim Cantidad As Double
        Dim Arti As String
        Dim I As Integer
        Agrupamelo = False

        ' Code and quantity come from the row at aRenglon; when that is 0 nothing is
        ' merged.
        If aRenglon = 0 Then Exit Function

        Codigo = Grid.Item(Grid.Columns("CODIGO").Index, aRenglon).Value
        Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, aRenglon).Value)

        For I = 0 To Grid.Rows.Count - 3
            If I <> aRenglon Then
                If Grid.Item(Grid.Columns("CODIGO").Index, I).Value Is System.DBNull.Value Then

                Else
                    Arti = CStr(Grid.Item(Grid.Columns("CODIGO").Index, I).Value)
                End If


                If Arti = Codigo Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value) + Cantidad
                    Calculos(I)
                    Grid.Rows.RemoveAt(aRenglon)
                    Columna = Grid.Columns("CANTIDAD").Index
                    Renglon = aRenglon
                    tmrPosicionar.Enabled = True
                    Agrupamelo = True
                    Exit Function
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Looking up a missing name in a DataColumnCollection returns Nothing rather than throwing,
    ''' which gives a simple presence test.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String, ByVal dr As DataRow) As Boolean
        If dr.Table.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Opens the inventory search seeded with Buscar only when the current cell is in CODIGO, and
    ''' returns the chosen code. In any other column, or when the search is cancelled, the result is
    ''' "".
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim Ayuda As clsAyudaInventario
        HelpInventario = ""

        If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
            Ayuda = New clsAyudaInventario
            Ayuda.TD = clsAyudaInventario.TipoDocto.Inventario
            Ayuda.Mostrar(Buscar, True)
            If Ayuda.Ok = True Then
                HelpInventario = Ayuda.Codigo
            End If
            Ayuda = Nothing
            Return HelpInventario
        End If
    End Function

    ''' <summary>
    ''' Lets the user set one row's price and discount through frmOtrosDesc after an access check.
    ''' The Renglon parameter hides the form field of the same name, so the cursor is placed
    ''' directly at the end rather than through tmrPosicionar.
    ''' </summary>
    Private Sub ActualizaPrecio(ByVal Renglon As Integer)
        Dim OtroDesc As frmOtrosDesc

        If Acceso.Acceso(664, False, "") = False Then Exit Sub

        ' On a row without a description, the previous row is used instead when there is one.
        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = "" Then
            If Renglon >= 1 Then
                Renglon = Renglon - 1

                If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value <> "" Then
                End If
            End If
        End If

        OtroDesc = New frmOtrosDesc
        OtroDesc.CapturaDescto = TNotas(IDentificadorNota).CapturarDesctoPartidas

        ' The list number is the seventh character of the selected price-list text, read with Val;
        ' a non-digit there gives 0.
        OtroDesc.ListaPrecio = Val(Mid(cboPrecio.Text, 7, 1))

        OtroDesc.Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value()

        OtroDesc.ShowDialog()
        If OtroDesc.Ok = True Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = OtroDesc.PDescto
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = OtroDesc.Precio
            Calculos(Renglon)
        End If
        ' Moves to the quantity cell of the row after the current one, capped at the last row, and
        ' starts editing there at once.
        Renglon = Math.Min(Grid.CurrentRow.Index + 1, Grid.Rows.Count - 1)
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.CurrentCell = Grid.Item(Columna, Renglon)
        Grid.Focus()
        Grid.BeginEdit(True)

    End Sub

    ''' <summary>
    ''' Keyboard commands for the grid. Shift+F9 and Shift+F12 are tested before plain F9 and F12,
    ''' since the plain branches would otherwise also catch the shifted keys.
    ''' </summary>
    Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid.KeyDown

        If e.KeyCode = Keys.F1 Then '1
            Verificador()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F7 Then
            Dim Ticket As New LibPrintTicketMatriz.Class1.CreaTicket
            Ticket.AbreCajon()

        ElseIf e.KeyCode = Keys.F2 Then '2
            'busca codigo
            If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
                ' F2 opens the search seeded with the current code and writes the chosen code into
                ' the cell; e.Handled is not set for this key.
                Dim Codigo As clsAyudaInventario

                Codigo = New clsAyudaInventario
                Codigo.TD = clsAyudaInventario.TipoDocto.Inventario
                Codigo.Mostrar(Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value, True)
                If Codigo.Ok = True Then
                    Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = Codigo.Codigo
                End If
                Codigo = Nothing
            End If
        ElseIf e.KeyCode = Keys.F3 Then '3 selecciona tipo de nota
            e.Handled = True

            ' The note type cannot be changed on a collections till.
            If TIPOCAJA = "COBROS" Then Exit Sub


            TipoNota()

        ElseIf e.KeyCode = Keys.F4 Then '4
            If TNotas(IDentificadorNota).MODIFICAR_PRECIOS = True Then
                If Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then
                    Dim C As String
                    Dim N As String
                    C = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    N = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    If N = "" Then Exit Sub
                    ' RengloPrecios remembers which row a price picked in gridPrecios belongs to.
                    ' If gridPrecios has no columns after loading, nothing is shown.
                    RengloPrecios = Grid.CurrentRow.Index
                    CargarPrecios(C)
                    If gridPrecios.Columns.Count = 0 Then Exit Sub

                    ' The cell rectangle is relative to the grid, so adding the grid's own
                    ' location places panelPrecios over the cell when both controls share a
                    ' container.
                    Dim r As Rectangle = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
                    panelPrecios.Location = New System.Drawing.Point(r.Location.X + Grid.Location.X, r.Location.Y + Grid.Location.Y)
                    panelPrecios.Visible = True
                    gridPrecios.Focus()
                    gridPrecios.CurrentCell = gridPrecios.Item(0, 0)
                End If
            End If
        ElseIf e.KeyCode = Keys.F5 Then
            e.Handled = True
            CambiazoUsuario()
        ElseIf e.KeyCode = Keys.F6 Then '6
            e.Handled = True
            ' The TA setting in Conf.ini chooses between TA and the ActualizaPrecio dialog.
            Dim qTA As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", CStr(False)))


            If qTA = True Then
                TA()
            Else
                ActualizaPrecio(Grid.CurrentCell.RowIndex)
            End If

        ElseIf e.KeyCode = Keys.F8 Then
            'Eliminar Renglon
            Try
                ' F8 removes the current row only when it holds an item and EliminarPartida
                ' approves. Rows are then renumbered and totals recomputed. Any error, such as an
                ' index outside the grid, is swallowed.
                If Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value = "" Then
                    Exit Sub
                End If

                If EliminarPartida() = False Then Exit Sub
                If Grid.Rows.Count > 1 Then
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Numerar()
                    Totales()

                    Columna = Grid.Columns("CANTIDAD").Index
                    Grid.CurrentCell = Grid.Item(Columna, Renglon)
                End If

            Catch ex As Exception

            End Try

        ElseIf e.Shift And e.KeyCode = Keys.F9 Then
            e.Handled = True
            NotaACredito()
        ElseIf e.Shift And e.KeyCode = Keys.F12 Then
            e.Handled = True
            ' Withdrawals require Retiros and are not offered on a sales-only till.
            If Retiros = False Then Exit Sub
            If TIPOCAJA = "VENTAS" Then Exit Sub
            Dim Retiro As New frmAutoretiro
            Retiro.Show()
            Retiro = Nothing
        ElseIf e.KeyCode = Keys.F9 Then '9
            e.Handled = True
            TerminaNota()
        ElseIf e.KeyCode = Keys.F11 Then '11
            e.Handled = True
            GrabarAbierta()

        ElseIf e.KeyCode = Keys.F12 Then
            e.Handled = True
            MostrarAbiertas()

        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter on a row without a description finishes the note through TerminaNota. On an
            ' item row it moves to the next row's quantity, whichever column is current.
            If Grid.Columns("CANTIDAD").Index = Grid.CurrentCell.ColumnIndex Then
                If Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value = "" Then
                    e.Handled = True
                    TerminaNota()
                Else
                    Renglon = Grid.CurrentRow.Index + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If
            ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value = "" Then
                e.Handled = True
                TerminaNota()
            Else
                Renglon = Grid.CurrentRow.Index + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Logs one cancelled line with the date as yyyyMMdd, the time as HH:mm:ss, the till and the
    ''' user, plus a total of Cantidad times Precio (2 at 15.50 gives 31.00). Null strings are
    ''' stored as "".
    ''' </summary>
    Private Sub RegistroCancelados(ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Precio As Double)
        Dim Q As String
        Dim Conex As New clsConexiones.clsConexiones
        Dim Sqlconn As New SqlClient.SqlConnection
        Dim Fecha As String
        Dim Hora As String

        Conex.Conexion(Sqlconn)

        Fecha = Format(Date.Now, "yyyyMMdd")
        Hora = Now.ToString("HH:mm:ss")


        Q = "INSERT INTO CANCELADOS (FECHA, HORA, CAJA, USUARIO, CODIGO, DESCRIPCION, CANTIDAD, PRECIO, TOTAL) VALUES (@FECHA, @HORA, @CAJA, @USUARIO, @CODIGO, @DESCRIPCION, @CANTIDAD, @PRECIO, @TOTAL)"

        ' The Finally closes the connection even when the insert throws; the exception still
        ' reaches the caller.
        Try
        Using Cmd As New SqlCommand(Q, Sqlconn)
            Cmd.Parameters.AddWithValue("@FECHA", Fecha)
            Cmd.Parameters.AddWithValue("@HORA", Hora)
            Cmd.Parameters.AddWithValue("@CAJA", If(txtCaja.Texto, ""))
            Cmd.Parameters.AddWithValue("@USUARIO", If(txtUsuario.Texto, ""))
            Cmd.Parameters.AddWithValue("@CODIGO", If(Codigo, ""))
            Cmd.Parameters.AddWithValue("@DESCRIPCION", If(Descripcion, ""))
            Cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
            Cmd.Parameters.AddWithValue("@PRECIO", Precio)
            Cmd.Parameters.AddWithValue("@TOTAL", Cantidad * Precio)
            Cmd.ExecuteNonQuery()
        End Using
        Finally
            Sqlconn.Close()
        End Try
    End Sub

End Class
