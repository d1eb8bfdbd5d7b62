' Turns the Enter key into Tab so focus moves through the form's controls. On closing, it saves
' the checked state of eight utility check boxes to the UTILIDADES section of Conf.ini in the
' application folder.
Imports clsInventario.modInventario
Imports clsCrearTablas.modCrearTablas
Imports clsProcedures.modProcedures


Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    'CUANDO SE PRESIONE LA TECLA ENTER
    Private Sub frmInventario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Marking the key handled keeps the focused control from also receiving the Enter
            ' character.
            e.Handled = True
            ' Sends a Tab keystroke, which moves focus to the next control in tab order.
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub frmInventario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Writes one key per check box, UTIL1 to UTIL8, each with its Checked Boolean. The writes
        ' run on every close, whatever the close reason.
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
