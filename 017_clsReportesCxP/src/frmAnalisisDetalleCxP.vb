' Builds an aging analysis of one supplier's open payables as of a chosen date. Refrescar reads
' the supplier's head CXP documents and adds each one's payments up to the report date through
' DameAbonos. It places every nonzero balance into one of seven due-date buckets, whose widths
' come from the interval box, then sums the buckets into a one-row totals grid. The Excel export,
' the print preview and the two chart buttons all read back from these grids, so they reflect the
' last refresh, and they depend on the fixed column positions that Refrescar lays out.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ReportesImpresiones
Imports clsReportesCxP.modProcedimientos
Imports clsReportesCxP.modCxP
Imports clsReportesCxP.Imprimir
''' <summary>
''' Aging screen for one supplier. Proveedor, NombreProveedor and Intervalo are set by the caller
''' before the form is shown. Each refresh takes the supplier key from its box into Proveedor, which
''' the listing and the print query by.
''' </summary>
Public Class frmAnalisisDetalleCxP
    ''' <summary>
    ''' Default bucket width in days; Load copies it into the interval box, and only that box is
    ''' read when the columns are built.
    ''' </summary>
    Public Intervalo As Integer = 15
    Public Proveedor As String
    Public NombreProveedor As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescar()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids from scratch on each call, clearing and recreating the columns because
    ''' their titles depend on the interval and the report date. The layout is positional: grid
    ''' columns 0-2 are the reference and the two dates, 3-9 are the buckets and 10 is SALDO, while
    ''' gridTotales holds 3-10 as 0-7. Later code reads cells by these indexes, so adding or
    ''' reordering a column means changing every index here and in the totals, print and chart code.
    ''' </summary>
    Private Sub Refrescar()

        Dim FechaReporte As Date = CDate(txtFecha.Fecha.ToString)
        Dim Saldo As Double
        Dim Days As Integer
        Dim FechaVenc As Date
        Dim FechaVencHasta As Date
        Dim Titulo As String
        With grid
            .Columns.Clear()
            gridTotales.Columns.Clear()

            .Columns.Add("REFERENCIA", "REFERENCIA")
            .Columns.Add("FECHA", "FECHA")
            .Columns.Add("FECHA_VENC", "FECHA_VENC")

            ' Val gives 0 for text that is not a number. With 0, both overdue cutoffs are the day
            ' before the report date, so everything due before it lands in column 3.
            Days = CInt(Val(txtIntervalo.Texto))
            ' The & operator binds looser than +, so with an interval of 15 the title reads Venc
            ' 31 and the cutoff lands 31 days before the report date.
            Titulo = "Venc " & (Days * 2) + 1
            Days = (Days * 2) + 1
            FechaVencHasta = DateAdd(DateInterval.Day, -Days, FechaReporte)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            'VALORES PARA LOS INDICADORES
            Dim VencHasta1 As Date = FechaVencHasta
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Days = CInt(Val(txtIntervalo.Texto))
            ' With an interval of 15 the title reads Venc 16-30 and the saved cutoff is the report
            ' date minus 16, so column 4 covers due dates from 30 through 16 days back.
            Titulo = "Venc " & Days + 1 & "-" & Days * 2
            Days = Days + 1
            FechaVencHasta = DateAdd(DateInterval.Day, -Days, FechaReporte)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            'VALORES PARA LOS INDICADORES
            Dim VencHasta2 As Date = FechaVencHasta
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Days = CInt(Val(txtIntervalo.Texto))
            FechaVencHasta = DateAdd(DateInterval.Day, -Days, FechaReporte)
            Titulo = "Venc 1-" & Days
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            FechaVencHasta = FechaReporte
            ' The column for items due exactly on the report date is named and titled with that
            ' date, so its name changes with every report date and other code reaches it by index.
            Titulo = Format(FechaVencHasta, "dd/MMM/yy")
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Days = CInt(Val(txtIntervalo.Texto))
            ' PROX1 is the report date plus one interval (D+15 with 15), the upper edge of column
            ' 7.
            FechaVencHasta = DateAdd(DateInterval.Day, Days, FechaReporte)
            Titulo = "Prox 1-" & Days
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            'VALORES PARA LOS INDICADORES
            Dim PROX1 As Date = FechaVencHasta
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            Days = CInt(Val(txtIntervalo.Texto))
            Titulo = "Prox " & Days + 1 & "-" & Days * 2
            ' Column 8 ends at twice the interval ahead (D+30 with 15), saved as PROX2; anything
            ' due later goes to column 9.
            Days = Days * 2
            FechaVencHasta = DateAdd(DateInterval.Day, Days, FechaReporte)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            'VALORES PARA LOS INDICADORES
            Dim PROX2 As Date = FechaVencHasta
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Days = CInt(Val(txtIntervalo.Texto))
            Titulo = "Prox " & (Days * 2) + 1
            Days = Days * 3
            FechaVencHasta = DateAdd(DateInterval.Day, Days, FechaReporte)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add("SALDO", "SALDO")
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add("SALDO", "SALDO")
            gridTotales.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Refresh()

            ' Proveedor is taken from the box only here, so a supplier picked through the lookup
            ' takes effect on the next refresh, and printing uses this same key.
            Proveedor = txtProveedor.Texto
            ' Only head documents (CABEZA=1) with status A are read, and MOVIMIENTO comes back as
            ' SALDO, the amount before payments. Single quotes in the key are doubled so the key
            ' stays inside the SQL string literal.
            Dim sSQL As String = "SELECT     TOP (100) PERCENT dbo.CXP.REFERENCIA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, dbo.CXP.MOVIMIENTO AS SALDO  " & _
 " FROM         dbo.PROVEEDORES INNER JOIN  " & _
                              " dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR " & _
 " WHERE  dbo.PROVEEDORES.CLAVE = '" & Replace(Proveedor, "'", "''") & "' " & _
                              " AND CXP.CABEZA=1 AND CXP.STATUS='A' "

            sSQL &= " ORDER BY dbo.CXP.ID"

            Dim DB As New clsConexiones.clsConexiones
            Dim cnnCatalogo As New SqlConnection

            Dim Fecha As String

            ' If no connection is made, the refresh stops here with the new, empty columns in
            ' place and no rows or totals.
            If Not DB.Conexion(cnnCatalogo) Then
                Exit Sub
            End If

            Dim Tabla As New DataTable
            Tabla = DB.LeerSQL(sSQL, cnnCatalogo)
            ' The whole result is loaded into Tabla before the connection is closed; DameAbonos
            ' below is handed the same DB and connection objects.
            cnnCatalogo.Close()

            ' FECHA and FECHA_VENC get a date format because their cells keep the raw values from
            ' the query.
            grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

            Dim I As DataRow
            For Each I In Tabla.Rows

                FechaVenc = CDate(I("FECHA_VENC").ToString)
                ' The report date as yyyyMMdd is passed to DameAbonos together with the supplier
                ' and the reference; it is the same value for every row.
                Fecha = Format(txtFecha.Fecha, "yyyyMMdd")
                Saldo = I("SALDO")
                ' The amount DameAbonos returns is added to the document amount, so Saldo is the
                ' net of the two.
                Saldo += DameAbonos(DB, cnnCatalogo, Proveedor, CStr(I("REFERENCIA")), Fecha)

                ' Documents whose net balance is exactly zero are skipped, so they get no row in
                ' either grid.
                If Saldo = 0 Then Continue For

                grid.Rows.Add()
                Dim iRow As Integer = grid.Rows.Count - 1
                grid.Item(grid.Columns("REFERENCIA").Index, iRow).Value = I("REFERENCIA")
                grid.Item(grid.Columns("FECHA").Index, iRow).Value = I("FECHA")
                grid.Item(grid.Columns("FECHA_VENC").Index, iRow).Value = I("FECHA_VENC")
                ' The eight numeric cells are seeded with 0 so the += below adds to a number; then
                ' exactly one bucket and SALDO receive the balance. Example: a balance of 500 due
                ' 20 days before the report date, with interval 15, is not on or before D-31 but
                ' is on or before D-16, so 500 goes to column 4 and to SALDO, with zeros
                ' elsewhere.
                Me.grid.Item(3, iRow).Value = 0
                Me.grid.Item(4, iRow).Value = 0
                Me.grid.Item(5, iRow).Value = 0
                Me.grid.Item(6, iRow).Value = 0
                Me.grid.Item(7, iRow).Value = 0
                Me.grid.Item(8, iRow).Value = 0
                Me.grid.Item(9, iRow).Value = 0
                Me.grid.Item(10, iRow).Value = 0

                ' The ElseIf chain is ordered oldest to latest, so each branch only gets dates the
                ' earlier ones did not take. With an interval of 15 and report date D: column 3
                ' takes due dates up to D-31, column 4 up to D-16, column 5 before D, column 6
                ' exactly D, column 7 up to D+15, column 8 up to D+30, and column 9 anything
                ' later.
                If FechaVenc <= VencHasta1 Then
                    Me.grid.Item(3, iRow).Value += Saldo
                ElseIf FechaVenc <= VencHasta2 Then
                    Me.grid.Item(4, iRow).Value += Saldo
                ElseIf FechaVenc < FechaReporte Then
                    Me.grid.Item(5, iRow).Value += Saldo
                ElseIf FechaVenc = FechaReporte Then
                    Me.grid.Item(6, iRow).Value += Saldo
                ElseIf FechaVenc <= PROX1 Then
                    Me.grid.Item(7, iRow).Value += Saldo
                ElseIf FechaVenc <= PROX2 Then
                    Me.grid.Item(8, iRow).Value += Saldo
                ElseIf FechaVenc > PROX2 Then
                    Me.grid.Item(9, iRow).Value += Saldo
                End If
                ' SALDO is added for every row whatever its bucket, so each row's SALDO equals the
                ' sum of its bucket cells.
                Me.grid.Item(10, iRow).Value += Saldo

            Next I

        End With

        'TOTALES 
        With Me.gridTotales
            ' The totals grid is cleared and given a single row on each refresh; its columns 0-7
            ' line up with grid columns 3-10, so each total is a column sum over all listed
            ' documents.
            .Rows.Clear()
            .Rows.Add()
            Dim iRow As Integer = gridTotales.Rows.Count - 1
            For i As Integer = 0 To Me.grid.RowCount - 1
                Me.gridTotales.Item(0, iRow).Value += Me.grid.Item(3, i).Value
                Me.gridTotales.Item(1, iRow).Value += Me.grid.Item(4, i).Value
                Me.gridTotales.Item(2, iRow).Value += Me.grid.Item(5, i).Value
                Me.gridTotales.Item(3, iRow).Value += Me.grid.Item(6, i).Value
                Me.gridTotales.Item(4, iRow).Value += Me.grid.Item(7, i).Value
                Me.gridTotales.Item(5, iRow).Value += Me.grid.Item(8, i).Value
                Me.gridTotales.Item(6, iRow).Value += Me.grid.Item(9, i).Value
                Me.gridTotales.Item(7, iRow).Value += Me.grid.Item(10, i).Value
            Next

        End With

        ' The cursor is reset and the buttons re-enabled only when the refresh runs to the end.
        Me.Cursor = Cursors.Default
        btnImprimir.Enabled = True
        btnExpExcel.Enabled = True
        btnRefresh.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the supplier lookup and writes the chosen key into the box; the grids are not reloaded
    ''' until Refresh is pressed.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick

        Dim Ayuda As New AyudaProveedores.clsAyudaProveedores

        With Ayuda
            .Mostrar()
            If .Ok Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Ayuda = Nothing

        txtProveedor.Enfoca()

    End Sub

    ''' <summary>
    ''' Fills the inputs from the public fields the caller set and the date from DameFecha; no data
    ''' is loaded until the first refresh.
    ''' </summary>
    Private Sub frmAnalisisDetalle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.txtFecha.Fecha = DameFecha()
        txtProveedor.Texto = Proveedor
        txtNombreProveedor.Texto = NombreProveedor
        txtIntervalo.Texto = Intervalo
    End Sub

    Private Sub btnCerrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable and then into a new Excel workbook through COM automation,
    ''' with headers on sheet row 1 and one sheet row per grid row.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click

        Dim iRows As Integer = grid.Rows.Count - 1

        'Crear el objeto dataset 
        Dim dataset As New DataSet()
        dataset.Tables.Add()

        'creamos las columnas en el datatable
        For J As Integer = 0 To Me.grid.ColumnCount - 1
            ' Columns are added by header text with no type, which makes them String columns, so
            ' numbers and dates are held as text before they reach Excel.
            dataset.Tables(0).Columns.Add(Me.grid.Columns(J).HeaderText)
        Next

        'creamos las filas en el datatable ... El bucle recorre cada fila del DataGridView
        For i As Integer = 0 To Me.grid.RowCount - 1

            'creamos una nueva fila 
            Dim dr As DataRow = dataset.Tables(0).NewRow()
            For j As Integer = 0 To Me.grid.Columns.Count - 1
                'llenamos la fila 
                dr(j) = Me.grid.Rows(i).Cells(j).Value
            Next
            'agregamos la fila al datatable 
            dataset.Tables(0).Rows.Add(dr)
        Next

        'Abrir aplicacion Excel 
        Dim xlsapp As New Microsoft.Office.Interop.Excel.Application

        'Crear libro y hoja de trabajo de Excel 
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = xlsapp.Workbooks.Add
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = wb.ActiveSheet

        ws.Name = "Catálogo"

        'recorremos cada fila del datatable ... estamos trabajando con el datatable como 
        'tabla temporal
        Dim dt As DataTable = dataset.Tables(0)
        Dim C As Integer = 0
        Dim F As Integer = 0

        For Each column As DataColumn In dt.Columns
            C += 1
            ' xlsapp.Cells writes to the active sheet, which is the sheet ws of the workbook just
            ' created; Excel cells are 1-based, so the counter starts at 0 and is incremented
            ' before use.
            xlsapp.Cells(1, C) = column.ColumnName

        Next
        For Each row As DataRow In dt.Rows
            ' Using F + 1 as the row leaves sheet row 1 for the headers.
            F += 1
            C = 0
            For Each column As DataColumn In dt.Columns
                C += 1
                xlsapp.Cells(F + 1, C) = row(column.ColumnName)
            Next
        Next

        'ajustamos el ancho de las fila dependiento el valor o nombre de columna 
        ws.Columns.AutoFit()

        Dim Abrir As Boolean = False
        Try

        Catch ex As Exception

            Abrir = False

        End Try

        ' Excel is made visible only after the cells are filled and the columns fitted, leaving
        ' the workbook open and unsaved for the user.
        xlsapp.Visible = True

    End Sub

    ''' <summary>
    ''' Builds an XML data source for the report, with the grid rows as table ANALISIS and the
    ''' supplier's record as table PROVEEDOR, then lets the user pick a report layout.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If grid.Rows.Count = 0 Then
            Mensaje.Mensaje("No existen registros para generar la prevista del reporte.", "", True, False, True)
            Exit Sub
        End If

        ' These column names stay the same whatever the interval; the 11 columns match the grid's
        ' 11 by position, and the real bucket titles are sent separately through Var1-Var8.
        Dim DT As DataTable = New DataTable("ANALISIS")
        Dim Column As DataColumn = New DataColumn("CLAVE", Type.GetType("System.String"))
        DT.Columns.Add(Column)

        Column = New DataColumn("FECHA", Type.GetType("System.DateTime"))
        DT.Columns.Add(Column)
        Column = New DataColumn("FECHA_VENC", Type.GetType("System.DateTime"))
        DT.Columns.Add(Column)

        Column = New DataColumn("VENC31", Type.GetType("System.Double"))
        DT.Columns.Add(Column)
        Column = New DataColumn("VENC30", Type.GetType("System.Double"))
        DT.Columns.Add(Column)
        Column = New DataColumn("VENC15", Type.GetType("System.Double"))
        DT.Columns.Add(Column)
        Column = New DataColumn("HOY", Type.GetType("System.Double"))
        DT.Columns.Add(Column)
        Column = New DataColumn("PROX15", Type.GetType("System.Double"))
        DT.Columns.Add(Column)
        Column = New DataColumn("PROX30", Type.GetType("System.Double"))
        DT.Columns.Add(Column)
        Column = New DataColumn("PROX31", Type.GetType("System.Double"))
        DT.Columns.Add(Column)

        Column = New DataColumn("SALDO", Type.GetType("System.Double"))
        DT.Columns.Add(Column)


        For Each row As Windows.Forms.DataGridViewRow In grid.Rows
            Dim Fila As DataRow = DT.NewRow
            Dim Aux As Integer = 0

            For Each Col As Windows.Forms.DataGridViewColumn In grid.Columns
                Dim Valor As Object = row.Cells(Col.Name).Value
                ' Cells are copied in grid column order into the same position of Fila, and empty
                ' cells become DBNull so the typed columns accept them.
                Fila.Item(Aux) = If(Valor Is Nothing, DBNull.Value, Valor)
                Aux += 1
            Next

            DT.Rows.Add(Fila)
        Next

        Dim Tabla As New DataTable
        Dim DB As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection

        DB.Conexion(Cnn)
        ' Uses Proveedor as set by the last refresh, so the supplier record matches the listed
        ' documents even if the box was edited afterwards.
        Tabla = DB.LeerSQL("SELECT * FROM PROVEEDORES WHERE CLAVE='" & Replace(Proveedor, "'", "''") & "'", Cnn)
        Cnn.Close()

        Dim Ds As New DataSet
        Tabla.TableName = "PROVEEDOR"
        Ds.Tables.Add(Tabla)

        Ds.Tables.Add(DT)

        Dim Archivo As String = AppPath()
        ' GetPathRoot keeps only the root of the application path, so with the program somewhere
        ' under C:\ the file goes to C:\XML\AnalisisCxPProveedor.xml, and WriteXml needs that XML
        ' folder to exist.
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\AnalisisCxPProveedor.xml"

        ' WriteSchema stores the column types with the data, so dates and numbers keep their types
        ' when the report reads the file.
        Ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        Dim R As New ReportesImpresiones.clsReportesImpresiones()
        R.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Horizontal
        R.Titulo = "ANALISIS DE COBRANZA DEL PROVEEDOR"
        R.Periodo = "Al dia:" & txtFecha.Texto

        ' Var1-Var8 carry the headers of grid columns 3-10, the seven bucket titles and SALDO, so
        ' the printed headings follow the current interval and date.
        R.Var1 = grid.Columns(3).HeaderText
        R.Var2 = grid.Columns(4).HeaderText
        R.Var3 = grid.Columns(5).HeaderText
        R.Var4 = grid.Columns(6).HeaderText
        R.Var5 = grid.Columns(7).HeaderText
        R.Var6 = grid.Columns(8).HeaderText
        R.Var7 = grid.Columns(9).HeaderText
        R.Var8 = grid.Columns(10).HeaderText

        Dim Ruta As New frmRuta

        Ruta.Seccion = "ANALISISCXCPROVEEDOR"
        ' frmRuta is given this section to choose a layout; if the user cancels, nothing is
        ' printed, although the XML file has already been written.
        Ruta.ShowDialog()

        If Ruta.Ok = False Then Exit Sub
        R.SeleccionFormato(Ruta.RutaFormato, Archivo)

        R = Nothing

    End Sub


    ''' <summary>
    ''' Plots the seven bucket totals, totals columns 0-6 without SALDO, as a 3D pie; buckets whose
    ''' total is zero are skipped so they get no slice, and each point is labeled with its column
    ''' name, which is the bucket title.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If gridTotales.Rows.Count = 0 Then Exit Sub
        Chart1.Series.Clear()
        Chart1.Series.Add("Pagos")
        For x As Integer = 0 To 6
            If gridTotales.Item(x, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Pagos").Points.AddXY(gridTotales.Columns(x).Name, gridTotales.Item(x, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Pagos").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Pagos")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub



    ''' <summary>
    ''' Plots the same series as Button1, built the same way, but drawn as 3D columns; only the
    ''' chart type differs.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If gridTotales.Rows.Count = 0 Then Exit Sub
        Chart1.Series.Clear()
        Chart1.Series.Add("Pagos")
        For x As Integer = 0 To 6
            If gridTotales.Item(x, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Pagos").Points.AddXY(gridTotales.Columns(x).Name, gridTotales.Item(x, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Pagos").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Pagos")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub
End Class
