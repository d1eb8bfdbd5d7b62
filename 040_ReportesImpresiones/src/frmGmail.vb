Imports System.Net
Imports System.Net.Mail
Imports System.ComponentModel 'Para usar BackgroundWorker
Imports System.Threading 'Para usar los Thread (hilos)

Public Class frmGmail
    ''' <summary>
    ''' The body is sent as HTML. MailAddress throws on an empty or malformed address, before any
    ''' connection is made.
    ''' </summary>
    Sub enviar_mail(ByVal i_de As String, ByVal i_para As String, ByVal asunto As String, ByVal mensaje As String)
        Using correo As New MailMessage(New MailAddress(i_de), New MailAddress(i_para))
        With correo
            .Subject = asunto
            .IsBodyHtml = True
            .Body = mensaje
            .From = New MailAddress(i_de)

        End With
        'Aqui es donde es enviado el email
        Using smtp As New SmtpClient
        Dim envio As MailMessage = correo
        With smtp
            .Host = "smtp.gmail.com" ' Indicamos cual es nuestro SMTP server
            ' With EnableSsl, SmtpClient uses STARTTLS on this port; it does not support implicit
            ' SSL on 465.
            .Port = 587 ' Indicamos el puerto que utiliza Gmail para sus servicios
            .EnableSsl = True ' Indicamos si utiliza SSL, Gmail/Hotmail si lo utiliza
            .UseDefaultCredentials = False
            .Credentials = New Net.NetworkCredential(ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "CUENTA", ""), ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "PASSWORD", ""))
            ' Sends synchronously; exceptions are not caught here and reach the caller.
            .Send(envio)
        End With
        End Using
        End Using

    End Sub
End Class
