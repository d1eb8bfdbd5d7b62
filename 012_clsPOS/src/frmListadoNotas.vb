' Lists point-of-sale notes from a database view for a date range, optionally narrowed by user,
' cash box and folio range, and shows them in a grid one page at a time. On load the form reads
' settings from ini files, builds the side menu tree from the Menus table and then calls Mostrar.
' Mostrar fills the shared table dt and passes it to RefrescaGrid, which works out the page count,
' fills the page combo and formats the columns. Paging happens in memory: cambiar_pagina sets the
' row window ini..fin and paginar binds only that window. The toolbar, the menu tree and the grid
' open notes or other forms, and the Excel export always writes all of dt.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Public Class frmListadoNotas
    ''' <summary>
    ''' Holds the single table TablaArbol built by CrearDataSet; CrearNodosDelPadre reads it, so it
    ''' must be filled first.
    ''' </summary>
    Dim dataSetArbol As DataSet
    ''' <summary>
    ''' One entry per Menus row, filled in query order, pairing a node TAG with the access code
    ''' checked before that node's form opens.
    ''' </summary>
    Dim Perfil() As Perfiles
    Private Structure Perfiles
        Public Vector As Integer
        Public TAG As String
    End Structure

    ''' <summary>
    ''' Set to False while RefrescaGrid refills cbxPaginas, so that the SelectedIndexChanged raised
    ''' by that refill does not repaginate.
    ''' </summary>
    Dim PFiltro As Boolean
    Private BindingSource1 As New BindingSource
    ''' <summary>
    ''' Zero-based, inclusive bounds in dt of the rows the grid shows.
    ''' </summary>
    Dim ini As Integer, fin As Integer
    ''' <summary>
    ''' VistaDefault is the page size read from txtRegistros, and TotalPaginas is the page count
    ''' derived from it.
    ''' </summary>
    Dim VistaDefault As Integer, TotalPaginas As Integer
    ''' <summary>
    ''' The full result of the last Mostrar; the grid only ever holds one page of it, and the Excel
    ''' export uses all of it.
    ''' </summary>
    Public dt As DataTable
    ''' <summary>
    ''' Name of the database view queried by Mostrar, taken from Vistas.ini in Load.
    ''' </summary>
    Dim strVista As String

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Dispatch is by the button's Tag string; CHART and CREDITO match but do nothing.
        Select Case e.Button.Tag
            Case "NUEVO"
                Nuevo()
            Case "VER"
                Ver(False)
            Case "CANCELAR"
                Ver(True)
            Case "VISTAS"
                Dim f As New frmVistas
                f.Seccion = TIPOCAJA
                f.VistaDefault = strVista
                f.Show()
                f = Nothing
            Case "SMART"
                SmartFiltro()
            Case "EXCEL"
                ExportaExcel()
            Case "CHART"

            Case "CREDITO"

            Case "ZALNOVIK"
                Dim pos As New frmListadoZalnovik
                pos.Show()
        End Select

    End Sub


    ''' <summary>
    ''' Passes the current view name and this form to frmSmartView, which can reach back through
    ''' Llamador.
    ''' </summary>
    Private Sub SmartFiltro()
        Dim pos As New frmSmartView
        pos.strVista = strVista
        pos.Llamador = Me
        pos.Show()
        pos = Nothing
    End Sub
    ''' <summary>
    ''' Copies dt into the hidden gridAux, rebuilds it as a table whose columns are named after the
    ''' grid headers, and writes that table into a new Excel workbook.
    ''' </summary>
    Private Sub ExportaExcel()
        Dim I As Integer, RenglonExcel As Integer
        Dim registro As DataRow, hoja As DataColumn
        Dim Aplicacion As Excel.Application
        Dim Libro As Excel.Workbook
        Dim Hoja_trabajo As Excel.Worksheet, OK As Boolean
        Dim r As Integer

        Cursor = Cursors.WaitCursor
        r = dt.Rows.Count - 1
        ' All rows of dt are bound here, not just the current page, so the export covers the whole
        ' result.
        gridAux.DataSource = dt
        gridAux.Refresh()

        Dim ds As New DataSet
        ds.Tables.Add()


        ' Header texts become DataTable column names, so two columns with the same header text
        ' would make Columns.Add throw.
        For ii As Integer = 0 To gridAux.ColumnCount - 1
            ds.Tables(0).Columns.Add(gridAux.Columns(ii).HeaderText)
        Next

        For iii As Integer = 0 To gridAux.RowCount - 1
            Dim Dr As DataRow = ds.Tables(0).NewRow()
            For u As Integer = 0 To gridAux.Columns.Count - 1
                Dr(u) = gridAux.Rows(iii).Cells(u).Value
            Next
            ds.Tables(0).Rows.Add(Dr)
        Next

        ' Excel cells are 1-based: row 1 holds the headers and data row n goes to row n+1, for
        ' example the first record lands in row 2.
        Aplicacion = New Excel.Application
        Libro = Aplicacion.Workbooks.Add
        Hoja_trabajo = Libro.ActiveSheet
        Hoja_trabajo.Name = "Listado"


        Dim Table As DataTable = ds.Tables(0)

        I = 0
        RenglonExcel = 0
        With Table
            For Each hoja In .Columns
                I = I + 1
                Aplicacion.Cells(1, I) = hoja.ColumnName
            Next hoja
            For Each registro In .Rows
                RenglonExcel = RenglonExcel + 1
                I = 0
                For Each hoja In .Columns
                    I = I + 1
                    Aplicacion.Cells(RenglonExcel + 1, I) = registro(hoja.ColumnName)
                Next
            Next registro
        End With
        Hoja_trabajo.Columns.AutoFit()

        OK = False
        Try

        Catch ex As Exception
            OK = False
        End Try


        Cursor = Cursors.Default

        ' The workbook is left open and visible rather than saved, so the user decides what to do
        ' with it.
        Aplicacion.Visible = True
    End Sub
    ''' <summary>
    ''' Access code 660 must be granted before the returns form opens.
    ''' </summary>
    Private Sub Nuevo()
        If Not Acceso.Acceso(660, True, "") Then Exit Sub

        Dim pos As New clsFacturas.frmDevoluciones
        pos.Show()

    End Sub
    ''' <summary>
    ''' Opens the note under the grid's current row for editing, or in cancel mode when Cancelar is
    ''' True. It needs access code 652 and a column named ID. Any exception, such as there being no
    ''' current row, is caught and nothing opens.
    ''' </summary>
    Private Sub Ver(Optional ByVal Cancelar As Boolean = False)
        If Not Acceso.Acceso(652, True, "") Then Exit Sub

        Try
            Dim ID As String = Grid.Item(Grid.Columns("ID").Index, Me.Grid.CurrentRow.Index).Value

            ' The ZALNOVIK flag is tested first and wins over POS2018; both default to False when
            ' Conf.ini lacks them.
            Dim strPOS2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POS2018", False)
            Dim strZALNOVIK As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ZALNOVIK", False)
            If strZALNOVIK Then
                Dim fa As New frmCargar
                fa.ID = ID
                fa.Show()
            Else
                If strPOS2020 Then
                    Dim pos0 As New frmPOS2024()
                    pos0.Editar = True
                    pos0.Cancelar = Cancelar
                    pos0.ID = ID
                    pos0.Show()
                Else
                    Dim pos As New frmPOS()
                    pos.Editar = True
                    pos.Cancelar = Cancelar
                    pos.ID = ID
                    pos.Show()
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Refrescada()

    End Sub
    ''' <summary>
    ''' Binds only rows ini..fin of dt to the grid, so ini and fin must already be set.
    ''' </summary>
    Private Sub paginar()
        Grid.DataSource = paginarDataDridView(dt, ini, fin)
    End Sub

    ''' <summary>
    ''' Turns the page number shown in cbxPaginas into the row window ini..fin; page 1 starts at 0.
    ''' </summary>
    Private Sub cambiar_pagina()
        ini = 0
        fin = 0
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' Page n starts at (n-1)*VistaDefault. With 100 per page, page 3 gives ini
            ' 200 and fin 299.
            ini = ((Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault)
            fin = ini + VistaDefault - 1
        End If

        ' fin is clamped when it reaches Count; with 250 rows the last page of 100 gives fin
        ' 299, which becomes 249.
        If fin >= dt.Rows.Count Then
            fin = dt.Rows.Count - 1
        End If
    End Sub

    Private Sub frmListadoNotas_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' REGISTROS is the page size, 500 unless Conf.ini sets it; RefrescaGrid later reads it
        ' back from txtRegistros.
        GloRegistros = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REGISTROS", "500"))
        txtRegistros.Text = GloRegistros

        Dim strZALNOVIK As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ZALNOVIK", False)
        ' Index 7 is ToolBarButton7, the ZALNOVIK button, by the order given to Buttons.AddRange.
        ToolBar1.Buttons(7).Visible = strZALNOVIK

        ' The COBROS cash mode reads the same POS key but falls back to a different default view.
        If TIPOCAJA = "COBROS" Then
            strVista = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "POS", "VISTA_COBROS")
        Else
            strVista = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "POS", "VISTA_POS")
        End If

        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList
        txtFechaI.Fecha = DameFechaPOS()
        txtFechaF.Fecha = DameFechaPOS()

        ' Presetting the cash box means the first Mostrar already filters by CAJA.
        txtCaja.Texto = GlobalCaja

        ' In per-cashier mode the list is filtered to the logged-in user. In per-day mode the user
        ' field is hidden and cleared, so Mostrar adds no USUARIO filter.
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
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        ' CrearDataSet must come before CrearNodosDelPadre; passing parent 0 with no node builds
        ' the root level.
        CrearDataSet()
        TreeView1.ImageList = ImageList2
        CrearNodosDelPadre(0, Nothing)

        Mostrar()
    End Sub

    Private Sub cbxPaginas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxPaginas.SelectedIndexChanged
        ' Ignores the index change raised while RefrescaGrid is rebuilding the combo.
        If Not PFiltro Then Exit Sub

        Cursor = Cursors.WaitCursor
        cambiar_pagina()
        paginar()
        Cursor = Cursors.Default
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs)
        Refrescada()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub


    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        Mostrar()
    End Sub
    ''' <summary>
    ''' Queries strVista with the current filters into a new dt, then refreshes the grid. The folio
    ''' range is used only when both ends are given, which the checks below enforce.
    ''' </summary>
    Private Sub Mostrar()
        If Val(txtFolioIni.Texto) > 0 And Val(txtFolioFin.Texto) = 0 Then
            MsgBox("No se ha especificado el Folio Final para el filtro.", MsgBoxStyle.Information)
            txtFolioFin.Focus()
            Exit Sub
        ElseIf Val(txtFolioIni.Texto) = 0 And Val(txtFolioFin.Texto) > 0 Then
            MsgBox("No se ha especificado el Folio Inicial para el filtro.", MsgBoxStyle.Information)
            txtFolioIni.Focus()
            Exit Sub

        End If

        Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True

        dt = New DataTable
        Dim sdtClientes As SqlDataAdapter
        Dim dtsCliente As DataSet
        Dim Comando As SqlCommand
        Dim cnn As New SqlConnection
        Dim cFrm As New clsConexiones.clsConexiones
        ' When no connection is available the method leaves before any query runs, and dt is left
        ' empty.
        If Not cFrm.Conexion(cnn) Then Exit Sub


        ' Only the view name is put directly into the SQL text, and it comes from Vistas.ini;
        ' every filter value is passed as a parameter.
        Dim SQLQuery As String = ("Select * from " & strVista & " where FECHA BETWEEN @FechaI and @FechaF ")
        If Len(txtUsuario.Texto) > 0 Then
            SQLQuery = SQLQuery & " AND USUARIO=@Usuario"
        End If

        ' The folio clause depends only on the start folio, which the checks above have paired
        ' with a nonzero end folio.
        If Val(txtFolioIni.Texto) > 0 Then SQLQuery = SQLQuery & " AND FOLIO BETWEEN @FOLIOINI AND @FOLIOFIN "

        If Len(txtCaja.Texto) > 0 Then
            SQLQuery = SQLQuery & " AND CAJA=@CAJA"
        End If

        ' Newest folios come first, so page 1 holds the highest folio numbers.
        SQLQuery = SQLQuery & " ORDER BY FOLIO DESC"

        Comando = New SqlCommand(SQLQuery, cnn)

        If Len(txtUsuario.Texto) > 0 Then
            Comando.Parameters.Add("@Usuario", SqlDbType.VarChar)
            Comando.Parameters("@Usuario").Value = txtUsuario.Texto
        End If


        If Len(txtCaja.Texto) > 0 Then
            Comando.Parameters.Add("@Caja", SqlDbType.Int)
            Comando.Parameters("@Caja").Value = txtCaja.Texto
        End If

        Dim FI As Date = txtFechaI.Fecha
        Dim FF As Date = txtFechaF.Fecha

        Comando.Parameters.Add("@FechaI", SqlDbType.Date)
        Comando.Parameters.Add("@FechaF", SqlDbType.Date)

        Comando.Parameters("@FechaI").Value = FI
        Comando.Parameters("@FechaF").Value = FF

        If Val(txtFolioIni.Texto) > 0 Then
            Comando.Parameters.Add("@FOLIOINI", SqlDbType.BigInt)
            Comando.Parameters("@FOLIOINI").Value = txtFolioIni.Texto
            Comando.Parameters.Add("@FOLIOFIN", SqlDbType.BigInt)
            Comando.Parameters("@FOLIOFIN").Value = txtFolioFin.Texto
        End If

        ' On a failed query the cursor is reset and the error is rethrown; the connection is
        ' closed either way.
        Try
            sdtClientes = New SqlDataAdapter(Comando)
            dtsCliente = New DataSet
            sdtClientes.Fill(dt)
        Catch
            Cursor = Cursors.Default
            Throw
        Finally
            cnn.Close()
        End Try

        ' Reached only after a successful fill.
        RefrescaGrid()

    End Sub

    ''' <summary>
    ''' Rebuilds the page combo and the first page from dt, then formats the grid columns. It is
    ''' Public, so it can also be called from outside the form.
    ''' </summary>
    Public Sub RefrescaGrid()
        txtTotal.Text = dt.Rows.Count
        ' txtRegistros must hold a positive integer, since a zero page size makes the Mod below
        ' throw.
        VistaDefault = txtRegistros.Text

        ' Converting the Double quotient to Integer rounds it, and the check below adds a page
        ' when rounding went down. For example, 250 rows at 100 per page gives 2.5, which rounds
        ' to 2 and then becomes 3.
        If dt.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = dt.Rows.Count / VistaDefault
        Else
            TotalPaginas = dt.Rows.Count / VistaDefault
        End If

        If (TotalPaginas * VistaDefault) < dt.Rows.Count Then
            TotalPaginas += 1
        End If

        cbxPaginas.Items.Clear()
        ' Setting SelectedIndex below raises SelectedIndexChanged; PFiltro stays False until the
        ' combo is ready, so that event does nothing.
        PFiltro = False

        For i = 0 To TotalPaginas - 1
            cbxPaginas.Items.Add(i + 1)
        Next

        If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0
        PFiltro = True

        ' Shows page 1 directly rather than through cambiar_pagina.
        ini = 0
        fin = VistaDefault - 1

        paginar()
        BindingSource1.DataSource = dt

        Cursor = Cursors.Default

        Grid.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter

        For i = 0 To Grid.Columns.Count - 1
            Dim ColName As String = Grid.Columns.Item(i).Name
            ' Column widths saved by Grid_ColumnWidthChanged are read back per column name; -1
            ' means no width was saved, so the default width stays.
            Dim Tamaño As Integer = Val(ObtenerDatosIni(AppPath() & "\LIST_NOTAS.ini", "DATOS", ColName, "-1"))
            If Not Tamaño = -1 Then
                Grid.Columns(i).Width = Tamaño
            End If

            ' HORA is formatted as a time. Strings and Booleans keep their defaults, dates show as
            ' day/month/year, and 32- and 64-bit integers keep their defaults. Every other type,
            ' such as decimals, gets two decimals and right alignment.
            If Grid.Columns(i).Name = "HORA" Then

                Grid.Columns(i).DefaultCellStyle.Format = "H:mm"


            Else
                If Grid.Columns(i).ValueType Is GetType(System.String) Then
                ElseIf Grid.Columns(i).ValueType Is GetType(System.DateTime) Then
                    Grid.Columns(i).DefaultCellStyle.Format = "dd/MMM/yy"
                ElseIf Grid.Columns(i).ValueType Is GetType(System.Boolean) Then
                Else
                    ' This branch reads dt by the same index, which assumes grid column i is dt
                    ' column i, as it is when the grid builds its columns from dt.
                    If dt.Columns(i).DataType Is GetType(System.Int32) Then
                    ElseIf dt.Columns(i).DataType Is GetType(System.Int64) Then
                    Else
                        Grid.Columns(i).DefaultCellStyle.Format = "#,##0.00"
                        Grid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                End If

            End If
        Next

    End Sub


    ''' <summary>
    ''' A double-click anywhere on the grid opens the current row, as Enter does in Grid_KeyDown.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Ver()
    End Sub

    ''' <summary>
    ''' Copying the start folio into an empty end folio turns one entry into a single-folio range
    ''' that passes Mostrar's pair check.
    ''' </summary>
    Private Sub txtFolioIni_txtLostFocus() Handles txtFolioIni.txtLostFocus
        If txtFolioIni.Texto = "" Then
            Exit Sub
        ElseIf txtFolioFin.Texto = "" Then
            txtFolioFin.Texto = txtFolioIni.Texto
        End If
    End Sub


    ''' <summary>
    ''' Stores the new width under the column name in LIST_NOTAS.ini, where RefrescaGrid reads it
    ''' back.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs)
        Dim xIni As String = AppPath() & "\LIST_NOTAS.ini"
        EscribirDatosIni(xIni, "DATOS", e.Column.Name, e.Column.Width)
    End Sub


    Private Sub TreeView1_CursorChanged(sender As Object, e As EventArgs) Handles TreeView1.CursorChanged

    End Sub

    ''' <summary>
    ''' Opens the report form tied to the double-clicked menu node. Any exception, such as no node
    ''' being selected, is ignored.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(sender As Object, e As EventArgs) Handles TreeView1.DoubleClick

        Try
            ' Nodes with an empty TAG, and the REPORTES and PROCESOS nodes, open nothing.
            If TreeView1.SelectedNode.Tag <> "" Then
                Dim Val As String = UCase(TreeView1.SelectedNode.Text)

                If Val = "REPORTES" Or Val = "PROCESOS" Then
                    Exit Sub
                End If

                ' Searches Perfil for the node's TAG. The loop stops at the first matching entry
                ' whose access code is granted, so a denied entry lets a later entry with the same
                ' TAG be tried.
                For i As Integer = 0 To UBound(Perfil)
                    If Perfil(i).TAG = TreeView1.SelectedNode.Tag Then
                        ' The forms for LISTN, AGRUP and RTA are modal, while those for TOPS and
                        ' CANCELADOS are not.
                        If Acceso.Acceso(Perfil(i).Vector, True, "") Then
                            If TreeView1.SelectedNode.Tag = "LISTN" Then
                                Dim fll As New frmReporteNotas
                                fll.ShowDialog()
                                fll = Nothing
                            ElseIf TreeView1.SelectedNode.Tag = "AGRUP" Then
                                Dim fll As New frmAgrupado
                                fll.ShowDialog()
                                fll = Nothing
                            ElseIf TreeView1.SelectedNode.Tag = "TOPS" Then
                                Dim fll As New frmAnalisisPOS
                                fll.Show()
                                fll = Nothing

                            ElseIf TreeView1.SelectedNode.Tag = "RTA" Then
                                Dim fll As New frmConcentrado
                                fll.ShowDialog()

                            ElseIf TreeView1.SelectedNode.Tag = "CANCELADOS" Then
                                Dim fll As New frmListadoCancelados
                                fll.Show()

                            End If
                            Exit For
                        End If
                    End If
                Next i

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the POS menu rows and copies them into TablaArbol, recording each row's TAG and access
    ''' ID in Perfil.
    ''' </summary>
    Private Sub CrearDataSet()
        ' Se crea un DataSet para el generador de árbol
        dataSetArbol = New DataSet("DataSetArbol")
        ' This local dt hides the form's dt field, so building the menu leaves the notes list
        ' untouched.
        Dim dt As New DataTable
        Dim cFrm As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        If Not cFrm.Conexion(cnn) Then Exit Sub
        ' Columns are read by position: 1 is the node name, 2 the node id, 3 the parent id, 4 the
        ' TAG and 5 the image index. The column named ID gives the access code.
        dt = cFrm.LeerSQL("Select  * from Menus Where Seccion='POS' order by column2", cnn)
        cnn.Close()
        Dim dataTabla As DataTable = dataSetArbol.Tables.Add("TablaArbol")
        ' Se agregan las columnas a la tabla
        dataTabla.Columns.Add("NombreNodo", GetType(String))
        dataTabla.Columns.Add("IdentificadorNodo", GetType(Integer))
        dataTabla.Columns.Add("IdentificadorPadre", GetType(Integer))
        dataTabla.Columns.Add("TAG", GetType(String))
        dataTabla.Columns.Add("Imagen", GetType(Integer))

        ' Perfil grows by one slot per row, so it ends with as many entries as there are menu
        ' rows.
        For a As Integer = 0 To dt.Rows.Count - 1
            ReDim Preserve Perfil(a)
            Perfil(a).TAG = dt.Rows(a).Item(4)
            Perfil(a).Vector = dt.Rows(a).Item("ID")
            InsertarDataRow(dt.Rows(a)(1).ToString(), dt.Rows(a)(2), dt.Rows(a)(3), dt.Rows(a)(4).ToString(), dt.Rows(a)(5))
        Next
    End Sub

    ''' <summary>
    ''' Adds every row whose parent id equals indicePadre under nodePadre, or at the root when
    ''' nodePadre is Nothing, then recurses into each child. The ids must form a tree, because a row
    ''' that points back to one of its ancestors would recurse without end.
    ''' </summary>
    Private Sub CrearNodosDelPadre(indicePadre As Integer, nodePadre As TreeNode)
        ' Se crea la vista de los datos 
        Dim dataVista As DataView = New DataView(dataSetArbol.Tables("TablaArbol"))
        ' Se filtran los hijos de un nodo padre determinado
        dataVista.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre") _
                                    .ColumnName & " = " & indicePadre.ToString()
        ' Se recorren los nodos hijos
        For Each fila As DataRowView In dataVista
            ' Se crea un nodo TreeView
            Dim nodo As TreeNode = New TreeNode()
            nodo.Text = fila("NombreNodo").ToString().Trim()
            nodo.Tag = fila("TAG").ToString().Trim
            ' Se establece un icono de nodo
            If fila("Imagen") = 0 Then
                nodo.ImageIndex = 0
                nodo.SelectedImageIndex = 0
                nodo.StateImageKey = 0
            Else
                nodo.ImageIndex = fila("Imagen")
                nodo.SelectedImageIndex = fila("Imagen")

            End If
            ' En caso de ser el nodo raiz, se agrega al TreeView
            If nodePadre Is Nothing Then
                TreeView1.Nodes.Add(nodo)
            Else
                ' En caso contrario se agrega a su nodo padre que contiene su INDICE en el DataSet
                nodePadre.Nodes.Add(nodo)
            End If
            ' Se ejecuta la llamada recursivamente para generar los nodos hijos
            CrearNodosDelPadre(Integer.Parse(fila("IdentificadorNodo").ToString()), nodo)
        Next
    End Sub

    ''' <summary>
    ''' Adds one TablaArbol row; the column order of the arguments matches the positional reads in
    ''' CrearDataSet.
    ''' </summary>
    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, Etiqueta As String, Imagen As Integer)
        Dim nuevaFila As DataRow = dataSetArbol.Tables("TablaArbol").NewRow()
        ' En esta columan se asigna el valor del nombre del nodo
        nuevaFila("NombreNodo") = column1
        ' Se asigna el identificador del nodo único
        nuevaFila("IdentificadorNodo") = column2
        ' Se asigna el identificador del nodo padre, este debe de existir
        nuevaFila("IdentificadorPadre") = column3
        nuevaFila("TAG") = Etiqueta
        nuevaFila("Imagen") = Imagen
        dataSetArbol.Tables("TablaArbol").Rows.Add(nuevaFila)
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect


    End Sub

    ''' <summary>
    ''' Each Avanza handler sends a TAB key press, which moves focus to the next control in tab
    ''' order.
    ''' </summary>
    Private Sub txtFechaI_Avanza() Handles txtFechaI.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFechaF_Avanza() Handles txtFechaF.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtUsuario_Avanza() Handles txtUsuario.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtCaja_Avanza() Handles txtCaja.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFolioIni_Avanza() Handles txtFolioIni.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFolioFin_Avanza() Handles txtFolioFin.Avanza
        SendKeys.Send("{TAB}")

    End Sub

    ''' <summary>
    ''' Marking Enter as handled keeps the grid's default Enter behaviour from running, and the
    ''' current row is opened instead.
    ''' </summary>
    Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Ver()
        End If
    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtFechaI_Load(sender As Object, e As EventArgs) Handles txtFechaI.Load

    End Sub
End Class
