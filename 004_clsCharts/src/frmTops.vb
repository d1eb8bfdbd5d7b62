' Lists the best-selling inventory items over a date range, ranked by pieces, sales or margin, in
' a grid, and totals cost, price and profit into text boxes, a margin label and a two-slice pie
' chart. btnMostrar_Click saves the row count, then calls Tops, which queries SQL Server, fills
' the grid and sets the class fields CostoFinal and Utilidad. The pie is built from those fields,
' so Tops must run before it. The appearance and palette combos are filled at load from fixed
' lists and saved indices, and each change is applied to the chart and written back to Chart.ini.
' Button4 copies the grid into a new Excel workbook.
Imports WeifenLuo.WinFormsUI.Docking
Public Class frmTops

    Dim CostoFinal As Double
    Dim Utilidad As Double
    Dim Cto As Double
    Dim Prec As Double
    Dim AppearanceList As Object
    Dim AppearanceIndex As Integer

    Dim PaletteList As Object
    Dim PaletteIndex As Integer

    ''' <summary>
    ''' Rebuilds today's date by padding day and month to two digits, cutting the year to two digits
    ''' and parsing the "dd/MM/yy" text with invariant culture, so day 5 becomes "05". The two-digit
    ''' year is resolved by that culture's rule.
    ''' </summary>
    Function DameFecha() As Date
        Dim d As Date = Date.Today
        Dim cDay As String = d.Day.ToString
        Dim cMonth As String = d.Month.ToString
        Dim cYear As String = d.Year.ToString
        cYear = cYear.Substring(2, 2)
        If cDay.Length = 1 Then cDay = "0" & cDay
        If cMonth.Length = 1 Then cMonth = "0" & cMonth
        Return Date.ParseExact(cDay & "/" & cMonth & "/" & cYear, "dd/MM/yy", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Both date boxes start at today, so the default range is a single day. Setting SelectedIndex
    ''' on the combos raises their SelectedIndexChanged handlers, which apply the saved style and
    ''' write the index back.
    ''' </summary>
    Private Sub frmListadoServicios_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()
        txtTops.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOPS", 100)

        AppearanceList = New Object() {"Nature", "Black", "Gray"}
        AppearanceIndex = CInt(ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "APARIENCIA", 0))

        PaletteList = New Object() {"Victorian", "Vibrant Pastel", "Vibrant", "Tropical", "Summer", "Spring Time", "Rainbow", "Purple", "Primary Colors", _
                                     "Postmodern", "Photodesign", "Pastel", "Office", "Orange Green", "Nature", "Natural", "Impresionism", _
                                     "Illustration", "Harvest", "Green Brown", "Green Blue", "Green", "Gray", "Four Color", "Fire", "Earth Tone", _
                                     "Danville", "Caribbean", "Cappuccino", "Blue Gray", "Blue"}
        PaletteIndex = CInt(ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "PALETA", 9))
        ' The bound 30 matches the 31 palette names, and the saved PALETA index must fall in 0..30
        ' (APARIENCIA in 0..2), or SelectedIndex throws ArgumentOutOfRangeException.
        For i = 0 To 30
            Me.cmbPalette.Items.Add(PaletteList(i).ToString())
        Next i

        Me.cmbPalette.SelectedIndex = PaletteIndex

        For i = 0 To 2
            Me.cmbAppearance.Items.Add(AppearanceList(i).ToString())
        Next
        Me.cmbAppearance.SelectedIndex = AppearanceIndex

        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
    End Sub

    ''' <summary>
    ''' ACTIVOS wins over PAGADOS. When both are false the result is empty, and Tops then puts "1 =
    ''' 1" in the HAVING clause, which filters no status.
    ''' </summary>
    Private Function DameStatus() As String
        Dim Activos As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", False))
        Dim Pagados As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False))
        Dim status As String = ""
        If Activos Then
            status = " IN ('A','F')"
        Else
            If Pagados Then
                status = " IN ('P','F')"
            End If
        End If
        Return status
    End Function

    ''' <summary>
    ''' Fills the grid and the totals used by the pie and the text boxes, then reuses the class
    ''' fields CostoFinal and Utilidad so btnMostrar_Click can read them afterwards.
    ''' </summary>
    Private Sub Tops()
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        Dim status As String = DameStatus()
        Dim Condicion As String = ""

        ' yyyyMMdd text is compared with CABEZAS.FECHA through BETWEEN, which includes both end
        ' dates.
        Dim Fi As String = Format(txtFechaIni.Fecha, "yyyyMMdd")
        Dim Ff As String = Format(txtFechaFin.Fecha, "yyyyMMdd")

        ' The checked radio button picks the column the SQL sorts on in descending order.
        If radPiezas.Checked Then
            Condicion = " CANTIDAD"
        ElseIf radVentas.Checked Then
            Condicion = " PRECIO"
        ElseIf radMargen.Checked Then
            Condicion = " UTILIDAD"
        End If

        ' Val then Int truncates the count, so "12.7" gives TOP 12. The rows are grouped by
        ' IEPS_PORC, IVA_PORC and STATUS as well, so one CODIGO can yield several rows. STATUS is
        ' filtered in HAVING because it is one of the grouped columns.
        Dim msql As String = "SELECT TOP " & CStr(Int(Val(txtTops.Texto))) & " dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, SUM(dbo.PARTIDAS.CANTIDAD) AS CANTIDAD, " &
                                                                            "  SUM(dbo.PARTIDAS.COSTO*CANTIDAD) AS COSTO, SUM(dbo.PARTIDAS.PRECIO_CON_DESC*CANTIDAD) AS PRECIO, " &
                                                                            "  SUM(PARTIDAS.PRECIO_POLITICA*CANTIDAD) - SUM(dbo.PARTIDAS.COSTO*CANTIDAD) AS UTILIDAD " &
                                                                            "  FROM   dbo.INVENTARIO INNER JOIN " &
                                                                            "  dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " &
                                                                            " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " &
                                                                            " WHERE dbo.CABEZAS.FECHA BETWEEN '" & Fi & "' and '" & Ff & "'" &
                                                                            "GROUP BY dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.IEPS_PORC, dbo.PARTIDAS.IVA_PORC,  " &
                                                                            " dbo.CABEZAS.STATUS HAVING " & If(status = "", "1 = 1", "dbo.CABEZAS.STATUS  " & status) & "" &
                                                                            "  AND dbo.INVENTARIO.CODIGO <> 'DESC' ORDER BY " & Condicion & " DESC"

        Dim mconSQL As New SqlClient.SqlConnection
        Dim cnn As New clsConexiones.clsConexiones

        cnn.Conexion(mconSQL)

        Dim dtr As DataRow
        Dim dtsDatos As New DataTable

        dtsDatos = cnn.LeerSQL(msql, mconSQL)
        grid.DataSource = dtsDatos
        grid.Refresh()
        ' The rows are already in dtsDatos, so the connection is closed before the grid is
        ' post-processed.
        mconSQL.Close()

        ' The column is added after the first binding, and the table is bound again (its view, a new source) so the grid
        ' creates a "%UTIL" column.
        Dim Col As New DataColumn("%UTIL")
        Col.DataType = System.Type.GetType("System.Double")
        Col.DefaultValue = 0
        dtsDatos.Columns.Add(Col)
        grid.DataSource = dtsDatos.DefaultView
        grid.Refresh()
        grid.Columns.Item("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns.Item("COSTO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns.Item("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns.Item("UTILIDAD").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("UTILIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns.Item("%UTIL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("%UTIL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        CostoFinal = 0

        ' The totals are reset on every run because the class fields keep the values from the
        ' previous click.
        Utilidad = 0
        CostoFinal = 0
        Dim Util As Double
        Dim i As Integer = 0
        Dim PrecTotal As Double = 0
        ' i is the grid row that matches the current table row, which holds while the unsorted
        ' DefaultView keeps table order. The SQL UTILIDAD, based on PRECIO_POLITICA, is
        ' overwritten with PRECIO minus COSTO. With cost 80 and price 100 the cell shows 20.
        For Each dtr In dtsDatos.Rows
            Cto = CDbl(dtr("COSTO"))
            Prec = CDbl(dtr("PRECIO"))
            Util = (Prec - Cto)
            grid.Item("UTILIDAD", i).Value = Util
            Utilidad = Utilidad + Util
            CostoFinal = CostoFinal + Cto
            PrecTotal = PrecTotal + Prec
            ' Markup is measured on cost, so 80 and 100 give 25. A zero cost gives 0.
            Dim iUtil As Double = If(Cto = 0, 0, (Prec - Cto) / Cto)
            ' Writing to a cell of the bound grid also stores the value in the row of the
            ' DataTable behind it.
            grid.Item(grid.Columns.Item("%UTIL").Index, i).Value = (iUtil * 100)
            i = i + 1
        Next
        txtCosto.Valor = CostoFinal
        txtPrecio.Valor = PrecTotal
        txtUtilidad.Valor = Utilidad
        ' The margin is measured on price, not cost: totals of 100 price and 80 cost give 20.00,
        ' while the same row shows 25 in %UTIL.
        lblMargen.Text = Format((((PrecTotal - CostoFinal) / PrecTotal) * 100), "#,##0.00")
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Cursor = Cursors.WaitCursor

        ' Only a positive count is saved, so an empty or zero box keeps the last stored value.
        If Val(txtTops.Texto) > 0 Then EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOPS", Val(txtTops.Texto))
        Tops()

        ChartControl.Content.Legend.Visible = True
        ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFar
        ChartControl.Content.EnableMarkup = True

        ' Clearing old series keeps repeated clicks from stacking pies.
        If (ChartControl.Content.Series.Count > 0) Then
            ChartControl.Content.Series.DeleteAll()
        End If

        'Add Series to the first Chart
        Dim I As XtremeChartControl.ChartSeries

        ' There is one series with two points. Cost plus profit equals the total price, so the
        ' slices split the price into cost and profit.
        I = ChartControl.Content.Series.Add("Texas")
        CreatePiePoint(I.Points, "Costo", CostoFinal)
        CreatePiePoint(I.Points, "Utilidad", Utilidad)

        ' Fijando el estilo del diagrama y algunas opciones
        Dim PieStyle1 As XtremeChartControl.ChartPieSeriesStyle
        PieStyle1 = New XtremeChartControl.ChartPieSeriesStyle
        ' Series(0) is the series just added, since DeleteAll cleared the earlier ones. The style
        ' object is changed after it is assigned, and those changes still reach the chart.
        ChartControl.Content.Series(0).Style = PieStyle1

        'Mostrando valores %.3f
        PieStyle1.Label.Format.Pattern = "%.3f M"

        ' Rotación inicial en grados
        PieStyle1.Rotation = 30

        'Muestra la etqueta de la serie
        PieStyle1.Label.Visible = True

        'Sin Antialiasing
        PieStyle1.Label.Antialiasing = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds a point with a label and a value to the given series. The point that the call returns
    ''' is not used.
    ''' </summary>
    Sub CreatePiePoint(ByVal pPointCollection As XtremeChartControl.ChartSeriesPointCollection, ByRef vArg As String, ByRef nValue As Double)
        Dim I As XtremeChartControl.ChartSeriesPoint

        I = pPointCollection.Add(vArg, nValue)
    End Sub

    ''' <summary>
    ''' The new index is applied to the chart at once and saved to Chart.ini. This also runs during
    ''' Load when the saved index is selected.
    ''' </summary>
    Private Sub cmbAppearance_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAppearance.SelectedIndexChanged
        Dim idx As Integer = cmbAppearance.SelectedIndex
        AppearanceIndex = idx
        ChartControl.Content.Appearance.SetAppearance(AppearanceList(AppearanceIndex))
        EscribirDatosIni(AppPath() & "\Chart.ini", "DATOS", "APARIENCIA", idx)
    End Sub

    Private Sub cmbPalette_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPalette.SelectedIndexChanged
        Dim idx As Int16 = cmbPalette.SelectedIndex
        PaletteIndex = idx
        ChartControl.Content.Appearance.SetPalette(PaletteList(PaletteIndex))
        EscribirDatosIni(AppPath() & "\Chart.ini", "DATOS", "PALETA", idx)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Copies the grid into an untyped DataSet by header text, then writes it into a new Excel
    ''' workbook through interop.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Me.Cursor = Cursors.WaitCursor

        Dim band As Boolean

        Dim ds As New DataSet
        Dim cx, cy As Integer

        ds.Tables.Add()
        For cx = 0 To grid.ColumnCount - 1
            ds.Tables(0).Columns.Add(grid.Columns(cx).HeaderText)
        Next
        Dim f As DataRow
        For cy = 0 To grid.RowCount - 1
            f = ds.Tables(0).NewRow
            For cx = 0 To grid.Columns.Count - 1
                f(cx) = grid.Rows(cy).Cells(cx).Value
            Next
            ds.Tables(0).Rows.Add(f)
        Next

        ' Excel is created as the interop Application type.
        Dim xlApp As Microsoft.Office.Interop.Excel.Application

        xlApp = New Microsoft.Office.Interop.Excel.Application

        '' Creando el libro
        Dim xlWB As Microsoft.Office.Interop.Excel.Workbook = xlApp.Workbooks.Add()

        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        oSheet = CType(xlWB.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
        oSheet.Name = "Catálogo"

        Dim letraColumna As String
        Dim dt As Data.DataTable
        dt = ds.Tables(0)
        Dim f1 As DataRow
        Dim columnIndex As Integer = 0
        Dim rowIndex As Integer = 0
        ' Headers go to row 1 and data starts in row 2, since rowIndex + 1 is used. Column A is
        ' set to text format because CODIGO is the first column the query returns, so codes with
        ' leading zeros stay as typed. The match works on HeaderText, which defaults to the column
        ' name.
        For Each c As DataColumn In dt.Columns
            columnIndex = columnIndex + 1
            xlApp.Cells(1, columnIndex) = c.ColumnName
            If c.ColumnName = "CODIGO" Then
                letraColumna = "A"
                xlApp.Columns(letraColumna & ":" & letraColumna).Select()
                xlApp.Selection.NumberFormat = "@"
            End If
        Next
        For Each f1 In dt.Rows
            rowIndex = rowIndex + 1
            columnIndex = 0
            For Each dc As DataColumn In dt.Columns
                columnIndex = columnIndex + 1
                ' Each value is written into its own cell through interop.
                xlApp.Cells(rowIndex + 1, columnIndex) = f1(dc.ColumnName)
            Next
        Next

        oSheet.Columns.AutoFit()

        band = False

        Try

        Catch ex As Exception
            band = False
        End Try

        ' The workbook is only shown, not saved; the user saves it from Excel.
        xlApp.Visible = True

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs on the control's own txtGotFocus event.
    ''' </summary>
    Private Sub txtTops_txtGotFocus() Handles txtTops.txtGotFocus
        ' The value is saved when the box gains focus or the report runs, and only when above 0.
        If Val(txtTops.Texto) > 0 Then EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOPS", Val(txtTops.Texto))
    End Sub
End Class
