' Builds a sales summary for a chosen invoice date range. Clicking the day button runs Valores,
' which queries the database for invoice totals, cost, invoice count and line count and stores
' them in form-level fields. ColumnasGrid then rebuilds the grid and writes those fields into
' fixed row positions. Export is enabled only after that first run; it copies every grid cell into
' a DataTable and writes it into a new Excel workbook through Office interop. Valores must run
' before ColumnasGrid, because the grid reads the shared fields instead of querying on its own.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsFiltroVistas.clsFiltroVistas
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Security.Permissions
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic

Public Class frmResumen

    ''' <summary>
    ''' Written by Valores and read by ColumnasGrid, these totals keep the last run's values until
    ''' the next click.
    ''' </summary>
    Dim Subtotal, Impuesto, Total, Costo, PUtil, MargenUtil As Double

    ''' <summary>
    ''' Invoice count and invoice line count, filled from COUNT queries in Valores.
    ''' </summary>
    Dim Cuantas, Partidas As Long

#Region "PROCEDIMIENTOS"

    ''' <summary>
    ''' Recreates the six columns on every call, so repeated clicks do not stack columns, then adds
    ''' 60 rows and fills fixed positions, leaving blank rows as spacers. Row indexes are
    ''' hard-coded, so moving a block means changing every index that refers to it.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid


            '*************** COLUMNAS
            .Columns.Clear()
            .Columns.Add("CONCEPTO", "CONCEPTO")
            Dim CantidadColumn As New DataGridViewTextBoxColumn()
            CantidadColumn.HeaderText = "SUBTOTAL"
            CantidadColumn.Name = "SUBTOTAL"
            ' A Double value type lets the "#,##0.00" formats set below apply to the stored
            ' numbers.
            CantidadColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(CantidadColumn)

            Dim DescrColumn As New DataGridViewTextBoxColumn()
            DescrColumn.HeaderText = "DESCUENTO"
            DescrColumn.Name = "DESCUENTO"
            DescrColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(DescrColumn)

            Dim ImporteColumn As New DataGridViewTextBoxColumn()
            ImporteColumn.HeaderText = "IMPUESTO"
            ImporteColumn.Name = "IMPUESTO"
            ImporteColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ImporteColumn)

            Dim ImporteColumn1 As New DataGridViewTextBoxColumn()
            ImporteColumn1.HeaderText = "VTANETA"
            ImporteColumn1.Name = "VTANETA"
            ImporteColumn1.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ImporteColumn1)

            Dim ImporteColumn2 As New DataGridViewTextBoxColumn()
            ImporteColumn2.DefaultCellStyle.Format = "N2"
            ImporteColumn2.HeaderText = "MARGEN%"
            ImporteColumn2.Name = "MARGEN%"
            ImporteColumn2.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ImporteColumn2)

            Dim ImporteColumn3 As New DataGridViewTextBoxColumn()
            ImporteColumn3.DefaultCellStyle.Format = "N2"
            ImporteColumn3.HeaderText = "MARGEN$"
            ImporteColumn3.Name = "MARGEN$"
            ImporteColumn3.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ImporteColumn3)

            .Columns.Item("SUBTOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("DESCUENTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("IMPUESTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("IMPUESTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("VTANETA").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("VTANETA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("MARGEN%").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("MARGEN%").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("MARGEN$").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("MARGEN$").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' With programmatic sorting, clicking a header does not reorder rows, so the fixed row
            ' layout stays in place.
            For Each columna As DataGridViewColumn In .Columns
                columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

            '*************** FILAS

            .Rows.Add(60)

            ' Rows 0 to 19 hold the sales section; only the cash sales row and the totals below it
            ' take values from Valores.
            Grid.Item("CONCEPTO", 0).Value = "* VENTAS FACTURADAS *"

            Grid.Item("CONCEPTO", 2).Value = "VENTAS DE CONTADO"
            ' Subtotal is the after-discount invoice subtotal, so the discount column is written
            ' as 0.
            Grid.Item("SUBTOTAL", 2).Value = Subtotal
            Grid.Item("DESCUENTO", 2).Value = 0
            Grid.Item("IMPUESTO", 2).Value = Impuesto
            Grid.Item("VTANETA", 2).Value = Total
            ' PUtil is already a percentage rounded to two places, such as 25.00, not a fraction
            ' like 0.25.
            Grid.Item("MARGEN%", 2).Value = PUtil
            Grid.Item("MARGEN$", 2).Value = MargenUtil

            Grid.Item("CONCEPTO", 3).Value = "VENTAS DE CREDITO"
            Grid.Item("SUBTOTAL", 3).Value = 0
            Grid.Item("DESCUENTO", 3).Value = 0
            Grid.Item("IMPUESTO", 3).Value = 0
            Grid.Item("VTANETA", 3).Value = 0
            Grid.Item("MARGEN%", 3).Value = 0
            Grid.Item("MARGEN$", 3).Value = 0

            Grid.Item("CONCEPTO", 5).Value = "TOTAL VENTAS"
            Grid.Item("SUBTOTAL", 5).Value = Subtotal
            Grid.Item("DESCUENTO", 5).Value = 0
            Grid.Item("IMPUESTO", 5).Value = Impuesto
            Grid.Item("VTANETA", 5).Value = Total
            Grid.Item("MARGEN%", 5).Value = PUtil
            Grid.Item("MARGEN$", 5).Value = MargenUtil


            ' Rows 8 to 19 repeat the same figures vertically in the SUBTOTAL column, one concept
            ' per row.
            Grid.Item("CONCEPTO", 8).Value = "TOTAL"
            Grid.Item("SUBTOTAL", 8).Value = Subtotal

            Grid.Item("CONCEPTO", 9).Value = "DESCUENTOS"
            Grid.Item("SUBTOTAL", 9).Value = 0

            Grid.Item("CONCEPTO", 10).Value = "SUB TOTAL"
            Grid.Item("SUBTOTAL", 10).Value = Subtotal

            Grid.Item("CONCEPTO", 11).Value = "IMPUESTO"
            Grid.Item("SUBTOTAL", 11).Value = Impuesto

            Grid.Item("CONCEPTO", 12).Value = "TOTAL VENTAS"
            Grid.Item("SUBTOTAL", 12).Value = Total

            Grid.Item("CONCEPTO", 14).Value = "COSTO DE VENTA"
            Grid.Item("SUBTOTAL", 14).Value = Costo

            Grid.Item("CONCEPTO", 15).Value = "% UTILIDAD"
            Grid.Item("SUBTOTAL", 15).Value = PUtil

            Grid.Item("CONCEPTO", 16).Value = "MARGEN UTIL"
            Grid.Item("SUBTOTAL", 16).Value = MargenUtil

            Grid.Item("CONCEPTO", 18).Value = "NUMERO DE PEDIDOS"
            Grid.Item("SUBTOTAL", 18).Value = Cuantas

            Grid.Item("CONCEPTO", 19).Value = "UNIDADES VENDIDAS"
            Grid.Item("SUBTOTAL", 19).Value = Partidas

            ' Rows 22 to 42 form the returns section, and every value written there is 0; Valores
            ' supplies nothing to it.
            Grid.Item("CONCEPTO", 22).Value = "* DEVOLUCION VENTAS *"

            Grid.Item("CONCEPTO", 24).Value = "DEVOL. DE CONTADO"
            Grid.Item("SUBTOTAL", 24).Value = 0
            Grid.Item("DESCUENTO", 24).Value = 0
            Grid.Item("IMPUESTO", 24).Value = 0
            Grid.Item("VTANETA", 24).Value = 0
            Grid.Item("MARGEN%", 24).Value = 0
            Grid.Item("MARGEN$", 24).Value = 0

            Grid.Item("CONCEPTO", 25).Value = "DEVOL. DE CREDITO"
            Grid.Item("SUBTOTAL", 25).Value = 0
            Grid.Item("DESCUENTO", 25).Value = 0
            Grid.Item("IMPUESTO", 25).Value = 0
            Grid.Item("VTANETA", 25).Value = 0
            Grid.Item("MARGEN%", 25).Value = 0
            Grid.Item("MARGEN$", 25).Value = 0

            Grid.Item("CONCEPTO", 27).Value = "TOTAL DEVOLUCION"
            Grid.Item("SUBTOTAL", 27).Value = 0
            Grid.Item("DESCUENTO", 27).Value = 0
            Grid.Item("IMPUESTO", 27).Value = 0
            Grid.Item("VTANETA", 27).Value = 0
            Grid.Item("MARGEN%", 27).Value = 0
            Grid.Item("MARGEN$", 27).Value = 0

            Grid.Item("CONCEPTO", 29).Value = "COSTO DE DEV"
            Grid.Item("SUBTOTAL", 29).Value = 0

            Grid.Item("CONCEPTO", 30).Value = "UTILIDAD"
            Grid.Item("SUBTOTAL", 30).Value = 0

            Grid.Item("CONCEPTO", 31).Value = "MARGEN DE UTIL"
            Grid.Item("SUBTOTAL", 31).Value = 0

            Grid.Item("CONCEPTO", 33).Value = "* COSTO VENTA REAL"
            Grid.Item("SUBTOTAL", 33).Value = 0

            Grid.Item("CONCEPTO", 35).Value = "TOTAL"
            Grid.Item("SUBTOTAL", 35).Value = 0

            Grid.Item("CONCEPTO", 36).Value = "DESCUENTOS"
            Grid.Item("SUBTOTAL", 36).Value = 0

            Grid.Item("CONCEPTO", 37).Value = "SUB TOTAL"
            Grid.Item("SUBTOTAL", 37).Value = 0

            Grid.Item("CONCEPTO", 38).Value = "IMPUESTO"
            Grid.Item("SUBTOTAL", 38).Value = 0

            Grid.Item("CONCEPTO", 39).Value = "TOTAL DEVOLUCION"
            Grid.Item("SUBTOTAL", 39).Value = 0

            Grid.Item("CONCEPTO", 41).Value = "NUMERO DE DEVS"
            Grid.Item("SUBTOTAL", 41).Value = 0

            Grid.Item("CONCEPTO", 42).Value = "UNIDADES DEVS"
            Grid.Item("SUBTOTAL", 42).Value = 0

            ' Row 45 places text labels in the numeric columns, acting as a second header for the
            ' global summary block below.
            Grid.Item("CONCEPTO", 45).Value = "RESUMEN GLOBAL"
            Grid.Item("SUBTOTAL", 45).Value = "TOTAL VTAS"
            Grid.Item("DESCUENTO", 45).Value = "TOTAL DEVS"
            Grid.Item("IMPUESTO", 45).Value = "VTA NETA"
            Grid.Item("VTANETA", 45).Value = "CTO DE VTA"
            Grid.Item("MARGEN%", 45).Value = "MARGEN %"
            Grid.Item("MARGEN$", 45).Value = "MARGEN $"

            Grid.Item("CONCEPTO", 47).Value = "CREDITO"
            Grid.Item("SUBTOTAL", 47).Value = 0
            Grid.Item("DESCUENTO", 47).Value = 0
            Grid.Item("IMPUESTO", 47).Value = 0
            Grid.Item("VTANETA", 47).Value = 0
            Grid.Item("MARGEN%", 47).Value = 0
            Grid.Item("MARGEN$", 47).Value = 0

            Grid.Item("CONCEPTO", 48).Value = "CONTADO"
            ' Under the row 45 labels, TOTAL VTAS gets Subtotal, VTA NETA (the IMPUESTO column)
            ' also gets Subtotal, and CTO DE VTA (the VTANETA column) gets Costo.
            Grid.Item("SUBTOTAL", 48).Value = Subtotal
            Grid.Item("DESCUENTO", 48).Value = 0
            Grid.Item("IMPUESTO", 48).Value = Subtotal
            Grid.Item("VTANETA", 48).Value = Costo
            Grid.Item("MARGEN%", 48).Value = PUtil
            Grid.Item("MARGEN$", 48).Value = MargenUtil

            ' Row 51 receives the same values as the CONTADO row, because the CREDITO row is all
            ' zeros.
            Grid.Item("CONCEPTO", 51).Value = "TOTAL GLOBAL"
            Grid.Item("SUBTOTAL", 51).Value = Subtotal
            Grid.Item("DESCUENTO", 51).Value = 0
            Grid.Item("IMPUESTO", 51).Value = Subtotal
            Grid.Item("VTANETA", 51).Value = Costo
            Grid.Item("MARGEN%", 51).Value = PUtil
            Grid.Item("MARGEN$", 51).Value = MargenUtil

        End With

    End Sub

    ''' <summary>
    ''' Runs four aggregate queries over the selected date range and stores the results in the form
    ''' fields, then derives the margin figures from Subtotal and Costo.
    ''' </summary>
    Private Sub Valores()

        '*****************************************
        'FACTURAS CAB
        '*****************************************

        Dim FechaFacIni, FechaFacFin As String

        ' The fields are reset first, so a query that returns NULL because no rows matched leaves
        ' 0 instead of the previous run's value.
        Subtotal = 0
        Impuesto = 0
        Total = 0
        Costo = 0
        Cuantas = 0
        Partidas = 0

        ' Dates are sent as unseparated yyyyMMdd strings, which SQL Server reads the same way
        ' under any language setting; BETWEEN includes both ends.
        FechaFacIni = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FechaFacFin = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        '**************  ABRE LA CONEXION CON LA BASE DE DATOS
        Dim Conn As New SqlConnection
        Dim ClsAcc As New clsConexiones.clsConexiones

        Try
        ' Conexion receives the connection object, and every later LeerSQL call reuses the same
        ' Conn.
        ClsAcc.Conexion(Conn)

        Dim dts As New DataTable

        ' SUM with no GROUP BY always returns one row, holding NULL when nothing matches; that is
        ' why only the first cell is tested for DBNull. This query counts only invoices with
        ' status 'A'.
        dts = ClsAcc.LeerSQL("SELECT SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(IEPS) AS IEPS, SUM(TOTAL) AS TOTAL FROM FACTURAS_CAB WHERE STATUS='A' AND FECHA BETWEEN '" & FechaFacIni & "' AND '" & FechaFacFin & "'", Conn)

        If Not dts(0)(0) Is DBNull.Value Then

            Subtotal = dts(0)(0)
            ' The tax figure adds the IVA and IEPS sums, so 160 and 30 give an Impuesto of 190.
            Impuesto = dts(0)(1) + dts(0)(2)
            Total = dts(0)(3)


        End If

        ' Cost comes from the CABEZAS and PARTIDAS tables, excluding status 'C'. Each line adds
        ' COSTO times CANTIDAD, so 2 units at 50 contribute 100. Only the second column is kept.
        dts = ClsAcc.LeerSQL("SELECT        SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS PRECIO, SUM(dbo.PARTIDAS.COSTO * dbo.PARTIDAS.CANTIDAD) AS COSTO  FROM dbo.CABEZAS INNER JOIN  dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA  WHERE  dbo.CABEZAS.FECHA BETWEEN '" & FechaFacIni & "' AND '" & FechaFacFin & "' AND dbo.CABEZAS.STATUS <>'C'", Conn)

        If Not dts(0)(0) Is DBNull.Value Then

            Costo = dts(0)(1)
        End If

        'CUANTAS PEDIDOS

        dts = ClsAcc.LeerSQL("SELECT COUNT(ID) FROM FACTURAS_CAB WHERE  STATUS <>'C' AND FECHA BETWEEN '" & FechaFacIni & "' AND '" & FechaFacFin & "'", Conn)
        ' COUNT returns 0 rather than NULL when no rows match, so Cuantas becomes 0 for an empty
        ' range.
        If Not dts(0)(0) Is DBNull.Value Then
            Cuantas = dts(0)(0)
        End If

        'PARTIDAS

        dts = ClsAcc.LeerSQL("SELECT    COUNT(IDDOCTO) AS CUANTAS FROM  FACTURAS_CAB INNER JOIN  FACTURAS_PART ON FACTURAS_CAB.ID = FACTURAS_PART.IDDOCTO WHERE  FACTURAS_CAB.FECHA BETWEEN '" & FechaFacIni & "' AND '" & FechaFacFin & "' AND FACTURAS_CAB.STATUS <>'C'", Conn)

        ' Counts joined invoice line rows, one per FACTURAS_PART record, not the sum of their
        ' quantities.
        If Not dts(0)(0) Is DBNull.Value Then
            Partidas = dts(0)(0)
        End If

        Finally
            ' Closing in Finally releases the connection even when a query throws. The exception
            ' still reaches the click handler, and the margin steps below are then skipped.
            Conn.Close()
        End Try

        ' With Subtotal 1000 and Costo 750, MargenUtil is 250 and PUtil is 0.25, which becomes
        ' 25.00 after scaling. A zero Subtotal yields 0 instead of the Infinity or NaN a Double
        ' division would produce.
        MargenUtil = Subtotal - Costo
        If Subtotal <> 0 Then
            PUtil = (Subtotal - Costo) / Subtotal
        Else
            PUtil = 0
        End If
        PUtil = Math.Round(PUtil * 100, 2)

    End Sub
#End Region

    ''' <summary>
    ''' Runs the queries first so the grid shows fresh values, then allows export, which stays
    ''' disabled until a summary exists.
    ''' </summary>
    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click


        Valores()

        ColumnasGrid()

        btnExportar.Enabled = True

    End Sub

    Private Sub frmResumen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Start and end both take the value from DameFecha, so the default range covers a single
        ' day.
        txtFechaFactIni.Fecha = DameFecha()
        txtFechaFactFin.Fecha = DameFecha()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable, then writes that table cell by cell into a new Excel
    ''' worksheet and shows Excel to the user.
    ''' </summary>
    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click

        Me.Cursor = Cursors.WaitCursor

        Dim dsExportar As New DataSet
        dsExportar.Tables.Add()

        For Columna As Integer = 0 To Grid.ColumnCount - 1
            ' Header texts become the DataTable column names, so they must be unique. Columns
            ' added by name only are untyped, so numbers are stored as text.
            dsExportar.Tables(0).Columns.Add(Grid.Columns(Columna).HeaderText)
        Next

        Dim NuevaFila As DataRow
        Dim Indice As Integer

        For Renglon As Integer = 0 To Grid.RowCount - 1
            Indice = 0
            NuevaFila = dsExportar.Tables(0).NewRow()
            For Celda As Integer = 0 To Grid.Columns.Count - 1
                NuevaFila(Indice) = Grid.Rows(Renglon).Cells(Celda).Value
                Indice += 1
            Next
            dsExportar.Tables(0).Rows.Add(NuevaFila)
        Next

        ' Workbooks.Add with Missing.Value uses the default template. The code never closes this
        ' Excel instance, leaving it open for the user.
        Dim oExcel As New Excel.Application
        Dim Libro As Excel.Workbook = oExcel.Workbooks.Add(Missing.Value)
        Dim Hoja As Excel.Worksheet = CType(Libro.ActiveSheet, Excel.Worksheet)
        Hoja.Name = "Prefactura"

        Dim Tabla As DataTable = dsExportar.Tables(0)
        Dim NumColumna As Integer = 0
        Dim NumFila As Integer = 0

        ' Excel cells are 1-based, so headers go in row 1 and grid row 0 lands in sheet row 2,
        ' which is why the data loop writes to NumFila + 1.
        For Each Columna As DataColumn In Tabla.Columns
            NumColumna += 1
            oExcel.Cells(1, NumColumna) = Columna.ColumnName
        Next

        For Each Fila As DataRow In Tabla.Rows
            NumFila += 1
            NumColumna = 0
            For Each Columna As DataColumn In Tabla.Columns
                NumColumna += 1
                oExcel.Cells(NumFila + 1, NumColumna) = Fila(Columna.ColumnName)
            Next
        Next

        Hoja.Columns.AutoFit()

        ' Excel is made visible only after all cells are written, and then the wait cursor is
        ' restored.
        oExcel.Visible = True

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Closes the form; no queries or Excel instances are held by it at this point.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
