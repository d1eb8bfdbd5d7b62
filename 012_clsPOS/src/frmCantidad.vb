''' <summary>
''' Asks the quantity of a sale line (a multiple of nMultiplo when that is set).
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmCantidad

    Public Ok As Boolean
    Public Descripcion As String
    Public Precio As Double
    Public Cantidad As Double
    Public nMultiplo As String

    Private Sub frmCantidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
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
