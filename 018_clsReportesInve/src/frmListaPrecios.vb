''' <summary>
''' A price-list report form that filters inventory items by code range, brand, supplier and product
''' lines, shows them in a grid with eight price columns, and can export the grid to Excel or print
''' it. On load it fills the sort combo and the line list; the brand combo is filled on demand.
''' btnRefresh builds the filter through MeteCondicion and MeteLineas and keeps the result in
''' strCondiciones. btnImprimir reuses that stored filter, while the Excel export copies whatever
''' the grid currently shows. Export and print are enabled only at the end of a refresh.
''' </summary>
Public Class frmListaPrecios
    ''' <summary>
    ''' Accumulates the WHERE clause for one refresh; it is reset to empty at the start of
    ''' btnRefresh, and MeteCondicion adds the WHERE or AND joiners.
    ''' </summary>
    Dim Condicion As String
    ''' <summary>
    ''' Filter plus ORDER BY from the last refresh. Printing appends it to its own SELECT, so the
    ''' printout follows that refresh and not later edits to the controls.
    ''' </summary>
    Dim strCondiciones As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    Private Sub frmXLSReporteVentasUtilidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Paneles movibles
        Me.SplitContainer1.Orientation = Orientation.Horizontal
        Me.SplitContainer1.Panel1MinSize = 10
        Me.SplitContainer1.Panel2MinSize = 50
        Me.SplitContainer1.SplitterDistance = 250
        Me.SplitContainer1.SplitterIncrement = 10
        Me.SplitContainer1.SplitterWidth = 4

        ' This block repeats the one above and only the distance differs, so the top panel ends
        ' 110 pixels tall, not 250.
        Me.SplitContainer1.Panel1MinSize = 10
        Me.SplitContainer1.Panel2MinSize = 50
        Me.SplitContainer1.SplitterDistance = 110
        Me.SplitContainer1.SplitterIncrement = 10
        Me.SplitContainer1.SplitterWidth = 4


        Me.cboOrdenado.Items.Add("CODIGO")
        Me.cboOrdenado.Items.Add("DESCRIPCION")
        Me.cboOrdenado.Items.Add("LINEA")
        Me.cboOrdenado.Items.Add("MARCA")
        Me.cboOrdenado.Items.Add("PROVEEDOR")
        ' The selected text is pasted straight into ORDER BY, so each item must match a column
        ' name of INVENTARIO; index 0 makes CODIGO the default order.
        Me.cboOrdenado.SelectedIndex = 0

        'Cargar Combos
        Dim Conn As New SqlClient.SqlConnection
        Dim Cnn As New clsConexiones.clsConexiones
        ' The line list is filled only when Conexion returns True; otherwise it stays empty and a
        ' message is shown.
        If Not Cnn.Conexion(Conn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            Cnn = Nothing
            Dim Sql As String
            Dim Cmd As SqlClient.SqlCommand
            Dim DR As SqlClient.SqlDataReader

            'LINEAS
            Sql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
            Cmd = New SqlClient.SqlCommand(Sql, Conn)
            DR = Cmd.ExecuteReader
            Do While DR.Read
                'Llenar linea
                If DR.Item(0) Is System.DBNull.Value Then
                Else
                    ' NULL lines are skipped, so items with no line can never be chosen through
                    ' this list.
                    Me.lstLineas.Items.Add(DR.Item(0))
                End If
            Loop
            DR.Close()

            Conn.Close()
        End If
    End Sub

    Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        ' The code is copied only when the lookup ends with Ok; txtCodigoF below works the same
        ' way, and both feed the BETWEEN range.
        Ayuda.Mostrar("", False)
        If Ayuda.Ok Then
            Me.txtCodigoI.Texto = Ayuda.Codigo
            Me.txtCodigoI.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.Mostrar("", False)
        If Ayuda.Ok Then
            Me.txtCodigoF.Texto = Ayuda.Codigo
            Me.txtCodigoF.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        'Cargar Combos
        Dim Conn As New SqlClient.SqlConnection
        Dim Cnn As New clsConexiones.clsConexiones
        If Not Cnn.Conexion(Conn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            Cnn = Nothing
            Dim Sql As String
            Dim Actual As String
            Dim Cmd As SqlClient.SqlCommand
            Dim DR As SqlClient.SqlDataReader
            'Marca
            Sql = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
            Cmd = New SqlClient.SqlCommand(Sql, Conn)
            DR = Cmd.ExecuteReader
            ' The current text is kept before Clear so that the earlier brand can be looked up
            ' again after the reload.
            Actual = Me.cboMarca.Text
            Me.cboMarca.Items.Clear()
            Do While DR.Read
                'Llenar 
                If DR.Item(0) Is System.DBNull.Value Then
                Else
                    Me.cboMarca.Items.Add(DR.Item(0))
                    ' The first item is selected while loading. BuscaEnCombo then receives the brand
                    ' that was chosen before the reload; with none, the selection is cleared.
                    Me.cboMarca.SelectedIndex = 0
                End If

            Loop
            BuscaEnCombo(Me.cboMarca, Actual)
            ' With no earlier brand, the combo is left with no selection and empty text, so
            ' btnRefresh adds no MARCA condition. Example: Actual = "", index 0 is selected by the
            ' loop, then reset to -1.
            If Len(Actual) = 0 Then Me.cboMarca.SelectedIndex = -1
            DR.Close()
            Conn.Close()
        End If
    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim Ayuda As New AyudaProveedores.clsAyudaProveedores
        With Ayuda
            .Mostrar()
            If .Ok Then
                ' Only an accepted lookup changes the supplier; focus returns to the box either
                ' way.
                Me.txtProveedor.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        Me.txtProveedor.Enfoca()
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' Joins one condition to Condicion. Example: an empty Condicion plus a brand gives " WHERE
    ''' INVENTARIO.MARCA ='X' ", and a later supplier appends " AND  INVENTARIO.PROVEEDOR ='Y' ".
    ''' The ElseIf is always true when it is reached.
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        If Len(Me.Condicion) = 0 Then
            Me.Condicion = " WHERE "
        ElseIf Len(Me.Condicion) > 0 Then
            Me.Condicion = Me.Condicion & " AND "
        End If
        Me.Condicion = Me.Condicion & Texto

    End Sub

    ''' <summary>
    ''' Returns the IN clause for the selected lines without changing Condicion. It reads Condicion
    ''' to choose WHERE or AND, so it must run after every MeteCondicion call. It returns an empty
    ''' string when no line is selected.
    ''' </summary>
    Private Function MeteLineas() As String
        Dim Texto As String = ""
        If Me.lstLineas.SelectedIndex = -1 Then
            Return Texto
        End If
        Dim Str As String = ""
        Dim I As Integer
        For I = 0 To lstLineas.Items.Count - 1
            If Me.lstLineas.GetSelected(I) Then
                ' Apostrophes are doubled so that a value such as O'B stays inside its quoted SQL
                ' literal.
                Str = Str & "'" & Replace(lstLineas.Items.Item(I).ToString(), "'", "''") & "',"
            End If
        Next
        'Quito la última coma
        Str = Mid(Str, 1, Len(Str) - 1)
        If Len(Me.Condicion) = 0 Then
            Texto = " WHERE LINEA IN(" & Str & ")"
        Else
            Texto = " AND LINEA IN(" & Str & ")"
        End If
        Return Texto
    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        'Validars
        If Len(Me.txtCodigoI.Texto) > 0 And Len(Me.txtCodigoF.Texto) = 0 Then
            MsgBox("Debes especificar el código final.")
            Me.txtCodigoF.Enfoca() : Exit Sub
        End If
        If Len(Me.txtCodigoI.Texto) = 0 And Len(Me.txtCodigoF.Texto) > 0 Then
            MsgBox("Debes especificar el código inicial.")
            Me.txtCodigoI.Enfoca() : Exit Sub
        End If


        Me.Condicion = ""
        Cursor = Cursors.WaitCursor
        'Meter primero el codigo

        If Len(Me.txtCodigoI.Texto) > 0 Then
            ' BETWEEN includes both limits, so items whose codes equal the start or end code are
            ' listed.
            Me.MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(Me.txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(Me.txtCodigoF.Texto, "'", "''") & "' ")
        End If


        If Len(Me.cboMarca.Text) > 0 Then
            Me.MeteCondicion(" INVENTARIO.MARCA ='" & Replace(Me.cboMarca.Text, "'", "''") & "' ")
        End If
        If Len(Me.txtProveedor.Texto) > 0 Then
            Me.MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(Me.txtProveedor.Texto, "'", "''") & "' ")
        End If
        Me.strCondiciones = ""
        ' The order is conditions, then lines, then ORDER BY. The same string is kept for
        ' printing.
        Me.strCondiciones = Me.Condicion & MeteLineas() & " ORDER BY " & Me.cboOrdenado.Text

        ' The column names chosen here must match the PRECIO1 to PRECIO8 lookups below, or
        ' grid.Columns(...) would not find them.
        Dim Sql As String = "SELECT CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8 FROM INVENTARIO " & Me.strCondiciones

        Dim Cnn As New clsConexiones.clsConexiones
        Dim Dt As New DataTable
        Dim Conn As New SqlClient.SqlConnection
        Cnn.Conexion(Conn)

        Dt = Cnn.LeerSQL(Sql, Conn)
        Conn.Close()

        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        grid.DataSource = Dt : grid.Refresh()
        ' Example: 1234.5 shows as 1,234.50, with separators taken from the current culture.
        grid.Columns("PRECIO1").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO2").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO3").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO4").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO5").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO5").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO6").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO6").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO7").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO7").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO8").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO8").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Export and print depend on a loaded grid and on strCondiciones, so they are enabled only
        ' here.
        Me.btnExpExcel.Enabled = True : Me.btnImprimir.Enabled = True
        Cursor = Cursors.Default

    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click

        Dim Registros As Integer = Me.grid.Rows.Count - 1
        Dim ds As New DataSet()
        'Agregamos las tablas.
        ds.Tables.Add()
        'Agregamos las columnas.
        For i As Integer = 0 To Me.grid.ColumnCount - 1
            ' Columns added by name only are of type String, so each grid value is stored as text
            ' when it is copied below.
            ds.Tables(0).Columns.Add(Me.grid.Columns(i).HeaderText)
        Next
        'Ahora llenamos el DataSet con los datos de los Controles en el DataGrid.
        For i As Integer = 0 To Me.grid.RowCount - 1

            Dim dr As DataRow = ds.Tables(0).NewRow()
            For c As Integer = 0 To Me.grid.Columns.Count - 1

                dr(c) = Me.grid.Rows(i).Cells(c).Value

            Next
            ds.Tables(0).Rows.Add(dr)
        Next
        ' Starts Excel through COM interop, so Excel must be installed on the machine.
        Dim oExcel As New Microsoft.Office.Interop.Excel.Application()
        Dim oBook As Microsoft.Office.Interop.Excel.Workbook = oExcel.Workbooks.Add(Reflection.Missing.Value)
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet = oBook.ActiveSheet()

        oSheet.Name = "Hoja1"


        Dim dt As DataTable = ds.Tables(0)
        Dim column As DataColumn
        Dim row As DataRow

        Dim Col As Integer = 0
        For Each column In dt.Columns
            Col += 1
            ' Excel cells are 1-based; row 1 holds the headers, so data row renglon = 1 is written
            ' to sheet row 2.
            oExcel.Cells(1, Col) = column.ColumnName
        Next
        Dim renglon As Integer = 0
        For Each row In dt.Rows
            renglon += 1
            Col = 0
            For Each column In dt.Columns
                Col += 1
                oExcel.Cells(renglon + 1, Col) = row.Item(column.ColumnName)
            Next
        Next
        oSheet.Columns.AutoFit()
        Dim bExito As Boolean = False

        Try
        Catch ex As Exception
            bExito = False
        End Try

        ' The workbook is shown to the user unsaved; nothing is written to disk here.
        oExcel.Visible = True


    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim Imp As New ReportesImpresiones.clsReportesImpresiones
        Imp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.NORMAL
        Imp.Titulo = "Listado de Precios"
        Imp.Periodo = ""
        Dim Frm As New frmRuta
        Frm.Reporte = "LISTPRECIOS"
        Frm.ShowDialog()
        ' If the route dialog is cancelled, nothing is queried or written.
        If Not Frm.Ok Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim Sql As String
        ' SELECT * returns every column for the report, filtered and ordered by the last refresh.
        Sql = "SELECT * FROM INVENTARIO " & Me.strCondiciones
        Dim Cnn As New clsConexiones.clsConexiones
        Dim Ds As New DataSet
        Dim Da As SqlClient.SqlDataAdapter
        Dim Conn As New SqlClient.SqlConnection
        Cnn.Conexion(Conn)
        Da = New SqlClient.SqlDataAdapter(Sql, Conn)
        Da.Fill(Ds)
        ' Fill names the table Table by default; renaming it makes the XML elements use
        ' INVENTARIO.
        Ds.Tables(0).TableName = "INVENTARIO"
        Conn.Close()
        Conn = Nothing
        Dim Archivo As String
        Archivo = AppPath()
        ' The file goes to an XML folder at the root of the drive that holds AppPath. Example:
        ' C:\App\ gives C:\XML\REPINVENTARIO.xml.
        Archivo = System.IO.Path.GetPathRoot(AppPath) & "XML\REPINVENTARIO.xml"
        ' WriteSchema stores the column types together with the data, and any earlier file at that
        ' path is replaced.
        Ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default
        ' The chosen format and the XML path are handed over; the report is produced from the file
        ' just written.
        Imp.SeleccionFormato(Frm.Formato, Archivo)
        Imp = Nothing

    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub
End Class
