' A product picker dialog. It queries INVENTARIO when it loads and on each edit of the search box
' once shown, binding the rows to the grid. Accept, a double-click or Enter hands back the current
' row's code with DialogResult OK. Costos must be set before showing; it swaps the fourth column
' between average cost and first price.
Imports System.Data.SqlClient

Public Class frmAyudaInventario
    Public Costos As Boolean
    Public Codigo As String = ""
    Public Ok As Boolean

    Private Sub frmAyudaInventario_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Buscar()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBuscar.TextChanged
        ' A caller may preset txtBuscar before ShowDialog. That edit happens while the form is
        ' still hidden, so it runs no query, and Load then does the single search.
        If Visible Then Buscar()
    End Sub

    ' Products whose code or description contains the text typed.
    Private Sub Buscar()
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        ' An empty search text turns both patterns into '%%', which lists every product.
        Dim Cmd As New SqlCommand("SELECT CODIGO, DESCRIPCION, EXISTENCIA, " & If(Costos, "COSTO_PROM AS COSTO", "PRECIO1 AS PRECIO") &
                                  " FROM INVENTARIO WHERE CODIGO LIKE '%' + @Texto + '%' OR DESCRIPCION LIKE '%' + @Texto + '%' ORDER BY DESCRIPCION", Cnn)
        Cmd.Parameters.AddWithValue("@Texto", txtBuscar.Text.Trim())
        Dim Dt As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Dt)
        Cnn.Close()
        Grid.DataSource = Dt
    End Sub

    Private Sub Regresa()
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Codigo = Grid.CurrentRow.Cells("CODIGO").Value.ToString()
        Ok = True
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        Regresa()
    End Sub

    Private Sub Grid_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Grid.DoubleClick
        Regresa()
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled stops the grid's own Enter step to the next row, so the
            ' highlighted row is the one returned.
            e.Handled = True
            Regresa()
        End If
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Down Then Grid.Focus()
    End Sub
End Class
