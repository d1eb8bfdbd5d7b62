' Builds an inventory movement report per item over a date range, optionally limited to one
' product line, and can export it to Excel. The Show button picks one of two modes. Summary mode
' gives one row per item with the opening balance, the period's grouped movements and the final
' quantity and cost. Detailed mode gives a header row per item followed by one row per document,
' with a running balance. Both modes first reshape the shared dtGrid through Columnas or
' ColumnasDetallado and bind it to grid. They then query through clsConexiones and fill dtGrid,
' and the export copies whatever grid shows.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports clsConexiones
Imports clsAccesos.clsAccesos
Imports System.Windows.Forms

Public Class frmKardex
    Dim CostoFinal As Double
    Dim Utilidad As Double
    Dim Cto As Double
    Dim Prec As Double
    ''' <summary>
    ''' Untyped so it can hold the string array assigned on load; AppearanceIndex selects from it
    ''' and comes from Chart.ini.
    ''' </summary>
    Private AppearanceList
    Private AppearanceIndex As Integer
    Private PaletteList
    Private PaletteIndex As Integer
    ''' <summary>
    ''' Single table shared by both report modes; each mode rebuilds its columns before filling
    ''' rows, and grid is bound to it.
    ''' </summary>
    Private dtGrid As New System.Data.DataTable

    ''' <summary>
    ''' Builds today as dd/MM/yy text, and the return parses it back to Date with that exact format. The
    ''' result has no time part.
    ''' </summary>
    Function DameFecha() As Date
        Dim Fecha As Date = Today
        Dim Dia As String
        Dim Mes As String
        Dim Ago As String
        Dia = Fecha.Day.ToString
        Mes = Fecha.Month.ToString
        Ago = Fecha.Year.ToString
        ' Keeps the last two digits of the year, e.g. 2024 gives "24"; ParseExact maps them back
        ' through the invariant calendar's two-digit-year window.
        Ago = Ago.Substring(2, 2)
        ' The exact format "dd" and "MM" needs two digits, so a day of 5 becomes "05" before
        ' parsing.
        If Dia.Length = 1 Then Dia = "0" & Dia
        If Mes.Length = 1 Then Mes = "0" & Mes
        DameFecha = Date.ParseExact(Dia & "/" & Mes & "/" & Ago, "dd/MM/yy", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Sets up the summary layout: text columns for line, code and description, then Double columns
    ''' in quantity and cost pairs. Clearing first lets the same table switch back from the detailed
    ''' layout.
    ''' </summary>
    Private Sub Columnas()
        dtGrid.Columns.Clear()
        dtGrid.Rows.Clear()

        dtGrid.Columns.Add("LINEA")
        dtGrid.Columns.Add("CODIGO")
        dtGrid.Columns.Add("DESCRIPCION")

        Dim IAnt As New DataColumn("INV ANT")
        IAnt.DataType = System.Type.GetType("System.Double")
        ' A default of 0 matters because the final-balance formulas in Kardex add and subtract
        ' these columns directly, so an item with no matching movement must read 0, not DBNull.
        IAnt.DefaultValue = 0
        dtGrid.Columns.Add(IAnt)

        Dim CAnt As New DataColumn("CTO ANT")
        CAnt.DataType = System.Type.GetType("System.Double")
        CAnt.DefaultValue = 0
        dtGrid.Columns.Add(CAnt)

        Dim Compras As New DataColumn("COMPRAS")
        Compras.DataType = System.Type.GetType("System.Double")
        Compras.DefaultValue = 0
        dtGrid.Columns.Add(Compras)

        Dim CCompr As New DataColumn("CTO COMPRAS")
        CCompr.DataType = System.Type.GetType("System.Double")
        CCompr.DefaultValue = 0
        dtGrid.Columns.Add(CCompr)

        Dim Ventas As New DataColumn("VENTAS")
        Ventas.DataType = System.Type.GetType("System.Double")
        Ventas.DefaultValue = 0
        dtGrid.Columns.Add(Ventas)

        Dim CVent As New DataColumn("CTO VENTAS")
        CVent.DataType = System.Type.GetType("System.Double")
        CVent.DefaultValue = 0
        dtGrid.Columns.Add(CVent)

        Dim Entradas As New DataColumn("ENTRADAS")
        Entradas.DataType = System.Type.GetType("System.Double")
        Entradas.DefaultValue = 0
        dtGrid.Columns.Add(Entradas)

        Dim CEntr As New DataColumn("CTO ENTRADAS")
        CEntr.DataType = System.Type.GetType("System.Double")
        CEntr.DefaultValue = 0
        dtGrid.Columns.Add(CEntr)

        Dim Salidas As New DataColumn("SALIDAS")
        Salidas.DataType = System.Type.GetType("System.Double")
        Salidas.DefaultValue = 0
        dtGrid.Columns.Add(Salidas)

        Dim CSal As New DataColumn("CTO SALIDAS")
        CSal.DataType = System.Type.GetType("System.Double")
        CSal.DefaultValue = 0
        dtGrid.Columns.Add(CSal)

        Dim InvFinal As New DataColumn("INV FINAL")
        InvFinal.DataType = System.Type.GetType("System.Double")
        InvFinal.DefaultValue = 0
        dtGrid.Columns.Add(InvFinal)

        Dim CFinal As New DataColumn("CTO FINAL")
        CFinal.DataType = System.Type.GetType("System.Double")
        CFinal.DefaultValue = 0
        dtGrid.Columns.Add(CFinal)

        ' Rebinding makes grid regenerate its columns from the new table shape; the format
        ' settings applied later depend on these column names.
        grid.DataSource = dtGrid
        grid.Refresh()
    End Sub

    ''' <summary>
    ''' Sets up the detailed layout. FECHA and DOCTO are text, so FECHA can also carry an item's
    ''' description on its header row, and DOCTO can carry "INICIAL".
    ''' </summary>
    Private Sub ColumnasDetallado()
        dtGrid.Columns.Clear()
        dtGrid.Rows.Clear()

        dtGrid.Columns.Add("CODIGO")
        dtGrid.Columns.Add("FECHA")
        dtGrid.Columns.Add("DOCTO")

        Dim Entradas As New DataColumn("ENTRADAS")
        Entradas.DataType = System.Type.GetType("System.Double")
        Entradas.DefaultValue = 0
        dtGrid.Columns.Add(Entradas)

        Dim CEntr As New DataColumn("CTO ENTRADAS")
        CEntr.DataType = System.Type.GetType("System.Double")
        CEntr.DefaultValue = 0
        dtGrid.Columns.Add(CEntr)

        Dim Salidas As New DataColumn("SALIDAS")
        Salidas.DataType = System.Type.GetType("System.Double")
        Salidas.DefaultValue = 0
        dtGrid.Columns.Add(Salidas)

        Dim CSal As New DataColumn("CTO SALIDAS")
        CSal.DataType = System.Type.GetType("System.Double")
        CSal.DefaultValue = 0
        dtGrid.Columns.Add(CSal)

        Dim Invent As New DataColumn("INVENTARIO")
        Invent.DataType = System.Type.GetType("System.Double")
        Invent.DefaultValue = 0
        dtGrid.Columns.Add(Invent)

        Dim KInv As New DataColumn("CTO INV")
        KInv.DataType = System.Type.GetType("System.Double")
        KInv.DefaultValue = 0
        dtGrid.Columns.Add(KInv)

        grid.DataSource = dtGrid
        grid.Refresh()
    End Sub

    ''' <summary>
    ''' Sets both date pickers to today, loads the distinct product lines, and restores the chart
    ''' appearance and palette choices from Chart.ini.
    ''' </summary>
    Private Sub frmListadoServicios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RSclsConexiones As clsConexiones.clsConexiones
        Dim Cnn As SqlClient.SqlConnection
        Dim RS As System.Data.DataTable
        Dim R As DataRow
        Dim kCol As Integer

        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()

        RSclsConexiones = New clsConexiones.clsConexiones
        Cnn = New SqlClient.SqlConnection
        RSclsConexiones.Conexion(Cnn)
        RS = New System.Data.DataTable
        ' The connection is opened by Conexion and closed right after this single read.
        RS = RSclsConexiones.LeerSQL("SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA", Cnn)

        Cnn.Close()

        ' The blank first entry means "all lines": Kardex and Detallado add the LINEA filter only
        ' when cboLinea.Text is not empty.
        cboLinea.Items.Add("")
        cboLinea.SelectedIndex = 0
        For Each R In RS.Rows
            cboLinea.Items.Add(R(0))
        Next

        AppearanceList = {"Nature", "Black", "Gray"}
        ' Reads a key from the ini next to the application, with the last argument as its default;
        ' 0 selects "Nature".
        AppearanceIndex = ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "APARIENCIA", 0)
        PaletteList = {"Victorian", "Vibrant Pastel", "Vibrant", "Tropical", "Summer", "Spring Time", "Rainbow", "Purple", "Primary Colors", "Postmodern", "Photodesign", "Pastel", "Office", "Orange Green", "Nature", "Natural", "Impresionism", "Illustration", "Harvest", "Green Brown", "Green Blue", "Green", "Gray", "Four Color", "Fire", "Earth Tone", "Danville", "Caribbean", "Cappuccino", "Blue Gray", "Blue"}
        ' The default of 9 selects "Postmodern" in PaletteList.
        PaletteIndex = ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "PALETA", 9)

        ' The upper bound 30 matches the 31 entries of PaletteList, so the bound must change if
        ' the list does.
        For kCol = 0 To 30
            cmbPalette.Items.Add(PaletteList(kCol).ToString)
        Next
        ' The stored index must lie in 0..30; a value outside the items makes SelectedIndex throw
        ' ArgumentOutOfRangeException.
        cmbPalette.SelectedIndex = PaletteIndex

        For kCol = 0 To 2
            cmbAppearance.Items.Add(AppearanceList(kCol).ToString)
        Next
        cmbAppearance.SelectedIndex = AppearanceIndex

        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
    End Sub

    ''' <summary>
    ''' Returns a SQL IN fragment from two flags in Conf.ini. ACTIVOS wins when both are set, giving
    ''' " IN ('A','F')". PAGADOS alone gives " IN ('P','F')", and neither gives an empty string. The
    ''' leading space lets the fragment follow a column name directly.
    ''' </summary>
    Private Function DameStatus() As String
        Dim Activos As Boolean
        Dim Pagados As Boolean
        Dim wStatus As String

        Activos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", False)
        Pagados = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        wStatus = ""
        If Activos Then
            wStatus = " IN ('A','F')"
        Else
            If Pagados Then 'PAGADOS
                wStatus = " IN ('P','F')"
            End If
        End If

        DameStatus = wStatus
    End Function

    ''' <summary>
    ''' Summary mode. It runs five queries: the items, opening totals, and three grouped movement
    ''' types. Each item row is then filled by looking up its code in each result, and the final
    ''' quantity and cost are derived from those.
    ''' </summary>
    Private Sub Kardex()
        Dim Qini As String
        Dim Q As String
        Dim RS As System.Data.DataTable
        Dim RSclsConexiones As clsConexiones.clsConexiones
        Dim Cnn As SqlClient.SqlConnection
        Dim R, RK As DataRow
        Dim kFila As Integer
        Dim RSIniciales As System.Data.DataTable
        Dim RSCompras As System.Data.DataTable
        Dim RSVentas As System.Data.DataTable
        Dim RSSalidas As System.Data.DataTable
        Dim kCost As Double
        Dim kFiltro As String
        Dim RSK() As DataRow
        Dim kComprasU As Double
        Dim kEntradC As Double
        Dim kFinalC As Double
        Dim kVentasC As Double
        Dim kSalidC As Double
        Dim QVentas As String
        Dim QEntradas As String
        Dim QSalidas As String
        Dim FIni As String
        Dim FFin As String
        Dim Stat As String

        Me.Cursor = Cursors.WaitCursor

        ' Dates go to SQL as unseparated yyyyMMdd, which SQL Server reads the same way regardless
        ' of its language setting.
        FIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FFin = Format(txtFechaFin.Fecha, "yyyyMMdd")
        Stat = DameStatus()

        'INICIALIZAR EL DT
        Columnas()

        Qini = "SELECT LINEA, CODIGO, DESCRIPCION FROM INVENTARIO "
        ' Doubling single quotes keeps a line name with an apostrophe inside the SQL string
        ' literal.
        If cboLinea.Text <> "" Then Qini = Qini & " WHERE LINEA ='" & cboLinea.Text.Replace("'", "''") & "'"

        If radCodigo.Checked = True Then
            Qini = Qini & " ORDER BY CODIGO"
        Else
            Qini = Qini & " ORDER BY DESCRIPCION"
        End If

        ' Opening balance per code, summing every movement before the start date. UNIDADES is net
        ' quantity and COSTO is the sum of cost times quantity, so both are signed like the stored
        ' quantities.
        Q = "SELECT        TOP (100) PERCENT CODIGO, SUM(CANTIDAD) AS UNIDADES, SUM(COSTO*CANTIDAD) AS COSTO " &
            "FROM  dbo.MINV  " &
            "WHERE    FECHA < '" & FIni & "' " &
            "GROUP BY CODIGO " &
            "ORDER BY CODIGO"

        ' Per-code totals of TD='CM' movements within the range; BETWEEN includes both end dates.
        ' These fill the purchase columns.
        QVentas = "SELECT        TOP (100) PERCENT CODIGO, SUM(CANTIDAD) AS UNIDADES, SUM(COSTO*CANTIDAD) AS COSTO " &
                  "FROM  dbo.MINV  " &
            "WHERE    FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' " &
            "AND TD='CM' " &
            "GROUP BY CODIGO " &
            "ORDER BY CODIGO"

        ' Per-code totals of TD='V' movements; these fill the sales columns.
        QEntradas = "SELECT        TOP (100) PERCENT CODIGO, SUM(CANTIDAD) AS UNIDADES, SUM(COSTO*CANTIDAD) AS COSTO " &
                  "FROM  dbo.MINV  " &
            "WHERE    FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' " &
            "AND TD='V' " &
            "GROUP BY CODIGO " &
            "ORDER BY CODIGO"

        ' Per-code totals of TD='ES' movements; their sign decides between the entry and exit
        ' columns.
        QSalidas = "SELECT        TOP (100) PERCENT CODIGO, SUM(CANTIDAD) AS UNIDADES, SUM(COSTO*CANTIDAD) AS COSTO " &
                  "FROM  dbo.MINV  " &
            "WHERE    FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' " &
            "AND TD='ES' " &
            "GROUP BY CODIGO " &
            "ORDER BY CODIGO"


        RSclsConexiones = New clsConexiones.clsConexiones
        Cnn = New SqlClient.SqlConnection
        ' Finally closes the connection and restores the cursor even if a query or the fill
        ' throws. Closing the already closed connection again is harmless for SqlConnection.
        Try
        RSclsConexiones.Conexion(Cnn)
        RS = New System.Data.DataTable
        RS = RSclsConexiones.LeerSQL(Qini, Cnn)
        RSIniciales = New System.Data.DataTable
        RSIniciales = RSclsConexiones.LeerSQL(Q, Cnn)
        RSCompras = New System.Data.DataTable
        RSCompras = RSclsConexiones.LeerSQL(QVentas, Cnn)
        RSVentas = New System.Data.DataTable
        RSVentas = RSclsConexiones.LeerSQL(QEntradas, Cnn)
        RSSalidas = New System.Data.DataTable
        RSSalidas = RSclsConexiones.LeerSQL(QSalidas, Cnn)


        ' These accumulate the footer totals across all items and are reset on each run.
        kFila = 0
        kCost = 0.0
        kComprasU = 0.0
        kVentasC = 0.0
        kEntradC = 0.0
        kSalidC = 0.0
        kFinalC = 0.0

        ' One grid row per item, in the order INVENTARIO returned (by code or by description).
        ' Movement data is matched in memory with DataTable.Select instead of per-item queries.
        For Each R In RS.Rows
            RK = dtGrid.NewRow()
            RK("LINEA") = R("LINEA")
            RK("CODIGO") = R("CODIGO")
            RK("DESCRIPCION") = R("DESCRIPCION")

            kFiltro = "CODIGO='" & R("CODIGO") & "'"
            'MONTOS INICIALES
            RSK = RSIniciales.Select(kFiltro)
            ' Results are grouped by CODIGO, so normally at most one row matches; the loop copies
            ' it and adds its cost to the opening total.
            If RSK.Length > 0 Then
                For Each RK2 As DataRow In RSK
                    RK("INV ANT") = RK2(1)
                    RK("CTO ANT") = RK2(2)
                    kCost = kCost + RK2(2)
                Next
            End If

            'COMPRAS
            RSK = RSCompras.Select(kFiltro)
            If RSK.Length > 0 Then
                For Each RK2 As DataRow In RSK
                    RK("COMPRAS") = RK2(1)
                    RK("CTO COMPRAS") = RK2(2)
                    kComprasU = kComprasU + RK2(2)
                Next
            End If

            'VENTAS
            RSK = RSVentas.Select(kFiltro)
            If RSK.Length > 0 Then
                For Each RK2 As DataRow In RSK
                    ' Sales are shown with their sign flipped, so a net quantity of -5 displays as
                    ' 5. The final formula then subtracts them.
                    RK("VENTAS") = RK2(1) * -1
                    RK("CTO VENTAS") = RK2(2) * -1
                    kVentasC = kVentasC + RK2(2) * -1
                Next
            End If

            'ENTRADAS Y SALIDAS
            RSK = RSSalidas.Select(kFiltro)
            If RSK.Length > 0 Then
                For Each RK2 As DataRow In RSK
                    ' The ES net total per code decides the column. A positive value goes to
                    ' ENTRADAS as is, and zero or negative goes to SALIDAS with its sign flipped,
                    ' so one item fills only one of the two.
                    If RK2(1) > 0 Then
                        RK("ENTRADAS") = RK2(1)
                        RK("CTO ENTRADAS") = RK2(2)
                        kEntradC = kEntradC + RK2(2)
                    Else
                        RK("SALIDAS") = RK2(1) * -1
                        RK("CTO SALIDAS") = RK2(2) * -1
                        kSalidC = kSalidC + (RK2(2) * -1)
                    End If
                Next
            End If

            ' Relies on the 0 defaults. For example, opening 10 + purchases 4 - sales 3 + entries
            ' 0 - exits 2 = final 9; cost is derived the same way.
            RK("INV FINAL") = RK("INV ANT") + RK("COMPRAS") - RK("VENTAS") + RK("ENTRADAS") - RK("SALIDAS")
            RK("CTO FINAL") = RK("CTO ANT") + RK("CTO COMPRAS") - RK("CTO VENTAS") + RK("CTO ENTRADAS") - RK("CTO SALIDAS")
            kFinalC = kFinalC + RK("CTO FINAL")

            dtGrid.Rows.Add(RK)
            kFila = kFila + 1
        Next

        Cnn.Close()

        grid.DataSource = dtGrid
        grid.Refresh()

        ' Formats are set after binding because grid's columns exist only once DataSource is
        ' assigned.
        grid.Columns("INV ANT").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("INV ANT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO ANT").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO ANT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("COMPRAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("COMPRAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO COMPRAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO COMPRAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("VENTAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("VENTAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO VENTAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO VENTAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("ENTRADAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("ENTRADAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO ENTRADAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO ENTRADAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("SALIDAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("SALIDAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO SALIDAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO SALIDAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("INV FINAL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("INV FINAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO FINAL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO FINAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Footer totals: opening cost, purchase cost, sales cost, entry cost, exit cost and total
        ' final cost of all listed items.
        txtCtoAnt.Valor = kCost
        txtCompras.Valor = kComprasU
        txtVentas.Valor = kVentasC
        txtEntradas.Valor = kEntradC
        txtSalidas.Valor = kSalidC
        lblValor.Text = Format(kFinalC, "#,##0.00")
        Finally
            Cnn.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Detailed mode. It reads the items, opening totals before the start date, and in-range
    ''' movements grouped per code, document and date. Each item gets a header row, then one row per
    ''' document that carries the running quantity and cost. This method sets no wait cursor and has
    ''' no Try block; btnMostrar handles the cursor.
    ''' </summary>
    Private Sub Detallado()
        Dim Qini As String
        Dim RS As System.Data.DataTable
        Dim RSclsConexiones As clsConexiones.clsConexiones
        Dim Cnn As SqlClient.SqlConnection
        Dim R, RK As DataRow
        Dim kFila As Integer
        Dim RSIniciales As System.Data.DataTable
        Dim RSMovs As System.Data.DataTable
        Dim kInv As Double
        Dim kCost As Double
        Dim kFiltro As String
        Dim RSK() As DataRow
        Dim kEntradC As Double
        Dim kEntradU As Double
        Dim kFinalC As Double
        Dim kSalidC As Double
        Dim QEntradas As String
        Dim QSalidas As String
        Dim FIni As String
        Dim FFin As String
        Dim Stat As String
        Dim kK As Integer

        FIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FFin = Format(txtFechaFin.Fecha, "yyyyMMdd")
        Stat = DameStatus()

        'INICIALIZAR EL DT
        ColumnasDetallado()

        Qini = "SELECT LINEA, CODIGO, DESCRIPCION FROM INVENTARIO "
        If cboLinea.Text <> "" Then Qini = Qini & " WHERE LINEA ='" & cboLinea.Text.Replace("'", "''") & "'"

        If radCodigo.Checked = True Then
            Qini = Qini & " ORDER BY CODIGO"
        Else
            Qini = Qini & " ORDER BY DESCRIPCION"
        End If

        ' Opening totals joined to INVENTARIO so the line filter can apply in SQL, not only
        ' through the item list.
        QEntradas = "SELECT        TOP (100) PERCENT MINV.CODIGO, SUM(MINV.CANTIDAD) AS UNIDADES, SUM(MINV.COSTO*MINV.CANTIDAD) AS COSTO " &
            "FROM  dbo.MINV INNER JOIN  dbo.INVENTARIO ON dbo.MINV.CODIGO = dbo.INVENTARIO.CODIGO " &
            "WHERE    MINV.FECHA < '" & FIni & "'"
        If cboLinea.Text <> "" Then QEntradas = QEntradas & " AND INVENTARIO.LINEA ='" & cboLinea.Text.Replace("'", "''") & "'"
        QEntradas = QEntradas & " GROUP BY MINV.CODIGO ORDER BY MINV.CODIGO"

        ' One row per code, document and date. ORDER BY names only the code, so the order of
        ' documents within an item is not fixed by this query.
        QSalidas = "SELECT        TOP (100) PERCENT dbo.MINV.CODIGO,  dbo.MINV.DOCUMENTO, dbo.MINV.FECHA,  SUM(dbo.MINV.CANTIDAD) AS UNIDADES, SUM(dbo.MINV.COSTO * dbo.MINV.CANTIDAD) AS COSTO " &
                   "FROM dbo.MINV INNER JOIN dbo.INVENTARIO ON dbo.MINV.CODIGO = dbo.INVENTARIO.CODIGO " &
                   "WHERE  MINV.FECHA  BETWEEN '" & FIni & "' AND '" & FFin & "'"
        If cboLinea.Text <> "" Then QSalidas = QSalidas & " AND INVENTARIO.LINEA ='" & cboLinea.Text.Replace("'", "''") & "'"
        QSalidas = QSalidas & " GROUP BY dbo.MINV.CODIGO, MINV.DOCUMENTO, dbo.MINV.FECHA ORDER BY MINV.CODIGO"

        RSclsConexiones = New clsConexiones.clsConexiones
        Cnn = New SqlClient.SqlConnection
        RSclsConexiones.Conexion(Cnn)
        RS = New System.Data.DataTable
        RS = RSclsConexiones.LeerSQL(Qini, Cnn)
        RSIniciales = New System.Data.DataTable
        RSIniciales = RSclsConexiones.LeerSQL(QEntradas, Cnn)
        RSMovs = New System.Data.DataTable
        RSMovs = RSclsConexiones.LeerSQL(QSalidas, Cnn)

        kFila = 0
        kInv = 0.0
        kSalidC = 0.0
        kEntradU = 0.0
        kEntradC = 0.0
        kCost = 0.0
        kFinalC = 0.0


        For Each R In RS.Rows
            RK = dtGrid.NewRow()
            ' These two act as the item's running quantity and cost balance and restart at zero
            ' for each item.
            kEntradU = 0.0
            kEntradC = 0.0
            RK("CODIGO") = R("CODIGO")
            ' The header row puts the description under FECHA.
            RK("FECHA") = R("DESCRIPCION")

            kFiltro = "CODIGO='" & R("CODIGO") & "'"
            'MONTOS INICIALES
            RSK = RSIniciales.Select(kFiltro)
            If RSK.Length > 0 Then
                For Each RK2 As DataRow In RSK
                    RK("DOCTO") = "INICIAL"
                    ' A non-negative opening goes under ENTRADAS, and a negative one under SALIDAS
                    ' with its sign kept. Either way, it seeds the INVENTARIO and CTO INV balance.
                    If RK2(1) >= 0 Then
                        RK("ENTRADAS") = RK2("UNIDADES")
                        RK("CTO ENTRADAS") = RK2("COSTO")
                        RK("INVENTARIO") = RK2("UNIDADES")
                        RK("CTO INV") = RK2("COSTO")
                    Else
                        RK("SALIDAS") = RK2("UNIDADES")
                        RK("CTO SALIDAS") = RK2("COSTO")
                        RK("INVENTARIO") = RK2("UNIDADES")
                        RK("CTO INV") = RK2("COSTO")
                    End If
                    kEntradU = RK2("UNIDADES")
                    kEntradC = RK2("COSTO")
                    kFinalC = kFinalC + RK2("COSTO")
                Next
            End If
            ' The header row is added even when the item has no opening and no movements, so every
            ' item appears.
            dtGrid.Rows.Add(RK)

            RSK = RSMovs.Select(kFiltro)
            kK = 0
            If RSK.Length > 0 Then
                For Each RK2 As DataRow In RSK
                    RK = dtGrid.NewRow()
                    RK("FECHA") = Format(RK2("FECHA"), "dd/MMM/yy")
                    RK("DOCTO") = RK2("DOCUMENTO")
                    ' Exits are shown positive, but both branches add the signed amounts to the
                    ' balance. For example, opening 10 units costing 100, then a document of -3
                    ' units costing -30, shows SALIDAS 3 and CTO SALIDAS 30, with a balance of 7
                    ' and 70.
                    If RK2("UNIDADES") > 0 Then
                        RK("ENTRADAS") = RK2("UNIDADES")
                        RK("CTO ENTRADAS") = RK2("COSTO")
                        kInv = kInv + RK2("COSTO")
                        kEntradU = kEntradU + RK2("UNIDADES")
                        kEntradC = kEntradC + RK2("COSTO")
                        kFinalC = kFinalC + RK2("COSTO")
                    Else
                        RK("SALIDAS") = RK2("UNIDADES") * -1
                        RK("CTO SALIDAS") = RK2("COSTO") * -1
                        kSalidC = kSalidC + (RK2("COSTO") * -1)
                        kEntradU = kEntradU + RK2("UNIDADES")
                        kEntradC = kEntradC + RK2("COSTO")
                        ' Adds the signed cost, so lblValor ends as the combined opening plus net
                        ' movement cost of all listed items.
                        kFinalC = kFinalC + (RK2("COSTO") * 1)
                    End If
                    RK("INVENTARIO") = kEntradU
                    RK("CTO INV") = kEntradC
                    dtGrid.Rows.Add(RK)
                    kK = kK + 1
                Next
            End If
            kFila = kFila + 1
        Next

        Cnn.Close()

        grid.DataSource = dtGrid
        grid.Refresh()

        grid.Columns("ENTRADAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("ENTRADAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO ENTRADAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO ENTRADAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("SALIDAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("SALIDAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO SALIDAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO SALIDAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("INVENTARIO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("INVENTARIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("CTO INV").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("CTO INV").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' The summary footer fields do not apply to this mode, so they are zeroed; only lblValor
        ' is filled.
        txtCtoAnt.Valor = 0
        txtCompras.Valor = 0
        txtVentas.Valor = 0
        txtEntradas.Valor = 0
        txtSalidas.Valor = 0
        lblValor.Text = Format(kFinalC, "#,##0.00")
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Me.Cursor = Cursors.WaitCursor
        ' Unchecked runs the summary; checked runs the detailed view. Each report method also
        ' rebuilds its own layout, so the table is reshaped twice per click.
        If Not chkDetallado.Checked Then
            Columnas()
            Kardex()
        Else
            ColumnasDetallado()
            Detallado()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds one chart point, with argument vArg and value nValue, to the given series point
    ''' collection.
    ''' </summary>
    Public Sub CreatePiePoint(ByVal pPointCollection As XtremeChartControl.ChartSeriesPointCollection, ByRef vArg As String, ByRef nValue As Object)
        Dim Point1 As XtremeChartControl.ChartSeriesPoint
        Point1 = pPointCollection.Add(vArg, nValue)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies grid's header texts and cell values into an untyped DataTable, then writes it cell by
    ''' cell into a new Excel workbook.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Cursor = Cursors.WaitCursor

        Dim table As New DataSet
        table.Tables.Add()

        'EXPORTAR EL CONTENIDO DEL DATA GRID A EXCEL

        For K As Integer = 0 To grid.ColumnCount - 1
            table.Tables(0).Columns.Add(grid.Columns(K).HeaderText)
        Next

        ' RowCount includes every row grid currently holds, so the export mirrors the grid as
        ' displayed after the last report.
        For K As Integer = 0 To grid.RowCount - 1
            Dim dr As DataRow = table.Tables(0).NewRow
            For C As Integer = 0 To grid.Columns.Count - 1
                dr(C) = grid.Rows(K).Cells(C).Value
            Next
            table.Tables(0).Rows.Add(dr)
        Next


        ' Creates the Excel interop Application.
        Dim applicationObject As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application
        ' Type.Missing creates a workbook from Excel's default template; its active sheet receives
        ' the data.
        Dim book As Microsoft.Office.Interop.Excel.Workbook = applicationObject.Workbooks.Add(Type.Missing)
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = CType(book.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
        sheet.Name = "Catálogo"


        Dim tb As System.Data.DataTable = table.Tables(0)
        Dim I As Integer = 0, J As Integer
        Dim Letra As String
        Dim verificar As Boolean
        For Each dc As System.Data.DataColumn In tb.Columns
            I = I + 1
            ' Excel cells are 1-based: row 1 holds the headers and data starts at row 2, hence J +
            ' 1 below.
            applicationObject.Cells(1, I) = dc.ColumnName

            'SI ES LA COLUMNA DEL CODIGO, PONERLA COMO TEXTO
            verificar = dc.ColumnName = "CODIGO"
            If verificar Then
                ' Derives the column letter from the position, e.g. CODIGO in the 2nd column gives
                ' "B". This single-letter scheme covers only the first 26 columns.
                Letra = Chr(Asc("A") + I - 1)
                applicationObject.Columns(Letra & ":" & Letra).Select()
                ' The "@" format makes Excel keep values in that column as entered text, so codes
                ' with leading zeros keep them.
                applicationObject.Selection.NumberFormat = "@"
            End If
        Next
        J = 0
        For Each row As DataRow In tb.Rows
            J = J + 1
            I = 0
            For Each dc As System.Data.DataColumn In tb.Columns

                I = I + 1
                ' Each cell is written separately through interop, so export time grows with rows
                ' times columns.
                applicationObject.Cells(J + 1, I) = row(dc.ColumnName)
            Next
        Next
        ' Sizes the columns after all values are in, so widths fit the longest entry.
        sheet.Columns.AutoFit()
        Dim verifica As Boolean = False
        Try
        Catch ex As Exception
            verifica = False
        End Try

        ' Shows Excel with the new, unsaved workbook and leaves it open for the user.
        applicationObject.Visible = True
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub txtCosto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompras.Load

    End Sub
End Class
