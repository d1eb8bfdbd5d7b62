' Shows accounts-payable balances per supplier in gridCxP and, for the supplier picked there, that
' supplier's head documents in gridProveedor, with a totals row appended to each grid. Entering a
' gridCxP cell stores the supplier key in Proveedor and clears the detail grid. A double-click or
' btnRefreshCxP then reloads the detail for the chosen date range and status filter. The same
' Proveedor value feeds new-movement creation, the movement detail viewer, and the report and
' process actions launched from a menu tree built at load time from the Menus rows of section CXP.
' Other actions export the supplier grid to Excel and recompute every supplier's SALDO from CXP.
Imports System.Windows.Forms
Imports clsConexiones
Imports clsCxP.modCxP
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports clsSyncRenreRo
Imports System.Data
Imports System.Data.SqlClient
Imports clsProcedures
Imports ClassLibrary1.UserControl1

Public Class frmListadoCxP
    ''' <summary>
    ''' Key of the supplier in the current gridCxP row. Only gridCxP_CellEnter sets it, and every
    ''' detail query, new movement, report and process call uses it. It is Nothing until a cell has
    ''' been entered, and an empty string after entering the totals row.
    ''' </summary>
    Dim Proveedor As String
    Dim PFiltro As Boolean
    Dim BindingSource1 As New BindingSource()
    Dim ini, fin, VistaDefault, TotalPaginas As Integer
    Dim dt As DataTable
    ''' <summary>
    ''' Holds TablaArbol, the flat node list that CrearDataSet fills and CrearNodosDelPadre turns
    ''' into TreeView1 nodes.
    ''' </summary>
    Dim dataSetArbol As DataSet
    Private Structure Perfiles
        Dim Vector As Integer
        Dim TAG As String
    End Structure
    ''' <summary>
    ''' One entry per Menus row, in query order. Several entries can share a TAG, and any one of
    ''' them passing the access check is enough.
    ''' </summary>
    Dim Perfil() As Perfiles
    Private Sub SmartFiltro()

      
    End Sub

    Private Sub frmListadoCxP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SplitContainer2.Orientation = Orientation.Horizontal
        SplitContainer2.Panel1MinSize = 10
        SplitContainer2.Panel2MinSize = 50
        SplitContainer2.SplitterDistance = 250
        SplitContainer2.SplitterIncrement = 10
        SplitContainer2.SplitterWidth = 4

        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        ' The range defaults to January 1 of the current year through DameFecha().
        ' RefrescaProveedor sends both ends as yyyyMMdd strings to its BETWEEN filter.
        txtFechaIni.Fecha = "01/01/" & Year(Date.Now)
        txtFechaFin.Fecha = DameFecha()
        cboTipoMov.SelectedIndex = 0

        ' The dataset must exist before the tree is built, since CrearNodosDelPadre reads
        ' TablaArbol; starting at parent 0 builds the whole tree from its roots down.
        CrearDataSet()
        TreeView1.ImageList = ImageList2
        CrearNodosDelPadre(0, Nothing)

        If PeriodoCargado() Then
            ToolBar1.Buttons(0).Enabled = False

        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        Dim sql As String
        ' With no specific supplier, the checkbox chooses between two lists: every supplier that
        ' has any CXP row, zero balances included, or only suppliers whose stored SALDO is not
        ' zero. Otherwise a single supplier is read by key.
        If txtProveedor.Texto = "TODOS" Or txtProveedor.Texto = "" Then
            If chkSaldados.Checked Then
                ' The INNER JOIN with GROUP BY returns each supplier once, however many CXP rows
                ' it has; TOP (100) PERCENT keeps all rows.
                sql = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.CLAVE, dbo.PROVEEDORES.NOMBRE, dbo.PROVEEDORES.SALDO  FROM         dbo.PROVEEDORES INNER JOIN" & _
                       "  dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CxP.PROVEEDOR  GROUP BY dbo.PROVEEDORES.CLAVE, dbo.PROVEEDORES.NOMBRE, dbo.PROVEEDORES.SALDO" & _
                        "  ORDER BY dbo.PROVEEDORES.NOMBRE"
            Else
                sql = "Select CLAVE, NOMBRE, SALDO from PROVEEDORES WHERE SALDO<>0 order by NOMBRE"

            End If

        Else
            ' Doubling single quotes keeps the key inside the SQL literal; for example A'B is sent
            ' as 'A''B'.
            sql = "Select CLAVE, NOMBRE, SALDO from PROVEEDORES where clave='" & Replace(txtProveedor.Texto, "'", "''") & "'"
        End If

        Dim dt As New DataTable
        Dim cnn As New clsConexiones.clsConexiones
        Dim conSAE As New SqlClient.SqlConnection

        Dim totalSaldo As Double
        ' If the connection cannot be opened, the grid is left as it was.
        If Not cnn.Conexion(conSAE) Then Exit Sub
        dt = cnn.LeerSQL(sql, conSAE)

        conSAE.Close()

        ' Sums SALDO over the returned rows; for example, balances 100.00 and -25.50 give a totals
        ' row of 74.50.
        For Each dr As DataRow In dt.Rows

            totalSaldo += dr("SALDO")
        Next

        ' The totals row has empty CLAVE and NOMBRE, so entering one of its cells sets Proveedor
        ' to an empty string, and the detail query then filters on an empty key.
        Dim dr2 As DataRow = dt.NewRow()
        dr2("CLAVE") = ""
        dr2("NOMBRE") = ""
        dr2("SALDO") = totalSaldo
        dt.Rows.Add(dr2)

        ' The grid's columns come from the bound DataTable, so widths and formats are set only
        ' after DataSource is assigned.
        gridCxP.DataSource = dt
        gridCxP.Refresh()

        With gridCxP

            .Columns("CLAVE").Width = 100
            .Columns("NOMBRE").Width = 250
            .Columns("SALDO").Width = 150
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With


    End Sub
   
    ''' <summary>
    ''' Clicking the cell has already run CellEnter, so Proveedor holds this row's key when the
    ''' detail loads.
    ''' </summary>
    Private Sub gridCxP_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxP.CellDoubleClick
        Call RefrescaProveedor()
    End Sub

    ''' <summary>
    ''' Needs permission 1212 and uses Proveedor as set by gridCxP_CellEnter. Loads that supplier's
    ''' head documents (CABEZA = 1) dated within the chosen range into gridProveedor, then appends a
    ''' row holding the CARGO, ABONO and SALDO totals.
    ''' </summary>
    Private Sub RefrescaProveedor()
        If Not Acceso.Acceso(1212, True, "") Then Exit Sub
        Dim Sub_total As Double
        Dim Iva As Double
        Dim Total As Double
        Dim EstadoMov As String


        If cboTipoMov.Text = "PENDIENTES" Then
            EstadoMov = " AND SALDADO=0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            EstadoMov = " AND SALDADO=1 AND STATUS='A'"

        ElseIf cboTipoMov.Text = "TODOS" Then

        End If

        Dim FechaIni As String
        Dim FechaFin As String
        ' SQL Server reads the unseparated yyyyMMdd form the same way under any language setting.
        FechaIni = txtFechaIni.Fecha.ToString("yyyyMMdd")
        FechaFin = txtFechaFin.Fecha.ToString("yyyyMMdd")

        Dim cadSQL As String = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
                                " FROM CXP  WHERE  CABEZA = 1 AND PROVEEDOR = '" & Replace(Proveedor, "'", "''") & "' AND FECHA BETWEEN '" & FechaIni & "' and '" & FechaFin & "'"
        If Len(EstadoMov) > 0 Then
            cadSQL += EstadoMov
        End If

        cadSQL += " ORDER BY ID"

        Dim dt As New DataTable
        Dim cnn As New clsConexiones.clsConexiones
        Dim conSAE As New SqlClient.SqlConnection

        If Not cnn.Conexion(conSAE) Then Exit Sub
        dt = cnn.LeerSQL(cadSQL, conSAE)

        conSAE.Close()
        ' Iva, Sub_total and Total accumulate the CARGO, ABONO and SALDO columns respectively;
        ' with no rows, the appended row carries zeros.
        For Each dr As DataRow In dt.Rows
            Iva += dr("CARGO")
            Sub_total += dr("ABONO")
            Total += dr("SALDO")
        Next

        Dim dr2 As DataRow = dt.NewRow()
        dr2("CARGO") = Iva
        dr2("ABONO") = Sub_total
        dr2("SALDO") = Total
        dt.Rows.Add(dr2)
        gridProveedor.DataSource = dt
        gridProveedor.Refresh()

        ' dd/MMM/yy shows the current culture's abbreviated month names.
        gridProveedor.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridProveedor.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
        gridProveedor.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        gridProveedor.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridProveedor.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridProveedor.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridProveedor.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridProveedor.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


    End Sub

    ''' <summary>
    ''' Entering any cell, the totals row included, records that row's supplier key and name. It
    ''' also replaces the detail grid with an empty table of the same columns, so the previous
    ''' supplier's movements disappear until RefrescaProveedor runs again.
    ''' </summary>
    Private Sub gridCxP_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxP.CellEnter
        Proveedor = gridCxP(gridCxP.Columns("CLAVE").Index, gridCxP.CurrentRow.Index).Value
        lblNombreProveedor.Text = gridCxP(gridCxP.Columns("NOMBRE").Index, gridCxP.CurrentRow.Index).Value

        Dim dtMoviminetosCxP As New DataTable
        dtMoviminetosCxP.Columns.Add("FECHA")
        dtMoviminetosCxP.Columns.Add("FECHA_VENC")
        dtMoviminetosCxP.Columns.Add("REFERENCIA")
        dtMoviminetosCxP.Columns.Add("DOCUMENTO")
        dtMoviminetosCxP.Columns.Add("CARGO")
        dtMoviminetosCxP.Columns.Add("ABONO")
        dtMoviminetosCxP.Columns.Add("SALDO")
        dtMoviminetosCxP.Columns.Add("STATUS")

        gridProveedor.DataSource = dtMoviminetosCxP
        gridProveedor.Refresh()




    End Sub

    ''' <summary>
    ''' Avanza from the supplier box runs the same query as pressing btnRefresh.
    ''' </summary>
    Private Sub txtProveedor_Avanza() Handles txtProveedor.Avanza
        btnRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the supplier lookup. Only a confirmed choice overwrites the box, and focus returns to
    ''' the box either way.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim a As New AyudaProveedores.clsAyudaProveedores

        With a
            .Mostrar()
            If .Ok Then
                txtProveedor.Texto = .Clave
            End If

        End With
        a = Nothing
        txtProveedor.Enfoca()
        a = Nothing
    End Sub

    ''' <summary>
    ''' Needs permission 1252, then creates a new CxP movement for the supplier in Proveedor.
    ''' Neither grid is reloaded here.
    ''' </summary>
    Private Sub Nuevo()
        If Not Acceso.Acceso(1252, True, "") Then Exit Sub
        Dim p As New clsCxP
        p.CreaMovimientoCXP(Proveedor)
        p = Nothing

    End Sub

    ''' <summary>
    ''' Reads the CXP menu rows and copies them into TablaArbol. Menus columns are read by position:
    ''' 1 is the node text, 2 its ID, 3 its parent's ID, 4 the TAG and 5 the image index; the ID
    ''' column feeds Perfil.
    ''' </summary>
    Private Sub CrearDataSet()

        dataSetArbol = New DataSet("DataSetArbol")

        Dim cnn As New clsConexiones.clsConexiones
        Dim conSAE As New SqlClient.SqlConnection
        Dim dt As New DataTable

        If Not cnn.Conexion(conSAE) Then Exit Sub

        ' Ordering by column2 fixes sibling order in the tree, because the unsorted DataView in
        ' CrearNodosDelPadre returns rows in insertion order.
        dt = cnn.LeerSQL("Select * from Menus Where Seccion='CXP' order by column2", conSAE)


        conSAE.Close()

        ' --Declare a table in this dataset
        Dim table As DataTable
        table = dataSetArbol.Tables.Add("TablaArbol")

        ' --Declare columns in the table
        table.Columns.Add("NombreNodo", GetType(String))
        table.Columns.Add("IdentificadorNodo", GetType(Integer))
        table.Columns.Add("IdentificadorPadre", GetType(Integer))
        table.Columns.Add("TAG", GetType(String))
        table.Columns.Add("Imagen", GetType(Integer))

        For X As Integer = 0 To dt.Rows.Count - 1

            ' Perfil pairs each menu TAG with its ID, which TreeView1_DoubleClick passes to
            ' Acceso.Acceso. With no menu rows, Perfil stays Nothing, UBound throws there, and the
            ' Catch reports it.
            ReDim Preserve Perfil(X)
            Perfil(X).TAG = dt.Rows(X).Item(4)
            Perfil(X).Vector = dt.Rows(X).Item("ID")

            Call InsertarDataRow(dt.Rows(X).Item(1).ToString, dt.Rows(X).Item(2), dt.Rows(X).Item(3), dt.Rows(X).Item(4).ToString, dt.Rows(X).Item(5))

        Next

    End Sub

    ''' <summary>
    ''' Adds one node per TablaArbol row whose parent ID equals indicePadre, under nodePadre or at
    ''' the tree root when nodePadre is Nothing. It then recurses with each new node's ID, so the
    ''' tree is built depth-first. A row whose parent chain never reaches 0 gets no node.
    ''' </summary>
    Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)
        ' Creamos una vista que filtre los nodos del padre especificado
        Dim dataView As New DataView(dataSetArbol.Tables("TablaArbol"))
        ' For the roots, the filter reads IdentificadorPadre = 0.
        dataView.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName _
            & " = " & indicePadre.ToString

        ' Creamos todos los nodos del árbol con el filtro seleccionado
        For Each rowView As DataRowView In dataView
            Dim nodo As New TreeNode()
            nodo.Text = rowView("NombreNodo").ToString.Trim
            nodo.Tag = rowView("TAG").ToString.Trim

            ' Image 0 also sets StateImageKey to 0. Any other value serves as both the normal and
            ' the selected index into ImageList2.
            If rowView("Imagen") = 0 Then
                nodo.ImageIndex = 0
                nodo.SelectedImageIndex = 0
                nodo.StateImageKey = 0
            Else
                nodo.ImageIndex = rowView("Imagen")
                nodo.SelectedImageIndex = rowView("Imagen")
            End If

            If nodePadre Is Nothing Then
                TreeView1.Nodes.Add(nodo)
            Else
                nodePadre.Nodes.Add(nodo)
            End If

            ' Y ahora añadiremos todos los hijos al nodo recién añadido
            CrearNodosDelPadre(Integer.Parse(rowView("IdentificadorNodo").ToString), nodo)
        Next
    End Sub

    ''' <summary>
    ''' Appends one node row to TablaArbol; column2 becomes the node's ID and column3 its parent's
    ''' ID.
    ''' </summary>
    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, ByVal TAG As String, ByVal Imagen As Integer)
        Dim row As DataRow

        row = dataSetArbol.Tables("TablaArbol").NewRow()

        row("NombreNodo") = column1
        row("IdentificadorNodo") = column2
        row("IdentificadorPadre") = column3
        row("TAG") = TAG
        row("Imagen") = Imagen

        dataSetArbol.Tables("TablaArbol").Rows.Add(row)
    End Sub


    Private Sub btnRefreshCxP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCxP.Click
        Call RefrescaProveedor()

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked button's Tag: 0 creates a movement and 3 exports gridCxP; other
    ''' tags do nothing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim Obj As Object
        Obj = e.Button.Tag
        If (Obj = 0) Then
            Nuevo()
        ElseIf (Obj = 3) Then
            Me.ExportaExcel()

        End If
    End Sub

    ''' <summary>
    ''' Copies gridCxP, with its header texts and every cell value including the totals row, into a
    ''' DataTable. The table is then written to a new Excel workbook through COM interop. Headers go
    ''' to sheet row 1, and grid row i goes to sheet row i + 2.
    ''' </summary>
    Private Sub ExportaExcel()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim vColumnas As Integer = gridCxP.Rows.Count - 1

        Dim set1 As DataSet = New DataSet()
        set1.Tables.Add()

        For i As Integer = 0 To gridCxP.ColumnCount - 1
            set1.Tables(0).Columns.Add(gridCxP.Columns(i).HeaderText)
        Next

        For i As Integer = 0 To gridCxP.RowCount - 1

            Dim row As DataRow = set1.Tables(0).NewRow
            For ii As Integer = 0 To gridCxP.Columns.Count - 1
                row(ii) = gridCxP.Rows(i).Cells(ii).Value
            Next
            set1.Tables(0).Rows.Add(row)

        Next

        Dim t As Type = System.Type.GetTypeFromCLSID(New Guid("00024500-0000-0000-C000-000000000046"))
        Dim oExcel As Microsoft.Office.Interop.Excel.Application
        Dim obook As Microsoft.Office.Interop.Excel.Workbook
        Dim osheet As Microsoft.Office.Interop.Excel.Worksheet
        ' Creating the Application starts an Excel instance. The workbook is shown at the end and
        ' left open and unsaved.
        oExcel = New Microsoft.Office.Interop.Excel.Application

        obook = oExcel.Workbooks.Add(System.Reflection.Missing.Value)
        osheet = CType(obook.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
        osheet.Name = "Listado CxP"

        Dim dc As DataColumn
        Dim dr As DataRow
        Dim colIndex As Integer = 0
        Dim rowIndex As Integer = 0

        For Each dc In set1.Tables(0).Columns
            colIndex = colIndex + 1
            oExcel.Cells(1, colIndex) = dc.ColumnName
        Next



        For Each dr In set1.Tables(0).Rows
            rowIndex = rowIndex + 1
            colIndex = 0
            For Each dc In set1.Tables(0).Columns
                colIndex = colIndex + 1
                ' Sheet cells are 1-based and row 1 holds the headers, so the first data row lands
                ' on row rowIndex + 1 = 2.
                oExcel.Cells(rowIndex + 1, colIndex) = dr(dc.ColumnName)
            Next
        Next
        osheet.Columns.AutoFit()

        Dim bolReturn As Boolean = False
        Try

        Catch ex As Exception
            bolReturn = False
        End Try
        oExcel.Visible = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' This also handles btnRefreshCxP.Click, alongside btnRefreshCxP_Click. Its Exit Sub does not
    ''' stop that refresh, which checks access 1212 itself.
    ''' </summary>
    Private Sub btnProveedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCxP.Click


        ' An empty supplier box only gets the focus; this handler changes nothing else.
        If Len(txtProveedor.Texto) = 0 Then
            txtProveedor.Enfoca()
            Exit Sub
        Else


        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Runs the report or process that a menu leaf stands for. Group nodes named REPORTES or
    ''' PROCESOS are skipped, and the leaf's TAG is looked up in Perfil. The action runs only if
    ''' some matching entry's access ID passes Acceso.Acceso. The parent's text then picks
    ''' clsReportesCxP.Reporte or clsCxP.Procesos; both receive the TAG and Proveedor.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        Try
            ' Nodes with an empty TAG are ignored.
            If (TreeView1.SelectedNode.Tag <> "") Then

                Dim texto As String = UCase(TreeView1.SelectedNode.Text)

                If texto = "REPORTES" Or texto = "PROCESOS" Then
                    Exit Try
                End If
                Dim Limite As Integer
                Dim i As Integer
                Dim Permitido As Boolean = False
                Limite = UBound(Perfil)
                For i = 0 To Limite
                    If Perfil(i).TAG = TreeView1.SelectedNode.Tag Then

                        If Acceso.Acceso(Perfil(i).Vector, True, "") Then
                            Permitido = True
                            Exit For
                        End If
                    End If
                Next
                If Not Permitido Then Exit Sub

                ' A leaf whose parent is neither REPORTES nor PROCESOS does nothing after passing
                ' the access check.
                If UCase(TreeView1.SelectedNode.Parent.Text) = "REPORTES" Then

                    Dim x As New clsReportesCxP.clsReportesCxP
                    x.Reporte(TreeView1.SelectedNode.Tag, Proveedor)
                    x = Nothing

                ElseIf UCase(TreeView1.SelectedNode.Parent.Text) = "PROCESOS" Then

                    Dim x As New clsCxP
                    x.Procesos(TreeView1.SelectedNode.Tag, Proveedor)


                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the movement detail for the REFERENCIA in the current gridProveedor row and the
    ''' supplier in Proveedor. Any exception, such as having no current row, is shown in a message
    ''' box.
    ''' </summary>
    Private Sub Ver()

        Try
            If gridProveedor.CurrentRow.Index < -1 Then
                Exit Sub

            End If
            Dim N As String
            N = gridProveedor(gridProveedor.Columns("REFERENCIA").Index, gridProveedor.CurrentRow.Index).Value
            Dim x As New clsCxP


            x.DetalleMovimientos(N, Proveedor)
            x = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Tag 0 creates a movement and Tag 1 shows the selected movement's detail.
    ''' </summary>
    Private Sub ToolBar3_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        Dim Obj As Object
        Obj = e.Button.Tag

        If (Obj = 0) Then
            Nuevo()
        ElseIf (Obj = 1) Then

            Ver()
        End If

 
    End Sub

    Private Sub gridProveedor_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridProveedor.CellDoubleClick
        Ver()
    End Sub

    Private Sub txtProveedor_Load(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds PROVEEDORES.SALDO from CXP. Every balance is first set to zero, then each supplier
    ''' with active head documents (CABEZA = 1, STATUS = 'A') gets the sum of their SALDO. Suppliers
    ''' without such documents keep the zero.
    ''' </summary>
    Private Sub btnCuadreCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCuadreCxP.Click

        'Actualización del Saldo de Cuentas por Pagar de los proveedores

        'Leer todos los documentos activos que tiene cada proveedor en la tabla
        'de CxP y hacer un SUMATOTAL (saldo) 

        Dim x As New clsConexiones.clsConexiones
        Dim c As New SqlClient.SqlConnection

        Dim row2 As DataRow


        Dim dt As DataTable

        If Not x.Conexion(c) Then Exit Sub

        x.EjecutaSQL("UPDATE PROVEEDORES SET SALDO=0", c)

        dt = New DataTable

        dt = x.LeerSQL("SELECT TOP (100) PERCENT PROVEEDOR, SUM(SALDO) AS SALDOTE " & _
                              " FROM dbo.CXP " & _
                              " WHERE CABEZA=1 AND STATUS='A' GROUP BY PROVEEDOR", c)

        For Each row2 In dt.Rows
            ' InvariantCulture keeps the decimal separator as '.' in the SQL text whatever the
            ' machine's culture, so a sum of 1500.75 is written as 1500.75, not 1500,75.
            x.EjecutaSQL("Update Proveedores set saldo= " & Convert.ToString(row2("SALDOTE"), System.Globalization.CultureInfo.InvariantCulture) & " WHERE CLAVE='" & Replace(row2("PROVEEDOR").ToString(), "'", "''") & "'", c)
        Next
        c.Close()

        MsgBox("Actualización de Saldo de CxP realizada con éxito.")


    End Sub

    Private Sub gridProveedor_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridProveedor.CellContentClick

     
    End Sub

    Private Sub gridCxP_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxP.CellContentClick

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub
End Class
