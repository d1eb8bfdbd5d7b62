' Manages the line-item grid of a delivery-note form: it adjusts quantities, deletes rows, edits
' prices and discounts, exports the rows, and imports open lines from quotations or orders. Most
' quantity, price and discount changes pass the row index to Calculos, which reads normalized cell
' values through Variables, writes PRECIO_NETO and TOTAL back into the row, and by default calls
' Totales. Cells are addressed by column name (CANTIDAD, PRECIO, %DESCTO, %IVA, %IEPS, CODIGO,
' DESCRIPCION, POLITICA), so the grid must define those columns. Form fields such as
' PrimeroCantidad, Editar, Renglon, CantidadOriginal and strTipo are shared between these
' handlers.
Imports System.Data.SqlClient

Partial Public Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F4, Add and Subtract act only when the code box is empty after ActualizaDato, so a code
    ''' being typed takes priority over quantity shortcuts; F4 works on the current row while Add
    ''' and Subtract work on the last row.
    ''' </summary>
    Private Sub txtCodigo_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyPush
        Select Case e.KeyCode
            Case Keys.F1

            Case Keys.F4
                ' 20-DICIEMBRE-2012        ¿Afecta al PRECIO?
                '                          Razon: Afecta al Cambiar Cantidad y Calcula Subtotales
                e.Handled = True
                ' With no rows CurrentCell is Nothing, so the handler returns before any row is
                ' read.
                If Me.Grid.Rows.Count = 0 Then Exit Sub

                txtCodigo.ActualizaDato()
                If Len(txtCodigo.Texto) > 0 Then Exit Sub


                Dim ultimoRenglon As Integer = Grid.Rows.Count - 1
                Dim posicionCantidad As Integer = Grid.Columns("CANTIDAD").Index
                Dim cantidadActual As Double = Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value
                ' The dialog is seeded with the current row's description, quantity and price; the
                ' row is only changed when it reports Ok.
                Dim frmC As New frmCantidad
                frmC.Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentCell.RowIndex).Value

                frmC.Cantidad = CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value)
                frmC.Precio = CDbl(Grid.Item(Grid.Columns("PRECIO").Index, Grid.CurrentCell.RowIndex).Value)
                frmC.ShowDialog()

                If frmC.Ok Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value = frmC.Cantidad
                    ' Calculos already totals with its default argument, so the footer is
                    ' refreshed once it returns.
                    Calculos(Grid.CurrentCell.RowIndex)
                    Totales()
                End If

            Case Keys.F6

            Case Keys.F9
                ' Marking the key handled stops the text box from also processing F9 before Pagar
                ' runs.
                e.Handled = True
                Pagar()

            ' Up hands focus to the grid and selects its last row, so browsing starts from the
            ' most recent line.
            Case Keys.Up

                '16-MARZO-2013        ¿Afecta al PRECIO?
                '                     Razon: Solo es para recorrer las filas, no calcula
                If Grid.Rows.Count > 0 Then
                    Grid.Focus()
                    Grid.Rows(Grid.Rows.Count - 1).Selected = True
                End If

            Case Keys.Add
                ' Handled is set first, so the key is consumed even when the checks below return
                ' early.
                e.Handled = True
                If Me.Grid.Rows.Count = 0 Then Exit Sub

                txtCodigo.ActualizaDato()
                If Len(txtCodigo.Texto) > 0 Then Exit Sub

                Dim ultimoRenglon As Integer = Grid.Rows.Count - 1
                Dim posicionCantidad As Integer = Grid.Columns("CANTIDAD").Index
                ' Adds one unit to the last row, for example 3 becomes 4, then recalculates that
                ' row and its totals.
                Grid.Item(posicionCantidad, ultimoRenglon).Value += 1
                Calculos(ultimoRenglon)
                Mensajito("Añadido a ultima partida")
                ' Starts the one-shot timer that clears the code box on its next tick.
                tmrLimpiar.Enabled = True

            Case Keys.Subtract
                If Me.Grid.Rows.Count = 0 Then Exit Sub

                txtCodigo.ActualizaDato()
                If Len(txtCodigo.Texto) > 0 Then Exit Sub

                Dim ultimoRenglon As Integer = Grid.Rows.Count - 1
                Dim posicionCantidad As Integer = Grid.Columns("CANTIDAD").Index
                ' Quantity never goes below 1 here: a row at 1 stays unchanged, and removing it
                ' takes F8 or Delete in the grid.
                If Grid.Item(posicionCantidad, ultimoRenglon).Value > 1 Then
                    Grid.Item(posicionCantidad, ultimoRenglon).Value -= 1
                    Calculos(ultimoRenglon)
                    Mensajito("Restado a ultima partida")
                End If
                ' The timer is enabled even when no decrement happened, so the code box is still
                ' cleared.
                tmrLimpiar.Enabled = True
            Case Keys.F2
                ' Ctrl+F2 only beeps; F2 without Control does nothing.
                If e.Modifiers = Keys.Control Then Beep()

        End Select
    End Sub

    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus
        ' The highlight frame sits 8 pixels left of and 23 pixels above the code box and is hidden
        ' again when the box loses focus.
        Borde.Width = 124
        Borde.Location() = New Point(txtCodigo.Left - 8, txtCodigo.Top - 23)
        Borde.Visible = True
    End Sub

    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        Borde.Visible = False
    End Sub
    Private Sub txtFecha_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.Load
        ' Sending TAB when the date control loads moves focus on to the next control.
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        ' Every addition renumbers the whole grid so the sequence stays continuous.
        Numerar()
    End Sub
    ''' <summary>
    ''' Writes a 1-based sequence into column 0; with three rows they become 1, 2, 3, and after the
    ''' middle row is removed the rest become 1, 2.
    ''' </summary>
    Private Sub Numerar()
        For r As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, r).Value = r + 1
        Next
    End Sub
    Private Sub tmrLimpiar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLimpiar.Tick
        ' Disabling first makes the timer fire only once per enable.
        tmrLimpiar.Enabled = False
        txtCodigo.Texto = ""
    End Sub

    ''' <summary>
    ''' Reads one row into a RenglonLLeno; each Nothing or DBNull cell is replaced in the grid by 0
    ''' or an empty string, so later direct reads of that cell see a value instead of null.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
#Region "Variables"
        Dim pdesc As Double
        Dim pieps As Double
        Dim piva As Double
        Dim CODIGO As String
        Dim Descripcion As String
        Dim Cantidad As Double
        Dim Precio As Double

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            ' Val reads only the leading numeric part with a period as decimal separator: "12abc"
            ' gives 12, "abc" gives 0 and "1,5" gives 1.
            Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        ElseIf Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            pdesc = 0
        ElseIf Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            pdesc = 0
        Else
            pdesc = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            CODIGO = ""
        ElseIf Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            CODIGO = ""
        Else
            ' Code and description are taken as-is without Val, since they are text.
            CODIGO = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            piva = 0
        ElseIf Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            piva = 0
        Else
            piva = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            pieps = 0
        ElseIf Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            pieps = 0
        Else
            pieps = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If
#End Region
        Variables.Cantidad = Cantidad
        Variables.Codigo = CODIGO
        Variables.PDescto = pdesc
        Variables.Precio = Precio
        Variables.PIEPS = pieps
        Variables.PIVA = piva
        Variables.Descripcion = Descripcion
    End Function
    ''' <summary>
    ''' Pass Totalizar False to recalculate a row without recomputing totals, for example when
    ''' several rows change and Totales is called once afterwards.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer, Optional ByVal Totalizar As Boolean = True)
        Dim RL As RenglonLLeno = Variables(Renglon)
        Dim CODIGO As String = RL.Codigo
        Dim Precio As Double = RL.Precio
        Dim cantidad As Double = RL.Cantidad
        Dim pdesc As Double = RL.PDescto
        Dim piva As Double = RL.PIVA
        Dim pieps As Double = RL.PIEPS

        ' The row values go to clsCalculos, whose Total is written to the TOTAL cell.
        Dim C As New clsCalculos.clsCalculos
        Dim Resul As clsCalculos.clsCalculos.Resultado

        C.Precio = Precio
        C.Cantidad = cantidad
        C.PDesc = pdesc
        C.IVA = piva
        C.IEPS = pieps
        Resul = C.CalculosPOS

        ' Net price is computed here, not by clsCalculos: price 200 with 15 percent discount gives
        ' (85 / 100) * 200 = 170.00, rounded to two decimals.
        Dim PRECIO_NETO As Double = ((100 - pdesc) / 100) * Precio
        PRECIO_NETO = Math.Round(PRECIO_NETO, 2)

        Grid.Item(Grid.Columns("PRECIO_NETO").Index, Renglon).Value = Math.Round(PRECIO_NETO, 2)
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resul.Total

        If Totalizar Then Totales()
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        ' Enter is consumed so the grid does not move to the next row; focus returns to the
        ' quantity box or the code box depending on PrimeroCantidad.
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
        End If

    End Sub

    Private Sub Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        ' While Editar is True, none of the grid shortcuts below run.
        If Editar Then Exit Sub


        If e.KeyCode = Keys.F4 Then
            If Grid.Rows.Count > 0 Then
                ' Unlike the code box's F4, this one uses CurrentRow, so it works on whichever row
                ' is selected in the grid.
                Dim CantRenglon As Double = Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value
                Dim frmC As New frmCantidad
                frmC.Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                frmC.Cantidad = CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value)
                frmC.Precio = CDbl(Grid.Item(Grid.Columns("PRECIO").Index, Grid.CurrentRow.Index).Value)
                frmC.ShowDialog()

                If frmC.Ok Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = frmC.Cantidad
                    Dim Codigo As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    ' Calculos totals with its default argument, so the footer follows the new
                    ' quantity.
                    Calculos(Grid.CurrentRow.Index)

                End If
            End If
        ElseIf e.KeyCode = Keys.F8 Then
            Try
                If Grid.Rows.Count > 0 Then
                    ' Rows whose POLITICA is "X" or "K" cannot be removed with F8 or Delete.
                    If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then Exit Sub
                    Dim Codigo As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    ' After removal the numbering is rebuilt, Renglon is lowered by one and totals
                    ' are recomputed; any exception in this sequence is swallowed without a
                    ' message.
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Numerar()
                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Totales()
                End If
            Catch ex As Exception

            End Try
        ElseIf e.KeyCode = Keys.Delete Then
            Try
                If Grid.Rows.Count > 0 Then
                    If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then Exit Sub
                    Dim Codigo As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Numerar()
                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Totales()
                    ' Delete also returns focus to the entry box, while F8 leaves focus in the
                    ' grid.
                    If PrimeroCantidad = True Then
                        txtCantidad.Enfoca()
                    Else
                        txtCodigo.Enfoca()
                    End If
                End If
            Catch ex As Exception

            End Try


        ElseIf e.KeyCode = Keys.Add Then
            If Grid.Rows.Count > 0 Then
                ' Val turns an empty cell into 0, so the first Add on such a row gives 1.
                Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) + 1
                Dim Layaway As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                Calculos(Grid.CurrentRow.Index)
                Totales()

            End If

        ElseIf e.KeyCode = Keys.Subtract Then
            If Grid.Rows.Count > 0 Then
                ' Same floor as in the code box: only quantities above 1 are reduced.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value > 1 Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - 1
                    Dim Layaway As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    Calculos(Grid.CurrentRow.Index)
                    Totales()
                End If
            End If
        End If

    End Sub
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        ' PV is set on every edit attempt, including ones cancelled below.
        PV = True
        Try
            Select Case Grid.Columns(e.ColumnIndex).Name

                ' Only quantity, price and discount are editable; editing any other column is
                ' cancelled.
                Case "CANTIDAD", "PRECIO", "%DESCTO"
                Case Else
                    e.Cancel = True
                    ' The row's quantity is stored in CantidadOriginal only when an edit is
                    ' refused.
                    CantidadOriginal = Grid.Item("CANTIDAD", e.RowIndex).Value
            End Select
        Catch ex As Exception

        End Try


    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Layaway As String
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "PRECIO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
            ' After an edit of one of the three editable columns, the row is recalculated and
            ' totals are refreshed.
            Calculos(e.RowIndex)
            If CantidadOriginal > Grid.Item("CANTIDAD", Grid.CurrentCell.RowIndex).Value Then Layaway = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
        End If
    End Sub
    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        ' After the credit-days field, focus goes to the salesperson box when it is shown and
        ' enabled, otherwise to the code box.
        If txtVendedor.Visible And txtVendedor.Enabled = True Then
            txtVendedor.Focus()
        Else
            txtCodigo.Enfoca()
        End If

    End Sub

    Private Sub txtDiasCredito_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load
    End Sub

    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        ' Builds a typed table with one row per grid row, renaming %IVA to P_IVA and PRECIO to
        ' COSTO_PRECIO, and passes it to clsExportar.Exportar2.
        Dim DT As New DataTable
        DT.Columns.Add("CODIGO")
        DT.Columns.Add("DESCRIPCION")
        Dim CANTIDAD As New DataColumn("CANTIDAD")
        CANTIDAD.DataType = Type.GetType("System.Double")
        CANTIDAD.DefaultValue = 0
        DT.Columns.Add(CANTIDAD)

        Dim P_IVA As New DataColumn("P_IVA")
        ' P_IVA is an integer column, unlike the two Double columns.
        P_IVA.DataType = Type.GetType("System.Int32")
        P_IVA.DefaultValue = 0
        DT.Columns.Add(P_IVA)


        Dim COSTO_PRECIO As New DataColumn("COSTO_PRECIO")
        COSTO_PRECIO.DataType = Type.GetType("System.Double")
        COSTO_PRECIO.DefaultValue = 0
        DT.Columns.Add(COSTO_PRECIO)

        For r As Integer = 0 To Grid.Rows.Count - 1
            Dim DtR As DataRow = DT.NewRow
            DtR("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, r).Value
            DtR("DESCRIPCION") = Grid.Item(Grid.Columns("DESCRIPCION").Index, r).Value
            DtR("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value
            DtR("P_IVA") = Grid.Item(Grid.Columns("%IVA").Index, r).Value
            DtR("COSTO_PRECIO") = Grid.Item(Grid.Columns("PRECIO").Index, r).Value
            DT.Rows.Add(DtR)
        Next

        Dim Exportador As New clsExportar
        Exportador.Exportar2(DT)
        Exportador = Nothing

    End Sub

    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' Only the second entry of the list shows the reference field; any other choice hides it
        ' and clears its text so a stale reference is not kept.
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If

    End Sub

    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        ' A customer name is required before the reference picker opens.
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtNombreCliente.Focus()
            Exit Sub
        End If

        ' The picker is told this is a delivery note and given the current customer; its selected
        ' IDs are read only when it reports Ok.
        Dim R As New frmReferencias
        R.Remision = True
        R.Cliente = txtCliente.Texto
        R.txtNombreCliente.Texto = txtNombreCliente.Texto
        R.ShowDialog()

        If R.Ok Then
            Dim TD As String = R.strID

            If Len(TD) = 0 Then Exit Sub

            ' Each comma-separated part must parse as a Long after trimming, and one bad part
            ' cancels the whole import: " 12, 7" becomes "12,7", while "12,a" or "12," makes the
            ' handler return.
            Dim IDs As New List(Of String)
            For Each Parte As String In TD.Split(","c)
                Dim Valor As Long
                If Not Long.TryParse(Trim(Parte), Valor) Then Exit Sub
                IDs.Add(Valor.ToString())
            Next
            ' The IN list is rebuilt from parsed numbers only, so it holds just digits and commas.
            TD = String.Join(",", IDs)

            Dim C As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            ' If the connection cannot be opened the import ends silently.
            If Not C.Conexion(cnn) Then
                Exit Sub
            End If
            Dim DT As New DataTable
            Try
            ' The grid's Tag and strTipo record which letter was chosen; a letter other than "C"
            ' or "P" leaves DT empty, and it is still passed to LLenaGrid.
            Grid.Tag = R.TD
            If R.TD = "C" Then
                strTipo = "C"
                ' Only lines not yet fully linked are returned, and CANTIDAD is the remainder: 10
                ' quoted with 4 linked gives 6, and a line with 10 linked is skipped. Columns are
                ' aliased to the grid's names (PRECIO, %DESCTO, %IVA, %IEPS).
                DT = C.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],   dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,   dbo.COTIZACIONES_PART.TOTAL,  dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO,  dbo.COTIZACIONES_CAB.TXTLIBRE1 FROM  dbo.COTIZACIONES_CAB INNER JOIN  dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.COTIZACIONES_CAB.ID IN(" & TD & ")  AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", cnn)

                ' The customer name is read from the first returned row, when there is one. Only
                ' quotations replace the name, because the orders
                ' query does not select TXTLIBRE1.
                If DT.Rows.Count > 0 Then txtNombreCliente.Texto = DT(0)("TXTLIBRE1")
            ElseIf R.TD = "P" Then
                strTipo = "P"
                ' Order lines use the same remaining-quantity rule and aliases as quotations.
                DT = C.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS AS [CANTIDAD], dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.PEDIDOS_PART.PRECIO_LISTA AS [PRECIO], dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS],   dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.PEDIDOS_PART.IVA, dbo.PEDIDOS_PART.IEPS,   dbo.PEDIDOS_PART.TOTAL,  dbo.PEDIDOS_PART.ID as [ID], dbo.PEDIDOS_PART.ENLAZADOS, dbo.PEDIDOS_PART.TIPO_PROCTO  FROM   dbo.PEDIDOS_CAB INNER JOIN  dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.PEDIDOS_CAB.ID IN (" & TD & ")  AND dbo.PEDIDOS_PART.ENLAZADOS<dbo.PEDIDOS_PART.CANTIDAD", cnn)
            End If
            ' LLenaGrid receives the rows together with the document letter.
            LLenaGrid(DT, R.TD)

            R = Nothing
            Finally
                ' The connection is closed even if the query or the grid fill throws.
                cnn.Close()
            End Try
        End If
    End Sub

End Class
