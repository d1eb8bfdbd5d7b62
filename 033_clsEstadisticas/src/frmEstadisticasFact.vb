Imports System.Data.SqlClient

''' <summary>
''' Invoicing statistics: the invoiced lines (MINV, TD 'F') of the period txtFecha .. UserControl11, of the customers
''' txtClienteIni .. txtClienteFin and of the salesperson txtVendedor (each filter only when written), grouped by
''' line, code or supplier (and first by salesperson with CheckBox1), with quantity, cost, sales, profit and the
''' share of the sales. Controls and layout are declared in this class's designer partial file.
''' </summary>
Public Class frmEstadisticasFact

    Private Sub frmEstadisticasFact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFecha()
        UserControl11.Fecha = DameFecha()
        If Not (RadioButton2.Checked Or RadioButton3.Checked) Then RadioButton1.Checked = True
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Grupo As String
        If RadioButton3.Checked Then
            Grupo = "INVENTARIO.PROVEEDOR"
        ElseIf RadioButton2.Checked Then
            Grupo = "INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION"
        Else
            Grupo = "INVENTARIO.LINEA"
        End If
        If CheckBox1.Checked Then Grupo = "MINV.VENDEDOR, " & Grupo

        ' Sales leave stock with a negative quantity, so the sums are taken as absolute values, as frmABC does.
        Dim Sql As String = "SELECT " & Grupo & ", ABS(SUM(MINV.CANTIDAD)) AS CANTIDAD, ABS(SUM(MINV.COSTO * MINV.CANTIDAD)) AS COSTO, " &
            "ABS(SUM(MINV.PRECIO * MINV.CANTIDAD)) AS VENTAS FROM INVENTARIO INNER JOIN MINV ON INVENTARIO.CODIGO = MINV.CODIGO " &
            "WHERE MINV.TD = 'F' AND MINV.FECHA >= @Ini AND MINV.FECHA < @Fin"
        If txtClienteIni.Texto <> "" Then Sql &= " AND MINV.CLIENTE >= @ClienteIni"
        If txtClienteFin.Texto <> "" Then Sql &= " AND MINV.CLIENTE <= @ClienteFin"
        If txtVendedor.Texto <> "" Then Sql &= " AND MINV.VENDEDOR = @Vendedor"
        Sql &= " GROUP BY " & Grupo & " ORDER BY VENTAS DESC"

        Dim Conn As New clsConexiones.clsConexiones
        Dim Dconn As New SqlConnection
        If Not Conn.Conexion(Dconn) Then Exit Sub
        Dim Cmd As New SqlCommand(Sql, Dconn)
        Cmd.Parameters.AddWithValue("@Ini", txtFecha.Fecha.Date)
        Cmd.Parameters.AddWithValue("@Fin", UserControl11.Fecha.Date.AddDays(1))
        Cmd.Parameters.AddWithValue("@ClienteIni", txtClienteIni.Texto)
        Cmd.Parameters.AddWithValue("@ClienteFin", txtClienteFin.Texto)
        Cmd.Parameters.AddWithValue("@Vendedor", txtVendedor.Texto)
        Dim dt As New DataTable
        dt.Load(Cmd.ExecuteReader())
        Dconn.Close()

        dt.Columns.Add("UTILIDAD", GetType(Double))
        dt.Columns.Add("%VENTAS", GetType(Double))
        Dim Total As Double = 0
        For Each Fila As DataRow In dt.Rows
            Total += Val(Fila("VENTAS").ToString)
        Next
        For Each Fila As DataRow In dt.Rows
            Fila("UTILIDAD") = Val(Fila("VENTAS").ToString) - Val(Fila("COSTO").ToString)
            Fila("%VENTAS") = If(Total = 0, 0, Val(Fila("VENTAS").ToString) / Total * 100)
        Next

        grid.DataSource = dt
        For Each Columna As String In {"CANTIDAD", "COSTO", "VENTAS", "UTILIDAD", "%VENTAS"}
            grid.Columns(Columna).DefaultCellStyle.Format = "#,##0.00"
            grid.Columns(Columna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        grid.Refresh()
    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        ExportarExcel(grid, "Estadísticas")
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimirGrid(grid, "ESTADISTICAS DE FACTURACION", "Del " & Format(txtFecha.Fecha, "dd/MM/yyyy") & " al " & Format(UserControl11.Fecha, "dd/MM/yyyy"))
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
