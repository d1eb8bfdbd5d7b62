' Lists purchase documents for one family at a time (purchases, purchase orders or purchase
' returns), chosen by tipoDoctos, which must be set before the form loads. btnMostrar_Click
' queries that family's configured SQL view by date, user, supplier and folio range, fills the
' family's table and points dtTemp at it. RefrescaGrid then derives the page count from
' txtRegistros and fills cbxPaginas, and paginar binds one slice of rows through PaginarDGV.
' Toolbar buttons, double-click and Enter open the current row through clsCompras. The side tree
' is built from the Menus rows of the family's section and launches reports after an access check.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Public Class frmListadoCompras
    ''' <summary>
    ''' Holds the TablaArbol table that CrearDataSet fills and CrearNodosDelPadre reads; it is
    ''' replaced each time the menu is rebuilt.
    ''' </summary>
    Dim dataSetArbol As DataSet
    ''' <summary>
    ''' One table per family. btnMostrar_Click replaces only the current family's table, so the
    ''' other two keep their last results when the user switches families with the image buttons.
    ''' </summary>
    Public dtComp As New DataTable("COMPRAS")
    Public dtOrd As New DataTable("ORDENES")
    Public dtDev As New DataTable("DEVOLUCIONES")
    ''' <summary>
    ''' Aliases whichever family table is on screen; paging bounds, the row total and the Excel
    ''' export all read from it.
    ''' </summary>
    Dim dtTemp As New DataTable
    ''' <summary>
    ''' View names come from Vistas.ini at load. They are concatenated into the SELECT text and
    ''' passed to the views and smart-view forms.
    ''' </summary>
    Public strVistaCompras As String
    Public strVistaOrdenes As String
    Public strVistaDevoluciones As String
    ''' <summary>
    ''' One entry per Menus row, pairing the row's tag with its ID; TreeView1_DoubleClick matches a
    ''' node's Tag here to find the code for the access check.
    ''' </summary>
    Private Perfil() As Perfiles
    ''' <summary>
    ''' Must be assigned by the caller before Show, because Load calls IniciarMenu, which picks the
    ''' menu section and the title from it.
    ''' </summary>
    Public tipoDoctos As famCompras
    ''' <summary>
    ''' Kept False while RefrescaGrid refills cbxPaginas, so that setting SelectedIndex there does
    ''' not trigger paging with stale bounds.
    ''' </summary>
    Dim PFiltro As Boolean
    Dim BindingSource1 As New BindingSource
    ''' <summary>
    ''' ini and fin are inclusive zero-based row bounds of the current page; VistaDefault is the
    ''' number of rows per page taken from txtRegistros.
    ''' </summary>
    Dim ini, fin, VistaDefault, TotalPaginas As Integer
    Private Structure Perfiles
        Dim Vector As Integer
        Dim TAG As String
    End Structure
    ''' <summary>
    ''' Dispatches on the button's Tag string; CANCELAR reuses Ver, passing Cancelar = True.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "NUEVO"
                Nuevo()
            Case "VER"
                Ver()
            Case "CANCELAR"
                Ver(True)
            Case "VISTAS"
                ' The views form receives the view name of the family currently shown.
                Dim frmVistas As New frmVistas
                If tipoDoctos = famCompras.Compras Then
                    frmVistas.VistaDefault = strVistaCompras
                ElseIf tipoDoctos = famCompras.OrdenesCompra Then
                    frmVistas.VistaDefault = strVistaOrdenes
                ElseIf tipoDoctos = famCompras.DevCompra Then
                    frmVistas.VistaDefault = strVistaDevoluciones
                End If
                frmVistas.tipoDoctos = tipoDoctos
                frmVistas.Show()
                frmVistas = Nothing
            Case "SMART"
                Dim T As New frmSmartView
                If tipoDoctos = famCompras.Compras Then
                    T.strVista = strVistaCompras
                ElseIf tipoDoctos = famCompras.OrdenesCompra Then
                    T.strVista = strVistaOrdenes
                ElseIf tipoDoctos = famCompras.DevCompra Then
                    T.strVista = strVistaDevoluciones
                End If
                T.tipoDoctos = tipoDoctos
                T.Show()
                T = Nothing
            Case "EXCEL"
                ExportaExcel()
        End Select
    End Sub
    ''' <summary>
    ''' Opens clsCompras in new-document mode (Editar False) with the tipoDocumento that matches the
    ''' current famCompras value.
    ''' </summary>
    Private Sub Nuevo()
        If tipoDoctos = famCompras.Compras Then
            Dim frmComp As New clsCompras
            frmComp.TDocto = clsCompras.tipoDocumento.Compras
            frmComp.Editar = False
            frmComp.Cancelar = False
            frmComp.Mostrar()
            frmComp = Nothing
        ElseIf tipoDoctos = famCompras.DevCompra Then
            Dim frmDevComp As New clsCompras
            frmDevComp.TDocto = clsCompras.tipoDocumento.DevCompra
            frmDevComp.Editar = False
            frmDevComp.Cancelar = False
            frmDevComp.Mostrar()
            frmDevComp = Nothing
        ElseIf tipoDoctos = famCompras.OrdenesCompra Then
            Dim frmOrden As New clsCompras
            frmOrden.TDocto = clsCompras.tipoDocumento.OrdenesCompra
            frmOrden.Editar = False
            frmOrden.Cancelar = False
            frmOrden.Mostrar()
            frmOrden = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Exports the whole of dtTemp, not just the visible page: the hidden gridAux supplies header
    ''' text, its cells are copied into a new DataTable, and that table is written cell by cell to a
    ''' new Excel workbook through interop.
    ''' </summary>
    Private Sub ExportaExcel()
        Dim datosGenerales As DataSet

        ' Binding dtTemp to gridAux gives access to the grid's HeaderText for each column, which
        ' becomes the column name in the export.
        gridAux.DataSource = dtTemp
        gridAux.Refresh()

        datosGenerales = New DataSet
        datosGenerales.Tables.Add()

        '-------latraemos las columnas
        For a = 0 To gridAux.ColumnCount - 1
            ' Header text is used as the DataColumn name, so two columns with the same header
            ' would make Add throw.
            datosGenerales.Tables(0).Columns.Add(gridAux.Columns(a).HeaderText)
        Next

        'traemos las filas     
        For b = 0 To gridAux.RowCount - 1
            ' Each grid row is copied by column position, so column c of the new table receives
            ' grid cell c.
            Dim dr As DataRow = datosGenerales.Tables(0).NewRow()
            For c = 0 To gridAux.Columns.Count - 1
                dr(c) = gridAux.Rows(b).Cells(c).Value
            Next
            datosGenerales.Tables(0).Rows.Add(dr)
        Next

        Dim oExcel As New Microsoft.Office.Interop.Excel.Application
        Dim oBook As Microsoft.Office.Interop.Excel.Workbook
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        ' Excel cells are 1-based. Row 1 holds the headers and DataRow number y goes to sheet row
        ' y+1; for example, the first data row (y = 1) is written to row 2, with its first column
        ' in column 1.
        oBook = oExcel.Workbooks.Add()
        oSheet = oBook.ActiveSheet
        oSheet.Name = "Catálogo"

        With datosGenerales.Tables(0)
            Dim x, y As Integer
            x = 0
            y = 0
            For Each col As DataColumn In .Columns
                x += 1
                oExcel.Cells(1, x) = col.ColumnName
            Next

            For Each row As DataRow In .Rows
                y += 1
                x = 0
                For Each c As DataColumn In .Columns
                    x += 1
                    oExcel.Cells(y + 1, x) = row(c.ColumnName)
                Next
            Next
        End With

        ' Runs after all values are written, so the column widths fit the exported content.
        oSheet.Columns.AutoFit()

        Dim G As Boolean = False
        Try
        Catch ex As Exception
            G = False
        End Try

        ' Excel is left open and visible for the user; releasing the references afterwards does
        ' not close it.
        oExcel.Visible = True
        ' The sheet, book and Excel are released only when Excel is a COM object.
        If IsComObject(oExcel) Then ReleaseComObject(oSheet) : ReleaseComObject(oBook) : ReleaseComObject(oExcel)
        ' Forcing a collection and waiting for finalizers lets the runtime wrappers of the
        ' released COM objects finish.
        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub
    ''' <summary>
    ''' Reads SERIE and FOLIO from the current grid row and opens that document in clsCompras in
    ''' edit mode; Cancelar comes from the CANCELAR toolbar button. Any exception, such as having no
    ''' current row, is caught and nothing opens.
    ''' </summary>
    Private Sub Ver(Optional ByVal Cancelar As Boolean = False)
        Try
            Dim serie As String = Grid.Item(Grid.Columns("SERIE").Index, Grid.CurrentRow.Index).Value
            Dim folio As Long = Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value

            If tipoDoctos = famCompras.Compras Then
                Dim agregaVidrios As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VIDRIOS", CStr(False)))

                Dim frmComp As New clsCompras
                frmComp.TDocto = clsCompras.tipoDocumento.Compras
                frmComp.Serie = serie
                frmComp.Folio = folio
                frmComp.Editar = True
                frmComp.Cancelar = Cancelar
                frmComp.Mostrar()
                frmComp = Nothing

            ElseIf tipoDoctos = famCompras.DevCompra Then
                Dim frmDevComp As New clsCompras
                frmDevComp.TDocto = clsCompras.tipoDocumento.DevCompra
                frmDevComp.Serie = serie
                frmDevComp.Folio = folio
                frmDevComp.Editar = True
                frmDevComp.Cancelar = Cancelar
                frmDevComp.Mostrar()
                frmDevComp = Nothing
            ElseIf tipoDoctos = famCompras.OrdenesCompra Then
                Dim frmOrden As New clsCompras
                frmOrden.TDocto = clsCompras.tipoDocumento.OrdenesCompra
                frmOrden.Serie = serie
                frmOrden.Folio = folio
                frmOrden.Editar = True
                frmOrden.Cancelar = Cancelar
                frmOrden.Mostrar()
                frmOrden = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Refrescada()
    End Sub
    ''' <summary>
    ''' Binds rows ini through fin of the current family's table; ini and fin must already be set by
    ''' cambiar_pagina or RefrescaGrid.
    ''' </summary>
    Private Sub paginar()
        If tipoDoctos = famCompras.Compras Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtComp, ini, fin)
        ElseIf tipoDoctos = famCompras.DevCompra Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtDev, ini, fin)
        ElseIf tipoDoctos = famCompras.OrdenesCompra Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtOrd, ini, fin)
        End If
    End Sub
    ''' <summary>
    ''' Converts the selected page number to row bounds. With 500 rows per page, page 3 gives ini =
    ''' 1000 and fin = 1499; if the table has 1200 rows, fin is clamped to 1199. Page 1 gives 0 to
    ''' 499.
    ''' </summary>
    Private Sub cambiar_pagina()
        ini = 0
        fin = 0
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' The text is always one of the numbers RefrescaGrid added, because the combo is a
            ' DropDownList.
            ini = (Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If
        ' The clamp uses dtTemp, so dtTemp must alias the same table that paginar slices.
        If fin >= dtTemp.Rows.Count Then
            fin = dtTemp.Rows.Count - 1
        End If
    End Sub
    ''' <summary>
    ''' Enables each of the six toolbar buttons by position, asking Acceso.Acceso with a separate
    ''' numeric code for each button in each family.
    ''' </summary>
    Private Sub InicioBotones()
        If tipoDoctos = famCompras.OrdenesCompra Then
            ToolBar1.Buttons(0).Enabled = Acceso.Acceso(951, False, "")
            ToolBar1.Buttons(1).Enabled = Acceso.Acceso(952, False, "")
            ToolBar1.Buttons(2).Enabled = Acceso.Acceso(953, False, "")
            ToolBar1.Buttons(3).Enabled = Acceso.Acceso(956, False, "")
            ToolBar1.Buttons(4).Enabled = Acceso.Acceso(965, False, "")
            ToolBar1.Buttons(5).Enabled = Acceso.Acceso(955, False, "")
        ElseIf tipoDoctos = famCompras.Compras Then
            ToolBar1.Buttons(0).Enabled = Acceso.Acceso(1001, False, "")
            ToolBar1.Buttons(1).Enabled = Acceso.Acceso(1002, False, "")
            ToolBar1.Buttons(2).Enabled = Acceso.Acceso(1003, False, "")
            ToolBar1.Buttons(3).Enabled = Acceso.Acceso(1006, False, "")
            ToolBar1.Buttons(4).Enabled = Acceso.Acceso(1015, False, "")
            ToolBar1.Buttons(5).Enabled = Acceso.Acceso(1005, False, "")
        ElseIf tipoDoctos = famCompras.DevCompra Then
            ToolBar1.Buttons(0).Enabled = Acceso.Acceso(1051, False, "")
            ToolBar1.Buttons(1).Enabled = Acceso.Acceso(1052, False, "")
            ToolBar1.Buttons(2).Enabled = Acceso.Acceso(1053, False, "")
            ToolBar1.Buttons(3).Enabled = Acceso.Acceso(1056, False, "")
            ToolBar1.Buttons(4).Enabled = Acceso.Acceso(1065, False, "")
            ToolBar1.Buttons(5).Enabled = Acceso.Acceso(1055, False, "")
        End If
    End Sub
    ''' <summary>
    ''' Reads configuration, sets the default filter window and splitter layout, then builds the
    ''' menu for the current family.
    ''' </summary>
    Private Sub frmListadoCompras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim F_Hoy As Date
        Dim dblRegistros As Long

        ' The BRIDAZA setting in Conf.ini decides whether btnCedula is shown.
        Dim HNOS As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BRIDAZA", CStr(False)))
        Me.btnCedula.Visible = HNOS

        ' REGISTROS defaults to 500 rows per page; Val turns non-numeric text into 0.
        dblRegistros = CLng(Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REGISTROS", "500")))
        Me.txtRegistros.Text = dblRegistros

        ' Each default value applies when its key is missing from Vistas.ini.
        strVistaCompras = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "COMPRAS", "VISTA_COMPRAS")
        strVistaOrdenes = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "ORDENCOMPRAS", "VISTA_ORDENES")
        strVistaDevoluciones = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "DEVOLUCIONESCOMPRA", "VISTA_DEVCOMPRA")

        ' DropDownList limits the choice to the page numbers that RefrescaGrid adds.
        Me.cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList

        F_Hoy = Date.Now
        ' Subtracting six days gives a seven-day window that counts today; for example, a run on
        ' the 10th starts on the 4th.
        F_Hoy = DateAdd(DateInterval.Day, -6, F_Hoy)
        txtFechaI.Fecha = F_Hoy
        txtFechaF.Fecha = Date.Now

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#D8BFD8")

        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        IniciarMenu()

        ' When PeriodoCargado returns True, the first toolbar button is disabled.
        If PeriodoCargado() Then
            ToolBar1.Buttons(0).Enabled = False
        End If

        Dim NOMEMP As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        If Len(NOMEMP) > 0 Then
            Me.Text = Me.Text & " ... [" & NOMEMP & "]"
        End If
    End Sub
    ''' <summary>
    ''' Nodes with an empty Tag and the REPORTES or PROCESOS headings do nothing. For every Perfil
    ''' entry whose tag matches, Acceso.Acceso must return True or the method exits before
    ''' clsReporte runs the report named by the tag.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try
            If TreeView1.SelectedNode.Tag <> "" Then

                Select Case UCase(TreeView1.SelectedNode.Text)
                    Case "REPORTES", "PROCESOS"
                        Exit Sub
                End Select

                ' If CrearDataSet loaded no rows, Perfil is Nothing and UBound throws; the Catch
                ' shows that message.
                For i = 0 To UBound(Perfil)
                    If Perfil(i).TAG = TreeView1.SelectedNode.Tag Then
                        If Acceso.Acceso(Perfil(i).Vector, True, "") = True Then
                        Else
                            Exit Sub
                        End If
                    End If
                Next
                Dim ObjRep As New clsReportesCompras.clsReporte
                ObjRep.TipoDocumento = tipoDoctos
                ObjRep.Reporte(TreeView1.SelectedNode.Tag)
                ObjRep = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
    ''' <summary>
    ''' Resets all three family images to their unselected pictures and then highlights the current
    ''' one. It loads the menu rows for the family's section, sets the title, and rebuilds the tree
    ''' from the root parent ID 0.
    ''' </summary>
    Private Sub IniciarMenu()
        Me.imgCompra.Image = picComp1.Image
        Me.imgOrden.Image = picOrden1.Image
        Me.imgDevoluciones.Image = picDev1.Image

        If tipoDoctos = famCompras.Compras Then
            CrearDataSet("COMP")
            Me.imgCompra.Image = Me.picComp2.Image
            Me.Text = "Listado de Compras"
        ElseIf tipoDoctos = famCompras.DevCompra Then
            CrearDataSet("DCOMP")
            Me.imgDevoluciones.Image = Me.picDev2.Image
            Me.Text = "Listado de Devoluciones de Compra"
        ElseIf tipoDoctos = famCompras.OrdenesCompra Then
            CrearDataSet("OCOMP")
            Me.imgOrden.Image = Me.picOrden2.Image
            Me.Text = "Listado de Ordénes de Compra"
        End If

        TreeView1.ImageList = ImageList2
        TreeView1.Nodes.Clear()
        CrearNodosDelPadre(0, Nothing)
    End Sub
    ''' <summary>
    ''' Loads the Menus rows for one section, ordered by column2, into TablaArbol. Positional items
    ''' are used: 1 is the name, 2 the node ID, 3 the parent ID, 4 the tag and 5 the image index.
    ''' Each row's tag and ID are also recorded in Perfil.
    ''' </summary>
    Private Sub CrearDataSet(ByVal Seccion As String)
        dataSetArbol = New DataSet("DataSetArbol")
        Dim dt As New DataTable

        Dim Conn As New clsConexiones.clsConexiones
        Dim sqlConn As New SqlConnection
        If Not Conn.Conexion(sqlConn) Then
            Exit Sub
        End If
        ' Seccion comes only from the fixed literals passed by IniciarMenu.
        dt = Conn.LeerSQL("Select * from Menus Where Seccion='" & Seccion & "' order by column2", sqlConn)
        sqlConn.Close()

        Dim tabla As DataTable
        tabla = dataSetArbol.Tables.Add("TablaArbol")

        tabla.Columns.Add("NombreNodo", GetType(System.String))
        tabla.Columns.Add("IdentificadorNodo", GetType(System.Int32))
        tabla.Columns.Add("IdentificadorPadre", GetType(System.Int32))
        tabla.Columns.Add("TAG", GetType(System.String))
        tabla.Columns.Add("Imagen", GetType(System.Int32))

        For I As Integer = 0 To dt.Rows.Count - 1
            ' Perfil grows by one entry per row, keeping the values already stored.
            ReDim Preserve Perfil(I)
            Perfil(I).TAG = dt.Rows(I).Item(4)
            Perfil(I).Vector = (dt.Rows(I).Item("ID"))
            InsertarDataRow(dt.Rows(I).Item(1).ToString(), dt.Rows(I).Item(2), dt.Rows(I).Item(3), dt.Rows(I).Item(4).ToString(), dt.Rows(I).Item(5))
        Next
    End Sub
    ''' <summary>
    ''' Adds every row whose parent ID equals indicePadre and then recurses with that row's own ID.
    ''' For example, a row with ID 5 and parent 0 becomes a root node, and a row with ID 7 and
    ''' parent 5 goes under it.
    ''' </summary>
    Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)
        Dim dataView As DataView = New DataView(dataSetArbol.Tables("TablaArbol"))
        dataView.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName + " = " + indicePadre.ToString()

        Dim dataRowView As DataRowView
        Dim nodeTemporal As TreeNode
        For Each dataRowView In dataView
            nodeTemporal = New TreeNode()
            nodeTemporal.Text = dataRowView("NombreNodo").ToString().Trim()
            nodeTemporal.Tag = dataRowView("TAG").ToString().Trim()

            ' An image value of 0 uses the first image in ImageList2; any other value is used
            ' directly as the image index.
            If dataRowView("Imagen") = 0 Then
                nodeTemporal.ImageIndex = 0
                nodeTemporal.SelectedImageIndex = 0
                nodeTemporal.StateImageKey = 0
            Else
                nodeTemporal.ImageIndex = dataRowView("Imagen")
                nodeTemporal.SelectedImageIndex = dataRowView("Imagen")
            End If

            ' A Nothing parent means the node is at the top level and is added straight to the
            ' TreeView.
            If nodePadre Is Nothing Then
                TreeView1.Nodes.Add(nodeTemporal)
            Else
                nodePadre.Nodes.Add(nodeTemporal)
            End If

            CrearNodosDelPadre(Int32.Parse(dataRowView("IdentificadorNodo").ToString()), nodeTemporal)
        Next
    End Sub
    ''' <summary>
    ''' Stores one menu row, with its values in the same order as the TablaArbol columns.
    ''' </summary>
    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, ByVal TAG As String, ByVal Imagen As Integer)
        Dim newRow As DataRow
        newRow = dataSetArbol.Tables("TablaArbol").NewRow
        newRow("NombreNodo") = column1
        newRow("IdentificadorNodo") = column2
        newRow("IdentificadorPadre") = column3
        newRow("TAG") = TAG
        newRow("Imagen") = Imagen
        dataSetArbol.Tables("TablaArbol").Rows.Add(newRow)
    End Sub
    ''' <summary>
    ''' Keeps the grid 20 pixels narrower and 180 pixels shorter than the form, leaving room for the
    ''' filter panel, and keeps the close button at the right edge.
    ''' </summary>
    Private Sub frmCatalogo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Grid.Width = Me.Width - 20
        Grid.Height = Me.Height - 180
        btnCerrar.Left = Me.Width - btnCerrar.Width - 20
    End Sub
    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        ' Ignores the selection change that happens while RefrescaGrid repopulates the list.
        If PFiltro = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        cambiar_pagina()
        paginar()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' A folio range needs both ends or neither, checked with Val. The query runs against the
    ''' family's view, with every value sent as a parameter.
    ''' </summary>
    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        If Val(txtFolioIni.Texto) > 0 And Val(txtFolioFin.Texto) = 0 Then
            MsgBox("No se ha especificado el Folio Final para el filtro.", MsgBoxStyle.Information)
            txtFolioFin.Focus()
            Exit Sub
        ElseIf Val(txtFolioIni.Texto) = 0 And Val(txtFolioFin.Texto) > 0 Then
            MsgBox("No se ha especificado el Folio Inicial para el filtro.", MsgBoxStyle.Information)
            txtFolioIni.Focus()
            Exit Sub
        End If

        Dim strSql As String
        Dim FechaI, FechaF As Date

        Me.Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True

        ' A new table drops the previous results, including their columns, before Fill.
        If tipoDoctos = famCompras.Compras Then
            dtComp = New DataTable
        ElseIf tipoDoctos = famCompras.OrdenesCompra Then
            dtOrd = New DataTable
        ElseIf tipoDoctos = famCompras.DevCompra Then
            dtDev = New DataTable
        End If

        Dim sqlConn As New SqlConnection
        Dim Conn As New clsConexiones.clsConexiones
        If Not Conn.Conexion(sqlConn) Then
            Exit Sub
        End If

        ' Only the view name from Vistas.ini is placed in the SQL text; the filter values are
        ' bound as parameters below.
        If tipoDoctos = famCompras.Compras Then
            strSql = "Select * from " & strVistaCompras & " where FECHA BETWEEN @FechaI and @FechaF "
        ElseIf tipoDoctos = famCompras.OrdenesCompra Then
            strSql = "Select * from " & strVistaOrdenes & " where FECHA BETWEEN @FechaI and @FechaF "
        ElseIf tipoDoctos = famCompras.DevCompra Then
            strSql = "Select * from " & strVistaDevoluciones & " where FECHA BETWEEN @FechaI and @FechaF "
        End If

        If Len(txtUsuario.Texto) > 0 Then
            strSql += " AND USUARIO=@Usuario"
        End If
        If Len(txtProveedor.Texto) > 0 Then
            strSql += " AND PROVEEDOR=@Proveedor"
        End If
        ' The folio filter is added only when the start is above zero; the checks at the top
        ' ensure the end is then set as well.
        If Val(txtFolioIni.Texto) > 0 Then
            strSql += " AND FOLIO BETWEEN @FOLIOINI AND @FOLIOFIN "
        End If
        ' The newest folios come first.
        strSql += " ORDER BY FOLIO DESC"
        Dim sqlCmd As New SqlCommand(strSql, sqlConn)

        If Len(txtUsuario.Texto) > 0 Then
            sqlCmd.Parameters.Add("@Usuario", SqlDbType.VarChar)
            sqlCmd.Parameters("@Usuario").Value = txtUsuario.Texto
        End If
        If Len(txtProveedor.Texto) > 0 Then
            sqlCmd.Parameters.Add("@Proveedor", SqlDbType.VarChar)
            sqlCmd.Parameters("@Proveedor").Value = txtProveedor.Texto
        End If
        If Val(txtFolioIni.Texto) > 0 Then
            sqlCmd.Parameters.Add("@FOLIOINI", SqlDbType.BigInt)
            ' The text values are converted to BigInt when the command runs.
            sqlCmd.Parameters("@FOLIOINI").Value = txtFolioIni.Texto

            sqlCmd.Parameters.Add("@FOLIOFIN", SqlDbType.BigInt)
            sqlCmd.Parameters("@FOLIOFIN").Value = txtFolioFin.Texto
        End If

        FechaI = txtFechaI.Fecha
        FechaF = txtFechaF.Fecha

        ' SqlDbType.Date sends only the date part of each bound.
        sqlCmd.Parameters.Add("@FechaI", SqlDbType.Date)
        sqlCmd.Parameters("@FechaI").Value = FechaI
        sqlCmd.Parameters.Add("@FechaF", SqlDbType.Date)
        sqlCmd.Parameters("@FechaF").Value = FechaF

        ' Finally closes the connection and restores the cursor even if Fill throws. The exception
        ' still propagates, so RefrescaGrid is not reached.
        Try
        Dim da As New SqlDataAdapter(sqlCmd)
        If tipoDoctos = famCompras.Compras Then
            da.Fill(dtComp)
            dtTemp = dtComp
        ElseIf tipoDoctos = famCompras.DevCompra Then
            da.Fill(dtDev)
            dtTemp = dtDev
        ElseIf tipoDoctos = famCompras.OrdenesCompra Then
            da.Fill(dtOrd)
            dtTemp = dtOrd
        End If
        Finally
            sqlConn.Close()
            Me.Cursor = Cursors.Default
        End Try
        RefrescaGrid()
    End Sub
    ''' <summary>
    ''' The page count is the ceiling of rows divided by VistaDefault. CInt rounds to the nearest
    ''' value, using banker's rounding at .5. With 1250 rows and 500 per page, CInt(2.5) gives 2,
    ''' and since 1000 &lt; 1250 the count becomes 3. With 1800 rows, CInt(3.6) gives 4, which
    ''' stays. With zero rows the combo is left empty.
    ''' </summary>
    Public Sub RefrescaGrid()
        'Calculos para paginar
        txtTotal.Text = dtTemp.Rows.Count
        VistaDefault = CInt(txtRegistros.Text)
        If dtTemp.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = CInt(dtTemp.Rows.Count / VistaDefault)
        Else
            TotalPaginas = CInt(dtTemp.Rows.Count / VistaDefault)
        End If
        If TotalPaginas * VistaDefault < dtTemp.Rows.Count Then
            TotalPaginas = TotalPaginas + 1
        End If

        ' PFiltro is False while the combo is refilled, so selecting index 0 does not page.
        cbxPaginas.Items.Clear()
        PFiltro = False
        For i = 0 To TotalPaginas - 1
            cbxPaginas.Items.Add(i + 1)
        Next
        If cbxPaginas.Items.Count > 0 Then
            cbxPaginas.SelectedIndex = 0
        End If
        PFiltro = True
        ' The bounds are reset to the first page directly, without going through cambiar_pagina.
        ini = 0
        fin = VistaDefault - 1

        paginar()
        BindingSource1.DataSource = dtTemp
        Me.Cursor = Cursors.Default

        Dim strColumna As String
        Dim intWidth As Integer

        ' Restores saved widths from LISTADO_COMPRAS.ini, where -1 means keep the grid's width.
        ' DateTime columns get dd/MMM/yy. String, Boolean, Int32 and Int64 columns are left as
        ' they are, and every other type, such as Decimal, is right-aligned with thousands
        ' separators and two decimals.
        For col As Integer = 0 To Grid.Columns.Count - 1
            strColumna = Grid.Columns(col).Name
            intWidth = CInt(Val(ObtenerDatosIni(AppPath() & "\LISTADO_COMPRAS.ini", "DATOS", strColumna, "-1")))
            If intWidth <> -1 Then
                Grid.Columns(col).Width = intWidth
            End If

            If Grid.Columns.Item(col).ValueType = System.Type.GetType("System.String") Then
            ElseIf Grid.Columns.Item(col).ValueType = System.Type.GetType("System.DateTime") Then
                Grid.Columns.Item(col).DefaultCellStyle.Format = "dd/MMM/yy"
            ElseIf Grid.Columns.Item(col).ValueType = System.Type.GetType("System.Boolean") Then
            ElseIf Grid.Columns.Item(col).ValueType = System.Type.GetType("System.Int32") Then
            ElseIf Grid.Columns.Item(col).ValueType = System.Type.GetType("System.Int64") Then
            Else
                Grid.Columns.Item(col).DefaultCellStyle.Format = "#,##0.00"
                Grid.Columns.Item(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next

    End Sub
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        ' The supplier lookup is created late-bound through Tardio. Its Clave is copied back only
        ' when OK is set.
        Dim Consulta As Object = Tardio("clsProveedores.clsProveedores")
        With Consulta
            .Mostrar()
            If .OK Then
                txtProveedor.Texto = .Clave
            End If
        End With

        Consulta = Nothing
        txtProveedor.Enfoca()
        Consulta = Nothing
    End Sub
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Ver()
    End Sub
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Persists each width change under the column's name; setting saved widths in RefrescaGrid
        ' also raises this event and writes the same values back.
        EscribirDatosIni(AppPath() & "\LISTADO_COMPRAS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub
    ''' <summary>
    ''' Switches family without querying again: it shows whatever that family's table last held,
    ''' which is empty if nothing has been loaded yet, and then rebuilds the menu.
    ''' </summary>
    Private Sub imgCompra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCompra.Click
        If tipoDoctos = famCompras.Compras Then Exit Sub
        BindingSource1.DataSource = dtComp
        tipoDoctos = famCompras.Compras
        dtTemp = dtComp
        RefrescaGrid()
        IniciarMenu()
    End Sub
    Private Sub imgOrden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOrden.Click
        If tipoDoctos = famCompras.OrdenesCompra Then Exit Sub
        BindingSource1.DataSource = dtOrd
        tipoDoctos = famCompras.OrdenesCompra
        dtTemp = dtOrd
        RefrescaGrid()
        IniciarMenu()
    End Sub
    Private Sub imgDevoluciones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDevoluciones.Click
        If tipoDoctos = famCompras.DevCompra Then Exit Sub
        BindingSource1.DataSource = dtDev
        tipoDoctos = famCompras.DevCompra
        dtTemp = dtDev
        RefrescaGrid()
        IniciarMenu()
    End Sub
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
    End Sub
    Private Sub Grid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        ' Enter opens the current document; Handled stops the grid's default Enter behaviour.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Ver()
        End If
    End Sub
    Private Sub txtFechaI_Avanza() Handles txtFechaI.Avanza
        ' The Avanza event moves focus to the next control by sending a TAB keystroke.
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtFechaF_Avanza() Handles txtFechaF.Avanza
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtUsuario_Avanza() Handles txtUsuario.Avanza
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtFolioIni_Avanza() Handles txtFolioIni.Avanza
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtFolioFin_Avanza() Handles txtFolioFin.Avanza
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCedula.Click
        ' Opens the cédula form; its button is visible only when the BRIDAZA setting is True.
        Dim objMostrarCedula As New frmCedulaCompras
        objMostrarCedula.Show()
    End Sub
    ''' <summary>
    ''' The values are compared with tipoDoctos throughout the form, and each one selects its own
    ''' table, view name, menu section and access codes.
    ''' </summary>
    Enum famCompras
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum

End Class
