''' <summary>
''' The mail button of the Y cut: the printed lines of the cut (lstImprimir) go to the addresses of Conf.ini
''' [CORREOCORTE] ENVIARA through the SMTP server of Conf.ini [DATOS] SMTP (port SMTPPUERTO, 25 by default).
''' </summary>
Partial Class frmCorteY2021

    Private Sub EnviarRenreRo()
        Dim Para As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
        If Para = "" Then Exit Sub
        Cursor = Cursors.WaitCursor
        Try
            Dim Correo As New System.Net.Mail.MailMessage()
            Correo.From = New System.Net.Mail.MailAddress(ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "DE", "cortedecaja@correo.example"))
            For Each Direccion As String In Para.Split(","c, ";"c)
                If Direccion.Trim() <> "" Then Correo.To.Add(Direccion.Trim())
            Next
            Correo.Subject = "Reporte de corte de caja"
            Correo.Body = String.Join(vbCrLf, lstImprimir.Items.Cast(Of Object).Select(Function(x) x.ToString()))
            Dim Smtp As New System.Net.Mail.SmtpClient(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SMTP", "127.0.0.1"), Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SMTPPUERTO", "25")))
            Smtp.Send(Correo)
            Mensaje.Mensaje("Correo enviado con éxito", "", True, False, True)
        Catch ex As Exception
            Mensaje.Mensaje("No fue posible enviar el correo.", ex.Message, True, False, True)
        End Try
        Cursor = Cursors.Default
    End Sub

End Class
