''' <summary>
''' Totals the quantity, cost and list price of sold items over a date range, either per product
''' code or per product line, shows them in a grid with computed profit columns, and draws pie, bar
''' and stacked-bar charts from those results. btnMostrar_Click runs Utilidades, which queries the
''' sales tables, fills the grid and leaves the cost and profit totals in form fields that the first
''' pie chart reads. The other chart buttons and the Excel export read the grid itself, so
''' Utilidades must have run first, and the radio button must still match the grouping it used.
''' Chart appearance and palette choices are read from Chart.ini on load and written back whenever a
''' combo box changes.
''' </summary>
Public Class frmAcumulado
    ''' <summary>
    ''' CostoFinal and Utilidad hold the cost and profit totals from the last Utilidades run for the
    ''' pie in btnMostrar_Click; Cto and Prec are per-row scratch values inside that loop.
    ''' </summary>
    Dim CostoFinal, Utilidad, Cto, Prec As Double
    ''' <summary>
    ''' AppearanceList and PaletteList are filled in the Load handler, and the two indexes point
    ''' into them; the combo handlers keep each index equal to its combo's selection.
    ''' </summary>
    Dim AppearanceList As Object
    Dim AppearanceIndex As Integer
    Dim PaletteList As Object
    Dim PaletteIndex As Integer


    ''' <summary>
    ''' Builds a two-digit day, month and year string (day 5 of month 3 gives "05/03/yy"), but
    ''' returns today itself, so the current culture's date order does not matter.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim d As Date = Date.Today
        Dim DiaN As String = CStr(d.Day)
        Dim MesN As String = CStr(d.Month)
        Dim AnioN As String = CStr(d.Year)
        AnioN = AnioN.Substring(2, 2)
        If DiaN.Length = 1 Then DiaN = "0" + DiaN
        If MesN.Length = 1 Then MesN = "0" + MesN
        Return d
    End Function

    Private Sub frmAcumulado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both pickers start on today, so the first query covers a single day.
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()
        AppearanceList = New Object() {"Nature", "Black", "Gray"}
        ' Reads the saved appearance index from the DATOS section of Chart.ini and converts it
        ' implicitly to Integer.
        AppearanceIndex = ObtenerDatosIni(modGlobal.AppPath & "\Chart.ini", "DATOS", "APARIENCIA", "0")
        ' Holds 31 names (indexes 0 to 30), matching the loop bound below; the order must stay
        ' fixed because the saved PALETA index points into it.
        PaletteList = New Object() {"Victorian", "Vibrant Pastel", "Vibrant", "Tropical", "Summer", "Spring Time", "Rainbow", "Purple", "Primary Colors", "Postmodern", "Photodesign", "Pastel", "Office", "Orange Green", "Nature", "Natural", "Impresionism", "Illustration", "Harvest", "Green Brown", "Green Blue", "Green", "Gray", "Four Color", "Fire", "Earth Tone", "Danville", "Caribbean", "Cappuccino", "Blue Gray", "Blue"}
        PaletteIndex = ObtenerDatosIni(modGlobal.AppPath & "\Chart.ini", "DATOS", "PALETA", "9")

        Dim i As Integer

        ' The bound 30 is written out rather than taken from PaletteList, so adding a palette name
        ' means changing it too.
        For i = 0 To 30
            Me.cmbPalette.Items.Add(PaletteList(i).ToString)
        Next i
        ' Setting SelectedIndex raises cmbPalette_SelectedIndexChanged, which applies the palette
        ' and writes the index back to Chart.ini; a stored index outside 0 to 30 throws
        ' ArgumentOutOfRangeException.
        Me.cmbPalette.SelectedIndex = PaletteIndex

        ' Same pattern for the three appearance names; a saved APARIENCIA index above 2 throws at
        ' the assignment below.
        For i = 0 To 2
            Me.cmbAppearance.Items.Add(AppearanceList(i).ToString)
        Next i
        Me.cmbAppearance.SelectedIndex = AppearanceIndex
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

    End Sub

    ''' <summary>
    ''' Builds the IN clause for CABEZAS.STATUS from two Conf.ini flags, with ACTIVOS taking
    ''' priority over PAGADOS. When both are false it returns an empty string, which callers replace
    ''' with "1 = 1" so no status filter applies. A stored value that CBool cannot read as a Boolean
    ''' throws InvalidCastException.
    ''' </summary>
    Private Function DameStatus() As String
        Dim Activos = CBool(ObtenerDatosIni(modGlobal.AppPath & "\Conf.ini", "DATOS", "ACTIVOS", "False"))
        Dim Pagados = CBool(ObtenerDatosIni(modGlobal.AppPath & "\Conf.ini", "DATOS", "PAGADOS", "False"))
        Dim Cad_Status As String
        Cad_Status = ""
        If Activos Then
            Cad_Status = " IN ('A','F')"
        Else
            If Pagados Then
                Cad_Status = " IN ('P','F')"
            End If
        End If
        Return Cad_Status
    End Function

    ''' <summary>
    ''' Runs the grouped sales query, appends the UTILIDAD and %UTIL columns, binds the table to the
    ''' grid, then fills those columns row by row and totals cost, price and profit into the text
    ''' boxes and margin label.
    ''' </summary>
    Private Sub Utilidades()
        ' The cursor is put back to the default by btnMostrar_Click, not here.
        Me.Cursor = Cursors.WaitCursor
        'calcula utilidades
        Dim cFecha_Ini, cFecha_Fin As String
        ' The yyyyMMdd form is read the same way by SQL Server under any language setting, and
        ' BETWEEN includes both end dates.
        cFecha_Ini = Format(txtFechaIni.Fecha, "yyyyMMdd")
        cFecha_Fin = Format(txtFechaFin.Fecha, "yyyyMMdd")
        Dim Sql, Cad_Status As String
        Cad_Status = DameStatus()
        If radDiario.Checked Then
            ' Per-product mode groups by code and description, multiplies cost and list price by
            ' quantity before summing, drops the 'DESC' code through HAVING and sorts by
            ' description.
            Sql = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, SUM(dbo.PARTIDAS.CANTIDAD) AS CANTIDAD, " _
                & "SUM(dbo.PARTIDAS.COSTO * dbo.PARTIDAS.CANTIDAD) AS COSTO,   SUM(dbo.PARTIDAS.PRECIO_POLITICA * dbo.PARTIDAS.CANTIDAD) AS PRECIO  " _
                & "FROM   dbo.CABEZAS INNER JOIN  dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN  " _
                & "dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO  WHERE  " & If(Cad_Status = "", "1 = 1", "dbo.CABEZAS.STATUS " & Cad_Status) _
                & " AND dbo.CABEZAS.FECHA BETWEEN '" & cFecha_Ini & "' AND '" & cFecha_Fin & "'  " _
                & "GROUP BY dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION  HAVING    dbo.PARTIDAS.CODIGO <> 'DESC'  " _
                & "ORDER BY dbo.INVENTARIO.DESCRIPCION"
        Else

            ' Per-line mode groups by LINEA only, drops the 'DESC' code in WHERE instead, and has
            ' no ORDER BY, so row order is left to the server.
            Sql = "SELECT        TOP (100) PERCENT dbo.INVENTARIO.LINEA, SUM(dbo.PARTIDAS.CANTIDAD) AS CANTIDAD, SUM(dbo.PARTIDAS.COSTO * dbo.PARTIDAS.CANTIDAD) AS COSTO, " _
                & " SUM(dbo.PARTIDAS.PRECIO_POLITICA * dbo.PARTIDAS.CANTIDAD) AS PRECIO  " _
                & "FROM   dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN  " _
                & "dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO WHERE  " & If(Cad_Status = "", "1 = 1", "dbo.CABEZAS.STATUS " & Cad_Status) _
                & " AND dbo.CABEZAS.FECHA BETWEEN '" & cFecha_Ini & "' AND '" & cFecha_Fin & "'  " _
                & "AND dbo.PARTIDAS.CODIGO <> 'DESC' GROUP BY dbo.INVENTARIO.LINEA"

        End If

        Dim Acceso As New clsConexiones.clsConexiones()
        Dim Conn As New SqlClient.SqlConnection
        Acceso.Conexion(Conn)

        Dim dt As New DataTable
        ' The connection can be closed right after LeerSQL because the rows are already held in
        ' the returned DataTable.
        dt = Acceso.LeerSQL(Sql, Conn)
        Conn.Close()
        ' Both columns are Double with default 0, so they exist and show zero until the loop below
        ' fills them.
        Dim newcolumn As New DataColumn("UTILIDAD")
        newcolumn.DataType = Type.GetType("System.Double")
        newcolumn.DefaultValue = 0
        dt.Columns.Add(newcolumn)
        Dim newcolumn1 As New DataColumn("%UTIL")
        newcolumn1.DataType = Type.GetType("System.Double")
        newcolumn1.DefaultValue = 0
        dt.Columns.Add(newcolumn1)

        ' The loop below writes by grid row position i and expects grid row i to show dt row i;
        ' this holds right after binding because no sort has been applied.
        grid.DataSource = dt
        grid.Refresh()

        ' "#,##0.00" shows 1234.5 as 1,234.50.
        grid.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("UTILIDAD").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("UTILIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("%UTIL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("%UTIL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dim Utilidad_Promedio As Double
        ' Totals are reset on every run so that repeated clicks do not add up.
        CostoFinal = 0
        Utilidad_Promedio = 0
        Utilidad = 0
        Dim row As DataRow
        CostoFinal = 0
        Dim i As Integer
        i = 0
        For Each row In dt.Rows
            ' COSTO and PRECIO come from SUM; a DBNull in either cannot convert to Double and
            ' throws.
            Cto = row("COSTO")
            Prec = row("PRECIO")
            Dim Util As Double
            ' Example: cost 80 and price 100 give profit 20 here and %UTIL (100 - 80) / 80 * 100 =
            ' 25 below, a markup over cost.
            Util = Prec - Cto
            grid.Item("UTILIDAD", i).Value = Util
            Utilidad = Utilidad + Util
            CostoFinal = CostoFinal + Cto
            ' Despite its name, Utilidad_Promedio accumulates the total price, which is shown in
            ' txtPrecio.
            Utilidad_Promedio = Utilidad_Promedio + Prec
            Dim Unidad As Double
            ' A zero cost gives 0 % instead of dividing by zero.
            Unidad = If(Cto = 0, 0, (Prec - Cto) / Cto)
            grid.Item(grid.Columns("%UTIL").Index, i).Value = Unidad * 100
            i = i + 1
        Next
        txtCosto.Valor = CostoFinal
        txtPrecio.Valor = Utilidad_Promedio
        txtUtilidad.Valor = Utilidad
        ' This margin is taken over price, not cost: totals of cost 80 and price 100 give 20.00
        ' here, while %UTIL gives 25 for the same rows. With no rows both totals are 0, and the
        ' Double division gives NaN rather than throwing.
        lblMargen.Text = Format((Utilidad_Promedio - CostoFinal) / Utilidad_Promedio * 100, "#,##0.00")
    End Sub


    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Me.Cursor = Cursors.WaitCursor
        ' Must run first: the pie below reads the CostoFinal and Utilidad totals it leaves behind.
        Utilidades()

        ChartControl.Content.Legend.Visible = True
        ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFar

        ChartControl.Content.EnableMarkup = True

        ' Removes any earlier series so that only this pie remains.
        If ChartControl.Content.Series.Count > 0 Then
            ChartControl.Content.Series.DeleteAll()
        End If
        Dim s As XtremeChartControl.ChartSeries
        s = ChartControl.Content.Series.Add("Texas")
        ' The two slices add up to the total price, so cost 80 and profit 20 are drawn as 80 % and
        ' 20 % of the pie.
        CreatePiePoint(s.Points, "Costo", CostoFinal)
        CreatePiePoint(s.Points, "Utilidad", Utilidad)

        Dim style As XtremeChartControl.ChartPieSeriesStyle
        style = New XtremeChartControl.ChartPieSeriesStyle
        ChartControl.Content.Series(0).Style = style
        ' A printf-style pattern: each label shows its value with three decimals followed by " M".
        style.Label.Format.Pattern = "%.3f M"
        style.Rotation = 30

        style.Label.Visible = True
        style.Label.Antialiasing = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds one labelled point to the collection. Its ByRef parameters are only read, so the
    ''' caller's variables, such as CostoFinal, are left unchanged.
    ''' </summary>
    Public Sub CreatePiePoint(ByVal pPointCollection As XtremeChartControl.ChartSeriesPointCollection, ByRef vArg As String, ByRef nValue As Object)
        Dim point As XtremeChartControl.ChartSeriesPoint
        point = pPointCollection.Add(vArg, nValue)
    End Sub

    ''' <summary>
    ''' Draws side-by-side price and cost bars for each grid row, labelled by code or line.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ChartControl.Content.Series.Count > 0 Then
            ChartControl.Content.Series.DeleteAll()
            ChartControl.Content.Titles.DeleteAll()
        End If

        ChartControl.Content.Titles.Add("Relación precio/costo")
        ChartControl.Content.Legend.Visible = True
        ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFarOutside
        Dim s As XtremeChartControl.ChartSeries, DatX As String
        s = ChartControl.Content.Series.Add("Precio")
        DatX = ""
        ' The label column must exist in the current grid: CODIGO only after a per-product run,
        ' LINEA only after a per-line run. If neither radio is checked, DatX stays empty and the
        ' grid lookup throws.
        If radDiario.Checked = True Then
            DatX = "CODIGO"
        ElseIf radMensual.Checked = True Then
            DatX = "LINEA"
        End If

        ' One point per grid row; the Costo series below uses the same labels, so its bars pair up
        ' with these.
        For i As Integer = 0 To grid.Rows.Count - 1
            s.Points.Add(grid.Item(DatX, i).Value, grid.Item("PRECIO", i).Value)
        Next
        s = ChartControl.Content.Series.Add("Costo")
        For i As Integer = 0 To grid.Rows.Count - 1
            s.Points.Add(grid.Item(DatX, i).Value, grid.Item("COSTO", i).Value)
        Next
        ChartControl.Content.Series(0).Style = New XtremeChartControl.ChartBarSeriesStyle

        ChartControl.Content.Series(1).Style = New XtremeChartControl.ChartBarSeriesStyle

        ' Both series share the diagram of series 0, so axis titles are set once, with the X title
        ' naming the label column.
        Dim Diag As XtremeChartControl.ChartDiagram2D = ChartControl.Content.Series(0).Diagram
        Diag.AxisY.Title.Visible = True
        Diag.AxisY.Title.Text = "Importe"
        Diag.AxisX.Title.Visible = True
        Diag.AxisX.Title.Text = DatX
        Diag.AxisX.Label.Angle = 360

    End Sub

    ''' <summary>
    ''' Draws a ring chart of profit per product line; it reads the LINEA column, which exists only
    ''' after a per-line run.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If ChartControl.Content.Series.Count > 0 Then
            ChartControl.Content.Series.DeleteAll()
            ChartControl.Content.Titles.DeleteAll()
        End If

        ChartControl.Content.Titles.Add("Utilidad por línea")
        ChartControl.Content.Legend.Visible = True
        ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendNearOutside

        Dim s As XtremeChartControl.ChartSeries
        s = ChartControl.Content.Series.Add("Utilidad por línea")
        Dim i As Integer
        For i = 0 To grid.Rows.Count - 1
            CreatePiePoint(s.Points, grid.Item("LINEA", i).Value, grid.Item("UTILIDAD", i).Value)
        Next i

        Dim style As XtremeChartControl.ChartPieSeriesStyle = New XtremeChartControl.ChartPieSeriesStyle
        ChartControl.Content.Series(0).Style = style

        style.Label.Format.Pattern = "%g M"
        style.Rotation = 90
        ' A 60 % hole turns the pie into a ring.
        style.HolePercent = 60

    End Sub

    ''' <summary>
    ''' Runs for the selection made during Load too, so the saved index is rewritten at startup as
    ''' well as on user changes.
    ''' </summary>
    Private Sub cmbAppearance_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAppearance.SelectedIndexChanged
        Me.AppearanceIndex = Me.cmbAppearance.SelectedIndex
        Me.ChartControl.Content.Appearance.SetAppearance(Me.AppearanceList(Me.AppearanceIndex))
        EscribirDatosIni(modGlobal.AppPath & "\Chart.ini", "DATOS", "APARIENCIA", Me.AppearanceIndex)
    End Sub
    Private Sub cmbPalette_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPalette.SelectedIndexChanged
        Me.PaletteIndex = Me.cmbPalette.SelectedIndex
        Me.ChartControl.Content.Appearance.SetPalette(Me.PaletteList(Me.PaletteIndex))
        EscribirDatosIni(modGlobal.AppPath & "\Chart.ini", "DATOS", "PALETA", Me.PaletteIndex)
    End Sub

    ''' <summary>
    ''' Draws cost and profit as stacked bars per row, labelled the same way as Button1_Click.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ChartControl.Content.Series.Count > 0 Then
            ChartControl.Content.Series.DeleteAll()
            ChartControl.Content.Titles.DeleteAll()
        End If
        ChartControl.Content.Titles.Add("% de relación de utilidad")
        ChartControl.Content.Legend.Visible = True
        ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFar
        Dim s As XtremeChartControl.ChartSeries, DatX As String
        s = ChartControl.Content.Series.Add("Costo")
        DatX = ""
        If radDiario.Checked = True Then
            DatX = "CODIGO"
        ElseIf radMensual.Checked = True Then
            DatX = "LINEA"
        End If

        For i As Integer = 0 To grid.Rows.Count - 1
            s.Points.Add(grid.Item(DatX, i).Value, grid.Item("COSTO", i).Value)
        Next
        s = ChartControl.Content.Series.Add("Utilidad")
        For i As Integer = 0 To grid.Rows.Count - 1
            s.Points.Add(grid.Item(DatX, i).Value, grid.Item("UTILIDAD", i).Value)
        Next

        ChartControl.Content.Series(0).Style = New XtremeChartControl.ChartStackedBarSeriesStyle

        ChartControl.Content.Series(1).Style = New XtremeChartControl.ChartStackedBarSeriesStyle

        ' A stack height of 100 scales each bar to 100 %, so cost 80 with profit 20 shows as 80 %
        ' and 20 % whatever the row's size.
        ChartControl.Content.Series(0).Style.StackHeight = 100
        ChartControl.Content.Series(1).Style.StackHeight = 100

        Dim Diag As XtremeChartControl.ChartDiagram2D = ChartControl.Content.Series(0).Diagram
        Diag.AxisY.Title.Visible = True
        Diag.AxisY.Title.Text = "% Utilidad"
        Diag.AxisX.Title.Visible = True
        Diag.AxisX.Title.Text = DatX
        Diag.AxisX.Label.Angle = 360

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()

    End Sub


    ''' <summary>
    ''' Copies the grid into a new Excel workbook, with headers in row 1 and one grid row per sheet
    ''' row from row 2 onward.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Cursor = Cursors.WaitCursor
        Dim MRedondeo As Boolean
        Dim dsDatos As New DataSet()
        ' Columns added by name alone are typed String, so every cell value is stored as text.
        dsDatos.Tables.Add()
        For i As Integer = 0 To grid.ColumnCount - 1
            dsDatos.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next i
        For j As Integer = 0 To grid.RowCount - 1
            Dim row As DataRow = dsDatos.Tables(0).NewRow()
            For z As Integer = 0 To grid.Columns.Count - 1
                row(z) = grid.Rows(j).Cells(z).Value
            Next
            dsDatos.Tables(0).Rows.Add(row)
        Next
        Dim excel As Microsoft.Office.Interop.Excel.Application
        ' Starts a new Excel process through COM interop, which requires Excel to be installed on
        ' the machine.
        excel = New Microsoft.Office.Interop.Excel.Application()

        Dim libro As Microsoft.Office.Interop.Excel.Workbook
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet
        libro = excel.Workbooks.Add

        hoja = CType(libro.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
        hoja.Name = "Catálogo"
        With dsDatos.Tables(0)
            Dim columna As Integer = 0
            Dim fila As Integer = 0
            For Each col As DataColumn In .Columns
                columna = columna + 1
                excel.Cells(1, columna) = col.ColumnName
                ' Formats column A as text ("@"), which matches CODIGO because it is the first
                ' column of the per-product query; this keeps codes such as leading-zero numbers
                ' as they are.
                If col.ColumnName = "CODIGO" Then
                    Dim Letra As String = "A"
                    excel.Columns(Letra & ":" & Letra, System.Reflection.Missing.Value).Select()
                    excel.Selection.NumberFormat = "@"
                End If
            Next

            For Each row As DataRow In .Rows
                fila += 1
                columna = 0
                For Each col As DataColumn In .Columns
                    columna += 1
                    ' The fila + 1 offset leaves row 1 for the headers.
                    excel.Cells(fila + 1, columna) = row(col.ColumnName)
                Next
            Next
        End With
        hoja.Columns.AutoFit()

        MRedondeo = False
        Try
        Catch ex As Exception
            MRedondeo = False
        End Try
        ' Excel is made visible with the workbook unsaved; saving or closing it is left to the
        ' user.
        excel.Visible = True
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The second date range is shown only while the comparison box is checked.
    ''' </summary>
    Private Sub chkComparar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkComparar.CheckedChanged
        txtFecha2Ini.Visible = chkComparar.Checked
        txtFecha2Fin.Visible = chkComparar.Checked
    End Sub
End Class
