' Closes the form from its close button and makes Enter act like Tab, moving focus to the next
' control.
Imports ReportesImpresiones
Imports ClassLibrary1.VB
Imports clsConexiones.Conexion
Imports clsMensaje.Mensaje
Imports clsReportesCLientes.ReportesCte
Partial Public Class frmClientes
    Inherits System.Windows.Forms.Form

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmClientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Then
            ' The Enter keystroke is swallowed here, so only the queued Tab reaches the form and
            ' moves focus.
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
