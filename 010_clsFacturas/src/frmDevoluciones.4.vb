''' <summary>
''' The window handlers of the sales return form: opening a new or a saved return, the lines (typed, or
''' brought from an invoice or delivery note through frmReferenciasDevs), saving, printing, stamping and
''' starting anew, as the delivery note form (frmRemisiones) and the purchase return (007 frmDevCompra) do;
''' the settlement (receivables credit or cash) is chosen in frmFormaDevolucion.
''' </summary>
Partial Public Class frmDevoluciones

    ''' <summary>
    ''' Called on every load. RENGLON is column 0, and Grid_RowsAdded numbers that column.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            For Each Columna As String In {"CANTIDAD", "CODIGO", "DESCRIPCION", "UMED", "PRECIO", "%DESCTO", "PREC_DESC", "%IVA", "%IEPS", "SUBTOTAL", "DESCUENTO", "SUB_DESC", "IEPS", "IVA", "TOTAL", "TIPO", "PRECIO_LISTA", "ID", "MAXIMO"}
                ' Only these four columns hold text; every other column is typed Double.
                If Columna = "CODIGO" Or Columna = "DESCRIPCION" Or Columna = "UMED" Or Columna = "TIPO" Then
                    .Columns.Add(Columna, Columna)
                Else
                    ' Numeric columns parse what is typed as numbers, as in the delivery note grid.
                    Dim Numerica As New DataGridViewTextBoxColumn With {.Name = Columna, .HeaderText = Columna, .ValueType = GetType(Double)}
                    ' NullValue only changes what an empty cell shows. The cell value stays
                    ' Nothing, which Calculos and Totales read as 0 through If(..., 0).
                    Numerica.DefaultCellStyle.NullValue = "0"
                    .Columns.Add(Numerica)
                End If
            Next
            ' These columns are formatted with two decimals and right-aligned.
            For Each Col As String In {"PRECIO", "PREC_DESC", "SUBTOTAL", "DESCUENTO", "SUB_DESC", "IEPS", "IVA", "TOTAL"}
                .Columns(Col).DefaultCellStyle.Format = "#,##0.00"
                .Columns(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ' The working columns stay hidden; ID and MAXIMO hold the source line and what can still be returned.
            For Each Col As String In {"PREC_DESC", "SUBTOTAL", "DESCUENTO", "SUB_DESC", "IEPS", "IVA", "TIPO", "PRECIO_LISTA", "ID", "MAXIMO"}
                .Columns(Col).Visible = False
            Next
            ' These widths are defaults. The loop below replaces them with any width saved in
            ' DEVOLUCIONES.ini.
            .Columns("RENGLON").Width = 20
            .Columns("DESCRIPCION").Width = 300
            For Each dc As DataGridViewColumn In .Columns
                dc.SortMode = DataGridViewColumnSortMode.Programmatic
                ' A missing key returns "-1", which keeps the current width. For example,
                ' DESCRIPCION=350 makes that column 350 wide.
                Dim Wid As Integer = CInt(Val(ObtenerDatosIni(AppPath() & "\DEVOLUCIONES.ini", "DATOS", dc.Name, "-1")))
                If Wid <> -1 Then dc.Width = Wid
            Next
        End With
    End Sub

    Private Sub CargarConf()
        Dim Conex As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        ' Tipo and Familia are set before the connection is tried, because BuscaDefault reads them
        ' to find the default document.
        Tipo = "VENTAS"
        Familia = "DEVOLUCIONES"
        If Conex.Conexion(Cn) = False Then Exit Sub
        Dim Tabla As DataTable = Conex.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='DEVOLUCIONES' ORDER BY CLAVE", Cn)
        Dim Defecto As String = Conex.BuscaDefault(Tipo, Familia, Cn)
        Cn.Close()
        cboDocumento.Items.Clear()
        For Each Fila As DataRow In Tabla.Rows
            ' Filling stops once Doctos is full. Combo index i therefore always has its clave in
            ' Doctos(i).
            If cboDocumento.Items.Count > Doctos.Length - 1 Then Exit For
            Doctos(cboDocumento.Items.Count).Clave = Fila("CLAVE")
            Doctos(cboDocumento.Items.Count).Descripcion = Fila("CONCEPTO")
            cboDocumento.Items.Add(Fila("CONCEPTO"))
        Next
        ' Selects the combo item whose clave equals the default. Leaving through Exit Sub skips
        ' the warning below.
        For i As Integer = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Defecto Then
                cboDocumento.SelectedIndex = i
                Exit Sub
            End If
        Next
        ' Reached only when no listed clave equals the default. Saving then stays disabled.
        Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
        btnAceptar.Enabled = False
    End Sub

    Private Sub frmDevoluciones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUsuario.Texto = GlobalUsuario
        With cboPrecio.Items
            ' The item text PRECIO1 to PRECIO8 is also the INVENTARIO column that Grid_CellEndEdit
            ' reads through cboPrecio.Text.
            For n As Integer = 1 To 8
                .Add("PRECIO" & n)
            Next
        End With
        ColumnasGrid()
        If Not Editar Then
            cboElaboracion.SelectedIndex = 0
            cboPrecio.SelectedIndex = 0
            txtFecha.Fecha = DameFecha()
            CargarConf()
            ' Renglon, Columna and the timer place the cursor on the first quantity cell once the
            ' form is up.
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True
        Else
            MostrarDevolucion()
        End If
    End Sub

    ''' <summary>A saved return, opened from the list (Editar, Serie, Folio), read only; Cancelar shows its cancel button.</summary>
    Private Sub MostrarDevolucion()
        Dim Conex As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Conex.Conexion(Cn) = False Then Exit Sub
        ' A Nothing Serie is sent as "", so the parameter always has a value.
        Dim Cab As DataTable = frmFacturaRemisiones.LeerSQLParametros("SELECT DEVOLUCIONES_CAB.*, DEF_DOCTOS.CONCEPTO AS NOMBREDOCTO FROM DEVOLUCIONES_CAB LEFT JOIN DEF_DOCTOS ON DEVOLUCIONES_CAB.DOCUMENTO = DEF_DOCTOS.CLAVE WHERE DEVOLUCIONES_CAB.SERIE=@P0 AND DEVOLUCIONES_CAB.FOLIO=@P1", Cn, If(Serie, ""), Folio)
        If Cab.Rows.Count = 0 Then
            Cn.Close()
            Exit Sub
        End If
        Dim R As DataRow = Cab.Rows(0)
        ID = R("ID")
        Concepto = R("DOCUMENTO")
        ' Only the saved return's own document name is put in the combo, at index 0.
        cboDocumento.Items.Add(R("NOMBREDOCTO").ToString)
        cboDocumento.SelectedIndex = 0
        ' A stored TIPO of "E" selects ENLAZADA, index 1; any other value selects index 0.
        cboElaboracion.SelectedIndex = If(R("TIPO").ToString = "E", 1, 0)
        txtSerie.Texto = R("SERIE").ToString
        txtFolio.Texto = R("FOLIO")
        txtFecha.Fecha = R("FECHA")
        txtCliente.Texto = R("CLIENTE").ToString
        ' Editar is set, so DatosCliente fills only the name and leaves the price list as stored.
        DatosCliente()
        txtDoctoReferencia.Texto = R("REFERENCIA").ToString
        txtUsuario.Texto = R("USUARIO").ToString
        txtObservaciones.Text = R("OBSERVACIONES").ToString
        AfectaCxC = R("AFECTA_CXC")
        ' LISTA_PRECIOS is 1-based. For example, 3 selects index 2, and 0 is clamped to index 0.
        cboPrecio.SelectedIndex = Math.Max(CInt(R("LISTA_PRECIOS")) - 1, 0)
        Dim Partidas As DataTable = frmFacturaRemisiones.LeerSQLParametros("SELECT DEVOLUCIONES_PART.*, INVENTARIO.DESCRIPCION AS NOMBRE FROM DEVOLUCIONES_PART LEFT JOIN INVENTARIO ON DEVOLUCIONES_PART.CODIGO = INVENTARIO.CODIGO WHERE IDDOCTO=@P0 ORDER BY NUM_PARTIDA", Cn, ID)
        Cn.Close()
        For Each P As DataRow In Partidas.Rows
            Dim Fila As Integer = Grid.Rows.Add()
            Grid("CANTIDAD", Fila).Value = P("CANTIDAD")
            Grid("CODIGO", Fila).Value = P("CODIGO")
            Grid("DESCRIPCION", Fila).Value = P("NOMBRE").ToString
            Grid("UMED", Fila).Value = P("UMEDIDA").ToString
            ' The stored list price and percentages are loaded, and Calculos recomputes each
            ' line's amounts from them.
            Grid("PRECIO", Fila).Value = P("PRECIO_LISTA")
            Grid("%DESCTO", Fila).Value = P("DESCUENTO_PORC")
            Grid("%IVA", Fila).Value = P("IVA_PORC")
            Grid("%IEPS", Fila).Value = P("IEPS_PORC")
            Calculos(Fila)
        Next
        Totales()
        If R("STATUS").ToString = "C" Then lblCancelado.Visible = True
        ' The cancel button shows only when the caller asked to cancel and the return is not
        ' already cancelled.
        btnCancelar.Visible = Cancelar And R("STATUS").ToString <> "C"
        btnCancelar.Enabled = btnCancelar.Visible
        Bloquear()
        ' Bloquear enables Nuevo, so it is turned off again for a return opened from the list.
        btnNuevo.Enabled = False
    End Sub

    ''' <summary>After a save, or for a saved return: nothing more can be typed; print and stamp stay.</summary>
    Private Sub Bloquear()
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        btnNuevo.Enabled = True
        btnCFDI.Visible = True
        btnCFDI.Enabled = True
        For Each Caja As Control In New Control() {cboDocumento, cboElaboracion, cboPrecio, txtCliente, txtFecha, txtDoctoReferencia, txtDescuentoGeneral, txtObservaciones}
            Caja.Enabled = False
        Next
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
    End Sub

    ''' <summary>
    ''' Fills the customer's name and the price list from CLIENTES. btnAceptar checks the name box,
    ''' so an empty or unknown code blocks saving.
    ''' </summary>
    Private Sub DatosCliente()
        If Len(txtCliente.Texto) = 0 Then
            txtNombreCliente.Texto = ""
            btnCliente.Enabled = False
            Exit Sub
        End If
        Dim Conex As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Conex.Conexion(Cn) = False Then Exit Sub
        Dim Tabla As DataTable = frmFacturaRemisiones.LeerSQLParametros("SELECT NOMBRE, PRECIO, STATUS FROM CLIENTES WHERE CLAVE=@P0", Cn, txtCliente.Texto)
        Cn.Close()
        If Tabla.Rows.Count = 0 Then
            Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
            txtNombreCliente.Texto = ""
            btnCliente.Enabled = False
            Exit Sub
        End If
        txtNombreCliente.Texto = Tabla(0)("NOMBRE").ToString
        btnCliente.Enabled = True
        ' When a saved return is opened, its stored price list is kept.
        If Editar Then Exit Sub
        ' The customer's price list (1-based) picks the combo item; none falls back to the document's.
        If Val(Tabla(0)("PRECIO").ToString) > 0 Then
            ' For example, PRECIO 3 selects index 2, whose text is "PRECIO3".
            cboPrecio.SelectedIndex = CInt(Tabla(0)("PRECIO")) - 1
        ElseIf LISTA_PRECIOS > 0 Then
            cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
        End If
    End Sub

    Private Sub Totales()
        ' Adds the named column over every grid row, the new row included. An empty cell counts as
        ' 0 through Val.
        Dim Suma = Function(Col As String) Grid.Rows.Cast(Of DataGridViewRow).Sum(Function(R) Val(If(R.Cells(Col).Value, 0).ToString))
        txtSubTotal.Valor = Suma("SUBTOTAL")
        txtDescuento.Valor = Suma("DESCUENTO")
        txtIVA.Valor = Suma("IVA")
        txtIEPS.Valor = Suma("IEPS")
        txtTotal.Valor = Suma("TOTAL")
    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim Nombre As String = Grid.Columns(e.ColumnIndex).Name
        ' Lines brought from a document only take the quantity returned; typed lines take code and
        ' quantity, the price when the document allows it, and the line discount when it is captured.
        If Val(If(Grid("ID", e.RowIndex).Value, 0).ToString) > 0 Then
            e.Cancel = (Nombre <> "CANTIDAD")
        Else
            e.Cancel = Not (Nombre = "CANTIDAD" Or Nombre = "CODIGO" Or (Nombre = "PRECIO" And MODIFICAR_PRECIOS) Or (Nombre = "%DESCTO" And CapturarDesctoPartidas))
        End If
    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Try
            Dim Nombre As String = Grid.Columns(e.ColumnIndex).Name
            If Nombre = "CODIGO" Then
                ' An empty code ends the edit without recalculating the line.
                If Len(CStr(If(Grid(e.ColumnIndex, e.RowIndex).Value, ""))) = 0 Then Exit Sub
                Grid(e.ColumnIndex, e.RowIndex).Value = CStr(Grid(e.ColumnIndex, e.RowIndex).Value).ToUpper
                ' A typed line with no quantity yet starts at 1.
                If Grid("CANTIDAD", e.RowIndex).Value Is Nothing Then Grid("CANTIDAD", e.RowIndex).Value = 1
                Dim Conex As New clsConexiones.clsConexiones
                Dim Cn As New SqlClient.SqlConnection
                If Conex.Conexion(Cn) = False Then Exit Sub
                ' cboPrecio.Text is both the price column requested and the price read below. With
                ' "PRECIO2" selected, list 2 sets the line price.
                Dim reg As DataRow = Conex.BuscaCodigo(CStr(Grid(e.ColumnIndex, e.RowIndex).Value), "CODIGO, DESCRIPCION, P_IVA, P_IEPS, UMEDIDA, TIPO, " & cboPrecio.Text, Cn)
                Cn.Close()
                ' A null first column marks a code that was not found; the line keeps no
                ' description, so saving skips it.
                If reg(0) Is DBNull.Value Then
                    Mensaje.Mensaje("Código desconocido", "", True, False, True)
                    Grid("DESCRIPCION", e.RowIndex).Value = ""
                    Exit Sub
                End If
                Grid("DESCRIPCION", e.RowIndex).Value = reg("DESCRIPCION")
                Grid("%IVA", e.RowIndex).Value = reg("P_IVA")
                Grid("%IEPS", e.RowIndex).Value = reg("P_IEPS")
                Grid("UMED", e.RowIndex).Value = reg("UMEDIDA").ToString
                Grid("TIPO", e.RowIndex).Value = reg("TIPO")
                Grid("PRECIO", e.RowIndex).Value = CDbl(reg(cboPrecio.Text))
                Grid("PRECIO_LISTA", e.RowIndex).Value = CDbl(reg(cboPrecio.Text))
                ' When the general discount box is shown, it also applies to each newly typed
                ' code.
                If txtDescuentoGeneral.Visible Then Grid("%DESCTO", e.RowIndex).Value = txtDescuentoGeneral.Valor
                ' After a code, the cursor goes to the quantity cell of the next row.
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
            ElseIf Nombre = "CANTIDAD" Then
                Renglon = e.RowIndex
                ' On a brought line, the cursor goes to the next row's quantity. On a typed line,
                ' it stays on the same row's code, so quantity is typed first and the code second.
                Columna = Grid.Columns(If(Val(If(Grid("ID", e.RowIndex).Value, 0).ToString) > 0, "CANTIDAD", "CODIGO")).Index
                If Columna = Grid.Columns("CANTIDAD").Index Then Renglon = e.RowIndex + 1
            End If
            ' Both kinds of edit recalculate the line and the totals. An exception is shown as a
            ' message and is not rethrown.
            Calculos(e.RowIndex)
            Totales()
            ' The cursor move is left to the timer tick, so it runs after this edit has finished.
            tmrPosicionar.Enabled = True
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        ' Keys do nothing once the return is saved or locked, because Aceptar is then disabled.
        If Not btnAceptar.Enabled Or Grid.CurrentRow Is Nothing Then Exit Sub
        ' F8 drops the current line, as in the quote grid; F2 on the code column opens the product search.
        If e.KeyCode = Keys.F8 Then
            If Not Grid.CurrentRow.IsNewRow Then
                Grid.Rows.Remove(Grid.CurrentRow)
                ' Removing a row raises no RowsAdded, so the numbering is redone by calling the
                ' handler directly. The handler does not read its event arguments.
                Grid_RowsAdded(Grid, Nothing)
                Totales()
            End If
        ElseIf e.KeyCode = Keys.F2 AndAlso Grid.CurrentCell.ColumnIndex = Grid.Columns("CODIGO").Index Then
            Dim Busca As Object = Tardio("clsInventario.clsInventario")
            Busca.Mostrar("")
            If Busca.OK Then Grid("CODIGO", Grid.CurrentRow.Index).Value = Busca.Codigo
        End If
    End Sub

    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        For Numero As Integer = 0 To Grid.Rows.Count - 1
            ' Renumbers every row from 1, the new row included, each time rows are added.
            Grid.Item(0, Numero).Value = Numero + 1
        Next
    End Sub

    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False
        ' The target cell is set only if it exists. For example, a next row past the end just
        ' focuses the grid.
        If Renglon < Grid.Rows.Count And Columna < Grid.Columns.Count Then
            Grid.CurrentCell = Grid(Columna, Renglon)
        End If
        Grid.Focus()
    End Sub

    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        ' The discount box comes next when it is shown; otherwise focus goes to the first quantity
        ' cell.
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        Else
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim oCte As Object = Tardio("clsClientes.clsClientes")
        oCte.Mostrar()
        If oCte.OK Then txtCliente.Texto = oCte.Clave
        txtCliente.Enfoca()
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        ' Permission 1102 is required before the customer can be edited.
        If Acceso.Acceso(1102, True, "") = False Then Exit Sub
        If Len(txtNombreCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If
        Dim Modal As Object = Tardio("clsClientes.clsClientes")
        Modal.EditarCliente(txtCliente.Texto, False)
    End Sub

    Private Sub txtDescuentoGeneral_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescuentoGeneral.Load
    End Sub

    ''' <summary>The general discount goes to every line, as in the delivery note.</summary>
    Private Sub txtDescuentoGeneral_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescuentoGeneral.LostFocus
        For n As Integer = 0 To Grid.Rows.Count - 1
            ' The new row is skipped, so it gets no discount and no recalculation.
            If Grid.Rows(n).IsNewRow Then Continue For
            Grid("%DESCTO", n).Value = txtDescuentoGeneral.Valor
            Calculos(n)
        Next
        Totales()
    End Sub

    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' ENLAZADA (index 1) returns lines of an invoice or delivery note picked in the reference box.
        If cboElaboracion.Enabled = False Then Exit Sub
        panelReferencia.Visible = (cboElaboracion.SelectedIndex = 1)
        If Not panelReferencia.Visible Then txtDoctoReferencia.Texto = ""
    End Sub

    ''' <summary>
    ''' Picks an invoice or delivery note of the customer that still has lines to return and brings its
    ''' lines, each with what is left of it (CANTIDAD - DEVOLUCIONES) and its source line ID.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Primero debes especificar el cliente.", MsgBoxStyle.Information)
            txtCliente.Enfoca()
            Exit Sub
        End If
        Dim Ref As New frmReferenciasDevs
        Ref.Cliente = txtCliente.Texto
        Ref.ShowDialog()
        If Not Ref.Ok Then Exit Sub
        meDocumento = Ref.Documento
        meSerie = Ref.Serie
        meFolio = Ref.Folio
        ' The option picked in frmReferenciasDevs sets the table prefix. btnAceptar later uses the
        ' same prefix to add the returned quantity back onto the source lines.
        strTabla = If(Ref.radRemisiones.Checked, "REMISIONES", "FACTURAS")
        txtDoctoReferencia.Texto = meSerie & "-" & meFolio
        ' The box shows serie-folio, and Referencia keeps document-folio.
        Referencia = meDocumento & "-" & meFolio

        Dim Conex As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Conex.Conexion(Cn) = False Then Exit Sub
        Dim Cab As DataTable = frmFacturaRemisiones.LeerSQLParametros("SELECT ID, CARGOS, ABONOS, SALDO, SALDADO FROM " & strTabla & "_CAB WHERE DOCUMENTO=@P0 AND SERIE=@P1 AND FOLIO=@P2", Cn, meDocumento, meSerie, Val(meFolio))
        ' Only lines with something left to return are listed. For example, 10 sold with 4
        ' returned gives RESTA 6, which becomes both the quantity and the cap.
        Dim Partidas As DataTable = frmFacturaRemisiones.LeerSQLParametros("SELECT P.ID, P.CODIGO, I.DESCRIPCION, P.UMEDIDA, P.CANTIDAD - P.DEVOLUCIONES AS RESTA, P.PRECIO_LISTA, P.DESCUENTO_PORC, P.IVA_PORC, P.IEPS_PORC, P.TIPO_PROCTO FROM " & strTabla & "_PART P INNER JOIN INVENTARIO I ON P.CODIGO = I.CODIGO WHERE P.IDDOCTO=@P0 AND P.CANTIDAD > P.DEVOLUCIONES ORDER BY P.NUM_PARTIDA", Cn, Cab(0)("ID"))
        Cn.Close()
        txtCargo.Valor = Cab(0)("CARGOS")
        txtAbono.Valor = Cab(0)("ABONOS")
        txtSaldo.Valor = Cab(0)("SALDO")
        ' SALDADO shows or hides the settled label for the source document.
        lblFactura.Visible = Cab(0)("SALDADO")

        ' Bringing in a document's lines replaces any lines already typed.
        Grid.Rows.Clear()
        For Each P As DataRow In Partidas.Rows
            Dim Fila As Integer = Grid.Rows.Add()
            Grid("ID", Fila).Value = P("ID")
            Grid("MAXIMO", Fila).Value = P("RESTA")
            Grid("CANTIDAD", Fila).Value = P("RESTA")
            Grid("CODIGO", Fila).Value = P("CODIGO")
            Grid("DESCRIPCION", Fila).Value = P("DESCRIPCION").ToString
            Grid("UMED", Fila).Value = P("UMEDIDA").ToString
            Grid("PRECIO", Fila).Value = P("PRECIO_LISTA")
            Grid("PRECIO_LISTA", Fila).Value = P("PRECIO_LISTA")
            Grid("%DESCTO", Fila).Value = P("DESCUENTO_PORC")
            Grid("%IVA", Fila).Value = P("IVA_PORC")
            Grid("%IEPS", Fila).Value = P("IEPS_PORC")
            Grid("TIPO", Fila).Value = P("TIPO_PROCTO").ToString
            Calculos(Fila)
        Next
        ' The new row is removed, so a linked return holds only the source lines.
        Grid.AllowUserToAddRows = False
        Totales()
        ' The customer, the source and the kind are locked once lines are brought in.
        cboElaboracion.Enabled = False
        txtDoctoReferencia.Enabled = False
        txtCliente.Enabled = False
    End Sub

    ''' <summary>
    ''' Saves the return in one transaction: the folio of the document type, the stock back in, the header
    ''' and lines, what is returned on the source lines, and the settlement chosen in frmFormaDevolucion:
    ''' a receivables credit (clsCxC, late-bound) or the cash paid back (an expense of EFECT).
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            Exit Sub
        End If
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        ' Only lines with a quantity above zero and a description count. The new row and unknown
        ' codes are left out.
        Dim Lineas = Grid.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow AndAlso Val(If(R.Cells("CANTIDAD").Value, 0).ToString) > 0 AndAlso CStr(If(R.Cells("DESCRIPCION").Value, "")) <> "").ToList()
        ' A total of zero is rejected even when a counted line exists.
        If Lineas.Count = 0 Or txtTotal.Valor = 0 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If
        For Each R As DataGridViewRow In Lineas
            ' Only brought lines are capped. For example, MAXIMO 6 with CANTIDAD 7 stops the save.
            If Val(If(R.Cells("ID").Value, 0).ToString) > 0 AndAlso Val(R.Cells("CANTIDAD").Value.ToString) > Val(R.Cells("MAXIMO").Value.ToString) Then
                Mensaje.Mensaje("La devolución no puede ser mayor que la cantidad del documento.", R.Cells("DESCRIPCION").Value.ToString, True, False, True)
                Exit Sub
            End If
        Next

        Dim Forma As New frmFormaDevolucion
        Forma.ShowDialog()
        ' Closing the dialog without choosing either option saves nothing.
        If Not Forma.Contado And Not Forma.Credito Then Exit Sub
        AfectaCxC = Forma.Credito
        If AfectaCxC Then ConceptoCxC = Forma.Concepto

        Me.Cursor = Cursors.WaitCursor
        Dim Conex As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Conex.Conexion(Cn) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim t As SqlClient.SqlTransaction = Cn.BeginTransaction("DEVOLUCION")
        ' This is the folio shown before saving. It is compared afterwards to report a change.
        Dim FolioVisto As Long = Val(txtFolio.Texto)
        Dim MsgCxC As String = ""
        Try
            ' The folio can come back different, and every later write reads it from the box.
            txtFolio.Texto = FolioDocumento("DEVOLUCIONES", Concepto, Val(txtFolio.Texto), Cn, t)

            Dim mInv As New clsMinv.clsMinv
            If gloAfectarInventario Then
                ' Stock comes back at the line's price without taxes (PREC_DESC), leaving the average cost alone.
                mInv.Inicializa(True, False)
                mInv.CostoPromedio = False
                mInv.UltimoCosto = False
                ' Lines are only queued here. EntradaAtomica posts them after the header is
                ' written.
                For Each R As DataGridViewRow In Lineas
                    mInv.AddPartida("D", R.Cells("CODIGO").Value, Val(R.Cells("CANTIDAD").Value.ToString), 0, Val(R.Cells("PREC_DESC").Value.ToString), _
                                    txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", Concepto, CLng(txtFolio.Texto), True, False, "MATRIZ", "", False, CStr(If(R.Cells("TIPO").Value, "")), 0)
                Next
            End If

            Dim Tablas As New clsCrearTablas.clsCrearTablas
            ' The return reuses the delivery note table shapes, without the three free-text
            ' columns.
            Dim Cabeza As DataTable = Tablas.RemisionesCabeza
            For Each Libre As String In {"TXTLIBRE1", "TXTLIBRE2", "TXTLIBRE3"}
                Cabeza.Columns.Remove(Libre)
            Next
            ID = GrabaDocumentoVentas("DEVOLUCIONES", Cabeza, Tablas.RemisionesPart, Grid, Concepto, txtSerie.Texto, CLng(txtFolio.Texto), txtFecha.Fecha, txtCliente.Texto, _
                                      txtUsuario.Texto, txtSubTotal.Valor, txtDescuento.Valor, txtIVA.Valor, txtIEPS.Valor, txtTotal.Valor, cboPrecio.SelectedIndex + 1, txtObservaciones.Text, Cn, t)
            ' The header keeps the source document (or its own serie-folio), the kind of return and its settlement.
            Dim Cmd As New SqlClient.SqlCommand("UPDATE DEVOLUCIONES_CAB SET REFERENCIA=@Ref, TIPO=@Tipo, AFECTA_CXC=@Cxc, FORMA_PAGO=@Forma WHERE ID=@ID", Cn, t)
            ' A return not linked to a document keeps its own serie-folio. For example, serie A
            ' and folio 15 give "A-15".
            Cmd.Parameters.AddWithValue("@Ref", If(txtDoctoReferencia.Texto <> "", txtDoctoReferencia.Texto, txtSerie.Texto & "-" & txtFolio.Texto))
            Cmd.Parameters.AddWithValue("@Tipo", If(cboElaboracion.SelectedIndex = 1, "E", "D"))
            Cmd.Parameters.AddWithValue("@Cxc", AfectaCxC)
            Cmd.Parameters.AddWithValue("@Forma", If(AfectaCxC, "CREDITO", "CONTADO"))
            Cmd.Parameters.AddWithValue("@ID", ID)
            Cmd.ExecuteNonQuery()

            If gloAfectarInventario Then mInv.EntradaAtomica(txtFecha.Fecha, CLng(txtFolio.Texto), Cn, t, False, True)

            For Each R As DataGridViewRow In Lineas
                If Val(If(R.Cells("ID").Value, 0).ToString) = 0 Then Continue For
                ' Adds the returned quantity to the source line, so the next pick of that document
                ' shows a smaller RESTA.
                Dim Parte As New SqlClient.SqlCommand("UPDATE " & strTabla & "_PART SET DEVOLUCIONES = DEVOLUCIONES + @Cantidad WHERE ID=@ID", Cn, t)
                Parte.Parameters.AddWithValue("@Cantidad", Val(R.Cells("CANTIDAD").Value.ToString))
                Parte.Parameters.AddWithValue("@ID", CLng(R.Cells("ID").Value))
                Parte.ExecuteNonQuery()
            Next

            If AfectaCxC Then
                ' The credit is found again on cancelling by its document, the return's serie-folio.
                Dim CxC As Object = Tardio("clsCxC.clsCxC")
                MsgCxC = CxC.CreaMovimientoCxCAtomico(Cn, t, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, "", txtFecha.Fecha, txtFecha.Fecha, True, txtTotal.Valor, Concepto & "-" & txtFolio.Texto, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text)
            Else
                Dim Caja As New clsFormasPago.clsIngresos
                ' Cash paid back is an expense (Egreso) of EFECT for the return's total, under the
                ' return's serie-folio.
                Caja.GrabaIngreso(0, "EFECT", txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Egreso, False, Cn, t)
            End If
            ' A single commit covers the folio, the stock, the header, the lines, the source lines
            ' and the settlement. Any exception rolls all of them back.
            t.Commit()
        Catch ex As Exception
            t.Rollback()
            Cn.Close()
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
            Exit Sub
        End Try
        Cn.Close()
        Me.Cursor = Cursors.Default

        Dim MsgFolio As String = If(FolioVisto <> Val(txtFolio.Texto), "Por actualización el Folio a cambiado a " & txtFolio.Texto & ".", "")
        ' The CxC result is compared to the exact success text. Any other text is reported while
        ' the return stays saved.
        If AfectaCxC And MsgCxC <> "Movimiento creado con éxito" Then
            Mensaje.Mensaje("Devolución registrada con éxito, pero error al crear el abono: ", MsgCxC, True, False, True)
        Else
            Mensaje.Mensaje("Devolución registrada con éxito.", MsgFolio, True, False, True)
        End If
        ' After a save, the form locks so the return cannot be sent twice.
        Bloquear()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Prints by serie and folio, so it works for a return just saved and for one opened from
        ' the list.
        ImprimeDocumento(frmRuta.tipoDocumento.Devoluciones, "DEVOLUCIONES", txtSerie.Texto, txtFolio.Texto, "Impresión de Devolución")
    End Sub

    ''' <summary>Stamps the saved return as a CFDI egreso through 003's clsTimbrado, as the invoice form stamps an ingreso.</summary>
    Private Sub btnCFDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFDI.Click
        Dim Fact As Object = Tardio("clsCFDI.clsTimbrado")
        Fact.Serie = txtSerie.Texto
        Fact.Folio = txtFolio.Texto
        Fact.Cliente = txtCliente.Texto
        ' The egreso value of the nested enum is resolved by name.
        Fact.TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "egreso")
        Dim dtPartidas As New DataTable
        For Each Col As String In {"CODIGO", "CANTIDAD", "UMEDIDA", "DESCRIPCION", "PRECIONETO", "PRECIOSINIMP", "SUBTOTAL", "DESCTO", "%DESCTO", "IEPS", "IVA", "TOTAL", "%IEPS", "%IVA", "PRECIOCONDESC"}
            dtPartidas.Columns.Add(Col)
        Next
        For Each R As DataGridViewRow In Grid.Rows
            If R.IsNewRow Then Continue For
            ' An empty cell is sent as 0.
            Dim Valor = Function(Col As String) Val(If(R.Cells(Col).Value, 0).ToString)
            ' PRECIOSINIMP always goes as 0. PRECIONETO carries PRECIO, and PRECIOCONDESC carries
            ' PREC_DESC.
            dtPartidas.Rows.Add(R.Cells("CODIGO").Value, Valor("CANTIDAD"), R.Cells("UMED").Value, R.Cells("DESCRIPCION").Value, Valor("PRECIO"), 0, Valor("SUBTOTAL"), Valor("DESCUENTO"), Valor("%DESCTO"), Valor("IEPS"), Valor("IVA"), Valor("TOTAL"), Valor("%IEPS"), Valor("%IVA"), Valor("PREC_DESC"))
        Next
        With Fact
            .FacturaPeriodo = False
            .Observaciones = txtObservaciones.Text
            .ListaPrecio = cboPrecio.SelectedIndex + 1
            .Subtotal = txtSubTotal.Valor.ToString
            .Descuento = txtDescuento.Valor.ToString
            .IVA = txtIVA.Valor.ToString
            .IEPS = txtIEPS.Valor.ToString
            .Total = txtTotal.Valor.ToString
            .dtPartidas = dtPartidas
            .Mostrar()
            ' Once stamped, the button is disabled, so this window cannot stamp the return again.
            If .Ok Then btnCFDI.Enabled = False
        End With
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ' A new return opens in a fresh form, and this one closes.
        Dim Nueva As New frmDevoluciones
        Nueva.Show()
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
