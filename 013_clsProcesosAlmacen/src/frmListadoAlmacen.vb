' A warehouse listing form. On load it reads paging and view settings from INI files, builds a
' menu tree from the Menus table, and fills a document-type list from DEF_DOCTOS. btnMostrar
' queries the view named in strVista by date range, user and chosen document types into dt.
' RefrescaGrid then splits dt into pages of VistaDefault rows, and paginar shows one page at a
' time. The toolbar, the grid and the tree each open documents, processes or reports, with
' permission checks done through Acceso.
Imports System.Data.SqlClient

Public Class frmListadoAlmacen
    ''' <summary>
    ''' Holds the single table TablaArbol that CrearDataSet fills and CrearNodosDelPadre reads to
    ''' build TreeView1, so CrearDataSet must run first.
    ''' </summary>
    Private dataSetArbol As DataSet
    Private Cargado As Boolean = False

    ''' <summary>
    ''' Filled in step with ListBox by LlenadoFiltroX, so ListBox item i and Doctos(i) describe the
    ''' same document type; btnMostrar relies on that pairing.
    ''' </summary>
    Private Doctos() As RDoctos
    Private ElaboraDoctos() As RDoctos


    ''' <summary>
    ''' One entry per non-root menu row: TAG matches the tree node's Tag, and Vector is the menu ID
    ''' passed to Acceso when that node is double-clicked.
    ''' </summary>
    Private Structure Perfiles
        Dim Vector As Integer
        Dim TAG As String
    End Structure

    Public Structure RDoctos
        Dim Clave As String
        Dim Nombre As String
    End Structure

    ''' <summary>
    ''' False while RefrescaGrid refills cbxPaginas, so the SelectedIndexChanged handler ignores
    ''' those programmatic changes.
    ''' </summary>
    Private PFiltro As Boolean

    Private BindingSource1 As New BindingSource
    ''' <summary>
    ''' ini and fin are the first and last row indexes, counted from zero, of the page passed to
    ''' PaginarDGV.
    ''' </summary>
    Private ini As Integer
    Private fin As Integer
    ''' <summary>
    ''' Rows per page, taken from txtRegistros in RefrescaGrid; despite the name it is a count, not
    ''' a view.
    ''' </summary>
    Private VistaDefault As Integer
    Private TotalPaginas As Integer
    ''' <summary>
    ''' Public, as is RefrescaGrid, so code holding this form (SmartFiltro passes it as Llamador)
    ''' can replace dt and redraw the grid.
    ''' </summary>
    Public dt As DataTable
    ''' <summary>
    ''' Name of the database view or table that btnMostrar selects from; it is joined into the SQL
    ''' text, not passed as a parameter.
    ''' </summary>
    Private strVista As String
    Private Perfil() As Perfiles

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim fVistas As frmVistas
        Dim fx As frmFinInventarios

        ' Dispatches on the button's Tag string; a Tag that matches no case does nothing.
        Select Case e.Button.Tag
            Case "NUEVO"
                f = New frmSeleccionDocumento
                f.ShowDialog()
                ' Elabora runs only when the selection dialog reports Ok, but tmrDoctos is enabled
                ' either way.
                If f.Ok Then
                    Elabora(f.Tipo, f.Texto)
                End If
                tmrDoctos.Enabled = True

            Case "VER"
                Ver()

            Case "CANCELAR"
                Ver(True)

            Case "VISTAS"
                fVistas = New frmVistas
                fVistas.Seccion = "ALMACEN"
                ' Passes the current view name so the views form can show which one is in use.
                fVistas.VistaDefault = strVista
                fVistas.Show()
                fVistas = Nothing

            Case "SMART"
                SmartFiltro()

            Case "EXCEL"
                ExportaExcel()

            Case "APP"
                fx = New frmFinInventarios
                fx.Show()
        End Select
    End Sub
    Private Sub SmartFiltro()
        ' Shown modeless, so this method returns at once; the form gets the current view and a
        ' reference back to this form.
        Dim f As New frmSmartView
        f.strVista = strVista
        f.Llamador = Me
        f.Show()

        f = Nothing
    End Sub
    Private Sub ExportaExcel()
        ' Nothing to export until btnMostrar has filled dt.
        If dt Is Nothing Then Exit Sub
        Dim REC As Integer = dt.Rows.Count - 1

        ' dt is bound to gridAux so the copy below uses the grid's header texts and cell values
        ' rather than dt's raw column names. Two columns with the same header text would make
        ' Columns.Add throw.
        gridAux.DataSource = dt
        gridAux.Refresh()
        Dim dataSet As New DataSet()
        dataSet.Tables.Add()

        For i As Integer = 0 To gridAux.ColumnCount - 1 Step 1
            dataSet.Tables(0).Columns.Add(gridAux.Columns(i).HeaderText)
        Next

        For i = 0 To gridAux.RowCount - 1 Step 1
            Dim dataRow = dataSet.Tables(0).NewRow()
            For j = 0 To gridAux.Columns.Count - 1 Step 1
                dataRow(j) = gridAux.Rows(i).Cells(j).Value
            Next
            dataSet.Tables(0).Rows.Add(dataRow)
        Next

        Dim objApp_Late As Microsoft.Office.Interop.Excel.Application
        Dim objBook_Late As Microsoft.Office.Interop.Excel.Workbook
        Dim objSheet_Late As Microsoft.Office.Interop.Excel.Worksheet

        ' Starts a new Excel instance through COM interop with one workbook, and writes to its
        ' active sheet.
        objApp_Late = New Microsoft.Office.Interop.Excel.Application()
        objBook_Late = objApp_Late.Workbooks.Add
        objSheet_Late = objBook_Late.ActiveSheet
        objSheet_Late.Name = "Catálogo"

        Dim dTable As DataTable = dataSet.Tables(0)
        Dim iColumn As Integer = 0
        Dim iRow As Integer = 0

        For Each Col As DataColumn In dTable.Columns

            iColumn = iColumn + 1
            ' Excel cells are 1-based: row 1 holds the headers, and each data row i (counting from
            ' 1) goes to sheet row i + 1. For example, the third data row lands in row 4.
            objApp_Late.Cells(1, iColumn) = Col.ColumnName

        Next

        For Each Row As DataRow In dTable.Rows

            iRow = iRow + 1
            iColumn = 0

            For Each Col As DataColumn In dTable.Columns
                iColumn = iColumn + 1

                objApp_Late.Cells(iRow + 1, iColumn) = Row(Col.ColumnName)

            Next

        Next

        objSheet_Late.Columns.AutoFit()
        Dim f As Boolean = False
        Try

        Catch e As System.Exception
            f = False

        End Try

        ' Excel is made visible and left open for the user. Only this process's COM references are
        ' released, in sheet, book, application order, followed by a collection pass so the
        ' runtime wrappers are freed.
        objApp_Late.Visible = True
        If System.Runtime.InteropServices.Marshal.IsComObject(objApp_Late) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objSheet_Late)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objBook_Late)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objApp_Late)
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' Opens the document in the grid's current row through clsProcesos, in edit mode and, when
    ''' Cancelar is True, in cancel mode. The row must have DOCUMENTO and FOLIO columns. Any
    ''' exception, such as no current row, ends the method silently.
    ''' </summary>
    Private Sub Ver(Optional ByVal Cancelar As Boolean = False)
        Try
            Dim strDocumento As String = Grid.Item(Grid.Columns.Item("DOCUMENTO").Index, Grid.CurrentRow.Index).Value
            Dim lngFolio As Long = Grid.Item(Grid.Columns.Item("FOLIO").Index, Grid.CurrentRow.Index).Value

            Dim f As New clsProcesos
            f.Editar = True
            f.Cancelar = Cancelar
            f.Documento = strDocumento
            f.Folio = lngFolio
            f.Mostrar()
            f = Nothing

        Catch ex As Exception

        End Try
    End Sub
    Private Sub Refrescada()

    End Sub
    Private Sub paginar()
        ' The grid shows whatever PaginarDGV returns for dt rows ini through fin; dt itself is
        ' never bound to Grid directly.
        Grid.DataSource = PaginarDGV.paginarDataDridView(dt, ini, fin)

    End Sub


    Private Sub cambiar_pagina()
        ini = 0
        fin = 0
        ' The combo holds page numbers starting at 1, added by RefrescaGrid, so its Text parses as
        ' an integer.
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' Worked numbers with 100 per page: page 1 gives ini=0, fin=99, and page 3 gives
            ' ini=200, fin=299. Both values go to PaginarDGV as they are.
            ini = (Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If

        ' fin is pulled back to the last row index when it reaches Rows.Count.
        If fin >= dt.Rows.Count Then
            fin = dt.Rows.Count - 1
        End If
    End Sub


    Private Sub frmListadoAlmacen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim REC As Long
        Dim Texto As String
        Dim hoy As Date

        ' Page size comes from REGISTROS in Conf.ini, defaulting to 500; Val yields 0 for
        ' non-numeric text.
        REC = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REGISTROS", "500"))
        txtRegistros.Text = REC
        ' The view name defaults to VISTA_ALMACEN when Vistas.ini has no ALMACEN entry.
        strVista = ObtenerDatosIni(modProcesosAlmacen.AppPath() & "\Vistas.ini", "DATOS", "ALMACEN", "VISTA_ALMACEN")

        InicioBotones()
        LlenadoFiltroX()
        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList

        hoy = Date.Now
        ' Going back six days gives a seven-day range that includes today; for example, a Monday
        ' run starts on the previous Tuesday.
        hoy = DateAdd(DateInterval.Day, -6, hoy)
        txtFechaI.Fecha = hoy
        txtFechaF.Fecha = Date.Now

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4
        ' Must run before CrearNodosDelPadre, which reads the table built here; parent id 0 marks
        ' the root level.
        CrearDataSet()
        TreeView1.ImageList = ImageList2
        CrearNodosDelPadre(0, Nothing)


        ' Runs after InicioBotones, so when PeriodoCargado is true, button 0 stays disabled even
        ' if the user has that permission.
        If PeriodoCargado() Then
            ToolBar1.Buttons(0).Enabled = False
        End If

        Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        If Len(Texto) > 0 Then
            Me.Text = Me.Text & " ... [" & Texto & "]"
        End If

    End Sub

    Private Sub InicioBotones()
        ' Each of the first six toolbar buttons, by position, is enabled only when Acceso grants
        ' the matching permission id. Reordering the buttons in the designer would change which
        ' permission governs which button.
        ToolBar1.Buttons(0).Enabled = Acceso.Acceso(541, False, "")
        ToolBar1.Buttons(1).Enabled = Acceso.Acceso(542, False, "")
        ToolBar1.Buttons(2).Enabled = Acceso.Acceso(544, False, "")
        ToolBar1.Buttons(3).Enabled = Acceso.Acceso(546, False, "")
        ToolBar1.Buttons(4).Enabled = Acceso.Acceso(547, False, "")
        ToolBar1.Buttons(5).Enabled = Acceso.Acceso(545, False, "")

    End Sub
    ''' <summary>
    ''' Builds the in-memory tree table from the Menus rows for section ALM. Columns are read by
    ''' position: 1 is the name, 2 the node id, 3 the parent id, 4 the tag and 5 the image index.
    ''' </summary>
    Private Sub CrearDataSet()
        dataSetArbol = New DataSet("DataSetArbol")

        'Creando una tabla vacía

        Dim tableArbol As DataTable = dataSetArbol.Tables.Add("TablaArbol")
        tableArbol.Columns.Add("NombreNodo", GetType(String))
        tableArbol.Columns.Add("IdentificadorNodo", GetType(Integer))
        tableArbol.Columns.Add("IdentificadorPadre", GetType(Integer))
        tableArbol.Columns.Add("TAG", GetType(String))
        tableArbol.Columns.Add("Imagen", GetType(Integer))
        Dim dt As New DataTable

        Dim cn As New clsConexiones.clsConexiones
        Dim n As New SqlClient.SqlConnection
        If Not cn.Conexion(n) Then Exit Sub

        ' The Reportes and Procesos rows are inserted first, so among the root nodes they come
        ' ahead of the others.
        dt = cn.LeerSQL("Select * from Menus Where Seccion='ALM' and NODO in('Reportes','Procesos') order by column2", n)

        For c As Integer = 0 To dt.Rows.Count - 1
            InsertarDataRow(dt.Rows(c).Item(1).ToString(), dt.Rows(c).Item(2), dt.Rows(c).Item(3), dt.Rows(c).Item(4).ToString(), dt.Rows(c).Item(5))
        Next

        dt = cn.LeerSQL("Select * from Menus Where Seccion='ALM' and NODO not in('Reportes','Procesos') order by column2", n)
        ' The connection is closed only after both reads, since both use n.
        n.Close()

        For c As Integer = 0 To dt.Rows.Count - 1
            ' Perfil grows by one slot per row. It stays Nothing when this query returns no rows,
            ' or when the connection fails and the method exits early.
            ReDim Preserve Perfil(c)
            Perfil(c).TAG = dt.Rows(c)(4)
            Perfil(c).Vector = dt.Rows(c)("ID")

            InsertarDataRow(dt.Rows(c).Item(1).ToString(), dt.Rows(c).Item(2), dt.Rows(c).Item(3), dt.Rows(c).Item(4).ToString(), dt.Rows(c).Item(5))
        Next
    End Sub
    ''' <summary>
    ''' Recursively adds every row whose parent id equals indicePadre, under nodePadre or at the
    ''' root when nodePadre is Nothing, then descends with that row's own id. Menu data whose parent
    ''' links form a loop would recurse without end.
    ''' </summary>
    Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)
        Dim tableArbol As New DataView(dataSetArbol.Tables("TablaArbol"))
        tableArbol.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName & " = " & indicePadre.ToString

        Dim row As DataRowView
        For Each row In tableArbol
            Dim nodeTemporal As New TreeNode
            nodeTemporal.Text = row("NombreNodo").ToString.Trim
            nodeTemporal.Tag = row("TAG").ToString.Trim
            ' Image 0 also sets the state image key; any other value is used as both the normal
            ' and the selected index into ImageList2.
            If row("Imagen") = 0 Then
                nodeTemporal.ImageIndex = 0
                nodeTemporal.SelectedImageIndex = 0
                nodeTemporal.StateImageKey = 0
            Else
                nodeTemporal.ImageIndex = row("Imagen")
                nodeTemporal.SelectedImageIndex = row("Imagen")
            End If

            If nodePadre Is Nothing Then
                Me.TreeView1.Nodes.Add(nodeTemporal)
            Else
                nodePadre.Nodes.Add(nodeTemporal)
            End If
            CrearNodosDelPadre(Integer.Parse(row("IdentificadorNodo").ToString), nodeTemporal)
        Next
    End Sub
    ''' <summary>
    ''' Conversions happen at the call: the Menus columns passed for the ids and the image must
    ''' convert to Integer, or the call throws.
    ''' </summary>
    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, ByVal TAG As String, ByVal Imagen As Integer)
        Dim row As DataRow = dataSetArbol.Tables("TablaArbol").NewRow()
        row("NombreNodo") = column1
        row("IdentificadorNodo") = column2
        row("IdentificadorPadre") = column3
        row("TAG") = TAG
        row("Imagen") = Imagen
        dataSetArbol.Tables("TablaArbol").Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Loads the ALMACEN document types ordered by name. Rows with a null CLAVE are skipped in both
    ''' Doctos and ListBox, which keeps the two indexes aligned. If the connection fails, both stay
    ''' empty.
    ''' </summary>
    Private Sub LlenadoFiltroX()
        Dim NR As Integer

        Dim ConexionLocal As New clsConexiones.clsConexiones()
        Dim cn As New SqlClient.SqlConnection
        If Not ConexionLocal.Conexion(cn) Then Exit Sub
        ConexionLocal = Nothing

        Dim strSQL As String = "SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='ALMACEN' ORDER BY CONCEPTO"
        Dim com As New SqlClient.SqlCommand(strSQL, cn)
        Dim DR As SqlClient.SqlDataReader

        DR = com.ExecuteReader()

        Do While DR.Read()
            If DR.Item(0) IsNot System.DBNull.Value Then
                ReDim Preserve Doctos(NR)
                Doctos(NR).Clave = DR(0)
                Doctos(NR).Nombre = DR(1)

                Me.ListBox.Items.Add(DR(1))

                NR += 1
            End If
        Loop

        cn.Close()


    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Grid.Visible = True
        Me.Cursor = Cursors.WaitCursor

        Grid.VirtualMode = True
        dt = New DataTable
        Dim ds As New DataTable
        Dim Cmd As SqlCommand
        Dim cn As New SqlClient.SqlConnection
        Dim DBA As SqlDataAdapter
        Dim strSQL As String
        Dim i As Integer
        Dim f1 As Date
        Dim f2 As Date

        Dim con As New clsConexiones.clsConexiones
        If Not con.Conexion(cn) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Both date bounds are inclusive through BETWEEN, and the optional filters are appended
        ' with AND.
        strSQL = "Select * from " & strVista & " where FECHA BETWEEN @FechaI and @FechaF "

        If Len(txtUsuario.Texto) > 0 Then
            strSQL = strSQL & " AND USUARIO=@Usuario"
        End If

        ' Placeholders are named after the ListBox index, so picking items 1 and 4 gives
        ' "DOCUMENTO in (@Docto1,@Docto4,", and the Mid call removes the last comma.
        If Me.ListBox.SelectedIndex <> -1 Then
            strSQL = strSQL & " AND  DOCUMENTO in ("

            For i = 0 To Me.ListBox.Items.Count - 1 Step 1
                If Me.ListBox.GetSelected(i) Then
                    strSQL = strSQL & "@Docto" & i & ","
                End If
            Next

            strSQL = Mid(strSQL, 1, Len(strSQL) - 1)
            strSQL = strSQL & ")"
        End If

        Cmd = New SqlClient.SqlCommand(strSQL, cn)

        If Me.ListBox.SelectedIndex <> -1 Then
            For i = 0 To Me.ListBox.Items.Count - 1 Step 1
                If Me.ListBox.GetSelected(i) Then
                    Cmd.Parameters.Add("@Docto" & i, SqlDbType.VarChar)
                    ' Uses the same index i to read Doctos, relying on the alignment that
                    ' LlenadoFiltroX keeps.
                    Cmd.Parameters("@Docto" & i).Value = Doctos(i).Clave
                End If
            Next
        End If

        If Len(Me.txtUsuario.Texto) > 0 Then
            Cmd.Parameters.Add("@Usuario", SqlDbType.VarChar)
            Cmd.Parameters("@Usuario").Value = Me.txtUsuario.Texto
        End If

        f1 = txtFechaI.Fecha
        f2 = txtFechaF.Fecha

        ' SqlDbType.Date sends only the date part, so any time of day in txtFechaI or txtFechaF is
        ' dropped.
        Cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        Cmd.Parameters("@FechaI").Value = f1

        Cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        Cmd.Parameters("@FechaF").Value = f2

        DBA = New SqlDataAdapter(Cmd)
        DBA.Fill(dt)
        cn.Close()

        ' RefrescaGrid also restores the default cursor set to waiting above.
        RefrescaGrid()

    End Sub

    ''' <summary>
    ''' Rebuilds the page list from dt, shows page 1, then applies stored column widths and formats.
    ''' CInt throws if txtRegistros is not numeric, and the integer Mod throws if it holds 0.
    ''' </summary>
    Public Sub RefrescaGrid()

        Dim aa As Integer
        Dim NN As String
        Dim ii As Integer


        txtTotal.Text = dt.Rows.Count
        VistaDefault = CInt(txtRegistros.Text)

        ' Worked numbers with 100 per page: 250 rows gives aux 2.5, which CInt rounds to 2. Since
        ' 2 * 100 < 250, the check below raises it to 3. 260 rows rounds straight to 3 and stays
        ' there. With no rows, TotalPaginas is 0 and the combo stays empty.
        If dt.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = CInt(dt.Rows.Count / VistaDefault)
        Else
            Dim aux As Double = dt.Rows.Count / VistaDefault
            TotalPaginas = CInt(aux)
        End If
        If TotalPaginas * VistaDefault < dt.Rows.Count Then
            TotalPaginas += 1
        End If
        cbxPaginas.Items.Clear()
        PFiltro = False


        For i As Integer = 0 To TotalPaginas - 1
            cbxPaginas.Items.Add(i + 1)
        Next

        If cbxPaginas.Items.Count > 0 Then
            ' This raises SelectedIndexChanged, but PFiltro is still False, so page 1 is set
            ' directly below instead.
            cbxPaginas.SelectedIndex = 0
        End If
        PFiltro = True


        ini = 0
        ' Page 1 is set here without the clamp to Rows.Count - 1 that cambiar_pagina applies.
        fin = VistaDefault - 1
        paginar()

        BindingSource1.DataSource = dt

        Me.Cursor = Cursors.Default

        For ii = 0 To Grid.Columns.Count - 1 Step 1
            NN = Grid.Columns(ii).Name
            ' Column widths are looked up by column name in LISTADO_ALMACEN.ini, and -1 means keep
            ' the grid's width.
            aa = Val(ObtenerDatosIni(AppPath() & "\LISTADO_ALMACEN.ini", "DATOS", NN, "-1"))
            If aa <> -1 Then Grid.Columns(ii).Width = aa
            If Grid.Columns(ii).ValueType Is System.Type.GetType("System.String") Then
            ElseIf Grid.Columns(ii).ValueType Is System.Type.GetType("System.DateTime") Then
                Grid.Columns(ii).DefaultCellStyle.Format = "dd/MMM/yy"

            ElseIf Grid.Columns(ii).ValueType Is System.Type.GetType("System.Boolean") Then


            Else
                ' The type is read from dt.Columns(ii), which assumes grid column ii is dt column
                ' ii. Integer columns keep the default format; other numeric columns get two
                ' decimals and right alignment.
                If dt.Columns(ii).DataType Is System.Type.GetType("System.Int32") Then
                ElseIf dt.Columns(ii).DataType Is System.Type.GetType("System.Int64") Then

                Else


                    Grid.Columns(ii).DefaultCellStyle.Format = "#,##0.00"
                    Grid.Columns(ii).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If

            End If

        Next

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescada()
    End Sub

    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        ' Skips changes made while RefrescaGrid is filling the combo; user picks compute the new
        ' range, then redraw.
        If PFiltro = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        cambiar_pagina()

        paginar()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled on its first tick, so it only moves focus to the list once, after whatever
        ' enabled it.
        Timer1.Enabled = False
        ListBox.Focus()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim i As Integer
        Dim c As Integer
        Dim strT As String

        PanelDoctos.Visible = False

        If Me.ListBox.SelectedIndex = -1 Then
            txtDoctos.Texto = "TODOS"
        Else
            For i = 0 To Me.ListBox.Items.Count - 1 Step 1
                If Me.ListBox.GetSelected(i) Then
                    c += 1
                    ' Names are joined with "|", and the final one is trimmed, so picking two
                    ' gives "A|B".
                    strT = strT & Me.ListBox.Items(i).ToString & "|"
                End If
            Next
            strT = Mid(strT, 1, Len(strT) - 1)
            txtDoctos.Texto = strT
        End If
    End Sub

    Private Sub ListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        PanelDoctos.Visible = True
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Ver()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PanelDoctos.Visible = False
    End Sub

    Private Sub TreeView1_CursorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub TreeView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character 27 is Escape; marking it handled keeps the key from going further.
        If AscW(e.KeyChar) = 27 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try
            Dim REC As Integer
            Dim Rep As clsReportesAlmacen.clsReportesAlmacen
            Dim strVal As String
            Dim Texto As String
            Dim r As frmESConversion
            Dim f As frmConceptosConversion

            ' Group nodes only organise the tree and open nothing; the second check below also
            ' catches other capitalisations.
            If TreeView1.SelectedNode.Text = "Reportes" Or TreeView1.SelectedNode.Text = "Procesos" Then Exit Sub

            strVal = UCase(TreeView1.SelectedNode.Text)
            If strVal = "REPORTES" Or strVal = "PROCESOS" Then Exit Sub

            ' The loop stops at the first menu entry with this tag whose permission is granted. If
            ' none matches, REC ends at UBound+1 and the check below exits. If no menu rows were
            ' loaded, Perfil is Nothing, UBound throws, and the Catch shows the error.
            For REC = 0 To UBound(Perfil) Step 1
                If Perfil(REC).TAG = TreeView1.SelectedNode.Tag Then
                    If Acceso.Acceso(Perfil(REC).Vector, True, "") Then


                        Exit For
                    End If
                End If
            Next
            ' From here on the user holds the permission of a menu entry whose tag matches the
            ' selected node.
            If REC > UBound(Perfil) Then Exit Sub

            If TreeView1.SelectedNode.Tag = "CONV" Then
                Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CONVERSIONES", "ENTRADA", "")
                ' When Conf.ini has no CONVERSIONES/ENTRADA value, the concepts dialog is shown
                ' modally first; the conversion form opens afterwards in either case.
                If Texto = "" Then
                    f = New frmConceptosConversion
                    f.ShowDialog()
                    f = Nothing
                End If

                r = New frmESConversion
                r.Show()
                Exit Sub
            End If

            If TreeView1.SelectedNode.Tag = "CAMB" Then
                Dim t As New frmTraspaso
                t.Show()
                Exit Sub
            End If

            ' Any tag other than CONV or CAMB is handed to the reports class as a report key.
            Rep = New clsReportesAlmacen.clsReportesAlmacen
            Rep.Reporte(TreeView1.SelectedNode.Tag)
            Rep = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub txtFechaF_txtGotFocus() Handles txtFechaF.txtGotFocus
        PanelDoctos.Visible = False
    End Sub

    Private Sub txtFechaI_txtGotFocus() Handles txtFechaI.txtGotFocus
        PanelDoctos.Visible = False
    End Sub

    Private Sub txtUsuario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsuario.GotFocus
        PanelDoctos.Visible = False
    End Sub


    Private Sub Elabora(ByVal strProceso As String, ByVal strTexto As String)
        ' An empty process type means nothing was chosen; strTexto is not used here.
        If strProceso = "" Then Exit Sub
        Dim f As New clsProcesos
        f.Proceso(strProceso)
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking Enter handled stops the grid from moving to the next row first, so Ver opens
            ' the row the user was on.
            e.Handled = True

            Ver()
        End If


    End Sub


    End Class
