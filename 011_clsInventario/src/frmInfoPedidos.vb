' Lists, on load, each order line for the product in Codigo whose order status is not CANCELADO,
' oldest order date first, in a grid. The caller sets Codigo before showing the form.
Imports System.Data.SqlClient

''' <summary>
''' The customer orders (PEDIDOS_CAB/PEDIDOS_PART) that hold the product Codigo and are not yet
''' delivered, with the quantity each asks for.
''' </summary>
Public Class frmInfoPedidos
    Public Codigo As String

    Private Sub frmInfoPedidos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " " & Codigo
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        ' If the connection fails, the form stays open with its title set but an empty, unbound
        ' grid.
        If Not Con.Conexion(Cnn) Then Exit Sub
        ' ISNULL keeps orders with a NULL status. The join gives one row per order line, so an
        ' order listing the product twice shows twice.
        Dim Cmd As New SqlCommand("SELECT PEDIDOS_CAB.SERIE, PEDIDOS_CAB.FOLIO, PEDIDOS_CAB.FECHA, PEDIDOS_CAB.CLIENTE, PEDIDOS_CAB.STATUS, PEDIDOS_PART.CANTIDAD FROM PEDIDOS_CAB INNER JOIN PEDIDOS_PART ON PEDIDOS_CAB.ID = PEDIDOS_PART.IDDOCTO WHERE PEDIDOS_PART.CODIGO = @Codigo AND ISNULL(PEDIDOS_CAB.STATUS, '') <> 'CANCELADO' ORDER BY PEDIDOS_CAB.FECHA", Cnn)
        Cmd.Parameters.AddWithValue("@Codigo", Codigo)
        Dim Tabla As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Tabla)
        ' The filled DataTable holds its rows after the close, so the grid binds without a live
        ' connection.
        Cnn.Close()
        Grid.DataSource = Tabla
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
