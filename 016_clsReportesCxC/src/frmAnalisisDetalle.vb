''' <summary>
''' Shows one client's open receivable documents, each spread over seven due-date buckets around an
''' analysis date, with a one-row totals grid below. The caller sets Cliente, NombreCliente, Fecha
''' and optionally Intervalo before showing the form, and Load copies them into the input controls.
''' Refrescar, run from the refresh button or a timer tick, rebuilds both grids from the database.
''' Grid columns 3 to 10 line up with gridTotales columns 0 to 7, and the charts, the Excel export
''' and the printout all read these grids rather than the database. Refrescar enables the print and
''' export buttons at its end.
''' </summary>
Public Class frmAnalisisDetalle

    ''' <summary>
    ''' Bucket width in days. Load puts it in txtIntervalo, and Refrescar reads the box rather than
    ''' this field, so a width the user types takes effect on the next refresh.
    ''' </summary>
    Public Intervalo As Integer = 15
    ''' <summary>
    ''' Client key used by the document query in Refrescar and by the client lookup when printing.
    ''' </summary>
    Public Cliente As String
    Public NombreCliente As String
    ''' <summary>
    ''' Analysis date, copied into txtFecha on Load.
    ''' </summary>
    Public Fecha As Date
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Call Refrescar()
    End Sub

    ''' <summary>
    ''' Columns are rebuilt on every run because their titles and cut-off dates depend on the
    ''' interval. The refresh button is disabled while this runs and is re-enabled on both exit
    ''' paths.
    ''' </summary>
    Private Sub Refrescar()

        btnRefresh.Enabled = False

        Dim FechaAnalisis As Date
        ' The date goes through its string form, so CDate parses it with the current culture's
        ' date format.
        FechaAnalisis = CDate(txtFecha.Fecha.ToString)

        Me.Cursor = Cursors.WaitCursor
        ' The totals columns are cleared so that the columns added below do not clash with the
        ' names left by the previous run.
        gridTotales.Columns.Clear()
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = Global.clsReportesCxC.modCxC.ConvertToRbg("#EBEBE0")

        With grid
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()

            ' Column order is fixed: 0 to 2 are text, 3 to 9 are the buckets and 10 is SALDO.
            ' Later code reaches cells by these numbers, so inserting a column here shifts every
            ' bucket.
            .Columns.Add("REFERENCIA", "REFERENCIA")

            .Columns.Add("FECHA", "FECHA")
            .Columns.Add("FECHA_VENC", "FECHA_VENC")

            Dim NumeroIntervalo As Integer
            Dim FechaLimite_Venc31 As Date

            ' Val gives 0 for non-numeric text, and then every cut-off equals the analysis date or the day before.
            ' The interval is read again before each period because NumeroIntervalo is multiplied
            ' in place.
            NumeroIntervalo = Val(txtIntervalo.Texto)
            Dim Titulo As String = "Venc " & ((NumeroIntervalo * 2) + 1)
            NumeroIntervalo = (NumeroIntervalo * 2) + 1
            ' The oldest overdue column catches everything due on or before two intervals and one
            ' day back, e.g. 15 gives 31 days.
            FechaLimite_Venc31 = DateAdd(DateInterval.Day, -NumeroIntervalo, FechaAnalisis)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Inclusive upper bound of the oldest overdue bucket. With 15 it is the analysis date
            ' minus 31.
            Dim Limite_31 As Date = FechaLimite_Venc31

            Me.gridTotales.Columns.Add(Titulo, Titulo)
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            NumeroIntervalo = Val(txtIntervalo.Texto)
            ' With 15 the title is "Venc 16-30". The cut-off below is the date minus 16, so a
            ' document due exactly 16 days earlier falls here.
            Titulo = "Venc " & NumeroIntervalo + 1 & "-" & NumeroIntervalo * 2
            NumeroIntervalo = NumeroIntervalo + 1
            FechaLimite_Venc31 = DateAdd(DateInterval.Day, -NumeroIntervalo, FechaAnalisis)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Dim Limite_30 As Date = FechaLimite_Venc31

            Me.gridTotales.Columns.Add(Titulo, Titulo)
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            NumeroIntervalo = Val(txtIntervalo.Texto)
            FechaLimite_Venc31 = DateAdd(DateInterval.Day, -NumeroIntervalo, FechaAnalisis)
            ' This bucket gets no stored cut-off. Classification uses the analysis date itself as
            ' a strict bound, so with 15 it holds documents 1 to 15 days overdue.
            Titulo = "Venc 1-" & NumeroIntervalo

            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Me.gridTotales.Columns.Add(Titulo, Titulo)
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            FechaLimite_Venc31 = FechaAnalisis
            ' The column is titled with the analysis date and holds documents due exactly on that
            ' day.
            Titulo = Format(FechaLimite_Venc31, "dd/MMM/yy")
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Me.gridTotales.Columns.Add(Titulo, Titulo)
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            NumeroIntervalo = Val(txtIntervalo.Texto)
            FechaLimite_Venc31 = DateAdd(DateInterval.Day, +NumeroIntervalo, FechaAnalisis)
            Titulo = "Prox 1-" & NumeroIntervalo

            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Inclusive upper bound of the first upcoming bucket: the analysis date plus the
            ' interval.
            Dim Limite_Prox15 As Date = FechaLimite_Venc31

            Me.gridTotales.Columns.Add(Titulo, Titulo)
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            NumeroIntervalo = Val(txtIntervalo.Texto)
            Titulo = "Prox " & NumeroIntervalo + 1 & "-" & NumeroIntervalo * 2
            NumeroIntervalo = NumeroIntervalo * 2
            FechaLimite_Venc31 = DateAdd(DateInterval.Day, +NumeroIntervalo, FechaAnalisis)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Inclusive upper bound of the second upcoming bucket: the analysis date plus twice
            ' the interval, e.g. plus 30 with 15.
            Dim Limite_Prox30 As Date = FechaLimite_Venc31

            Me.gridTotales.Columns.Add(Titulo, Titulo)
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            NumeroIntervalo = Val(txtIntervalo.Texto)
            ' The last bucket has no upper bound and holds everything due after Limite_Prox30.
            Titulo = "Prox " & ((NumeroIntervalo * 2) + 1)
            NumeroIntervalo = (NumeroIntervalo * 3)
            FechaLimite_Venc31 = DateAdd(DateInterval.Day, NumeroIntervalo, FechaAnalisis)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Me.gridTotales.Columns.Add(Titulo, Titulo)
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add("SALDO", "SALDO")
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Me.gridTotales.Columns.Add("SALDO", "SALDO")
            Me.gridTotales.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            Me.gridTotales.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Refresh()

            ' Only rows with CABEZA=1 and STATUS='A' for this client are read. MOVIMIENTO is the
            ' starting amount, apostrophes in the key are doubled, and ORDER BY ID sets the grid's
            ' row order.
            Dim SQLDocumentos As String = "SELECT     TOP (100) PERCENT dbo.CXC.REFERENCIA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, dbo.CXC.MOVIMIENTO AS SALDO   " & _
              "FROM         dbo.CLIENTES INNER JOIN  " & _
              " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE " & _
              " WHERE  dbo.CLIENTES.CLAVE = '" & Replace(Cliente, "'", "''") & "' " & _
              " AND CXC.CABEZA=1 AND CXC.STATUS='A' "

            ' The company filter applies only when the combo has text, and the combo is visible
            ' only when the ini flag read in Load is set.
            If cboEmpresa.Text <> "" Then _
               SQLDocumentos &= " AND CXC.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "' "

            SQLDocumentos &= " ORDER BY dbo.CXC.ID"

            Dim DatosDocumentos As New clsConexiones.clsConexiones
            Dim cn As New SqlClient.SqlConnection
            ' When the connection fails, the cursor and button are restored, but the freshly added
            ' columns stay empty and no totals row is built.
            If Not DatosDocumentos.Conexion(cn) Then
                Me.Cursor = Cursors.Default
                btnRefresh.Enabled = True
                Exit Sub
            Else
                Dim LeeDocumentos As New DataTable
                LeeDocumentos = DatosDocumentos.LeerSQL(SQLDocumentos, cn)
                cn.Close()

                For Each ReadDatosDocumentos As DataRow In LeeDocumentos.Rows

                    ' DBNull.ToString gives an empty string, which cannot convert to Date, so a
                    ' document without a due date raises an error here.
                    Dim Fecha_Venc As Date = ReadDatosDocumentos("FECHA_VENC").ToString
                    ' Payments are counted up to the analysis date, which is passed as an
                    ' eight-digit year-month-day string.
                    Dim FechaStringPosterior As String = Format(txtFecha.Fecha, "yyyyMMdd")
                    Dim Saldo As Double = ReadDatosDocumentos("SALDO")

                    ' The amount DameAbonos returns is added to the movement, giving the balance
                    ' left at the analysis date.
                    Saldo += Global.clsReportesCxC.modCxC.DameAbonos(DatosDocumentos, cn, Cliente, ReadDatosDocumentos("REFERENCIA"), FechaStringPosterior)

                    ' Documents whose net is exactly zero get no row. Any other net, including a
                    ' negative one, is shown.
                    If Saldo = 0 Then
                    Else
                        Me.grid.Rows.Add()
                        Dim Fila As Integer = Me.grid.Rows.Count - 1
                        Me.grid.Item(Me.grid.Columns.Item("REFERENCIA").Index, Fila).Value = ReadDatosDocumentos("REFERENCIA")
                        Me.grid.Item(Me.grid.Columns.Item("FECHA").Index, Fila).Value = Format(ReadDatosDocumentos("FECHA"), "dd/MMM/yy")
                        Me.grid.Item(Me.grid.Columns.Item("FECHA_VENC").Index, Fila).Value = Format(ReadDatosDocumentos("FECHA_VENC"), "dd/MMM/yy")

                        ' Every bucket and the total start at zero, so each cell shows 0.00 and
                        ' the additions below start from a number.
                        Me.grid.Item(3, Fila).Value = 0
                        Me.grid.Item(4, Fila).Value = 0
                        Me.grid.Item(5, Fila).Value = 0
                        Me.grid.Item(6, Fila).Value = 0
                        Me.grid.Item(7, Fila).Value = 0
                        Me.grid.Item(8, Fila).Value = 0
                        Me.grid.Item(9, Fila).Value = 0
                        Me.grid.Item(10, Fila).Value = 0
                        ' The first true test wins, so the tests run from the oldest cut-off to
                        ' the newest. With an interval of 15 the cut-offs are the analysis date
                        ' minus 31, minus 16, the date itself, plus 15 and plus 30.
                        If Fecha_Venc <= Limite_31 Then
                            Me.grid.Item(3, Fila).Value += Saldo
                        ElseIf Fecha_Venc <= Limite_30 Then
                            Me.grid.Item(4, Fila).Value += Saldo
                        ElseIf Fecha_Venc < FechaAnalisis Then
                            Me.grid.Item(5, Fila).Value += Saldo
                        ElseIf Fecha_Venc = FechaAnalisis Then
                            Me.grid.Item(6, Fila).Value += Saldo
                        ElseIf Fecha_Venc <= Limite_Prox15 Then
                            Me.grid.Item(7, Fila).Value += Saldo
                        ElseIf Fecha_Venc <= Limite_Prox30 Then
                            Me.grid.Item(8, Fila).Value += Saldo
                        ElseIf Fecha_Venc > Limite_Prox30 Then
                            Me.grid.Item(9, Fila).Value += Saldo
                        End If
                        Me.grid.Item(10, Fila).Value += Saldo


                    End If
                Next


            End If

        End With

        With Me.gridTotales

            ' The totals are rebuilt as a single row. The loop adds grid column k+3 of every row
            ' into totals column k.
            .Rows.Clear()
            .Rows.Add()

            Dim Fila As Integer = Me.gridTotales.Rows.Count - 1

            ' With no detail rows the loop does not run and the totals row stays blank.
            For i As Integer = 0 To Me.grid.RowCount - 1
                Me.gridTotales.Item(0, Fila).Value += Me.grid.Item(3, i).Value
                Me.gridTotales.Item(1, Fila).Value += Me.grid.Item(4, i).Value
                Me.gridTotales.Item(2, Fila).Value += Me.grid.Item(5, i).Value
                Me.gridTotales.Item(3, Fila).Value += Me.grid.Item(6, i).Value
                Me.gridTotales.Item(4, Fila).Value += Me.grid.Item(7, i).Value
                Me.gridTotales.Item(5, Fila).Value += Me.grid.Item(8, i).Value
                Me.gridTotales.Item(6, Fila).Value += Me.grid.Item(9, i).Value
                Me.gridTotales.Item(7, Fila).Value += Me.grid.Item(10, i).Value
            Next

        End With

        Me.Cursor = Cursors.Default
        ' Printing and export become available here, after a full refresh.
        btnImprimir.Enabled = True
        btnExpExcel.Enabled = True
        btnRefresh.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens the client picker and copies the chosen key into txtCliente only when the user
    ''' confirms, then returns focus to the box.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes
        With Ayuda
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        txtCliente.Enfoca()
    End Sub

    Private Sub frmAnalisisDetalle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        txtFecha.Fecha = Me.Fecha
        txtCliente.Texto = Me.Cliente
        txtNombreCliente.Texto = Me.NombreCliente
        txtIntervalo.Texto = Me.Intervalo

        ' Reads key BETY of section DATOS in Conf.ini in the application folder, defaulting to
        ' False. It decides whether the company filter is shown.
        Dim Opc As Boolean = ObtenerDatosIni(Global.clsReportesCxC.modProcedimientos.AppPath() + "\Conf.ini", "DATOS", "BETY", False)
        Me.lblEmpresa.Visible = Opc
        Me.cboEmpresa.Visible = Opc

    End Sub

    Private Sub btnCerrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable whose column names are the header texts, then writes it
    ''' cell by cell to a new Excel workbook: headers in row 1, data from row 2.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click


        Dim NumFilas As Integer = Me.grid.Rows.Count - 1

        Dim DataSet As New DataSet
        DataSet.Tables.Add()

        For i As Integer = 0 To Me.grid.ColumnCount - 1
            DataSet.Tables(0).Columns.Add(Me.grid.Columns.Item(i).HeaderText)
        Next

        For i As Integer = 0 To grid.RowCount - 1
            Dim row As DataRow = DataSet.Tables(0).NewRow()
            For J As Integer = 0 To Me.grid.Columns.Count - 1
                row(J) = Me.grid.Rows(i).Cells(J).Value
            Next
            DataSet.Tables(0).Rows.Add(row)
        Next

        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        Dim xlWB As Microsoft.Office.Interop.Excel.Workbook
        Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
        xlWB = xlApp.Workbooks.Add

        xlSheet = xlWB.ActiveSheet()
        xlSheet.Name = "Catálogo"

        Dim tabla As DataTable = DataSet.Tables(0)

        Dim columna As Integer = 0
        Dim fila As Int32 = 0

        For Each dc As DataColumn In tabla.Columns
            columna += 1
            ' Cells on the Application object refers to the active sheet, which is the one just
            ' renamed.
            xlApp.Cells(1, columna) = dc.ColumnName
        Next

        For Each dr As DataRow In tabla.Rows
            fila += 1
            columna = 0
            For Each dc As DataColumn In tabla.Columns
                columna += 1
                xlApp.Cells(fila + 1, columna) = dr(dc.ColumnName)
            Next
        Next

        xlSheet.Columns.AutoFit()

        Dim blnOk As Boolean = False
        Try

        Catch ex As Exception
            blnOk = False
        End Try

        ' The workbook is left open and visible without being saved, so the user decides whether
        ' to keep it.
        xlApp.Visible = True

    End Sub

    ''' <summary>
    ''' Draws a 3D pie from totals columns 0 to 6, the seven buckets. Column 7 (SALDO) is left out
    ''' so the slices are not counted twice. Zero buckets are skipped, and each label is the column
    ''' name, which matches the bucket title.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Chart1.Series.Clear()

        Chart1.Series.Add("Cobranza")
        ' The series is added before this check, so with no totals row the chart is left with one
        ' empty series.
        If gridTotales.Rows.Count = 0 Then Exit Sub

        ' Display the value of each column as a separate data point, 
        ' without specifying the X values.

        For i As Integer = 0 To 6
            If Me.gridTotales.Item(i, Me.gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY( _
                    Me.gridTotales.Columns.Item(i).Name, _
                    Me.gridTotales.Item(i, Me.gridTotales.Rows.Count - 1).Value)
            End If
        Next

        ' Set the chart type to "Pie" and the Pie label style to be 
        ' displayed outside the chart.
        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie

        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"

        ' Enable the 3D feature so the chart looks like a Pie.
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

    End Sub

    ''' <summary>
    ''' Plots the same nonzero bucket totals as the pie button, but as 3D columns.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Chart1.Series.Clear()

        Chart1.Series.Add("Cobranza")
        If gridTotales.Rows.Count = 0 Then Exit Sub

        ' Display the value of each column as a separate data point, 
        ' without specifying the X values.

        For i As Integer = 0 To 6
            If Me.gridTotales.Item(i, Me.gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY( _
                    Me.gridTotales.Columns.Item(i).Name, _
                    Me.gridTotales.Item(i, Me.gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column

        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"

        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click


        ' An empty grid stops the print with a message, so no empty report is built.
        If grid.Rows.Count = 0 Then
            Call modCxC.Mensaje.Mensaje("No existen registros para generar la prevista del reporte.", "", True, False, True)
            Exit Sub
        End If

        ' The ANALISIS table has fixed column names whatever the interval. It is filled by
        ' position from the grid, so it must keep the grid's eleven columns in the same order.
        Dim Tabla_Analisis As New DataTable("ANALISIS")
        Dim Columna_Clave As New DataColumn("CLAVE", System.Type.GetType("System.String"))
        Tabla_Analisis.Columns.Add(Columna_Clave)

        Dim Columna_FECHA As New DataColumn("FECHA", System.Type.GetType("System.String"))
        Tabla_Analisis.Columns.Add(Columna_FECHA)
        Dim Columna_FECHA_VENC As New DataColumn("FECHA_VENC", System.Type.GetType("System.String"))
        Tabla_Analisis.Columns.Add(Columna_FECHA_VENC)
        Dim Columna_Venc_31 As New DataColumn("VENC31", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Venc_31)
        Dim Columna_Venc_30 As New DataColumn("VENC30", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Venc_30)
        Dim Columna_Venc_15 As New DataColumn("VENC15", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Venc_15)
        Dim Columna_Hoy As New DataColumn("HOY", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Hoy)
        Dim Columna_Prox_15 As New DataColumn("PROX15", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Prox_15)
        Dim Columna_Prox_30 As New DataColumn("PROX30", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Prox_30)
        Dim Columna_Prox_31 As New DataColumn("PROX31", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Prox_31)
        Dim Columna_Saldo As New DataColumn("SALDO", System.Type.GetType("System.Double"))
        Tabla_Analisis.Columns.Add(Columna_Saldo)

        For Each FilaDetalle As DataGridViewRow In grid.Rows
            Dim FilaNew As DataRow = Tabla_Analisis.NewRow()
            Dim J As Integer = 0
            For Each colDetalle As DataGridViewColumn In grid.Columns
                Dim Valor As Object = FilaDetalle.Cells(colDetalle.Name).Value
                ' Empty grid cells become DBNull, which the typed Double columns accept.
                FilaNew(J) = If(Valor Is Nothing, DBNull.Value, Valor)
                J += 1
            Next
            Tabla_Analisis.Rows.Add(FilaNew)
        Next

        Dim tableCli As New DataTable
        Dim DatosConexion As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        DatosConexion.Conexion(cn)
        ' The client record is read separately and named CLIENTE so the report can bind both
        ' tables from one dataset.
        tableCli = DatosConexion.LeerSQL("SELECT * FROM CLIENTES WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cn)

        Dim datasets As New DataSet
        tableCli.TableName = "CLIENTE"
        datasets.Tables.Add(tableCli)
        datasets.Tables.Add(Tabla_Analisis)


        Dim strFileName = Global.clsReportesCxC.modProcedimientos.AppPath()
        ' The file goes to an XML folder at the root of the drive holding the application path.
        ' The schema is written too, so column types survive, and the file is written before the
        ' format dialog, so it exists even if printing is cancelled.
        strFileName = System.IO.Path.GetPathRoot(Global.clsReportesCxC.modProcedimientos.AppPath()) & "XML\AnalisisCxCCliente.xml"
        datasets.WriteXml(strFileName, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default

        Dim Impresion As New ReportesImpresiones.clsReportesImpresiones

        With Impresion

            .Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.porDatasource
            .Titulo = "ANALISIS DE COBRANZA DEL CLIENTE"
            .Periodo = "Al dia: " & txtFecha.Texto


            ' Var1 to Var8 carry the bucket headers as shown, because the table columns keep the
            ' names VENC31 and so on whatever the interval.
            .Var1 = grid.Columns.Item(3).HeaderText
            .Var2 = grid.Columns.Item(4).HeaderText
            .Var3 = grid.Columns.Item(5).HeaderText
            .Var4 = grid.Columns.Item(6).HeaderText
            .Var5 = grid.Columns.Item(7).HeaderText
            .Var6 = grid.Columns.Item(8).HeaderText
            .Var7 = grid.Columns.Item(9).HeaderText
            .Var8 = grid.Columns.Item(10).HeaderText


            ' frmRuta, given this section, chooses the report format file. Cancelling ends the
            ' method without printing.
            Dim frmRuta As New frmRuta
            frmRuta.Seccion = "ANALISISCXCCLIENTE"
            frmRuta.ShowDialog()
            If Not frmRuta.Ok Then
                Exit Sub
            End If

            .SeleccionFormato(frmRuta.RutaFormato, strFileName)
        End With

        Impresion = Nothing

    End Sub

    ''' <summary>
    ''' The timer is switched off first, so each time it is enabled it triggers just one refresh.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Refrescar()
    End Sub
End Class
