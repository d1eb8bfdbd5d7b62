''' <summary>
''' Quantity (and price when CapturarPrecio) of a product sold loose.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmAgranelTouch

    Public Ok As Boolean
    Public Descripcion As String
    Public Precio As Double
    Public CapturarPrecio As Boolean
    Public Cantidad As Double

    Private Sub frmAgranelTouch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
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
