''' <summary>
''' Edits quantity and price of a sale line.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmCantidadPrecio

    Public Ok As Boolean
    Public Codigo As String
    Public LPrecio As Integer
    Public Cantidad As Double
    Public Precio As Double

    Private Sub frmCantidadPrecio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtCantidad.Text = Cantidad.ToString()
        txtPrecio.Text = Precio.ToString()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Cantidad = Val(txtCantidad.Text)
        Precio = Val(txtPrecio.Text)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
