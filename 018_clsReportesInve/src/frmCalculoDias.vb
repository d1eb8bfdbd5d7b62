''' <summary>
''' How the suggested order is worked out, for the product's days of stock: the minimum is
''' DIAS_STOCK_MIN times VENTAS_DIARIAS, the maximum DIAS_STOCK_MAX times VENTAS_DIARIAS, both
''' cut to whole units; the grid lists the products' figures as they stand.
''' </summary>
Public Class frmCalculoDias

    Private Sub frmCalculoDias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        Grid.DataSource = Con.LeerSQL("SELECT CODIGO, DESCRIPCION, VENTAS_DIARIAS, DIAS_STOCK_MIN, STOCK_MIN, DIAS_STOCK_MAX, STOCK_MAX FROM INVENTARIO ORDER BY CODIGO", Cnn)
        Cnn.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
