''' <summary>
''' Controls, defaults and event wiring come from the designer partial class.
''' </summary>
Public Class frmListadoAnalisisCostos

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ' Mostrar: each product's cost (average, last or pivot, as chosen) against the chosen price
    ' (PRECIO1 when none is chosen) and the margin over cost, the way frmUtilidades figures it.
    Private Sub btnRefresh_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Campo_Costo As String = If(radUltimo.Checked, "ULT_COSTO", If(radPivote.Checked, "CTO_PIVOTE", "COSTO_PROM"))
        Dim Campo_Precio As String = If(ComboBox1.Text = "", "PRECIO1", ComboBox1.Text)
        Dim Cmd As New SqlClient.SqlCommand
        Dim Condicion As String = " WHERE 1=1"
        If Len(txtProveedor.Texto) > 0 Then Condicion &= " AND PROVEEDOR=@Proveedor" : Cmd.Parameters.AddWithValue("@Proveedor", txtProveedor.Texto)
        If Len(cboMarca.Text) > 0 Then Condicion &= " AND MARCA=@Marca" : Cmd.Parameters.AddWithValue("@Marca", cboMarca.Text)
        If lstLineas.SelectedItems.Count > 0 Then
            Dim Lineas As New List(Of String)
            For Each Linea As Object In lstLineas.SelectedItems
                Lineas.Add("@L" & Lineas.Count)
                Cmd.Parameters.AddWithValue(Lineas.Last, Linea.ToString)
            Next
            Condicion &= " AND LINEA IN(" & String.Join(",", Lineas) & ")"
        End If
        If chkExistencias.Checked Then Condicion &= " AND EXISTENCIA>0"
        Cmd.CommandText = "SELECT CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, EXISTENCIA, " & Campo_Costo & " AS COSTO, " & Campo_Precio & " AS PRECIO FROM INVENTARIO" & Condicion & " ORDER BY " & If(cboOrdenado.Text = "", "CODIGO", cboOrdenado.Text)
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Not Conexion.Conexion(Cn) Then Exit Sub
        Cmd.Connection = Cn
        Dim Tabla As New DataTable
        Call New SqlClient.SqlDataAdapter(Cmd).Fill(Tabla)
        Cn.Close()
        Tabla.Columns.Add("%UTIL", GetType(Double))
        For Each Renglon As DataRow In Tabla.Rows
            ' With cost 100 and price 150 the margin is 50; a cost of zero is shown as 100.
            Dim Costo As Double = If(IsDBNull(Renglon("COSTO")), 0, CDbl(Renglon("COSTO")))
            Renglon("%UTIL") = If(Costo > 0, Math.Round((If(IsDBNull(Renglon("PRECIO")), 0, CDbl(Renglon("PRECIO"))) - Costo) / Costo * 100, 2), 100)
        Next
        grid.DataSource = Tabla
        btnExpExcel.Enabled = True
        btnImprimir.Enabled = True
    End Sub

    ' Load: the price and order choices and the lines of INVENTARIO, as frmUtilidades fills its own.
    Private Sub frmListadoAnalisisCostos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 1 To 8
            ComboBox1.Items.Add("PRECIO" & i)
        Next
        ComboBox1.SelectedIndex = 0
        cboOrdenado.Items.AddRange(New Object() {"CODIGO", "DESCRIPCION"})
        cboOrdenado.SelectedIndex = 1
        lstLineas.Items.AddRange(Distintos("LINEA"))
    End Sub

    ' The brand refresh: the brands of INVENTARIO, the typed one chosen again, as frmUtilidades refreshes its own.
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Marca As String = cboMarca.Text
        cboMarca.Items.Clear()
        cboMarca.Items.AddRange(Distintos("MARCA"))
        If cboMarca.Items.Count > 0 Then cboMarca.SelectedIndex = 0
        BuscaEnCombo(cboMarca, Marca)
    End Sub

    ' The values of a column of INVENTARIO, once each, nulls left out.
    Private Function Distintos(ByVal Campo As String) As Object()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Not Conexion.Conexion(Cn) Then
            MsgBox("No se pudo establecer conexión")
            Return New Object() {}
        End If
        Dim Tabla As New DataTable
        Call New SqlClient.SqlDataAdapter("SELECT DISTINCT(" & Campo & ") FROM INVENTARIO WHERE " & Campo & " IS NOT NULL ORDER BY " & Campo, Cn).Fill(Tabla)
        Cn.Close()
        Return (From Renglon As DataRow In Tabla.Rows Select Renglon(0)).ToArray()
    End Function

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ' Exp Excel: the rows of the last Mostrar, headers on row 1, as frmUtilidades exports its listing.
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim App As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
        App.Workbooks.Add()
        For col As Integer = 0 To grid.ColumnCount - 1
            App.Cells(1, col + 1) = grid.Columns(col).HeaderText
            For ren As Integer = 0 To grid.RowCount - 1
                App.Cells(ren + 2, col + 1) = grid(col, ren).Value
            Next
        Next
        App.Visible = True
    End Sub

    ' Imp Reporte: the rows of the last Mostrar go to the layout chosen in frmRuta, as frmUtilidades prints its own.
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimeListado(grid, "ANALISISCOSTOS", "REPANALISISCOSTOS.xml", "Análisis de Costos")
    End Sub
End Class
