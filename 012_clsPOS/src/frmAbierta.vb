''' <summary>
''' Dialog for editing one reference string: the caller sets Referencia before showing it, and Load
''' copies it into txtReferencia. Aceptar refreshes the control's data, then saves the text to
''' Referencia and sets Ok to True only when the text is non-empty; otherwise the dialog stays open.
''' Cerrar sets Ok to False.
''' </summary>
Public Class frmAbierta
    Public Ok As Boolean
    Public Referencia As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        txtReferencia.ActualizaDato()
        If Len(txtReferencia.Texto) = 0 Then
            Exit Sub
        End If
        Referencia = txtReferencia.Texto
        Ok = True
        Me.Close()
    End Sub

    Private Sub frmAbierta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtReferencia.Texto = Referencia
    End Sub
End Class
