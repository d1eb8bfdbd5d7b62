''' <summary>
''' Shows the mail of the CFDI before it goes: the address (EmailClienteG), the subject and the text, which the
''' user may change. Enviar leaves them in Module1 for the sending routine and sets Ok; Cerrar leaves Ok False.
''' </summary>
Public Class frmPrevistaMail
    Public Ok As Boolean = False
    ''' <summary>True when the mail goes from the company's invoicing account, not from its GMAIL account.</summary>
    Public renrero As Boolean = False

    Private Sub frmPrevistaMail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If renrero Then
            lblDe.Text = "Cuenta de facturación"
        Else
            lblDe.Text = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "CUENTA", "")
        End If
        txtPara.Text = Module1.EmailClienteG
        txtAsunto.Text = ObtenerDatosIni(AppPath() & "\Email.ini", "DATOS", "ASUNTO", "Comprobante Fiscal Digital por Internet")
        txtBody.Text = ObtenerDatosIni(AppPath() & "\Email.ini", "DATOS", "BODY", "")
    End Sub

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        If Len(Trim(txtPara.Text)) = 0 Then
            Mensaje.Mensaje("Debes especificar el Correo Electrónico del cliente.", "", True, False, True)
            txtPara.Focus()
            Exit Sub
        End If
        Module1.EmailClienteG = txtPara.Text
        Module1.Asunto = txtAsunto.Text
        Module1.Body = txtBody.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
