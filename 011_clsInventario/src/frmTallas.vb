Imports System.Data.SqlClient

''' <summary>
''' Gives a product its sizes: the size catalogue (TALLAS) is listed with a check per size, those the
''' product already has (DETALLE_TALLAS) checked. Aceptar adds the newly checked sizes with no stock
''' and sets Ok. The caller passes the product's data; the title shows it.
''' </summary>
Public Class frmTallas
    Public Codigo As String
    Public Descripcion As String
    Public Precio As Double
    Public Linea As String
    Public Costo As Double
    Public Ok As Boolean

    Private Sub frmTallas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Codigo & " " & Descripcion & " (" & Linea & ")"
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("SELECT TALLAS.TALLA, TALLAS.DESCRIPCION, CAST(CASE WHEN DETALLE_TALLAS.TALLA IS NULL THEN 0 ELSE 1 END AS BIT) AS USAR FROM TALLAS LEFT JOIN DETALLE_TALLAS ON DETALLE_TALLAS.TALLA = TALLAS.TALLA AND DETALLE_TALLAS.CODIGO = @Codigo ORDER BY TALLAS.TALLA", Cnn)
        Cmd.Parameters.AddWithValue("@Codigo", Codigo)
        Dim Tabla As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Tabla)
        Cnn.Close()
        Grid.ReadOnly = False
        Grid.DataSource = Tabla
        Grid.Columns("TALLA").ReadOnly = True
        Grid.Columns("DESCRIPCION").ReadOnly = True
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Grid.EndEdit()
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        For Each Renglon As DataGridViewRow In Grid.Rows
            If CBool(Renglon.Cells("USAR").Value) Then
                Dim Cmd As New SqlCommand("IF NOT EXISTS (SELECT 1 FROM DETALLE_TALLAS WHERE CODIGO = @Codigo AND TALLA = @Talla) INSERT INTO DETALLE_TALLAS (CODIGO, TALLA, EXISTENCIA) VALUES (@Codigo, @Talla, 0)", Cnn)
                Cmd.Parameters.AddWithValue("@Codigo", Codigo)
                Cmd.Parameters.AddWithValue("@Talla", Renglon.Cells("TALLA").Value.ToString())
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnn.Close()
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
