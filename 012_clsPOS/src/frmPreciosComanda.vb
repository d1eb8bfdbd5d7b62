''' <summary>
''' Edits the quantity of an order line, or removes it (Quitar).
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmPreciosComanda

    Public Ok As Boolean
    Public Codigo As String
    Public Descripcion As String
    Public Cantidad As Double
    Public Quitar As Boolean
    Public Ver As Boolean

    Private Sub frmPreciosComanda_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtCantidad.Text = Cantidad.ToString()
        chkQuitar.Checked = Quitar
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Cantidad = Val(txtCantidad.Text)
        Quitar = chkQuitar.Checked
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
