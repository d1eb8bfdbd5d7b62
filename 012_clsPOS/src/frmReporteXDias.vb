' Builds a per-day sales report for a chosen date range and can copy it into a new Excel workbook.
' Load creates the grid's five named columns, and the refresh handler looks them up by name, so
' both must use the same keys. Refresh steps through each day from the start date to the end date.
' For each day it runs two aggregate queries over one shared connection, one for IVA_PORC 0 lines
' and one for IVA_PORC 16 lines, and fills one grid row plus a running grand total. Export copies
' whatever the grid currently holds.
Imports Microsoft.Office.Interop

Public Class frmReporteXDias

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click

        Dim i As Integer
        ' Clearing the rows first keeps the row index i, which starts at 0, aligned with the rows
        ' the loop adds.
        Grid.Rows.Clear()

        Dim DiaIni, DiaFin, Dia As Date
        DiaIni = txtFechaIni.Fecha
        DiaFin = txtFechaFin.Fecha
        Dia = DiaIni


        Dim clsCnn As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        Dim cnn As New SqlClient.SqlConnection
        ' This one connection is reused by every LeerSQL call in the loop.
        clsCnn.Conexion(cnn)
        Dim Total As Double = 0

        Cursor = Cursors.WaitCursor
        ' The test is at the bottom, so at least one day is always reported: start 5 and end 3
        ' yields only day 5, while start 1 and end 3 yields three rows.
        Do

            Grid.Rows.Add(1)

            Dim vta16 As Double = 0
            Dim FechaSQL As String = Format(Dia, "yyyyMMdd")

            Grid(Grid.Columns("FECHA").Index, i).Value = Dia

            ' Sums the lines of non-'C' headers at rate 0 for this day; result columns 0, 1 and 2
            ' are subtotal, IVA and total.
            Dim sqlT0 As String = "SELECT     SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL " & _
            " FROM dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA " & _
            " WHERE dbo.CABEZAS.STATUS <> 'C' AND dbo.PARTIDAS.IVA_PORC = 0 AND dbo.CABEZAS.FECHA = '" & FechaSQL & "'"

            dt = clsCnn.LeerSQL(sqlT0, cnn)
            ' SUM gives NULL when no line matches, so DBNull in column 0 means no rate-0 sales and
            ' zeros are written. vta16 carries the rate-0 TOTAL forward to be added below.
            If dt(0)(0) IsNot DBNull.Value Then
                Grid(Grid.Columns("VTAS T0").Index, i).Value = dt(0)(0)
                vta16 = CDbl(dt(0)(2))
            Else
                Grid(Grid.Columns("VTAS T0").Index, i).Value = 0
                vta16 = 0
            End If

            Dim sqlT16 As String = "SELECT     SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL " & _
            " FROM dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA " & _
            " WHERE dbo.CABEZAS.STATUS <> 'C' AND dbo.PARTIDAS.IVA_PORC = 16 AND dbo.CABEZAS.FECHA = '" & FechaSQL & "'"

            dt = clsCnn.LeerSQL(sqlT16, cnn)
            If dt(0)(0) IsNot DBNull.Value Then
                Grid(Grid.Columns("VTAS T16").Index, i).Value = dt(0)(0)
                Grid(Grid.Columns("IVA").Index, i).Value = dt(0)(1)
                ' TOTAL adds both rates, so a rate-0 total of 100 and a rate-16 total of 116 give
                ' 216.
                Grid(Grid.Columns("TOTAL").Index, i).Value = vta16 + dt(0)(2)
            Else
                Grid(Grid.Columns("VTAS T16").Index, i).Value = 0
                Grid(Grid.Columns("IVA").Index, i).Value = 0
                Grid(Grid.Columns("TOTAL").Index, i).Value = vta16
            End If

            ' The grand total is read back from the cell just written, so it follows whichever
            ' branch set TOTAL.
            Total += Grid(Grid.Columns("TOTAL").Index, i).Value
            Dia = Dia.AddDays(1)
            i += 1

        Loop While Dia <= DiaFin
        Cursor = Cursors.Default
        txtTotal.Valor = Total
        ' Export becomes available only after a refresh has filled the grid.
        btnExpExcel.Enabled = True

    End Sub

    Private Sub frmReporteXDias_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Both dates start on the same day, so a first refresh reports a single row.
        txtFechaIni.Fecha = modPOS.DameFechaPOS()
        txtFechaFin.Fecha = modPOS.DameFechaPOS()

        chkActivos.Checked = modPOS.GloActivos
        chkPagados.Checked = modPOS.GloPagados

        ' The first argument is the key used by the refresh handler. The second is the header text
        ' used by the export, so "VTAS T16" is exported as "VTAS 16".
        Grid.Columns.Add("FECHA", "FECHA")
        Grid.Columns.Add("VTAS T0", "VTAS T0")
        Grid.Columns.Add("VTAS T16", "VTAS 16")
        Grid.Columns.Add("IVA", "IVA")
        Grid.Columns.Add("TOTAL", "TOTAL")
        Grid.Columns("VTAS T0").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("VTAS T0").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("VTAS T16").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("VTAS T16").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("IVA").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

    End Sub

    Private Sub btnExpExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExpExcel.Click

        Dim lastRow As Integer = Grid.Rows.Count - 1

        Dim ds As New DataSet
        ds.Tables.Add()

        For i As Integer = 0 To Grid.ColumnCount - 1
            ' Columns added by name alone are String columns, so every grid value reaches Excel as
            ' text.
            ds.Tables(0).Columns.Add(Grid.Columns(i).HeaderText)
        Next

        For x As Integer = 0 To Grid.RowCount - 1
            Dim dr As DataRow = ds.Tables(0).NewRow
            For y As Integer = 0 To Grid.Columns.Count - 1
                dr(y) = Grid.Rows(x).Cells(y).Value
            Next
            ds.Tables(0).Rows.Add(dr)
        Next

        Dim objExcel As New Excel.Application
        Dim objBook As Excel.Workbook = objExcel.Workbooks.Add
        Dim objsheet As Excel.Worksheet = objBook.ActiveSheet
        objsheet.Name = "Hoja1"

        Dim dgf As DataTable = ds.Tables(0)
        Dim dc As DataColumn
        Dim dro As DataRow
        Dim colIndex As Integer = 0
        Dim rowIndex As Integer = 0
        For Each dc In dgf.Columns
            colIndex = colIndex + 1
            objExcel.Cells(1, colIndex) = dc.ColumnName
        Next
        ' Headers take worksheet row 1, so data row n is written to row n+1. Excel cells are
        ' 1-based, so colIndex is incremented before each use.
        For Each dro In dgf.Rows
            rowIndex = rowIndex + 1
            colIndex = 0
            For Each dc In dgf.Columns
                colIndex = colIndex + 1
                objExcel.Cells(rowIndex + 1, colIndex) = dro(dc.ColumnName)
            Next
        Next

        objsheet.Columns.AutoFit()

        Dim rtn As Boolean = False

        Try

        Catch ex As Exception
            rtn = False
        End Try
        ' The workbook is never saved here; it is left open and visible for the user.
        objExcel.Visible = True

    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
