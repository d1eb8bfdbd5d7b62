''' <summary>
''' Takes the payment of a touch sale: Pago against Total gives Cambio.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmPagoTouch2

    Public Ok As Boolean
    Public Total As Double
    Public Pago As Double
    Public Cambio As Double
    Public Direccion As String
    Public Imprimir As Boolean
    Public Grande As Boolean
    Public Referencia As String

    Private Sub frmPagoTouch2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtPago.Text = Pago.ToString()
        txtDireccion.Text = Direccion
        chkImprimir.Checked = Imprimir
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Pago = Val(txtPago.Text)
        Cambio = Pago - Total
        Direccion = txtDireccion.Text
        Imprimir = chkImprimir.Checked
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
