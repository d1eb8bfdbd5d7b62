' Shows an accounts-receivable screen: a client list with balances on top and the selected
' client's movements below, plus a menu tree of reports and processes built from the Menus table.
' Loading the form sets permissions and date defaults, fills the tree from CrearDataSet and then
' CrearNodosDelPadre, and hides the company selector unless multi-company mode is on.
' Button2_Click fills gridCxC, and entering a row stores its key in CLIENTE and clears
' gridCliente. RefrescaCliente then loads that client's movements with a totals row. CLIENTE is
' the shared state that new movements, reports, processes, credit notes and printing all act on.
Imports clsCxC.gloCxC


Public Class frmListadoCxC


#Region "Variables"
    ''' <summary>
    ''' Holds TablaArbol, the flattened menu rows from which the tree is built recursively.
    ''' </summary>
    Private dataSetArbol As DataSet
    ''' <summary>
    ''' Key of the client whose gridCxC row was last entered; set by gridCxC_CellEnter and read by
    ''' RefrescaCliente, Nuevo, the tree actions and btnNC_Click.
    ''' </summary>
    Dim CLIENTE As String
    ''' <summary>
    ''' Pairs a menu TAG with the Menus ID, which TreeView1_DoubleClick passes to Acceso.Acceso as
    ''' the permission code.
    ''' </summary>
    Private Structure Perfiles
        Dim Vector As Integer
        Dim TAG As String
    End Structure
    Dim PFiltro As Boolean
    Private BindingSource1 As New BindingSource
    Dim ini As Integer
    Dim fin As Integer
    Dim VistaDefault As Integer
    Dim TotalPaginas As Integer
    Dim dt As DataTable
    ''' <summary>
    ''' One entry per Menus row, in the same order, grown by CrearDataSet.
    ''' </summary>
    Dim Perfil() As Perfiles
#End Region
    Private Sub SmartFiltro()


    End Sub

   
    ''' <summary>
    ''' Enables the toolbar buttons from permission codes 1152 and 1156, which are checked with
    ''' False as the second argument, unlike the True used when an action runs.
    ''' </summary>
    Private Sub InicioBotones()
        ToolBar1.Buttons(0).Enabled = Acceso.Acceso(1152, False, "")
        ToolBar2.Buttons(0).Enabled = Acceso.Acceso(1152, False, "")
        ToolBar2.Buttons(1).Enabled = Acceso.Acceso(1156, False, "")

    End Sub

    Private Sub frmCatalogo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InicioBotones()
        SplitContainer2.Orientation = Orientation.Horizontal   ' Crear un espiltcontainer horizontal 
        SplitContainer2.Panel1MinSize = 10          ' Tamano mínimo del panel 1 
        SplitContainer2.Panel2MinSize = 50          ' Tamano mínimo del panel 2 
        SplitContainer2.SplitterDistance = 250       ' Distancia del splitter con relación al borde 
        SplitContainer2.SplitterIncrement = 10       ' El splitterDistance se incrementará o 
        SplitContainer2.SplitterWidth = 4
        SplitContainer1.Panel1MinSize = 10          ' Tamano mínimo del panel 1 
        SplitContainer1.Panel2MinSize = 50          ' Tamano mínimo del panel 2 
        SplitContainer1.SplitterDistance = 120       ' Distancia del splitter con relación al borde izquierdo 
        SplitContainer1.SplitterIncrement = 10       ' El splitterDistance se incrementará o 
        SplitContainer1.SplitterWidth = 4

        ' The start date defaults to January 1 of the previous year, built as a dd/MM/yyyy text;
        ' the end date comes from DameFecha.
        txtFechaIni.Fecha = "01/01/" & Year(Date.Now) - 1
        txtFechaFin.Fecha = DameFecha()
        cboTipoMov.SelectedIndex = 0

        ' The tree table must be filled before the nodes are built from it; 0 is the parent id of
        ' the top-level nodes.
        CrearDataSet()

        TreeView1.ImageList = ImageList2
        CrearNodosDelPadre(0, Nothing)

        ' Runs after InicioBotones, so a loaded period disables the new-movement button even when
        ' permission 1152 allows it.
        If PeriodoCargado() Then ToolBar1.Buttons(0).Enabled = False

        ' MULTIEMPRESA in Conf.ini defaults to False; it only hides the controls, and
        ' Button2_Click still filters by cboEmpresa.Text whenever it is not empty.
        Dim MostrarEmp As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIEMPRESA", False)
        lblEmpresa.Visible = MostrarEmp
        cboEmpresa.Visible = MostrarEmp

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        Me.Close()

    End Sub



    Private Sub gridCxC_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxC.CellDoubleClick
        RefrescaCliente()

    End Sub

    ''' <summary>
    ''' On the totals row added by Button2_Click, CLAVE and NOMBRE are empty strings, so CLIENTE
    ''' becomes "" and later queries match no movements.
    ''' </summary>
    Private Sub gridCxC_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxC.CellEnter
        CLIENTE = gridCxC(gridCxC.Columns("CLAVE").Index, gridCxC.CurrentRow.Index).Value
        lblNombreCliente.Text = gridCxC(gridCxC.Columns("NOMBRE").Index, gridCxC.CurrentRow.Index).Value


        ' An empty table with the movement columns replaces the previous client's movements, so
        ' they are not shown against the new client until RefrescaCliente reloads them.
        Dim tblvacias As New DataTable
        tblvacias.Columns.Add("FECHA")
        tblvacias.Columns.Add("FECHA_VENC")
        tblvacias.Columns.Add("REFERENCIA")
        tblvacias.Columns.Add("DOCUMENTO")

        tblvacias.Columns.Add("CARGO")
        tblvacias.Columns.Add("ABONO")
        tblvacias.Columns.Add("SALDO")
        tblvacias.Columns.Add("STATUS")

        gridCliente.DataSource = tblvacias
        gridCliente.Refresh()

    End Sub
    ''' <summary>
    ''' Permission 1152 is checked again with True before clsCxC creates a movement for the current
    ''' CLIENTE, which may be empty.
    ''' </summary>
    Private Sub Nuevo()
        If Not Acceso.Acceso(1152, True, "") Then Exit Sub
        Dim loscxc As New clsCxC
        loscxc.CreaCxC(CLIENTE)
        loscxc = Nothing
    End Sub

    ''' <summary>
    ''' Pressing forward in the client box runs the same client search as Button2.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        Button2.PerformClick()

    End Sub

    ''' <summary>
    ''' Opens the client lookup and copies the chosen key into the box only when the user confirmed
    ''' with Ok.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Ayuda As AyudaClientes.clsAyudaClientes
        Ayuda = New AyudaClientes.clsAyudaClientes

        With Ayuda
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        txtCliente.Enfoca()
        Ayuda = Nothing


    End Sub

    Private Sub btnRefreshCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefrescaCliente()

    End Sub

    Private Sub RefrescaCliente()
        Dim sqlwhere As String
        If cboTipoMov.Text = "PENDIENTES" Then
            sqlwhere = " AND SALDADO=0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            sqlwhere = " AND SALDADO=1 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        ' Dates go to SQL as yyyyMMdd strings so BETWEEN compares them independently of the
        ' regional date format; both ends are inclusive.
        Dim fecha_ini As String = txtFechaIni.Fecha.ToString("yyyyMMdd")
        Dim fecha_fin As String = txtFechaFin.Fecha.ToString("yyyyMMdd")

        Dim Query As String
        ' Apostrophes in the key are doubled, so O'NEIL is sent as O''NEIL and stays inside the
        ' string literal.
        Query = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
                " FROM CXC " & _
                " WHERE  CABEZA = 1 AND CLIENTE = '" & Replace(CLIENTE, "'", "''") & "' AND FECHA BETWEEN '" & fecha_ini & "' and '" & fecha_fin & _
                "'"
        If Len(sqlwhere) > 0 Then
            Query = Query & sqlwhere
        End If
        Query = Query & " ORDER BY ID"

        Dim RowSum As DataRow
        Dim sumabono As Double
        Dim sumacargo As Double
        Dim sumasaldo As Double
      
        Dim TBL As New DataTable
        Dim cnSAE As New clsConexiones.clsConexiones
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection
        ' If no connection can be opened, the method leaves and gridCliente keeps the empty table
        ' from CellEnter.
        If Not cnSAE.Conexion(Con) Then Exit Sub
        TBL = cnSAE.LeerSQL(Query, Con)
        Con.Close()


        ' Totals are summed from the query rows before the totals row is added, so the totals row
        ' is not counted in itself. For example, cargos 100 and 50 with abonos 30 and 0 give CARGO
        ' 150 and ABONO 30.
        For Each Row As DataRow In TBL.Rows
            sumacargo += Row("CARGO")
            sumabono += Row("ABONO")
            sumasaldo += Row("SALDO")
  
        Next

        ' Only the three amount columns are set; the other columns of the totals row stay empty,
        ' which is how it is told apart from real movements.
        RowSum = TBL.NewRow()
        RowSum("CARGO") = sumacargo
        RowSum("ABONO") = sumabono
        RowSum("SALDO") = sumasaldo
  
        TBL.Rows.Add(RowSum)

        gridCliente.DataSource = TBL
        gridCliente.Refresh()

        ' Formats are set after binding because the grid creates its columns from the table only
        ' when DataSource is assigned.
        gridCliente.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCliente.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCliente.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        gridCliente.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCliente.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridCliente.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridCliente.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridCliente.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' Double-clicking a movement opens the detail for its REFERENCIA through Ver.
    ''' </summary>
    Private Sub gridCliente_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCliente.CellDoubleClick
        Ver()
    End Sub

    Private Sub btnEdoCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    
    End Sub

    Private Sub btnCobGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      
    End Sub

    Private Sub cmdAbono2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub


  
    Private Sub cboTipoMov_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
     
    End Sub

    Private Sub btnExcedentes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub


    Private Sub btnCobranza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        If Len(txtCliente.Texto) = 0 Then txtCliente.Texto = "TODOS"
    End Sub

    Private Sub btnPendientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      
    End Sub

    Private Sub btnBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub


    ''' <summary>
    ''' Reads the Menus rows for section CXC ordered by column2 and copies them into TablaArbol by
    ''' position: item 1 is the node text, 2 the node id, 3 the parent id, 4 the TAG and 5 the image
    ''' index. At the same time Perfil records each TAG with its ID for the permission check. If the
    ''' connection fails, TablaArbol is never created.
    ''' </summary>
    Private Sub CrearDataSet()
        ' Crear un nuevo DataSet
        dataSetArbol = New DataSet("DataSetArbol")

        Dim TBLC As New DataTable
        Dim cnSAE As New clsConexiones.clsConexiones
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection
        If Not cnSAE.Conexion(Con) Then Exit Sub

        TBLC = cnSAE.LeerSQL("Select * from Menus Where Seccion='CXC' order by column2", Con)
        Con.Close()

        ' Crear un nuevo DataTable
        Dim dataTableArbol As DataTable = dataSetArbol.Tables.Add("TablaArbol")
        ' Crear las columnas y las tipifica
        dataTableArbol.Columns.Add("NombreNodo", GetType(String))

        dataTableArbol.Columns.Add("IdentificadorNodo", GetType(Integer))
        dataTableArbol.Columns.Add("IdentificadorPadre", GetType(Integer))
        dataTableArbol.Columns.Add("TAG", GetType(String))
        dataTableArbol.Columns.Add("Imagen", GetType(Integer))
        Dim r As DataRow

        ' Crear los dataRows e insertarlos
        Dim i As Integer
        For i = 0 To TBLC.Rows.Count - 1
            ' Perfil grows by one slot per row, so index i always matches row i.
            ReDim Preserve Perfil(i)

            Perfil(i).TAG = TBLC.Rows(i).Item(4)
            Perfil(i).Vector = TBLC.Rows(i).Item("ID")

            InsertarDataRow(TBLC.Rows(i).Item(1).ToString, TBLC.Rows(i).Item(2), TBLC.Rows(i).Item(3), TBLC.Rows(i).Item(4).ToString, TBLC.Rows(i).Item(5))

        Next

    End Sub

    ' Crear los nodos hijos del padre indicado, de forma recursiva
    Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)
        ' Usar un DataView de TablaArbol filtrado por el padre
        Dim view As DataView
        ' Each call filters a fresh view to the children of indicePadre. Node and parent ids must
        ' form a tree rooted at 0, because a row that leads back to one of its ancestors would
        ' recurse without end.
        view = New DataView(dataSetArbol.Tables("TablaArbol"))


        view.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName & _
    " = " & indicePadre.ToString()

        Dim rowView As DataRowView
        For Each rowView In view

            ' Crear el nuevo treenode 
            Dim tdnd As New TreeNode

            ' Establecer el texto de la tdnd la columna 'NombreNodo'
            tdnd.Text = rowView("NombreNodo").ToString().Trim()
            ' The TAG stored on the node is what TreeView1_DoubleClick uses to find permissions
            ' and choose the action.
            tdnd.Tag = rowView("TAG").ToString().Trim()
            ' An image value of 0 uses image 0 of ImageList2; any other value is used directly as
            ' the index for both the normal and selected images.
            If rowView("Imagen") = 0 Then
                tdnd.ImageIndex = 0
                tdnd.SelectedImageIndex = 0
                tdnd.StateImageKey = 0
            Else
                tdnd.ImageIndex = rowView("Imagen")
                tdnd.SelectedImageIndex = rowView("Imagen")

            End If
            ' Si no se ha especificado TreeNode padre, se agrega en la parte superior del TreeView; si no,
            ' se agrega como nodo hijo del padre
            If nodePadre Is Nothing Then
                TreeView1.Nodes.Add(tdnd)
            Else
                nodePadre.Nodes.Add(tdnd)
            End If

            ' Llamar recursivamente para llenar los hijos de tdnd
            CrearNodosDelPadre(Integer.Parse(rowView("IdentificadorNodo").ToString()), tdnd)
        Next
    End Sub

    ' Crear un nuevo renglón de TablaArbol con los valores pasados como argumento 
    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, _
    ByVal column3 As Integer, ByVal TAG As String, ByVal Imagen As Integer)
        ' Adds one TablaArbol row; the typed columns convert the node id, parent id and image to
        ' Integer, and a value that cannot convert raises an error.
        Dim r As DataRow
        r = dataSetArbol.Tables("TablaArbol").NewRow()
        r("NombreNodo") = column1
        r("IdentificadorNodo") = column2
        r("IdentificadorPadre") = column3
        r("TAG") = TAG
        r("Imagen") = Imagen
        dataSetArbol.Tables("TablaArbol").Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Nodes with an empty TAG, and the REPORTES and PROCESOS group nodes, do nothing. For any
    ''' other node, access is granted if any Perfil entry with the same TAG passes Acceso.Acceso
    ''' with its ID. The action then depends on the parent's text: reports go to clsReportesCxC,
    ''' PROCESOS with tag REP creates payment complements through clsCFDI, and other processes go to
    ''' clsCxC.Procesos. Every exception is caught and ignored.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try
            Dim i As Integer

            If TreeView1.SelectedNode.Tag <> "" Then

                Select Case UCase(TreeView1.SelectedNode.Text)
                    Case "REPORTES", "PROCESOS"
                    Case Else

                        Dim Permitido As Boolean = False
                        For i = 0 To UBound(Perfil)
                            If Perfil(i).TAG = TreeView1.SelectedNode.Tag Then
                                If Acceso.Acceso(Perfil(i).Vector, True, "") Then
                                    Permitido = True
                                    Exit For
                                End If
                            End If
                        Next
                        If Not Permitido Then Exit Sub


                        If UCase(TreeView1.SelectedNode.Parent.Text) = "REPORTES" Then
                            Dim Reporte As New clsReportesCxC.clsReportesCxC
                            Reporte.Reporte(TreeView1.SelectedNode.Tag, CLIENTE)
                            Reporte = Nothing
                        ElseIf UCase(TreeView1.SelectedNode.Parent.Text) = "PROCESOS" Then
                            If TreeView1.SelectedNode.Tag = "REP" Then
                                ' clsCFDI is loaded by name at run time and called late-bound, so
                                ' this form needs no compile-time reference to it.
                                Dim TF As Object = Activator.CreateInstance(Reflection.Assembly.Load("clsCFDI").GetType("clsCFDI.clsTimbrado", True))
                                TF.CreaComplementosCxC()
                            Else
                                Dim loscxc As New clsCxC
                                loscxc.Procesos(TreeView1.SelectedNode.Tag, CLIENTE)
                                loscxc = Nothing
                            End If

                        End If
                End Select
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim query As String
        Dim WherEmpresa As String = ""
        ' The company condition is appended right after the ON clause, so it becomes part of the
        ' join condition rather than a WHERE.
        If cboEmpresa.Text <> "" Then WherEmpresa = "AND CXC.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "' "
        If txtCliente.Texto = "TODOS" Or txtCliente.Texto = "" Then
            If chkSaldados.Checked Then
                query = "SELECT     TOP (100) PERCENT dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
                        " FROM         dbo.CLIENTES INNER JOIN " & _
                        " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE " & WherEmpresa & _
                        " GROUP BY dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
                        " ORDER BY dbo.CLIENTES.NOMBRE"
            Else
                query = "SELECT     TOP (100) PERCENT dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
                        " FROM         dbo.CLIENTES INNER JOIN " & _
                        " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE " & WherEmpresa & _
              " GROUP BY dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
              " HAVING CLIENTES.SALDO<>0 " & _
              " ORDER BY dbo.CLIENTES.NOMBRE"
            End If

        Else
            If WherEmpresa <> "" Then
                query = "SELECT     TOP (100) PERCENT dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
                        " FROM         dbo.CLIENTES INNER JOIN " & _
                        " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE " & WherEmpresa & _
              " GROUP BY dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
              " HAVING CLIENTES.CLAVE = '" & Replace(txtCliente.Texto, "'", "''") & "' " & _
              " ORDER BY dbo.CLIENTES.NOMBRE"
            Else
                query = "SELECT     TOP (100) PERCENT dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
                        " FROM         dbo.CLIENTES " & _
                        " GROUP BY dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO " & _
              " HAVING CLIENTES.CLAVE = '" & Replace(txtCliente.Texto, "'", "''") & "' " & _
              " ORDER BY dbo.CLIENTES.NOMBRE"
            End If


        End If

        Dim tblvac As New DataTable
        Dim cnSAE As New clsConexiones.clsConexiones
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection
        If Not cnSAE.Conexion(Con) Then Exit Sub

        tblvac = cnSAE.LeerSQL(query, Con)
        Con.Close()
        Dim sumasaldos As Double
        For Each rw As DataRow In tblvac.Rows

            ' Null balances are skipped. For example, balances 100, NULL and -20 give a total of
            ' 80.
            If Not IsDBNull(rw("SALDO")) Then sumasaldos += rw("SALDO")

        Next

        Dim RowSum As DataRow
        RowSum = tblvac.NewRow()
        ' Blank key and name mark the totals row, which gridCxC_CellEnter then reads as an empty
        ' client.
        RowSum("CLAVE") = ""
        RowSum("NOMBRE") = ""
        RowSum("SALDO") = sumasaldos

        tblvac.Rows.Add(RowSum)

        gridCxC.DataSource = tblvac
        gridCxC.Refresh()

        ' Alternate row colors are set on both grids here, so gridCliente gets them only after the
        ' client list has been loaded once.
        gridCxC.RowsDefaultCellStyle.BackColor = Color.White
        gridCxC.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")

        gridCliente.RowsDefaultCellStyle.BackColor = Color.White
        gridCliente.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")

        With gridCxC
            .Columns("CLAVE").Width = 100
            .Columns("NOMBRE").Width = 250
            .Columns("SALDO").Width = 150
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With


    End Sub

    ''' <summary>
    ''' Toolbar 1 buttons are told apart by the text in their Tag.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "NUEVO"
                Nuevo()

            Case "EXCEL"
                ExportaExcel()

            Case "BUSCAR"
                Dim Formulario As New frmBuscarMovs
                Formulario.ShowDialog()

        End Select
    End Sub

    ''' <summary>
    ''' Copies every gridCxC row, totals row included, into a DataTable whose column names are the
    ''' header texts. It then writes the table cell by cell into a new Excel workbook: headers in
    ''' row 1 and data from row 2. The workbook is made visible instead of being saved, leaving that
    ''' to the user.
    ''' </summary>
    Private Sub ExportaExcel()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim NREG As Integer = gridCxC.Rows.Count - 1
        Dim Tablas As New DataSet

        Tablas.Tables.Add()

        For i = 0 To gridCxC.ColumnCount - 1
            Tablas.Tables(0).Columns.Add(gridCxC.Columns(i).HeaderText)
        Next
        For i = 0 To gridCxC.RowCount - 1
            Dim row As DataRow
            row = Tablas.Tables(0).NewRow()
            For x = 0 To gridCxC.Columns.Count - 1
                row(x) = gridCxC.Rows(i).Cells(x).Value
            Next

            Tablas.Tables(0).Rows.Add(row)
        Next

        Dim exApp As New Microsoft.Office.Interop.Excel.Application
        Dim exLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim exHoja As Microsoft.Office.Interop.Excel.Worksheet

        exLibro = exApp.Workbooks.Add
        exHoja = exLibro.ActiveSheet()
        exHoja.Name = "Listado CxC"
        Dim dTab As DataTable = Tablas.Tables(0)
        Dim Col As Integer = 0
        Dim Fil As Integer = 0
        For Each columna As DataColumn In dTab.Columns
            Col = Col + 1
            ' Cells on the application object refers to the active sheet, which is exHoja of the
            ' new workbook.
            exApp.Cells(1, Col) = columna.ColumnName
        Next

        For Each fila As DataRow In dTab.Rows
            Fil = Fil + 1
            Col = 0
            For Each columna As DataColumn In dTab.Columns
                Col = Col + 1
                exApp.Cells(Fil + 1, Col) = fila(columna.ColumnName)
            Next
        Next

        exHoja.Columns.AutoFit()
        Dim Resultado As Boolean
        Try
            Resultado = False

        Catch ex As Exception
            Resultado = False
        End Try
        exApp.Visible = True

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Same export as ExportaExcel, but from the movement grid, into a sheet named Catálogo and
    ''' without the wait cursor.
    ''' </summary>
    Private Sub ExportaExcelCliente()

        Dim NREG As Integer = gridCliente.Rows.Count - 1
        Dim Tablas As New DataSet

        Tablas.Tables.Add()

        For i = 0 To gridCliente.ColumnCount - 1
            Tablas.Tables(0).Columns.Add(gridCliente.Columns(i).HeaderText)
        Next
        For i = 0 To gridCliente.RowCount - 1
            Dim row As DataRow
            row = Tablas.Tables(0).NewRow()
            For x = 0 To gridCliente.Columns.Count - 1
                row(x) = gridCliente.Rows(i).Cells(x).Value
            Next

            Tablas.Tables(0).Rows.Add(row)
        Next

        Dim exApp As New Microsoft.Office.Interop.Excel.Application
        Dim exLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim exHoja As Microsoft.Office.Interop.Excel.Worksheet

        exLibro = exApp.Workbooks.Add
        exHoja = exLibro.ActiveSheet()
        exHoja.Name = "Catálogo"
        Dim dTab As DataTable = Tablas.Tables(0)
        Dim Col As Integer = 0
        Dim Fil As Integer = 0
        For Each columna As DataColumn In dTab.Columns
            Col = Col + 1
            exApp.Cells(1, Col) = columna.ColumnName
        Next

        For Each fila As DataRow In dTab.Rows
            Fil = Fil + 1
            Col = 0
            For Each columna As DataColumn In dTab.Columns
                Col = Col + 1
                exApp.Cells(Fil + 1, Col) = fila(columna.ColumnName)
            Next
        Next

        exHoja.Columns.AutoFit()
        Dim Resultado As Boolean
        Try
            Resultado = False

        Catch ex As Exception
            Resultado = False
        End Try
        exApp.Visible = True
    End Sub

    ''' <summary>
    ''' Sends the REFERENCIA of the current movement to clsCxC.DetalleMovimientos; any error, such
    ''' as having no current row, is caught and ignored.
    ''' </summary>
    Private Sub Ver()
        Try
            If gridCliente.CurrentRow.Index < -1 Then Exit Sub
            Dim Referencia As String = gridCliente(gridCliente.Columns("REFERENCIA").Index, gridCliente.CurrentRow.Index).Value

            Dim loscxc As New clsCxC
            loscxc.DetalleMovimientos(Referencia)
            loscxc = Nothing
        Catch ex As Exception

        End Try

    End Sub


    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Acceso.Acceso(1102, True, "") Then Exit Sub
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
        Else

        End If

    End Sub

    Private Sub btnRefrescaCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefrescaCliente.Click
        RefrescaCliente()

    End Sub
    Private Sub Detalle()
       
    End Sub

    Private Sub Cancelar()

    End Sub

    ''' <summary>
    ''' Unlike ToolBar1, these buttons are matched by numeric Tag values 0 to 6; tags 2 and 3 run no
    ''' action.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Select Case e.Button.Tag
            Case 0   'NUEVO
                Nuevo()
            Case 1
                Ver()
            Case 2
                Detalle()
            Case 3   'BORRAR

            Case 4
                ExportaExcelCliente()
            Case 5
                VerCliente()
            Case 6
                ImprimeSaldos()
        End Select
    End Sub

    ''' <summary>
    ''' Prints the current movements as a ticket, with the company header from CargarDatosEmpresa
    ''' and the client name. Each movement takes two 40-character lines: reference, dates and
    ''' status, then cargo, abono and saldo right-aligned. A closing line shows the sum of the
    ''' printed saldos.
    ''' </summary>
    Private Sub ImprimeSaldos()
        Dim resto As String
        Dim mRenglon As String
        Dim IMPORTE As Double
        Dim rImporte As String

        Dim glorenglon As String
        Dim esT80 As New clsImpimir
        ' CARACTERES in Ticket.ini defaults to 40 and only chooses which decorative border line is
        ' centered.
        Dim TIPO_TICKET As Integer = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "CARACTERES", 40)

        Dim TotalSaldado As Double
        CargarDatosEmpresa()
        If TIPO_TICKET = 40 Then
            mRenglon = " # # # # # # # # # # # # # # # # # #"
        Else
            mRenglon = " # # # # # # # # # # # # # #"
        End If
        esT80.TextoCentro(mRenglon)
        mRenglon = "# REPORTE DE SALDOS #"
        esT80.TextoCentro(mRenglon)

        mRenglon = gloEMPRESA
        esT80.TextoCentro(mRenglon)

        mRenglon = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        esT80.TextoCentro(mRenglon)
        mRenglon = "COL: " & gloCOLONIA & ", CP: " & gloCP
        esT80.TextoCentro(mRenglon)

        mRenglon = gloLOCALIDAD & ", " & gloESTADO
        esT80.TextoCentro(mRenglon)
        mRenglon = "FECHA: " & Date.Now.ToString
        esT80.TextoCentro(mRenglon)
        esT80.Separador()
        esT80.TextoIzquierda(lblNombreCliente.Text)
        esT80.Separador()

        mRenglon = ("REFERENCIA  FECHA      FECHAVENC   ST")
        esT80.TextoIzquierda(mRenglon)

        mRenglon = ("     CARGO         ABONO        SALDO")
        esT80.TextoIzquierda(mRenglon)
        ' Stops at Rows.Count - 2, so the last grid row is not printed; after RefrescaCliente that
        ' last row is the totals row.
        For x = 0 To gridCliente.Rows.Count - 2
            mRenglon = Space(40)
            ' The Mid statement overwrites characters in place without changing the 40-character
            ' length: reference from column 1, dates from 13 and 24, status from 36.
            Mid(mRenglon, 1) = gridCliente(gridCliente.Columns("REFERENCIA").Index, x).Value
            Mid(mRenglon, 13) = Format(gridCliente(gridCliente.Columns("FECHA").Index, x).Value, "dd/MMM/yy")
            Mid(mRenglon, 24) = Format(gridCliente(gridCliente.Columns("FECHA_VENC").Index, x).Value, "dd/MMM/yy")
            Mid(mRenglon, 36) = gridCliente(gridCliente.Columns("STATUS").Index, x).Value
            esT80.TextoIzquierda(mRenglon)

            mRenglon = Space(40)

            IMPORTE = gridCliente(gridCliente.Columns("CARGO").Index, x).Value
            rImporte = Format(IMPORTE, "#,##0.00")

            ' Starting at 12 minus the text length right-aligns the amount to end at column 11.
            ' For example, 1,234.50 has 8 characters, so it fills columns 4 to 11. ABONO ends at
            ' 25 and SALDO ends at 39.
            Mid(mRenglon, 12 - Len(rImporte)) = rImporte

            IMPORTE = gridCliente(gridCliente.Columns("ABONO").Index, x).Value

            rImporte = Format(IMPORTE, "#,##0.00")
            Mid(mRenglon, 26 - Len(rImporte)) = rImporte

            IMPORTE = gridCliente(gridCliente.Columns("SALDO").Index, x).Value
            ' The printed total adds the SALDO of every printed row, not the grid's totals row.
            TotalSaldado = TotalSaldado + IMPORTE
            rImporte = Format(IMPORTE, "#,##0.00")
            Mid(mRenglon, 40 - Len(rImporte)) = rImporte
            esT80.TextoIzquierda(mRenglon)

        Next
        esT80.Separador()

        mRenglon = Space(40)

        Mid(mRenglon, 1) = "SALDO TOTAL:" & _
                Format(TotalSaldado, "#,##0.00")

        esT80.TextoIzquierda(mRenglon)
        esT80.Separador()
        esT80.Imprimir()

    End Sub

    ''' <summary>
    ''' Only checks permission 1102 and that a client is selected; no further action follows.
    ''' </summary>
    Private Sub VerCliente()
        If Not Acceso.Acceso(1102, True, "") Then Exit Sub
        If Len(CLIENTE) = 0 Then Exit Sub
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub

    ''' <summary>
    ''' Opens the direct credit-note form from clsFacturas, loaded at run time and set late-bound,
    ''' with the current client, the selected movement's REFERENCIA and its SALDO as the amount. The
    ''' form is shown non-modally, and any error is caught and ignored.
    ''' </summary>
    Private Sub btnNC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNC.Click
        Try

            Dim Form As Object = Activator.CreateInstance(Reflection.Assembly.Load("clsFacturas").GetType("clsFacturas.frmNCDirecta", True))
            If gridCliente.CurrentRow.Index < -1 Then Exit Sub
            Dim Referencia As String = gridCliente(gridCliente.Columns("REFERENCIA").Index, gridCliente.CurrentRow.Index).Value
            Dim Monto As Double = gridCliente(gridCliente.Columns("SALDO").Index, gridCliente.CurrentRow.Index).Value
            Form.txtCliente.Texto = CLIENTE
            Form.Referencia = Referencia
            Form.Monto = Monto
            Form.Show()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub gridCliente_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCliente.CellContentClick

    End Sub

    Private Sub gridCxC_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxC.CellContentClick

    End Sub

    ''' <summary>
    ''' Rebuilds every client's balance: all balances are first set to 0, then each client receives
    ''' the sum of SALDO over its active header movements (CABEZA = 1, STATUS = 'A'). For example,
    ''' headers of 100 and 50.25 give 150.25, and a client without such movements stays at 0.
    ''' </summary>
    Private Sub btnCuadreCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCuadreCxC.Click
        Dim cnSAE As New clsConexiones.clsConexiones
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection
        If Not cnSAE.Conexion(Con) Then Exit Sub
        cnSAE.EjecutaSQL("UPDATE CLIENTES SET SALDO=0", Con)

        Dim tblVacia As New DataTable
        tblVacia = cnSAE.LeerSQL("SELECT     TOP (100) PERCENT CLIENTE, SUM(SALDO) AS SALDOTE " & _
                " FROM dbo.CXC " & _
        " WHERE CABEZA=1 AND STATUS='A'" & _
        " GROUP BY CLIENTE", Con)
        For Each row As DataRow In tblVacia.Rows
            ' InvariantCulture writes the amount with a dot as the decimal separator, such as
            ' 150.25 rather than 150,25, whatever the regional settings.
            cnSAE.EjecutaSQL("Update clientes set saldo= " & Convert.ToString(row("SALDOTE"), System.Globalization.CultureInfo.InvariantCulture) & " WHERE CLAVE='" & Replace(row("CLIENTE").ToString(), "'", "''") & "'", Con)

        Next
        Con.Close()

        MsgBox("Actualización de Saldo de CxC realizada con éxito.")
    End Sub

    ''' <summary>
    ''' Makes the same late-bound clsCFDI call as the REP process node in the tree, but runs no
    ''' permission check first.
    ''' </summary>
    Private Sub btnRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRep.Click
        Dim TF As Object = Activator.CreateInstance(Reflection.Assembly.Load("clsCFDI").GetType("clsCFDI.clsTimbrado", True))
        TF.CreaComplementosCxC()
    End Sub
End Class
