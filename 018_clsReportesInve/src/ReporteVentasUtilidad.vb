' Builds a sales-profit report per inventory item: it totals quantity, cost and sale price from
' MINV movements in a date range, then adds profit and profit-percentage columns in the grid. On
' load the form fills the sort options and the product-line list. btnRefresh_Click builds the
' WHERE clause in the shared Condicion field through MeteCondicion, appends MeteLineas, runs the
' query and fills the grid. After a refresh it enables export and print. The Excel export and the
' XML print preview both read their data back from the grid, not from the database.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Public Class ReporteVentasUtilidad
    Inherits System.Windows.Forms.Form
    Dim Condicion As String

#Region " Windows Form Designer generated code "

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
#End Region

    Private Sub ReporteVentasUtilidad_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The splitter settings are assigned twice; the later values win, so the form opens with
        ' the splitter at 110 pixels.
        SplitContainer1.Orientation = Orientation.Horizontal
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 250
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 110
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        ' These texts are appended after "ORDER BY INVENTARIO." in btnRefresh_Click, so each must
        ' match a column that the query groups by.
        cboOrdenado.Items.Add("CODIGO")
        cboOrdenado.Items.Add("DESCRIPCION")
        cboOrdenado.Items.Add("LINEA")
        cboOrdenado.Items.Add("MARCA")
        cboOrdenado.Items.Add("PROVEEDOR")
        cboOrdenado.SelectedIndex = 0

        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()

        Dim Cone As New SqlConnection
        Dim Con As New clsConexiones.clsConexiones
        ' Conexion opens the passed SqlConnection and reports success; on failure the line list
        ' stays empty and the rest of Load is skipped.
        If Con.Conexion(Cone) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            Con = Nothing
        End If
        Dim Sel As String
        Dim Cmd As SqlCommand
        Dim Dr As SqlDataReader
        Sel = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Cmd = New SqlCommand(Sel, Cone)
        Dr = Cmd.ExecuteReader
        Do While Dr.Read()
            ' NULL lines are skipped, so the list holds only real line names for MeteLineas to
            ' quote.
            If Not Dr(0) Is System.DBNull.Value Then
                lstLineas.Items.Add(Dr(0))
            End If
        Loop
        Dr.Close()
        Cone.Close()
    End Sub

    ''' <summary>
    ''' Opens the inventory help dialog and copies the picked code into the start-code box only when
    ''' the dialog reports Ok.
    ''' </summary>
    Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
        Dim Forma As New AyudaInventario.clsAyudaInventario
        Forma.Mostrar("", False)

        If Forma.Ok = True Then
            txtCodigoI.Texto = Forma.Codigo
            txtCodigoI.Enfoca()
        End If
        Forma = Nothing
    End Sub

    ''' <summary>
    ''' Same lookup as the start code, but fills the end of the code range.
    ''' </summary>
    Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
        Dim Forma As New AyudaInventario.clsAyudaInventario
        Forma.Mostrar("", False)

        If Forma.Ok = True Then
            txtCodigoF.Texto = Forma.Codigo
            txtCodigoF.Enfoca()
        End If
        Forma = Nothing
    End Sub

    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Cone As New SqlConnection
        Dim Con As New clsConexiones.clsConexiones
        If Con.Conexion(Cone) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            Con = Nothing
        End If
        Dim Sel, Marca As String
        Dim Cmd As SqlCommand
        Dim Dr As SqlDataReader
        Sel = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Cmd = New SqlCommand(Sel, Cone)
        Dr = Cmd.ExecuteReader
        ' The current brand text is saved before the list is cleared, so it can be handed to
        ' BuscaEnCombo after the reload.
        Marca = cboMarca.Text
        cboMarca.Items.Clear()
        Do While Dr.Read()
            If Not Dr(0) Is System.DBNull.Value Then
                cboMarca.Items.Add(Dr(0))
                ' The first brand is selected while loading; the selection is cleared again below
                ' when no brand was chosen before the reload.
                cboMarca.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboMarca, Marca)
        ' With no brand chosen before the reload, the box ends with no selection, so
        ' btnRefresh_Click adds no brand filter.
        If Len(Marca) = 0 Then cboMarca.SelectedIndex = -1
        Dr.Close()
        Cone.Close()
    End Sub

    ''' <summary>
    ''' Provider lookup: the chosen key goes into txtProveedor, and focus returns to the box whether
    ''' or not a provider was picked.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim fp As New AyudaProveedores.clsAyudaProveedores
        With fp
            .Mostrar()
            If .Ok = True Then
                txtProveedor.Texto = .Clave
            End If
        End With
        fp = Nothing
        txtProveedor.Enfoca()
    End Sub

    ''' <summary>
    ''' Appends one filter to Condicion: the first call adds " WHERE ", later calls add " AND ". For
    ''' example, Condicion "" plus "X" gives " WHERE X", and adding "Y" then gives " WHERE X AND Y".
    ''' Callers must reset Condicion to "" before building a new query.
    ''' </summary>
    Private Sub MeteCondicion(Texto As String)
        If Len(Condicion) = 0 Then

            Condicion = " WHERE "
        ElseIf Len(Condicion) > 0 Then
            Condicion = Condicion + " AND "

        End If
        Condicion = Condicion + Texto
    End Sub

    ''' <summary>
    ''' Returns a filter on the selected product lines, or "" when none are selected. Each name is
    ''' quoted with single quotes doubled, so lines A and O'B give " AND INVENTARIO.LINEA
    ''' IN('A','O''B')". It reads Condicion to choose WHERE or AND, so it must run after every
    ''' MeteCondicion call.
    ''' </summary>
    Private Function MeteLineas() As String
        Dim lin As String = ""

        If lstLineas.SelectedIndex = -1 Then

            Return lin
        End If
        Dim aux As String = ""
        For n = 0 To lstLineas.Items.Count - 1
            If lstLineas.GetSelected(n) = True Then
                aux += "'" + Replace(lstLineas.Items(n).ToString, "'", "''") + "',"
            End If
        Next
        ' Drops the trailing comma left by the loop; at least one item is selected here, so aux is
        ' never empty.
        aux = Mid(aux, 1, Len(aux) - 1)
        If Len(Condicion) = 0 Then
            lin = " WHERE INVENTARIO.LINEA IN(" & aux & ")"
        Else
            lin = " AND INVENTARIO.LINEA IN(" & aux & ")"
        End If
        Return lin
    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        ' Needs at least one document type, and either both ends of the code range or neither.
        If chkPOS.Checked = False And chkFacturacion.Checked = False And chkRemisiones.Checked = False Then
            MsgBox("Debes especificar el documento de Venta del cual deseas ver la utilidad.")
            Exit Sub
        ElseIf Len(txtCodigoI.Texto) > 0 And Len(txtCodigoF.Texto) = 0 Then
            MsgBox("Debes especificar el código final.")
            txtCodigoF.Enfoca()
            Exit Sub
        ElseIf Len(txtCodigoI.Texto) = 0 And Len(txtCodigoF.Texto) > 0 Then
            MsgBox("Debes especificar el código inicial.")
            txtCodigoI.Enfoca()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        ' Dates go to SQL as yyyyMMdd strings, for example 20240105, which SQL Server reads
        ' regardless of language settings.
        Dim sFechaI As String = Format(txtFechaIni.Fecha, "yyyyMMdd")
        Dim sFechaF As String = Format(txtFechaFin.Fecha, "yyyyMMdd")

        ' Builds the document-type list from the checked boxes: V for POS, F for invoicing, R for
        ' remissions.
        Dim Filtro As String = " MINV.TD IN ("
        If chkPOS.Checked Then
            Filtro += "'V',"
        End If
        If chkFacturacion.Checked Then
            Filtro += "'F',"
        End If
        If chkRemisiones.Checked Then
            Filtro += "'R',"
        End If
        ' The Mid statement overwrites the last character, the trailing comma, with ")". POS plus
        ' remissions turns " MINV.TD IN ('V','R'," into " MINV.TD IN ('V','R')".
        Mid(Filtro, Len(Filtro)) = ")"

        Condicion = ""
        If Len(txtCodigoI.Texto) > 0 Then
            ' Quotes in user text are doubled so they stay inside the SQL string literals.
            MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(txtCodigoF.Texto, "'", "''") & "' ")
        End If
        If Len(cboMarca.Text) > 0 Then
            MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
        End If
        If Len(txtProveedor.Texto) > 0 Then
            MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
        End If

        ' The type filter and the date range go in as one condition. Because this call always
        ' runs, Condicion is never empty afterwards, and MeteLineas always adds its filter with
        ' AND.
        MeteCondicion(Filtro & " AND (MINV.FECHA  BETWEEN '" + sFechaI + "' AND '" + sFechaF + "') ")
        ' Items whose TIPO is 'P' are always left out of the report.
        MeteCondicion(" INVENTARIO.TIPO NOT IN('P')")

        ' Each item gets one row. COSTO sums cost times quantity per movement, and PRECIO sums
        ' quantity times price. ABS makes the totals non-negative whatever sign the movements
        ' carry. LINEA, MARCA and PROVEEDOR are in the GROUP BY so the ORDER BY can use them.
        Dim sel As String = "SELECT     INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION, " &
                            "ABS( SUM(MINV.CANTIDAD)) AS CANTIDAD, " &
                            "ABS(SUM(MINV.COSTO*CANTIDAD)) AS COSTO, " &
                            "ABS(SUM(MINV.CANTIDAD*MINV.PRECIO)) AS PRECIO  " &
                            "FROM         INVENTARIO INNER JOIN   MINV ON INVENTARIO.CODIGO = MINV.CODIGO " &
                            Condicion + MeteLineas() & "GROUP BY INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION, INVENTARIO.LINEA, INVENTARIO.MARCA, INVENTARIO.PROVEEDOR"
        sel += " ORDER BY INVENTARIO." + cboOrdenado.Text
        Dim Con As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        Dim cnn As New SqlConnection
        Con.Conexion(cnn)
        ' LeerSQL runs the query on the opened connection and returns the result as a DataTable,
        ' which the grid then binds to.
        dt = Con.LeerSQL(sel, cnn)
        cnn.Close()
        ' Clearing the columns removes the UTILIDAD and PUTIL columns from the previous run before
        ' rebinding; otherwise Columns.Add would fail on the duplicate names.
        grid.Columns.Clear()
        grid.DataSource = dt
        grid.Refresh()

        grid.Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Unbound columns are added after binding and filled by the loop below. NullValue shows
        ' 0.00 in cells that have no value.
        Dim DGVColumna As New DataGridViewTextBoxColumn
        DGVColumna.DefaultCellStyle.NullValue = "0.00"
        DGVColumna.HeaderText = "UTILIDAD"
        DGVColumna.Name = "UTILIDAD"
        DGVColumna.ValueType = Type.GetType("System.Double")
        grid.Columns.Add(DGVColumna)

        Dim DGVColumnap As New DataGridViewTextBoxColumn
        DGVColumnap.DefaultCellStyle.NullValue = "0.00"
        DGVColumnap.HeaderText = "%UTIL"
        DGVColumnap.Name = "PUTIL"
        DGVColumnap.ValueType = Type.GetType("System.Double")
        grid.Columns.Add(DGVColumnap)

        grid.Columns("UTILIDAD").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("UTILIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PUTIL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PUTIL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        Dim Utilidad, Porcentaje, costo, Precio As Double

        Dim n As Integer
        ' Profit is price minus cost, and the percentage is taken over cost. For example, cost 80
        ' and price 100 give 20.00 and 25.00. Zero cost counts the whole price as profit, at 100%.
        For n = 0 To grid.Rows.Count - 1
            costo = grid.Item(grid.Columns("COSTO").Index, n).Value
            Precio = grid.Item(grid.Columns("PRECIO").Index, n).Value
            If costo > 0 Then
                Utilidad = (Precio - costo)
                Porcentaje = ((Precio - costo) / costo) * 100
            ElseIf costo = 0 Then
                Utilidad = Precio
                Porcentaje = 100
            End If
            grid.Item(grid.Columns("UTILIDAD").Index, n).Value = Math.Round(Utilidad, 2)
            grid.Item(grid.Columns("PUTIL").Index, n).Value = Math.Round(Porcentaje, 2)
        Next

        grid.Refresh()
        ' Export and print read the grid, so they are enabled only once a result is on screen.
        btnExpExcel.Enabled = True
        btnImprimir.Enabled = True
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim Columnas As Integer = grid.Rows.Count - 1
        Me.Cursor = Cursors.WaitCursor
        ' Copies the grid into a DataTable named by column header text, so the profit-percentage
        ' column comes out as "%UTIL".
        Dim CDS As New DataSet
        CDS.Tables.Add()

        For n = 0 To grid.ColumnCount - 1
            CDS.Tables(0).Columns.Add(grid.Columns(n).HeaderText)
        Next

        For Fil As Integer = 0 To grid.RowCount - 1
            Dim DR As DataRow = CDS.Tables(0).NewRow()
            For col As Integer = 0 To grid.Columns.Count - 1
                DR(col) = grid.Rows(Fil).Cells(col).Value
            Next
            CDS.Tables(0).Rows.Add(DR)
        Next

        Dim xlApp As Excel.Application
        Dim xlLibro As Excel.Workbook
        Dim xlHoja As Excel.Worksheet

        ' Opens a new Excel instance and writes the headers in row 1 and the data from row 2.
        xlApp = New Excel.Application
        xlLibro = xlApp.Workbooks.Add
        xlHoja = xlLibro.ActiveSheet

        xlHoja.Name = "Catálogo"

        With CDS.Tables(0)
            Dim C As Integer = 0
            Dim F As Integer = 0
            For Each Col As DataColumn In .Columns
                C += 1
                xlApp.Cells(1, C) = Col.ColumnName
            Next
            For Each Ren As DataRow In .Rows
                F += 1
                C = 0
                For Each Col As DataColumn In .Columns
                    C += 1
                    ' For code columns, the whole sheet column is formatted as text ("@") before
                    ' writing, so Excel keeps leading zeros. In this grid CODIGO is column 1, so
                    ' column "A:A" is formatted.
                    If Col.ColumnName = "CODIGO" Or Col.ColumnName = "CODIGO2" Or Col.ColumnName = "CLAVEPRODSERV" Or Col.ColumnName = "CLAVEUNIDAD" Then
                        Dim sColumna As String
                        sColumna = DameColumna(C)
                        xlApp.Columns(sColumna & ":" & sColumna).Select()
                        xlApp.Selection.NumberFormat = "@"
                    End If
                    xlApp.Cells(F + 1, C) = Ren(Col.ColumnName)
                Next
            Next
        End With
        xlHoja.Columns.AutoFit()

        Dim Autoriza As Boolean = False
        Try
        Catch ex As Exception
            Autoriza = False
        End Try

        ' The workbook is only shown, not saved; the user decides whether to keep it in Excel.
        xlApp.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Maps a 1-based column number to its Excel letter, for example 3 to "C". Any number outside
    ''' 1–26 matches no case, so the function returns Nothing.
    ''' </summary>
    Private Function DameColumna(ByVal Columna As Integer) As String
        Select Case Columna
            Case 1
                Return "A"
            Case 2
                Return "B"
            Case 3
                Return "C"
            Case 4
                Return "D"
            Case 5
                Return "E"
            Case 6
                Return "F"
            Case 7
                Return "G"
            Case 8
                Return "H"
            Case 9
                Return "I"
            Case 10
                Return "J"
            Case 11
                Return "K"
            Case 12
                Return "L"
            Case 13
                Return "M"
            Case 14
                Return "N"
            Case 15
                Return "O"
            Case 16
                Return "P"
            Case 17
                Return "Q"
            Case 18
                Return "R"
            Case 19
                Return "S"
            Case 20
                Return "T"
            Case 21
                Return "U"
            Case 22
                Return "V"
            Case 23
                Return "W"
            Case 24
                Return "X"
            Case 25
                Return "Y"
            Case 26
                Return "Z"
        End Select
    End Function


    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' The preview is built from the grid's rows, so an empty grid stops here.
        If grid.Rows.Count = 0 Then
            Mensaje.Mensaje("No existen registros para generar la prevista del reporte.", "", True, False, True)
            Exit Sub
        End If

        ' These columns are filled by position from the grid columns, so their order must match
        ' the grid: the query columns, then UTILIDAD and PUTIL. CANTIDAD is kept as a string,
        ' while the money and percentage columns are Double.
        Dim dt As New DataTable("VENTA_UTILIDAD")
        Dim dcColumna As DataColumn
        dcColumna = New DataColumn("CODIGO", Type.GetType("System.String"))
        dt.Columns.Add(dcColumna)

        dcColumna = New DataColumn("DESCRIPCION", Type.GetType("System.String"))
        dt.Columns.Add(dcColumna)

        dcColumna = New DataColumn("CANTIDAD", Type.GetType("System.String"))
        dt.Columns.Add(dcColumna)

        dcColumna = New DataColumn("COSTO", Type.GetType("System.Double"))
        dt.Columns.Add(dcColumna)

        dcColumna = New DataColumn("PRECIO", Type.GetType("System.Double"))
        dt.Columns.Add(dcColumna)

        dcColumna = New DataColumn("UTILIDAD", Type.GetType("System.Double"))
        dt.Columns.Add(dcColumna)

        dcColumna = New DataColumn("PUTIL", Type.GetType("System.Double"))
        dt.Columns.Add(dcColumna)

        Dim drFila As DataRow
        Dim Enc As Object

        For Each Renglon As DataGridViewRow In grid.Rows
            drFila = dt.NewRow()
            Dim n As Integer = 0

            For Each Columna As DataGridViewColumn In grid.Columns
                Enc = Renglon.Cells(Columna.Name).Value
                ' Empty cells become DBNull so typed columns such as COSTO accept them.
                drFila(n) = If(Enc Is Nothing, DBNull.Value, Enc)
                n += 1
            Next
            dt.Rows.Add(drFila)
        Next

        Dim dsX As New DataSet
        dsX.Tables.Add(dt)
        Dim XmlSchema As String = AppPath()

        ' Keeps only the root of AppPath (the drive). For example, "C:\App" gives
        ' "C:\XML\VtaUtilidad.xml". The schema is written with the data so the report receives
        ' typed columns.
        XmlSchema = System.IO.Path.GetPathRoot(AppPath()) & "XML\VtaUtilidad.xml"
        dsX.WriteXml(XmlSchema, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default

        ' Sets up the report object to open in preview mode with a fixed title and no period text.
        Dim imprime As New ReportesImpresiones.clsReportesImpresiones
        imprime.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Vista
        imprime.Titulo = "REPORTE DE VENTA/UTILIDAD"
        imprime.Periodo = ""

        ' frmRuta chooses the report format for "VTAUTILIDAD". Cancelling ends here, after the XML
        ' file has already been written.
        Dim fr As New frmRuta
        fr.Reporte = "VTAUTILIDAD"
        fr.ShowDialog()
        If fr.Ok = False Then
            Exit Sub
        End If
        ' Hands the chosen format and the path of the XML data file to the report object, which
        ' shows the preview.
        imprime.SeleccionFormato(fr.Formato, XmlSchema)
        imprime = Nothing
    End Sub

End Class
