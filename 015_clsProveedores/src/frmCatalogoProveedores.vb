''' <summary>
''' Shows a paged, filterable grid of supplier rows read from a configurable SQL view, alongside a
''' tree of report entries loaded from the Menus table. Search goes from btnMostrar_Click or
''' Refrescada into the shared DataTable dt, then through RefrescaGrid to the page combo, and
''' paginar binds only the rows from ini to fin to the grid. The view name in strVista must be set
''' before LlenadoFiltroX and the queries run, which is why Load reads it first. CrearDataSet fills
''' both dataSetArbol and Perfil before the tree is built, and the tree's double-click handler
''' checks access through Perfil. Toolbar buttons open the supplier editor, delete a supplier, pick
''' views, open the smart filter or export to Excel.
''' </summary>
Public Class frmCatalogoProveedores
    ''' <summary>
    ''' Pairs a menu entry's TAG with the numeric access code passed to Acceso.Acceso before that
    ''' entry's report may run.
    ''' </summary>
    Private Structure Perfiles
        Dim Vector As Integer
        Dim TAG As String
    End Structure

    ''' <summary>
    ''' Holds the single table "TablaArbol" that CrearNodosDelPadre reads to build TreeView1.
    ''' </summary>
    Private dataSetArbol As DataSet
    ''' <summary>
    ''' False while cbxPaginas is being refilled, so cbxPaginas_SelectedIndexChanged ignores the
    ''' index changes caused by the refill.
    ''' </summary>
    Dim PFiltro As Boolean
    Dim BindingSource1 As New BindingSource
    ''' <summary>
    ''' ini and fin are inclusive row bounds of the page shown; VistaDefault is rows per page taken
    ''' from txtRegistros; TotalPaginas is the page count.
    ''' </summary>
    Dim ini, fin, VistaDefault, TotalPaginas As Integer
    ''' <summary>
    ''' Full result of the last search; the grid shows only a page of it and ExportaExcel exports
    ''' all of it.
    ''' </summary>
    Public dt As DataTable
    Public strVista As String
    ''' <summary>
    ''' Grown one entry per menu row in CrearDataSet, so Perfil(i) matches the i-th row read from
    ''' Menus.
    ''' </summary>
    Private Perfil() As Perfiles
    ''' <summary>
    ''' Saved in GotFocus so LostFocus can restore the filter box colour after the highlight.
    ''' </summary>
    Dim meColor As Color

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim mFrm As frmProveedores
        Dim Frm As frmVistas

        ' Dispatches on the button Tag, not on its position, so reordering the toolbar keeps each
        ' action.
        Select Case e.Button.Tag
            Case "NUEVO"
                ' Opened without a modal wait, so the grid is not reloaded after a new supplier is
                ' saved.
                mFrm = New frmProveedores
                mFrm.Show()
                mFrm = Nothing
            Case "VER"
                Ver()
            Case "ELIMINAR"
                Eliminar()
            Case "VISTAS"
                ' The view form receives the section name and the current view so it can show
                ' which one is in use.
                Frm = New frmVistas
                Frm.Seccion = "PROVEEDORES"
                Frm.VistaDefault = strVista
                Frm.Show()
                Frm = Nothing
            Case "SMART"
                SmartFiltro()
            Case "EXCEL"
                ExportaExcel()
        End Select
    End Sub

    Private Sub txtFiltro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFiltro.GotFocus
        ' The colour is captured before the highlight is set, otherwise LostFocus would restore
        ' the highlight colour.
        meColor = txtFiltro.BackColor
        txtFiltro.BackColor = Color.FromArgb(153, 179, 204)
        txtFiltro.SelectionStart = 0
        txtFiltro.SelectionLength = txtFiltro.TextLength
        txtFiltro.SelectAll()
    End Sub

    Private Sub txtFiltro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFiltro.KeyDown
        If e.KeyCode = Keys.Down Then
            ' Handled stops the key from also moving the caret; focus moves straight to the grid.
            e.Handled = True
            Grid.Focus()
        End If
    End Sub

    Private Sub txtFiltro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFiltro.KeyPress
        ' Enter runs the same search as the Mostrar button, and Handled stops the beep of a
        ' single-line box.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            btnMostrar.PerformClick()
            Exit Sub
        End If
    End Sub

    Private Sub txtFiltro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFiltro.LostFocus
        txtFiltro.BackColor = meColor
    End Sub

    Private Sub SmartFiltro()
        Dim Frm As frmSmartView

        Frm = New frmSmartView
        Frm.strVista = strVista
        ' Shown modally, so the catalog waits until the smart filter closes.
        Frm.ShowDialog()
        Frm = Nothing
    End Sub

    Private Sub ExportaExcel()
        Dim myDataTable As DataTable, Fila As Integer
        Dim j As Integer
        Dim myNewRow As DataRow
        Dim myDataSet As DataSet
        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim xlHoja As Microsoft.Office.Interop.Excel.Worksheet
        Dim iColum, iRows As Integer
        Dim RowsInicio As Integer
        Dim bBanderaExcel As Boolean

        Try
            ' Binding dt to gridAux first lets the exported column names be the grid's header
            ' texts, not the raw field names.
            RowsInicio = dt.Rows.Count - 1
            gridAux.DataSource = dt
            gridAux.Refresh()

            myDataSet = New DataSet
            myDataSet.Tables.Add()
            For iColum = 0 To gridAux.ColumnCount - 1
                ' Header texts become DataColumn names; two equal headers make Columns.Add throw,
                ' which the outer Catch shows in a message box.
                myDataSet.Tables(0).Columns.Add(gridAux.Columns(iColum).HeaderText)
            Next

            For iRows = 0 To gridAux.RowCount - 1
                myNewRow = myDataSet.Tables(0).NewRow()
                For iColum = 0 To gridAux.Columns.Count - 1
                    ' Each cell value is copied by column position, so the new row's columns line
                    ' up with the headers added above.
                    myNewRow(iColum) = gridAux.Rows(iRows).Cells(iColum).Value
                Next
                myDataSet.Tables(0).Rows.Add(myNewRow)
            Next

            xlApp = New Microsoft.Office.Interop.Excel.Application
            xlLibro = xlApp.Workbooks.Add
            xlHoja = xlLibro.ActiveSheet
            xlHoja.Name = "Catálogo"

            myDataTable = myDataSet.Tables(0)

            j = 0
            Fila = 0
            Dim row As DataRow
            Dim column As DataColumn
            ' Excel cells are 1-based, so j starts at 1 and the header row fills row 1; with 3
            ' columns it writes A1 to C1.
            For Each column In myDataTable.Columns
                j = j + 1
                xlApp.Cells(1, j) = column.ColumnName
            Next

            For Each row In myDataTable.Rows
                ' Data starts in row 2, below the headers; the first data row has Fila = 1 and is
                ' written to row Fila + 1.
                Fila = Fila + 1
                j = 0
                For Each column In myDataTable.Columns
                    j = j + 1
                    xlApp.Cells(Fila + 1, j) = row.Item(column.ColumnName)
                Next
            Next

            xlHoja.Columns.AutoFit()
            bBanderaExcel = False
            Try
            Catch ex As Exception
                bBanderaExcel = False
            End Try

            ' The workbook is never saved here; it is just shown so the user can save or edit it
            ' in Excel.
            xlApp.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Eliminar()
        Dim Clave As String, cn As SqlClient.SqlConnection
        Dim Cnx As clsConexiones.clsConexiones
        Dim dtTemp As DataTable

        Try
            ' The key is read from the column named CLAVE in the current row; with no current row
            ' this throws and the Catch shows the message.
            Clave = Grid.Item(Grid.Columns.Item("CLAVE").Index, Grid.CurrentRow.Index).Value
            ' Each apostrophe is doubled so the key can sit inside the quoted literals of the
            ' queries below.
            Clave = Replace(Clave, "'", "''")
            Cnx = New clsConexiones.clsConexiones
            cn = New SqlClient.SqlConnection
            If Not Cnx.Conexion(cn) Then Exit Sub

            dtTemp = New DataTable
            ' A supplier is deleted only when it has no rows in purchases, orders or returns; each
            ' check closes the connection before leaving.
            dtTemp = Cnx.LeerSQL("SELECT FOLIO FROM COMPRAS_CAB WHERE PROVEEDOR='" & Clave & "'", cn)
            If dtTemp.Rows.Count > 0 Then
                Mensaje.Mensaje("No puedes eliminar un Proveedor que tiene Compras realizadas.", "", True, False, True)
                cn.Close()
                Exit Sub
            End If

            dtTemp = New DataTable
            dtTemp = Cnx.LeerSQL("SELECT FOLIO FROM ORDENES_CAB WHERE PROVEEDOR='" & Clave & "'", cn)
            If dtTemp.Rows.Count > 0 Then
                Mensaje.Mensaje("No puedes eliminar un Proveedor que tiene Ordenes realizadas.", "", True, False, True)
                cn.Close()
                Exit Sub
            End If

            dtTemp = New DataTable
            dtTemp = Cnx.LeerSQL("SELECT FOLIO FROM DEVOLUCIONESCMPA_CAB WHERE PROVEEDOR='" & Clave & "'", cn)
            If dtTemp.Rows.Count > 0 Then
                Mensaje.Mensaje("No puedes eliminar un Proveedor que tiene Devoluciones realizadas.", "", True, False, True)
                cn.Close()
                Exit Sub
            End If

            ' The delete runs only after all three checks find no rows, and Refrescada then
            ' reloads the grid on the same page and row.
            Cnx.EjecutaSQL("Delete from Proveedores where clave='" & Clave & "'", cn)
            cn.Close()
            Refrescada()
            Mensaje.Mensaje("Proveedor eliminado con éxito.", "", True, False, True)
        Catch ex As Exception
            ' cn is checked because the exception may come before the connection object exists.
            If cn IsNot Nothing Then cn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Ver()
        Try
            ' CurrentRow is Nothing when the grid has no rows, so reading its Index throws and the
            ' empty Catch ends the method quietly.
            If Grid.CurrentRow.Index = -1 Then Exit Sub
            Dim Clave As String = Grid.Item(Grid.Columns.Item("CLAVE").Index, Grid.CurrentRow.Index).Value

            Dim Frm As frmProveedores
            Frm = New frmProveedores
            ' Editar with Clave makes the editor load that supplier; ShowDialog blocks until it
            ' closes, and the grid is not reloaded afterwards.
            Frm.Editar = True
            Frm.Clave = Clave
            Frm.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Refrescada()
        Dim strSql As String
        Dim Cnx As clsConexiones.clsConexiones
        Dim cm As SqlClient.SqlCommand
        Dim cn As SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim Condicion As String
        Dim Pagina As Integer
        Dim CteActivo As Long

        Try
            ' Refrescada always uses the "contains" match on the chosen column, whatever
            ' cboCondicion holds, and then keeps the current page and row.
            Grid.VirtualMode = True

            dt = New DataTable
            ' The page is saved before the combo is rebuilt, because the rebuild resets it to the
            ' first page.
            Pagina = cbxPaginas.SelectedIndex
            ' The current row index is kept so the same position is selected after reloading. With
            ' no current row, the first row is used.
            If Grid.CurrentRow IsNot Nothing Then CteActivo = Grid.CurrentRow.Index

            cn = New SqlClient.SqlConnection
            Cnx = New clsConexiones.clsConexiones
            If Not Cnx.Conexion(cn) Then Exit Sub

            ' Wrapping the column name in brackets and doubling any ']' keeps a name with spaces
            ' or brackets a single identifier.
            Condicion = "[" & Replace(cboFiltrarX.Text, "]", "]]") & "]"
            strSql = "Select * from " & strVista & " where " & Condicion & " LIKE '%' + @Cod + '%'"

            cm = New SqlClient.SqlCommand(strSql, cn)
            ' The filter text goes in as a parameter; an empty text matches every row that has a
            ' value in that column.
            cm.Parameters.Add("@Cod", SqlDbType.VarChar)
            cm.Parameters("@Cod").Value = txtFiltro.Text

            da = New SqlClient.SqlDataAdapter(cm)
            da.Fill(dt)
            txtTotal.Text = dt.Rows.Count

            ' Rows per page come from the text box as an implicit conversion; a non-number or zero
            ' throws, which the Catch shows.
            VistaDefault = txtRegistros.Text

            'Revisar si los campos son multiplos de 100
            If dt.Rows.Count Mod VistaDefault = 0 Then
                TotalPaginas = dt.Rows.Count / VistaDefault
            Else
                ' Integer assignment rounds the quotient: 260 rows at 100 per page give 2.6,
                ' rounded to 3.
                Dim TPaginas As Double = dt.Rows.Count / VistaDefault
                TotalPaginas = TPaginas
            End If

            ' Rounding can fall short: 250 rows give 2.5, which rounds to 2, and since 200 < 250
            ' this adds a page, giving 3.
            If ((TotalPaginas * VistaDefault) < dt.Rows.Count) Then
                TotalPaginas = TotalPaginas + 1
            End If

            cbxPaginas.Items.Clear()
            ' Refilling the combo raises SelectedIndexChanged; PFiltro stops that handler from
            ' paging while ini and fin are set directly below.
            PFiltro = False

            For i = 0 To TotalPaginas - 1
                cbxPaginas.Items.Add(i + 1)
            Next
            If cbxPaginas.Items.Count > 0 Then
                cbxPaginas.SelectedIndex = 0
            End If
            PFiltro = True

            ini = 0
            fin = VistaDefault - 1
            paginar()

            BindingSource1.DataSource = dt

            cn.Close()

            ' Here PFiltro is already True, so choosing a page other than the first raises the
            ' handler, which recomputes ini and fin and repages the grid.
            If Pagina >= 0 AndAlso Pagina < cbxPaginas.Items.Count Then cbxPaginas.SelectedIndex = Pagina

            ' The saved row is restored only if it still exists in the page shown; with an empty
            ' grid nothing is selected.
            If CteActivo < Grid.Rows.Count Then
                Grid.Rows(CteActivo).Selected = True
                Grid.CurrentCell = Grid.Rows(CteActivo).Cells(0)
            End If
        Catch ex As Exception
            If cn IsNot Nothing Then cn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub paginar()
        ' Binds only rows ini to fin of dt; ini and fin must be set, by RefrescaGrid, Refrescada
        ' or cambiar_pagina, before this is called.
        Grid.DataSource = PaginarDGV.paginarDataDridView(dt, ini, fin)
    End Sub

    Private Sub cambiar_pagina()
        ini = 0
        fin = 0

        ' The page number is read from the combo text, since the items are the numbers 1 to
        ' TotalPaginas.
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' For pages after the first with 100 rows per page: page 2 gives ini = 100, fin = 199.
            ' For page 3 of 250 rows, ini = 200, and fin = 299 is cut to 249 below.
            ini = (Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If
        ' fin is clamped when it reaches the row count.
        If fin >= dt.Rows.Count Then
            ' With an empty dt this leaves fin at -1.
            fin = dt.Rows.Count - 1
        End If
    End Sub

    Private Sub frmCatalogoClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The view name must be known before LlenadoFiltroX, which reads the view's columns; the
        ' last argument is the default when the ini file has no entry.
        strVista = modProveedores.ObtenerDatosIni(modProveedores.AppPath & "\Vistas.ini", "DATOS", "PROVEEDORES", "VISTA_PROVEEDORES")

        'Llenamos el Combo x campos
        LlenadoFiltroX()

        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList
        With cboCondicion
            .Items.Clear()
            .Items.Add("Que comience con")
            .Items.Add("Que contenga")
            .Items.Add("Que sea igual")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Index 1 makes "contains" the default match, the same one Refrescada always uses.
            .SelectedIndex = 1
        End With

        Grid.RowsDefaultCellStyle.BackColor = System.Drawing.Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#C5D4CA")


        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4
        ' CrearDataSet must run before CrearNodosDelPadre, which reads dataSetArbol, and it also
        ' fills Perfil, which the tree's double-click needs.
        CrearDataSet()
        TreeView1.ImageList = ImageList2
        ' Parent id 0 marks top-level menu rows, so the recursion starts from them.
        CrearNodosDelPadre(0, Nothing)


        InicioBotones()

        'No permitir dar de alta un proveedor seleccionando un periodo
        If PeriodoCargado() Then ToolBar1.Buttons(0).Enabled = False
        Dim NomEmpresa As String = modProveedores.ObtenerDatosIni(modProveedores.AppPath & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        If Len(NomEmpresa) > 0 Then Me.Text = Me.Text & " ... [" & NomEmpresa & "]"

    End Sub

    Private Sub InicioBotones()
        ' Each button's Enabled state comes from Acceso.Acceso with a fixed code, matched by the
        ' button's position in the toolbar.
        ToolBar1.Buttons(0).Enabled = Acceso.Acceso(1211, False, "")
        ToolBar1.Buttons(1).Enabled = Acceso.Acceso(1212, False, "")
        ToolBar1.Buttons(2).Enabled = Acceso.Acceso(1215, False, "")
        ToolBar1.Buttons(3).Enabled = Acceso.Acceso(1216, False, "")
        ToolBar1.Buttons(4).Enabled = Acceso.Acceso(1217, False, "")
        ToolBar1.Buttons(5).Enabled = Acceso.Acceso(1218, False, "")
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Dim NombreNodo As String, i As Integer
        Dim xrpt As clsReportesProveedores.clsReportesProveedores

        Try
            ' Nodes with an empty tag are headings and do nothing; a missing selected node throws
            ' and is ignored.
            If TreeView1.SelectedNode.Tag <> "" Then
                NombreNodo = UCase(TreeView1.SelectedNode.Text)
                Select Case NombreNodo
                    Case "REPORTES", "PROCESOS"
                        'No existe
                    Case Else
                        'Verificando Acceso
                        For i = 0 To UBound(Perfil)
                            If Perfil(i).TAG = TreeView1.SelectedNode.Tag Then
                                ' True is passed here, unlike the False used for the toolbar
                                ' buttons.
                                If Acceso.Acceso(Perfil(i).Vector, True, "") Then GoTo Reporte
                            End If
                        Next
                        Exit Sub
Reporte:
                        xrpt = New clsReportesProveedores.clsReportesProveedores
                        ' The node's tag is the report code passed to the report class.
                        xrpt.Reporte(TreeView1.SelectedNode.Tag)
                        xrpt = Nothing
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CrearDataSet()
        Dim dtMenus As DataTable
        Dim Cnx As clsConexiones.clsConexiones
        Dim cn As SqlClient.SqlConnection

        dataSetArbol = New DataSet("DataSetArbol")
        dtMenus = New DataTable
        Cnx = New clsConexiones.clsConexiones
        cn = New SqlClient.SqlConnection
        If Not Cnx.Conexion(cn) Then Exit Sub

        ' Rows are ordered by column2, the node id, so each level of the tree appears in id order.
        dtMenus = Cnx.LeerSQL("Select * from Menus Where Seccion='PROV' order by column2", cn)
        cn.Close()

        Dim myTable As DataTable = dataSetArbol.Tables.Add("TablaArbol")
        'Los tags, no se van a enseñar en el arbol
        myTable.Columns.Add("NombreNodo", GetType(String)) 'Nombre que se enseñe en el Nodo
        myTable.Columns.Add("IdentificadorNodo", GetType(Int32)) 'Identificador unico de ese Nodo ( column2 de la tabla Menus)
        myTable.Columns.Add("IdentificadorPadre", GetType(Int32)) 'Identificador del Nodo Padre, de ese Nodo ( column3 de la tabla Menus)
        myTable.Columns.Add("TAG", GetType(String)) 'Aqui me va a guardar el tag (Codigo) de ese Nodo ( column1 de la tabla Menus )
        myTable.Columns.Add("Imagen", GetType(Int32)) 'Identificador de Imagen (Column3)
        '---------------------------------------------------------------------------- 

        'Deserializando lo guardado en la tabla de la BD, antes de llamar a esta funcion, se debio llenar la tabla, con la consulta 
        'Sql que traiga los datos
        For i = 0 To dtMenus.Rows.Count - 1
            ' ReDim Preserve grows the array by one and keeps the entries already read.
            ReDim Preserve Perfil(0 To i)
            Perfil(i).TAG = dtMenus.Rows(i).Item(4)
            ' Perfil takes its tag from the same column 4 that becomes the node tag, which lets
            ' the double-click match a node to its access code.
            Perfil(i).Vector = dtMenus.Rows(i).Item("ID")
            ' Columns 1 to 5 of each menu row become name, node id, parent id, tag and image, in
            ' that order.
            Me.InsertarDataRow(dtMenus.Rows(i).Item(1).ToString, dtMenus.Rows(i).Item(2), dtMenus.Rows(i).Item(3), dtMenus.Rows(i).Item(4).ToString, dtMenus.Rows(i).Item(5))
        Next
        '---------------------------------------------------------------------------
    End Sub

    Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)
        'Crea un DataView a partir del DataTable que esta dentro del dataSet en su tabla 0
        Dim dataView As DataView = New DataView(dataSetArbol.Tables("TablaArbol"))

        'Le digo que necesito los nodos cuya columna Padre sea el que le mande por parametro
        dataView.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName & " = " + indicePadre.ToString()

        'Recorremos el DataView que tiene las filas filtradas, creando en ellas un nodo con la informacion de las filas
        For Each dataRowView As DataRowView In dataView
            Dim nodeNew As TreeNode = New TreeNode()
            nodeNew.Text = dataRowView("NombreNodo").ToString.Trim
            nodeNew.Tag = dataRowView("TAG").ToString.Trim
            ' Image 0 also sets StateImageKey; any other value sets both image indexes from the
            ' row.
            If dataRowView("Imagen") = 0 Then
                nodeNew.ImageIndex = 0
                nodeNew.SelectedImageIndex = 0
                nodeNew.StateImageKey = 0
            Else
                nodeNew.ImageIndex = dataRowView("Imagen")
                nodeNew.SelectedImageIndex = dataRowView("Imagen")
            End If

            If nodePadre Is Nothing Then
                'Si no tiene padre, lo agrego intacto
                TreeView1.Nodes.Add(nodeNew)
            Else
                'Si tiene padre, lo agrego al padre
                nodePadre.Nodes.Add(nodeNew)
            End If
            'Aqui me mando llamar recursivamente, para evaluar si este hijo que se acaba de crear tiene tambien hijos que debe de procesar, si es asi,
            'entonces se crean los nodos correspondientes
            Me.CrearNodosDelPadre(Integer.Parse(dataRowView("IdentificadorNodo").ToString), nodeNew)
        Next
    End Sub

    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, ByVal TAG As String, ByVal Imagen As Integer)
        'Creamos un nuevo DataRow que tiene las mismas columnas que la tabla
        Dim newRow As DataRow = dataSetArbol.Tables("TablaArbol").NewRow()
        'Ahora le metemos valores a las columnas
        newRow("NombreNodo") = column1
        newRow("IdentificadorNodo") = column2
        newRow("IdentificadorPadre") = column3
        newRow("TAG") = TAG
        newRow("Imagen") = Imagen
        'Una vez llenos los datos, agregamos el Renglon a la coleccion de renglones
        dataSetArbol.Tables("TablaArbol").Rows.Add(newRow)
    End Sub

    Public Sub LlenadoFiltroX(Optional Vista As String = "")
        Dim strSql As String, Cnx As clsConexiones.clsConexiones, cmd As SqlClient.SqlCommand
        Dim cn As SqlClient.SqlConnection
        Dim adp As SqlClient.SqlDataAdapter, ds As DataSet
        Dim I As Integer

        ' A non-empty argument switches strVista to that view before its columns are read;
        ' otherwise the current view is kept.
        If Len(Vista) > 0 Then strVista = Vista
        cn = New SqlClient.SqlConnection
        Cnx = New clsConexiones.clsConexiones
        If Not Cnx.Conexion(cn) Then Exit Sub

        cmd = New SqlClient.SqlCommand
        ds = New DataSet

        strSql = "Select * From " & strVista
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = strSql
        adp = New SqlClient.SqlDataAdapter(cmd)
        ' Every row of the view is fetched only to learn its column names.
        adp.Fill(ds, "Employee")

        Me.cboFiltrarX.Items.Clear()
        For I = 0 To ds.Tables(0).Columns.Count - 1
            Me.cboFiltrarX.Items.Add(ds.Tables(0).Columns(I).ColumnName)
        Next

        With cboFiltrarX
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The first column is preselected, so a search always has a column to filter on.
            .SelectedIndex = 0
        End With
        cn.Close()
    End Sub

    Private Sub frmCatalogo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Configurando el Grid
        Grid.Width = Me.Width - 20
        ' The grid fills the form minus fixed margins, and both buttons stay a fixed distance from
        ' the right edge.
        Grid.Height = Me.Height - 180
        btnRefresh.Left = Me.Width - 60
        btnCerrar.Left = Me.Width - btnCerrar.Width - 20
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Dim cn As New SqlClient.SqlConnection
        Dim Cnx As New clsConexiones.clsConexiones, cSql As String, Condicion As String
        Dim cm As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter

        Me.Cursor = Cursors.WaitCursor

        ' dt is replaced before connecting, so a failed connection leaves the grid showing the old
        ' page.
        Grid.VirtualMode = True
        dt = New DataTable

        If Not Cnx.Conexion(cn) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Condicion = "[" & Replace(cboFiltrarX.Text, "]", "]]") & "]"
        ' An empty filter returns the whole view, with no WHERE clause and no parameter.
        If Len(txtFiltro.Text) = 0 Then
            cSql = "Select * from " & strVista
        Else
            ' Index 0 matches the start of the value, 1 any part of it, 2 the exact value.
            If cboCondicion.SelectedIndex = 0 Then
                cSql = "Select * from " & strVista & " where " & Condicion & " LIKE @Cod + '%'"
            ElseIf cboCondicion.SelectedIndex = 1 Then
                cSql = "Select * from " & strVista & " where " & Condicion & " LIKE '%' + @Cod + '%'"
            ElseIf cboCondicion.SelectedIndex = 2 Then
                cSql = "Select * from " & strVista & " where " & Condicion & " =  + @Cod"
            End If
        End If

        Try
            cm = New SqlClient.SqlCommand(cSql, cn)

            ' The parameter is added only when the SQL has a WHERE clause that uses it.
            If Len(txtFiltro.Text) > 0 Then
                cm.Parameters.Add("@Cod", SqlDbType.VarChar)
                cm.Parameters("@Cod").Value = txtFiltro.Text
            End If

            da = New SqlClient.SqlDataAdapter(cm)
            da.Fill(dt)
            cn.Close()
        Catch ex As Exception
            cn.Close()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' RefrescaGrid runs only after a successful fill; on error the cursor is reset and the
        ' method returns first.
        RefrescaGrid()

    End Sub

    Public Sub RefrescaGrid()
        ' Same page count rules as Refrescada: rounding of rows / VistaDefault, then one more page
        ' when pages times size is still below the row count.
        txtTotal.Text = dt.Rows.Count

        VistaDefault = txtRegistros.Text

        'Revisar si los campos son multiplos de 100
        If dt.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = dt.Rows.Count / VistaDefault
        Else
            Dim TPaginas As Double = dt.Rows.Count / VistaDefault
            TotalPaginas = TPaginas
        End If

        If ((TotalPaginas * VistaDefault) < dt.Rows.Count) Then
            TotalPaginas = TotalPaginas + 1
        End If

        cbxPaginas.Items.Clear()
        PFiltro = False

        For i = 0 To TotalPaginas - 1
            cbxPaginas.Items.Add(i + 1)
        Next

        If cbxPaginas.Items.Count > 0 Then
            cbxPaginas.SelectedIndex = 0
        End If
        PFiltro = True

        ini = 0
        fin = VistaDefault - 1
        ' Shows the first page; the combo was set to 1 while PFiltro was False, so its handler did
        ' not do this.
        paginar()

        BindingSource1.DataSource = dt

        Me.Cursor = Cursors.Default
        Grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim nTamCat As Integer, cTamanno As String
        For i = 0 To Grid.Columns.Count - 1
            cTamanno = Grid.Columns(i).Name
            ' Widths saved per column name in CAT_PROVEEDORES.ini are reapplied; "-1" means no
            ' saved width, and the designer width is kept.
            nTamCat = Val(ObtenerDatosIni(AppPath() & "\CAT_PROVEEDORES.ini", "DATOS", cTamanno, "-1"))
            If Not nTamCat = -1 Then Grid.Columns(i).Width = nTamCat

            ' Strings, booleans, Int32 and Int64 keep the default look; dates show as dd/MMM/yy,
            ' and any other type, such as decimals, gets two decimals with thousands separators,
            ' aligned right.
            If (Grid.Columns(i).ValueType = Type.GetType("System.String")) Then
            ElseIf (Grid.Columns(i).ValueType = Type.GetType("System.DateTime")) Then
                Grid.Columns(i).DefaultCellStyle.Format = "dd/MMM/yy"
            ElseIf (Grid.Columns(i).ValueType = Type.GetType("System.Boolean")) Then
            ElseIf (dt.Columns(i).DataType = Type.GetType("System.Int32")) Then
            ElseIf (dt.Columns(i).DataType = Type.GetType("System.Int64")) Then
            Else
                Grid.Columns(i).DefaultCellStyle.Format = "#,##0.00"
                Grid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

        Next
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescada()
    End Sub

    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        ' Ignores the index changes made while RefrescaGrid or Refrescada refill the combo.
        If PFiltro = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        cambiar_pagina()
        paginar()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Ver()
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Every width change, including those RefrescaGrid applies from the ini file, writes the
        ' width under the column name so it is reapplied next load.
        EscribirDatosIni(AppPath() & "\CAT_PROVEEDORES.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Handled stops Enter from moving to the next row, so Ver opens the row that was
            ' current.
            e.Handled = True
            Ver()
        End If
    End Sub
End Class
