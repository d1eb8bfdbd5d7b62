''' <summary>
''' Numeric keypad: returns Valor.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmNumerico19

    Public Ok As Boolean
    Public Valor As Double

    Private Sub frmNumerico19_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtValor.Text = Valor.ToString()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Valor = Val(txtValor.Text)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
