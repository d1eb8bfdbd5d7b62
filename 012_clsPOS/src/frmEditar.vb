Imports System.Data.SqlClient

Public Class frmEditar
    ''' <summary>
    ''' Caller sets Descripcion, Cantidad, Codigo and Precio before showing the form, then reads
    ''' Cantidad, Precio, Ok and Quitar after it closes.
    ''' </summary>
    Public Descripcion As String
    Public Cantidad As Double
    Public Ok As Boolean, Quitar As Boolean
    Public Codigo As String, Precio As Double

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub frmCantTouch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDescripcion.Text = Descripcion
        ' Cantidad is converted implicitly from Double to text for editing.
        txtCantidad.Text = Cantidad
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The text is converted implicitly back to Double, so non-numeric text raises an
        ' InvalidCastException here.
        Cantidad = txtCantidad.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenos.Click
        ' Only values above 1 are decremented: 3 becomes 2, 1 stays 1, but 1.5 becomes 0.5.
        If CDbl(txtCantidad.Text) > 1 Then
            txtCantidad.Text = CDbl(txtCantidad.Text) - 1
        End If
    End Sub

    Private Sub btnMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMas.Click
        txtCantidad.Text = CDbl(txtCantidad.Text) + 1
    End Sub

    Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        ' Quitar closes without touching Ok or Cantidad, so the caller must check Quitar
        ' separately.
        Quitar = True
        Me.Close()
    End Sub

    Private Sub btnPrecios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecios.Click
        Dim f As New frmPrecios
        f.Codigo = Codigo
        f.Descripcion = Descripcion
        f.Precio = Precio
        f.ShowDialog()
        ' Ok here also copies back the quantity shown, including one changed with the buttons
        ' before opening prices.
        If f.Ok Then
            Precio = f.Precio
            Cantidad = txtCantidad.Text
            Ok = True
            Me.Close()
        End If
        f.Dispose()
    End Sub
End Class
