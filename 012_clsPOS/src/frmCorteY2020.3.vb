' Builds and sends an HTML e-mail summarizing a Y cash cut, and prepares the cut form when it
' opens. The load handler reads denominations and options from INI files, chooses the sales or
' payments tables by TIPOCAJA, and then either restores a saved cut identified by IDCorte or sets
' the form up for a new one. The mail routine stitches together HTML template files from the
' application folder, replacing uppercase placeholder words, around the sales summary, the cash
' drawer movements, the blind-cut difference and optional per-line totals, then sends the result
' through EASendMail. It reads form-level values (mailFolios, mailTotalVentas, mailMovsCajas,
' mailLineas, FondoCaja, DineroEfectivo), which must already hold the cut's figures when it is
' called.
Imports System.Drawing.Printing
Imports System.IO
Imports EASendMail
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmCorteY2020
    Inherits System.Windows.Forms.Form

    Private Sub EnviarRenreRo2()
        ' ENVIARA holds the recipient list; when it is empty nothing is built or sent, so the mail
        ' feature is off for that installation.
        Dim PATH As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
        If PATH = "" Then Exit Sub
        btnMail.Visible = True
        Cursor = Cursors.WaitCursor
        Dim MailTitulo As String = "Reporte de corte de caja"
        Dim TextoCorreo As String = ""
        Dim mailContenido As String

        Dim REG As String
        ' Every template is read from the application folder on each call, and Replace swaps each
        ' placeholder word wherever it appears in the text.
        Dim CabezaMail As String = LeerArchivo(AppPath() & "\CabezaMail.html")
        Dim Renglonmail2 As String
        Dim NuevaSeccionMail As String

        CabezaMail = Replace(CabezaMail, "EMPRESA", gloEMPRESA)
        CabezaMail = Replace(CabezaMail, "CORTETIPO", "CORTE Y, " & HInicio & " a " & HFinal)
        CabezaMail = Replace(CabezaMail, "CAJERO", "Cajero: " & GlobalNombre)
        CabezaMail = Replace(CabezaMail, "FECHA", Format(txtFecha.Fecha, "dd/MMM/yy"))

        Dim ResumenMail As String = LeerArchivo(AppPath() & "\Resumen.html")
        mailContenido = CabezaMail & ResumenMail

        ' RenglonResumen.html supplies one CONCEPTO/MONTO row, and it is copied fresh into REG for
        ' each summary line so earlier substitutions never carry over.
        Dim Renglonmail As String = LeerArchivo(AppPath() & "\RenglonResumen.html")

        'Resumen de ventas
        REG = Renglonmail
        REG = Replace(REG, "CONCEPTO", "FOLIOS DEL")
        REG = Replace(REG, "MONTO", mailFolios)
        mailContenido &= REG

        REG = Renglonmail
        REG = Replace(REG, "CONCEPTO", "TOTAL DE VENTAS")
        REG = Replace(REG, "MONTO", Format(mailTotalVentas, "#,##0.00"))
        mailContenido &= REG

        ' GranCosto is read right after this call, so the cost, profit and margin lines reflect
        ' whatever DameCosto leaves in it.
        DameCosto()
        REG = Renglonmail
        REG = Replace(REG, "CONCEPTO", "TOTAL COSTO")
        REG = Replace(REG, "MONTO", Format(GranCosto, "#,##0.00"))
        mailContenido &= REG

        REG = Renglonmail
        REG = Replace(REG, "CONCEPTO", "UTILIDAD")
        REG = Replace(REG, "MONTO", Format(mailTotalVentas - GranCosto, "#,##0.00"))
        mailContenido &= REG

        REG = Renglonmail
        REG = Replace(REG, "CONCEPTO", "% UTILIDAD")
        ' Margin is profit over sales times 100; for example, sales of 1,000.00 and cost of 750.00
        ' give 25.00. Zero sales print 0.00 instead of dividing by zero.
        REG = Replace(REG, "MONTO", Format(If(mailTotalVentas = 0, 0, (mailTotalVentas - GranCosto) / mailTotalVentas * 100), "#,##0.00"))
        mailContenido &= REG & "<br><br>"


        ' Closes the summary table opened by Resumen.html before the cash drawer sections start.
        mailContenido &= "</tbody></table><br>"


        'montos de fondo de caja
        Renglonmail = LeerArchivo(AppPath() & "\Renglon.html")
        Renglonmail2 = LeerArchivo(AppPath() & "\Renglon2.html")
        NuevaSeccionMail = LeerArchivo(AppPath() & "\NuevaSeccion.html")

        ' An empty SECCION gives an untitled block that holds only the opening cash float.
        NuevaSeccionMail = Replace(NuevaSeccionMail, "SECCION", "")
        mailContenido &= NuevaSeccionMail

        REG = Renglonmail
        REG = Replace(REG, "COLOR1", "00557F")
        REG = Replace(REG, "COLOR2", "00557F")
        REG = Replace(REG, "TEXTO", Resalta("FONDO DE CAJA"))
        REG = Replace(REG, "CONTENIDO", Resalta(Format(FondoCaja, "#,##0.00")))
        mailContenido &= REG & "<br/><br/>"

        mailContenido &= "</table><br><br>"

        ' hubotitulo records whether a section table is already open, so each new title closes the
        ' previous table first. r counts rows within the current section to alternate their
        ' background colours.
        Dim hubotitulo As Boolean = False
        Dim r As Integer = 0
        ' Each entry is handled by the first flag that matches, in this order: Titulo, Total,
        ' GranTotal, Devolucion, then any nonzero Monto. Entries matching none of these only add
        ' spacing.
        For x = 0 To UBound(mailMovsCajas)
            If mailMovsCajas(x).Titulo = True Then

                If hubotitulo = True Then mailContenido &= "</table>"
                hubotitulo = True

                ' Extra line breaks go before these named sections to separate them visually from
                ' the preceding block.
                If mailMovsCajas(x).Observaciones = "TOTALES EN CAJA" Then
                    mailContenido &= "</br></br></br>"
                ElseIf mailMovsCajas(x).Observaciones = "MOVIMIENTOS DE CAJA" Or
                    mailMovsCajas(x).Observaciones = "TICKETS CANCELADOS" Or
                    mailMovsCajas(x).Observaciones = "DEVOLUCIONES" Then
                    mailContenido &= "</br></br>"
                End If

                ' A title with no amount becomes a plain section heading. A title with an amount
                ' opens a NuevaSeccion2 block and shows the title and amount as one highlighted
                ' row.
                If mailMovsCajas(x).Monto = 0 Then
                    NuevaSeccionMail = LeerArchivo(AppPath() & "\NuevaSeccion.html")
                    NuevaSeccionMail = Replace(NuevaSeccionMail, "SECCION", mailMovsCajas(x).Observaciones)
                    mailContenido &= NuevaSeccionMail
                Else
                    NuevaSeccionMail = LeerArchivo(AppPath() & "\NuevaSeccion2.html")
                    NuevaSeccionMail = Replace(NuevaSeccionMail, "SECCION", "")
                    mailContenido &= NuevaSeccionMail

                    REG = Renglonmail
                    REG = Replace(REG, "COLOR1", "00557F")
                    REG = Replace(REG, "COLOR2", "00557F")
                    REG = Replace(REG, "TEXTO", Resalta(mailMovsCajas(x).Observaciones))
                    REG = Replace(REG, "CONTENIDO", Resalta(Format(mailMovsCajas(x).Monto, "#,##0.00")))

                    mailContenido &= REG
                End If
                ' After a title, r is set to 0 and then incremented at the end of the loop, so the
                ' first detail row sees r = 1 and gets the E1EEF4 shade, the next one white, and
                ' so on.
                r = 0
            ElseIf mailMovsCajas(x).Total = True Then
                REG = Renglonmail
                REG = Replace(REG, "COLOR1", "f2d080")
                REG = Replace(REG, "COLOR2", "f2d080")
                REG = Replace(REG, "TEXTO", "&nbsp;" & mailMovsCajas(x).Observaciones)
                REG = Replace(REG, "CONTENIDO", Format(mailMovsCajas(x).Monto, "#,##0.00") & "&nbsp;")
                mailContenido &= REG & "<br/><br/>"
            ElseIf mailMovsCajas(x).GranTotal = True Then
                REG = Renglonmail
                REG = Replace(REG, "COLOR1", "ffcccc")
                REG = Replace(REG, "COLOR2", "ffcccc")
                REG = Replace(REG, "TEXTO", "&nbsp;" & mailMovsCajas(x).Observaciones)
                REG = Replace(REG, "CONTENIDO", Format(mailMovsCajas(x).Monto, "#,##0.00") & "&nbsp;")
                mailContenido &= "<br/><br/>" & REG & "<br/><br/>"


            ElseIf mailMovsCajas(x).Devolucion = True Then

                ' A return takes two rows with the same shade: Concepto1 alone in the single-cell
                ' template, then Concepto2 with Monto2 in the normal row.
                REG = Renglonmail2
                If r Mod 2 = 0 Then
                    REG = Replace(REG, "COLOR1", "FFFFFF")
                    REG = Replace(REG, "COLOR2", "FFFFFF")
                Else
                    REG = Replace(REG, "COLOR1", "E1EEF4")
                    REG = Replace(REG, "COLOR2", "E1EEF4")
                End If
                REG = Replace(REG, "TEXTO", mailMovsCajas(x).Concepto1)
                mailContenido &= REG

                REG = Renglonmail
                If r Mod 2 = 0 Then
                    REG = Replace(REG, "COLOR1", "FFFFFF")
                    REG = Replace(REG, "COLOR2", "FFFFFF")
                Else
                    REG = Replace(REG, "COLOR1", "E1EEF4")
                    REG = Replace(REG, "COLOR2", "E1EEF4")
                End If
                REG = Replace(REG, "TEXTO", mailMovsCajas(x).Concepto2)
                REG = Replace(REG, "CONTENIDO", Format(mailMovsCajas(x).Monto2, "#,##0.00"))
                mailContenido &= REG
            ElseIf mailMovsCajas(x).Monto <> 0 Then
                REG = Renglonmail
                If (r Mod 2 = 0) Then
                    REG = Replace(REG, "COLOR1", "FFFFFF")
                    REG = Replace(REG, "COLOR2", "FFFFFF")
                Else
                    REG = Replace(REG, "COLOR1", "E1EEF4")
                    REG = Replace(REG, "COLOR2", "E1EEF4")
                End If
                REG = Replace(REG, "TEXTO", "&nbsp;" & mailMovsCajas(x).Observaciones)
                REG = Replace(REG, "CONTENIDO", Format(mailMovsCajas(x).Monto, "#,##0.00") & "&nbsp;")
                mailContenido &= REG
            Else
                ' Untitled entries with a zero amount print no row, only spacing.
                mailContenido &= "<br/><br/>"
            End If
            r += 1
        Next

        mailContenido &= "</table><br><br>"

        ' The shortage/surplus block appears only when CORTECIEGO is enabled in the configuration.
        If CorteCiego = True Then
            NuevaSeccionMail = LeerArchivo(AppPath() & "\NuevaSeccion.html")
            NuevaSeccionMail = Replace(NuevaSeccionMail, "SECCION", "")
            mailContenido &= NuevaSeccionMail


            REG = Renglonmail
            ' A zero or positive DineroEfectivo is labelled FALTANTE in red, and a negative one
            ' SOBRANTE in green. The absolute value is shown, so -35.50 prints as SOBRANTE 35.50.
            If DineroEfectivo >= 0 Then
                REG = Replace(REG, "COLOR1", "E46E55")
                REG = Replace(REG, "COLOR2", "E46E55")
                REG = Replace(REG, "TEXTO", Resalta("FALTANTE"))
            Else
                REG = Replace(REG, "COLOR1", "B2E455")
                REG = Replace(REG, "COLOR2", "B2E455")
                REG = Replace(REG, "TEXTO", Resalta("SOBRANTE"))
            End If
            REG = Replace(REG, "CONTENIDO", Resalta(Format(Math.Abs(DineroEfectivo), "#,##0.00")))

            mailContenido &= REG & "<br/><br/>"

            mailContenido &= "</table><br><br>"
        End If

        If chkTotalesLinea.Checked = True Then
            NuevaSeccionMail = LeerArchivo(AppPath() & "\NuevaSeccion.html")
            NuevaSeccionMail = Replace(NuevaSeccionMail, "SECCION", "VENTAS POR LINEA")
            mailContenido &= NuevaSeccionMail


            ' Per-line sales rows alternate colours by index, starting with e6f3ff for index 0.
            For J = 0 To UBound(mailLineas)
                REG = Renglonmail
                If (J Mod 2 = 0) Then
                    REG = Replace(REG, "COLOR1", "e6f3ff")
                    REG = Replace(REG, "COLOR2", "e6f3ff")
                Else
                    REG = Replace(REG, "COLOR1", "ffffff")
                    REG = Replace(REG, "COLOR2", "ffffff")
                End If
                REG = Replace(REG, "TEXTO", "&nbsp;" & mailLineas(J).Linea)
                REG = Replace(REG, "CONTENIDO", Format(mailLineas(J).Monto, "#,##0.00") & "&nbsp;")
                mailContenido &= REG
            Next
        End If



        mailContenido &= "</table><br><br>"

        Dim PieCorreo As String = LeerArchivo(AppPath() & "\PieMail.html")
        mailContenido &= PieCorreo

        mailContenido &= "<br><br>"


        Try

            Dim SMTPServer As String
            ' This configured value goes to the SmtpMail constructor, and TryIt is the default
            ' when the key is missing.
            SMTPServer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SMTP", "TryIt")
            Dim oMail As SmtpMail = New SmtpMail(SMTPServer)

            Dim USUARIOMAIL, PASSMAIL, NOMBRECORREO As String
            ' The sender is built from the user name and domain keys as user@domain, with
            ' gmail.com as the default domain. The same string serves as the SMTP login below.
            USUARIOMAIL = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "USUARIO", "") & "@" & ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CUENTA", "gmail.com")
            PASSMAIL = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CONTRASEÑA", "")
            NOMBRECORREO = "Corte de caja Tienda"


            oMail.From = USUARIOMAIL
            oMail.To = "destinatario@correo.example"

            oMail.[Subject] = "test email from VB.NET project over TLS 25"
            oMail.TextBody = "this is a test email sent from VB.NET project, do not reply"

            Dim oServer As SmtpServer = New SmtpServer("smtp.ionos.mx")

            Dim newAsunto, newMensaje As Object
            newAsunto = MailTitulo
            newMensaje = TextoCorreo
            ' The configuration may separate addresses with commas; they are converted to
            ' semicolons, which the library accepts as a separator for multiple recipients. The
            ' converted list then replaces the To value set above, and the Subject set below
            ' replaces the earlier one.
            PATH = Replace(PATH, ",", ";")
            oMail.To = PATH
            oMail.Subject = MailTitulo
            oMail.HtmlBody = mailContenido

            oServer.User = USUARIOMAIL
            oServer.Password = PASSMAIL


            ' Port 587 with ConnectSSLAuto lets EASendMail negotiate TLS according to what the
            ' server offers.
            oServer.Port = 587
            oServer.ConnectType = SmtpConnectType.ConnectSSLAuto


            Dim oSmtp As SmtpClient = New SmtpClient()
            oSmtp.SendMail(oServer, oMail)
            ' The cursor is restored on both the success path and the exception path, because the
            ' wait cursor was set before the message was built.
            Cursor = Cursors.Default
            Mensaje.Mensaje("Correo enviado con éxito", "", True, False, True)

        Catch ep As System.Exception

            Cursor = Cursors.Default
            MsgBox(ep.ToString())
        End Try

    End Sub


    Private Sub frmCorteY2020_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The mail button shows only when a recipient list is configured, the same condition
        ' EnviarRenreRo2 checks.
        Caracteres = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "40")
        Dim PATH As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
        If PATH <> "" Then btnMail.Visible = True
        Dim Archivo As String = AppPath() & "\Montos.ini"
        Dim Monto As String
        Dim H As Integer = 1

        ' CAMPO1 is read once here only to decide whether to enter the loop. The loop reads it
        ' again with H = 1, so denominations must be numbered CAMPO1, CAMPO2 and so on, and the
        ' first missing key ends the list.
        Monto = ObtenerDatosIni(Archivo, "DATOS", "CAMPO" & CStr(H), "")

        GridMontos.Columns.Add("NOMINAL", "NOMINAL")
        GridMontos.Columns.Add("BILLETES", "BILLETES")
        GridMontos.Columns.Add("MONTO", "MONTO")
        GridMontos.Columns("NOMINAL").Width = 70
        GridMontos.Columns("BILLETES").Width = 70
        GridMontos.Columns("MONTO").DefaultCellStyle.Format = "#,##0.00"
        GridMontos.Columns("MONTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        While Len(Monto) > 0
            Monto = ObtenerDatosIni(Archivo, "DATOS", "CAMPO" & CStr(H), "")
            If Len(Monto) > 0 Then
                GridMontos.Rows.Add()
                ' Row H-1 is the row just added, because rows are appended in the same order as H.
                GridMontos(GridMontos.Columns("NOMINAL").Index, H - 1).Value = Monto
            End If
            H += 1
        End While

        CorteCiegoUsuario = Acceso.Acceso(670, False, "")
        CorteCiego = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", False)

        ' VENTASCOBRO cash registers query CABEZAS/PARTIDAS, and every other type queries the
        ' _PAGOS tables.
        If TIPOCAJA = "VENTASCOBRO" Then
            TablaCabezas = "CABEZAS"
            TablaPartidas = "PARTIDAS"
        Else
            TablaCabezas = "CABEZAS_PAGOS"
            TablaPartidas = "PARTIDAS_PAGOS"
        End If

        ' The final-withdrawal tab stays visible when blind cut is on globally or the user holds
        ' permission 670. Otherwise it is hidden and the show button appears instead.
        If CorteCiego = True Or CorteCiegoUsuario = True Then

        Else
            tabControl.HideTabPage(tabRetiroFinal)
            btnMostrar.Visible = True

        End If

        chkTotalesLinea.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "TOTALESXLINEA", False)
        chkAgrupar.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "AGRUPARNOTA", False)
        chkFacturas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARFACTURADOS", False)
        chkCanceladas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARCANCELADAS", False)

        FolioCorteZ = CLng(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FOLIOCORTEZ", 1))

        txtCaja.Text = GlobalCaja

        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados

        ' A positive IDCorte means an existing cut is being reopened. The saved register, user and
        ' date are loaded, and the editing controls are hidden or disabled.
        If IDCorte > 0 Then

            txtCaja.Text = Caja
            btnMail.Enabled = True
            lblConcepto.Visible = False
            cboConcepto.Visible = False
            btnAplicar.Visible = False
            txtUsuario.Texto = UsuarioCorte
            txtFecha.Fecha = FechaCorte

            Cursor = Cursors.WaitCursor


            If CorteCiego = True Then

                ' The withdrawal file for a cut is named RET plus the cut id. Each denomination's
                ' face value is its section name, and its note count is stored under BILLETES.
                Archivo = AppPath() & "\RET" & CStr(IDCorte) & ".ini"

                For y = 0 To GridMontos.Rows.Count - 1
                    Monto = ObtenerDatosIni(Archivo, GridMontos(0, y).Value, "BILLETES", "")

                    If Len(Monto) > 0 Then
                        GridMontos(1, y).Value = Monto
                        ' Amount is notes times face value; for example, 3 notes of 200 give
                        ' 600.00. Rows with no stored count keep an empty amount.
                        GridMontos(GridMontos.Columns("MONTO").Index, y).Value = GridMontos(GridMontos.Columns("BILLETES").Index, y).Value * GridMontos(GridMontos.Columns("NOMINAL").Index, y).Value
                    End If
                Next
                ' Totales runs after every row amount is filled, so it sees the complete grid.
                Totales()

                txtMorralla.Valor = Val(ObtenerDatosIni(Archivo, "MORRALLA", "MORRALLA", "0"))
                txtMorralla.Enabled = False
                txtObservaciones.Texto = ObtenerDatosIni(AppPath() & "\RET" & CStr(IDCorte) & ".ini", "OBSERVACIONES", "OBSERVACIONES", "")

                txtObservaciones.Enabled = False
                txtObservaciones.Enabled = False
                GridMontos.Enabled = False

            End If

            ' CorteY runs after the withdrawal data is loaded, so it sees the restored counts and
            ' change when blind cut is enabled.
            CorteY()

            Cursor = Cursors.Default

            btnMostrar.Enabled = False
            btnAplicar.Enabled = False
            txtFecha.Enabled = False
            ' ESTA POR PRIMERA VEZ
        Else

            Text = "Elaboración de corte Y"
            txtUsuario.Texto = GlobalUsuario
            ' For a new cut, the final-withdrawal button and the apply button are enabled only
            ' when CORTECIEGO is on.
            Dim VistaRet As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", False)

            If VistaRet = True Then
                btnRetFinal.Visible = True
                btnRetFinal.Enabled = True
                btnAplicar.Enabled = True
            End If

            txtFecha.Fecha = DameFechaPOS()

            Dim Clase As New clsNotas
            Dim dtb As New DataTable
            Dim dr As DataRow


            ' These are the type-E payment forms usable as withdrawal concepts. The listed keys
            ' are excluded from the choice.
            dtb = Clase.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE CLAVE NOT IN ('CREDITO','APERTURA','COMISION','EFECT') AND TIPO='E'")

            Dim r As Integer = 0

            For Each dr In dtb.Rows
                ' Conceptos grows by one element per row and is filled in the same order as
                ' cboConcepto, so a combo index also indexes Conceptos.
                ReDim Preserve Conceptos(r)
                Conceptos(r).Clave = dr("CLAVE")
                Conceptos(r).Descripcion = dr("DESCRIPCION")
                Conceptos(r).Tipo = dr("TIPO")
                cboConcepto.Items.Add(dr("DESCRIPCION"))
                r += 1
            Next

            Clase = Nothing
            ' INDICERET selects the default concept. An index past the end of the list leaves the
            ' combo with no selection.
            Dim i = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "INDICERET", 0))
            If i > cboConcepto.Items.Count - 1 Then
                Exit Sub
            End If
            cboConcepto.SelectedIndex = i


        End If

    End Sub

End Class
