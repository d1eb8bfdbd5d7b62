''' <summary>
''' Collects a key into Clave, which Aceptar fills from txtClave and Cerrar leaves as it was.
''' </summary>
Public Class frmClavel

    Public Clave As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Clave = txtClave.Texto
        Me.Close()
    End Sub

    ''' <summary>
    ''' Avanza moves focus to Aceptar instead of accepting directly.
    ''' </summary>
    Private Sub txtClave_Avanza() Handles txtClave.Avanza
        btnAceptar.Focus()
    End Sub

    Private Sub txtClave_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.Load

    End Sub
End Class
