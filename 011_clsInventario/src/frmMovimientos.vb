' On load, the movements whose DOCUMENTO equals Referencia are read in one parameterized query and
' bound to the grid, so Referencia must be set before the form is shown; if the connection fails
' the grid stays empty.
Imports System.Data.SqlClient

''' <summary>
''' The inventory movements (MINV) of one document, named by its Referencia (column DOCUMENTO).
''' </summary>
Public Class frmMovimientos
    Public Referencia As String

    Private Sub frmMovimientos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " " & Referencia
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        ' The LEFT JOIN keeps movements whose CODIGO has no INVENTARIO row, showing an empty
        ' description, and rows come in MINV.ID order.
        Dim Cmd As New SqlCommand("SELECT MINV.FECHA, MINV.TD, MINV.FOLIO_DOCTO, MINV.CODIGO, INVENTARIO.DESCRIPCION, MINV.CANTIDAD, MINV.COSTO, MINV.PRECIO, MINV.USUARIO FROM MINV LEFT JOIN INVENTARIO ON MINV.CODIGO = INVENTARIO.CODIGO WHERE MINV.DOCUMENTO = @Referencia ORDER BY MINV.ID", Cnn)
        Cmd.Parameters.AddWithValue("@Referencia", Referencia)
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
