''' <summary>
''' Screen keyboard of the orders screens: edits Texto; Observaciones is its caption.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmTecladoPedidos2

    Public Ok As Boolean
    Public Texto As String
    Public Observaciones As String

    Private Sub frmTecladoPedidos2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtTexto.Text = Texto
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Texto = txtTexto.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
