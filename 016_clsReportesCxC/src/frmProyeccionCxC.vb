''' <summary>
''' Builds a receivables collection projection per client. Each open document's amount is placed by
''' due date into an overdue bucket, four weekly windows starting at the cut date, or a later
''' bucket. btnRefresh_Click rebuilds both grids, composes the SQL filter through MeteCondicion,
''' reads documents joined to clients, and merges them into one row per client. It then fills a
''' single totals row in gridTotales. The fields Fecha1 to Fecha5 are set only by that refresh and
''' are read by DameColumna and the print handler, which is enabled at the end of the refresh. The
''' chart buttons, Excel export, print and detail double-click all read what the grids already hold.
''' </summary>
Public Class frmProyeccionCxC
    ''' <summary>
    ''' Fecha1 is the cut date and each following field is seven days after the previous one;
    ''' together they bound the weekly buckets and the printed column headers.
    ''' </summary>
    Dim Fecha1, Fecha2, Fecha3, Fecha4, Fecha5 As Date
    ''' <summary>
    ''' Holds the extra WHERE fragments for the current refresh; reset before each query is built.
    ''' </summary>
    Dim Condicion As String

    ''' <summary>
    ''' Prefixes " AND " so each fragment can be appended straight after the fixed WHERE clause;
    ''' with no calls Condicion stays empty and adds nothing.
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        Condicion &= " AND "
        Condicion &= Texto
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The local declared here shadows the field of the same name, so the field is assigned
        ' explicitly through Me on the next line.
        Dim Fecha1 = CDate(txtFecha.Fecha.ToString)
        Me.Fecha1 = txtFecha.Fecha
        ' Example: a cut date of 1 Mar gives Fecha2 = 8 Mar, Fecha3 = 15 Mar, Fecha4 = 22 Mar and
        ' Fecha5 = 29 Mar.
        Fecha2 = Me.Fecha1.AddDays(7)
        Fecha3 = Me.Fecha2.AddDays(7)
        Fecha4 = Me.Fecha3.AddDays(7)
        Fecha5 = Me.Fecha4.AddDays(7)
        Me.Cursor = Cursors.WaitCursor
        ' gridTotales receives only the seven numeric columns, so its column i matches column i +
        ' 2 of grid, where CLAVE and NOMBRE take indexes 0 and 1.
        gridTotales.Columns.Clear()
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")

        With grid
            Dim Indice As Integer
            Dim K As Integer
            ' DataSource is cleared first because a bound DataGridView does not allow its rows to
            ' be cleared directly.
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            ' Resulting order is CLAVE 0, NOMBRE 1, REZAGADO 2, SEMANA1 to SEMANA4 3 to 6,
            ' POSTERIORES 7, TOTAL 8; the loops below and DameColumna address buckets by these
            ' numeric indexes, so reordering or inserting columns breaks them.
            .Columns.Add("CLAVE", "CLAVE")
            .Columns.Add("NOMBRE", "NOMBRE")
            'AGREGAMOS EL REZAGADO
            Dim Campo As String = "REZAGADO"
            .Columns.Add(Campo, Campo)
            .Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Campo, Campo)
            gridTotales.Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Campo = "SEMANA1"
            .Columns.Add(Campo, Campo)
            .Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Campo, Campo)
            gridTotales.Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Campo = "SEMANA2"
            .Columns.Add(Campo, Campo)
            .Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Campo, Campo)
            gridTotales.Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Campo = "SEMANA3"
            .Columns.Add(Campo, Campo)
            .Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Campo, Campo)
            gridTotales.Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Campo = "SEMANA4"
            .Columns.Add(Campo, Campo)
            .Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Campo, Campo)
            gridTotales.Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Campo = "POSTERIORES"
            .Columns.Add(Campo, Campo)
            .Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Campo, Campo)
            gridTotales.Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Campo = "TOTAL"
            .Columns.Add(Campo, Campo)
            .Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Campo, Campo)
            gridTotales.Columns(Campo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Campo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Refresh()

            ' Reset so filters from an earlier refresh do not pile up in the new query.
            Condicion = ""
            ' Single quotes are doubled so the typed value stays inside the SQL string literal;
            ' the seller filter is an exact match.
            If Len(txtVendedor.Texto) > 0 Then MeteCondicion(" CLIENTES.VENDEDOR ='" & Replace(txtVendedor.Texto, "'", "''") & "' ")
            If cboEmpresa.Text <> "" Then MeteCondicion(" CXC.EMPRESA='" + Replace(cboEmpresa.Text, "'", "''") + "'")
            ' Zone is a partial match: "NOR" matches any zone containing that text.
            If Len(txtZona.Texto) > 0 Then MeteCondicion(" CLIENTES.ZONA LIKE '%" & Replace(txtZona.Texto, "'", "''") & "%'")
            ' The range applies only when the start key is filled; BETWEEN is inclusive at both
            ' ends and compares the keys as text.
            If Len(txtClienteIni.Texto) > 0 Then MeteCondicion(" CLIENTES.CLAVE BETWEEN '" & Replace(txtClienteIni.Texto, "'", "''") & "' AND '" & Replace(txtClienteFin.Texto, "'", "''") & "'")

            Dim sConsulta As String
            ' One row per document with CABEZA = 1 and STATUS 'A'; MOVIMIENTO comes back as
            ' SALDOTE and is the starting amount. Ordering by name makes clients appear in the
            ' grid in name order.
            sConsulta = "SELECT     TOP (100) PERCENT dbo.CLIENTES.CLAVE, " & _
                    "dbo.CLIENTES.NOMBRE, dbo.CXC.FECHA_VENC, CXC.MOVIMIENTO AS SALDOTE, CXC.REFERENCIA   " & _
                    "FROM   dbo.CXC INNER JOIN " & _
                    " dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE   " & _
                    "WHERE dbo.CXC.CABEZA = 1 AND dbo.CXC.STATUS = 'A' " & Condicion

            sConsulta &= " ORDER BY dbo.CLIENTES.NOMBRE"

            ' If the connection cannot be opened the cursor is restored and the grid keeps its new
            ' columns but no rows.
            Dim Conx As New clsConexiones.clsConexiones
            Dim Cx As New SqlClient.SqlConnection
            If Not Conx.Conexion(Cx) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim dt As New DataTable
            dt = Conx.LeerSQL(sConsulta, Cx)
            Cx.Close()

            Dim regx As DataRow
            Dim Abonos As Double = 0
            For Each regx In dt.Rows
                'Buscamos si ya existe la cabecera
                For K = 0 To .RowCount - 1
                    If .Item(.Columns("CLAVE").Index, K).Value = regx("CLAVE") Then
                        Indice = K
                        GoTo MetePartida
                    End If
                Next
                ' A new client row starts every bucket and TOTAL at 0 so the += below adds to a
                ' number instead of an empty cell.
                .Rows.Add()
                Indice = .Rows.Count - 1
                .Item(.Columns("CLAVE").Index, Indice).Value = regx("CLAVE")
                .Item(.Columns("NOMBRE").Index, Indice).Value = regx("NOMBRE")
                .Item(2, Indice).Value = 0
                .Item(3, Indice).Value = 0
                .Item(4, Indice).Value = 0
                .Item(5, Indice).Value = 0
                .Item(6, Indice).Value = 0
                .Item(7, Indice).Value = 0
                .Item(8, Indice).Value = 0
MetePartida:
                Dim Fecha = CDate(regx!FECHA_VENC)
                Dim Corte As String
                ' Cut date as yyyyMMdd text, so a cut date of 5 Mar yields text ending in "0305".
                Corte = Format(txtFecha.Fecha, "yyyyMMdd")
                ' K is the bucket column (2 to 7) chosen from the document's due date.
                K = DameColumna(Fecha)
                Dim Cantidad As Double = regx!SALDOTE
                ' The document amount is SALDOTE plus the value DameAbonos returns for this
                ' client, reference and cut date.
                Cantidad += DameAbonos(Conx, Cx, regx!CLAVE, regx!REFERENCIA, Corte)
                ' Several documents of the same client falling in one bucket accumulate in the
                ' same cell.
                .Item(K, Indice).Value += Cantidad
            Next

            For K = 0 To .RowCount - 1
                ' TOTAL (column 8) is the sum of the six bucket columns 2 to 7.
                .Item(8, K).Value = .Item(2, K).Value + .Item(3, K).Value + .Item(4, K).Value + .Item(5, K).Value + .Item(6, K).Value + .Item(7, K).Value
            Next K
        End With


        With grid
            ' Runs backwards so removing a row does not shift the indexes still to be visited; a
            ' client whose buckets cancel out to zero is removed as well.
            For K = .RowCount - 1 To 0 Step -1
                If .Item(8, K).Value = 0 Then
                    .Rows.RemoveAt(K)
                End If
            Next k

        End With

        With gridTotales
            ' A single totals row is rebuilt from the filtered grid, so removed zero-total clients
            ' contribute nothing.
            .Rows.Clear()
            .Rows.Add()
            Dim Indice = gridTotales.Rows.Count - 1
            For K = 0 To grid.RowCount - 1
                ' Totals column 0 collects grid column 2, and so on up to totals column 6 for
                ' TOTAL.
                gridTotales.Item(0, Indice).Value += grid.Item(2, K).Value
                gridTotales.Item(1, Indice).Value += grid.Item(3, K).Value
                gridTotales.Item(2, Indice).Value += grid.Item(4, K).Value
                gridTotales.Item(3, Indice).Value += grid.Item(5, K).Value
                gridTotales.Item(4, Indice).Value += grid.Item(6, K).Value
                gridTotales.Item(5, Indice).Value += grid.Item(7, K).Value
                gridTotales.Item(6, Indice).Value += grid.Item(8, K).Value
            Next
        End With

        Me.Cursor = Cursors.Default
        btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Maps a due date to a bucket column. With a cut date of 1 Mar: 28 Feb gives 2, 1 to 8 Mar
    ''' gives 3, 9 to 15 Mar gives 4, 16 to 22 Mar gives 5, 23 to 29 Mar gives 6, and 30 Mar or
    ''' later gives 7. The first window includes both ends and the others exclude their lower end.
    ''' </summary>
    Private Function DameColumna(ByVal Fecha As Date) As Integer
        If Fecha < Fecha1 Then
            Return 2
        ElseIf Fecha1 <= Fecha And Fecha2 >= Fecha Then
            Return 3
        ElseIf Fecha2 < Fecha And Fecha3 >= Fecha Then
            Return 4
        ElseIf Fecha3 < Fecha And Fecha4 >= Fecha Then
            Return 5
        ElseIf Fecha4 < Fecha And Fecha5 >= Fecha Then
            Return 6
        Else
            Return 7
        End If
    End Function

    ''' <summary>
    ''' Pie chart from the totals row using only columns 0 to 4 (REZAGADO and SEMANA1 to SEMANA4);
    ''' POSTERIORES and TOTAL are left out, and buckets equal to zero get no slice.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")

        ' The series is recreated before this check, so an empty totals grid leaves the chart with
        ' an empty series.
        If gridTotales.Rows.Count = 0 Then Exit Sub
        For Cont = 0 To 4
            If gridTotales.Item(Cont, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series.Item("Cobranza").Points.AddXY(gridTotales.Columns.Item(Cont).Name, gridTotales.Item(Cont, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Plots the same five buckets as the pie button but as a column chart.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")

        If gridTotales.Rows.Count = 0 Then Exit Sub
        For Cont = 0 To 4
            If gridTotales.Item(Cont, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series.Item("Cobranza").Points.AddXY(gridTotales.Columns.Item(Cont).Name, gridTotales.Item(Cont, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

    End Sub

    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        ' Header clicks arrive with RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim Cliente As String = grid.Item(grid.Columns("CLAVE").Index, e.RowIndex).Value
        Dim NombreCliente As String = grid.Item(grid.Columns("NOMBRE").Index, e.RowIndex).Value

        ' Opens the detail form for the clicked client, using the same cut date as the projection.
        With New frmProyeccionCxCDetallado
            .Fecha = Me.txtFecha.Fecha
            .Cliente = Cliente
            .NombreCliente = NombreCliente
            .ShowDialog()
        End With
    End Sub

    Private Sub frmProyeccionCxC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and replaced with a Tab so it moves focus to the next control.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Sets the default cut date and fills the client range with the lowest and highest client
    ''' keys, so by default every client is included.
    ''' </summary>
    Private Sub frmAnalisis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFecha()
        Dim Conx As New clsConexiones.clsConexiones
        Dim Cx As New SqlClient.SqlConnection
        If Not Conx.Conexion(Cx) Then
            Exit Sub
        End If

        Dim Sql = "Select MIN(clave) from clientes"
        Dim Dt As DataTable
        Dt = Conx.LeerSQL(Sql, Cx)
        ' MIN over an empty table still returns one row with NULL, so the key is copied only when
        ' a value exists.
        If Not Dt.Rows(0).IsNull(0) Then txtClienteIni.Texto = Dt.Rows(0).Item(0)

        Sql = "Select MAX(Clave) from clientes"
        Dt = Conx.LeerSQL(Sql, Cx)
        If Not Dt.Rows(0).IsNull(0) Then txtClienteFin.Texto = Dt.Rows(0).Item(0)
        Cx.Close()

        ' The company selector is shown only when the LINA key of section DATOS in Conf.ini reads
        ' true; left empty it adds no EMPRESA filter.
        Dim Opt As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LINA", False)
        lblEmpresa.Visible = Opt
        cboEmpresa.Visible = Opt

    End Sub

    ''' <summary>
    ''' The key is copied only when the lookup ends with Ok; focus returns to the box either way.
    ''' </summary>
    Private Sub txtClienteIni_btnClick() Handles txtClienteIni.btnClick
        With New AyudaClientes.clsAyudaClientes
            .Mostrar()
            If .Ok Then
                Me.txtClienteIni.Texto = .Clave
            End If
        End With

        Me.txtClienteIni.Enfoca()
    End Sub

    ''' <summary>
    ''' Same lookup as the start key, filling the end of the client range.
    ''' </summary>
    Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
        With New AyudaClientes.clsAyudaClientes
            .Mostrar()
            If .Ok Then
                Me.txtClienteFin.Texto = .Clave
            End If
        End With

        Me.txtClienteFin.Enfoca()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable with the header texts as column names, then writes it cell
    ''' by cell to a new Excel instance, headers in row 1 and data from row 2, and shows Excel. Each
    ''' cell write is a separate COM call, so the time grows with rows times columns.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim Exito As Boolean

        Dim Columnas As Integer = grid.Rows.Count - 1
        'Se crea un Objeto de tipo DATASET.
        Dim DsExcel As New DataSet()

        'Se agrega una Tabla al DATASET.
        DsExcel.Tables.Add()

        'Se agregan las columnas al DATASET.
        For i As Integer = 0 To grid.ColumnCount - 1
            DsExcel.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next

        Dim reg As DataRow
        For i As Integer = 0 To grid.RowCount - 1
            'Nuevo registro al DATASET.
            reg = DsExcel.Tables(0).NewRow
            For j As Integer = 0 To grid.Columns.Count - 1
                reg(j) = grid.Rows(i).Cells(j).Value
            Next
            DsExcel.Tables(0).Rows.Add(reg)
        Next
        '*******  Se crea Libro de Excel

        Dim Exc As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application
        Dim [Lib] As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        [Lib] = Exc.Workbooks.Add
        hoja = [Lib].ActiveSheet
        hoja.Name = "Catálogo"
        'Se agregan las Columnas
        Dim dt As DataTable = DsExcel.Tables(0)
        Dim Letra As Integer = 0
        Dim regexcel As Integer = 0
        Dim col As DataColumn
        Dim rw As DataRow

        For Each col In dt.Columns
            Letra += 1
            Exc.Cells(1, Letra) = col.ColumnName
        Next
        For Each rw In dt.Rows
            regexcel += 1
            'Por cada fila,obtengo el número de cada columna
            Letra = 0
            For Each col In dt.Columns
                Letra += 1
                Exc.Cells(regexcel + 1, Letra) = rw(col.ColumnName)
            Next
        Next

        hoja.Columns.AutoFit()

        Exito = False
        Try
        Catch ex As Exception
            Exito = False
        End Try


        Exc.Visible = True

    End Sub

    ''' <summary>
    ''' Builds table PROYECCIONCXC from the grid for the report. Values are copied by column
    ''' position, so the table's POSTERIOR column receives the grid's POSTERIORES values even though
    ''' the names differ; the column count and order must match the grid.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
        Else
            Dim Dts As DataSet
            Dim Tabla As New DataTable("PROYECCIONCXC")
            Dim Columna = New DataColumn("CLAVE", Type.GetType("System.String"))
            Tabla.Columns.Add(Columna)
            Dim ColumnaNombre = New DataColumn("NOMBRE", Type.GetType("System.String"))
            Tabla.Columns.Add(ColumnaNombre)

            Dim COLUMNAREZAGADO = New DataColumn("REZAGADO", Type.GetType("System.Double"))
            Tabla.Columns.Add(COLUMNAREZAGADO)

            Dim Columna1 = New DataColumn("SEMANA1", Type.GetType("System.Double"))
            Tabla.Columns.Add(Columna1)
            Dim Columna2 = New DataColumn("SEMANA2", Type.GetType("System.Double"))
            Tabla.Columns.Add(Columna2)
            Dim Columna3 = New DataColumn("SEMANA3", Type.GetType("System.Double"))
            Tabla.Columns.Add(Columna3)
            Dim Columna4 = New DataColumn("SEMANA4", Type.GetType("System.Double"))
            Tabla.Columns.Add(Columna4)
            Dim Columna5 = New DataColumn("POSTERIOR", Type.GetType("System.Double"))
            Tabla.Columns.Add(Columna5)
            Dim ColumnaTotal = New DataColumn("TOTAL", Type.GetType("System.Double"))
            Tabla.Columns.Add(ColumnaTotal)
            'FIN DE AGREGADO DE COLUMNAS
            Dim RegDataTable As DataRow
            Dim RegDatagrid As DataGridViewRow
            Dim ColumnaGrid As DataGridViewColumn

            For Each RegDatagrid In grid.Rows   'RecorreColumnas en filas
                RegDataTable = Tabla.NewRow
                Dim Cont As Integer = 0
                For Each ColumnaGrid In grid.Columns
                    Dim Dato = RegDatagrid.Cells(ColumnaGrid.Name).Value
                    ' Empty cells are stored as DBNull, the value a DataRow uses for null.
                    RegDataTable.Item(Cont) = If(Dato Is Nothing, DBNull.Value, Dato)
                    Cont += 1
                Next
                Tabla.Rows.Add(RegDataTable)
            Next

            'AGREGAR DATATABLE AL DATASET
            Dts = New DataSet
            Dts.Tables.Add(Tabla)
            Dim Ruta As String
            Ruta = AppPath()
            ' The XML goes to an XML folder at the root of the application's drive: an app under
            ' C:\App writes C:\XML\ProyeccionCxC.xml, replacing the file from the previous print.
            Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\ProyeccionCxC.xml"
            Dts.WriteXml(Ruta, XmlWriteMode.WriteSchema)
            Me.Cursor = Cursors.Default


            With New ReportesImpresiones.clsReportesImpresiones
                .Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Pantalla
                .Titulo = "PROYECCION DE COBRANZA"
                .Periodo = "Al día: " & Format(txtFecha.Fecha, "dd/MMM/yy") & "  De los clientes: " & txtClienteIni.Texto & " al " & txtClienteFin.Texto
                ' Headers for the four weekly columns. A cut date of 1 Mar gives "01-03 08-03".
                .Var1 = Format(Fecha1, "dd-MM") & " " & Format(Fecha2, "dd-MM")
                ' Each later header starts one day after the previous window's end, matching the
                ' exclusive lower bound used by DameColumna.
                .Var2 = Format(Fecha2.AddDays(1), "dd-MM") & " " & Format(Fecha3, "dd-MM")
                .Var3 = Format(Fecha3.AddDays(1), "dd-MM") & " " & Format(Fecha4, "dd-MM")
                .Var4 = Format(Fecha4.AddDays(1), "dd-MM") & " " & Format(Fecha5, "dd-MM")

                Dim Formato As New frmRuta
                ' If the format dialog is not accepted the handler exits without showing the
                ' report, though the XML file has already been written.
                Formato.Seccion = "PROYECCCIONCXC"
                Formato.ShowDialog()
                If Not Formato.Ok Then
                    Exit Sub
                End If
                ' The chosen format and the XML path are handed to the report object, which shows
                ' it on screen as set by Modo.
                .SeleccionFormato(Formato.RutaFormato, Ruta)
            End With
        End If
    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Seller lookup; the key is copied only on Ok and focus returns to the box either way.
    ''' </summary>
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        With New frmAyudaVendedores
            .ShowDialog()
            If .Ok Then
                Me.txtVendedor.Texto = .Clave
            End If
        End With

        Me.txtVendedor.Enfoca()
    End Sub

    Private Sub txtVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

    End Sub
End Class
