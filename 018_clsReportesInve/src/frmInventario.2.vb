' Makes Enter act like Tab to move between fields, and when the form closes it saves the eight
' chkUtil checkbox states to Conf.ini in the application folder.
Option Strict Off
Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    Private Sub frmInventario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' Marking the Enter key handled keeps it from reaching the focused control, so only
            ' the simulated Tab takes effect.
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmInventario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, so Conf.ini keeps the checkbox states at exit, under keys UTIL1 to
        ' UTIL8 in section UTILIDADES.
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL1", chkUtil1.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL2", chkUtil2.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL3", chkUtil3.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL4", chkUtil4.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL5", chkUtil5.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL6", chkUtil6.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL7", chkUtil7.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL8", chkUtil8.Checked)
    End Sub

End Class
