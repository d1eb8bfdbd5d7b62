''' <summary>
''' Edits the description (or the notes, when Observaciones) of a sale line.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmDescripcion

    Public Ok As Boolean
    Public Descripcion As String
    Public Observaciones As String

    Private Sub frmDescripcion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtDescripcion.Text = Descripcion
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Descripcion = txtDescripcion.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
