Imports System.Data.SqlClient
''' <summary>
''' Adds one customer type (a row of CC) for frmTipos. An empty type is refused; a type already in
''' CC is not added twice.
''' </summary>
Public Class frmDetalleTipo

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If Len(Trim(txtTipo.Texto)) = 0 Then
            Mensaje.Mensaje("Debes especificar el tipo.", "", True, False, True)
            txtTipo.Enfoca()
            Exit Sub
        End If
        Dim cn As New clsConexiones.clsConexiones
        Dim sCon As New SqlConnection
        If Not cn.Conexion(sCon) Then Exit Sub
        Dim cmd As New SqlCommand("SELECT COUNT(*) FROM CC WHERE CC=@CC", sCon)
        cmd.Parameters.AddWithValue("@CC", UCase(Trim(txtTipo.Texto)))
        If CInt(cmd.ExecuteScalar()) > 0 Then
            sCon.Close()
            Mensaje.Mensaje("El tipo ya existe.", txtTipo.Texto, True, False, True)
            txtTipo.Enfoca()
            Exit Sub
        End If
        cmd.CommandText = "INSERT INTO CC (CC) VALUES (@CC)"
        cmd.ExecuteNonQuery()
        sCon.Close()
        Mensaje.Mensaje("Tipo registrado con éxito.", "", True, False, True)
        Me.Close()
    End Sub
End Class
