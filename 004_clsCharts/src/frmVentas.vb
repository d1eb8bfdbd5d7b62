' Shows daily sales from the CABEZAS table for a date range, optionally for one user, in a grid
' and in an Xtreme chart. Load fills the user list from USUARIOS and restores the chart appearance
' and palette indexes saved in Chart.ini. Changing either combo applies the choice to the chart
' and writes it back to Chart.ini. btnMostrar must run first: it queries the database and fills
' the grid. The three chart buttons and the Excel export read only the grid's FECHA and TOTAL
' columns, so they show whatever the last query returned.
Imports ClassLibrary1
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class frmVentas
    
    Private Tipo As Integer
    ''' <summary>
    ''' List of the three appearance names. AppearanceIndex is a position in it, mirrors
    ''' cmbAppearance and is stored under APARIENCIA in Chart.ini, so it must stay between 0 and 2.
    ''' </summary>
    Private AppearanceList As Object
    Private AppearanceIndex As Integer
    ''' <summary>
    ''' List of the 31 palette names. PaletteIndex is a position in it and is stored under PALETA in
    ''' Chart.ini, so it must stay between 0 and 30.
    ''' </summary>
    Private PaletteList As Object
    Private PaletteIndex As Integer
    ''' <summary>
    ''' Builds today as a two-digit "dd/MM/yy" string, e.g. day 5 of month 3 gives "05/03/yy". The
    ''' Date returned is today itself, so it does not depend on the current culture's
    ''' date order.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim dia, mes, ano, fecha As String
        Dim hoy As DateTime = Date.Today
        dia = hoy.Day.ToString
        mes = hoy.Month.ToString
        ano = hoy.Year.ToString
        ano = ano.Substring(2, 2)
        If dia.Length = 1 Then dia = "0" & dia
        If mes.Length = 1 Then mes = "0" & mes
        Return hoy
    End Function
    Private Sub frmListadoServicios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both ends start on today, so the default range is a single day.
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()
        Dim cn As New clsConexiones.clsConexiones
        Dim con As New SqlConnection
        ' The connection goes through cn.Conexion before LeerSQL uses it, and it is closed once
        ' the user names have been read.
        cn.Conexion(con)
        Dim Dr As DataRow
        Dim Tabla As New DataTable
        Tabla = cn.LeerSQL("SELECT LOGIN FROM USUARIOS ORDER BY LOGIN", con)
        con.Close()
        ' The empty item at index 0 means "all users". btnMostrar adds a user filter only when
        ' SelectedIndex is above 0.
        cboUsuario.Items.Add("")
        cboUsuario.SelectedIndex = 0
        For Each Dr In Tabla.Rows
            cboUsuario.Items.Add(Dr(0))
        Next

        AppearanceList = New Object() {"Nature", "Black", "Gray"}
        ' Reads key APARIENCIA in section DATOS of Chart.ini beside the application, with 0 passed
        ' as the fourth argument. The result is used directly as an index into AppearanceList.
        AppearanceIndex = CType(ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "APARIENCIA", 0), Integer)

        PaletteList = New Object() {"Victorian", "Vibrant Pastel", "Vibrant", "Tropical", "Summer", "Spring Time", _
             "Rainbow", "Purple", "Primary Colors", "Postmodern", "Photodesign", "Pastel", "Office", "Orange Green", _
             "Nature", "Natural", "Impresionism", "Illustration", "Harvest", "Green Brown", "Green Blue", "Green", _
            "Gray", "Four Color", "Fire", "Earth Tone", "Danville", "Caribbean", "Cappuccino", "Blue Gray", "Blue"}
        ' Same lookup for key PALETA, with 9 passed as the fourth argument, for an index into
        ' PaletteList.
        PaletteIndex = CType(ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "PALETA", 9), Integer)

        Dim i As Integer
        ' The upper bound 30 matches the 31 names in PaletteList. Adding or removing a palette
        ' means changing both.
        For i = 0 To 30
            cmbPalette.Items.Add(PaletteList(i).ToString())
        Next i
        cmbPalette.SelectedIndex = PaletteIndex

        Dim j As Integer
        For j = 0 To 2
            cmbAppearance.Items.Add(AppearanceList(j).ToString())
        Next j
        cmbAppearance.SelectedIndex = AppearanceIndex

        grid.RowsDefaultCellStyle.BackColor = Color.White
        ' White and light-green rows alternate so the daily rows are easier to follow.
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
    End Sub
    ''' <summary>
    ''' Builds the STATUS condition from Conf.ini. Activos wins when both flags are true, giving IN
    ''' ('A','F'). Pagados alone gives IN ('P','F'). With neither flag set it returns an empty
    ''' string, which the caller replaces.
    ''' </summary>
    Private Function DameStatus() As String
        Dim Activos As Boolean = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", False), Boolean)
        Dim Pagados As Boolean = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False), Boolean)
        Dim sStatus As String = ""
        If Activos = True Then
            sStatus = " IN ('A','F')"
        ElseIf Pagados = True Then
            sStatus = " IN ('P','F')"
        End If
        Return sStatus
    End Function
    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Dim cn As New clsConexiones.clsConexiones
        Dim con As New SqlConnection
        cn.Conexion(con)
        Dim Dr As DataRow
        Dim Tabla As New DataTable
        Dim sStatus As String = DameStatus()
        ' With no status configured, the query falls back to the same IN ('A','F') condition that
        ' Activos gives.
        If sStatus = "" Then sStatus = " IN ('A','F')"
        ' The yyyyMMdd form is compared as a string literal in BETWEEN. SQL Server reads that form
        ' the same way under any language or date-format setting.
        Dim sFecha1 As String = Format(txtFechaIni.Fecha, "yyyyMMdd")
        Dim sFecha2 As String = Format(txtFechaFin.Fecha, "yyyyMMdd")
        Dim cad As String = ""
        ' Apostrophes are doubled so the user name stays inside its SQL literal; for example,
        ' O'Neil becomes O''Neil.
        If Me.cboUsuario.SelectedIndex > 0 Then cad = " AND USUARIO='" & Replace(Me.cboUsuario.Text, "'", "''") & "' "
        Dim sSQL As String
        ' With radMonto checked, TOTAL is the SUM of amounts per day; otherwise it is the COUNT of
        ' IDs per day. The date range sits in HAVING on the grouping column FECHA, so it keeps the
        ' same days a WHERE condition would.
        If radMonto.Checked = True Then
            sSQL = "SELECT        TOP (100) PERCENT " & _
             "dbo.CABEZAS.FECHA, SUM(dbo.CABEZAS.TOTAL) AS TOTAL " & _
            "FROM   dbo.CABEZAS  " & _
            "WHERE   dbo.CABEZAS.STATUS" & sStatus & " " & cad & _
            " GROUP BY dbo.CABEZAS.FECHA " & _
            " HAVING    dbo.CABEZAS.FECHA BETWEEN '" & sFecha1 & "' AND '" & sFecha2 & "' " & _
            " ORDER BY dbo.CABEZAS.FECHA"
        Else
            sSQL = "SELECT        TOP (100) PERCENT " & _
             "dbo.CABEZAS.FECHA, COUNT(dbo.CABEZAS.ID) AS TOTAL " & _
            "FROM   dbo.CABEZAS  " & _
            "WHERE   dbo.CABEZAS.STATUS" & sStatus & " " & cad & _
            " GROUP BY dbo.CABEZAS.FECHA " & _
            " HAVING    dbo.CABEZAS.FECHA BETWEEN '" & sFecha1 & "' AND '" & sFecha2 & "' " & _
            " ORDER BY dbo.CABEZAS.FECHA"
        End If
        ' The query result goes to two tables: Tabla feeds the running sum below, and Tabla2 is
        ' bound to the grid.
        Tabla = cn.LeerSQL(sSQL, con)
        con.Close()
        Dim Tabla2 As New DataTable
        Tabla2 = cn.LeerSQL(sSQL, con)
        grid.DataSource = Tabla2
        grid.Refresh()
        ' The column formats apply to the columns the binding just generated, so they must come
        ' after DataSource is set.
        grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        grid.Columns("FECHA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dim dTemp As Double = 0
        ' Adds TOTAL over every day in the range. For example, days of 100 and 250.5 show 350.50
        ' in lblAcumulado.
        For Each Dr In Tabla.Rows
            dTemp = dTemp + Dr("TOTAL")
        Next
        lblAcumulado.Text = Format(dTemp, "#,##0.00")
        ' Series, diagrams and titles are cleared first so repeated clicks do not stack old charts
        ' on the new one.
        ChartControl.Content.Series.DeleteAll()
        Dim content As XtremeChartControl.ChartContent = ChartControl.Content

        content.Legend.Visible = True
        content.Legend.VerticalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFarOutside
        content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendCenter
        content.Legend.Direction = XtremeChartControl.ChartLegendDirection.xtpChartLegendLeftToRight

        content.Diagrams.DeleteAll()
        ChartControl.Content.Titles.DeleteAll()
        ChartControl.Content.Titles.Add("Comportamiento de las ventas")

        'Create a 2D diagram
        Dim diagram As XtremeChartControl.ChartDiagram2D = New XtremeChartControl.ChartDiagram2D
        content.Diagrams.Add(diagram)

        'Create and add two series
        Dim pSeries As XtremeChartControl.ChartSeries = content.Series.Add("Ventas diarias")
        pSeries.Style = New XtremeChartControl.ChartBarSeriesStyle

        ' Adds one bar per grid row, labelled with FECHA as dd/MMM/yy and valued by that day's
        ' TOTAL.
        For i = 0 To grid.Rows.Count - 1
            pSeries.Points.Add(Format(grid("FECHA", i).Value, "dd/MMM/yy"), grid("TOTAL", i).Value)
        Next
        pSeries.Diagram = diagram
        diagram.Rotated = False

        pSeries = content.Series.Add("Acumulado")
        pSeries.Style = New XtremeChartControl.ChartLineSeriesStyle
        Dim pLabel As XtremeChartControl.ChartPointSeriesLabel = pSeries.Style.Label
        pLabel.LineLength = 20
        pLabel.Angle = 70


        diagram.AxisX.Title.Visible = True
        diagram.AxisX.Title.Text = "Fecha"
        diagram.AxisY.Title.Visible = True
        diagram.AxisY.Title.Text = "Ventas"
    End Sub
    ''' <summary>
    ''' Adds one point with argument vArg and value nValue to the given collection. Button2_Click
    ''' calls it once per grid row.
    ''' </summary>
    Sub CreatePiePoint(ByVal pPointCollection As XtremeChartControl.ChartSeriesPointCollection, ByRef vArg As String, ByRef nValue As Object)
        Dim pPoint As XtremeChartControl.ChartSeriesPoint = pPointCollection.Add(vArg, nValue)
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Tipo = 0 Then
            Tipo = 1
        Else
            Tipo = 0
        End If
        
    End Sub
   
    ''' <summary>
    ''' Applies the chosen appearance name and saves its index, so the next Load restores it. This
    ''' also runs during Load when the index is first set.
    ''' </summary>
    Private Sub cmbAppearance_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAppearance.SelectedIndexChanged
        AppearanceIndex = cmbAppearance.SelectedIndex
        ChartControl.Content.Appearance.SetAppearance( _
            CStr(AppearanceList(AppearanceIndex)))
        EscribirDatosIni(AppPath() & "\Chart.ini", "DATOS", "APARIENCIA", CStr(AppearanceIndex))
    End Sub
    ''' <summary>
    ''' Applies the chosen palette name and saves its index under PALETA for the next Load.
    ''' </summary>
    Private Sub cmbPalette_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPalette.SelectedIndexChanged
        PaletteIndex = CType(cmbPalette.SelectedIndex, Short)
        ChartControl.Content.Appearance.SetPalette(CStr(PaletteList(PaletteIndex)))
        EscribirDatosIni(AppPath() & "\Chart.ini", "DATOS", "PALETA", CStr(PaletteIndex))
    End Sub
    ''' <summary>
    ''' Replaces the chart with a single line of the running total in thousands. For example, daily
    ''' totals of 1500 and 2500 give points 1.5 and 4.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer

        Dim content As XtremeChartControl.ChartContent = ChartControl.Content

        content.Legend.Visible = True
        content.Legend.VerticalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFarOutside
        content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendCenter
        content.Legend.Direction = XtremeChartControl.ChartLegendDirection.xtpChartLegendLeftToRight

        content.Diagrams.DeleteAll()
        ChartControl.Content.Titles.DeleteAll()
        ChartControl.Content.Titles.Add("Acumulado de ventas")
        ChartControl.Content.Series.DeleteAll()

        Dim pSeries As XtremeChartControl.ChartSeries = content.Series.Add("Ventas diarias")
        pSeries.Style = New XtremeChartControl.ChartBarSeriesStyle
        pSeries.Style = New XtremeChartControl.ChartLineSeriesStyle
        Dim pLabel As XtremeChartControl.ChartPointSeriesLabel = pSeries.Style.Label
        pLabel.LineLength = 20
        pLabel.Angle = 70

        Dim Acumulado As Double = 0
        For i = 0 To grid.Rows.Count - 1
            ' Values come from the grid, so they reflect the last btnMostrar query, whether
            ' amounts or counts.
            Acumulado += grid("TOTAL", i).Value
            pSeries.Points.Add(Format(grid("FECHA", i).Value, "dd/MMM/yy"), Acumulado / 1000)
        Next

    End Sub
    ''' <summary>
    ''' Replaces the chart with a pie of one slice per grid row: FECHA is the slice argument and
    ''' TOTAL its value.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer
        Dim content As XtremeChartControl.ChartContent = ChartControl.Content
        content.Legend.Visible = True
        content.Diagrams.DeleteAll()
        ChartControl.Content.Titles.DeleteAll()
        ChartControl.Content.Legend.Visible = True
        ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFar
        ChartControl.Content.EnableMarkup = True
        If ChartControl.Content.Series.Count > 0 Then
            ChartControl.Content.Series.DeleteAll()
        End If
        ChartControl.Content.Titles.Add("Detalle de ventas")
        ChartControl.Content.Legend.Visible = True

        Dim pSeries As XtremeChartControl.ChartSeries = ChartControl.Content.Series.Add("Texas")
        For i = 0 To grid.Rows.Count - 1
            ' The grid value for FECHA is passed to a String parameter, so each slice is labelled
            ' with that value's default text form rather than dd/MMM/yy.
            CreatePiePoint(pSeries.Points, grid("FECHA", i).Value, grid("TOTAL", i).Value)
        Next
        Dim pStyle As XtremeChartControl.ChartPieSeriesStyle = New XtremeChartControl.ChartPieSeriesStyle
        ' Index 0 is the series just added, because every earlier series was deleted above.
        ChartControl.Content.Series.Item(0).Style = pStyle
        ' Each slice label shows its value with three decimals followed by "M".
        pStyle.Label.Format.Pattern = "%.3f M"

        pStyle.Rotation = 30
        pStyle.Label.Visible = True
        pStyle.Label.Antialiasing = False
    End Sub
    ''' <summary>
    ''' Rebuilds the same bar chart as btnMostrar from the current grid without querying again. For
    ''' example, it restores the bars after the pie or running-total view.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer
        Dim content As XtremeChartControl.ChartContent = ChartControl.Content
        content.Legend.Visible = True
        content.Legend.VerticalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFarOutside
        content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendCenter
        content.Legend.Direction = XtremeChartControl.ChartLegendDirection.xtpChartLegendLeftToRight
        content.Diagrams.DeleteAll()
        ChartControl.Content.Series.DeleteAll()
        ChartControl.Content.Titles.DeleteAll()
        ChartControl.Content.Titles.Add("Comportamiento de las ventas")

        'Create a 2D diagram
        Dim diagram As XtremeChartControl.ChartDiagram2D = New XtremeChartControl.ChartDiagram2D
        content.Diagrams.Add(diagram)

        'Create and add two series
        Dim psR As XtremeChartControl.ChartSeries = content.Series.Add("Ventas diarias")
        psR.Style = New XtremeChartControl.ChartBarSeriesStyle

        For i = 0 To grid.Rows.Count - 1
            psR.Points.Add(Format(grid("FECHA", i).Value, "dd/MMM/yy"), grid("TOTAL", i).Value)
        Next
        psR.Diagram = diagram
        diagram.Rotated = False

        psR = content.Series.Add("Acumulado")
        psR.Style = New XtremeChartControl.ChartLineSeriesStyle
        Dim pLabel As XtremeChartControl.ChartPointSeriesLabel = psR.Style.Label
        pLabel.LineLength = 20
        pLabel.Angle = 70

        diagram.AxisX.Title.Visible = True
        diagram.AxisX.Title.Text = "Fecha"
        diagram.AxisY.Title.Visible = True
        diagram.AxisY.Title.Text = "Ventas"
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ds As New DataSet
        ' Copies the grid into a new DataTable whose column names are the grid header texts.
        ' Values are read cell by cell, by column position.
        ds.Tables.Add()
        For i = 0 To grid.ColumnCount - 1
            ds.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next
        For x = 0 To grid.RowCount - 1
            Dim dr As DataRow = ds.Tables(0).NewRow
            For y = 0 To grid.Columns.Count - 1
                dr(y) = grid.Rows(x).Cells(y).Value
            Next
            ds.Tables(0).Rows.Add(dr)
        Next

        Dim ObjetoExcel As Microsoft.Office.Interop.Excel.Application
        Dim libro As Microsoft.Office.Interop.Excel.Workbook
        Dim Hoja As Microsoft.Office.Interop.Excel.Worksheet

        ' Starts a new Excel instance and workbook through Office interop and renames its active
        ' sheet.
        ObjetoExcel = New Microsoft.Office.Interop.Excel.Application
        libro = ObjetoExcel.Workbooks.Add
        Hoja = CType(libro.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
        Hoja.Name = "Catálogo"
        Dim Tabla As DataTable = ds.Tables(0)
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0

        ' Headers go in row 1, one cell per column, counting from 1 as Excel cells do.
        For Each dc As DataColumn In Tabla.Columns
            i1 += 1
            ObjetoExcel.Cells(1, i1) = dc.ColumnName
            If dc.ColumnName = "CODIGO" Then
                Dim columnaCodigo As String
                columnaCodigo = "A"
                ObjetoExcel.Columns(columnaCodigo + ":" + columnaCodigo).Select()
                'Poner el formato del rango a ceros a la izquierda
                ObjetoExcel.Selection.NumberFormat = "@"
            End If
        Next

        ' The first data row lands in sheet row 2 because i2 is already 1 when i2 + 1 is computed.
        For Each dr As DataRow In Tabla.Rows
            i2 += 1
            i1 = 0
            For Each dc As DataColumn In Tabla.Columns
                i1 += 1
                ObjetoExcel.Cells(i2 + 1, i1) = dr(dc.ColumnName)
            Next
        Next
        Hoja.Columns.AutoFit()
        Dim ArchivoExportado As Boolean = False
        Try
        Catch ex As Exception
            ArchivoExportado = False
        End Try
        ' Excel is only made visible, not saved. The user keeps the open workbook and decides
        ' whether to save it.
        ObjetoExcel.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

End Class
