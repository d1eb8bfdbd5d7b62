' Produces a per-product inventory movement report over a date range, with an Excel export. On
' load the form fills the chart appearance and palette combos from Chart.ini and lists the
' distinct product lines. btnMostrar_Click builds a filter from brand, supplier and the selected
' lines through MeteCondicion and MeteLineas, then loads the matching INVENTARIO rows into a
' DataTable. It adds six quantity columns to that table and fills them per row through the MINV
' summing helpers. Those helpers rely on FechaIni, FechaFin and the open connection cnx, which the
' same click sets up first. Button4_Click copies the grid into a DataSet and writes it cell by
' cell to a new Excel workbook.
Imports clsAccesos.clsAccesos
Imports clsConexiones.clsConexiones
Imports ClassLibrary1.UserControl1
Imports System.Data.SqlClient
Public Class frmRelaciones
    Private CostoFinal, Utilidad, Cto, Prec As Double
    ''' <summary>
    ''' Condicion collects the WHERE fragments for one report run and is reset to "" at the start of
    ''' each btnMostrar_Click; MeteLineas reads it to decide between WHERE and AND.
    ''' </summary>
    Dim Condicion, strCondiciones As String
    Dim AppearanceList, PaletteList As Object
    Dim AppearanceIndex, PaletteIndex As Integer
    ''' <summary>
    ''' cls and cnx are shared by btnMostrar_Click and every MINV helper: the click opens cnx
    ''' through cls.Conexion, the helpers query through it, and the click closes it at the end.
    ''' </summary>
    Dim cls As New clsConexiones.clsConexiones
    Dim dt As New DataTable, cnx As New SqlConnection
    ''' <summary>
    ''' Every helper overwrites dtMINV on each call, so it only ever holds the last single-row SUM
    ''' result.
    ''' </summary>
    Dim dtMINV As DataTable
    ''' <summary>
    ''' Both dates are yyyyMMdd strings set at the top of btnMostrar_Click and compared against
    ''' FECHA as quoted SQL literals, so the helpers must not run before that click has set them.
    ''' </summary>
    Dim FechaIni, FechaFin As String

    ''' <summary>
    ''' Gives both date pickers their default of today when the form loads.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim day, mes, año As String
        Dim d As Date = Date.Today
        day = d.Day.ToString
        mes = d.Month.ToString
        año = d.Year.ToString
        año = año.Substring(2, 2)
        If day.Length = 1 Then day = "0" & day
        If mes.Length = 1 Then mes = "0" & mes
        ' The string is built as day/month/two-digit year, but today's date is returned as a Date
        ' so no culture-dependent parsing takes place.
        Return d.Date
    End Function


    Private Sub frmListadoServicios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboOrdenado.SelectedIndex = 0
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()
        AppearanceList = New Object() {"Nature", "Black", "Gray"}
        ' Reads section DATOS key APARIENCIA with default 0; the value becomes the SelectedIndex
        ' of a three-item combo, so it has to stay between 0 and 2.
        AppearanceIndex = ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "APARIENCIA", 0)
        PaletteList = New Object() {"Victorian", _
        "Vibrant Pastel", "Vibrant", "Tropical", "Summer", _
        "Spring Time", "Rainbow", "Purple", "Primary Colors", _
        "Postmodern", "Photodesign", "Pastel", "Office", _
        "Orange Green", "Nature", "Natural", "Impresionism", _
        "Illustration", "Harvest", "Green Brown", "Green Blue", _
        "Green", "Gray", "Four Color", "Fire", "Earth Tone", _
        "Danville", "Caribbean", "Cappuccino", "Blue Gray", _
        "Blue"}
        ' Default palette is index 9 of PaletteList; the stored value is used as
        ' cmbPalette.SelectedIndex and has to stay between 0 and 30.
        PaletteIndex = ObtenerDatosIni(AppPath() & "\Chart.ini", "DATOS", "PALETA", 9)


        ' The upper bound 30 matches the 31 palette names above; adding or removing a name means
        ' changing this bound as well.
        For i As Integer = 0 To 30
            cmbPalette.Items.Add(PaletteList(i).ToString)
        Next
        cmbPalette.SelectedIndex = PaletteIndex
        For i As Integer = 0 To 2
            cmbAppearance.Items.Add(AppearanceList(i).ToString)
        Next
        cmbAppearance.SelectedIndex = AppearanceIndex
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        Dim cn As New SqlConnection
        Dim Conex As New clsConexiones.clsConexiones
        ' Conexion receives cn and is expected to open it; on failure the form stays open with an
        ' empty lines list.
        If Conex.Conexion(cn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            Conex = Nothing
        End If
        Dim sql As String = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Dim Comm As New SqlCommand(sql, cn)
        Dim dr As SqlDataReader
        dr = Comm.ExecuteReader
        While dr.Read
            ' NULL lines are skipped, so the list holds only real LINEA values, already sorted by
            ' the query.
            If dr(0) IsNot DBNull.Value Then
                lstLineas.Items.Add(dr(0))
            End If

        End While
        dr.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Activos takes priority over Pagados; with both false it returns "", otherwise a ready " IN
    ''' (...)" fragment to append after a status column.
    ''' </summary>
    Private Function DameStatus() As String
        Dim Activos As Boolean = ObtenerDatosIni((AppPath() & "\Conf.ini"), "DATOS", "ACTIVOS", False)
        Dim Pagados As Boolean = ObtenerDatosIni((AppPath() & "\Conf.ini"), "DATOS", "PAGADOS", False)
        Dim st As String = ""
        If Activos = True Then
            st = " IN ('A','F')"
        ElseIf Pagados = True Then
            st = " IN ('P','F')"
        End If
        Return st
    End Function

    ''' <summary>
    ''' The first call adds " WHERE ", later calls add " AND ". For example, brand X followed by
    ''' supplier Y gives " WHERE  INVENTARIO.MARCA ='X'  AND  INVENTARIO.PROVEEDOR ='Y' ".
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        If Len(Condicion) = 0 Then
            Condicion = " WHERE "
        ElseIf Len(Condicion) > 0 Then
            Condicion &= " AND "
        End If
        Condicion &= Texto
    End Sub

    ''' <summary>
    ''' Returns "" when no line is selected and leaves Condicion unchanged, so the caller must
    ''' append its result right after Condicion and only after every MeteCondicion call.
    ''' </summary>
    Private Function MeteLineas() As String
        Dim Buscadas As String = ""
        If lstLineas.SelectedIndex = -1 Then Return Buscadas

        Dim Buscado As String
        Buscado = ""
        For t As Integer = 0 To lstLineas.Items.Count - 1
            If lstLineas.GetSelected(t) = True Then
                ' Each selected line is quoted, with apostrophes doubled. Selecting A and O'B
                ' builds "'A','O''B',", and Mid then removes the trailing comma.
                Buscado &= "'" & Replace(lstLineas.Items(t).ToString, "'", "''") & "',"
            End If
        Next
        Buscadas = Mid(Buscado, 1, Len(Buscado) - 1)

        ' The prefix depends on whether brand or supplier already started a WHERE, for example "
        ' AND LINEA IN('A','O''B')" when a brand was chosen.
        If Len(Condicion) = 0 Then
            Buscadas = " WHERE LINEA IN(" & Buscadas & ")"
        Else
            Buscadas = " AND LINEA IN(" & Buscadas & ")"
        End If
        Return Buscadas
    End Function

    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim cn As New SqlConnection
        Dim Conex As New clsConexiones.clsConexiones
        If Conex.Conexion(cn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            Conex = Nothing
        End If
        Dim sql As String = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Dim Comm As New SqlCommand(sql, cn)
        Dim dr As SqlDataReader
        dr = Comm.ExecuteReader
        ' The typed text is saved before the items are cleared so that BuscaEnCombo can look it up
        ' again in the refreshed list.
        Dim texto As String = cboMarca.Text
        Me.cboMarca.Items.Clear()
        While dr.Read
            If dr(0) IsNot DBNull.Value Then
                cboMarca.Items.Add(dr(0))
                ' Setting index 0 on each add leaves the first brand selected until BuscaEnCombo
                ' runs with the previous text.
                cboMarca.SelectedIndex = 0
            End If

        End While
        BuscaEnCombo(cboMarca, texto)
        dr.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Opening stock is the sum of every MINV movement of any type dated before FechaIni; SUM
    ''' returns NULL when there are no rows, and that case becomes 0.
    ''' </summary>
    Private Function Inicial(ByVal Codigo As String) As Double
        dtMINV = cls.LeerSQL("SELECT SUM(CANTIDAD) FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND FECHA <'" & FechaIni & "'", cnx)
        If dtMINV.Rows(0)(0) IsNot DBNull.Value Then Return dtMINV.Rows(0)(0) Else Return 0
    End Function

    Private Function DameCompras(ByVal Codigo As String) As Double
        ' Purchases are TD='CM' movements within FechaIni..FechaFin, both ends included by
        ' BETWEEN.
        dtMINV = cls.LeerSQL("SELECT SUM(CANTIDAD) FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND FECHA BETWEEN '" & FechaIni & "' AND '" & FechaFin & "'  AND TD='CM'", cnx)
        If dtMINV.Rows(0)(0) IsNot DBNull.Value Then Return dtMINV.Rows(0)(0) Else Return 0
    End Function

    Private Function DameVentas(ByVal Codigo As String) As Double
        dtMINV = cls.LeerSQL("SELECT SUM(CANTIDAD) FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND FECHA BETWEEN '" & FechaIni & "' AND '" & FechaFin & "' AND TD='V'", cnx)
        ' Sales (TD='V') are returned as an absolute value, so they come back positive and
        ' btnMostrar_Click subtracts them.
        If dtMINV.Rows(0)(0) IsNot DBNull.Value Then Return Math.Abs(dtMINV.Rows(0)(0)) Else Return 0
    End Function

    Private Function DameAlmacenPos(ByVal Codigo As String) As Double
        ' Warehouse entries are TD='ES' movements with positive quantity in the range.
        dtMINV = cls.LeerSQL("SELECT SUM(CANTIDAD) FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND FECHA BETWEEN '" & FechaIni & "' AND '" & FechaFin & "' AND TD='ES' AND CANTIDAD>0", cnx)
        If dtMINV.Rows(0)(0) IsNot DBNull.Value Then Return dtMINV.Rows(0)(0) Else Return 0
    End Function

    Private Function DameAlmacenNeg(ByVal Codigo As String) As Double
        dtMINV = cls.LeerSQL("SELECT SUM(CANTIDAD) FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND FECHA BETWEEN '" & FechaIni & "' AND '" & FechaFin & "' AND TD='ES' AND CANTIDAD<0", cnx)
        ' Warehouse exits are negative TD='ES' movements, returned as a positive amount for the
        ' subtraction in the FINAL formula.
        If dtMINV.Rows(0)(0) IsNot DBNull.Value Then Return Math.Abs(dtMINV.Rows(0)(0)) Else Return 0
    End Function

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        ' Dates are formatted yyyyMMdd before any helper runs, because every MINV query reads
        ' these fields.
        FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd") : FechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")
        Condicion = ""
        Cursor = Cursors.WaitCursor
        If Len(cboMarca.Text) > 0 Then MeteCondicion(" INVENTARIO.MARCA =" & "'" & Replace(cboMarca.Text, "'", "''") & "' ")
        If Len(txtProveedor.Texto) > 0 Then MeteCondicion(" INVENTARIO.PROVEEDOR =" & "'" & Replace(txtProveedor.Texto, "'", "''") & "' ")
        strCondiciones = ""
        ' cboOrdenado.Text goes into ORDER BY unquoted, so its items have to be valid INVENTARIO
        ' column names.
        strCondiciones = Condicion & MeteLineas() & " ORDER BY " & cboOrdenado.Text
        Dim Sql As String
        Sql = "SELECT CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR FROM INVENTARIO " & strCondiciones
        Cursor = Cursors.WaitCursor
        ' Opens the shared cnx; it stays open through the row loop and is closed after it.
        cls.Conexion(cnx)
        dt = cls.LeerSQL(Sql, cnx)
        ' The six Double columns are added after the load with DefaultValue 0, so every row starts
        ' at zero before the loop fills it.
        Dim colIni As New DataColumn("INICIAL")
        colIni.DataType = Type.GetType("System.Double")
        colIni.DefaultValue = 0
        dt.Columns.Add(colIni)
        Dim colComp As New DataColumn("COMPRAS")
        colComp.DataType = Type.GetType("System.Double")
        colComp.DefaultValue = 0
        dt.Columns.Add(colComp)
        Dim colVen As New DataColumn("VENTAS")
        colVen.DataType = Type.GetType("System.Double")
        colVen.DefaultValue = 0
        dt.Columns.Add(colVen)
        Dim colEnt As New DataColumn("ENTALMACEN")
        colEnt.DataType = Type.GetType("System.Double")
        colEnt.DefaultValue = 0
        colEnt.Caption = "ENT ALM"
        dt.Columns.Add(colEnt)
        Dim colSal As New DataColumn("SALALMACEN")
        colSal.DataType = Type.GetType("System.Double")
        colSal.DefaultValue = 0
        colSal.Caption = "SAL ALM"
        dt.Columns.Add(colSal)
        Dim colFin As New DataColumn("FINAL")
        colFin.DataType = Type.GetType("System.Double")
        colFin.DefaultValue = 0
        dt.Columns.Add(colFin)

        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        grid.DataSource = dt
        grid.Refresh()
        grid.Columns("INICIAL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("INICIAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("COMPRAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("COMPRAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("VENTAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("VENTAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("ENTALMACEN").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("ENTALMACEN").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("SALALMACEN").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("SALALMACEN").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("FINAL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("FINAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Pbar.Value = 0
        ' One progress step per grid row, matching the increments at the end of each loop pass.
        Pbar.Maximum = grid.Rows.Count
        For i As Integer = 0 To grid.Rows.Count - 1
            grid.Item("INICIAL", i).Value = Inicial(grid.Item("CODIGO", i).Value)
            grid.Item("COMPRAS", i).Value = DameCompras(grid.Item("CODIGO", i).Value)
            grid.Item("VENTAS", i).Value = DameVentas(grid.Item("CODIGO", i).Value)
            If grid.Item("VENTAS", i).Value > 0 Then grid.Item("VENTAS", i).Style.ForeColor = Color.Red
            grid.Item("ENTALMACEN", i).Value = DameAlmacenPos(grid.Item("CODIGO", i).Value)
            grid.Item("SALALMACEN", i).Value = DameAlmacenNeg(grid.Item("CODIGO", i).Value)
            If grid.Item("SALALMACEN", i).Value > 0 Then grid.Item("SALALMACEN", i).Style.ForeColor = Color.Red
            ' FINAL = INICIAL + COMPRAS − VENTAS + ENTALMACEN − SALALMACEN; for example 10 + 5 − 3
            ' + 2 − 1 = 13, which is positive and shows in blue.
            grid.Item("FINAL", i).Value = grid.Item("INICIAL", i).Value + grid.Item("COMPRAS", i).Value - grid.Item("VENTAS", i).Value + grid.Item("ENTALMACEN", i).Value - grid.Item("SALALMACEN", i).Value
            If grid.Item("FINAL", i).Value > 0 Then
                grid.Item("FINAL", i).Style.ForeColor = Color.Blue
            ElseIf grid.Item("FINAL", i).Value < 0 Then
                grid.Item("FINAL", i).Style.ForeColor = Color.Red
            End If
            Pbar.Value = Pbar.Value + 1
            Pbar.Refresh()
        Next
        cnx.Close()
        Cursor = Cursors.Default
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds one chart point with argument vArg and value nValue to the given series point
    ''' collection.
    ''' </summary>
    Sub CreatePiePoint(ByVal pPointCollection As XtremeChartControl.ChartSeriesPointCollection, _
       ByRef vArg As String, ByRef nValue As Object)
        With pPointCollection
            Dim pPoint As XtremeChartControl.ChartSeriesPoint
            pPoint = .Add(vArg, nValue)
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Cursor = Cursors.WaitCursor
        Dim ds As New DataSet()
        With ds
            .Tables.Add()
            ' Grid header texts become the DataSet column names, which is why the CODIGO check
            ' below relies on the header text.
            For d As Integer = 0 To grid.ColumnCount - 1
                .Tables(0).Columns.Add(grid.Columns(d).HeaderText)
            Next
            For a As Integer = 0 To grid.RowCount - 1
                Dim r As DataRow = .Tables(0).NewRow()
                For c As Integer = 0 To grid.Columns.Count - 1
                    r(c) = grid.Rows(a).Cells(c).Value
                Next
                .Tables(0).Rows.Add(r)
            Next
        End With

        ' The instance is created as an Excel Application.
        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application
        Dim Workbook As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add
        Dim ExcelHoja As Microsoft.Office.Interop.Excel.Worksheet
        ExcelHoja = Workbook.ActiveSheet
        ' Renames the active sheet of the new workbook, where all the cells below are written.
        ExcelHoja.Name = "Catálogo"

        Dim t1 As DataTable = ds.Tables(0)

        Dim col As Integer = 0
        Dim row As Integer = 0
        With Workbook
            For Each column As DataColumn In t1.Columns
                col = col + 1
                ' Row 1 holds the headers; data rows start at row 2 through the row + 1 offset
                ' below.
                ExcelApp.Cells(1, col) = column.ColumnName
                ' Column A is formatted as text ("@") so product codes are written as text rather
                ' than numbers; the hard-coded A matches CODIGO being the first column of the
                ' report's SELECT.
                If column.ColumnName = "CODIGO" Then
                    Dim rango_letras As String = "A"
                    ExcelApp.Columns(rango_letras & ":" & rango_letras).Select()
                    ExcelApp.Selection.NumberFormat = "@"
                End If
            Next
            For Each r As DataRow In t1.Rows
                row = row + 1
                col = 0
                For Each ca As DataColumn In t1.Columns
                    col = col + 1
                    ExcelApp.Cells((row + 1), col) = r(ca.ColumnName)
                Next
            Next
            ' Autofit runs after every value is written so the widths fit the final contents.
            ExcelHoja.Columns.AutoFit()
            Dim NuevoDirectorio As Boolean = False
            Try

            Catch ex As Exception
                NuevoDirectorio = False
            End Try

            ' Shows the filled, unsaved workbook to the user, who is left to save or close Excel.
            ExcelApp.Visible = True
        End With
        Cursor = Cursors.Default
    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        'Usa el formulario de ayuda del catálogo de proveedores
        Dim Cpo As New AyudaProveedores.clsAyudaProveedores
        ' Shows the supplier lookup; only a confirmed choice (Ok) replaces the supplier code,
        ' which the next report run uses as a filter.
        With Cpo
            .Mostrar()
            If .Ok Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Cpo = Nothing
        ' Returns focus to the supplier field after the lookup closes.
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtProveedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load
    End Sub


End Class
