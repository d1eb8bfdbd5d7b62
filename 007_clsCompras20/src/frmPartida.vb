''' <summary>
''' Edits one line of a purchase, purchase return or purchase order (double click on the grid). The caller
''' sets the fields, shows the form and copies them back only when Ok is True. With Consulta the line is only
''' shown: a saved document is not changed here.
''' </summary>
Public Class frmPartida
    Public Descripcion As String
    Public Cantidad As Double
    Public Costo As Double
    Public PDescto As Double
    Public PIVA As Double
    Public PIEPS As Double
    Public Consulta As Boolean
    Public Ok As Boolean

    Private Sub frmPartida_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblDescripcion.Text = Descripcion
        txtCantidad.Valor = Cantidad
        txtCosto.Valor = Costo
        txtDescto.Valor = PDescto
        txtIVA.Valor = PIVA
        txtIEPS.Valor = PIEPS
        btnAceptar.Enabled = Not Consulta
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If txtCantidad.Valor <= 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            Exit Sub
        End If
        Cantidad = txtCantidad.Valor
        Costo = txtCosto.Valor
        PDescto = txtDescto.Valor
        PIVA = txtIVA.Valor
        PIEPS = txtIEPS.Valor
        Ok = True
        Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
End Class
