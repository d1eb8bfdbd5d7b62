' Adds two form behaviours: the close button shuts the form, and Enter is swallowed and turned
' into a simulated Tab so focus moves to the next control.
Imports GarsaVia.clsConexiones
Imports clsClientes.frmClientes40.EnumFormActions
Imports System.Drawing.Printing

Partial Public Class frmClientes40
    Inherits System.Windows.Forms.Form

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the Return character is changed; every other key passes through untouched.
    ''' </summary>
    Private Sub frmClientes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        'Si se presiono un Enter
        If e.KeyChar = ChrW(Keys.Return) Then
            'Elimina el evento
            e.Handled = True
            'Pasa al siguiente control.
            SendKeys.Send("{TAB}")
            Exit Sub
        End If

    End Sub

End Class
