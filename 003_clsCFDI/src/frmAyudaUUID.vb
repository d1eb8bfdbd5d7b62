Imports System.Data.SqlClient

''' <summary>
''' Lookup of the stamped CFDI of one customer, to relate a new CFDI to one of them. Ok and UUID
''' are set only when a row is chosen.
''' </summary>
Public Class frmAyudaUUID
    Public Cliente As String
    Public NombreCliente As String
    Public UUID As String
    Public Ok As Boolean

    Private Sub frmAyudaUUID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "CFDI de " & NombreCliente
        Dim Cnn As New SqlConnection
        If Not (New clsConexiones.clsConexiones).Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("SELECT SERIE, FOLIO, FECHAHORA, TOTAL, UUID FROM CFDI WHERE CLIENTE = @Cliente AND UUID <> '' ORDER BY ID DESC", Cnn)
        Cmd.Parameters.AddWithValue("@Cliente", If(Cliente, ""))
        Dim Tabla As New DataTable
        Dim Adaptador As New SqlDataAdapter(Cmd)
        Adaptador.Fill(Tabla)
        Cnn.Close()
        Grid.DataSource = Tabla
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click, Grid.DoubleClick
        If Grid.CurrentRow Is Nothing Then Exit Sub
        UUID = Grid.CurrentRow.Cells("UUID").Value.ToString
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
