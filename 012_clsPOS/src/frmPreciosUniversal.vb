''' <summary>
''' Picks the price (Precio1..5 of the product) and the quantity (ValorNuero) of a touch-screen product.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmPreciosUniversal

    Public Ok As Boolean
    Public Codigo As String
    Public Descripcion As String
    Public Imagen As String
    Public Precio1 As Double
    Public Precio2 As Double
    Public Precio3 As Double
    Public Precio4 As Double
    Public Precio5 As Double
    Public SePesa As Boolean
    Public EsPieza As Boolean
    Public Precio As Double
    Public ValorNuero As Double

    Private Sub frmPreciosUniversal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The callers hand the product's prices in Precio1..5: the first is the one offered.
        txtPrecio.Text = Precio1.ToString()
        txtValorNuero.Text = ValorNuero.ToString()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Precio = Val(txtPrecio.Text)
        ValorNuero = Val(txtValorNuero.Text)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
