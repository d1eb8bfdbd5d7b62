''' <summary>
''' Projects each supplier's open payables into an overdue bucket, four consecutive 7-day weeks from
''' a chosen date, and a total, shown in a per-supplier grid and a one-row totals grid. The refresh
''' handler sets the week boundaries Fecha1 to Fecha5, queries open head documents, adds each
''' document's amount returned by modCxP.DameAbonos, and places the result with DameColumna. Those
''' same boundary fields are read again when printing to label the week columns, so printing
''' reflects the last refresh. The chart buttons read the totals grid, while Excel export and
''' printing copy the per-supplier grid by column position.
''' </summary>
Public Class frmProyeccionCxP
    ''' <summary>
    ''' Week boundaries shared by refresh, DameColumna and printing: Fecha1 is the chosen date and
    ''' each later field is 7 days after the previous one, so Fecha5 is day 28.
    ''' </summary>
    Dim Fecha1 As Date
    Dim Fecha2 As Date
    Dim Fecha3 As Date
    Dim Fecha4 As Date
    Dim Fecha5 As Date
    ''' <summary>
    ''' Extra WHERE filters built during a refresh, each one prefixed with " AND " so it can follow
    ''' the fixed conditions of the query.
    ''' </summary>
    Dim Condicion As String

    ''' <summary>
    ''' Appends one filter to Condicion; callers pass text without AND, and the order in which they
    ''' are appended does not change the result.
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        Condicion += " AND "
        Condicion += Texto
    End Sub

    ''' <summary>
    ''' Rebuilds both grids from scratch, fills one row per supplier with bucketed balances, then
    ''' sums TOTAL per row and every column into gridTotales.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Cont, ContT, I As Integer
        Dim Fecha As Date
        Dim ColName As String
        Fecha = CDate(txtFecha.Fecha.ToString)
        Fecha1 = txtFecha.Fecha
        ' With Fecha1 as day 0, the boundaries become days 7, 14, 21 and 28, and DameColumna
        ' compares due dates against them.
        Fecha2 = Fecha1.AddDays(7)
        Fecha3 = Fecha2.AddDays(7)
        Fecha4 = Fecha3.AddDays(7)
        Fecha5 = Fecha4.AddDays(7)
        Cursor = Cursors.WaitCursor
        ' gridTotales is rebuilt alongside grid so that its columns 0 to 5 line up with grid
        ' columns 2 to 7, which the totals loop relies on.
        gridTotales.Columns.Clear()
        With grid
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            ' Column order is significant: later code reaches REZAGADO to SEMANA4 as indexes 2 to
            ' 6 and TOTAL as 7 by number, not by name.
            .Columns.Add("CLAVE", "CLAVE")
            .Columns.Add("NOMBRE", "NOMBRE")

            ColName = "REZAGADO"
            .Columns.Add(ColName, ColName)
            .Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            .Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(ColName, ColName)
            gridTotales.Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ColName = "SEMANA1"
            .Columns.Add(ColName, ColName)
            .Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            .Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(ColName, ColName)
            gridTotales.Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ColName = "SEMANA2"
            .Columns.Add(ColName, ColName)
            .Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            .Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(ColName, ColName)
            gridTotales.Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ColName = "SEMANA3"
            .Columns.Add(ColName, ColName)
            .Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            .Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(ColName, ColName)
            gridTotales.Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ColName = "SEMANA4"
            .Columns.Add(ColName, ColName)
            .Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            .Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(ColName, ColName)
            gridTotales.Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' TOTAL is index 7 in grid and index 5 in gridTotales; the chart buttons stop at index
            ' 4 so they leave it out.
            ColName = "TOTAL"
            .Columns.Add(ColName, ColName)
            .Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            .Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(ColName, ColName)
            gridTotales.Columns(ColName).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(ColName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Refresh()
        End With

        ' Reset so filters from a previous refresh do not pile up.
        Condicion = ""

        If cboEmpresa.Text <> "" Then
            ' Single quotes are doubled so a company name containing an apostrophe stays inside
            ' the SQL string literal.
            MeteCondicion(" CXP.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "'")
        End If

        If Len(txtProveedorIni.Texto) > 0 Then
            ' Only the start key is checked for emptiness; the end key is used as typed, and
            ' BETWEEN includes both end keys in a text comparison.
            MeteCondicion(" PROVEEDORES.CLAVE BETWEEN '" & Replace(txtProveedorIni.Texto, "'", "''") & "' AND '" & Replace(txtProveedorFin.Texto, "'", "''") & "'")
        End If

        Dim Sql As String

        ' One row per head document (CABEZA = 1) with STATUS 'A', joined to its supplier, with
        ' MOVIMIENTO exposed as SALDOTE; ordering by name makes suppliers appear in the grid
        ' alphabetically.
        Sql = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.CLAVE, dbo.PROVEEDORES.NOMBRE, dbo.CXP.FECHA_VENC, " & _
                        "CXP.MOVIMIENTO AS SALDOTE, CXP.REFERENCIA   FROM   dbo.CXP INNER JOIN  dbo.PROVEEDORES ON dbo.CXP.PROVEEDOR = dbo.PROVEEDORES.CLAVE   " & _
                        "WHERE dbo.CXP.CABEZA = 1 AND dbo.CXP.STATUS = 'A' " & Condicion
        Sql += " ORDER BY dbo.PROVEEDORES.NOMBRE"
        Dim C As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        ' On a failed connection, the grids keep their new columns but have no rows, and
        ' btnImprimir is not enabled by this run.
        If Not C.Conexion(Cn) Then
            MsgBox("Error de Conexión. Contacte a Soporte Técnico.")
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim DtCtes, DtMovs, DtProvs As New DataTable
        DtCtes = C.LeerSQL(Sql, Cn)
        Cn.Close()
        Dim SaldoAnt, SaldoPen As Double
        SaldoAnt = 0
        For Each R As DataRow In DtCtes.Rows
            ' A linear search for the supplier key among the rows already added; a match jumps
            ' past row creation, so three documents from one supplier yield one grid row.
            For I = 0 To grid.RowCount - 1
                If grid.Item(grid.Columns("CLAVE").Index, I).Value = R("CLAVE") Then
                    Cont = I
                    GoTo SiExiste
                End If
            Next

            grid.Rows.Add()
            Cont = grid.Rows.Count - 1
            grid.Item(grid.Columns("CLAVE").Index, Cont).Value = R("CLAVE")
            grid.Item(grid.Columns("NOMBRE").Index, Cont).Value = R("NOMBRE")
            ' Columns 2 to 7 are set to 0 so the later += on a bucket and the TOTAL sum add onto
            ' numbers.
            grid.Item(2, Cont).Value = 0
            grid.Item(3, Cont).Value = 0
            grid.Item(4, Cont).Value = 0
            grid.Item(5, Cont).Value = 0
            grid.Item(6, Cont).Value = 0
            grid.Item(7, Cont).Value = 0

SiExiste:
            Fecha = CDate(R("FECHA_VENC"))
            ' The report date is formatted as yyyyMMdd and passed to DameAbonos together with the
            ' supplier key and the document reference.
            Dim Fech1 As String = Format(txtFecha.Fecha, "yyyyMMdd")
            Dim Col As Integer
            Col = DameColumna(Fecha)
            ' SaldoAnt is reset per document: the document amount plus whatever DameAbonos
            ' returns, not a running balance.
            SaldoAnt = R("SALDOTE")
            SaldoAnt += modCxP.DameAbonos(C, Cn, R("CLAVE"), R("REFERENCIA"), Fech1)

            ' A column of 0 means the due date falls on or after Fecha5. That document is left out of
            ' every bucket and out of TOTAL.
            If Col > 0 Then
                grid.Item(Col, Cont).Value += SaldoAnt
            End If
        Next

        ' TOTAL is the sum of the five buckets only, so a row with REZAGADO 100 and SEMANA1 50
        ' gets 150, and documents due at day 28 or later never appear.
        For I = 0 To grid.RowCount - 1
            grid.Item(7, I).Value = grid.Item(2, I).Value + grid.Item(3, I).Value + grid.Item(4, I).Value + grid.Item(5, I).Value + grid.Item(6, I).Value
        Next

        ' A single totals row; column i accumulates grid column i + 2 over every supplier row.
        With gridTotales
            .Rows.Clear()
            .Rows.Add()
            Cont = gridTotales.Rows.Count - 1
            For I = 0 To grid.RowCount - 1
                gridTotales.Item(0, Cont).Value += grid.Item(2, I).Value
                gridTotales.Item(1, Cont).Value += grid.Item(3, I).Value
                gridTotales.Item(2, Cont).Value += grid.Item(4, I).Value
                gridTotales.Item(3, Cont).Value += grid.Item(5, I).Value
                gridTotales.Item(4, Cont).Value += grid.Item(6, I).Value
                gridTotales.Item(5, Cont).Value += grid.Item(7, I).Value
            Next
        End With
        Cursor = Cursors.Default
        ' Printing becomes available only once a refresh has reached this point and set the
        ' boundary dates.
        btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the grid column index for a due date. With Fecha1 = day 0, dates before day 0 return
    ''' 2 (REZAGADO) and days 0..6 inclusive return 3. Days 7..13 return 4, 14..20 return 5 and
    ''' 21..27 return 6. Anything later returns 0.
    ''' </summary>
    Private Function DameColumna(ByVal Fecha As Date) As Integer

        If Fecha < Fecha1 Then
            Return 2
        End If
        If Fecha1 <= Fecha And Fecha2 > Fecha Then
            Return 3
        End If
        If Fecha2 <= Fecha And Fecha3 > Fecha Then
            Return 4
        End If
        If Fecha3 <= Fecha And Fecha4 > Fecha Then
            Return 5
        End If
        If Fecha4 <= Fecha And Fecha5 > Fecha Then
            Return 6
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Draws the five bucket totals (columns 0 to 4 of the totals row) as a 3D pie, labelled by
    ''' column name; buckets equal to zero get no slice.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If gridTotales.Rows.Count = 0 Then Exit Sub
        ' The series is removed and re-added so repeated clicks, or a switch from the column
        ' chart, replace the points instead of adding more.
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        For I = 0 To 4
            If gridTotales.Item(I, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(I).Name, gridTotales.Item(I, gridTotales.Rows.Count - 1).Value)
            End If
        Next
        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"

        ' Enable 3D
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

    End Sub

    ''' <summary>
    ''' Same data as the pie button but drawn as 3D columns; zero buckets are again left out, so
    ''' weeks with no balance have no bar.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If gridTotales.Rows.Count = 0 Then Exit Sub
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        For I = 0 To 4
            If gridTotales.Item(I, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(I).Name, gridTotales.Item(I, gridTotales.Rows.Count - 1).Value)
            End If
        Next
        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"

        ' Enable 3D
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Opens the detailed projection modally for the supplier on the double-clicked row, passing
    ''' its key and name.
    ''' </summary>
    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Dim Cliente, Nombre As String
        ' The double-clicked row, from the event arguments; a header double-click (row -1) opens nothing.
        If e.RowIndex < 0 Then Exit Sub
        Cliente = CStr(grid.Item(grid.Columns("CLAVE").Index, e.RowIndex).Value)
        Nombre = CStr(grid.Item(grid.Columns("NOMBRE").Index, e.RowIndex).Value)
        Dim F As New frmProyeccionCxPDetallado
        F.PROVEEDOR = Cliente
        F.NombreCliente = Nombre
        F.ShowDialog()
        F = Nothing
    End Sub

    ''' <summary>
    ''' Sets the report date from modCxP.DameFecha and fills the supplier range with the lowest and
    ''' highest keys, so by default every supplier is included.
    ''' </summary>
    Private Sub frmAnalisis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = modCxP.DameFecha
        Dim Cmd As SqlClient.SqlCommand
        Dim Sql As String
        Dim Cn As New SqlClient.SqlConnection
        Dim C As New clsConexiones.clsConexiones
        Dim Dt As New DataTable
        ' When the connection fails, the form still opens with the date set and the supplier range
        ' left empty.
        If Not C.Conexion(Cn) Then
            Exit Sub
        End If

        Sql = "Select MIN(clave) from PROVEEDORES"
        Dt = C.LeerSQL(Sql, Cn)
        ' MIN and MAX return one row even on an empty table, with NULL in it, so the IsNull check
        ' leaves the field blank instead of failing on the conversion.
        If Not Dt.Rows(0).IsNull(0) Then txtProveedorIni.Texto = CStr(Dt.Rows(0).Item(0))

        Sql = "Select MAX(Clave) from PROVEEDORES"
        Dt = C.LeerSQL(Sql, Cn)
        If Not Dt.Rows(0).IsNull(0) Then txtProveedorFin.Texto = CStr(Dt.Rows(0).Item(0))

        Cn.Close()
    End Sub

    ''' <summary>
    ''' Opens the supplier lookup and copies the chosen key only if the user confirmed, then returns
    ''' focus to the field.
    ''' </summary>
    Private Sub txtProveedorIni_btnClick() Handles txtProveedorIni.btnClick
        Dim FrmAyuda As New AyudaProveedores.clsAyudaProveedores
        With FrmAyuda
            .Mostrar()
            If .Ok Then
                txtProveedorIni.Texto = (.Clave)
            End If
        End With
        FrmAyuda = Nothing
        txtProveedorIni.Enfoca()
    End Sub

    ''' <summary>
    ''' Same as the start-key lookup, for the end of the supplier range.
    ''' </summary>
    Private Sub txtProveedorFin_btnClick() Handles txtProveedorFin.btnClick
        Dim FrmAyuda As New AyudaProveedores.clsAyudaProveedores
        With FrmAyuda
            .Mostrar()
            If .Ok Then
                txtProveedorFin.Texto = (.Clave)
            End If
        End With
        FrmAyuda = Nothing
        txtProveedorFin.Enfoca()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable whose columns are named by the header texts, then writes it
    ''' cell by cell into a new visible Excel workbook through Interop.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim rowInsert As DataRow
        Dim IndiceColumna, ContRegistro As Integer

        Dim Ds As New System.Data.DataSet
        Ds.Tables.Add()

        For I As Integer = 0 To grid.ColumnCount - 1
            ' Header texts become DataTable column names, so they must be unique; the grid's fixed
            ' headers are.
            Ds.Tables(0).Columns.Add(grid.Columns.Item(I).HeaderText)
        Next

        ' ****** Establecemos las filas del DataTable
        For indRow As Integer = 0 To grid.RowCount - 1
            rowInsert = Ds.Tables(0).NewRow()

            For IndiceColumna = 0 To grid.Columns.Count - 1
                rowInsert.Item(IndiceColumna) = grid.Rows(indRow).Cells.Item(IndiceColumna).Value
            Next

            Ds.Tables(0).Rows.Add(rowInsert)
        Next

        Dim Excel As Microsoft.Office.Interop.Excel.Application
        Dim wBook As Microsoft.Office.Interop.Excel.Workbook
        Dim wSheet As Microsoft.Office.Interop.Excel.Worksheet

        Excel = New Microsoft.Office.Interop.Excel.Application()
        wBook = Excel.Workbooks.Add()
        wSheet = wBook.ActiveSheet()
        wSheet.Name = "Catálogo"

        With Ds.Tables(0)
            IndiceColumna = 0
            ContRegistro = 0
            For Each column As DataColumn In .Columns
                IndiceColumna += 1

                ' Excel cells are 1-based: headers go in row 1 and data starts in row 2, which is
                ' why ContRegistro + 1 is used below.
                Excel.Cells(1, IndiceColumna) = column.ColumnName
            Next

            For Each row As DataRow In .Rows
                ContRegistro += 1
                IndiceColumna = 0

                For Each column As DataColumn In .Columns
                    IndiceColumna += 1
                    Excel.Cells(ContRegistro + 1, IndiceColumna) = row(column.ColumnName)

                Next
            Next
        End With

        wSheet.Columns.AutoFit()

        ' The workbook is shown to the user unsaved; saving is left to them.
        Excel.Visible = True

    End Sub

    ''' <summary>
    ''' Writes the grid to an XML file with its schema and hands that file, plus a format the user
    ''' picks, to the report printer.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
            Exit Sub
        End If

        ' Column names and order must match the grid: values are copied by position I, while
        ' Fila.Cells is read by name.
        Dim Tabla As New DataTable("PROYECCIONCXP")
        Dim Colum As System.Data.DataColumn
        Colum = New System.Data.DataColumn("CLAVE", Type.GetType("System.String"))
        Tabla.Columns.Add(Colum)
        Colum = New System.Data.DataColumn("NOMBRE", Type.GetType("System.String"))
        Tabla.Columns.Add(Colum)
        Colum = New System.Data.DataColumn("REZAGADO", Type.GetType("System.Double"))
        Tabla.Columns.Add(Colum)
        Colum = New System.Data.DataColumn("SEMANA1", Type.GetType("System.Double"))
        Tabla.Columns.Add(Colum)
        Colum = New System.Data.DataColumn("SEMANA2", Type.GetType("System.Double"))
        Tabla.Columns.Add(Colum)
        Colum = New System.Data.DataColumn("SEMANA3", Type.GetType("System.Double"))
        Tabla.Columns.Add(Colum)
        Colum = New System.Data.DataColumn("SEMANA4", Type.GetType("System.Double"))
        Tabla.Columns.Add(Colum)
        Colum = New System.Data.DataColumn("TOTAL", Type.GetType("System.Double"))
        Tabla.Columns.Add(Colum)
        Dim Fila As DataGridViewRow
        Dim Row As DataRow
        Dim I As Integer
        For Each Fila In grid.Rows
            Row = Tabla.NewRow
            I = 0
            For Each Colu As DataGridViewColumn In grid.Columns
                Dim Dato As Object
                Dato = Fila.Cells(Colu.Name).Value
                ' Empty cells become DBNull, since a DataRow does not take Nothing for a typed
                ' column.
                Row.Item(I) = If(Dato Is Nothing, System.DBNull.Value, Dato)
                I += 1

            Next
            Tabla.Rows.Add(Row)
        Next

        Dim Db As New DataSet
        Db.Tables.Add(Tabla)

        Dim Ruta As String
        Ruta = AppPath()
        ' The file goes to an XML folder at the root of the drive that AppPath is on; for example,
        ' a path on drive C gives C:\XML\ProyeccionCxP.xml.
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\ProyeccionCxP.xml"
        Db.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default

        Dim R As New ReportesImpresiones.clsReportesImpresiones

        R.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.TablaXML
        R.Titulo = "PROYECCION DE COBRANZA"
        R.Periodo = "De los PROVEEDORES: " & txtProveedorIni.Texto & " al " & txtProveedorFin.Texto
        ' Week labels run from each start date to the day before the next boundary, for example
        ' day 0 to day 6 for SEMANA1, matching DameColumna's exclusive upper bounds.
        R.Var1 = Format(Fecha1, "dd-MM") & " " & Format(Fecha2.AddDays(-1), "dd-MM")
        R.Var2 = Format(Fecha2, "dd-MM") & " " & Format(Fecha3.AddDays(-1), "dd-MM")
        R.Var3 = Format(Fecha3, "dd-MM") & " " & Format(Fecha4.AddDays(-1), "dd-MM")
        R.Var4 = Format(Fecha4, "dd-MM") & " " & Format(Fecha5.AddDays(-1), "dd-MM")

        Dim Fr As New frmRuta
        Fr.Seccion = "PROYECCCIONCXP"
        Fr.ShowDialog()
        ' Cancelling the format dialog stops here; the XML file has already been written.
        If Not Fr.Ok Then
            Exit Sub
        End If

        ' The chosen format path and the XML path are passed together; the report is built from
        ' the file, not from the grid.
        R.SeleccionFormato(Fr.RutaFormato, Ruta)
        R = Nothing

    End Sub

    Private Sub txtProveedorIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedorIni.Load

    End Sub
End Class
