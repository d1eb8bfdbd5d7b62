''' <summary>
''' Edits the quantity and cost of one line of a warehouse document (frmESAlmacen20.EditarPartida).
''' PDescto, PIVA and PIEPS are the line's discount and tax percentages; Consulta shows the line read-only.
''' </summary>
Public Class frmPartida
    Public PDescto As Double
    Public PIVA As Double
    Public PIEPS As Double
    Public Cantidad As Double
    Public Costo As Double
    Public Descripcion As String
    Public Consulta As Boolean
    Public Ok As Boolean

    Private Sub frmPartida_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblDescripcion.Text = Descripcion
        txtCantidad.Text = Cantidad
        txtCosto.Text = Costo
        txtCantidad.ReadOnly = Consulta
        txtCosto.ReadOnly = Consulta
        btnAceptar.Enabled = Not Consulta
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Not IsNumeric(txtCantidad.Text) OrElse Not IsNumeric(txtCosto.Text) Then
            Mensaje.Mensaje("La cantidad y el costo deben ser números.", "", True, False, True)
            Exit Sub
        End If
        Cantidad = CDbl(txtCantidad.Text)
        Costo = CDbl(txtCosto.Text)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
