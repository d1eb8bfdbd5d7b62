''' <summary>
''' A lot-entry dialog that closes with OK only once the lot number holds something other than
''' blanks.
''' </summary>
Public Class frmLote
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        If txtLote.Text.Trim() = "" Then
            MsgBox("Captura el número de lote.", MsgBoxStyle.Exclamation)
            txtLote.Focus()
            Exit Sub
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
