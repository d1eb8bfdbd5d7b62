' Builds a per-client accounts-receivable aging report as of a cut-off date. btnRefresh_Click
' checks the client range and assembles one SQL query, with optional filters appended through
' MeteCondicion. It then buckets each document's balance by days past due, computed with DameDias,
' into grid, and sums every column into the single row of gridTotales. The chart buttons read only
' gridTotales, while the Excel export and print preview read grid, so those actions show data only
' after a refresh has filled the grids. The load handler sets the default cut-off date and the
' widest client range, and a double-click opens the detailed form for one client.
Imports System.Data.SqlClient
Imports System.Data
Imports clsConexiones.clsConexiones
Public Class frmAntiguedadCxC
    ''' <summary>
    ''' Filter text shared between MeteCondicion and btnRefresh_Click; the refresh resets it to
    ''' empty before adding filters, so nothing carries over between runs.
    ''' </summary>
    Dim Condicion As String
    ''' <summary>
    ''' Prefixes each fragment with " AND " so the result can follow the query's fixed WHERE clause;
    ''' for example, vendor V1 yields " AND  CLIENTES.VENDEDOR ='V1' ".
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        Condicion = Condicion & " AND "
        Condicion = Condicion & Texto
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click


        ' Only one key filled in stops the refresh; both empty or both filled passes this check.
        If Len(txtClienteIni.Texto) > 0 And Len(txtClienteFin.Texto) = 0 Then
            MsgBox("Debes especificar la clave del cliente final.")
            txtClienteFin.Enfoca()
            Exit Sub
        ElseIf Len(txtClienteIni.Texto) = 0 And Len(txtClienteFin.Texto) > 0 Then
            MsgBox("Debes especificar la clave del cliente inicial  .")
            txtClienteIni.Enfoca()
            Exit Sub
        End If

        ' The connection-failure exit below restores the default cursor before leaving.
        Me.Cursor = Cursors.WaitCursor


        Dim Fecha As Date
        Dim NewColumn As DataGridViewColumn
        Dim Col As Integer
        Dim RowIndex As Integer

        ' Fecha is the cut-off date that DameDias measures each due date against.
        Fecha = txtFecha.Fecha.ToString
        Dim Variable As String
        Dim Abono As Double
        Dim FechaVence As Date

        Dim Intervalo As Integer
        ' Val gives 0 for non-numeric text, and all three bucket limits are multiples of this
        ' value; with 30 the limits are 30, 60 and 90.
        Intervalo = Val(txtIntervalo.Texto)
        Dim Intervalo2 As Integer
        Dim Intervalo3 As Integer
        Dim Intervalo4 As Integer

        Intervalo2 = Intervalo
        Intervalo3 = Intervalo * 2
        Intervalo4 = Intervalo * 3

        ' gridTotales receives the same headers as grid from SALDO onward, so totals column k
        ' matches grid column k+2; the totals loop and both charts depend on that offset.
        gridTotales.Columns.Clear()

        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")
        With grid
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            ' Column order is fixed: CLAVE 0, NOMBRE 1, SALDO 2, POR VENCER 3, then the three
            ' intervals 4 to 6 and the open-ended bucket 7; later code addresses buckets by these
            ' positions.
            .Columns.Add("CLAVE", "CLAVE")
            .Columns.Add("NOMBRE", "NOMBRE")

            .Columns.Add("SALDO", "SALDO")
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add("SALDO", "SALDO")
            gridTotales.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Variable = "POR VENCER"
            .Columns.Add(Variable, Variable)
            .Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Variable, Variable)
            gridTotales.Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Str puts a leading space before non-negative numbers, so with an interval of 30 the
            ' headers read "0- 30", " 31- 60", " 61- 90" and " 91-XXX".
            Variable = "0-" & Str(Intervalo2)
            .Columns.Add(Variable, Variable)
            .Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Variable, Variable)
            gridTotales.Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            Variable = Str(Intervalo2 + 1) & "-" & Str(Intervalo3)
            .Columns.Add(Variable, Variable)
            .Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Variable, Variable)
            gridTotales.Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            Variable = Str(Intervalo3 + 1) & "-" & Str(Intervalo4)
            .Columns.Add(Variable, Variable)
            .Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Variable, Variable)
            gridTotales.Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            Variable = Str(Intervalo4 + 1) & "-" & "XXX"
            .Columns.Add(Variable, Variable)
            .Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Variable, Variable)
            gridTotales.Columns(Variable).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Variable).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Refresh()
        End With

        'Leer los datos
        Dim RowNum As Integer
        Dim Cond As String
        ' Filters are rebuilt from the current text boxes on every refresh.
        Condicion = ""

        If Len(txtVendedor.Texto) > 0 Then
            ' Doubling single quotes keeps a value that contains an apostrophe inside its SQL
            ' string literal.
            MeteCondicion(" CLIENTES.VENDEDOR ='" & Replace(txtVendedor.Texto, "'", "''") & "' ")
        End If

        If cboEmpresa.Text <> "" Then
            MeteCondicion(" CXC.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "'")
        End If

        If Len(txtZona.Texto) > 0 Then
            ' The zone is matched with wildcards on both sides, so any zone containing the typed
            ' text qualifies.
            MeteCondicion(" CLIENTES.ZONA LIKE '%" & Replace(txtZona.Texto, "'", "''") & "%'")
        End If

        Dim PivoteStr As String
        ' The cut-off goes to the server functions as yyyyMMdd text, for example 20240315.
        PivoteStr = Format(txtFecha.Fecha, "yyyyMMdd")

        ' One row per client, account, reference and due date, limited to rows with CABEZA = 1 and
        ' STATUS 'A'. SALDO is the movement plus TraerAbonosFecha with 'A', minus it with 'C',
        ' minus the rounded TraerDevolucionesPorAplicar sum for that account and reference.
        ' Sorting by name keeps each client's documents together.
        Cond = "SELECT     TOP (100) PERCENT CLIENTES_1.CLAVE, CLIENTES_1.NOMBRE, SUM(DISTINCT CXC.MOVIMIENTO + ISNULL " & _
                "          (dbo.TraerAbonosFecha(CLIENTES_1.CLAVE, CXC.REFERENCIA, 'A', '" & PivoteStr & " ' ), 0) " & _
                "          - ISNULL              (dbo.TraerAbonosFecha(CLIENTES_1.CLAVE, CXC.REFERENCIA, 'C', '" & PivoteStr & "  '), 0) - ISNULL " & _
                "                             ((SELECT     ROUND(SUM(dbo.TraerDevolucionesPorAplicar(CUENTA, REFERENCIA)), 2) AS Expr1 " & _
                "                                 FROM          CXC AS OT_1 " & _
                "                                 WHERE      (CUENTA = CXC.CUENTA) AND (REFERENCIA = CXC.REFERENCIA)), 0)) AS SALDO, CXC.REFERENCIA, CXC.FECHA_VENC " & _
                "FROM         CLIENTES INNER JOIN " & _
                "                      CXC ON CLIENTES.CLAVE = CXC.CLIENTE " & _
                "                      RIGHT OUTER JOIN CLIENTES AS CLIENTES_1 ON CXC.CLIENTE = CLIENTES_1.CLAVE   " & _
                "                      WHERE dbo.CXC.CABEZA = 1 AND dbo.CXC.STATUS = 'A'" & _
                "AND CLIENTES_1.CLAVE BETWEEN '" & Replace(txtClienteIni.Texto, "'", "''") & "' AND '" & Replace(txtClienteFin.Texto, "'", "''") & "' " & _
                Condicion & _
                " GROUP BY CLIENTES_1.CLAVE, CLIENTES_1.NOMBRE, CXC.CUENTA, CXC.REFERENCIA, CXC.FECHA_VENC " & _
                " ORDER BY CLIENTES_1.NOMBRE"

        Dim Conn As New clsConexiones.clsConexiones
        Dim Conexion As New SqlClient.SqlConnection
        ' On failure the grids keep their new headers but no rows, and the cursor is restored.
        If Not Conn.Conexion(Conexion) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim Tabla As New DataTable
        Tabla = Conn.LeerSQL(Cond, Conexion)

        Conexion.Close()
        For Each Row As DataRow In Tabla.Rows
            'Checar si existe esta cuenta
            For RowNum = 0 To grid.RowCount - 1
                If grid.Item(grid.Columns("CLAVE").Index, RowNum).Value = Row("CLAVE") Then
                    RowIndex = RowNum
                    Exit For
                End If
            Next


            ' A new client starts with every amount cell at 0, so the += updates below add to
            ' numbers.
            If RowNum > grid.RowCount - 1 Then
                grid.Rows.Add()
                RowIndex = grid.Rows.Count - 1
                grid.Item(grid.Columns("CLAVE").Index, RowIndex).Value = Row("CLAVE")
                grid.Item(grid.Columns("NOMBRE").Index, RowIndex).Value = Row("NOMBRE")
                grid.Item(grid.Columns("SALDO").Index, RowIndex).Value = 0
                ' Columns 3 to 7 are the POR VENCER and interval buckets, addressed by position
                ' rather than by their changing header names.
                grid.Item(3, RowIndex).Value = 0
                grid.Item(4, RowIndex).Value = 0
                grid.Item(5, RowIndex).Value = 0
                grid.Item(6, RowIndex).Value = 0
                grid.Item(7, RowIndex).Value = 0
            End If

            FechaVence = Row("FECHA_VENC")
            Dim Dias As Long = 0
            ' Positive Dias means days past due and negative means not yet due.
            Dias = DameDias(FechaVence, Fecha)
            Abono = Row("SALDO")
            ' DameAbonos is given the same client, reference and cut-off, and its value is added
            ' to the queried balance before bucketing.
            Abono = Abono + DameAbonos(Conn, Conexion, Row("CLAVE"), Row("REFERENCIA"), PivoteStr)
            ' SALDO accumulates every document, but a bucket receives only a non-zero amount.
            grid.Item(grid.Columns("SALDO").Index, RowIndex).Value += Abono
            If Abono <> 0 Then
                ' With an interval of 30: Dias -5 goes to column 3, 0 to 30 to column 4, 31 to 60
                ' to column 5, 61 to 90 to column 6, and 91 or more to column 7. Dias is a whole
                ' number, so the ranges leave no gaps.
                If Dias < 0 Then
                    grid.Item(3, RowIndex).Value += Abono
                ElseIf Dias >= 0 And Dias <= Intervalo2 Then
                    grid.Item(4, RowIndex).Value += Abono
                ElseIf Dias >= Intervalo2 + 1 And Dias <= Intervalo3 Then
                    grid.Item(5, RowIndex).Value += Abono
                ElseIf Dias >= Intervalo3 + 1 And Dias <= Intervalo4 Then
                    grid.Item(6, RowIndex).Value += Abono
                ElseIf Dias >= Intervalo4 + 1 Then
                    grid.Item(7, RowIndex).Value += Abono
                End If
            End If

        Next
        With grid
            Dim row2 As Integer
            ' Walking backward keeps RemoveAt from shifting rows not yet visited; a client is
            ' dropped when its total SALDO is exactly 0, even if it holds positive and negative
            ' documents that cancel out.
            For row2 = .RowCount - 1 To 0 Step -1
                If .Item(2, row2).Value = 0 Then
                    .Rows.RemoveAt(row2)
                End If
            Next

        End With

        With gridTotales
            ' The totals row starts with empty cells; VB late-bound addition treats an empty
            ' (Nothing) value as zero, so the first += just stores the grid value.
            .Rows.Clear()
            .Rows.Add()
            RowIndex = gridTotales.Rows.Count - 1

            ' Adds grid columns 2 to 7 into totals columns 0 to 5, following the column offset of
            ' two.
            For row2 As Integer = 0 To grid.RowCount - 1
                gridTotales.Item(0, RowIndex).Value += grid.Item(2, row2).Value
                gridTotales.Item(1, RowIndex).Value += grid.Item(3, row2).Value
                gridTotales.Item(2, RowIndex).Value += grid.Item(4, row2).Value
                gridTotales.Item(3, RowIndex).Value += grid.Item(5, row2).Value
                gridTotales.Item(4, RowIndex).Value += grid.Item(6, row2).Value
                gridTotales.Item(5, RowIndex).Value += grid.Item(7, row2).Value
            Next
        End With

        Me.Cursor = Cursors.Default
        ' Printing is enabled only after a refresh has filled the grid.
        btnImprimir.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns the whole number of days from the due date to the cut-off date; negative when not yet due.
    ''' </summary>
    Private Function DameDias(ByVal FechaVence As Date, ByVal Pivote As Date) As Long
        Dim Result As Long = 0
        ' TotalDays is a Double and assigning it to Long rounds it. A due date of the 10th with a
        ' cut-off of the 15th gives -5, which is negated to 5 days overdue.
        Result = (FechaVence - Pivote).TotalDays
        Result = -Result
        Return Result
    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' The series is removed and added again so repeated clicks do not stack points.
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        If gridTotales.Rows.Count = 0 Then Exit Sub

        ' Index 0 is SALDO and is skipped, so only the five buckets are plotted; buckets with a
        ' zero total get no slice.
        For index = 1 To 5
            If gridTotales.Item(index, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(index).Name, gridTotales.Item(index, gridTotales.Rows.Count - 1).Value)
            End If

        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub


    ''' <summary>
    ''' Plots the same five non-zero bucket totals as the pie button, drawn as columns.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        If gridTotales.Rows.Count = 0 Then Exit Sub
        For index = 1 To 5
            If gridTotales.Item(index, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(index).Name, gridTotales.Item(index, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub


    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Dim Cliente As String
        Dim NombreCliente As String
        Dim Forma As frmAntiguedadCxCDetallado
        ' A header double-click reports row -1, which holds no client.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Cliente = grid.Item(grid.Columns("CLAVE").Index, e.RowIndex).Value
        NombreCliente = grid.Item(grid.Columns("NOMBRE").Index, e.RowIndex).Value
        Forma = New frmAntiguedadCxCDetallado
        Forma.Fecha = txtFecha.Fecha
        Forma.Cliente = Cliente
        Forma.NombreCliente = NombreCliente
        ' The date and interval are read from the text boxes now, not from the last refresh, so
        ' edits made after refreshing change what the detail form receives.
        Forma.Intervalo = Val(txtIntervalo.Texto)
        Forma.ShowDialog()
        Forma = Nothing
    End Sub

    Private Sub frmAntiguedad_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim SQL As String
        ' The cut-off date defaults to the value returned by DameFecha.
        txtFecha.Fecha = DameFecha()

        Dim Conn As New clsConexiones.clsConexiones
        Dim Conexion As New SqlClient.SqlConnection
        If Not Conn.Conexion(Conexion) Then
            Exit Sub
        End If

        Dim Tabla As New DataTable
        ' The lowest and highest client keys make the default range cover every client.
        SQL = "Select MIN(clave) from clientes"
        Tabla = Conn.LeerSQL(SQL, Conexion)

        ' An aggregate over an empty table returns one NULL row, so IsNull leaves the text box
        ' unchanged instead of failing.
        If Not Tabla.Rows(0).IsNull(0) Then txtClienteIni.Texto = Tabla.Rows(0)(0)

        SQL = "Select MAX(Clave) from clientes"
        Tabla = Conn.LeerSQL(SQL, Conexion)
        If Not Tabla.Rows(0).IsNull(0) Then txtClienteFin.Texto = Tabla.Rows(0)(0)
        Conexion.Close()



    End Sub

    Private Sub txtClienteIni_btnClick() Handles txtClienteIni.btnClick
        ' The lookup dialog changes the key only when it reports Ok; cancelling keeps the previous
        ' value.
        Dim Forma As New AyudaClientes.clsAyudaClientes
        With Forma
            .Mostrar()


            If .Ok Then
                txtClienteIni.Texto = .Clave
            End If

        End With
        Forma = Nothing
        txtClienteIni.Enfoca()

    End Sub

    Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
        Dim Forma As New AyudaClientes.clsAyudaClientes
        With Forma
            .Mostrar()


            If .Ok Then
                txtClienteFin.Texto = .Clave
            End If

        End With
        Forma = Nothing
        txtClienteFin.Enfoca()
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click

        Me.Close()
    End Sub

    Private Sub btnExpExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExpExcel.Click
        Dim Rows As Integer = grid.Rows.Count - 1
        Dim dataSet As New DataSet

        ' The grid is first copied into a DataTable whose columns take the grid's header texts, so
        ' the sheet headers match what the user saw.
        dataSet.Tables.Add()

        '/ AGREGAR NOMBRE DE LAS COLUMNAS A LA TABLA (DATASET)
        For i As Integer = 0 To grid.ColumnCount - 1
            dataSet.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next

        '/ AGREGAR LAS FILAS DEL DATAGRID A LA TABLA (DATASET)
        For Row As Integer = 0 To grid.RowCount - 1
            Dim Renglon As DataRow = dataSet.Tables(0).NewRow()
            For i As Integer = 0 To grid.Columns.Count - 1
                Renglon(i) = grid.Rows(Row).Cells(i).Value
            Next
            dataSet.Tables(0).Rows.Add(Renglon)
        Next

        '/ EXPORTAR INFORMACION A EXCEL
        Dim application As New Microsoft.Office.Interop.Excel.Application
        Dim workBook As Microsoft.Office.Interop.Excel.Workbook = application.Workbooks.Add()
        Dim workSheet As Microsoft.Office.Interop.Excel.Worksheet = workBook.ActiveSheet

        workSheet.Name = "Catálogo"

        '/ CREAR CABECERAS (NOMBRE DE COLUMAS TABLA EXCEL)
        Dim dt As DataTable = dataSet.Tables(0)
        Dim i2 As Integer = 0
        Dim i3 As Integer = 0

        For Each Col As DataColumn In dt.Columns
            i2 = i2 + 1
            ' Excel cells are 1-based; headers go in row 1, and data starts in row 2 through the
            ' i3 + 1 offset.
            application.Cells(1, i2) = Col.ColumnName
        Next

        '/ AGREGAR LAS FILAS DE DATA GRID A LA TABLA EXCEL
        For Each Row As DataRow In dt.Rows
            i3 = i3 + 1
            i2 = 0
            For Each Col As DataColumn In dt.Columns
                i2 = i2 + 1
                application.Cells(i3 + 1, i2) = Row(Col.ColumnName)
            Next
        Next

        workSheet.Columns.AutoFit()

        Dim bol As Boolean = False
        Try
        Catch ex As Exception
            bol = False
        End Try

        '/ MOSTRAR DOCUMENTO EXCEL
        application.Visible = True
        ' Once the workbook is visible, the COM references are released from the worksheet up to
        ' the application, and Excel stays open for the user.
        If System.Runtime.InteropServices.Marshal.IsComObject(application) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(workSheet)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(workBook)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(application)
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

        ' An empty grid, before any refresh or after every client was dropped, stops here.
        If grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
            Exit Sub
        End If

        '****************************************************************************************************
        'LABORATORIO 1
        '****************************************************************************************************
        Dim dataTable As New DataTable("ANALISIS")
        Dim column As DataColumn
        Dim row As DataRow

        'CLAVE
        column = New DataColumn("CLAVE", Type.GetType("System.String"))
        dataTable.Columns.Add(column)

        'NOMBRE
        column = New DataColumn("NOMBRE", Type.GetType("System.String"))
        dataTable.Columns.Add(column)

        'SALDO
        column = New DataColumn("SALDO", Type.GetType("System.Double"))
        dataTable.Columns.Add(column)

        'POR VENCER
        column = New DataColumn("PorVencer", Type.GetType("System.Double"))
        dataTable.Columns.Add(column)

        'PERIODO1
        column = New DataColumn("Periodo1", Type.GetType("System.Double"))
        dataTable.Columns.Add(column)

        'PERIODO2
        column = New DataColumn("Periodo2", Type.GetType("System.Double"))
        dataTable.Columns.Add(column)

        'PERIODO3
        column = New DataColumn("Periodo3", Type.GetType("System.Double"))
        dataTable.Columns.Add(column)

        'PERIODO4
        column = New DataColumn("Periodo4", Type.GetType("System.Double"))
        dataTable.Columns.Add(column)

        ' Cells are copied by position into ANALISIS, so grid must keep exactly these eight
        ' columns in this order; an empty cell is stored as DBNull.
        For Each gridrow As DataGridViewRow In grid.Rows
            row = dataTable.NewRow
            Dim I As Integer = 0
            For Each gridCol As DataGridViewColumn In grid.Columns
                Dim Valor As Object = gridrow.Cells(gridCol.Name).Value
                row.Item(I) = If(Valor Is Nothing, DBNull.Value, Valor)
                I += 1
            Next
            dataTable.Rows.Add(row)

        Next
        '***************************************************************************************************
        'LABORATORIO 2
        '***************************************************************************************************
        Dim ReportDataSet As DataSet
        ReportDataSet = New DataSet
        ReportDataSet.Tables.Add(dataTable)

        Dim RutaReporte As String = AppPath()
        ' Only the root of AppPath()'s drive is kept, so a path starting with "C:" writes
        ' the file to C:\XML\PronosticoCxC.xml.
        RutaReporte = System.IO.Path.GetPathRoot(AppPath())

        RutaReporte = RutaReporte & "\XML\PronosticoCxC.xml"
        ' The schema is written with the data so the column types survive for the report reader;
        ' the XML folder must already exist for WriteXml to succeed.
        ReportDataSet.WriteXml(RutaReporte, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default
        'Mostar Prevista
        Dim Report As ReportesImpresiones.clsReportesImpresiones
        Report = New ReportesImpresiones.clsReportesImpresiones

        Report.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Adicional
        Report.Titulo = "ANTIGÜEDAD DE SALDOS"
        Report.Periodo = "De los clientes: " & txtClienteIni.Texto & " al " & txtClienteFin.Texto
        ' Var1 to Var4 carry the current headers of grid columns 4 to 7, for example "0- 30", so
        ' the printed report shows the same interval labels.
        Report.Var1 = grid.Columns(4).HeaderText
        Report.Var2 = grid.Columns(5).HeaderText
        Report.Var3 = grid.Columns(6).HeaderText
        Report.Var4 = grid.Columns(7).HeaderText


        Dim Ruta As frmRuta
        Ruta = New frmRuta
        Ruta.Seccion = "ANTIGUEDADCXC"
        Ruta.ShowDialog()

        ' Cancelling the format dialog leaves the XML file already written, but no report is
        ' shown.
        If Not Ruta.Ok Then
            Exit Sub
        End If

        Report.SeleccionFormato(Ruta.RutaFormato, RutaReporte)

        Report = Nothing

    End Sub

    Private Sub grid_CellContentClick_1(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub
End Class
