' Reports on point-of-sale sales for the chosen date range and status filter. It reads ticket
' headers (CABEZAS), their line items (PARTIDAS) and product data (INVENTARIO) and fills five
' grids: a ticket list, profit per product, the top N products, tickets per hour and tickets per
' amount range. Each button handler runs a query method and then a chart method. The chart method
' reads the grid the query just filled, so the query must run first. Every query concatenates the
' shared strStatus field set by DameStatus. Every chart method overwrites the same Charts\Data.xml
' file under the startup folder. The grid on the selected tab can be exported to Excel.
Imports System.IO
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Public Class frmAnalisisPOS
    ''' <summary>
    ''' Holds the IN clause last built by DameStatus. Each query method calls DameStatus before
    ''' building its SQL, because the field is concatenated directly after a STATUS column.
    ''' </summary>
    Private strStatus As String
    ''' <summary>
    ''' Inside the Utilidades loop this holds the current row's cost. After the loop it holds the
    ''' grand total cost, which GraficaUtilidadFinal writes to the chart.
    ''' </summary>
    Private Cto As Double
    ''' <summary>
    ''' Mirrors Cto for price: per-row inside the Utilidades loop, then the grand total of PRECIO
    ''' after it.
    ''' </summary>
    Private Prec As Double
    ''' <summary>
    ''' Running total of COSTO across all Utilidades rows. It is reset to 0 at the start of each
    ''' run, then copied into Cto.
    ''' </summary>
    Private CostoFinal As Double
    ''' <summary>
    ''' Total profit from the last Utilidades run; it is the same value shown in txtUtilidad.
    ''' </summary>
    Private UtilFinal As Double
    ''' <summary>
    ''' Chart layout selector. Pie writes a bare chart element, while Barras adds axis names and
    ''' number-format attributes to it.
    ''' </summary>
    Enum tipoGrafica
        Pie = 1
        Barras = 2
    End Enum

    ''' <summary>
    ''' Remember the layout last chosen for the hour and range charts. Rerunning those queries
    ''' therefore redraws in that layout, while the top-products chart always starts as Pie.
    ''' </summary>
    Dim TGraficaHora As tipoGrafica = tipoGrafica.Pie
    Dim TGraficaRangos As tipoGrafica = tipoGrafica.Pie
    ''' <summary>
    ''' Returns the status filter as an IN clause appended after a STATUS column. Activos wins when
    ''' both boxes are checked. When neither is checked, only invoiced (F) tickets match. The result is also kept in strStatus,
    ''' which the queries read directly.
    ''' </summary>
    Private Function DameStatus() As String
        If chkActivos.Checked = True Then
            strStatus = " IN ('A','F')"
        ElseIf chkPagados.Checked = True Then
            strStatus = " IN ('P','F')"
        Else
            strStatus = " IN ('F')"
        End If
        Return strStatus

    End Function
    ''' <summary>
    ''' Builds today's date as "dd/MM/yy" text; day 5 of month 3 becomes "05/03/" followed by the
    ''' last two digits of the year. The Date returned is today's date itself, so the current
    ''' culture plays no part.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim Fecha As Date
        Dim StrDiai As String
        Dim strMesi As String
        Dim strAnoi As String

        Fecha = Date.Today
        StrDiai = Fecha.Day.ToString
        strMesi = Fecha.Month.ToString
        strAnoi = Fecha.Year.ToString
        strAnoi = strAnoi.Substring(2, 2)
        If StrDiai.Length = 1 Then StrDiai = "0" & StrDiai
        If strMesi.Length = 1 Then strMesi = "0" & strMesi
        DameFecha = Fecha

    End Function
    Private Sub frmAnalisisPOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both date pickers start at today, so the first report covers one day. The status
        ' checkboxes come from the globals GloActivos and GloPagados. The 07:00–21:00 window feeds
        ' RangosHora.
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()
        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados
        txtHoraInicial.Hora = "07:00"
        txtHoraFinal.Hora = "21:00"

        ' The range grid's columns are created in code. AñadeRango and GraficaRangos look them up
        ' by the names INICIAL, FINAL, TICKETS and TOTAL, so renaming a column breaks both
        ' methods.
        With Me.gridRango


            Dim columnaRangoInicial As New DataGridViewTextBoxColumn()
            ' NullValue "0" displays empty cells as zero. The Double ValueType is what lets the
            ' numeric formats apply to these cells.
            columnaRangoInicial.DefaultCellStyle.NullValue = "0"
            columnaRangoInicial.HeaderText = "INICIAL"
            columnaRangoInicial.Name = "INICIAL"
            columnaRangoInicial.ValueType = System.Type.GetType("System.Double")
            columnaRangoInicial.DefaultCellStyle.Format = "C2"
            columnaRangoInicial.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add(columnaRangoInicial)

            Dim columnaRangoFinal As New DataGridViewTextBoxColumn()
            columnaRangoFinal.DefaultCellStyle.NullValue = "0"
            columnaRangoFinal.HeaderText = "FINAL"
            columnaRangoFinal.Name = "FINAL"
            columnaRangoFinal.ValueType = System.Type.GetType("System.Double")
            columnaRangoFinal.DefaultCellStyle.Format = "C2"
            columnaRangoFinal.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add(columnaRangoFinal)


            Dim columnaTickets As New DataGridViewTextBoxColumn()
            columnaTickets.DefaultCellStyle.NullValue = "0"
            columnaTickets.HeaderText = "TICKETS"
            columnaTickets.Name = "TICKETS"
            columnaTickets.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columnaTickets)

            Dim columnaTotal As New DataGridViewTextBoxColumn()
            columnaTotal.DefaultCellStyle.NullValue = "0"
            columnaTotal.HeaderText = "TOTAL"
            columnaTotal.Name = "TOTAL"
            columnaTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columnaTotal)

            ' TOTAL gets thousands separators and two decimals, with no currency symbol unlike the
            ' two bound columns above.
            .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With

        ' CODIGO and DESCRIPCION are plain text columns. The numeric columns that follow are
        ' filled cell by cell in Utilidades and looked up there by these exact names.
        With Me.gridUtilidad
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
           
            Dim columnaCantidad As New DataGridViewTextBoxColumn()
            columnaCantidad.DefaultCellStyle.NullValue = "0"
            columnaCantidad.HeaderText = "CANTIDAD"
            columnaCantidad.Name = "CANTIDAD"
            columnaCantidad.ValueType = System.Type.GetType("System.Double")
            columnaCantidad.DefaultCellStyle.Format = "#,##0.00"
            columnaCantidad.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add(columnaCantidad)

            Dim columnaCosto As New DataGridViewTextBoxColumn()
            columnaCosto.DefaultCellStyle.NullValue = "0"
            columnaCosto.HeaderText = "COSTO"
            columnaCosto.Name = "COSTO"
            columnaCosto.ValueType = System.Type.GetType("System.Double")
            columnaCosto.DefaultCellStyle.Format = "#,##0.00"
            columnaCosto.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add(columnaCosto)

            Dim columnaPrecio As New DataGridViewTextBoxColumn()
            columnaPrecio.DefaultCellStyle.NullValue = "0"
            columnaPrecio.HeaderText = "PRECIO"
            columnaPrecio.Name = "PRECIO"
            columnaPrecio.ValueType = System.Type.GetType("System.Double")
            columnaPrecio.DefaultCellStyle.Format = "#,##0.00"
            columnaPrecio.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add(columnaPrecio)


            Dim columnaUtil As New DataGridViewTextBoxColumn()
            columnaUtil.DefaultCellStyle.NullValue = "0"
            columnaUtil.HeaderText = "UTILIDAD"
            columnaUtil.Name = "UTILIDAD"
            columnaUtil.ValueType = System.Type.GetType("System.Double")
            columnaUtil.DefaultCellStyle.Format = "#,##0.00"
            columnaUtil.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add(columnaUtil)

            Dim columnaPorcUtil As New DataGridViewTextBoxColumn()
            columnaPorcUtil.DefaultCellStyle.NullValue = "0"
            columnaPorcUtil.HeaderText = "%UTIL"
            columnaPorcUtil.Name = "%UTIL"
            columnaPorcUtil.ValueType = System.Type.GetType("System.Double")
            columnaPorcUtil.DefaultCellStyle.Format = "#,##0.00"
            columnaPorcUtil.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add(columnaPorcUtil)


            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            .Columns("UTILIDAD").DefaultCellStyle.Format = "#,##0.00"
            .Columns("UTILIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        End With


        ' INICIAL and FINAL are plain text columns because RangosHora puts both times like "7:00"
        ' and the words "anteriores"/"posteriores" into them.
        With Me.gridHora
            .Columns.Add("INICIAL", "INICIAL")
            .Columns.Add("FINAL", "FINAL")

            Dim columnaTickets As New DataGridViewTextBoxColumn()
            columnaTickets.DefaultCellStyle.NullValue = "0"
            columnaTickets.HeaderText = "TICKETS"
            columnaTickets.Name = "TICKETS"
            columnaTickets.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columnaTickets)

            Dim columnaTotal As New DataGridViewTextBoxColumn()
            columnaTotal.DefaultCellStyle.NullValue = "0"
            columnaTotal.HeaderText = "TOTAL"
            columnaTotal.Name = "TOTAL"
            columnaTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columnaTotal)

            .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With



    End Sub


    ''' <summary>
    ''' The wait cursor covers the whole query. Ventas catches its own errors, so the cursor is
    ''' always restored here.
    ''' </summary>
    Private Sub btnVentas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVentas.Click
        Me.Cursor = Cursors.WaitCursor
        Ventas()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Ventas()
        GridVentas.RowsDefaultCellStyle.BackColor = Color.White
        GridVentas.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        Dim objConexion As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim dt As DataTable
        Dim FechaIni As String
        Dim FechaFin As String
        Dim StrSQL As String

        strStatus = DameStatus()
        Try
            ' yyyyMMdd literals are read the same by SQL Server whatever its language setting.
            ' BETWEEN includes both end values.
            FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
            FechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")
            ' Returns one row per ticket header, ordered by ID. SUBTOTAL_DESP_DESC is aliased to
            ' SUBTOTAL so the formatting lines below can find the column by that name.
            StrSQL = "SELECT STATUS, REFERENCIA, SUBTOTAL_DESP_DESC AS SUBTOTAL, IEPS, IVA, TOTAL  " & _
                "FROM  dbo.CABEZAS WHERE CABEZAS.FECHA " & _
                "BETWEEN '" + FechaIni + "' AND '" + FechaFin + "' AND CABEZAS.STATUS" + _
                strStatus + " ORDER BY ID"

            objConexion = New clsConexiones.clsConexiones
            cnn = New SqlClient.SqlConnection

            ' Conexion prepares cnn and LeerSQL runs the query on it; the Finally block closes the
            ' connection whether or not the read succeeds.
            objConexion.Conexion(cnn)
            dt = New DataTable
            dt = objConexion.LeerSQL(StrSQL, cnn)
            GridVentas.DataSource = dt

            GridVentas.Refresh()

            ' These formats are set after binding because the grid's columns are generated from
            ' the DataTable only when DataSource is assigned.
            GridVentas.Columns("SUBTOTAL").DefaultCellStyle.Format = "#,##0.00"
            GridVentas.Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GridVentas.Columns("IEPS").DefaultCellStyle.Format = "#,##0.00"
            GridVentas.Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GridVentas.Columns("IVA").DefaultCellStyle.Format = "#,##0.00"
            GridVentas.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GridVentas.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            GridVentas.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Dim i As Integer
            Dim Total As Double = 0

            ' Sums TOTAL over the grid rows rather than the DataTable. For example, tickets of
            ' 100, 50.50 and 20 give 170.50, and the average below is 170.50 / 3 = 56.83.
            For i = 0 To GridVentas.Rows.Count - 1
                Total += GridVentas.Item(GridVentas.Columns("TOTAL").Index, i).Value
            Next

            txtVentaTotal.Valor = Total

            txtNumeroTickets.Valor = GridVentas.Rows.Count
            txtPromedioTicket.Valor = txtVentaTotal.Valor / txtNumeroTickets.Valor


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If cnn IsNot Nothing Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Utilidades leaves the grand totals in Prec and Cto, and those totals become the two slices
    ''' of the chart.
    ''' </summary>
    Private Sub btnUtilidades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUtilidades.Click
        Me.Cursor = Cursors.WaitCursor
        Utilidades()
        GraficaUtilidadFinal(Prec, Cto)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills gridUtilidad with one row per grouped product line, computes each row's profit and
    ''' margin, and accumulates the totals that the chart and txtUtilidad use.
    ''' </summary>
    Private Sub Utilidades()

        Dim Utilidad As Double
        Dim PrecReg As Double
        gridUtilidad.RowsDefaultCellStyle.BackColor = Color.White
        gridUtilidad.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        Dim objConexion As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim dt As DataTable
        Dim FechaIni As String
        Dim FechaFin As String
        Dim StrSQL As String
        Dim row As DataRow
        Dim NumFila As Integer
        Dim porcentajeUtil As Double
        Dim TPrecio As Double

        strStatus = DameStatus()
        Try
            FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
            FechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")
            Dim Status As String = DameStatus()
            ' Cost and price are multiplied by quantity per line before summing. STATUS and both
            ' tax percentages are in GROUP BY, so HAVING can filter on STATUS. The same product
            ' can therefore appear on several rows; for example, one sold on both A and F tickets
            ' yields two rows. Lines with code 'DESC' are left out.
            StrSQL = "SELECT     TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, SUM(dbo.PARTIDAS.CANTIDAD) AS CANTIDAD," & _
            " SUM(dbo.PARTIDAS.COSTO*CANTIDAD) AS COSTO, " & _
            " SUM(dbo.PARTIDAS.PRECIO_POLITICA*CANTIDAD) AS PRECIO, " & _
            "dbo.PARTIDAS.IEPS_PORC, dbo.PARTIDAS.IVA_PORC" & _
            "  FROM  dbo.CABEZAS INNER JOIN" & _
                     " dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN" & _
                     " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO" & _
            " WHERE dbo.CABEZAS.FECHA BETWEEN '" + FechaIni + "' AND '" + FechaFin + "' " & _
            " GROUP BY dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.CABEZAS.STATUS, " & _
            " dbo.PARTIDAS.IEPS_PORC, dbo.PARTIDAS.IVA_PORC " & _
            " HAVING  dbo.CABEZAS.STATUS " + strStatus + _
            "  AND dbo.PARTIDAS.CODIGO <> 'DESC' " & _
            " ORDER BY dbo.INVENTARIO.DESCRIPCION"

            objConexion = New clsConexiones.clsConexiones
            cnn = New SqlClient.SqlConnection

            objConexion.Conexion(cnn)
            dt = New DataTable
            dt = objConexion.LeerSQL(StrSQL, cnn)

            ' Clearing first keeps a rerun from appending to the previous results.
            gridUtilidad.Rows.Clear()
            CostoFinal = 0
            Dim TprecEntero As Double = 0
            For Each row In dt.Rows
                gridUtilidad.Rows.Add(1)
                NumFila = Me.gridUtilidad.Rows.Count - 1
                gridUtilidad.Item(Me.gridUtilidad.Columns("CODIGO").Index, NumFila).Value = row("CODIGO")
                gridUtilidad.Item(Me.gridUtilidad.Columns("DESCRIPCION").Index, NumFila).Value = row("DESCRIPCION")
                gridUtilidad.Item(Me.gridUtilidad.Columns("CANTIDAD").Index, NumFila).Value = row("CANTIDAD")
                gridUtilidad.Item(Me.gridUtilidad.Columns("COSTO").Index, NumFila).Value = row("COSTO")
                PrecReg = row("PRECIO")
                gridUtilidad.Item(Me.gridUtilidad.Columns("PRECIO").Index, NumFila).Value = PrecReg
                ' Cost and price are read back from the cells just written, so these fields hold
                ' this row's values for the arithmetic below.
                Cto = gridUtilidad.Item(Me.gridUtilidad.Columns("COSTO").Index, NumFila).Value
                Prec = gridUtilidad.Item(Me.gridUtilidad.Columns("PRECIO").Index, NumFila).Value
                ' Profit is price minus cost. For example, cost 80 and price 100 give Utilidad 20,
                ' and %UTIL (100 − 80) / 80 × 100 = 25, a margin measured over cost rather than
                ' over price.
                Utilidad = PrecReg - Cto
                gridUtilidad.Item(Me.gridUtilidad.Columns("UTILIDAD").Index, NumFila).Value = Utilidad
                ' TPrecio accumulates profit, not price; TprecEntero accumulates price.
                TPrecio += Utilidad
                CostoFinal += Cto
                TprecEntero += Prec
                ' When Cto is 0 this Double division does not throw. It yields Infinity, or NaN
                ' when the price is also 0, and that value is stored in the cell.
                porcentajeUtil = (Prec - Cto) / Cto
                gridUtilidad.Item(Me.gridUtilidad.Columns("%UTIL").Index, NumFila).Value = porcentajeUtil * 100

            Next
            ' Overwrites the per-row values with grand totals. btnUtilidades_Click passes these
            ' totals to GraficaUtilidadFinal right after this method returns.
            Prec = TprecEntero
            Cto = CostoFinal
            gridUtilidad.Refresh()
            txtUtilidad.Valor = TPrecio
            UtilFinal = TPrecio

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If cnn IsNot Nothing Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes a two-slice chart of cost against profit taken from the Cto and Prec fields, which
    ''' hold the same values the caller passes in. For example, Prec 1000 and Cto 700 give Costo 700
    ''' and Utilidad 300. The numbers are concatenated with the current culture's formatting.
    ''' </summary>
    Private Sub GraficaUtilidadFinal(ByVal Precio As Double, ByVal Costo As Double)
        Dim rutaData As String = Application.StartupPath & "\Charts\Data.xml"
        Dim Tipo As IO.StreamWriter
        Dim strData As String = "<chart palette='4'>"
        strData += "<set label='Costo' value='" & Cto & "'/>"
        strData += "<set label='Utilidad' value='" & Prec - Cto & "'/>"
        strData += "</chart>"
        ' The StreamWriter creates or overwrites the file. This is outside any Try, so a missing
        ' Charts folder raises an exception to the button handler.
        Tipo = New IO.StreamWriter(rutaData)
        Tipo.WriteLine(strData)
        Tipo.Close()
    End Sub
    Private Sub btnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTop.Click
        ' Val returns 0 for empty or non-numeric text, so such input does nothing. "12.9" passes
        ' here, and Tops truncates it to 12.
        If Val(txtTops.Texto) = 0 Then

        Else
            Me.Cursor = Cursors.WaitCursor
            Tops()
            ' A fresh query always redraws as a pie; the two Tops chart buttons switch layout
            ' afterwards.
            GraficaTops(tipoGrafica.Pie)
            Me.Cursor = Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' Binds gridTop to the N best-selling products, ranked by the column matching the checked
    ''' radio button.
    ''' </summary>
    Private Sub Tops()
        gridTop.RowsDefaultCellStyle.BackColor = Color.White
        gridTop.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        Dim objConexion As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim dt As DataTable
        Dim FechaIni As String
        Dim FechaFin As String
        Dim StrSQL As String
        Dim Campo As String = ""
        Dim Status As String = DameStatus()
        FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")

        ' The sort column has to match an alias in the SELECT below: CANTIDAD, PRECIO or UTILIDAD.
        If radPiezas.Checked = True Then
            Campo = " CANTIDAD"
        ElseIf radVentas.Checked = True Then
            Campo = " PRECIO"
        ElseIf radMargen.Checked = True Then
            Campo = " UTILIDAD"
        End If

        ' TOP takes the truncated count, so "12.9" gives TOP 12. STATUS and both tax percentages
        ' are grouped, so TOP counts grouped rows, and one product can fill more than one place.
        ' UTILIDAD is the price sum minus the cost sum for each group.
        StrSQL = "SELECT TOP " & CStr(Fix(Val(txtTops.Texto))) & " dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, SUM(dbo.PARTIDAS.CANTIDAD) AS CANTIDAD, " & _
        "  SUM(dbo.PARTIDAS.COSTO*CANTIDAD) AS COSTO," & _
        " SUM(dbo.PARTIDAS.PRECIO_POLITICA*CANTIDAD) AS PRECIO, " & _
        " SUM(PARTIDAS.PRECIO_POLITICA*CANTIDAD) - SUM(dbo.PARTIDAS.COSTO*CANTIDAD) AS UTILIDAD " & _
        " FROM   dbo.INVENTARIO INNER JOIN " & _
        "  dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
        " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
        " WHERE dbo.CABEZAS.FECHA BETWEEN '" & FechaIni & "' and '" & FechaFin & "'" & _
        "GROUP BY dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.IEPS_PORC, dbo.PARTIDAS.IVA_PORC, " & _
        "  dbo.CABEZAS.STATUS HAVING dbo.CABEZAS.STATUS  " + _
           strStatus + _
           "  AND dbo.INVENTARIO.CODIGO <> 'DESC' ORDER BY " & Campo & " DESC"


        ' There is no Catch here. A query failure propagates to btnTop_Click after Finally has
        ' closed the connection.
        cnn = New SqlClient.SqlConnection
        objConexion = New clsConexiones.clsConexiones
        Try
        objConexion.Conexion(cnn)
        dt = New DataTable
        dt = objConexion.LeerSQL(StrSQL, cnn)
        gridTop.DataSource = dt

        gridTop.Refresh()
        gridTop.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridTop.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridTop.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridTop.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridTop.Columns("UTILIDAD").DefaultCellStyle.Format = "#,##0.00"
        gridTop.Columns("UTILIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Finally
            cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds chart data from the rows already in gridTop. The value column follows the radio
    ''' button checked now, which may differ from the one used to sort the query.
    ''' </summary>
    Private Sub GraficaTops(TGrafica As tipoGrafica)
        Dim strData As String
        Dim rutaData As String = Application.StartupPath & "\Charts\Data.xml"
        If TGrafica = tipoGrafica.Pie Then
            strData = "<chart palette='4'>"

        Else
            strData = "<chart xAxisName='Ventas' yAxisName='Codigo' showValues='0' decimals='0' formatNumberScale='0' palette='4'>"
        End If
        Dim Tipo As IO.StreamWriter
        Dim i As Integer
        Dim Titulo As String
        
        With Me.gridTop
            For i = 0 To .Rows.Count - 1
                ' Rows with no CANTIDAD value add no chart entry.
                If gridTop.Item(Me.gridTop.Columns("CANTIDAD").Index, i).Value Is System.DBNull.Value Then

                Else
                    ' The label is the first ten characters of the description, escaped so that
                    ' quotes, ampersands or angle brackets cannot break the XML attribute.
                    Titulo = Mid(gridTop.Item(Me.gridTop.Columns("DESCRIPCION").Index, i).Value, 1, 10)
                    Titulo = System.Security.SecurityElement.Escape(Titulo)
                    If radPiezas.Checked = True Then
                        strData += "<set label='" & Titulo & "' value='" & gridTop.Item(Me.gridTop.Columns("CANTIDAD").Index, i).Value & "'/>"
                    ElseIf radVentas.Checked = True Then
                        strData += "<set label='" & Titulo & "' value='" & gridTop.Item(Me.gridTop.Columns("PRECIO").Index, i).Value & "'/>"
                    ElseIf radMargen.Checked = True Then
                        strData += "<set label='" & Titulo & "' value='" & gridTop.Item(Me.gridTop.Columns("UTILIDAD").Index, i).Value & "'/>"
                    End If
                End If

            Next
        End With
        strData += "</chart>"
        Tipo = New IO.StreamWriter(rutaData)
        Tipo.WriteLine(strData)
        Tipo.Close()

    End Sub

    ''' <summary>
    ''' The hour breakdown runs first because GraficaHora reads the gridHora rows it leaves behind.
    ''' </summary>
    Private Sub btnHora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHora.Click
        Me.Cursor = Cursors.WaitCursor
        RangosHora()
        GraficaHora()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Splits the tickets in the date range into three parts: before the start hour, one row per
    ''' hour inside the window, and from the end hour on. Each part runs its own COUNT/SUM query.
    ''' </summary>
    Private Sub RangosHora()
        gridHora.RowsDefaultCellStyle.BackColor = Color.White
        gridHora.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

        ' Called only to refresh strStatus, which the queries below concatenate.
        DameStatus()
        'Limpiar Grid


        Dim FechaInicial As String
        Dim FechaFinal As String
        Dim objConexion As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim dt As DataTable
        Dim StrSQL As String
        Dim HoraIni As Integer
        Dim HoraFin As Integer
        Dim HoraI As String
        Dim HoraF As String
        Dim Hora As Integer
        Dim HInicial As String
        Dim HFinal As String


        FechaInicial = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FechaFinal = Format(txtFechaFin.Fecha, "yyyyMMdd")

        gridHora.Rows.Clear()

        ' These times come as text such as "07:00"; Hour() below extracts just the hour number.
        HInicial = txtHoraInicial.Hora
        HFinal = txtHoraFinal.Hora
        StrSQL = ""


        objConexion = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection

        Try
        objConexion.Conexion(cnn)
        dt = New DataTable

        'Primera Fila
        HoraIni = Hour(HInicial)

        ' The "before" cutoff is the last minute of the previous hour. With a 07:00 start, Hour
        ' gives 7 and HoraF becomes "6:59", because Trim removes the leading space that Str adds
        ' to positive numbers.
        HoraF = Trim(Str(HoraIni - 1)) + ":59"

        ' COUNT without GROUP BY always returns exactly one row. With no matching tickets that row
        ' has 0 tickets and a NULL sum, which is why the DBNull check below substitutes 0.
        StrSQL = "SELECT     COUNT(TOTAL) AS TICKETS, SUM(TOTAL) AS TOTAL  " & _
                  "FROM CABEZAS  WHERE  (HORA <= '" & HoraF & "') " & _
                  "AND (FECHA BETWEEN '" & FechaInicial & "' AND '" & _
                  FechaFinal & "') AND (STATUS  " + strStatus + ")"

        dt = objConexion.LeerSQL(StrSQL, cnn)
        If dt.Rows.Count > 0 Then
            If dt(0)(1) Is System.DBNull.Value Then
                AñadeRangoHora("anteriores", HoraF, dt(0)(0), 0)
            Else
                AñadeRangoHora("anteriores", HoraF, dt(0)(0), dt(0)(1))
            End If

        End If

        'Segunda Fila
        HoraIni = Hour(HInicial)
        HoraFin = Hour(HFinal)
        ' One row per whole hour in the window. With 07:00 to 21:00 this gives 14 rows, from 7:00
        ' to 20:00, each counting HORA from "h:00" up to but not including "h+1:00".
        For Hora = HoraIni To HoraFin - 1

            HoraI = Trim(Str(Hora)) + ":00"
            HoraF = Trim(Str(Hora)) + ":59"

            StrSQL = "SELECT     COUNT(TOTAL) AS TICKETS, SUM(TOTAL) AS TOTAL  " & _
                           "FROM CABEZAS  WHERE  (HORA >=  '" & HoraI & "' AND HORA <'" & Trim(Str(Hora + 1)) + ":00" & _
                           "') AND (FECHA BETWEEN '" & FechaInicial & _
                           "' AND '" & FechaFinal & _
                           "') AND (STATUS  " + strStatus + ")"


            dt = objConexion.LeerSQL(StrSQL, cnn)
            If dt.Rows.Count > 0 Then
                If dt(0)(1) Is System.DBNull.Value Then
                    AñadeRangoHora(HoraI, HoraF, dt(0)(0), 0)
                Else
                    AñadeRangoHora(HoraI, HoraF, dt(0)(0), dt(0)(1))
                End If

            End If
        Next

        'Tercera Fila
        HoraF = Trim(CStr(HoraFin)) + ":00"
        ' The last row starts at the end hour itself. For 21:00 it counts HORA >= "21:00" and is
        ' labelled "posteriores", so it does not overlap the last hourly row, which stops before
        ' 21:00.
        StrSQL = "SELECT     COUNT(TOTAL) AS TICKETS, SUM(TOTAL) AS TOTAL  " & _
                    "FROM CABEZAS  WHERE  (HORA >=  '" & HoraF & _
                    "') AND (FECHA BETWEEN '" & FechaInicial & _
                     "' AND '" & FechaFinal & _
                     "') AND (STATUS  " + strStatus + ")"

        dt = objConexion.LeerSQL(StrSQL, cnn)
        If dt.Rows.Count > 0 Then

            If dt(0)(1) Is System.DBNull.Value Then
                AñadeRangoHora(HoraF, "posteriores", dt(0)(0), 0)
            Else
                HoraF = Trim(Str(HoraFin)) + ":00"
                AñadeRangoHora(HoraF, "posteriores", dt(0)(0), dt(0)(1))
            End If

        End If

        Finally
            ' Closing the connection in Finally covers all three queries. There is no Catch, so
            ' errors reach btnHora_Click.
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes gridHora to the chart file, labelling each entry by its INICIAL text. Rows whose
    ''' count or amount is 0 are skipped, and if neither radio button is checked the file holds an
    ''' empty chart.
    ''' </summary>
    Private Sub GraficaHora()
        Dim rutaData As String = Application.StartupPath & "\Charts\Data.xml"
        Dim i As Integer
        Dim strData As String
        Dim Tipo As IO.StreamWriter

        If TGraficaHora = tipoGrafica.Pie Then
            strData = "<chart palette='4'>"
        Else
            strData = "<chart xAxisName='Ventas' yAxisName='Codigo' showValues='0' decimals='0' formatNumberScale='0' palette='4'>"
        End If


        With Me.gridHora
            For i = 0 To gridHora.Rows.Count - 1
                If radTickets.Checked = True Then
                    If gridHora.Item(Me.gridHora.Columns("TICKETS").Index, i).Value > 0 Then
                        strData += "<set label='" & gridHora.Item(Me.gridHora.Columns("INICIAL").Index, i).Value & "' value='" & _
                         gridHora.Item(Me.gridHora.Columns("TICKETS").Index, i).Value & "'/>"
                    End If
                ElseIf radMontos.Checked = True Then
                    If gridHora.Item(Me.gridHora.Columns("TOTAL").Index, i).Value > 0 Then
                        strData += "<set label='" & gridHora.Item(Me.gridHora.Columns("INICIAL").Index, i).Value & "' value='" & _
                        gridHora.Item(Me.gridHora.Columns("TOTAL").Index, i).Value & "'/>"
                    End If

                End If

            Next
        End With
        strData += "</chart>"
        Tipo = New IO.StreamWriter(rutaData)
        Tipo.WriteLine(strData)
        Tipo.Close()

    End Sub
    ''' <summary>
    ''' Appends one row to gridHora. Cuantos is Double so the integer COUNT converts without a cast.
    ''' </summary>
    Private Sub AñadeRangoHora(ByVal Inicial As String, ByVal Final As String, ByVal Cuantos As Double, ByVal Monto As Double)
        Dim NumFila As Integer

        With Me.gridHora

            .Rows.Add(1)
            NumFila = Me.gridHora.Rows.Count - 1

            gridHora.Item(Me.gridHora.Columns("INICIAL").Index, NumFila).Value = Inicial
            gridHora.Item(Me.gridHora.Columns("FINAL").Index, NumFila).Value = Final
            gridHora.Item(Me.gridHora.Columns("TICKETS").Index, NumFila).Value = Cuantos
            gridHora.Item(Me.gridHora.Columns("TOTAL").Index, NumFila).Value = Monto

        End With
    End Sub
    ''' <summary>
    ''' The range breakdown runs first because GraficaRangos reads the gridRango rows it fills.
    ''' </summary>
    Private Sub btnRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRango.Click
        Me.Cursor = Cursors.WaitCursor
        Rangos()
        GraficaRangos()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Buckets the tickets in the date range by their TOTAL amount, using an optional bottom
    ''' bucket, fixed-width steps from the start value to the end value, and an open top bucket.
    ''' </summary>
    Private Sub Rangos()
        gridRango.RowsDefaultCellStyle.BackColor = Color.White
        gridRango.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

        DameStatus()
        'Limpiar Grid


        Dim FechaInicial As String
        Dim FechaFinal As String
        Dim objConexion As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim dt As DataTable
        Dim StrSQL As String
        Dim RangoInicial As Double, RangoFinal As Double, RangoI As Double, RIni As Integer, RFin As Double
        Dim Incremento As Double
        Dim Suma As Double


        FechaInicial = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FechaFinal = Format(txtFechaFin.Fecha, "yyyyMMdd")

        gridRango.Rows.Clear()

        RangoInicial = txtRangoInicial.Valor
        RangoFinal = txtRangoFinal.Valor
        Incremento = txtIncremento.Valor
        ' CInt rounds, so any increment that rounds to zero, such as 0.4 or 0.5, is rejected here.
        If CInt(Incremento) = 0 Then
            MsgBox("El incremento debe ser distinto de cero.")
            Exit Sub
        End If
        StrSQL = ""

        'Primera Fila

        objConexion = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection

        Try
        objConexion.Conexion(cnn)
        dt = New DataTable

        ' The bottom bucket exists only when the start is above 1. With a start of 100 it counts
        ' TOTAL <= 100 under the label 0 to 99. The start then moves to 101, so the first step's
        ' query (TOTAL > 100) continues right after it.
        If RangoInicial > 1 Then
            StrSQL = "SELECT     COUNT(TOTAL) AS TOTAL, SUM(TOTAL) AS MONTO  " & _
                                     "FROM CABEZAS  WHERE  (TOTAL <= " & RangoInicial & _
                                     ") AND (FECHA BETWEEN '" & FechaInicial & _
                                     "' AND '" & FechaFinal & _
                                     "') AND (STATUS  " + strStatus + ")"

            dt = objConexion.LeerSQL(StrSQL, cnn)
            If dt.Rows.Count > 0 Then
                If dt(0)(1) Is System.DBNull.Value Then
                    Suma = 0
                Else
                    Suma = dt(0)(1)
                End If

                AñadeRango(0, RangoInicial - 1, dt(0)(0), Suma)

            End If
            RangoInicial += 1

        End If
        ' RIni is an Integer loop variable. With start 101, increment 50 and end 300, the buckets
        ' are 100–150, 150–200, 200–250 and 250–300, each counting TOTAL above the lower value and
        ' up to the upper value. The next start, 301, exceeds 300 and ends the loop.
        For RIni = RangoInicial To RangoFinal Step Incremento

            RFin = RIni - 1
            RangoI = RIni + Incremento - 1

            StrSQL = "SELECT     COUNT(TOTAL) AS TOTAL, SUM(TOTAL) AS MONTO  " & _
                  "FROM CABEZAS  WHERE  (TOTAL >  " & RFin & " AND TOTAL <= " & _
                  RangoI & ") AND (FECHA BETWEEN '" & FechaInicial & _
                  "' AND '" & FechaFinal & _
                  "') AND (STATUS  " + strStatus + ")"

            dt = objConexion.LeerSQL(StrSQL, cnn)
            If dt.Rows.Count > 0 Then
                If dt(0)(1) Is System.DBNull.Value Then
                    Suma = 0
                Else
                    Suma = dt(0)(1)
                End If

                AñadeRango(RFin, RangoI, dt(0)(0), Suma)

            End If
        Next

        ' The open bucket begins after RangoI from the last loop pass, which is 300 in the example
        ' above. If the loop body never runs, RangoI keeps its default of 0, so this row counts
        ' every ticket with TOTAL > 0.
        StrSQL = "SELECT     COUNT(TOTAL) AS TOTAL, SUM(TOTAL) AS MONTO  " & _
                                     "FROM CABEZAS  WHERE  (TOTAL >  " & RangoI & ") AND (FECHA BETWEEN '" & FechaInicial & _
                                     "' AND '" & FechaFinal & _
                                     "') AND (STATUS  " + strStatus + ")"

        dt = objConexion.LeerSQL(StrSQL, cnn)
        If dt.Rows.Count > 0 Then
            If dt(0)(1) Is System.DBNull.Value Then
                Suma = 0
            Else
                Suma = dt(0)(1)
            End If
            ' The lower bound is shown as RangoI + 1, and the literal "posteriores" goes into the
            ' FINAL cell.
            AñadeRango(RangoI + 1, "posteriores", dt(0)(0), Suma)

        End If

        Finally
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Appends one row to gridRango. The bounds arrive as String, so numeric limits are converted
    ''' to text and the last bucket can carry a word in FINAL.
    ''' </summary>
    Private Sub AñadeRango(ByVal Inicial As String, ByVal Final As String, ByVal Cuantos As Double, ByVal Monto As Double)

        Dim NumFila As Integer

        With Me.gridRango


            .Rows.Add(1)
            NumFila = Me.gridRango.Rows.Count - 1

            gridRango.Item(Me.gridRango.Columns("INICIAL").Index, NumFila).Value = Inicial
            gridRango.Item(Me.gridRango.Columns("FINAL").Index, NumFila).Value = Final
            gridRango.Item(Me.gridRango.Columns("TICKETS").Index, NumFila).Value = Cuantos
            gridRango.Item(Me.gridRango.Columns("TOTAL").Index, NumFila).Value = Monto

        End With
    End Sub
    ''' <summary>
    ''' Works the same way as GraficaHora but over gridRango, choosing ticket counts or amounts by
    ''' radVentasTickets and radVentasMontos.
    ''' </summary>
    Private Sub GraficaRangos()
        Dim rutaData As String = Application.StartupPath & "\Charts\Data.xml"
        Dim i As Integer
        Dim strData As String
        Dim Tipo As IO.StreamWriter
        If TGraficaRangos = tipoGrafica.Pie Then
            strData = "<chart palette='4'>"
        Else
            strData = "<chart xAxisName='Ventas' yAxisName='Codigo' showValues='0' decimals='0' formatNumberScale='0' palette='4'>"
        End If

        With Me.gridRango
            For i = 0 To gridRango.Rows.Count - 1
                If radVentasTickets.Checked = True Then
                    If gridRango.Item(Me.gridRango.Columns("TICKETS").Index, i).Value > 0 Then
                        strData += "<set label='" & gridRango.Item(Me.gridRango.Columns("INICIAL").Index, i).Value & "' value='" & gridRango.Item(Me.gridRango.Columns("TICKETS").Index, i).Value & "'/>"
                    End If
                ElseIf radVentasMontos.Checked = True Then
                    If gridRango.Item(Me.gridRango.Columns("TOTAL").Index, i).Value > 0 Then
                        strData += "<set label='" & gridRango.Item(Me.gridRango.Columns("INICIAL").Index, i).Value & "' value='" & _
                         gridRango.Item(Me.gridRango.Columns("TOTAL").Index, i).Value & "'/>"
                    End If
                End If
            Next

        End With
        strData += "</chart>"
        Tipo = New IO.StreamWriter(rutaData)
        Tipo.WriteLine(strData)
        Tipo.Close()
    End Sub

    ''' <summary>
    ''' These four handlers only change the remembered layout and redraw from the rows already in
    ''' the grid; no query is run.
    ''' </summary>
    Private Sub btnPieHoras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPieHoras.Click
        TGraficaHora = tipoGrafica.Pie
        GraficaHora()
    End Sub

    Private Sub btnBarraHoras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarraHoras.Click
        TGraficaHora = tipoGrafica.Barras
        GraficaHora()
    End Sub

    Private Sub btnPieRangos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPieRangos.Click
        TGraficaRangos = tipoGrafica.Pie
        GraficaRangos()
    End Sub

    Private Sub btnBarraRangos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarraRangos.Click
        TGraficaRangos = tipoGrafica.Barras
        GraficaRangos()
    End Sub

    ''' <summary>
    ''' Both buttons redraw the top-products chart from gridTop, the first as a pie and the second
    ''' as bars.
    ''' </summary>
    Private Sub btnPieHora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPieHora.Click
        GraficaTops(tipoGrafica.Pie)
    End Sub

    Private Sub btnBarraHora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarraHora.Click
        GraficaTops(tipoGrafica.Barras)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Exports the grid on whichever tab is selected; when no listed tab is selected, nothing is
    ''' exported.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        If IsSelected(tabVentas) = True Then
            ExportaExcel(GridVentas)
        ElseIf IsSelected(tabUtilidades) = True Then
            ExportaExcel(gridUtilidad)
        ElseIf IsSelected(tabTops) = True Then
            ExportaExcel(gridTop)
        ElseIf IsSelected(tabHoras) = True Then
            ExportaExcel(gridHora)
        ElseIf IsSelected(tabRangos) = True Then
            ExportaExcel(gridRango)
        End If

    End Sub
    ''' <summary>
    ''' The page must sit inside a TabControl. If its Parent is Nothing or another kind of control,
    ''' the cast or the SelectedTab access throws.
    ''' </summary>
    Public Function IsSelected(ByVal tabPage As TabPage) As Boolean

        Dim ctlTabs As TabControl = CType(tabPage.Parent, TabControl)

        Return (ctlTabs.SelectedTab Is tabPage)

    End Function

    ''' <summary>
    ''' Copies the grid into a DataTable with one column per header text, then writes that table
    ''' cell by cell into a new Excel workbook through COM interop. Two grid columns with the same
    ''' header text make Columns.Add throw before Excel is started.
    ''' </summary>
    Private Sub ExportaExcel(ByVal GridAux As DataGridView)

        Dim NColumnas As Integer = GridAux.Rows.Count - 1
        Dim ds_Exportar As New DataSet
        ds_Exportar.Tables.Add()
        Dim virar As Boolean
        For k As Integer = 0 To GridAux.ColumnCount - 1
            ds_Exportar.Tables.Item(0).Columns.Add(GridAux.Columns(k).HeaderText)
        Next

        ' Cell values are copied as they are, so the sheet receives the raw numbers and not the
        ' grid's formatted text.
        For k As Integer = 0 To GridAux.RowCount - 1
            Dim linea As DataRow
            linea = ds_Exportar.Tables.Item(0).NewRow
            For c As Integer = 0 To GridAux.Columns.Count - 1
                linea.Item(c) = GridAux.Rows(k).Cells(c).Value
            Next
            ds_Exportar.Tables.Item(0).Rows.Add(linea)
        Next

        Dim Excel As Microsoft.Office.Interop.Excel.Application
        Dim libro As Microsoft.Office.Interop.Excel.Workbook
        Dim Hoja As Microsoft.Office.Interop.Excel.Worksheet

        ' Starts a new Excel instance, which requires Excel to be installed on the machine.
        Excel = New Microsoft.Office.Interop.Excel.Application

        libro = Excel.Workbooks.Add
        Hoja = libro.ActiveSheet
        Hoja.Name = "Informe"
        Dim i As Integer
        Dim j As Integer
        Dim dt As DataTable
        i = 0
        j = 0

        dt = ds_Exportar.Tables.Item(0)

        For Each dc As DataColumn In dt.Columns
            i += 1
            ' Application.Cells addresses the active sheet, which is the new "Informe" sheet, so
            ' the headers land in row 1.
            Excel.Cells(1, i) = dc.ColumnName
        Next

        For Each dr As DataRow In dt.Rows
            j += 1
            i = 0
            For Each dc As DataColumn In dt.Columns
                i += 1
                ' Data starts one row below the headers, so the first table row goes to sheet row
                ' 2.
                Excel.Cells(j + 1, i) = dr.Item(dc.ColumnName)
            Next
        Next

        Hoja.Columns.AutoFit()

        virar = False
        Try
        Catch ex As Exception
            virar = False
        End Try

        ' The workbook is left open and visible for the user to save or close.
        Excel.Visible = True

    End Sub



End Class
