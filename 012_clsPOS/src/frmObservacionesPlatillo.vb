''' <summary>
''' Quantity and kitchen notes of a dish.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmObservacionesPlatillo

    Public Ok As Boolean
    Public Codigo As String
    Public Descripcion As String
    Public Imagen As String
    Public Cantidad As Double
    Public Observaciones As String

    ''' <summary>
    ''' The caller must set Cantidad and Observaciones before showing the form, because Load copies
    ''' them into the boxes.
    ''' </summary>
    Private Sub frmObservacionesPlatillo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtCantidad.Text = Cantidad.ToString()
        txtObservaciones.Text = Observaciones
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Val reads only the leading number and gives 0 for text that is not numeric; for example,
        ' "2.5 kg" becomes 2.5 and "abc" becomes 0.
        Cantidad = Val(txtCantidad.Text)
        Observaciones = txtObservaciones.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
