''' <summary>
''' Loads an order.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmCargarPedido

    Public Ok As Boolean

    Private Sub frmCargarPedido_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
