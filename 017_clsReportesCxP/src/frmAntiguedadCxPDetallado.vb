' Builds an accounts-payable aging report for one supplier. Refrescar reads the supplier's CXP
' records and adjusts each amount with DameAbonos as of the chosen date. It spreads the nonzero
' balances across a not-yet-due column and four age buckets sized by the interval box, then sums
' them into the single row of gridTotales. The caller sets Proveedor and NombreProveedor before
' the form loads, and the load handler copies them into the text boxes. The export, chart and
' print handlers read back whatever Refrescar last left in grid and gridTotales, so they show the
' last refresh, not the current inputs.
Imports clsConexiones
Imports clsMensaje

Public Class frmAntiguedadCxPDetallado
    ''' <summary>
    ''' Supplier key placed into both SQL queries, with single quotes doubled before embedding.
    ''' </summary>
    Public Proveedor As String
    Public NombreProveedor As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescar()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids from scratch, loads the supplier's records, assigns each nonzero balance
    ''' to exactly one bucket column, and then totals the buckets.
    ''' </summary>
    Private Sub Refrescar()
        Dim FechaPivote As Date
        Dim Periodo1 As Integer
        Dim Periodo2 As Integer
        Dim Periodo3 As Integer
        Dim Periodo4 As Integer
        Dim I As Integer
        Dim hastaI, hastaX As Integer
        Dim Columna As DataGridViewColumn
        Dim Dias As Long
        Dim FechaVence As Date
        Dim Resultado As Double
        Dim Titulo As String
        Dim Tabla As DataTable, tablaX As DataTable
        Dim Saldo As Double
        Dim FechaAbono As String

        FechaPivote = CDate(txtFecha.Fecha.ToString)
        ' The interval is read with Val, so non-numeric text gives 0 and all three bounds collapse
        ' to 0. With the default 15 the bounds are 15, 30 and 45.
        Periodo1 = CInt(Val(txtIntervalo.Texto()))
        Periodo2 = CInt(Val(txtIntervalo.Texto())) * 2
        Periodo3 = CInt(Val(txtIntervalo.Texto())) * 3

        ' The bucket columns of grid land at indexes 3 to 7 and those of gridTotales at 0 to 4.
        ' The loops below and the print and chart code address them by these positions, so the add
        ' order must stay as it is.
        gridTotales.Columns.Clear()
        With grid
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("REFERENCIA", "REFERENCIA")
            .Columns.Add("FECHA", "FECHA")
            .Columns.Add("FECHA_VENC", "FECHA_VENC")

            Titulo = "POR VENCER"
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Str puts a leading space before non-negative numbers. With interval 15 the headers
            ' read "0- 15", " 16- 30", " 31- 45" and " 46-XXX", and these texts are also the
            ' column names the charts and the Excel export show.
            Titulo = "0-" & Str(Periodo1)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Titulo = Str(Periodo1 + 1) & "-" & Str(Periodo2)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Titulo = Str(Periodo2 + 1) & "-" & Str(Periodo3)
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Titulo = Str(Periodo3 + 1) & "-XXX"
            .Columns.Add(Titulo, Titulo)
            .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridTotales.Columns.Add(Titulo, Titulo)
            gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Refresh()
        End With

        ' Eight-digit year-month-day text of the pivot date, handed to DameAbonos for every
        ' record.
        FechaAbono = Format(txtFecha.Fecha, "yyyyMMdd")

        Dim MySQL As String
        ' Only records flagged CABEZA=1 and STATUS='A' for this supplier are read, in ID order,
        ' which becomes the row order of grid. MOVIMIENTO comes back under the name SALDO.
        MySQL = "SELECT     TOP (100) PERCENT dbo.CXP.REFERENCIA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, dbo.CXP.MOVIMIENTO AS SALDO "
        MySQL = MySQL & "  FROM         dbo.PROVEEDORES INNER JOIN  "
        MySQL = MySQL & "  dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR  "
        MySQL = MySQL & " WHERE  dbo.PROVEEDORES.CLAVE = '" & Replace(Proveedor, "'", "''") & "' "
        MySQL = MySQL & " AND CXP.CABEZA=1 AND CXP.STATUS='A' "
        MySQL = MySQL & " ORDER BY dbo.CXP.ID"

        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection

        ' If no connection opens, the grids keep their new empty columns and btnImprimir keeps
        ' whatever state it had before.
        If Conn.Conexion(Cnn) = False Then
            Exit Sub
        End If

        Tabla = New DataTable
        Tabla = Conn.LeerSQL(MySQL, Cnn)
        Cnn.Close()

        ' These formats can only be set here, after the columns exist.
        grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

        For Each Fila As DataRow In Tabla.Rows
            FechaVence = CDate(Fila("FECHA_VENC"))

            ' A negative Dias means the due date is still after the pivot date.
            Dias = DameDias(FechaVence, FechaPivote)

            Saldo = CDbl(Fila("SALDO"))
            ' The value DameAbonos returns for this reference and date is added to the original
            ' amount. A record that nets to zero is skipped below and never reaches the grid or
            ' the totals.
            Saldo = Saldo + DameAbonos(Conn, Cnn, Proveedor, CStr(Fila("REFERENCIA")), FechaAbono)

            If Not Saldo = 0 Then
                grid.Rows.Add()
                I = grid.Rows.Count - 1

                grid(grid.Columns("REFERENCIA").Index, I).Value = Fila("REFERENCIA")
                grid(grid.Columns("FECHA").Index, I).Value = Fila("FECHA")
                grid(grid.Columns("FECHA_VENC").Index, I).Value = Fila("FECHA_VENC")

                ' All five buckets start at 0 so the totals loop and the charts add numbers, not
                ' empty cells.
                grid(3, I).Value = 0   'Por Vencer
                grid(4, I).Value = 0   '0-30
                grid(5, I).Value = 0   '31-60
                grid(6, I).Value = 0   '61-90
                grid(7, I).Value = 0   'XXX-90

                ' With interval 15, a record 20 days past due goes to column 5 (16-30) and one due
                ' today (Dias 0) to column 4. One due in three days (Dias -3) goes to POR VENCER,
                ' and anything past 45 days goes to column 7.
                If Dias < 0 Then
                    grid(3, I).Value += Saldo
                ElseIf Dias >= 0 And Dias <= Periodo1 Then
                    grid(4, I).Value += Saldo
                ElseIf Dias >= Periodo1 + 1 And Dias <= Periodo2 Then
                    grid(5, I).Value += Saldo
                ElseIf Dias >= Periodo2 + 1 And Dias <= Periodo3 Then
                    grid(6, I).Value += Saldo
                ElseIf Dias >= Periodo3 + 1 Then
                    grid(7, I).Value += Saldo
                End If

            End If

        Next
        ' The totals row is cleared and re-added so it holds sums for the current grid only. Its
        ' empty cells take the first value through late-bound addition.
        With gridTotales
            .Rows.Clear()
            .Rows.Add()
            I = gridTotales.Rows.Count - 1
            For X As Integer = 0 To grid.RowCount - 1
                gridTotales(0, I).Value += grid(3, X).Value
                gridTotales(1, I).Value += grid(4, X).Value
                gridTotales(2, I).Value += grid(5, X).Value
                gridTotales(3, I).Value += grid(6, X).Value
                gridTotales(4, I).Value += grid(7, X).Value
            Next
        End With

        ' Printing becomes available only after a refresh has passed the connection check.
        Me.btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the days from FechaVence to Pivote: positive when overdue, negative when not yet
    ''' due. TotalDays is a Double, so any time-of-day part is rounded when stored in the Long
    ''' result. For example, a due date ten days before the pivot gives 10, and five days after
    ''' gives -5.
    ''' </summary>
    Private Function DameDias(ByVal FechaVence As Date, ByVal Pivote As Date) As Long
        Dim x As TimeSpan
        DameDias = 0
        If FechaVence > Pivote Then
            x = FechaVence - Pivote
            DameDias = -x.TotalDays
        ElseIf FechaVence <= Pivote Then
            x = Pivote - FechaVence
            DameDias = x.TotalDays
        End If
    End Function

    ''' <summary>
    ''' Opens the supplier lookup and copies the chosen key only when the user confirms. The name
    ''' box and the Proveedor field are not changed here.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim Ayuda As New AyudaProveedores.clsAyudaProveedores
        With Ayuda
            .Mostrar()
            If .Ok = True Then
                txtProveedor.Texto = .Clave
            End If
        End With
        txtProveedor.Enfoca()
    End Sub

    ''' <summary>
    ''' Default bucket width in days, shown in txtIntervalo at load. A caller can assign another
    ''' value before the form loads.
    ''' </summary>
    Public Intervalo As Integer = 15
    ''' <summary>
    ''' Seeds the inputs from the public fields. The date comes from DameFecha and is the pivot for
    ''' aging.
    ''' </summary>
    Private Sub frmAnalisisDetalle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFecha()
        txtProveedor.Texto = Proveedor
        txtNombreCliente.Texto = NombreProveedor
        txtIntervalo.Texto = Intervalo
    End Sub

    Private Sub btnCerrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies grid into a DataTable, then writes it cell by cell into a new Excel workbook through
    ''' COM interop.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim J As Integer = Me.grid.Rows.Count - 1

        Dim DatSource As New DataSet
        Dim row As DataRow

        DatSource.Tables.Add()

        ' Column names come from the header text, which is distinct across the eight columns
        ' Refrescar builds.
        For i As Integer = 0 To Me.grid.ColumnCount - 1
            DatSource.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next

        For i As Integer = 0 To grid.RowCount - 1
            row = DatSource.Tables(0).NewRow

            For dato As Integer = 0 To grid.Columns.Count - 1
                row(dato) = grid.Rows(i).Cells(dato).Value
            Next

            DatSource.Tables(0).Rows.Add(row)

        Next

        Dim miguid As New Guid("00024500-0000-0000-C000-000000000046")
        Dim aplicacion As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application
        Dim libro As Microsoft.Office.Interop.Excel.Workbook
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet

        libro = aplicacion.Workbooks.Add
        hoja = libro.ActiveSheet
        hoja.Name = "Catálogo"

        Dim tblDatos As DataTable
        tblDatos = DatSource.Tables(0)

        Dim columnasInt As Integer
        columnasInt = 0
        Dim filasInt As Integer
        filasInt = 0

        'Formamos la primera Fila con los nombres de las columnas
        For Each columna As DataColumn In tblDatos.Columns
            ' Excel cells are 1-based, so each counter is advanced before it is used.
            columnasInt = columnasInt + 1
            aplicacion.Cells(1, columnasInt) = columna.ColumnName
        Next

        'Ponemos todos los datos
        For Each filaDatos As DataRow In tblDatos.Rows
            ' Data starts at row 2, under the header row.
            filasInt = filasInt + 1
            columnasInt = 0
            For Each columna As DataColumn In tblDatos.Columns
                columnasInt = columnasInt + 1
                aplicacion.Cells(filasInt + 1, columnasInt) = filaDatos(columna.ColumnName)
            Next
        Next
        hoja.Columns.AutoFit()

        Dim SalvadoConExito As Boolean = False
        Try

        Catch ex As Exception
            SalvadoConExito = False
        End Try

        ' Excel is left open and visible for the user, and the workbook is not saved here.
        aplicacion.Visible = True
    End Sub

    ''' <summary>
    ''' Draws the bucket totals as a 3D pie. It reads the last row of gridTotales, so Refrescar must
    ''' have filled it first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        For X As Integer = 0 To 4
            ' Zero buckets are left out, so only buckets that hold a balance get a point.
            If gridTotales(X, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(X).Name, gridTotales(X, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        'Visualizamos la grafica
        Chart1.Series("Cobranza").ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"

        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Same data as the pie button, drawn as 3D columns.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")
        For X As Integer = 0 To 4
            If gridTotales(X, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(X).Name, gridTotales(X, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        'Visualizamos la grafica
        Chart1.Series("Cobranza").ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"

        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Writes the grid and the supplier record to an XML file with its schema, lets the user choose
    ''' a report format, and hands both to the report class. Any error is shown in a message box.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
            Exit Sub
        End If

        Try

            Dim TablaImprimir As New DataTable("ANALISIS")
            Dim CampoRef As New DataColumn("REFERENCIA", Type.GetType("System.String"))
            TablaImprimir.Columns.Add(CampoRef)
            Dim Campo1 As New DataColumn("FECHA", Type.GetType("System.DateTime"))
            TablaImprimir.Columns.Add(Campo1)
            Dim Campo11 As New DataColumn("FECHA_VENC", Type.GetType("System.DateTime"))
            TablaImprimir.Columns.Add(Campo11)
            Dim CampoPorVencer As New DataColumn("PorVencer", Type.GetType("System.Double"))
            TablaImprimir.Columns.Add(CampoPorVencer)
            Dim Campo2 As New DataColumn("Periodo1", Type.GetType("System.Double"))
            TablaImprimir.Columns.Add(Campo2)
            Dim Campo3 As New DataColumn("Periodo2", Type.GetType("System.Double"))
            TablaImprimir.Columns.Add(Campo3)
            Dim Campo4 As New DataColumn("Periodo3", Type.GetType("System.Double"))
            TablaImprimir.Columns.Add(Campo4)
            Dim Campo5 As New DataColumn("Periodo4", Type.GetType("System.Double"))
            TablaImprimir.Columns.Add(Campo5)

            ' Cells are copied by position, so the grid's column order must match the eight
            ' columns defined above. Empty cells become DBNull so the typed columns accept them.
            For Each row As DataGridViewRow In Me.grid.Rows
                Dim nrow As DataRow = TablaImprimir.NewRow()
                Dim I As Integer = 0
                For Each col As DataGridViewColumn In Me.grid.Columns
                    Dim value = row.Cells(col.Name).Value
                    nrow(I) = If(value Is Nothing, DBNull.Value, value)
                    I += 1
                Next
                TablaImprimir.Rows.Add(nrow)
            Next

            Dim DatCatalogo As New DataTable()
            Dim Conn As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection
            Conn.Conexion(Cnn)

            ' Full supplier record, used as the report's header data.
            DatCatalogo = Conn.LeerSQL("SELECT * FROM PROVEEDORES WHERE CLAVE='" & Replace(Proveedor, "'", "''") & "'", Cnn)
            Cnn.Close()

            Dim DatosMultiples As New DataSet

            ' PROVEEDOR and ANALISIS are written into the XML as the table names the report reads.
            DatCatalogo.TableName = "PROVEEDOR"
            DatosMultiples.Tables.Add(DatCatalogo)
            DatosMultiples.Tables.Add(TablaImprimir)


            Dim Archivo As String
            Archivo = AppPath()
            ' The file goes into an XML folder at the root of the drive the application runs from,
            ' and each print overwrites it.
            Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\AntiguedadCxPProveedor.xml"
            DatosMultiples.WriteXml(Archivo, XmlWriteMode.WriteSchema)

            Me.Cursor = Cursors.Default

            Dim objRep As New ReportesImpresiones.clsReportesImpresiones
            objRep.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Horizontal
            objRep.Titulo = "ANTIGÜEDAD DE SALDOS DEL PROVEEDOR"
            objRep.Periodo = "Al dia: " & txtFecha.Texto
            ' Only the four aged bucket headers are passed, so the report receives the current
            ' interval bounds. The POR VENCER label is not passed.
            objRep.Var1 = grid.Columns(4).HeaderText
            objRep.Var2 = grid.Columns(5).HeaderText
            objRep.Var3 = grid.Columns(6).HeaderText
            objRep.Var4 = grid.Columns(7).HeaderText

            ' frmRuta picks the report format for this section. Cancelling leaves the XML already
            ' written but prints nothing.
            Dim Mostrar As New frmRuta
            Mostrar.Seccion = "PRONOSTICOSCXPPROVEEDOR"
            Mostrar.ShowDialog()
            If Mostrar.Ok = False Then
                Exit Sub
            End If

            Call objRep.SeleccionFormato(Mostrar.RutaFormato, Archivo)

            objRep = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One-shot: the timer turns itself off before refreshing, so Refrescar runs once each time the
    ''' timer is enabled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Refrescar()
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub
End Class
