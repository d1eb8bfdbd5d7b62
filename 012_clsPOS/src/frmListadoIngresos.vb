' Lists the income records of the current cash register (GlobalCaja) from VISTA_INGRESOS, filtered
' by date range, payment concept and user, and shows them one page at a time; it can also copy the
' listing into a new Excel workbook. btnMostrar_Click loads every matching row into dt, works out
' the page count from the rows-per-page box and fills the page combo. Picking a page runs
' cambiar_pagina to set the ini/fin row range, then paginar to show that slice. On load, a side
' menu tree is built from Menus rows: CrearDataSet copies them into TablaArbol, and
' CrearNodosDelPadre adds the nodes recursively starting from parent id 0. Grid column widths are
' saved to and restored from LIST_INGRESOS.ini.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Windows.Forms

Public Class frmListadoIngresos
    ''' <summary>
    ''' While False, cbxPaginas_SelectedIndexChanged returns at once, so rebuilding the page list
    ''' does not trigger paging halfway through.
    ''' </summary>
    Private PFiltro As Boolean
    Private BindingSource1 As New BindingSource()
    ''' <summary>
    ''' ini and fin hold the zero-based, inclusive row range of the page handed to PaginarDGV.
    ''' </summary>
    Private ini As Integer
    Private fin As Integer
    ''' <summary>
    ''' Rows per page, read from txtRegistros each time the list is shown.
    ''' </summary>
    Private VistaDefault As Integer
    Private TotalPaginas As Integer
    ''' <summary>
    ''' Holds the full query result; pages and the Excel export are both taken from it.
    ''' </summary>
    Dim dt As DataTable
    Dim dataSetArbol As DataSet

    ''' <summary>
    ''' Chooses the action by the button's Tag: NUEVO opens a modal dialog, while ABONO opens a form
    ''' without waiting for it to close.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "NUEVO"
                Dim MyObj As New frmIngresosEgresos
                MyObj.ShowDialog()
                MyObj = Nothing
            Case "ABONO"
                Dim MyObj As New frmAbonoTickets
                MyObj.Show()
            Case "EXCEL"
                ExportaExcel()
        End Select
    End Sub
    ''' <summary>
    ''' dt is only set by btnMostrar_Click, so the export does nothing until the list is shown.
    ''' </summary>
    Private Sub ExportaExcel()
        If dt Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim Countper As Integer = dt.Rows.Count - 1
        ' The data goes through the hidden gridAux, so the exported column names are the grid's
        ' header texts, not the raw field names.
        gridAux.DataSource = dt
        gridAux.Refresh()
        ' Create a New dataset. Add a New table with Each column in gridAux
        Dim ds As New DataSet
        ds.Tables.Add()
        For a As Integer = 0 To gridAux.ColumnCount - 1
            ds.Tables(0).Columns.Add(gridAux.Columns(a).HeaderText)
        Next
        ' Cells are copied by position, so column x of the new table takes its value from grid
        ' column x.
        For i = 0 To gridAux.RowCount - 1
            Dim nuevaFila As DataRow = ds.Tables(0).NewRow
            For x = 0 To gridAux.Columns.Count - 1
                nuevaFila(x) = gridAux.Rows(i).Cells(x).Value
            Next
            ds.Tables(0).Rows.Add(nuevaFila)
        Next
        ' Open Excel
        Dim t As Type = Type.GetTypeFromCLSID(New Guid("00024500-0000-0000-C000-000000000046"))
        Dim a_app As Microsoft.Office.Interop.Excel.Application
        Dim a_book As Microsoft.Office.Interop.Excel.Workbook
        Dim a_sheet As Microsoft.Office.Interop.Excel.Worksheet
        ' Starts a new Excel instance through late binding and renames the workbook's active sheet
        ' to "Listado".
        a_app = CreateObject("Excel.Application")
        a_book = a_app.Workbooks.Add
        a_sheet = a_book.ActiveSheet
        a_sheet.Name = "Listado"

        ' Fill the Excel worksheet with the data in the DataTable.
        Dim dtData As DataTable = ds.Tables(0)
        Dim col As Integer = 0
        Dim row As Integer = 0
        ' Excel cells are 1-based: the headers go in row 1 and data row n goes in sheet row n + 1,
        ' so the first record lands in row 2.
        For Each col_i As DataColumn In dtData.Columns
            col += 1
            a_app.Cells(1, col) = col_i.ColumnName
        Next

        For Each row_i As DataRow In dtData.Rows
            row += 1
            col = 0
            For Each col_i As DataColumn In dtData.Columns
                col += 1
                a_app.Cells(row + 1, col) = row_i(col_i.ColumnName)
            Next
        Next
        a_sheet.Columns.AutoFit()

        Dim OK As Boolean = False
        Try
        Catch ex As Exception
            OK = False
        End Try
        Me.Cursor = Cursors.Default
        ' The workbook is only made visible at the end and is left unsaved for the user.
        a_app.Visible = True
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Me.Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True
        dt = New DataTable
        Dim Conies As New clsConexiones.clsConexiones
        Dim CnnStr As New SqlConnection
        If Not Conies.Conexion(CnnStr) Then Exit Sub
        ' "WHERE 1=1" lets each optional filter below be appended with a leading AND.
        Dim strSQL As String = "Select * from VISTA_INGRESOS WHERE 1=1 "
        ' The date clause is added only when txtFechaI has text, but both date parameters are
        ' added further down in every case.
        If Len(txtFechaI.Texto) > 0 Then
            strSQL &= " AND FECHA BETWEEN @FechaI AND @FechaF "
        End If
        If cboConcepto.SelectedIndex > 0 Then
            strSQL &= " AND CONCEPTO=@Concepto "
        End If
        If Len(txtUsuario.Texto) > 0 Then
            strSQL &= " AND USUARIO=@Usuario"
        End If
        ' The cash register filter is always applied, using GlobalCaja.
        strSQL &= " AND CAJA=@CAJA"

        Dim DtAdapter As SqlDataAdapter
        Dim cmd As New SqlCommand
        cmd = New SqlCommand(strSQL, CnnStr)

        If Len(txtUsuario.Texto) > 0 Then
            cmd.Parameters.Add("@Usuario", SqlDbType.VarChar)
            cmd.Parameters("@Usuario").Value = txtUsuario.Texto
        End If

        cmd.Parameters.Add("@Caja", SqlDbType.Int)
        cmd.Parameters("@Caja").Value = GlobalCaja

        If cboConcepto.SelectedIndex > 0 Then
            cmd.Parameters.Add("@Concepto", SqlDbType.VarChar)
            cmd.Parameters("@Concepto").Value = cboConcepto.Text
        End If

        Dim FechaI As Date = txtFechaI.Fecha
        Dim FechaF As Date = txtFechaF.Fecha
        cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        cmd.Parameters("@FechaI").Value = FechaI

        cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        cmd.Parameters("@FechaF").Value = FechaF

        DtAdapter = New SqlDataAdapter(cmd)
        ' If the fill fails, the connection is closed and the cursor restored before the exception
        ' is passed on to the caller.
        Try
            DtAdapter.Fill(dt)
        Catch
            CnnStr.Close()
            Me.Cursor = Cursors.Default
            Throw
        End Try

        txtTotal.Text = dt.Rows.Count

        VistaDefault = txtRegistros.Text
        ' Dividing two integers with / gives a Double, and assigning it to an Integer rounds it.
        ' With 100 rows per page, 260 rows give 2.6, which rounds to 3. With 240 rows, 2.4 rounds
        ' to 2, and the check below raises it to 3.
        If dt.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = dt.Rows.Count / VistaDefault
        Else
            Dim nip As Double = dt.Rows.Count / VistaDefault
            TotalPaginas = nip
        End If

        ' si el total de paginas multiplicado por la vista es menor al total de registros se incrementa 1
        If TotalPaginas * VistaDefault < dt.Rows.Count() Then
            TotalPaginas = TotalPaginas + 1
        End If
        ' PFiltro stays False while the list is rebuilt, so setting SelectedIndex to 0 does not
        ' page; the first page is shown directly below.
        cbxPaginas.Items.Clear()
        PFiltro = False
        For a As Integer = 0 To TotalPaginas - 1
            'añade la pagina al combobox de paginas
            cbxPaginas.Items.Add(a + 1)
        Next
        If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0

        PFiltro = True

        ' Starts at the first page. Unlike cambiar_pagina, fin is not clamped to the last row
        ' here.
        ini = 0
        fin = VistaDefault - 1
        paginar()

        BindingSource1.DataSource = dt
        CnnStr.Close()
        Me.Cursor = Cursors.Default

        Dim nombredecolumna As String
        Dim anchodecolumna As Integer

        ' Restores each saved width, where "-1" means none was saved. Setting Width raises
        ' Grid_ColumnWidthChanged, which writes the same value back to the ini file.
        For a As Integer = 0 To Grid.Columns.Count - 1
            nombredecolumna = Grid.Columns(a).Name
            anchodecolumna = Val(ObtenerDatosIni(AppPath() & "\LIST_INGRESOS.ini", "DATOS", nombredecolumna, "-1"))
            If anchodecolumna <> -1 Then
                Grid.Columns(a).Width = anchodecolumna
            End If

            ' HORA is shown as hour and minute, dates as day/month/year, and strings, booleans and
            ' Int32/Int64 columns keep the default format. Any other type, such as decimals, gets
            ' thousands separators, two decimals and right alignment. The integer checks read
            ' dt.Columns(a), so they rely on grid column a matching dt column a.
            If Grid.Columns(a).Name = "HORA" Then
                Grid.Columns(a).DefaultCellStyle.Format = "H:mm"
            Else
                If Grid.Columns(a).ValueType = Type.GetType("System.String") Then
                ElseIf Grid.Columns(a).ValueType = Type.GetType("System.DateTime") Then
                    Grid.Columns(a).DefaultCellStyle.Format = "dd/MMM/yy"
                ElseIf Grid.Columns(a).ValueType = Type.GetType("System.Boolean") Then
                ElseIf dt.Columns(a).DataType = Type.GetType("System.Int32") Then
                ElseIf dt.Columns(a).DataType = Type.GetType("System.Int64") Then
                Else
                    Grid.Columns(a).DefaultCellStyle.Format = "#,##0.00"
                    Grid.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            End If

        Next

    End Sub

    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        If Not PFiltro Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        cambiar_pagina()
        paginar()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmListadoIngresos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mbool As Boolean = False
        ' The CREDITOPOS setting in Conf.ini shows or hides the second toolbar button.
        mbool = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)
        ToolBar1.Buttons(1).Visible = mbool

        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList

        txtFechaI.Fecha = Date.Now
        txtFechaF.Fecha = Date.Now

        txtCaja.Texto = GlobalCaja
        ' In cashier mode the user filter is shown and filled with the current user. In day mode
        ' it is hidden and cleared, so no user filter is applied. If neither flag is set, the
        ' controls keep their designer state.
        If GloCortexCajero Then
            lblUsuario.Visible = True
            txtUsuario.Visible = True
            txtUsuario.Texto = GlobalUsuario
        ElseIf GloCortexDia Then
            lblUsuario.Visible = False
            txtUsuario.Visible = False
            txtUsuario.Texto = ""
        End If
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#FFF380")

        Dim Notas As New clsNotas

        Dim ds As DataTable = Notas.LeerSQL("SELECT * FROM FORMAS_PAGO ORDER BY CLAVE")
        cboConcepto.Items.Add("TODOS")
        For Each row As DataRow In ds.Rows
            cboConcepto.Items.Add(row("CLAVE"))
        Next
        If cboConcepto.Items.Count > 0 Then
            cboConcepto.SelectedIndex = 0
        End If

        Notas = Nothing

        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        ' The tree data has to exist before CrearNodosDelPadre filters it.
        CrearDataSet()
        
        TreeView1.ImageList = ImageList2
        CrearNodosDelPadre(0, Nothing)

    End Sub
    ''' <summary>
    ''' Reads the Menus rows of section ING in column2 order and copies fields 1 to 5 by position as
    ''' name, node id, parent id, tag and image index. TablaArbol is added only after the connection
    ''' succeeds.
    ''' </summary>
    Private Sub CrearDataSet()
        dataSetArbol = New DataSet("DataSetArbol")
        Dim dt As New DataTable
        Dim Conies As New clsConexiones.clsConexiones
        Dim CnnStr As New SqlConnection
        If Not Conies.Conexion(CnnStr) Then Exit Sub
        dt = Conies.LeerSQL("Select * from Menus Where Seccion='ING' order by column2", CnnStr)

        CnnStr.Close()

        Dim TablaArbol As DataTable = dataSetArbol.Tables.Add("TablaArbol")
        TablaArbol.Columns.Add("NombreNodo", GetType(String))
        TablaArbol.Columns.Add("IdentificadorNodo", GetType(Integer))
        TablaArbol.Columns.Add("IdentificadorPadre", GetType(Integer))
        TablaArbol.Columns.Add("TAG", GetType(String))
        TablaArbol.Columns.Add("Imagen", GetType(Integer))

        For i As Integer = 0 To dt.Rows.Count - 1
            InsertarDataRow(dt.Rows(i).Item(1).ToString, CInt(dt.Rows(i).Item(2)), CInt(dt.Rows(i).Item(3)), dt.Rows(i).Item(4).ToString, CInt(dt.Rows(i).Item(5)))
        Next

    End Sub
    ''' <summary>
    ''' Adds every row whose parent id equals indicePadre under nodePadre, or at the top level when
    ''' nodePadre is Nothing, then recurses with that row's own id. For example, a row with id 5 and
    ''' parent 0 becomes a root node, and rows with parent 5 become its children. The ids must form
    ''' a tree with no cycles, because the recursion has no depth limit.
    ''' </summary>
    Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)
        Dim RowsPadre As New DataView(dataSetArbol.Tables("TablaArbol"))
        RowsPadre.RowFilter = _
            dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName _
            & " = " & indicePadre.ToString()
        For Each datarowView As DataRowView In RowsPadre
            Dim nodeHijo As New TreeNode()
            nodeHijo.Text = datarowView("NombreNodo").ToString.Trim()
            nodeHijo.Tag = datarowView("TAG").ToString.Trim()
            ' Image 0 uses index 0 for both the normal and the selected state; any other value is
            ' used directly for both.
            If datarowView("Imagen") = 0 Then
                nodeHijo.ImageIndex = 0
                nodeHijo.SelectedImageIndex = 0
                nodeHijo.StateImageKey = 0
            Else
                nodeHijo.ImageIndex = datarowView("Imagen")
                nodeHijo.SelectedImageIndex = datarowView("Imagen")
            End If

            If nodePadre Is Nothing Then
                TreeView1.Nodes.Add(nodeHijo)
            Else
                nodePadre.Nodes.Add(nodeHijo)
            End If
            CrearNodosDelPadre(Int32.Parse(datarowView("IdentificadorNodo").ToString()), nodeHijo)
        Next

    End Sub
    Private Sub InsertarDataRow(ByVal column1 As String, _
                                ByVal column2 As Integer, _
                                ByVal column3 As Integer, TAG As String, Imagen As Integer)

        Dim nuevaDataRow As DataRow = dataSetArbol.Tables("TablaArbol").NewRow()
        nuevaDataRow("NombreNodo") = column1
        nuevaDataRow("IdentificadorNodo") = column2
        nuevaDataRow("IdentificadorPadre") = column3
        nuevaDataRow("TAG") = TAG
        nuevaDataRow("Imagen") = Imagen
        dataSetArbol.Tables("TablaArbol").Rows.Add(nuevaDataRow)

    End Sub
    ''' <summary>
    ''' Replaces the grid's source with the rows ini through fin of dt, so the grid shows only the
    ''' current page.
    ''' </summary>
    Private Sub paginar()

        Grid.DataSource = PaginarDGV.paginarDataDridView(dt, ini, fin)

    End Sub
    Private Sub cambiar_pagina()

        ini = 0
        fin = 0

        ' Page "1" gives the same range as the general formula, ini 0 and fin VistaDefault − 1.
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' Worked example with 100 rows per page: page 2 gives ini = 100 and fin = 199, and page
            ' 3 gives ini = 200 and fin = 299.
            ini = (Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If

        ' Clamps the last page: with 250 rows and 100 per page, page 3 gives fin 299, which
        ' becomes 249.
        If fin >= dt.Rows.Count() Then
            fin = dt.Rows.Count() - 1
        End If

    End Sub

    ''' <summary>
    ''' Saves each width under the column's name, so the next listing restores it.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\LIST_INGRESOS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    ''' <summary>
    ''' Opens a modal form chosen by the selected node's Tag and ignores unknown tags. Any
    ''' exception, including one from a double-click with no node selected, ends in the empty Catch.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(sender As Object, e As EventArgs) Handles TreeView1.DoubleClick
        Try
            If TreeView1.SelectedNode.Tag = "COMPFISCAL" Then
                Dim MyObje As New frmCompFiscal
                MyObje.ShowDialog()
                MyObje = Nothing
            ElseIf TreeView1.SelectedNode.Tag = "FORMAS" Then
                Dim MyObje As New frmRepIngresosEgresos
                MyObje.ShowDialog()
                MyObje = Nothing
            ElseIf TreeView1.SelectedNode.Tag = "ING" Then
                Dim MyObj As New frmIngresosEgresos
                MyObj.ShowDialog()
                MyObj = Nothing
            ElseIf TreeView1.SelectedNode.Tag = "CREDCLIE" Then
                Dim MiForma As New frmCreditos
                MiForma.ShowDialog()
                MiForma = Nothing
            Else
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
    End Sub

    ''' <summary>
    ''' Raising Avanza moves focus to the next control by sending a Tab key; the other Avanza
    ''' handlers below do the same.
    ''' </summary>
    Private Sub txtFechaI_Avanza() Handles txtFechaI.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFechaI_Load(sender As Object, e As EventArgs) Handles txtFechaI.Load

    End Sub

    Private Sub txtFechaF_Avanza() Handles txtFechaF.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFechaF_Load(sender As Object, e As EventArgs) Handles txtFechaF.Load

    End Sub

    Private Sub txtUsuario_Avanza() Handles txtUsuario.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtUsuario_Load(sender As Object, e As EventArgs) Handles txtUsuario.Load

    End Sub

    Private Sub txtCaja_Avanza() Handles txtCaja.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtCaja_Load(sender As Object, e As EventArgs) Handles txtCaja.Load

    End Sub
End Class
