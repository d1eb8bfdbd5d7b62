''' <summary>
''' Lets the user pick a quantity and one of two prices for an item, then returns the choice through
''' public fields. The caller sets P1, P2 and Descripcion before the form loads, and the quantity
''' starts at 1. After the form closes, Precio and Cantidad hold the result.
''' </summary>
Public Class frmCantTouch
    Public P1 As Double
    Public P2 As Double
    Public Descripcion As String
    Public Cantidad As Double
    ''' <summary>
    ''' Only the two price buttons set this True, and they also fill Precio and Cantidad; the close
    ''' button sets it False.
    ''' </summary>
    Public Ok As Boolean
    Public Precio As Double
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Ok = False
        Me.Close()

    End Sub

    Private Sub btnMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMas.Click
        txtCantidad.Text = Val(txtCantidad.Text) + 1
    End Sub

    Private Sub btnMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenos.Click
        ' From 1 the value stays 1, so this button never takes the quantity below 1.
        If Val(txtCantidad.Text) > 1 Then txtCantidad.Text = Val(txtCantidad.Text) - 1
    End Sub

    Private Sub frmCantTouch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' For example, 1234.5 shows as 1,234.50.
        lblPrecio1.Text = Format(P1, "#,##.00")
        lblPrecio2.Text = Format(P2, "#,##.00")
        lblDescripcion.Text = Descripcion
        txtCantidad.Text = 1

    End Sub

    Private Sub btnMayoreo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMayoreo.Click
        Precio = P2
        ' Val reads leading digits, so "3x" gives 3 and non-numeric text gives 0.
        Cantidad = Val(txtCantidad.Text)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Precio = P1
        Cantidad = Val(txtCantidad.Text)
        Ok = True
        Me.Close()
    End Sub
End Class
