' Builds an accounts-payable aging report that spreads each supplier's open balance over due-date
' buckets relative to a cutoff date. A refresh validates the supplier key range, rebuilds the
' columns of both grids from the interval width, reads the open documents through clsConexiones,
' and adds each document's balance plus its payments into its supplier's row and bucket. The
' single row of gridTotales is then summed from grid, and the chart buttons plot that row. The
' export and print handlers copy grid by column position, so they depend on the fixed column order
' the refresh creates. Double-clicking a row opens the per-supplier detail form.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports Microsoft.Office.Interop

Public Class frmAntiguedadCxP

    ''' <summary>
    ''' Extra SQL filter text placed right after the fixed WHERE conditions of the refresh query;
    ''' the refresh resets it to empty before building the query.
    ''' </summary>
    Dim Condicion As String


    ''' <summary>
    ''' Each call adds one more condition joined with AND. The text must therefore be a complete SQL
    ''' predicate, because it is appended to the query as it stands.
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        Condicion += " AND "
        Condicion += Texto
    End Sub

    ''' <summary>
    ''' Rebuilds the whole report on every click, so results from an earlier refresh never carry
    ''' over into the new grids.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Cadena As String

        ' Both supplier bounds must be filled in, or both left empty, because the query filters
        ' with BETWEEN on the two keys.
        If Len(txtProveedorINIBis.Texto) > 0 And Len(txtProveedorFin.Texto) = 0 Then
            MsgBox("Debes especificar la clave del PROVEEDOR final.")
            txtProveedorFin.Enfoca()
            Exit Sub
        End If


        If Len(txtProveedorINIBis.Texto) = 0 And Len(txtProveedorFin.Texto) > 0 Then
            MsgBox("Debes especificar la clave del PROVEEDOR inicial  .")
            txtProveedorINIBis.Enfoca()
            Exit Sub
        End If


        Dim Pivote As Date = txtFecha.Fecha.ToString
        ' Val gives 0 for non-numeric text, so every bucket boundary below is a multiple of this
        ' width.
        Dim Intervalo As Integer = Val(txtIntervalo.Texto)
        Dim Intervalo1 As Integer = Intervalo
        Dim Intervalo2 As Integer = (Intervalo * 2)
        Dim Intervalo3 As Integer = (Intervalo * 3)

        ' Columns are recreated on each refresh because the bucket headers depend on the interval.
        ' Grid gets CLAVE, NOMBRE, SALDO, POR VENCER and then four buckets, at indexes 0 to 7.
        ' GridTotales gets the same columns without CLAVE and NOMBRE, at indexes 0 to 5.
        gridTotales.Columns.Clear()
        With grid
            .DataSource = Nothing
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("CLAVE", "CLAVE")
            .Columns.Add("NOMBRE", "NOMBRE")
            .Columns.Add("SALDO", "SALDO")
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add("SALDO", "SALDO")
            gridTotales.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Cadena = "POR VENCER"
            .Columns.Add(Cadena, Cadena)
            .Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridTotales.Columns.Add(Cadena, Cadena)
            gridTotales.Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' Str puts a leading space before positive numbers, so an interval of 30 produces the
            ' headers "0- 30", " 31- 60", " 61- 90" and " 91-XXX".
            Cadena = "0-" & Str(Intervalo1)
            .Columns.Add(Cadena, Cadena)
            .Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridTotales.Columns.Add(Cadena, Cadena)
            gridTotales.Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            Cadena = Str(Intervalo1 + 1) & "-" & Str(Intervalo2)
            .Columns.Add(Cadena, Cadena)
            .Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridTotales.Columns.Add(Cadena, Cadena)
            gridTotales.Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            Cadena = Str(Intervalo2 + 1) & "-" & Str(Intervalo3)
            .Columns.Add(Cadena, Cadena)
            .Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridTotales.Columns.Add(Cadena, Cadena)
            gridTotales.Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The last bucket has no upper bound and takes everything past three intervals.
            Cadena = Str(Intervalo3 + 1) & "-" & "XXX"
            .Columns.Add(Cadena, Cadena)
            .Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            .Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridTotales.Columns.Add(Cadena, Cadena)
            gridTotales.Columns(Cadena).DefaultCellStyle.Format = "#,##0.00"
            gridTotales.Columns(Cadena).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            .Refresh()
        End With


        Dim oConx As New clsConexiones.clsConexiones
        Dim oCta As SqlConnection

        Dim row As DataRow
        Dim dt As DataTable
        Dim Fila As Integer
        Dim Fecha As String
        Dim Linea As String


        Dim fech As Date
        Dim Dias As Long
        Dim SaldoAplica As Double

        Dim i As Integer


        Condicion = ""
        ' The cutoff date is passed to DameAbonos as a yyyyMMdd string.
        Fecha = Format(txtFecha.Fecha, "yyyyMMdd")

        ' Reads one row per header document (CABEZA = 1) with status 'A' for the suppliers in the
        ' key range. Single quotes in the keys are doubled so they stay inside the SQL literals.
        Linea = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.CLAVE, dbo.PROVEEDORES.NOMBRE, MOVIMIENTO AS SALDO, dbo.CXP.REFERENCIA, dbo.CXP.FECHA_VENC " & _
                 " FROM         dbo.CXP INNER JOIN " & _
                 "          dbo.PROVEEDORES ON dbo.CXP.PROVEEDOR = dbo.PROVEEDORES.CLAVE  " & _
                 " WHERE dbo.CXP.CABEZA = 1 AND dbo.CXP.STATUS = 'A' AND dbo.PROVEEDORES.CLAVE BETWEEN '" & Replace(txtProveedorINIBis.Texto, "'", "''") & "' AND '" & Replace(txtProveedorFin.Texto, "'", "''") & "' " & _
                 Condicion & _
               " ORDER BY dbo.PROVEEDORES.NOMBRE"

        oCta = New SqlConnection
        If Not oConx.Conexion(oCta) Then Exit Sub

        dt = oConx.LeerSQL(Linea, oCta)
        oCta.Close()
        For Each row In dt.Rows
            ' Linear search for the supplier's existing row. When no row matches, the loop ends
            ' with Fila equal to the row count, and the next block tests exactly that.
            For Fila = 0 To grid.RowCount - 1
                With grid
                    If .Item(.Columns("CLAVE").Index, Fila).Value = row("CLAVE") Then
                        Exit For
                    End If
                End With
            Next

            With grid
                If Fila = .Rows.Count Then      'Se ocupa crear una linea nueva
                    .Rows.Add()
                    Fila = .Rows.Count - 1
                    .Item(.Columns("CLAVE").Index, Fila).Value = row("CLAVE")
                    .Item(.Columns("NOMBRE").Index, Fila).Value = row("NOMBRE")

                    ' New rows start at zero so that the += updates below add numbers instead of
                    ' starting from empty cells.
                    .Item(.Columns("SALDO").Index, Fila).Value = 0
                    .Item(3, Fila).Value = 0
                    .Item(4, Fila).Value = 0
                    .Item(5, Fila).Value = 0
                    .Item(6, Fila).Value = 0
                    .Item(7, Fila).Value = 0
                End If
            End With

            fech = row("FECHA_VENC")

            Dias = DameDias(fech, Pivote)


            SaldoAplica = row("SALDO")
            ' The document's amount plus whatever DameAbonos returns for the same supplier and
            ' reference up to the cutoff gives the balance assigned to the buckets.
            SaldoAplica += modCxP.DameAbonos(oConx, oCta, row("CLAVE"), row("REFERENCIA"), Fecha)

            With grid
                .Item(.Columns("SALDO").Index, Fila).Value += SaldoAplica
                ' With an interval of 30: Dias -5 (not yet due) goes to column 3, Dias 0 to 30 to
                ' column 4, 45 to column 5, 75 to column 6, and 120 to column 7. SALDO always
                ' receives the full amount, so it equals the sum of the five buckets.
                If Dias < 0 Then
                    .Item(3, Fila).Value += SaldoAplica
                ElseIf Dias >= 0 And Dias <= Intervalo1 Then
                    .Item(4, Fila).Value += SaldoAplica
                ElseIf Dias >= Intervalo1 + 1 And Dias <= Intervalo2 Then
                    .Item(5, Fila).Value += SaldoAplica
                ElseIf Dias >= Intervalo2 + 1 And Dias <= Intervalo3 Then
                    .Item(6, Fila).Value += SaldoAplica
                ElseIf Dias >= Intervalo3 + 1 Then
                    .Item(7, Fila).Value += SaldoAplica
                End If
            End With


        Next

        ' Rebuilds the single totals row. Each totals column j accumulates grid column j+2 over
        ' all supplier rows, so SALDO through the last bucket line up by position.
        With gridTotales
            .Rows.Clear()
            .Rows.Add()
            Fila = gridTotales.Rows.Count - 1

            For i = 0 To grid.RowCount - 1
                gridTotales.Item(0, Fila).Value += grid.Item(2, i).Value
                gridTotales.Item(1, Fila).Value += grid.Item(3, i).Value
                gridTotales.Item(2, Fila).Value += grid.Item(4, i).Value
                gridTotales.Item(3, Fila).Value += grid.Item(5, i).Value
                gridTotales.Item(4, Fila).Value += grid.Item(6, i).Value
                gridTotales.Item(5, Fila).Value += grid.Item(7, i).Value

            Next

        End With

        ' Printing is enabled only once a refresh has filled the grids.
        btnImprimir.Enabled = True

    End Sub


    ''' <summary>
    ''' Returns the days overdue at the pivot date: positive when the due date is on or before the
    ''' pivot, negative when it is later. For example, a document due 10 days after the pivot gives
    ''' -10. TotalDays is converted to Long, so partial days are rounded to a whole number.
    ''' </summary>
    Private Function DameDias(ByVal FechaVence As Date, ByVal Pivote As Date) As Long
        Dim Diferencia As TimeSpan

        DameDias = 0
        If FechaVence > Pivote Then
            Diferencia = FechaVence - Pivote
            DameDias = -Diferencia.TotalDays
        ElseIf FechaVence <= Pivote Then
            Diferencia = Pivote - FechaVence
            DameDias = Diferencia.TotalDays
        End If

    End Function

    ''' <summary>
    ''' Plots the totals row as a 3D pie. Columns 1 to 5 are POR VENCER and the four buckets; SALDO
    ''' (column 0) is left out because it is their sum.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If gridTotales.Rows.Count = 0 Then Exit Sub
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")

        ' Zero buckets are skipped, so empty slices get no label.
        For a As Integer = 1 To 5

            If gridTotales.Item(a, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(a).Name, gridTotales.Item(a, gridTotales.Rows.Count - 1).Value)
            End If
        Next


        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
    End Sub

    ''' <summary>
    ''' Same series as the pie button, drawn as 3D columns instead.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If gridTotales.Rows.Count = 0 Then Exit Sub
        Chart1.Series.Clear()
        Chart1.Series.Add("Cobranza")

        For a As Integer = 1 To 5

            If gridTotales.Item(a, gridTotales.Rows.Count - 1).Value <> 0 Then
                Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(a).Name, gridTotales.Item(a, gridTotales.Rows.Count - 1).Value)
            End If
        Next

        Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series("Cobranza")("PieLabelStyle") = "Outside"
        Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

    End Sub

    ''' <summary>
    ''' A header double-click has RowIndex -1 and is ignored. The detail form receives the row's
    ''' supplier and the current interval width, and the form is shown modally.
    ''' </summary>
    Private Sub grid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub
        Dim Clave As String = grid.Item(grid.Columns("CLAVE").Index, e.RowIndex).Value
        Dim Nombre As String = grid.Item(grid.Columns("NOMBRE").Index, e.RowIndex).Value
        Dim o As New frmAntiguedadCxPDetallado
        o.Proveedor = Clave
        o.NombreProveedor = Nombre
        o.Intervalo = Val(txtIntervalo.Texto)
        o.ShowDialog()
        o = Nothing

    End Sub

    ''' <summary>
    ''' Defaults the cutoff date from modCxP.DameFecha and the supplier range to the lowest and
    ''' highest keys in PROVEEDORES.
    ''' </summary>
    Private Sub frmAnalisis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Linea As String
        Dim dt As DataTable
        Dim oConx As New clsConexiones.clsConexiones
        Dim oCta As SqlConnection

        txtFecha.Fecha = modCxP.DameFecha

        oCta = New SqlConnection
        If Not oConx.Conexion(oCta) Then Exit Sub

        Linea = "Select MIN(clave) from PROVEEDORES"
        dt = oConx.LeerSQL(Linea, oCta)
        ' MIN and MAX return NULL when PROVEEDORES has no rows, and in that case the text box
        ' keeps its value.
        If Not dt.Rows(0).IsNull(0) Then txtProveedorINIBis.Texto = dt.Rows(0).Item(0)

        Linea = "Select MAX(Clave) from PROVEEDORES"
        dt = oConx.LeerSQL(Linea, oCta)
        If Not dt.Rows(0).IsNull(0) Then txtProveedorFin.Texto = dt.Rows(0).Item(0)

        oCta.Close()

    End Sub

    ''' <summary>
    ''' Opens the supplier lookup and copies the chosen key only when the user confirms. Focus
    ''' returns to the box in either case.
    ''' </summary>
    Private Sub txtProveedorFin_btnClick() Handles txtProveedorFin.btnClick
        Dim o As New AyudaProveedores.clsAyudaProveedores
        With o
            .Mostrar()
            If .Ok Then txtProveedorFin.Texto = .Clave
        End With
        o = Nothing
        txtProveedorFin.Enfoca()

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies grid into a DataTable whose column names are the grid header texts, then writes it
    ''' cell by cell into a new Excel workbook that is left open for the user.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click

        Dim Tam As Integer = grid.Rows.Count - 1
        Dim Ds As New DataSet
        Dim rowNew As DataRow

        Ds.Tables.Add()
        For i As Integer = 0 To grid.ColumnCount - 1
            Ds.Tables(0).Columns.Add(grid.Columns.Item(i).HeaderText)
        Next

        For X As Integer = 0 To grid.RowCount - 1
            rowNew = Ds.Tables(0).NewRow()
            For Y As Integer = 0 To grid.Columns.Count - 1
                rowNew.Item(Y) = grid.Rows(X).Cells(Y).Value
            Next
            Ds.Tables(0).Rows.Add(rowNew)
        Next


        Dim aplicacion As New Excel.Application
        Dim libros_trabajo As Excel.Workbook

        libros_trabajo = aplicacion.Workbooks.Add

        Dim hoja_trabajo As Excel.Worksheet

        hoja_trabajo = libros_trabajo.ActiveSheet()

        hoja_trabajo.Name = "Catálogo"

        Dim Tabla_Dos As DataTable
        Tabla_Dos = Ds.Tables(0)

        Dim column As DataColumn
        Dim T As Integer
        Dim row As DataRow
        Dim Tam_Fila As Integer
        Dim Malo As Boolean


        T = 0
        'recorriendo las columnas del dataset 
        For Each column In Tabla_Dos.Columns
            ' Excel cells are 1-based, so headers fill row 1 from column 1.
            T += 1     'Inserto una columna 
            'en la hoja de excel li inserto la descripcion del encabezado es decir el nombre de la columna  . 
            aplicacion.Cells(1, T) = column.ColumnName

        Next


        ' Data rows start at worksheet row 2, below the headers, so DataTable row n lands on sheet
        ' row n+1.
        Tam_Fila = 0
        'recorriedo las filas 
        For Each row In Tabla_Dos.Rows
            Tam_Fila += 1
            T = 0
            'recorriendo las columnas 
            For Each column In Tabla_Dos.Columns
                T = T + 1
                'inserto una fila en la hoja del libro de excel 
                aplicacion.Cells(Tam_Fila + 1, T) = row(column.ColumnName)
            Next
        Next

        hoja_trabajo.Columns.AutoFit()

        Malo = False
        Try

        Catch ex As Exception
            Malo = False
        End Try

        aplicacion.Visible = True

    End Sub

    ''' <summary>
    ''' Writes the grid to an XML data file and hands it, with a report format the user picks, to
    ''' clsReportesImpresiones.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim F As frmRuta

        If grid.Rows.Count = 0 Then
            MsgBox("No existen registros para generar la prevista del reporte.")
            Exit Sub
        End If


        Dim CampoProveedor As DataColumn
        Dim CampoNombre As DataColumn
        Dim CampoSaldo As DataColumn
        Dim CampoPeriodo1 As DataColumn
        Dim CampoPeriodo2 As DataColumn
        Dim CampoPeriodo3 As DataColumn
        Dim CampoPeriodo4 As DataColumn
        Dim CampoPorVencer As DataColumn

        ' The report reads fixed column names (PorVencer, Periodo1 to Periodo4) instead of the
        ' grid headers, because those headers change with the interval.
        Dim Grafica As DataTable
        Grafica = New DataTable("ANALISIS")
        CampoProveedor = New DataColumn("CLAVE", Type.GetType("System.String"))
        Grafica.Columns.Add(CampoProveedor)

        CampoNombre = New DataColumn("NOMBRE", Type.GetType("System.String"))
        Grafica.Columns.Add(CampoNombre)

        CampoSaldo = New DataColumn("SALDO", Type.GetType("System.Double"))
        Grafica.Columns.Add(CampoSaldo)


        CampoPorVencer = New DataColumn("PorVencer", Type.GetType("System.Double"))
        Grafica.Columns.Add(CampoPorVencer)

        CampoPeriodo1 = New DataColumn("Periodo1", Type.GetType("System.Double"))
        Grafica.Columns.Add(CampoPeriodo1)

        CampoPeriodo2 = New DataColumn("Periodo2", Type.GetType("System.Double"))
        Grafica.Columns.Add(CampoPeriodo2)

        CampoPeriodo3 = New DataColumn("Periodo3", Type.GetType("System.Double"))
        Grafica.Columns.Add(CampoPeriodo3)

        CampoPeriodo4 = New DataColumn("Periodo4", Type.GetType("System.Double"))
        Grafica.Columns.Add(CampoPeriodo4)

        Dim orow As DataRow
        Dim i As Integer
        ' Values are copied by position, so grid column i fills Grafica column i. The refresh's
        ' column order must match the order defined above.
        For Each row As DataGridViewRow In grid.Rows
            orow = Grafica.NewRow
            i = 0
            For Each col As DataGridViewColumn In grid.Columns
                Dim val As Object = row.Cells(col.Name).Value
                ' Empty cells become DBNull because a DataRow does not take Nothing for a typed
                ' column.
                orow(i) = If(val Is Nothing, DBNull.Value, val)
                i += 1
            Next
            Grafica.Rows.Add(orow)
        Next


        Dim Datos As New DataSet
        Datos.Tables.Add(Grafica)

        Dim AppPath As String
        AppPath = modProcedimientos.AppPath
        Dim ArchDatos As String

        ' Keeps the root of the application path's drive, so "D:\Sistemas" gives
        ' "D:\XML\AntiguedadCXP.xml".
        AppPath = System.IO.Path.GetPathRoot(modProcedimientos.AppPath)
        ArchDatos = AppPath & "\XML\AntiguedadCXP.xml"
        ' WriteSchema stores the column types with the data, so the Double columns are read back
        ' as numbers.
        Datos.WriteXml(ArchDatos, XmlWriteMode.WriteSchema)



        Me.Cursor = Cursors.Default
        Dim ofrmRepo As New ReportesImpresiones.clsReportesImpresiones
        ofrmRepo.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.MostrarReporte
        ofrmRepo.Titulo = "ANTIGÜEDAD DE SALDOS"
        ofrmRepo.Periodo = "De los PROVEEDORES: " & txtProveedorINIBis.Texto & " al " & txtProveedorFin.Texto
        ' Grid columns 4 to 7 are the four bucket headers. They go to the report as Var1 to Var4
        ' to label Periodo1 to Periodo4.
        ofrmRepo.Var1 = grid.Columns(4).HeaderText
        ofrmRepo.Var2 = grid.Columns(5).HeaderText
        ofrmRepo.Var3 = grid.Columns(6).HeaderText
        ofrmRepo.Var4 = grid.Columns(7).HeaderText

        ' If the format dialog is cancelled, the XML file has already been written, but no report
        ' is shown.
        F = New frmRuta
        F.Seccion = "ANTIGUEDADCXP"
        F.ShowDialog()
        If Not F.Ok Then
            Exit Sub
        End If

        ofrmRepo.SeleccionFormato(F.RutaFormato, ArchDatos)
        ofrmRepo = Nothing


    End Sub

    ''' <summary>
    ''' Same lookup as for the final supplier, applied to the starting key.
    ''' </summary>
    Private Sub txtProveedorINIBis_btnClick() Handles txtProveedorINIBis.btnClick
        Dim o As New AyudaProveedores.clsAyudaProveedores
        With o
            .Mostrar()
            If .Ok Then txtProveedorINIBis.Texto = .Clave
        End With
        o = Nothing
        txtProveedorINIBis.Enfoca()

    End Sub
End Class
