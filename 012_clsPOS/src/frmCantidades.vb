''' <summary>
''' Asks the quantity of a product.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmCantidades

    Public Ok As Boolean
    Public Descripcion As String
    Public Cantidad As Double

    Private Sub frmCantidades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtCantidad.Text = Cantidad.ToString()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Cantidad = Val(txtCantidad.Text)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
