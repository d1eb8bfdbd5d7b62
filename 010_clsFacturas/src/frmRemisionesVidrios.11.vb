' Drives the glass-trade delivery note window. It sets up a new note, decides which cells may be
' edited, looks up products, recalculates lines when an edit ends and then moves the cursor. The
' handlers do not place the cursor themselves. Instead they set Renglon and Columna and enable
' tmrPosicionar, whose tick sets the current cell once. Grid_CellBeginEdit gates edits first by
' column and permissions, then by what the current and previous rows hold, so lines are filled top
' to bottom. Lines can also come from quotes or orders picked in frmReferencias, loaded with only
' their quantity not yet linked.
Imports System.Data.SqlClient

''' <summary>
''' The window, grid and key handlers of the glass-trade delivery note: opening a new note, the end of a line's
''' edit (a glass line's height and width recalculate it too), moving the cursor, F2/F4/F8/F3, the linked
''' elaboration and its reference documents, printing and starting anew. The same routines as the delivery
''' note form's (frmRemisiones); Grid_CellBeginEdit and tmrPosicionar_Tick are the glass-trade invoice's
''' (frmFacturasVidrios).
''' </summary>
Partial Public Class frmRemisionesVidrios

    Private Sub frmRemisionesVidrios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the ABAJO and PAPER flags from Conf.ini; a missing key falls back to False.
        VenderAbajo = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False))
        Paper = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False))
        txtUsuario.Texto = GlobalUsuario

        With cboPrecio.Items
            .Add("PRECIO1")
            .Add("PRECIO2")
            .Add("PRECIO3")
            .Add("PRECIO4")
            .Add("PRECIO5")
            .Add("PRECIO6")
            .Add("PRECIO7")
            .Add("PRECIO8")
        End With
        ' Setting index 0 raises cboElaboracion_SelectedIndexChanged, which hides and clears the
        ' reference document.
        cboElaboracion.SelectedIndex = 0

        ' Each promotion array is reset to a single element.
        ReDim PromoCabeza(0)
        ReDim PromoPart(0)
        ReDim PromoDescto(0)
        ReDim PromoPrecio(0)
        ReDim PromoKitt(0)

        ' Only a new note builds the grids here, picks the first price list, sets the current date
        ' and loads the configuration.
        If Not Editar Then
            ColumnasGrid()
            ColumnasGridDescuento()
            cboPrecio.SelectedIndex = 0
            txtFecha.Fecha = DameFecha()
            ' The cursor's target is CANTIDAD on the first row. The timer places it once the form
            ' has finished loading.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            PV = True
            CargarConf()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles the end of an edit according to its column. Any exception is shown as a message
    ''' instead of escaping the grid event.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Try
            ' After a quantity is entered, the cursor goes to CODIGO on the same row.
            If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
                Calculos(e.RowIndex)
                Totales()
                Renglon = e.RowIndex
                Columna = Grid.Columns("CODIGO").Index
                tmrPosicionar.Enabled = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
                ' An empty code stops here and leaves the row as it was.
                If Len(CStr(Grid(e.ColumnIndex, e.RowIndex).Value)) = 0 Then Exit Sub
                Grid(e.ColumnIndex, e.RowIndex).Value = CStr(Grid(e.ColumnIndex, e.RowIndex).Value).ToUpper
                ' A code entered before any quantity gets a quantity of 1; only a cell holding
                ' Nothing is filled.
                If Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value Is Nothing Then Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = 1
                ' The product is looked up as the invoice form does: description, taxes, unit, type and the
                ' price of the chosen list.
                Dim Conex As New clsConexiones.clsConexiones
                Dim Conexion As New SqlConnection
                If Conex.Conexion(Conexion) = False Then Exit Sub
                ' The selected list's name, for example PRECIO3, is read as a column of the
                ' product, so the price comes from that list. The row is read in full before the
                ' connection is closed on the next line.
                Dim reg As DataRow = Conex.BuscaCodigo(CStr(Grid(e.ColumnIndex, e.RowIndex).Value), "CODIGO, DESCRIPCION, P_IVA, P_IEPS, UMEDIDA, TIPO, " & cboPrecio.Text, Conexion)
                Conexion.Close()
                ' A DBNull first field marks an unknown code. Blanking the description also keeps
                ' the next row's CANTIDAD and CODIGO locked by the checks in Grid_CellBeginEdit.
                If reg(0) Is DBNull.Value Then
                    Mensaje.Mensaje("Código desconocido", "", True, False, True)
                    Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                    Exit Sub
                End If
                Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = reg("DESCRIPCION")
                Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = reg("P_IVA")
                Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = reg("P_IEPS")
                Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = reg("UMEDIDA").ToString
                Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = reg("TIPO")
                Grid(Grid.Columns("PRECIO").Index, e.RowIndex).Value = CDbl(reg(cboPrecio.Text))
                ' Height, width and meters start at 0, as in the glass invoice's lines: a glass line ("V", "T") takes
                ' them next, and every line saves them.
                For Each Medida As String In New String() {"ALTO", "ANCHO", "MTS"}
                    If Grid(Grid.Columns(Medida).Index, e.RowIndex).Value Is Nothing Then Grid(Grid.Columns(Medida).Index, e.RowIndex).Value = 0.0
                Next
                Calculos(e.RowIndex)
                Totales()
                ' The cursor moves to the next row's quantity. If that row does not exist yet, the
                ' timer tick does nothing.
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "PRECIO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Or Grid.Columns(e.ColumnIndex).Name = "ALTO" Or Grid.Columns(e.ColumnIndex).Name = "ANCHO" Then
                Calculos(e.RowIndex)
                Totales()
            End If
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' One-shot: the timer turns itself off first. With 3 rows, a Renglon of 3 is past the last
    ''' index (2), so the tick just returns. IniciarEdicion opens the editor for this one move only
    ''' and is then cleared.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick

        tmrPosicionar.Enabled = False

        If Grid.Rows.Count - 1 < Renglon Then Exit Sub
        Grid.CurrentCell = Grid.Item(Columna, Renglon)
        If IniciarEdicion Then Grid.BeginEdit(True)
        IniciarEdicion = False

    End Sub

    ''' <summary>
    ''' Starting anew opens a fresh instance and closes this one, so the new note begins from that
    ''' instance's Load.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Dim Nueva As New frmRemisionesVidrios
        Nueva.Show()
        Me.Close()
    End Sub

    ''' <summary>Prints the saved delivery note on its format (frmRuta) through the print library.</summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimeDocumento(frmRuta.tipoDocumento.Remisiones, "REMISIONES", txtSerie.Texto, txtFolio.Texto, "Impresión de Remisión")
    End Sub

    ''' <summary>
    ''' Decides whether a cell may be edited, in two stages that can only cancel the edit and never
    ''' allow it again. The first stage goes by column. Besides CANTIDAD and CODIGO, the editable
    ''' cells are the per-line discounts when CapturarDesctoPartidas is on, PRECIO when
    ''' MODIFICAR_PRECIOS is on, and ALTO and ANCHO on glass types V and T. The second stage goes by
    ''' what the rows already hold.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String

        Dim ColumnaNombre As String = Grid.Columns(e.ColumnIndex).Name

        If Not (ColumnaNombre = "CANTIDAD" Or ColumnaNombre = "CODIGO") Then

            If CapturarDesctoPartidas And (ColumnaNombre = "%DESCTO" Or ColumnaNombre = "%DESCTO2" Or ColumnaNombre = "%DESCTO3") Then

            ElseIf MODIFICAR_PRECIOS And ColumnaNombre = "PRECIO" Then

            ElseIf ColumnaNombre = "ALTO" Or ColumnaNombre = "ANCHO" Then

                ' Height and width can be edited only on glass lines; other types keep the 0 set
                ' during the product lookup.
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

        ' From the second row on, the previous row's contents take part in the checks.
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

            If ColumnaNombre = "CANTIDAD" Then

                'C A N T I D A D

                If (Grid.Item(ColCantidad, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColCantidad, e.RowIndex - 1).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid.Item(ColCantidad, e.RowIndex - 1).Value
                End If

                If (Grid.Item(ColCodigo, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColCodigo, e.RowIndex - 1).Value Is Nothing Then Codigo = "" Else Codigo = Grid.Item(ColCodigo, e.RowIndex - 1).Value
                If (Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex - 1).Value

                ' A quantity may be typed only when the previous row has a nonzero quantity and a
                ' description. For example, while row 0 is still empty, CANTIDAD on row 1 is
                ' refused.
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

                If (Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex - 1).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex - 1).Value

                ' A code needs a quantity on this row and a described product on the row above.
                If Descripcion = "" Or Cantidad = 0 Then e.Cancel = True

            ElseIf ColumnaNombre = "PRECIO" Or ColumnaNombre = "%DESCTO" Then

                'P R E C I O

                If (Grid.Item(ColCantidad, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColCantidad, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid.Item(ColCantidad, e.RowIndex).Value
                End If

                If (Grid.Item(ColDescripcion, e.RowIndex).Value Is DBNull.Value) Or Grid.Item(ColDescripcion, e.RowIndex).Value Is Nothing Then Descripcion = "" Else Descripcion = Grid.Item(ColDescripcion, e.RowIndex).Value
                ' Price and discount need this row's own quantity and description.
                If Descripcion = "" Or Cantidad = 0 Then e.Cancel = True

            End If

            '//////////////////////////////////////////////////////////
            '///////////////  N O   H A Y   A N T E R I O R   /////////
            '//////////////////////////////////////////////////////////
        Else

            ' The first row has no previous row. Its quantity is always open to editing, its code
            ' needs a quantity, and price or discount need both a quantity and a description.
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

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        ' The editing text box is kept in cellTextBox so that its KeyDown handler below receives
        ' keys typed while a cell is open. TryCast leaves it Nothing for other kinds of editor.
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        With e.CellStyle
            ' Static keeps one bold font per form instead of creating a new one each time an
            ' editor opens. The red background marks the cell being edited.
            Static Negrita As New Font(e.CellStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        ' F2 in the code cell opens the inventory search, created late-bound. An accepted search
        ' writes its code into the editor, and a cancelled one empties it.
        If e.KeyCode = Keys.F2 AndAlso Grid.CurrentCell.ColumnIndex = Grid.Columns("CODIGO").Index Then
            Dim Ayuda As Object = Tardio("clsInventario.clsInventario")
            Ayuda.Mostrar(cellTextBox.Text)
            cellTextBox.Text = If(Ayuda.OK, Ayuda.Codigo, "")
        ElseIf e.KeyCode = Keys.F4 AndAlso MODIFICAR_PRECIOS AndAlso Grid.CurrentCell.ColumnIndex = Grid.Columns("PRECIO").Index Then
            ' F4 on the price of a described product opens the price lists (tmrPosicionarPrecios).
            strCodigoPrecios = CStr(Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value)
            strDescripcionPrecios = CStr(Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value)
            ' A row without a description leaves everything as it was.
            If strDescripcionPrecios = "" Then Exit Sub
            ' The grid is disabled and the positioning timer stopped, so the normal cursor move
            ' cannot fire while the price timer runs.
            Grid.Enabled = False
            tmrPosicionar.Enabled = False
            tmrPosicionarPrecios.Enabled = True
        End If
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        ' F8 deletion is allowed only on a new note whose accept button is enabled and that has a
        ' current row.
        If Editar Or Not btnAceptar.Enabled Or Grid.CurrentRow Is Nothing Then Exit Sub
        ' F8 drops the current line, as in the quote grid.
        If e.KeyCode = Keys.F8 AndAlso Not Grid.CurrentRow.IsNewRow Then
            Grid.Rows.Remove(Grid.CurrentRow)
            ' Grid_RowsAdded is called directly with Nothing as its arguments, so it must not rely
            ' on them. The totals are then rebuilt without the removed line.
            Grid_RowsAdded(Grid, Nothing)
            Totales()
        End If
    End Sub

    Private Sub frmRemisionesVidrios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 accepts the note, as in the invoice form.
        If e.KeyCode = Keys.F3 Then
            ' The form receives keys from its controls only when KeyPreview is on. Setting Handled
            ' stops F3 from being processed any further.
            e.Handled = True
            btnAceptar.PerformClick()
        End If
    End Sub

    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' Only the second elaboration option takes a reference document; any other choice clears it.
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            ' Clearing the text means that switching to another option does not keep an old
            ' reference.
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Links quote or order lines into the grid. A customer name is required first because
    ''' frmReferencias is given the customer.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtNombreCliente.Focus()
        Else
            Dim Modal As New frmReferencias
            Modal.Remision = True
            Modal.Cliente = txtCliente.Texto
            Modal.txtNombreCliente.Texto = txtNombreCliente.Texto
            Modal.ShowDialog()
            If Modal.Ok = True Then
                ' The picked IDs are normalised before they are placed in the IN lists below; an
                ' empty result stops here.
                Dim dblID As String = ListaIDs(Modal.strID)
                If Len(dblID) = 0 Then
                    Exit Sub
                End If

                Dim loConexion As New clsConexiones.clsConexiones
                Dim cnn As New System.Data.SqlClient.SqlConnection
                If loConexion.Conexion(cnn) = False Then
                    Exit Sub
                End If

                ' Every exit inside the Try, including the one for an empty result, still closes
                ' the connection in Finally.
                Try
                Dim tabla As New DataTable
                ' Grid.Tag keeps the document kind (C or P) of the linked lines.
                Grid.Tag = Modal.TD
                If Modal.TD = "C" Then
                    strTipo = "C"
                    ' The aliases match the grid's column names so that LLenaGrid can place each
                    ' field. CANTIDAD is the quantity still to deliver: a quote line of 10 with 4
                    ' linked comes in as 6, and fully linked lines are left out.
                    tabla = loConexion.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.COTIZACIONES_PART.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                               "dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                               "dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS], " & _
                               "dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] ,  " & _
                               "dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS, " & _
                               "dbo.COTIZACIONES_PART.TOTAL, " & _
                               "dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO, " & _
                               "dbo.COTIZACIONES_CAB.TXTLIBRE1 FROM " & _
                               " dbo.COTIZACIONES_CAB INNER JOIN " & _
                               " dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN " & _
                               " dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                               " WHERE dbo.COTIZACIONES_CAB.ID IN(" & dblID & ")  AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", cnn)

                    If tabla.Rows.Count = 0 Then Exit Sub
                    ' For a quote, the TXTLIBRE1 value of the first line's header replaces the
                    ' customer name shown.
                    txtNombreCliente.Texto = tabla(0)("TXTLIBRE1")

                ElseIf Modal.TD = "P" Then
                    strTipo = "P"
                    tabla = loConexion.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, dbo.PEDIDOS_PART.UMEDIDA AS [UMED], dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS AS [CANTIDAD], dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                               "dbo.PEDIDOS_PART.PRECIO_LISTA AS [PRECIO], dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                               "dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS], " & _
                               "dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] ,  " & _
                               "dbo.PEDIDOS_PART.IVA, dbo.PEDIDOS_PART.IEPS, " & _
                               "dbo.PEDIDOS_PART.TOTAL, " & _
                               "dbo.PEDIDOS_PART.ID as [ID], dbo.PEDIDOS_PART.ENLAZADOS, dbo.PEDIDOS_PART.TIPO_PROCTO  FROM  " & _
                               " dbo.PEDIDOS_CAB INNER JOIN " & _
                               " dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO INNER JOIN " & _
                               " dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                               " WHERE dbo.PEDIDOS_CAB.ID IN (" & dblID & ")  AND dbo.PEDIDOS_PART.ENLAZADOS<dbo.PEDIDOS_PART.CANTIDAD", cnn)

                End If


                ' If the dialog returned a kind other than C or P, LLenaGrid receives the empty
                ' table created above.
                LLenaGrid(tabla, Modal.TD)

                Modal = Nothing
                Finally
                    cnn.Close()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns a comma-separated ID list into a list of whole numbers written in invariant form.
    ''' Parts are trimmed and must parse as Long; a single bad part, including an empty one, makes
    ''' the whole result empty. For example, " 12, 7 ,30" becomes "12,7,30", while "12,,7" becomes
    ''' "".
    ''' </summary>
    Private Function ListaIDs(ByVal strIDs As String) As String
        If String.IsNullOrEmpty(strIDs) Then Return ""
        Dim lista As New System.Collections.Generic.List(Of String)
        For Each parte As String In strIDs.Split(","c)
            Dim valor As Long
            If Not Long.TryParse(parte.Trim(), valor) Then Return ""
            lista.Add(valor.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", lista)
    End Function

End Class
