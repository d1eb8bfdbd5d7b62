Imports System.Data.SqlClient
''' <summary>
''' Special price update (frmHerramientas): raises or lowers by a percentage one price list
''' (PRECIO1 to PRECIO8) of the products of a line, or of all products when the line is empty.
''' </summary>
Public Class frmEspecial

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Lista As Integer = CInt(Val(txtPrecio.Text))
        If Lista < 1 Or Lista > 8 Or Not IsNumeric(txtPorcentaje.Text) Then
            MsgBox("Escribe la lista de precios (1 a 8) y el porcentaje.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexion.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("UPDATE INVENTARIO SET PRECIO" & Lista & "=PRECIO" & Lista & "*@Factor" & If(Trim(txtLinea.Text) = "", "", " WHERE LINEA=@Linea"), Cnn)
        Cmd.Parameters.AddWithValue("@Factor", 1 + CDbl(txtPorcentaje.Text) / 100)
        Cmd.Parameters.AddWithValue("@Linea", Trim(txtLinea.Text))
        Dim Cambiados As Integer = Cmd.ExecuteNonQuery()
        Cnn.Close()
        MsgBox(Cambiados & " productos actualizados.", MsgBoxStyle.Information)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
