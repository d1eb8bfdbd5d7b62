' Shows a Crystal Reports document in a viewer, fed from an XML file, and for electronic invoices
' (CFDI mode) also writes it to PDF and mails it. The caller fills the public fields (Modo, Ruta,
' XMLLeer, Serie, Folio and the text parameters) before the form loads. The Load handler binds the
' report to the data and parameters, then starts a one-shot timer that exports the PDF after Load
' has returned. The single ReportDocument in rpt is reused by printing and PDF export, and the
' mail routines attach the PDF and XML named from Serie and Folio. Company name, mail account,
' server and connection string all come from Conf.ini in the executable's folder.
Imports System.Data.SqlClient
Imports System.IO

Public Class frmContenedor

    ''' <summary>
    ''' Modo picks the load path: Formato and Reporte both get the title, period, company and Var
    ''' parameters, while CFDI gets no parameters but shows the XML button and lets the timer export
    ''' the PDF.
    ''' </summary>
    Public Enum ModoReporte
        Formato = 1
        Reporte = 2
        CFDI = 3
    End Enum

    Public Modo As ModoReporte
    ''' <summary>
    ''' Path of the report definition loaded into rpt during Load, so it must be set before the form
    ''' is shown.
    ''' </summary>
    Public Ruta As String
    Public Titulo As String
    Public Periodo As String
    Public XMLLeer As String 'ruta donde se encuentra el archivo XML
    'Variables Campos CFDI
    Public Serie As String
    Public Folio As Long
    Public Monto As Double
    Public Emisor As String
    Public Receptor As String
    Public Fecha As String
    'Variables Globales para su expresión personalizada en reportes
    Public Var1 As String = ""
    Public Var2 As String = ""
    Public Var3 As String = ""
    Public Var4 As String = ""
    Public Var5 As String = ""
    Public Var6 As String = ""
    Public Var7 As String = ""
    Public Var8 As String = ""

    ''' <summary>
    ''' One report instance per form, shared by the viewer, the print button, the timer export and
    ''' the Save-as-PDF button, so all of them output the same bound data and parameters.
    ''' </summary>
    Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmContenedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Loading must come first, because SetDataSource and SetParameterValue act on the
            ' loaded definition.
            rpt.Load(Ruta)

            ' The company name falls back to placeholder text when the key is absent, and it fills
            ' the EMPRESA parameter below.
            Dim Empresa As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "NOMBRE DE LA EMPRESA SA DE CV")
            Dim DS As New DataSet

            ' The whole XML file becomes the dataset's tables, which are then handed to the report
            ' as its data source.
            DS.ReadXml(XMLLeer)

            rpt.SetDataSource(DS)

            ' Both operands are plain comparisons, so Or works here as a logical test and either
            ' mode enters this branch.
            If Modo = frmContenedor.ModoReporte.Reporte Or Modo = frmContenedor.ModoReporte.Formato Then
                rpt.SetParameterValue("TITULO", Titulo)  'Pasa los parámetros a la expresión del reporte por medio de una relación entre el reporte y el parámetro
                rpt.SetParameterValue("PERIODO", Periodo)
                rpt.SetParameterValue("EMPRESA", Empresa)

                'Usar en los reportes para que reciban estas expresiones
                If Len(Var1) > 0 Then rpt.SetParameterValue("Var1", Var1)
                If Len(Var2) > 0 Then rpt.SetParameterValue("Var2", Var2)
                If Len(Var3) > 0 Then rpt.SetParameterValue("Var3", Var3)
                If Len(Var4) > 0 Then rpt.SetParameterValue("Var4", Var4)
                If Len(Var5) > 0 Then rpt.SetParameterValue("Var5", Var5)
                If Len(Var6) > 0 Then rpt.SetParameterValue("Var6", Var6)
                If Len(Var7) > 0 Then rpt.SetParameterValue("Var7", Var7)
                If Len(Var8) > 0 Then rpt.SetParameterValue("Var8", Var8)

            ElseIf Modo = frmContenedor.ModoReporte.CFDI Then
                btnXML.Visible = True
            End If

            CrystalReportViewer1.ReportSource = rpt

            ' The export waits for the timer, so it runs from the message loop after Load returns;
            ' any exception above jumps to the Catch and the timer is never enabled.
            tmrPrevista.Enabled = True

        Catch ex As Exception
            ' On failure the message is shown and the form stays open, possibly with no report in
            ' the viewer.
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the RawKind of the first paper size on the named printer whose PaperName equals
    ''' PaperSizeName exactly, or 0 when no size matches, for example because of a misspelled size
    ''' name.
    ''' </summary>
    Public Function GetPapersizeID(ByVal PrinterName As String, ByVal PaperSizeName As String) As Integer
        Dim myPrintDoc As New System.Drawing.Printing.PrintDocument
        Dim paperID As Integer = 0
        Dim papName As String = ""
        myPrintDoc.PrinterSettings.PrinterName = PrinterName
        For i As Integer = 0 To myPrintDoc.PrinterSettings.PaperSizes.Count - 1
            papName = PaperSizeName
            If myPrintDoc.PrinterSettings.PaperSizes.Item(i).PaperName = papName Then
                paperID = myPrintDoc.PrinterSettings.PaperSizes.Item(i).RawKind
                Exit For
            End If
        Next
        Return paperID
    End Function

    ''' <summary>
    ''' Returns the file's non-empty lines joined with no separator, so a multi-line HTML template
    ''' becomes one string. A read error shows a message box and returns whatever was read before
    ''' it. A missing file throws from the StreamReader constructor, which sits outside the Try, so
    ''' that error reaches the caller.
    ''' </summary>
    Private Function LeerArchivo(ByVal Archivo As String)
        Dim Contenido As String = ""
        Dim S As StreamReader = New StreamReader(Archivo)
        Dim Texto As String
        Try
            ' Peek returns -1 only at the end of the stream, so the loop stops after the last
            ' line.
            While S.Peek <> -1
                Texto = S.ReadLine
                If String.IsNullOrEmpty(Texto) Then
                Else
                    Contenido = Contenido & Texto 'Quite el Saldo de Linea ;)
                End If
            End While
            S.Close()
        Catch ex As Exception
            MsgBox("Se presento un problema al leer el archivo: " & ex.Message, MsgBoxStyle.Critical, ":::Aprendamos de Programación:::")
        End Try
        Return Contenido
    End Function

    ''' <summary>
    ''' Sends the CFDI by SMTP through a fixed host on port 587 once the user confirms in
    ''' frmPrevistaMail, which is opened with renrero set. The body is the header template with
    ''' EMPRESA and FECHA filled in, then Module1.Body, then the footer template and two line
    ''' breaks.
    ''' </summary>
    Private Sub EnviarRenreRo()
        Dim MailForm As New frmPrevistaMail
        Dim Body As String
        Dim RutaPDF As String
        Dim RutaXML As String
        Dim Smtp_Host As String
        Dim Carta As String
        Dim Empresa As String
        Dim CartaAdicional As String
        Dim Asunto As String

        MailForm.renrero = True
        EmailClienteG = Module1.EmailClienteG
        MailForm.ShowDialog()
        ' Closing the preview without confirming leaves Ok false, and nothing is sent.
        If Not MailForm.Ok Then Return

        Smtp_Host = "smtp.ionos.mx"
        Empresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        Carta = LeerArchivo(AppPath() & "\CabezaMailCFDI.html")
        ' Replace changes every occurrence of the literal words EMPRESA and FECHA in the template,
        ' not only the intended placeholders.
        Carta = Replace(Carta, "EMPRESA", Empresa)
        Carta = Replace(Carta, "FECHA", Format(Date.Now, "dd/MMM/yy"))
        Body = Carta
        Body = Body & Module1.Body

        CartaAdicional = LeerArchivo(AppPath() & "\PieMailCFDI.html")
        Body = Body & CartaAdicional
        Body = Body & "<br><br>"

        Me.Cursor = Cursors.WaitCursor

        Try
            ' Both paths name files produced earlier as Serie & Folio under Module1.RutaXML, by
            ' the timer export and the XML button.
            RutaPDF = Module1.RutaXML & "\" & Serie & Folio & ".pdf"
            RutaXML = Module1.RutaXML & "\" & Serie & Folio & ".xml"

            Dim smtpClient As New System.Net.Mail.SmtpClient
            Dim message As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage
            Dim from_email As String
            Dim from_password As String
            Dim i_from_name As String
            Dim i_body As String

            from_email = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "CUENTA", "")
            from_password = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "PASSWORD", "")
            i_from_name = Empresa & " TE ENVIA UN CFDI 4.0"
            Asunto = Module1.Asunto
            i_body = Module1.Body

            smtpClient.Port = 587
            smtpClient.Host = Smtp_Host
            smtpClient.UseDefaultCredentials = True
            smtpClient.EnableSsl = True
            ' The account and password come from the GMAIL section of Conf.ini, whatever the host.
            smtpClient.Credentials = New System.Net.NetworkCredential(from_email, from_password)

            message = New System.Net.Mail.MailMessage()
            message.From = New System.Net.Mail.MailAddress(from_email, i_from_name)

            Dim psEmail As String
            Dim psCadena As String
            psEmail = Trim(Module1.EmailClienteG)

            ' Commas and semicolons both work as separators, and a single address with neither
            ' goes straight into To.
            psEmail = Replace(psEmail, ",", ";")
            If InStr(psEmail, ";") = 0 Then
                message.To.Add(psEmail)
            Else
                Dim pnPos As Integer = 1
                Dim psChar As String
                ' Trace for "a@x, b@y": after commas are replaced the working string is "a@x;
                ' b@y;". The scan collects a@x up to the first ';' and adds it. It then cuts the
                ' string to "b@y;" and sets pnPos to 0, so the increment restarts it at 1. The
                ' second ';' adds b@y and leaves an empty string, which ends the loop. The
                ' appended ';' ensures the last address is added.
                psCadena = psEmail & ";"
                psEmail = ""
                While InStr(psCadena, ";") <> 0
                    psChar = Mid(psCadena, pnPos, 1)
                    If psChar <> ";" Then
                        psEmail = psEmail & psChar
                    Else
                        If psChar = ";" Then
                            psEmail = Trim(psEmail)
                            message.To.Add(psEmail)
                            psEmail = ""
                            psCadena = Mid(psCadena, pnPos + 1)
                            psCadena = Trim(psCadena)
                            pnPos = 0
                        End If
                    End If
                    pnPos = pnPos + 1
                End While
            End If

            message.Subject = Module1.Asunto
            message.Body = Body
            message.IsBodyHtml = True

            ' A missing attachment is reported but does not stop the send, so the mail can go out
            ' with one file or with neither.
            If IO.File.Exists(RutaPDF) Then
                Dim a As New System.Net.Mail.Attachment(RutaPDF)
                message.Attachments.Add(a)
            Else
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("No se encontró el archivo " & RutaPDF, "", True, False, True)
            End If

            If IO.File.Exists(RutaXML) Then
                Dim b As New System.Net.Mail.Attachment(RutaXML)
                message.Attachments.Add(b)
            Else
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("No se encontró el archivo " & RutaXML, "", True, False, True)
            End If
            ' Send blocks the UI thread until the server answers; a failure goes to the Catch,
            ' which shows the full exception text.
            smtpClient.Send(message)

            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("Correo enviado con éxito", "", True, False, True)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Instead of sending directly, this opens the desktop mail client's compose window, filled
    ''' with the recipients, subject, the same HTML body and both files, and leaves the sending to
    ''' the user. The subject comes from Email.ini, with a default, rather than from Module1.Asunto.
    ''' </summary>
    Private Sub EnviarRenreRo2()
        Dim Carta As String
        Dim Empresa As String
        Dim CartaAdicional As String
        Dim RutaPDF As String
        Dim RutaXML As String
        Dim Asunto As String

        Asunto = ObtenerDatosIni(AppPath() & "\Email.ini", "DATOS", "ASUNTO", "Comprobante Fiscal Digital por Internet")

        Carta = LeerArchivo(AppPath() & "\CabezaMailCFDI.html")
        Empresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        Carta = Replace(Carta, "EMPRESA", Empresa)
        Carta = Replace(Carta, "FECHA", Format(Date.Now, "dd/MMM/yy"))
        Dim Body As String
        Body = Carta
        Body = Body & Module1.Body

        CartaAdicional = LeerArchivo(AppPath() & "\PieMailCFDI.html")
        Body = Body & CartaAdicional
        Body = Body & "<br><br>"

        Me.Cursor = Cursors.WaitCursor

        Dim sb As String
        Try
            RutaPDF = Module1.RutaXML & "\" & Serie & Folio & ".pdf"
            RutaXML = Module1.RutaXML & "\" & Serie & Folio & ".xml"
            Dim Asunto1 As String
            Asunto1 = Empresa & " TE ENVIA TU CFDI"

            Dim BuzonCte As String
            BuzonCte = Trim(Module1.EmailClienteG)
            BuzonCte = Replace(BuzonCte, ",", ";")
            Dim Thunderbird As String
            Thunderbird = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTATHUNDER", "")
            Dim Redactar As String
            ' The compose value is a comma list of key='value' pairs; the two attachment paths are
            ' joined with a comma inside attachment, and the recipients keep ';' between them.
            Redactar = "to='" & BuzonCte & "',format=1,subject='" & Asunto & "',body='" & Body & "',attachment='" & RutaPDF & "," & RutaXML & "'"
            ' An empty RUTATHUNDER falls back to the client's default install path.
            If Thunderbird = "" Then
                sb = "C:\Program Files\Mozilla Thunderbird\thunderbird.exe" & _
                    " -compose " & ArgumentoLinea(Redactar)
            Else
                sb = Thunderbird & _
                    " -compose " & ArgumentoLinea(Redactar)
            End If
            ' Shell starts the process and returns at once, so reaching the next line only means
            ' the client was launched, not that any mail was sent.
            Shell(sb, AppWinStyle.NormalFocus)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The built command line is shown too, so a wrong client path can be seen.
            MsgBox(ex.ToString & vbCrLf & sb)
            Mensaje.Mensaje("Debes tener instalado y configurado Mozilla Thunderbird para el envío automático del correo con el CFDI", "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps Valor in double quotes so that Windows command-line parsing reads it as one argument.
    ''' Backslashes stay as they are unless a quote follows them. A quote gets the run of
    ''' backslashes before it doubled, plus one escaping backslash. A trailing run is doubled before
    ''' the closing quote. Example: a\"b becomes "a\\\"b", and C:\dir\ becomes "C:\dir\\".
    ''' </summary>
    Private Function ArgumentoLinea(ByVal Valor As String) As String
        Dim Texto As New System.Text.StringBuilder
        Dim Barras As Integer = 0
        Texto.Append(Chr(34))
        For Each c As Char In Valor
            ' Backslashes are only counted here, because how many to write depends on the
            ' character that follows them.
            If c = "\"c Then
                Barras += 1
            ElseIf c = Chr(34) Then
                Texto.Append("\"c, Barras * 2 + 1)
                Texto.Append(c)
                Barras = 0
            Else
                Texto.Append("\"c, Barras)
                Texto.Append(c)
                Barras = 0
            End If
        Next
        Texto.Append("\"c, Barras * 2)
        Texto.Append(Chr(34))
        Return Texto.ToString()
    End Function

    ''' <summary>
    ''' Only a MAIL/USAR value of exactly hotmail sends by SMTP through EnviarGMail; every other
    ''' value, including an empty or missing key, opens the compose window through EnviarRenreRo2.
    ''' </summary>
    Private Sub btnMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMail.Click
        Dim SMail As String
        SMail = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "USAR", "")

        If SMail = "hotmail" Then
            EnviarGMail()
        Else
            EnviarRenreRo2()
        End If

    End Sub

    ''' <summary>
    ''' Reads one key through a new ClsIni, passing ValorDeft as the fallback to GetString; every
    ''' setting in this form is read this way, with a path built from AppPath.
    ''' </summary>
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim clsini As New ClsIni
        clsini.FileName = Archivo
        ObtenerDatosIni = clsini.GetString(Seccion, Campo, ValorDeft)
        clsini = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim clsini As New ClsIni
        clsini.FileName = Archivo
        clsini.WriteString(Seccion, Campo, Valor)
        clsini = Nothing
    End Sub

    ''' <summary>
    ''' Folder of the running assembly without a trailing separator, so callers append names such as
    ''' "\Conf.ini".
    ''' </summary>
    Public Function AppPath() As String
        AppPath = System.Reflection.Assembly.GetExecutingAssembly.Location
        AppPath = System.IO.Path.GetDirectoryName(AppPath)
    End Function

    Private Sub btnPDFOtros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Lets the user choose a PDF name and exports rpt there; cancelling leaves FileName empty, and
    ''' the method returns without exporting.
    ''' </summary>
    Private Sub btnPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPDF.Click
        Dim Archivo As String

        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "Documento Adobe reader (*.pdf)|*.pdf"
        SaveFileDialog1.CheckFileExists = False
        SaveFileDialog1.Title = "Selección del archivo"
        SaveFileDialog1.ShowDialog()

        If SaveFileDialog1.FileName <> "" Then
            Archivo = SaveFileDialog1.FileName
        Else
            Exit Sub 'Salir de la función
        End If

        Try
            Dim DiskOpts As New CrystalDecisions.Shared.DiskFileDestinationOptions
            Dim CrExportOptions As New CrystalDecisions.Shared.ExportOptions
            CrExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
            CrExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
            DiskOpts.DiskFileName = Archivo
            ' The export options hold a clone of the disk options, which name the target file.
            CrExportOptions.ExportDestinationOptions = DiskOpts.Clone()
            rpt.Export(CrExportOptions)
            DiskOpts = Nothing
            CrExportOptions = Nothing

        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once after Load, because it disables its own timer first; Formato and Reporte return
    ''' here, so only CFDI mode exports.
    ''' </summary>
    Private Sub tmrPrevista_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPrevista.Tick
        Dim Archivo As String
        tmrPrevista.Enabled = False

        If Modo = frmContenedor.ModoReporte.Reporte Or Modo = frmContenedor.ModoReporte.Formato Then
            Exit Sub
        End If

        'Saber si el archivo existe
        'Si existe, preguntamos si deseamos sobreescribirlo
        Archivo = RutaXML & "\" & Serie & Folio & ".pdf"
        ' Answering No keeps the existing PDF untouched and skips the export entirely, while Yes
        ' lets Export replace it.
        If IO.File.Exists(Archivo) Then
            If MsgBox("Ya existe el archivo " & Archivo & vbCrLf & "Deseas sobreescribirlo", vbQuestion + vbYesNo) = vbNo Then
                Exit Sub
            End If
        End If
        'No existe, exportamos normal.

        Dim DiskOpts As New CrystalDecisions.Shared.DiskFileDestinationOptions
        ' This export has no Try of its own, so an export error is not caught inside this handler.
        Dim CrExportOptions As New CrystalDecisions.Shared.ExportOptions
        CrExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
        CrExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
        DiskOpts.DiskFileName = Archivo
        CrExportOptions.ExportDestinationOptions = DiskOpts.Clone()
        ' The file written here is the one the mail routines later attach under the same Serie &
        ' Folio name.
        rpt.Export(CrExportOptions)
        DiskOpts = Nothing
        CrExportOptions = Nothing

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        CrystalReportViewer1.PrintReport()
    End Sub

    ''' <summary>
    ''' SMTP sender whose host, port and SSL can be configured. A USAR value of gmail picks one
    ''' built-in host and any other value picks the other. MAIL/SERVIDOR, PUERTO and SSL in Conf.ini
    ''' take precedence when present. The body is built as in EnviarRenreRo.
    ''' </summary>
    Private Sub EnviarGMail()
        Dim MailForm As New frmPrevistaMail
        Dim Body As String
        Dim RutaPDF As String
        Dim RutaXML As String
        Dim Smtp_Host As String
        Dim Carta As String
        Dim Empresa As String
        Dim CartaAdicional As String
        Dim Leyenda As String

        MailForm.ShowDialog()
        If Not MailForm.Ok Then Return

        Smtp_Host = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "USAR", "")

        ' btnMail_Click calls this only when USAR is hotmail, so that path always takes the Else
        ' branch; the chosen host only serves as the default for MAIL/SERVIDOR below.
        If Smtp_Host = "gmail" Then
            Smtp_Host = "smtp.gmail.com"
        Else
            Smtp_Host = "smtp.live.com"
            Smtp_Host = "outlook.office365.com"
        End If

        Empresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        Carta = LeerArchivo(AppPath() & "\CabezaMailCFDI.html")
        Carta = Replace(Carta, "EMPRESA", Empresa)
        Carta = Replace(Carta, "FECHA", Format(Date.Now, "dd/MMM/yy"))
        Body = Carta
        Body = Body & Module1.Body

        CartaAdicional = LeerArchivo(AppPath() & "\PieMailCFDI.html")

        Body = Body & CartaAdicional
        Body = Body & "<br><br>"

        Try
            RutaPDF = Module1.RutaXML & "\" & Serie & Folio & ".pdf"
            RutaXML = Module1.RutaXML & "\" & Serie & Folio & ".xml"

            Dim smtpClient As New System.Net.Mail.SmtpClient
            Dim message As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage
            Dim from_email As String
            Dim from_password As String
            Dim i_from_name As String
            Dim i_subject As String
            Dim i_body As String

            from_email = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "CUENTA", "")
            from_password = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "PASSWORD", "")
            i_from_name = Empresa & " TE ENVIA UN CFDI 4.0"
            i_subject = Module1.Asunto
            i_body = Module1.Body

            Leyenda = vbCrLf & vbCrLf & vbCrLf & " Serie: " & Serie & ", Folio: " & Folio

            ' Port and EnableSsl receive the INI strings through Visual Basic's implicit
            ' conversion, so a non-numeric PUERTO, or an SSL value that is not True or False,
            ' throws and lands in the outer Catch.
            smtpClient.Port = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "PUERTO", "587")
            smtpClient.Host = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "SERVIDOR", Smtp_Host)
            smtpClient.EnableSsl = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "SSL", "True")
            smtpClient.Credentials = New System.Net.NetworkCredential(from_email, from_password)

            message = New System.Net.Mail.MailMessage()
            message.From = New System.Net.Mail.MailAddress(from_email, i_from_name)

            Dim psEmail As String
            Dim psCadena As String
            psEmail = Trim(Module1.EmailClienteG)

            psEmail = Replace(psEmail, ",", ";")
            If InStr(psEmail, ";") = 0 Then
                message.To.Add(psEmail)
            Else
                Dim pnPos As Integer = 1
                Dim psChar As String
                psCadena = psEmail & ";"
                psEmail = ""
                While InStr(psCadena, ";") <> 0
                    psChar = Mid(psCadena, pnPos, 1)
                    If psChar <> ";" Then
                        psEmail = psEmail & psChar
                    Else
                        If psChar = ";" Then
                            psEmail = Trim(psEmail)
                            ' Unlike EnviarRenreRo, blank pieces from ";;" or a trailing separator
                            ' are skipped rather than added.
                            If psEmail <> "" Then message.To.Add(psEmail)
                            psEmail = ""
                            psCadena = Mid(psCadena, pnPos + 1)
                            psCadena = Trim(psCadena)
                            pnPos = 0
                        End If
                    End If
                    pnPos = pnPos + 1
                End While
            End If

            message.Subject = Module1.Asunto
            message.Body = Body
            message.IsBodyHtml = True

            If IO.File.Exists(RutaPDF) Then
                Dim a As New System.Net.Mail.Attachment(RutaPDF)
                message.Attachments.Add(a)
            Else
                Mensaje.Mensaje("No se encontró el archivo " & RutaPDF, "", True, False, True)
            End If

            If IO.File.Exists(RutaXML) Then
                Dim b As New System.Net.Mail.Attachment(RutaXML)
                message.Attachments.Add(b)
            Else
                Mensaje.Mensaje("No se encontró el archivo " & RutaXML, "", True, False, True)
            End If

            ' Disposing the message in Finally releases the attachment file handles whether or not
            ' the send succeeds.
            Try
                smtpClient.Send(message)
            Finally
                message.Dispose()
            End Try

            Mensaje.Mensaje("Correo enviado con éxito", "", True, False, True)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sends one HTML message from i_de to the single address i_para, through a fixed host on port
    ''' 587 with SSL and the GMAIL credentials from Conf.ini. Exceptions reach the caller, but the
    ''' message and the client are disposed in either case.
    ''' </summary>
    Public Sub enviar_mail(ByVal i_de As String, _
        ByVal i_para As String, _
        ByVal asunto As String, _
        ByVal mensaje As String)
        Dim a_mail As New Net.Mail.MailMessage(New Net.Mail.MailAddress(i_de), _
                                               New Net.Mail.MailAddress(i_para))

        With a_mail
            .Subject = asunto
            .IsBodyHtml = True
            .Body = mensaje
            .From = New Net.Mail.MailAddress(i_de)
        End With

        Dim psm_Smtp_client As New System.Net.Mail.SmtpClient

        With psm_Smtp_client
            .Host = "smtp.gmail.com"
            .Port = 587
            .EnableSsl = True
            .UseDefaultCredentials = False
            .Credentials = New Net.NetworkCredential(ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "CUENTA", ""), ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "PASSWORD", ""))
        End With

        Try
            psm_Smtp_client.Send(a_mail)
        Finally
            a_mail.Dispose()
            psm_Smtp_client.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Handles btnXML, which is shown only in CFDI mode: it writes the XML stored for this Folio in
    ''' the CFDI table to the Serie &amp; Folio .xml file under RutaXML, and only when that file
    ''' does not exist yet.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXML.Click
        Dim Archivo As String
        Archivo = RutaXML & "\" & Serie & Folio & ".xml"
        'Primero verificamos que el archivo no exista 
        If Not IO.File.Exists(Archivo) Then
            Dim Cnl As SqlConnection
            Cnl = New SqlConnection
            Conexion(Cnl)
            Dim DT As DataTable
            DT = New DataTable
            Try
                ' The lookup matches on Folio alone. A connection or query failure shows the
                ' message and exits without a file, and Finally still closes the connection.
                DT = LeerSQL("SELECT XML FROM CFDI WHERE FOLIO=" & Folio, Cnl)
            Catch ex As Exception
                Mensaje.Mensaje(ex.Message, "", True, False, True)
                Exit Sub
            Finally
                Cnl.Close()
            End Try
            ' No matching row leaves no file; if several rows match, only the first row's first
            ' column is written.
            If DT.Rows.Count > 0 Then
                Dim sFicheroXml As String = Archivo
                ' The file was checked absent above, so AppendText creates it new rather than
                ' appending to old content.
                Dim oWrite As StreamWriter

                ' Crear o abrir el fichero.
                oWrite = File.AppendText(sFicheroXml)

                oWrite.Write(DT(0).Item(0))

                oWrite.Flush()
                oWrite.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the caller's connection with one built from CADENACONEXION and opens it; on failure
    ''' it shows a message and returns False, and Cnl is left unopened.
    ''' </summary>
    Private Function Conexion(ByRef Cnl As SqlClient.SqlConnection) As Boolean
        Dim CadenaConexion As String
        CadenaConexion = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CADENACONEXION", "")

        Try
            Cnl = New SqlConnection(CadenaConexion)
            Cnl.Open()
            Return True
        Catch ex As Exception
            MsgBox("Error en la conexión con el Servidor de Base de Datos" & vbCrLf & "Intenta mas tarde.", MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs Query on the given connection and returns every row in a new DataTable, so an empty
    ''' result gives a table with no rows. Fill opens a closed connection itself and closes it
    ''' again, while an open one stays open.
    ''' </summary>
    Private Function LeerSQL(ByVal Query As String, ByVal cnl As SqlClient.SqlConnection) As DataTable
        Dim Cmd As SqlCommand
        Dim DA As SqlDataAdapter
        Dim DT As DataTable
        Cmd = New SqlCommand(Query, cnl)
        DA = New SqlDataAdapter(Cmd)
        DT = New DataTable
        DA.Fill(DT)
        Return DT
    End Function

End Class
