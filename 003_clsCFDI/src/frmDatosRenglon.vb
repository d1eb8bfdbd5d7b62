''' <summary>
''' Edits the description of one line of the CFDI. Ok becomes True only through Aceptar, and
''' Descripcion then holds the edited text.
''' </summary>
Public Class frmDatosRenglon
    Public Descripcion As String
    Public Ok As Boolean

    Private Sub frmDatosRenglon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDescripcion.Text = Descripcion
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(Trim(txtDescripcion.Text)) = 0 Then
            Mensaje.Mensaje("La descripción no puede quedar vacía.", "", True, False, True)
            txtDescripcion.Focus()
            Exit Sub
        End If
        Descripcion = txtDescripcion.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
