''' <summary>
''' Wizard step 8: the number of this computer's cash register (Conf.ini [DATOS] CAJA, which the
''' POS and the cuts read). Aceptar writes it and goes on to the cloud step (frmConfCloud), which
''' ends the wizard.
''' </summary>
Public Class frmConfCaja

    Private Sub frmConfCaja_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCaja.Text = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", "1")
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Not IsNumeric(txtCaja.Text) Then
            MsgBox("Escribe el número de caja.", MsgBoxStyle.Exclamation)
            txtCaja.Focus()
            Exit Sub
        End If
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", txtCaja.Text)
        Me.Hide()
        Dim Nube As New frmConfCloud
        Nube.Show()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
