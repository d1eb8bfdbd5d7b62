' Lets the user email a customer two attached files through Outlook automation. On load it fills
' the address from EmailCliente, and the subject, body and CC from Email.ini next to the
' executable, using defaults when no values are stored. On send it writes the edited subject, body
' and CC back to that file, so they become the next defaults. The caller must set EmailCliente,
' Atach1 and Atach2 before showing the form. The message is either sent at once or opened in
' Outlook for editing.
Imports clsMensaje.MClsGeneral
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop

Public Class frmEnvio


    ''' <summary>
    ''' Copied into the address box only in Load, so setting it after the form has loaded has no
    ''' effect.
    ''' </summary>
    Public EmailCliente As String
    ''' <summary>
    ''' Full path of the first attachment. If no file exists there, a message names the path and the
    ''' mail goes on without it.
    ''' </summary>
    Public Atach1 As String
    Public Atach2 As String
    Dim m_OutLook As Outlook.Application

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnEnviar_Click(sender As System.Object, e As System.EventArgs) Handles btnEnviar.Click


        ' Only the recipient is required; an empty subject, body or CC is accepted.
        If Len(txtEmail.Text) = 0 Then
            MsgBox("Debes especificar el Correo Electrónico del cliente.", MsgBoxStyle.Information) : txtEmail.Focus() : Exit Sub
        End If

        ' Settings are saved before Outlook starts, so they are kept even if sending fails.
        EscribirDatosIni(AppPath() & "\Email.ini", "DATOS", "ASUNTO", txtAsunto.Text)
        EscribirDatosIni(AppPath() & "\Email.ini", "DATOS", "BODY", txtBody.Text)
        EscribirDatosIni(AppPath() & "\Email.ini", "DATOS", "CC", txtCC.Text)

        Try
            ' Each click creates a new Outlook application object, and Finally drops the
            ' reference.
            m_OutLook = New Outlook.Application()

            ' Create a temporary message
            Dim oMsg As Outlook.MailItem = m_OutLook.CreateItem(Outlook.OlItemType.olMailItem)

            ' Send to this address
            oMsg.To = txtEmail.Text

            ' Send a carbon copy to this address
            If Len(txtCC.Text) > 0 Then oMsg.CC = txtCC.Text

            ' Put a subject on the message
            oMsg.Subject = txtAsunto.Text

            ' Put a body int the messgae
            oMsg.Body = txtBody.Text

            ' Add an attachment from a temp file
            Dim attachments As Outlook.Attachments
            attachments = oMsg.Attachments
            ' A missing file only warns. For example, if Atach2 is absent, the mail carries only
            ' Atach1.
            If IO.File.Exists(Atach1) Then
                attachments.Add(Atach1, , , )
            Else
                MsgBox("No se encontró el archivo " & Atach1)
            End If
            If IO.File.Exists(Atach2) Then
                attachments.Add(Atach2, , , )
            Else
                MsgBox("No se encontró el archivo " & Atach2)
            End If

            ' With the automatic option the mail leaves at once. Otherwise Outlook shows it and
            ' the user sends it.
            If optAuto.Checked = True Then
                ' To send this in the background
                oMsg.Send()
                MessageBox.Show("Mail Enviado", "Integración con OutLook", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' To allow the user to add text or customization
                oMsg.Display()
            End If

        Catch ex As Exception
            ' Any failure shows this one generic message, and the exception details are not
            ' displayed.
            MessageBox.Show("Error enviando mail")
        Finally
            m_OutLook = Nothing
        End Try
    End Sub
    Private Sub frmEnvio_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        txtEmail.Text = EmailCliente
        txtAsunto.Text = ObtenerDatosIni(AppPath() & "\Email.ini", "DATOS", "ASUNTO", "Envio de Comprante Fiscal Digital")
        txtBody.Text = ObtenerDatosIni(AppPath() & "\Email.ini", "DATOS", "BODY", "Envio de Comprante Fiscal Digital")
        txtCC.Text = ObtenerDatosIni(AppPath() & "\Email.ini", "DATOS", "CC", "")
    End Sub
    ''' <summary>
    ''' Each call builds a new ClsIni for the given file and passes ValorDeft to GetString as the
    ''' fallback value.
    ''' </summary>
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim Datos As String
        Dim Ini As ClsIni
        Ini = New ClsIni
        Ini.FileName = Archivo
        Datos = Ini.GetString(Seccion, Campo, ValorDeft)
        Ini = Nothing
        Return Datos
    End Function
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim Ini As ClsIni
        Ini = New ClsIni
        Ini.FileName = Archivo
        Ini.WriteString(Seccion, Campo, Valor)
        Ini = Nothing
    End Sub
    ''' <summary>
    ''' Folder of the running assembly with no trailing backslash, e.g. C:\App\Facturas.exe gives
    ''' C:\App.
    ''' </summary>
    Public Function AppPath() As String
        Dim x As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        Return System.IO.Path.GetDirectoryName(x)
    End Function

End Class
