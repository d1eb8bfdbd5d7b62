' Shows a detailed receivables aging for one customer. Refrescar reads the customer's open charges
' and adds each document's DameAbonos result to its amount. It places each nonzero balance in one
' of five columns, either not yet due or one of four day ranges, by comparing the due date with
' the pivot date. A second grid holds a single totals row, which the two chart buttons plot. The
' export button copies the detail grid into a new Excel workbook, and the print button writes the
' detail rows and the customer record to an XML file for the report printer. The caller sets the
' public fields before Load, and Refrescar enables printing.
Imports System.Data.SqlClient

Public Class frmAntiguedadCxCDetallado
    ''' <summary>
    ''' Days per aging bucket, copied into txtIntervalo on Load; Refrescar reads the text box, not
    ''' this field.
    ''' </summary>
    Public Intervalo As Integer = 15
    ''' <summary>
    ''' Customer key used directly in the SQL of Refrescar and of printing; picking a customer with
    ''' the help button changes only txtCliente, not this field.
    ''' </summary>
    Public Cliente As String
    Public NombreCliente As String
    Public Fecha As Date

    ''' <summary>
    ''' Has no Handles clause; the close button is wired to btnCerrar_Click_1.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescar()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids from scratch on every call, so repeated refreshes never stack columns or
    ''' rows.
    ''' </summary>
    Private Sub Refrescar()
        Dim iRenglon As Integer
        Dim FechaPivote As Date = CDate(txtFecha.Fecha.ToString)
        Dim rg1 As Integer ' Rango 1
        Dim rg2 As Integer
        Dim rg3 As Integer
        ' Val takes the leading number of the text and yields 0 when there is none.
        Dim Periodo As Integer = Val(txtIntervalo.Texto)

        ' Bucket limits, e.g. Periodo 15 gives rg1 = 15, rg2 = 30, rg3 = 45.
        rg1 = Periodo
        rg2 = Periodo * 2
        rg3 = Periodo * 3

        Me.Cursor = Cursors.WaitCursor
        ' Only the totals columns are cleared here; its rows are cleared just before the totals
        ' are filled.
        gridTotales.Columns.Clear()

        'colores dinamicos pero sin los renglones
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")


        'Por Vencer
        '--------------------------------------------------------------------------------
        Dim Columna As String
        ' Fixed positions matter: 0 to 2 are REFERENCIA, FECHA and FECHA_VENC, 3 is POR VENCER and
        ' 4 to 7 are the day ranges, and later code indexes cells by these numbers.
        With grid
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("REFERENCIA", "REFERENCIA")
            .Columns.Add("FECHA", "FECHA")
            .Columns.Add("FECHA_VENC", "FECHA_VENC")
        End With

        Columna = "POR VENCER"
        With grid
            .Columns.Add(Columna, Columna)
            .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Each amount column is mirrored in gridTotales, so totals column n matches grid
            ' column n + 3.
            With Me.gridTotales
                .Columns.Add(Columna, Columna)
                .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
                .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        End With

        ' Str pads non-negative numbers with a leading space, so Periodo 15 yields headers "0-
        ' 15", " 16- 30", " 31- 45" and " 46-XXX".
        Columna = "0-" & Str(Periodo)
        With grid
            .Columns.Add(Columna, Columna)
            .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            With Me.gridTotales
                .Columns.Add(Columna, Columna)
                .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
                .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        End With

        Columna = Str(Periodo + 1) & "-" & Str(Periodo * 2)
        With grid
            .Columns.Add(Columna, Columna)
            .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            With Me.gridTotales 'Cuadricula de totales
                .Columns.Add(Columna, Columna)
                .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
                .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        End With

        Columna = Str(Periodo * 2 + 1) & "-" & Str(Periodo * 3)
        With grid
            .Columns.Add(Columna, Columna)
            .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            With Me.gridTotales
                .Columns.Add(Columna, Columna)
                .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
                .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        End With

        Columna = Str(Periodo * 3 + 1) & "-XXX"
        With grid
            .Columns.Add(Columna, Columna)
            .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            With Me.gridTotales
                .Columns.Add(Columna, Columna)
                .Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
                .Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        End With
        grid.Refresh()


        ' Pivot date as yyyyMMdd text, handed to DameAbonos for every document.
        Dim sFecha As String = Format(txtFecha.Fecha, "yyyyMMdd")
        ' Takes only rows with CABEZA = 1 and STATUS 'A' for the customer in Cliente, with single
        ' quotes doubled so the key stays one SQL literal.
        Dim SQL = "SELECT     TOP (100) PERCENT dbo.CXC.REFERENCIA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                    "dbo.CXC.MOVIMIENTO AS SALDO   " & _
                    "FROM         dbo.CLIENTES INNER JOIN   " & _
                    "dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE  " & _
                        "WHERE  dbo.CLIENTES.CLAVE = '" & Replace(Cliente, "'", "''") & "'  " & _
                        "AND CXC.CABEZA=1 AND CXC.STATUS='A' "

        ' The company filter is added only when the combo has text; otherwise all companies are
        ' included.
        If cboEmpresa.Text <> "" Then
            SQL &= " AND CXC.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "' "
        End If

        ' Ordering by ID fixes the order in which rows reach the grid.
        SQL &= " ORDER BY dbo.CXC.ID"

        Dim clase As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        Dim odata As DataTable
        Dim OR1 As DataRow


        ' On a failed connection the cursor is restored and the grids keep their new, empty
        ' columns.
        If Not clase.Conexion(Conn) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        odata = New DataTable
        odata = clase.LeerSQL(SQL, Conn)
        Conn.Close()

        ' The format is applied here, after the columns exist, so dates show as day/month
        ' name/two-digit year.
        grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
        Dim FechaVence As Date
        Dim Dias As Long
        Dim Saldo As Double

        For Each OR1 In odata.Rows
            FechaVence = OR1("FECHA_VENC")
            ' Days are the pivot date minus the due date, so the number is positive when the due
            ' date is before the pivot.
            Dias = DameDias(FechaPivote, FechaVence)
            Saldo = OR1("SALDO")
            ' The balance is the stored movement plus whatever DameAbonos returns for that
            ' reference up to the pivot date.
            Saldo = Saldo + DameAbonos(clase, Conn, Cliente, OR1("REFERENCIA"), sFecha)
            ' Documents whose balance is exactly zero never get a row.
            If Saldo <> 0 Then ' Agregamos
                grid.Rows.Add()
                iRenglon = grid.Rows.Count - 1
                grid.Item(grid.Columns("REFERENCIA").Index, iRenglon).Value = OR1("REFERENCIA")
                grid.Item(grid.Columns("FECHA").Index, iRenglon).Value = OR1("FECHA")
                grid.Item(grid.Columns("FECHA_VENC").Index, iRenglon).Value = OR1("FECHA_VENC")

                ' All five amounts start at 0 so the += below and the later row sums work on
                ' numbers rather than empty cells.
                grid.Item(3, iRenglon).Value = 0 ' Por Vencer
                grid.Item(4, iRenglon).Value = 0
                grid.Item(5, iRenglon).Value = 0
                grid.Item(6, iRenglon).Value = 0
                grid.Item(7, iRenglon).Value = 0

                ' With Periodo 15, Dias -3 goes to POR VENCER, 0 to 15 to column 4, 20 to column
                ' 5, 31 to 45 to column 6 and 46 or more to column 7.
                If Dias < 0 Then
                    grid.Item(3, iRenglon).Value += Saldo ' Por vencer
                ElseIf Dias >= 0 And Dias <= rg1 Then
                    grid.Item(4, iRenglon).Value += Saldo
                ElseIf Dias >= rg1 + 1 And Dias <= rg2 Then
                    grid.Item(5, iRenglon).Value += Saldo
                ElseIf Dias >= rg2 + 1 And Dias <= rg3 Then
                    grid.Item(6, iRenglon).Value += Saldo
                ElseIf Dias >= rg3 + 1 Then
                    grid.Item(7, iRenglon).Value += Saldo
                End If
            End If

        Next
        Dim sDato As Double

        With Me.grid
            Dim renglon As Integer
            ' Walks backwards so that removing a row does not shift rows not yet visited; rounding
            ' to cents also drops rows left with tiny residues such as 0.004.
            For renglon = .RowCount - 1 To 0 Step -1
                sDato = Me.grid.Item(3, renglon).Value + Me.grid.Item(4, renglon).Value + Me.grid.Item(5, renglon).Value + Me.grid.Item(6, renglon).Value + Me.grid.Item(7, renglon).Value
                sDato = Math.Round(sDato, 2)
                If sDato = 0 Then
                    Me.grid.Rows.RemoveAt(renglon)
                End If
            Next
        End With

        'Llenamos totales
        With Me.gridTotales

            ' The totals grid always ends with exactly one row, which the chart handlers read as
            ' the last row.
            .Rows.Clear()
            .Rows.Add()
            iRenglon = Me.gridTotales.Rows.Count - 1
            Dim renglon As Integer
            For renglon = 0 To Me.grid.RowCount - 1
                ' Sums grid columns 3 to 7 into totals columns 0 to 4.
                Me.gridTotales.Item(0, iRenglon).Value += Me.grid.Item(3, renglon).Value
                Me.gridTotales.Item(1, iRenglon).Value += Me.grid.Item(4, renglon).Value
                Me.gridTotales.Item(2, iRenglon).Value += Me.grid.Item(5, renglon).Value
                Me.gridTotales.Item(3, iRenglon).Value += Me.grid.Item(6, renglon).Value
                Me.gridTotales.Item(4, iRenglon).Value += Me.grid.Item(7, renglon).Value
            Next
        End With
        Me.Cursor = Cursors.Default
        ' Printing becomes available only after a refresh has reached this point.
        btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the first date minus the second in days; Refrescar passes the pivot first, so 10
    ''' March against a due date of 1 March gives 9.
    ''' </summary>
    Private Function DameDias(ByVal FechaVence As Date, ByVal Pivote As Date) As Long
        Dim Dias As Long = 0
        ' TotalDays is fractional, and storing it in a Long rounds it to a whole number.
        Dias = (FechaVence - Pivote).TotalDays
        Return Dias
    End Function

    ''' <summary>
    ''' Opens the customer lookup and copies the chosen key into the text box only when the lookup
    ''' reports Ok.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim ayuda As New AyudaClientes.clsAyudaClientes
        With ayuda
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
            End If
        End With
        ayuda = Nothing
        txtCliente.Enfoca()
    End Sub

    ''' <summary>
    ''' Copies the caller's public fields into the input controls.
    ''' </summary>
    Private Sub frmAnalisisDetalle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = Fecha
        txtCliente.Texto = Cliente
        txtNombreCliente.Texto = NombreCliente
        txtIntervalo.Texto = Intervalo
    End Sub

    Private Sub btnCerrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable named by the header texts, then writes that table cell by
    ''' cell into a new workbook that is left open and visible.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim renglones As Integer = Me.grid.Rows.Count - 1
        Dim ds As New DataSet
        ds.Tables.Add()

        For i = 0 To Me.grid.ColumnCount - 1
            ds.Tables(0).Columns.Add(Me.grid.Columns(i).HeaderText)
        Next
        Dim dr As DataRow
        For j As Integer = 0 To Me.grid.RowCount - 1
            dr = ds.Tables(0).NewRow
            For k As Integer = 0 To Me.grid.Columns.Count - 1
                dr(k) = Me.grid.Rows(j).Cells(k).Value
            Next
            ds.Tables(0).Rows.Add(dr)
        Next

        Dim xlsapp As New Microsoft.Office.Interop.Excel.Application 'Creamos una Instancia a Excel
        Dim libros_trabajo As Microsoft.Office.Interop.Excel.Workbook = xlsapp.Workbooks.Add 'Creamos Libro de Trabajo
        Dim hojas_trabajo As Microsoft.Office.Interop.Excel.Worksheet = libros_trabajo.ActiveSheet 'Para el uso de las celdas
        hojas_trabajo.Name = "Catálogo" 'Nombre a mostrar en la pestaña de Excel

        Dim dt As DataTable = ds.Tables(0)

        Dim fila As Integer = 0
        Dim columna As Integer = 0

        For Each columnname As DataColumn In dt.Columns
            columna = columna + 1
            ' Excel cells are 1-based: headers go in row 1 and data rows start in row 2.
            xlsapp.Cells(1, columna) = columnname.ColumnName
        Next

        For Each rows As DataRow In dt.Rows
            fila = fila + 1
            columna = 0
            For Each Filas As DataColumn In dt.Columns
                columna = columna + 1
                xlsapp.Cells(fila + 1, columna) = rows(Filas.ColumnName)
            Next
        Next

        hojas_trabajo.Columns.AutoFit()
        Dim ok As Boolean = False

        Try
        Catch ex As Exception
            ok = False
        End Try
        xlsapp.Visible = True
    End Sub

    ''' <summary>
    ''' Draws the single totals row as a 3D pie, with each point labelled by its bucket column name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        If gridTotales.Rows.Count = 0 Then Exit Sub

        For I = 0 To 4
            ' Buckets whose total is zero are left out, so only ranges that hold a balance get a
            ' slice.
            If gridTotales.Item(I, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(I).Name, gridTotales.Item(I, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Same data as the pie button, drawn as 3D columns instead.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        If gridTotales.Rows.Count = 0 Then Exit Sub

        For I = 0 To 4
            If gridTotales.Item(I, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(I).Name, gridTotales.Item(I, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Builds the report data from what the grid currently shows, so refreshing first decides the
    ''' content.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If Me.grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
            Exit Sub
        End If

        Dim DTDetalle As New DataTable("ANALISIS")
        Dim Fecha As DataColumn
        Dim FechaVence As DataColumn
        Dim Dias30 As DataColumn
        Dim Dias60 As DataColumn
        Dim Dias90 As DataColumn
        Dim Dias120 As DataColumn
        Dim PorVencer As DataColumn

        'Columnas de base de datos
        Dim campo1 As New DataColumn("REFERENCIA", System.Type.GetType("System.String"))
        DTDetalle.Columns.Add(campo1)
        Fecha = New DataColumn("FECHA", System.Type.GetType("System.DateTime"))
        DTDetalle.Columns.Add(Fecha)
        FechaVence = New DataColumn("FECHA_VENC", System.Type.GetType("System.DateTime"))
        DTDetalle.Columns.Add(FechaVence)
        PorVencer = New DataColumn("PorVencer", System.Type.GetType("System.Double"))
        DTDetalle.Columns.Add(PorVencer)
        Dias30 = New DataColumn("Periodo1", System.Type.GetType("System.Double"))
        DTDetalle.Columns.Add(Dias30)
        Dias60 = New DataColumn("Periodo2", System.Type.GetType("System.Double"))
        DTDetalle.Columns.Add(Dias60)
        Dias90 = New DataColumn("Periodo3", System.Type.GetType("System.Double"))
        DTDetalle.Columns.Add(Dias90)
        Dias120 = New DataColumn("Periodo4", System.Type.GetType("System.Double"))
        DTDetalle.Columns.Add(Dias120)

        For Each fila As DataGridViewRow In grid.Rows
            Dim nuevaFila As DataRow = DTDetalle.NewRow()

            With DTDetalle
                Dim i As Integer = 0
                For Each Columnas As DataGridViewColumn In grid.Columns
                    Dim dato As Object = fila.Cells(Columnas.Name).Value
                    ' Empty grid cells become DBNull so that the typed DateTime and Double columns
                    ' accept them.
                    nuevaFila(i) = If(dato Is Nothing, DBNull.Value, dato)
                    i += 1
                Next
            End With
            DTDetalle.Rows.Add(nuevaFila)
        Next
        'Llenamos el cliente


        Dim DTCliente As New DataTable
        Dim clase As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        If Not clase.Conexion(Conn) Then
            Exit Sub
        End If
        ' The customer's full record goes into the data set as table CLIENTE next to the detail
        ' table ANALISIS.
        DTCliente = clase.LeerSQL("SELECT * FROM CLIENTES WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", Conn)
        Conn.Close()
        Dim dsReporte As New DataSet
        DTCliente.TableName = "CLIENTE"
        dsReporte.Tables.Add(DTCliente)

        dsReporte.Tables.Add(DTDetalle)


        Dim RutaXML As String
        RutaXML = AppPath()
        ' Uses the drive root of the application path, e.g. an application on C: writes
        ' C:\XML\PronosticoCxCCliente.xml.
        RutaXML = System.IO.Path.GetPathRoot(AppPath) & "XML\PronosticoCxCCliente.xml"

        ' Writing the schema with the data keeps the column types for the report that reads this
        ' file.
        dsReporte.WriteXml(RutaXML, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default

        Dim Imp As New ReportesImpresiones.clsReportesImpresiones

        With Imp
            .Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Listado
            .Titulo = "ANTIGÜEDAD DE SALDOS DEL CLIENTE"
            .Periodo = "Al dia: " & txtFecha.Texto
            ' Passes the four range headers so the report labels match the interval used in the
            ' grid.
            .Var1 = grid.Columns(4).HeaderText
            .Var2 = grid.Columns(5).HeaderText
            .Var3 = grid.Columns(6).HeaderText
            .Var4 = grid.Columns(7).HeaderText

            Dim fRuta As New frmRuta
            fRuta.Seccion = "PRONOSTICOSCXCCLIENTE"
            ' If the format dialog is cancelled the method ends before printing, although the XML
            ' file has already been written.
            fRuta.ShowDialog()
            If fRuta.Ok = False Then
                Exit Sub
            End If
            .SeleccionFormato(fRuta.RutaFormato, RutaXML)
        End With
        Imp = Nothing

    End Sub

    ''' <summary>
    ''' Disables itself first, so each time the timer is enabled it triggers only one refresh.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Refrescar()
    End Sub
End Class
