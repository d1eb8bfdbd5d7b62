''' <summary>
''' Edits the mail settings kept in the CORREOCORTE section of Conf.ini in the application folder.
''' On load it reads the on/off flag, account domain, user, password, sender and recipient into the
''' controls. Aceptar writes them back, shows a confirmation and closes the form. The two radio
''' buttons choose the domain and show its suffix in lblCuenta.
''' </summary>
Public Class frmCorreo

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub radHotmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radHotmail.CheckedChanged
        ' Only the button that becomes checked updates the label; the other button's unchecking
        ' event leaves it alone.
        If radHotmail.Checked = True Then lblCuenta.Text = "@hotmail.com"
    End Sub

    Private Sub radGamil_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radGamil.CheckedChanged
        If radGamil.Checked = True Then lblCuenta.Text = "@gmail.com"
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If chkCorreos.Checked Then
            ' The flag is saved as the text of a Boolean, the same form the load reads back with
            ' False as its default.
            EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CORREOCORTE", CStr(True))
        Else
            EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CORREOCORTE", CStr(False))
        End If

        ' If Gmail is not checked, the account is always saved as hotmail.com.
        If radGamil.Checked Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CUENTA", "gmail.com")
        Else
            EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CUENTA", "hotmail.com")
        End If
        EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "REMITENTE", txtRemitente.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "USUARIO", txtUsuario.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CONTRASEÑA", txtContraseña.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", txtEnviarA.Texto)
        Mensaje.Mensaje("Configuración realizada con éxito", "", True, False, True)
        Close()
    End Sub

    Private Sub frmCorreo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stored text is converted to Boolean implicitly; a missing key falls back to the text
        ' of False.
        chkCorreos.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CORREOCORTE", CStr(False))
        Dim sCuenta As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CUENTA", "gmail.com")
        ' A missing key selects Gmail, and any stored value other than exactly "gmail.com" selects
        ' Hotmail. Setting Checked raises CheckedChanged, so lblCuenta shows the matching suffix.
        If sCuenta = "gmail.com" Then radGamil.Checked = True Else radHotmail.Checked = True
        txtUsuario.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "USUARIO", "")
        txtContraseña.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CONTRASEÑA", "")
        txtRemitente.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "REMITENTE", "")
        txtEnviarA.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
    End Sub

    Private Sub chkCorreos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorreos.CheckedChanged

    End Sub
End Class
