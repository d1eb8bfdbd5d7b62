''' <summary>
''' Shows the text Mensaje.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmResultados

    Public Ok As Boolean
    Public Mensaje As String

    Private Sub frmResultados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtMensaje.Text = Mensaje
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Mensaje = txtMensaje.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
