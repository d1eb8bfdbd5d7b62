' Shows one customer's open receivables spread by due date into an overdue bucket, four weekly
' buckets and a later bucket, with a totals row, two charts, an Excel export and a printed report.
' The caller sets Cliente, NombreCliente and Fecha before the form loads, and the load handler
' copies them into the controls. Refrescar, run from the refresh button or the one-shot timer,
' queries CXC, rebuilds both grids and stores the week boundaries Fecha1 to Fecha5. DameColumna
' maps each due date to a grid column using those boundaries, and the totals row sums those
' columns by position. Charts read the totals row, export and print read the detail grid, and
' printing reuses the boundaries for its column labels.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsAccesos.Acceso
Imports ClassLibrary1.UserControl1
Imports System.Data
Imports System.Drawing.Color
Imports System.Windows.Forms.DataVisualization.Charting
Imports ReportesImpresiones


Public Class frmProyeccionCxCDetallado
    Public Intervalo As Integer = 15
    ''' <summary>
    ''' The customer key every query filters on; it changes only through the caller or the customer
    ''' help dialog, never through typing in txtCliente.
    ''' </summary>
    Public Cliente As String
    Public NombreCliente As String
    ''' <summary>
    ''' Only seeds txtFecha at load; refreshes read the control, not this field.
    ''' </summary>
    Public Fecha As Date
    ''' <summary>
    ''' Week boundaries written by Refrescar and read by DameColumna and the print labels; they hold
    ''' the Date default until the first refresh.
    ''' </summary>
    Dim Fecha1 As Date
    Dim Fecha2 As Date
    Dim Fecha3 As Date
    Dim Fecha4 As Date
    Dim Fecha5 As Date
    ''' <summary>
    ''' Has no Handles clause; the close button is wired to btnCerrar_Click_1.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

#Region "Grid"

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        Refrescar()
    End Sub


    ''' <summary>
    ''' Rebuilds the detail grid and the one-row totals grid from scratch on every call, placing
    ''' each document's SALDO in exactly one bucket column, then enables printing.
    ''' </summary>
    Private Sub Refrescar()
        Dim FechaCompleta As Date = CType(txtFecha.Fecha.ToString, Date)
        ' Boundaries are seven days apart: with txtFecha at 10 Jan they are 10 Jan, 17 Jan, 24
        ' Jan, 31 Jan and 7 Feb.
        Fecha1 = CType(txtFecha.Texto, Date)
        Fecha2 = Fecha1.AddDays(7)
        Fecha3 = Fecha2.AddDays(7)
        Fecha4 = Fecha3.AddDays(7)
        Fecha5 = Fecha4.AddDays(7)

        ' Clearing the columns also drops the previous totals row.
        gridTotales.Columns.Clear()
        grid.RowsDefaultCellStyle.BackColor = White
        grid.AlternatingRowsDefaultCellStyle.BackColor = modCxC.ConvertToRbg("#EBEBE0")
        Dim NumFilas As Integer

        With grid
            ' Unbinding first lets the grid be cleared and filled row by row below.
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("REFERENCIA", "REFERENCIA")
            .Columns.Add("FECHA", "FECHA")
            .Columns.Add("FECHA_VENC", "FECHA_VENC")

            ' Column order here fixes the positions the rest of the class uses: grid
            ' REZAGADO..POSTERIORES at 3..8 and gridTotales at 0..5 with TOTAL at 6, so inserting
            ' or reordering a column shifts DameColumna, the totals loop and the print copy.
            Dim Nombre As String
            Nombre = "REZAGADO"
            .Columns.Add(Nombre, Nombre)
            .Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Nombre, Nombre)
            gridTotales.Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Nombre = "SEMANA1"
            .Columns.Add(Nombre, Nombre)
            .Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Nombre, Nombre)
            gridTotales.Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Nombre = "SEMANA2"
            .Columns.Add(Nombre, Nombre)
            .Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Nombre, Nombre)
            gridTotales.Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Nombre = "SEMANA3"
            .Columns.Add(Nombre, Nombre)
            .Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Nombre, Nombre)
            gridTotales.Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Nombre = "SEMANA4"
            .Columns.Add(Nombre, Nombre)
            .Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Nombre, Nombre)
            gridTotales.Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Nombre = "POSTERIORES"
            .Columns.Add(Nombre, Nombre)
            .Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Nombre, Nombre)
            gridTotales.Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' TOTAL exists only in the totals grid; the detail grid has no per-row total.
            Nombre = "TOTAL"

            gridTotales.Columns.Add(Nombre, Nombre)
            gridTotales.Columns(Nombre).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Nombre).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Refresh()

            Dim SQL As String
            ' Lists every CXC document of the customer with a nonzero balance, joined to CLIENTES
            ' on the key; single quotes are doubled so the literal stays well formed.
            SQL = "SELECT     TOP (100) PERCENT dbo.CXC.REFERENCIA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, dbo.CXC.CARGO, " & _
                "dbo.CXC.ABONO, dbo.CXC.SALDO " & _
                "   FROM         dbo.CLIENTES INNER JOIN  " & _
                    " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE " & _
                        " WHERE   (dbo.CXC.SALDO <> 0) AND (dbo.CLIENTES.CLAVE = '" & Replace(Cliente, "'", "''") & "') "
            ' An empty company box leaves out the filter, so all companies are included.
            If cboEmpresa.Text <> "" Then
                SQL += " AND CXC.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "' "
            End If
            SQL += " ORDER BY dbo.CXC.ID"

            Dim Con As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection
            ' On a failed connection the grids keep their new columns but no rows, and btnImprimir
            ' keeps whatever state it had.
            If Not Con.Conexion(Cnn) Then
                Exit Sub
            End If
            Dim dt As New DataTable
            dt = Con.LeerSQL(SQL, Cnn)
            Cnn.Close()
            grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"


            ' One grid row per query row, copied by column name.
            For Each row As DataRow In dt.Rows
                grid.Rows.Add()
                NumFilas = grid.Rows.Count - 1
                grid.Item(grid.Columns("REFERENCIA").Index, NumFilas).Value = row.Item("REFERENCIA")
                grid.Item(grid.Columns("FECHA").Index, NumFilas).Value = row.Item("FECHA")
                grid.Item(grid.Columns("FECHA_VENC").Index, NumFilas).Value = row.Item("FECHA_VENC")

                ' Zeroing all six buckets means the sums below never meet an empty bucket cell.
                grid.Item(3, NumFilas).Value = 0
                grid.Item(4, NumFilas).Value = 0
                grid.Item(5, NumFilas).Value = 0
                grid.Item(6, NumFilas).Value = 0
                grid.Item(7, NumFilas).Value = 0
                grid.Item(8, NumFilas).Value = 0
                Dim Fecha As Date
                Dim ColumnaFecha As Integer
                Fecha = CType(row.Item("FECHA_VENC"), Date)
                ColumnaFecha = DameColumna(Fecha)
                ' Only the bucket chosen from FECHA_VENC receives the balance; because it was just
                ' zeroed, the cell ends up equal to SALDO.
                grid.Item(ColumnaFecha, NumFilas).Value = grid.Item(ColumnaFecha, NumFilas).Value + row.Item("SALDO")
            Next

        End With

        With gridTotales
            .Rows.Clear()
            .Rows.Add()
            NumFilas = gridTotales.Rows.Count - 1
            ' Adds every detail row's bucket values into the single totals row, shifting each
            ' index by three, for example grid column 4 (SEMANA1) into totals column 1.
            For i As Integer = 0 To grid.RowCount - 1
                gridTotales.Item(0, NumFilas).Value = gridTotales.Item(0, NumFilas).Value + grid.Item(3, i).Value
                gridTotales.Item(1, NumFilas).Value = gridTotales.Item(1, NumFilas).Value + grid.Item(4, i).Value
                gridTotales.Item(2, NumFilas).Value = gridTotales.Item(2, NumFilas).Value + grid.Item(5, i).Value
                gridTotales.Item(3, NumFilas).Value = gridTotales.Item(3, NumFilas).Value + grid.Item(6, i).Value
                gridTotales.Item(4, NumFilas).Value = gridTotales.Item(4, NumFilas).Value + grid.Item(7, i).Value
                gridTotales.Item(5, NumFilas).Value = gridTotales.Item(5, NumFilas).Value + grid.Item(8, i).Value
            Next

            Dim Total As Double
            ' TOTAL is the sum of all six bucket totals, so it equals the customer's whole open
            ' balance for the query.
            Total = gridTotales.Item(0, NumFilas).Value + gridTotales.Item(1, NumFilas).Value + gridTotales.Item(2, NumFilas).Value + gridTotales.Item(3, NumFilas).Value + gridTotales.Item(4, NumFilas).Value + gridTotales.Item(5, NumFilas).Value

            gridTotales.Item(6, NumFilas).Value = Total

        End With

        btnImprimir.Enabled = True

    End Sub

    ''' <summary>
    ''' Lower bounds are exclusive and upper bounds inclusive, except SEMANA1, which includes
    ''' Fecha1. With Fecha1 = 10 Jan: due 9 Jan returns 3, 10 Jan and 17 Jan return 4, 18 Jan
    ''' returns 5, and 8 Feb returns 8 (POSTERIORES). Comparisons use the full Date values, so a
    ''' time part on FECHA_VENC counts.
    ''' </summary>
    Private Function DameColumna(ByVal Fecha As Date) As Integer
        If Fecha < Fecha1 Then
            Return ((3))
        ElseIf Fecha1 <= Fecha And Fecha2 >= Fecha Then
            Return ((4))
        ElseIf Fecha2 < Fecha And Fecha3 >= Fecha Then
            Return ((5))
        ElseIf Fecha3 < Fecha And Fecha4 >= Fecha Then
            Return ((6))
        ElseIf Fecha4 < Fecha And Fecha5 >= Fecha Then
            Return ((7))
        Else
            Return ((8))
        End If

    End Function
    ''' <summary>
    ''' Returns the absolute distance in days whichever date is later: 1 Mar against 4 Mar gives 3
    ''' in either order. CLng rounds TotalDays to the nearest whole number, halves to even, so 2.5
    ''' days gives 2.
    ''' </summary>
    Private Function DameDias(ByVal FechaVence As Date, ByVal Pivote As Date) As Long
        Dim Dias As Long = 0
        If FechaVence > Pivote Then
            Dim Span As TimeSpan = FechaVence - Pivote
            Dias = CLng(Span.TotalDays)
        ElseIf FechaVence <= Pivote Then
            Dim Span As TimeSpan = Pivote - FechaVence
            Dias = CLng(Span.TotalDays)
        End If
        Return ((Dias))
    End Function

#End Region

    ''' <summary>
    ''' The help dialog's key is written both to the control and to Cliente, which is what Refrescar
    ''' and printing query.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes
        With Ayuda
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
                Cliente = .Clave
            End If
        End With
        Ayuda = Nothing
        txtCliente.Enfoca()

    End Sub

    ''' <summary>
    ''' Fills the controls from the public fields the caller set; it does not refresh the grids.
    ''' </summary>
    Private Sub frmAnalisisDetalle_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtFecha.Fecha = Fecha
        txtCliente.Texto = Cliente
        txtNombreCliente.Texto = NombreCliente
    End Sub

    Private Sub btnCerrar_Click_1(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


#Region "Reportes"

    ''' <summary>
    ''' Copies the detail grid into a DataTable, writes it cell by cell into a new Excel workbook
    ''' through Office interop, then hands the visible Excel window to the user.
    ''' </summary>
    Private Sub btnExpExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExpExcel.Click

        Dim NumFilas As Integer = grid.Rows.Count - 1
        Dim Dt As New DataSet
        Dt.Tables.Add()
        For i As Integer = 0 To grid.ColumnCount - 1
            ' Columns added by name alone are String columns, so dates and amounts reach Excel as
            ' text.
            Dt.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next
        For i As Integer = 0 To grid.RowCount - 1
            Dim DrNew As DataRow
            DrNew = Dt.Tables(0).NewRow()
            For j As Integer = 0 To grid.Columns.Count - 1
                DrNew(j) = grid.Rows(i).Cells(j).Value
            Next
            Dt.Tables(0).Rows.Add(DrNew)
        Next

        Dim objExcel As New Microsoft.Office.Interop.Excel.Application
        Dim objLibro As Microsoft.Office.Interop.Excel.Workbook = objExcel.Workbooks.Add
        Dim objSheets As Microsoft.Office.Interop.Excel.Worksheet 'sheets
        objSheets = objLibro.ActiveSheet
        objSheets.Name = "Catálogo"
        Dim dt2 As DataTable = Dt.Tables(0)
        Dim numcolumns As Integer = 0
        Dim numrows As Integer = 0

        ' Row 1 holds the headers, so data rows are written from row 2 onward.
        For Each objcolm As DataColumn In dt2.Columns
            numcolumns = (numcolumns + 1)
            objExcel.Cells(1, numcolumns) = objcolm.ColumnName
        Next
        For Each objrfrow As DataRow In dt2.Rows
            numrows = numrows + 1
            numcolumns = 0
            For Each objcolm As DataColumn In dt2.Columns
                numcolumns = (numcolumns + 1)
                objExcel.Cells((numrows + 1), numcolumns) = objrfrow(objcolm.ColumnName)
            Next
        Next
        objSheets.Columns.AutoFit()
        Dim Exportado As Boolean = False
        Try
        Catch ex As Exception
            Exportado = False
        End Try
        ' Excel is made visible and left open; the workbook is never saved here.
        objExcel.Visible = True
    End Sub

    ''' <summary>
    ''' Plots the first five totals (REZAGADO through SEMANA4) as a 3D pie, skipping zero buckets;
    ''' POSTERIORES and TOTAL are not plotted.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")

        ' The series has already been reset, so with no totals row the chart is left empty.
        If gridTotales.Rows.Count = 0 Then Exit Sub
        For i As Integer = 0 To 4
            If gridTotales.Item(i, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(i).Name, gridTotales.Item(i, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Same data and skipping rule as the pie button, drawn as a 3D column chart.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")

        If gridTotales.Rows.Count = 0 Then Exit Sub
        For i As Integer = 0 To 4
            If gridTotales.Item(i, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(i).Name, gridTotales.Item(i, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Builds a typed table from the detail grid plus the customer's CLIENTES row, saves both as
    ''' XML with schema and lets the report class open it in a format chosen by the user.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        ' The check uses the detail grid only; an empty refresh still stops here.
        If grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
            Exit Sub
        End If
        Dim dt As New DataTable("PROYECCIONCXC")
        Dim dColClave As New DataColumn("CLAVE", Type.GetType("System.String"))
        dt.Columns.Add(dColClave)

        Dim dColFecha As New DataColumn("FECHA", Type.GetType("System.DateTime"))
        dt.Columns.Add(dColFecha)
        Dim dColFechaVence As New DataColumn("FECHA_VENC", Type.GetType("System.DateTime"))
        dt.Columns.Add(dColFechaVence)
        Dim dColRezagado As New DataColumn("REZAGADO", Type.GetType("System.Double"))
        dt.Columns.Add(dColRezagado)
        Dim dColSemana1 As New DataColumn("SEMANA1", Type.GetType("System.Double"))
        dt.Columns.Add(dColSemana1)
        Dim dColSemana2 As New DataColumn("SEMANA2", Type.GetType("System.Double"))
        dt.Columns.Add(dColSemana2)
        Dim dColSemana3 As New DataColumn("SEMANA3", Type.GetType("System.Double"))
        dt.Columns.Add(dColSemana3)
        Dim dColSemana4 As New DataColumn("SEMANA4", Type.GetType("System.Double"))
        dt.Columns.Add(dColSemana4)
        Dim dColPosterior As New DataColumn("POSTERIOR", Type.GetType("System.Double"))
        dt.Columns.Add(dColPosterior)
        ' Values are copied by position, so the nine typed columns must stay in the same order as
        ' the grid's nine columns; CLAVE receives REFERENCIA, and the differing POSTERIOR name
        ' does not matter.
        For Each fila As DataGridViewRow In grid.Rows
            Dim row As DataRow = dt.NewRow
            Dim indice As Integer = 0
            For Each col As DataGridViewColumn In grid.Columns
                Dim Valor As Object = fila.Cells(col.Name).Value
                ' Empty cells become DBNull so the typed DateTime and Double columns accept them.
                row(indice) = If(Valor Is Nothing, DBNull.Value, Valor)
                indice += 1
            Next
            dt.Rows.Add(row)
        Next
        Dim dt2 As New DataTable

        Dim cone As New clsConexiones.clsConexiones()
        Dim cnnAutomatica As New SqlClient.SqlConnection
        If Not cone.Conexion(cnnAutomatica) Then
            Exit Sub
        End If
        ' Reads the customer row again so the report gets the client's data under the table name
        ' CLIENTE.
        dt2 = cone.LeerSQL("SELECT * FROM CLIENTES WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnnAutomatica)
        cnnAutomatica.Close()

        Dim DataSet As New DataSet
        dt2.TableName = "CLIENTE"
        DataSet.Tables.Add(dt2)
        DataSet.Tables.Add(dt)

        Dim xmlFileName As String = AppPath()
        ' The path keeps only the root of AppPath's drive, e.g. "C:\App"
        ' becomes "C:\XML\ProyeccionCxCCliente.xml". That folder must exist before WriteXml runs.
        xmlFileName = System.IO.Path.GetPathRoot(AppPath()) & "XML\ProyeccionCxCCliente.xml"
        ' Writing the schema keeps the column types in the file for the report to read.
        DataSet.WriteXml(xmlFileName, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default
        Dim Ayuda As New ReportesImpresiones.clsReportesImpresiones
        Ayuda.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.VariasFuentes
        Ayuda.Titulo = "PROYECCION DE COBRANZA DEL CLIENTE"
        Ayuda.Periodo = "Al dia: " & txtFecha.Texto
        ' Each label ends on its upper boundary, as DameColumna counts. With Fecha1 = 1 Mar, Var1 is
        ' "01-03 08-03".
        Ayuda.Var1 = Format(Fecha1, "dd-MM") & " " & Format(Fecha2, "dd-MM")
        Ayuda.Var2 = Format(Fecha2.AddDays(1), "dd-MM") & " " & Format(Fecha3, "dd-MM")
        Ayuda.Var3 = Format(Fecha3.AddDays(1), "dd-MM") & " " & Format(Fecha4, "dd-MM")
        Ayuda.Var4 = Format(Fecha4.AddDays(1), "dd-MM") & " " & Format(Fecha5, "dd-MM")
        ' frmRuta supplies the format file; if the user cancels, the XML is already written but no
        ' report opens.
        Dim Forma As New frmRuta
        Forma.Seccion = "PROYECCIONCXCCLIENTE"
        Forma.ShowDialog()
        If Forma.Ok = False Then Exit Sub
        Ayuda.SeleccionFormato(Forma.RutaFormato, xmlFileName)
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' Turning the timer off first makes it fire once, so it refreshes the grids a single time per
    ''' enabling.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Refrescar()
    End Sub


#End Region

End Class
