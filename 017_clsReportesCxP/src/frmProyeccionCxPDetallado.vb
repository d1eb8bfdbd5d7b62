''' <summary>
''' Projects one supplier's unpaid payables into an overdue bucket and four consecutive weekly
''' buckets that start at the date in txtFecha. Refrescar reads the supplier's CXP documents with a
''' nonzero balance and adds one grid row per document. It puts each SALDO in the column that
''' DameColumna picks, then sums the grid into a single gridTotales row. The week boundaries Fecha1
''' to Fecha5 are set by Refrescar and then read by DameColumna and by the print handler's week
''' labels, and the chart buttons read the totals row, so these handlers expect a refresh to have
''' run first. Excel export and printing copy whatever the grid currently holds.
''' </summary>
Public Class frmProyeccionCxPDetallado

    Public Intervalo As Integer = 15

    'Variable Publica que determina el Proveedor y el Vencimiento relativo
    Public PROVEEDOR As String

    'Nombre del Proveedor
    Public NombreCliente As String

    ''' <summary>
    ''' Week boundaries, each 7 days after the previous one. Fecha1 is the chosen date and Fecha5 is
    ''' the exclusive end of week 4, so with Fecha1 on day 1, Fecha5 falls on day 29.
    ''' </summary>
    Private Fecha1 As Date
    Private Fecha2 As Date
    Private Fecha3 As Date
    Private Fecha4 As Date
    Private Fecha5 As Date


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescar()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids from scratch on every call, so repeated refreshes never stack columns or
    ''' rows.
    ''' </summary>
    Private Sub Refrescar()
        Dim Fecha As Date = CDate(txtFecha.Fecha.ToString)

        ' The boundaries are recomputed here before any row is bucketed, because DameColumna
        ' compares against these fields.
        Fecha1 = txtFecha.Fecha
        Fecha2 = Fecha1.AddDays(7)
        Fecha3 = Fecha2.AddDays(7)
        Fecha4 = Fecha3.AddDays(7)
        Fecha5 = Fecha4.AddDays(7)

        ' gridTotales gets only the five amount columns, in the same order as the grid, so totals
        ' column k always corresponds to grid column k+3.
        gridTotales.Columns.Clear()

        With grid
            ' The data source is detached first because Rows.Clear is only allowed on an unbound
            ' DataGridView.
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("REFERENCIA", "REFERENCIA")
            .Columns.Add("FECHA", "FECHA")
            .Columns.Add("FECHA_VENC", "FECHA_VENC")

            ' The column order fixes the indexes used later: REFERENCIA 0, FECHA 1, FECHA_VENC 2,
            ' REZAGADO 3 and SEMANA1 to SEMANA4 at 4 to 7. DameColumna's return values and the
            ' totals loop depend on these positions.
            Dim S As String = "REZAGADO"
            .Columns.Add(S, S)
            .Columns(S).DefaultCellStyle.Format = "#,##0.00"
            .Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(S, S)
            gridTotales.Columns(S).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            S = "SEMANA1"
            .Columns.Add(S, S)
            .Columns(S).DefaultCellStyle.Format = "#,##0.00"
            .Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(S, S)
            gridTotales.Columns(S).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            S = "SEMANA2"
            .Columns.Add(S, S)
            .Columns(S).DefaultCellStyle.Format = "#,##0.00"
            .Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(S, S)
            gridTotales.Columns(S).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            S = "SEMANA3"
            .Columns.Add(S, S)
            .Columns(S).DefaultCellStyle.Format = "#,##0.00"
            .Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(S, S)
            gridTotales.Columns(S).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            S = "SEMANA4"
            .Columns.Add(S, S)
            .Columns(S).DefaultCellStyle.Format = "#,##0.00"
            .Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(S, S)
            gridTotales.Columns(S).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(S).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Refresh()

            ' Selects only documents with a nonzero balance for the supplier in PROVEEDOR, not the
            ' text box. Single quotes in the key are doubled so the value stays inside the SQL
            ' string literal.
            Dim Sql As String = "SELECT     TOP (100) PERCENT dbo.CXP.REFERENCIA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, dbo.CXP.CARGO, " &
                                "dbo.CXP.ABONO, dbo.CXP.SALDO    " &
                                "FROM         dbo.PROVEEDORES INNER JOIN  " &
                                " dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR " &
                                " WHERE   (dbo.CXP.SALDO <> 0) AND (dbo.PROVEEDORES.CLAVE = '" & Replace(PROVEEDOR, "'", "''") & "') "

            ' An empty company box adds no filter, so documents from every company are included.
            If cboEmpresa.Text <> "" Then
                Sql = Sql & " AND CXP.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "' "
            End If

            ' Rows reach the grid in CXP.ID order.
            Sql = Sql & " ORDER BY dbo.CXP.ID"
            Dim cnn As New clsConexiones.clsConexiones
            Dim con As New SqlClient.SqlConnection
            ' If the connection fails, the grid keeps its freshly added empty columns, gridTotales
            ' has no rows, and btnImprimir is left as it was.
            If Not cnn.Conexion(con) Then Exit Sub

            Dim Dt As New DataTable
            Dt = cnn.LeerSQL(Sql, con)
            con.Close()

            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            .Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

            'Procedimiento para llenar y dar formato al Grid

            Dim r As Integer
            'Recorremos los registros
            For Each rs As DataRow In Dt.Rows
                .Rows.Add()
                r = .Rows.Count - 1
                'Agregamos los datos correspondientes al Grid.
                .Item(.Columns("REFERENCIA").Index, r).Value = rs("REFERENCIA")
                .Item(.Columns("FECHA").Index, r).Value = rs("FECHA")
                .Item(.Columns("FECHA_VENC").Index, r).Value = rs("FECHA_VENC")
                ' The four week cells start at 0 so the += below adds a balance to a number.
                .Item(4, r).Value = 0
                .Item(5, r).Value = 0
                .Item(6, r).Value = 0
                .Item(7, r).Value = 0

                'Verificamos en qué punto cae la Fecha de Pago
                Dim Fecha_Vencimiento As Date = CDate(rs("FECHA_VENC"))
                ' j is 3 for overdue, 4 to 7 for a week, or 0 when the due date is on or after
                ' Fecha5. For example, with Fecha1 on day 1, a document due on day 10 gets 5
                ' (SEMANA2).
                Dim j As Integer = DameColumna(Fecha_Vencimiento)
                If j > 0 Then
                    ' A document's balance lands in at most one bucket. A balance due beyond the
                    ' four weeks appears in no amount column and is missing from the totals.
                    .Item(j, r).Value += rs("SALDO")
                End If
            Next
        End With

        ' The single totals row sums each amount column over all grid rows: totals column k adds
        ' grid column k+3.
        With gridTotales
            .Rows.Clear()
            .Rows.Add()
            Dim r = gridTotales.Rows.Count - 1
            For i = 0 To grid.RowCount - 1
                .Item(0, r).Value += grid.Item(3, i).Value
                .Item(1, r).Value += grid.Item(4, i).Value
                .Item(2, r).Value += grid.Item(5, i).Value
                .Item(3, r).Value += grid.Item(6, i).Value
                .Item(4, r).Value += grid.Item(7, i).Value
            Next
        End With
        ' Printing is enabled only after the boundaries used for the report's week labels have
        ' been set.
        btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Maps a due date to the grid column that gets its balance. 3 is REZAGADO, 4 to 7 are SEMANA1
    ''' to SEMANA4, and 0 means on or after Fecha5, so the balance is left out. Each week includes
    ''' its start and excludes the next one's. With Fecha1 on day 1, SEMANA1
    ''' covers days 1 to 7, SEMANA2 8 to 14, SEMANA3 15 to 21 and SEMANA4 22 to 28.
    ''' </summary>
    Private Function DameColumna(ByVal Fecha As Date) As Integer
        If Fecha < Fecha1 Then Return 3
        If (Fecha1 <= Fecha) And (Fecha2 > Fecha) Then Return 4
        If (Fecha2 <= Fecha) And (Fecha3 > Fecha) Then Return 5
        If (Fecha3 <= Fecha) And (Fecha4 > Fecha) Then Return 6
        If (Fecha4 <= Fecha) And (Fecha5 > Fecha) Then Return 7
        Return 0
    End Function

    Private Function DameDias(ByVal FechaVence As Date, ByVal Pivote As Date) As Long
        DameDias = 0
        If FechaVence > Pivote Then
            Dim Span As TimeSpan = FechaVence - Pivote
            DameDias = Span.TotalDays
        ElseIf FechaVence <= Pivote Then
            Dim Span As TimeSpan = Pivote - FechaVence
            DameDias = Span.TotalDays
        End If
    End Function

    ''' <summary>
    ''' Opens the supplier lookup and copies the chosen key only when the user confirms. Refrescar
    ''' and printing filter by the PROVEEDOR field, which this handler does not change.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtProveedor.btnClick
        Dim aCAT As New AyudaProveedores.clsAyudaProveedores
        With aCAT
            .Mostrar()
            If .Ok = True Then
                txtProveedor.Texto = .Clave
            End If
        End With

        aCAT = Nothing

        txtProveedor.Enfoca()
    End Sub


    ''' <summary>
    ''' The caller must set PROVEEDOR and NombreCliente before the form loads, because they are only
    ''' copied into the boxes here. The date box starts at DameFecha().
    ''' </summary>
    Private Sub frmAnalisisDetalle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFecha()
        txtProveedor.Texto = PROVEEDOR
        txtNombreCliente.Texto = NombreCliente
    End Sub

    Private Sub btnCerrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable named by header text, then writes it cell by cell into a
    ''' new Excel workbook, with headers in row 1 and data from row 2.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim MiExcel As Microsoft.Office.Interop.Excel.Application
        Dim Libro As Microsoft.Office.Interop.Excel.Workbook
        Dim Hoja As Microsoft.Office.Interop.Excel.Worksheet

        Dim r As Boolean

        ' Creamos objeto de tipo Excel y lo hacemos visible

        Dim r1 As Integer = grid.Rows.Count - 1
        Dim dataSet1 As New DataSet
        dataSet1.Tables.Add()

        For c As Integer = 0 To grid.ColumnCount - 1

            ' Rellenamos las cabeceras:
            dataSet1.Tables(0).Columns.Add(grid.Columns(c).HeaderText)

        Next c

        ' -----------------------------------------
        ' Recorremos las filas del datagridview y las cargamos en el dataSet
        For f As Integer = 0 To grid.RowCount - 1

            Dim row1 As DataRow = dataSet1.Tables(0).NewRow()
            For c As Integer = 0 To grid.Columns.Count - 1

                ' Cell values are copied as objects, so amounts and dates keep their types rather
                ' than the grid's display format.
                row1(c) = grid.Rows(f).Cells(c).Value

            Next c
            dataSet1.Tables(0).Rows.Add(row1)

        Next f

        '----------------------------------------------

        MiExcel = New Microsoft.Office.Interop.Excel.Application()
        Libro = MiExcel.Workbooks.Add

        ' Cogemos la primera hoja
        Hoja = Libro.ActiveSheet
        Hoja.Name = "Catálogo"

        Dim tabla As DataTable = dataSet1.Tables(0)

        Dim numFilas As Integer = 0
        Dim numColumnas As Integer = 0

        ' Copiamos los nombres de columnas:
        For Each columna As DataColumn In tabla.Columns
            numColumnas += 1
            ' Application.Cells addresses the active sheet, which is Hoja.
            MiExcel.Cells(1, numColumnas) = columna.ColumnName
        Next

        ' Copiamos las filas:
        For Each registro As DataRow In tabla.Rows
            numFilas += 1
            numColumnas = 0

            For Each columna As DataColumn In tabla.Columns
                numColumnas += 1
                ' The +1 offset leaves row 1 for the headers written above.
                MiExcel.Cells(numFilas + 1, numColumnas) = _
                    registro(columna.ColumnName)
            Next
        Next

        'Ajustar el tamaño de las columnas del libro   
        Hoja.Columns.AutoFit()

        r = False

        Try

        Catch ex As Exception
            r = False   'No se puede Respaldar 
        End Try

        ' Excel is only shown, not saved or closed, so the workbook stays open for the user to
        ' keep or discard.
        MiExcel.Visible = True

    End Sub

    ''' <summary>
    ''' Draws a 3D pie of the totals row. Buckets that total zero are skipped so the pie has no
    ''' empty slices, and each slice is labelled with its column name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        For x As Integer = 0 To 4
            If gridTotales.Item(x, gridTotales.Rows.Count - 1).Value <> 0 Then
                Me.Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(x).Name, _
                                                            gridTotales.Item(x, gridTotales.Rows.Count - 1).Value)
            End If
        Next
        Me.Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Me.Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Me.Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

    End Sub

    ''' <summary>
    ''' Same data as the pie button, drawn as 3D columns. Zero buckets are again omitted, so the x
    ''' axis shows only buckets that hold money.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        For x As Integer = 0 To 4
            If gridTotales.Item(x, gridTotales.Rows.Count - 1).Value <> 0 Then
                Me.Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(x).Name, _
                                                            gridTotales.Item(x, gridTotales.Rows.Count - 1).Value)
            End If
        Next
        Me.Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Me.Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Me.Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

    End Sub

    ''' <summary>
    ''' Packs the grid and the supplier record into an XML file with its schema, then hands that
    ''' file to the report printer in the format the user picks.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
            Exit Sub
        End If

        'Imprimimos la información

        'Aquí necesitamos capturarlos en un DataSet para poder generar el informe
        Dim dt As New DataTable("PROYECCIONCXC")
        Dim tcolum As DataColumn
        Dim Col As DataColumn

        ' The eight report columns mirror the grid's columns by position, since rows are filled by
        ' index below. The grid's REFERENCIA value goes into CLAVE.
        tcolum = New DataColumn("CLAVE", Type.GetType("System.String"))
        dt.Columns.Add(tcolum)

        tcolum = New DataColumn("FECHA", Type.GetType("System.DateTime"))
        dt.Columns.Add(tcolum)

        tcolum = New DataColumn("FECHA_VENC", Type.GetType("System.DateTime"))
        dt.Columns.Add(tcolum)

        Col = New DataColumn("REZAGADO", Type.GetType("System.Double"))
        dt.Columns.Add(Col)

        Col = New DataColumn("SEMANA1", Type.GetType("System.Double"))
        dt.Columns.Add(Col)

        Col = New DataColumn("SEMANA2", Type.GetType("System.Double"))
        dt.Columns.Add(Col)

        Col = New DataColumn("SEMANA3", Type.GetType("System.Double"))
        dt.Columns.Add(Col)

        Col = New DataColumn("SEMANA4", Type.GetType("System.Double"))
        dt.Columns.Add(Col)

        Dim Dr As DataRow

        For Each Fila As DataGridViewRow In grid.Rows
            Dr = dt.NewRow
            Dim i As Integer = 0
            For Each GridCol As DataGridViewColumn In grid.Columns
                Dim X As Object = Fila.Cells(GridCol.Name).Value
                ' Empty cells become DBNull because a DataRow column rejects Nothing. A REZAGADO
                ' cell with no overdue balance ends up as DBNull.
                Dr(i) = If(X Is Nothing, DBNull.Value, X)
                i += 1
            Next
            dt.Rows.Add(Dr)
        Next

        Dim dtPROVEEDOR As New DataTable
        Dim cnn As New clsConexiones.clsConexiones
        Dim con As New SqlClient.SqlConnection

        If Not cnn.Conexion(con) Then Exit Sub
        ' The supplier's full PROVEEDORES record is added as table PROVEEDOR for the report
        ' header. A failed connection ends the print without output.
        dtPROVEEDOR = cnn.LeerSQL("SELECT * FROM PROVEEDORES WHERE CLAVE='" & Replace(PROVEEDOR, "'", "''") & "'", con)
        con.Close()

        Dim ds As New DataSet
        dtPROVEEDOR.TableName = "PROVEEDOR"
        ds.Tables.Add(dtPROVEEDOR)
        ds.Tables.Add(dt)
        Dim Archivo As String

        Archivo = AppPath()
        ' Only the root of AppPath's drive is kept, so a path starting with D: writes
        ' D:\XML\ProyeccionCxPProveedor.xml. WriteXml fails if that folder does not exist.
        Archivo = System.IO.Path.GetPathRoot(AppPath) & "XML\ProyeccionCxPProveedor.xml"
        ' The schema is written with the data so the column types (DateTime, Double) survive when
        ' the report reads the file. Each print overwrites the previous file.
        ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default

        Dim R = New ReportesImpresiones.clsReportesImpresiones
        R.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte._RepSalidas
        R.Titulo = "PROYECCION DE COBRANZA DEL PROVEEDOR"
        R.Periodo = "Al dia: " & txtFecha.Texto
        ' Each label runs from a boundary to the day before the next one, matching DameColumna's
        ' inclusive start and exclusive end. With Fecha1 on day 1, Var1 spans days 1 to 7.
        R.Var1 = Format(Fecha1, "dd-MM") & " " & Format(Fecha2.AddDays(-1), "dd-MM")
        R.Var2 = Format(Fecha2, "dd-MM") & " " & Format(Fecha3.AddDays(-1), "dd-MM")
        R.Var3 = Format(Fecha3, "dd-MM") & " " & Format(Fecha4.AddDays(-1), "dd-MM")
        R.Var4 = Format(Fecha4, "dd-MM") & " " & Format(Fecha5.AddDays(-1), "dd-MM")

        Dim RUTA As New frmRuta
        With RUTA
            .Seccion = "PROYECCIONCXPPROVEEDOR"
            .ShowDialog()
            ' If the user cancels the format choice, nothing is printed, but the XML file has
            ' already been written.
            If Not .Ok Then Exit Sub
            R.SeleccionFormato(.RutaFormato, Archivo)
        End With
        R = Nothing
    End Sub

    ''' <summary>
    ''' The timer disables itself before refreshing, so each time it is enabled it causes exactly
    ''' one refresh.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Refrescar()
    End Sub
End Class
