Imports System.Data.SqlClient

''' <summary>
''' Stock of a product by size (DETALLE_TALLAS) when Talla is True, or by colour (DETALLE_TALLAS_COLORES
''' summed per colour) when False. The caller passes the product's total stock in Cantidad; the
''' title shows it beside the product.
''' </summary>
Public Class frmExistTallaColor
    Public Talla As Boolean = True
    Public Codigo As String
    Public Descripcion As String
    Public Precio As Double
    Public Cantidad As Double

    Private Sub frmExistTallaColor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Codigo & " " & Descripcion & " - Existencia: " & Cantidad & " - Precio: " & Format(Precio, "$#,##0.00")
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        Dim Cmd As SqlCommand
        If Talla Then
            Cmd = New SqlCommand("SELECT TALLA, EXISTENCIA FROM DETALLE_TALLAS WHERE CODIGO = @Codigo ORDER BY TALLA", Cnn)
        Else
            Cmd = New SqlCommand("SELECT COLOR, SUM(EXISTENCIA) AS EXISTENCIA FROM DETALLE_TALLAS_COLORES WHERE CODIGO = @Codigo GROUP BY COLOR ORDER BY COLOR", Cnn)
        End If
        Cmd.Parameters.AddWithValue("@Codigo", Codigo)
        Dim Tabla As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Tabla)
        Cnn.Close()
        Grid.DataSource = Tabla
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
