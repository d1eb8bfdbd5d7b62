' Edits the issuing company's configuration, which is split between one EMPRESA database row and
' the Conf.ini file. On load, the RFC stored under DATOS picks the ini section "EMPRESA"+RFC,
' which holds the certificate, key, password and XML-folder settings. The database supplies the
' regime list and the first EMPRESA row. Saving through btnAceptar or btnSiguiente rebuilds that
' row from the controls, deletes the old row or rows, writes the new row with Conx.Grabar and
' rewrites the ini values. Inicial, set before the form loads, decides which of the two save
' buttons is shown; btnValidar fills the certificate fields from the .cer file.
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Public Class frmGenerales33
    Public Editar As Boolean
    ''' <summary>
    ''' Holds the current RFC, which is also the suffix of the per-company ini section: an RFC of
    ''' "XYZ" reads and writes the section "EMPRESAXYZ".
    ''' </summary>
    Private RFC As String
    ''' <summary>
    ''' Must be set before the form loads, because Load reads it once. True shows the wizard button
    ''' btnSiguiente and adds "[1/10]" to the title; False shows btnAceptar.
    ''' </summary>
    Public Inicial As Boolean
    Private Sub btnCertificado_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCertificado.Click
        Dim SeleccionaArchivo As New OpenFileDialog
        SeleccionaArchivo.Filter = "Archivos de Texto (*.cer)|*.cer"
        SeleccionaArchivo.Multiselect = False
        ' CheckFileExists is off, so a typed name that does not exist is still accepted. The path
        ' is only opened later, by btnValidar or btnVerificar.
        SeleccionaArchivo.CheckFileExists = False
        SeleccionaArchivo.Title = "Selección del archivo"
        SeleccionaArchivo.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the current path stays unchanged.
        If SeleccionaArchivo.FileName <> "" Then
            Dim sPath As String
            sPath = SeleccionaArchivo.FileName
            txtCertificado.Texto = sPath
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        Dim Conx As New clsConexiones.clsConexiones
        Dim cSql As New clsCrearTablas.clsCrearTablas
        Dim Cnx As New SqlClient.SqlConnection
        Dim Fila As DataRow
        Dim Tabla As DataTable
        Dim Ejecutado As Integer
        With Me

            ' The RFC is written to the DATOS section before the connection is tried, so it is
            ' stored even when the database step below exits early.
            RFC = .txtRFC.Texto
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", RFC)

            ' If the connection fails, nothing after this is saved: no row, no per-company paths
            ' and no mail settings.
            If Conx.Conexion(Cnx) = False Then Exit Sub
            Tabla = cSql.Empresa
            Fila = Tabla.NewRow
            Fila("RFC") = .txtRFC.Texto
            Fila("EMPRESA") = .txtNombreRazon.Texto
            Fila("CALLE") = .txtCalle.Texto
            Fila("NO_EXT") = .txtNoExterior.Texto
            Fila("NO_INT") = .txtNoInterior.Texto
            Fila("COLONIA") = .txtColonia.Texto
            Fila("LOCALIDAD") = .txtLocalidad.Texto
            Fila("REFERENCIA") = .txtReferencia.Texto
            Fila("MUNICIPIO") = .txtMunicipio.Texto
            Fila("ESTADO") = .txtEstado.Texto
            Fila("CP") = .txtCP.Texto
            Fila("REGIMEN") = .cboRegimen.Text
            Fila("LUGAREXPEDICION") = .txtLugarExpedicion.Texto

            ' When emission is unchecked, the nine emission columns are blanked rather than taken
            ' from the fields. This way the saved row never keeps an emission address while
            ' EXPEDIDO is False.
            If .chkExpedicion.Checked = True Then
                Fila("EXPEDIDO") = True
                Fila("CALLEE") = .txtCalleEmision.Texto
                Fila("NO_EXTE") = .txtNoExteriorEmision.Texto
                Fila("NO_INTE") = .txtNoInteriorEmision.Texto
                Fila("COLONIAE") = .txtColoniaEmision.Texto
                Fila("LOCALIDADE") = .txtLocalidadEmision.Texto
                Fila("REFERENCIAE") = .txtReferenciaEmision.Texto
                Fila("MUNICIPIOE") = .txtMunicipioEmision.Texto
                Fila("ESTADOE") = .txtEstadoEmision.Texto
                Fila("CPE") = .txtCPEmision.Texto
            Else
                Fila("EXPEDIDO") = False
                Fila("CALLEE") = ""
                Fila("NO_EXTE") = ""
                Fila("NO_INTE") = ""
                Fila("COLONIAE") = ""
                Fila("LOCALIDADE") = ""
                Fila("REFERENCIAE") = ""
                Fila("MUNICIPIOE") = ""
                Fila("ESTADOE") = ""
                Fila("CPE") = ""
            End If
            ' The vigencia and serie values are the strings btnValidar placed in these boxes, and
            ' they are saved as text.
            Fila("USUARIOWS") = .txtUsuario.Text
            Fila("CONTRASEÑAWS") = .txtContraseña.Text
            Fila("VIGENCIADESDE") = .txtVigenciaIni.Text
            Fila("VIGENCIAHASTA") = .txtVigenciaFin.Text
            Fila("SERIE") = .txtNumeroSerie.Text
            Tabla.Rows.Add(Fila)
            ' Only the row loaded under RFCOriginal is removed before the new row is written, so
            ' changing the RFC replaces that row instead of adding a second one. Quotes are
            ' doubled so they stay inside the SQL literal; for example, O'X becomes O''X.
            Conx.EjecutaSQL("DELETE FROM EMPRESA WHERE RFC='" & Replace(RFCOriginal, "'", "''") & "'", Cnx)
            ' Grabar's return value is kept for the check below. Only a result of exactly 1 shows
            ' the success message and closes the form.
            Ejecutado = Conx.Grabar("EMPRESA", Tabla, Cnx)
            Cnx.Close()

            ' Paths go under the section built from the new RFC. After a rename, the old section's
            ' values are neither copied nor removed here.
            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", .txtCertificado.Texto)
            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", .txtLlave.Texto)
            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", .txtClavePrivada.Text)
            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", .txtRutaXML.Texto)

            ' The mail settings are written whatever Grabar returned, as long as the connection
            ' succeeded.
            EscribirDatosIni(AppPath() & "\Conf.ini", "GMAIL", "REMITENTE", .txtRemitente.Texto)
            EscribirDatosIni(AppPath() & "\Conf.ini", "GMAIL", "CUENTA", .txtCuentaGmail.Texto)
            EscribirDatosIni(AppPath() & "\Conf.ini", "GMAIL", "PASSWORD", .txtContraseñaGmail.Text)

            ' If no radio is checked, USAR keeps its previous value.
            If .radGmail.Checked = True Then
                EscribirDatosIni(AppPath() & "\Conf.ini", "GMAIL", "USAR", "gmail")
            ElseIf .radHotmail.Checked = True Then
                EscribirDatosIni(AppPath() & "\Conf.ini", "GMAIL", "USAR", "hotmail")
            ElseIf .radrenrero.Checked = True Then
                EscribirDatosIni(AppPath() & "\Conf.ini", "GMAIL", "USAR", "renrero")
            End If

            ' For any other count the form stays open with no message, even though the ini values
            ' above are already written.
            If Ejecutado = 1 Then
                Mensaje.Mensaje("Configuración registrada con éxito.", "", True, , True)
                Me.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' The emission fields and their nine labels follow the checkbox. Load setting
    ''' chkExpedicion.Checked raises this handler, so a row with EXPEDIDO True opens with these
    ''' fields enabled.
    ''' </summary>
    Private Sub chkExpedicion_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkExpedicion.CheckedChanged
        With Me
            .txtCalleEmision.Enabled = .chkExpedicion.Checked
            .txtNoExteriorEmision.Enabled = .chkExpedicion.Checked
            .txtNoInteriorEmision.Enabled = .chkExpedicion.Checked
            .txtColoniaEmision.Enabled = .chkExpedicion.Checked
            .txtLocalidadEmision.Enabled = .chkExpedicion.Checked
            .txtReferenciaEmision.Enabled = .chkExpedicion.Checked
            .txtMunicipioEmision.Enabled = .chkExpedicion.Checked
            .txtEstadoEmision.Enabled = .chkExpedicion.Checked
            .txtCPEmision.Enabled = .chkExpedicion.Checked

            .Label21.Enabled = .chkExpedicion.Checked
            .Label20.Enabled = .chkExpedicion.Checked
            .Label19.Enabled = .chkExpedicion.Checked
            .Label18.Enabled = .chkExpedicion.Checked
            .Label12.Enabled = .chkExpedicion.Checked
            .Label11.Enabled = .chkExpedicion.Checked
            .Label10.Enabled = .chkExpedicion.Checked
            .Label3.Enabled = .chkExpedicion.Checked
            .Label2.Enabled = .chkExpedicion.Checked
        End With

    End Sub

    Private Sub btnLlave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLlave.Click
        Dim SeleccionaArchivo As New OpenFileDialog
        SeleccionaArchivo.Filter = "Archivos de Texto (*.key)|*.key"
        SeleccionaArchivo.Multiselect = False
        SeleccionaArchivo.CheckFileExists = False
        SeleccionaArchivo.Title = "Selección del archivo"
        SeleccionaArchivo.ShowDialog()

        If SeleccionaArchivo.FileName <> "" Then
            Dim sPath As String
            sPath = SeleccionaArchivo.FileName
            txtLlave.Texto = sPath
        End If
    End Sub
    ''' <summary>
    ''' Holds the RFC of the EMPRESA row read at load. It stays Nothing when the table is empty or
    ''' the connection fails, and btnAceptar uses it to pick which row to delete.
    ''' </summary>
    Private RFCOriginal As String
    Private Sub frmGenerales33_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The ini is read first because its RFC names the section for the certificate, key,
        ' password and XML folder, independently of what the database holds.
        RFC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC")
        Me.txtCertificado.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER")
        Me.txtLlave.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY")
        Me.txtClavePrivada.Text = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA")
        Me.txtRutaXML.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML")
        Dim Conx As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        Dim Regimen As DataTable
        Dim ItemRegimen As DataRow
        Dim Cual As String
        ' Without a connection, the regime list and company fields stay empty, but the button
        ' layout and mail settings below are still set.
        If Conx.Conexion(Cnx) = True Then


        Regimen = Conx.LeerSQL("SELECT * FROM REGIMEN ORDER BY REGIMEN", Cnx)
        For Each ItemRegimen In Regimen.Rows
            ' Items read "[code] description". The save handlers store cboRegimen.Text, so the
            ' stored REGIMEN has this same form and BuscaEnCombo can match it exactly on the next
            ' load.
            Me.cboRegimen.Items.Add("[" & ItemRegimen("REGIMEN") & "] " & ItemRegimen("DESCRIPCION"))
        Next

        Regimen = Conx.LeerSQL("Select * from Empresa", Cnx)
        ' Only the first row is read. btnSiguiente clears the whole table before writing, so after
        ' a wizard save only one row exists.
        If Regimen.Rows.Count > 0 Then
            ItemRegimen = Regimen.Rows(0)
            RFCOriginal = CStr(ItemRegimen("RFC"))
            Me.txtRFC.Texto = CStr(ItemRegimen("RFC"))
            Me.txtNombreRazon.Texto = CStr(ItemRegimen("EMPRESA"))
            Me.txtCalle.Texto = CStr(ItemRegimen("CALLE"))
            Me.txtNoExterior.Texto = CStr(ItemRegimen("NO_EXT"))
            Me.txtNoInterior.Texto = CStr(ItemRegimen("NO_INT"))
            Me.txtColonia.Texto = CStr(ItemRegimen("COLONIA"))
            Me.txtLocalidad.Texto = CStr(ItemRegimen("LOCALIDAD"))
            Me.txtReferencia.Texto = CStr(ItemRegimen("REFERENCIA"))
            Me.txtMunicipio.Texto = CStr(ItemRegimen("MUNICIPIO"))
            Me.txtEstado.Texto = CStr(ItemRegimen("ESTADO"))
            Me.txtCP.Texto = CStr(ItemRegimen("CP"))
            Me.txtUsuario.Text = CStr(ItemRegimen("USUARIOWS"))
            Me.txtContraseña.Text = CStr(ItemRegimen("CONTRASEÑAWS"))
            Me.txtLugarExpedicion.Texto = CStr(ItemRegimen("LUGAREXPEDICION"))
            BuscaEnCombo(Me.cboRegimen, CStr(ItemRegimen("REGIMEN")))

            ' When EXPEDIDO is False, the checkbox and emission fields are not touched here.
            If ItemRegimen("EXPEDIDO") = True Then
                Me.chkExpedicion.Checked = True
                Me.txtCalleEmision.Texto = CStr(ItemRegimen("CALLEE"))
                Me.txtNoExteriorEmision.Texto = CStr(ItemRegimen("NO_EXTE"))
                Me.txtNoInteriorEmision.Texto = CStr(ItemRegimen("NO_INTE"))
                Me.txtColoniaEmision.Texto = CStr(ItemRegimen("COLONIAE"))
                Me.txtLocalidadEmision.Texto = CStr(ItemRegimen("LOCALIDADE"))
                Me.txtReferenciaEmision.Texto = CStr(ItemRegimen("REFERENCIAE"))
                Me.txtMunicipioEmision.Texto = CStr(ItemRegimen("MUNICIPIOE"))
                Me.txtEstadoEmision.Texto = CStr(ItemRegimen("ESTADOE"))
                Me.txtCPEmision.Texto = CStr(ItemRegimen("CPE"))
            End If

            Me.txtVigenciaIni.Text = ItemRegimen("VIGENCIADESDE")
            Me.txtVigenciaFin.Text = ItemRegimen("VIGENCIAHASTA")
            Me.txtNumeroSerie.Text = ItemRegimen("SERIE")
        End If
        Regimen = Conx.LeerSQL("SELECT * FROM PARAMETROS", Cnx)
        ItemRegimen = Regimen.AsEnumerable(0)

        Cnx.Close()
        End If

        If Inicial = True Then
            Me.Text = Me.Text & "[1/10]"
            btnSiguiente.Visible = True
            btnAceptar.Visible = False
        Else
            btnSiguiente.Visible = False
            btnAceptar.Visible = True
        End If

        With Me
            .txtRemitente.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "REMITENTE")
            .txtCuentaGmail.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "CUENTA")
            .txtContraseñaGmail.Text = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "PASSWORD")
            ' The value must match one of the three lowercase literals exactly; anything else
            ' leaves every radio as it was.
            Cual = ObtenerDatosIni(AppPath() & "\Conf.ini", "GMAIL", "USAR", "gmail")
            If Cual = "gmail" Then
                .radGmail.Checked = True
            ElseIf Cual = "hotmail" Then
                .radHotmail.Checked = True
            ElseIf Cual = "renrero" Then
                ' Checking radrenrero hides groupGmail through its handler. Checking chkGmail then
                ' raises chkGmail_CheckedChanged, which can show the group again, so the next line
                ' hides it last.
                .radrenrero.Checked = True
                .chkGmail.Checked = True
                .groupGmail.Visible = False
            End If

            ' A non-empty account checks chkGmail. In the gmail or hotmail case this raises its
            ' handler and shows the group and radios. In the renrero case the box is already
            ' checked, so no event fires and the group stays hidden.
            If Len(.txtCuentaGmail.Texto) > 0 Then
                .chkGmail.Checked = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Scans from index 0 and selects the first item whose text equals Buscar exactly. With no
    ''' match, the current selection is left as it is.
    ''' </summary>
    Private Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub
    Private Sub botSeleccionaXML_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdXML.Click
        Dim RutaXML As New FolderBrowserDialog
        RutaXML.ShowDialog()
        ' Cancelling leaves SelectedPath empty, so the current folder is kept.
        If RutaXML.SelectedPath <> "" Then
            Dim sPath As String
            sPath = RutaXML.SelectedPath
            txtRutaXML.Texto = sPath
        End If
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub chkEmitir_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmitir.CheckedChanged

    End Sub

    Private Sub btnValidar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnValidar.Click
        ' Len of an empty or Nothing text is 0, so both cases stop here before the file is opened.
        If Len(Me.txtCertificado.Texto) = 0 Then
            MsgBox("Debes especificar  la ruta del certificado.", MsgBoxStyle.Exclamation)
            Me.txtCertificado.Focus()
            Return
        End If
        ' The constructor reads the file now. A path that cannot be read as a certificate shows
        ' a message and nothing is filled.
        Dim ComprobarCer As X509Certificates.X509Certificate2
        Try
            ComprobarCer = New X509Certificates.X509Certificate2(Me.txtCertificado.Texto)
        Catch ex As Exception When TypeOf ex Is CryptographicException OrElse TypeOf ex Is IO.IOException
            MsgBox("No se pudo leer el certificado.", MsgBoxStyle.Critical)
            Me.txtCertificado.Focus()
            Return
        End Try

        If Not ComprobarCer Is Nothing Then
            ' GetSerialNumber returns the bytes least significant first. Reversing them restores
            ' the order the certificate stores them in, before they are decoded as text with the
            ' system's default code page.
            Dim Serie As Byte() = ComprobarCer.GetSerialNumber()
            Array.Reverse(Serie)
            txtNumeroSerie.Text = System.Text.Encoding.Default.GetString(Serie)
            ' txtEmpresa receives the full subject distinguished name, not a single attribute.
            txtEmpresa.Text = ComprobarCer.SubjectName.Name
            ' Both dates are strings in local time, formatted for the current culture. The save
            ' handlers store these strings unchanged.
            txtVigenciaIni.Text = ComprobarCer.GetEffectiveDateString()
            txtVigenciaFin.Text = ComprobarCer.GetExpirationDateString()
        End If
    End Sub

    Private Sub radCFD22_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        groupCFDI.Visible = False
    End Sub

    Private Sub radCFDI32_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        groupCFDI.Visible = True
    End Sub

    ''' <summary>
    ''' This is the wizard variant of btnAceptar. It builds the same row but deletes every EMPRESA
    ''' row instead of only RFCOriginal's, writes no mail settings, and on success opens ConfTicket
    ''' while this form stays open.
    ''' </summary>
    Private Sub btnSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSiguiente.Click
        Dim Conx As New clsConexiones.clsConexiones
        Dim cSql As New clsCrearTablas.clsCrearTablas
        Dim Cnx As New SqlClient.SqlConnection
        Dim Fila As DataRow
        Dim Tabla As DataTable
        Dim Ejecutado As Integer
        With Me

            RFC = .txtRFC.Texto
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", RFC)

            If Conx.Conexion(Cnx) = False Then Exit Sub
            Tabla = cSql.Empresa
            Fila = Tabla.NewRow
            Fila("RFC") = .txtRFC.Texto
            Fila("EMPRESA") = .txtNombreRazon.Texto
            Fila("CALLE") = .txtCalle.Texto
            Fila("NO_EXT") = .txtNoExterior.Texto
            Fila("NO_INT") = .txtNoInterior.Texto
            Fila("COLONIA") = .txtColonia.Texto
            Fila("LOCALIDAD") = .txtLocalidad.Texto
            Fila("REFERENCIA") = .txtReferencia.Texto
            Fila("MUNICIPIO") = .txtMunicipio.Texto
            Fila("ESTADO") = .txtEstado.Texto
            Fila("CP") = .txtCP.Texto
            Fila("REGIMEN") = .cboRegimen.Text
            Fila("LUGAREXPEDICION") = .txtLugarExpedicion.Texto

            If .chkExpedicion.Checked = True Then
                Fila("EXPEDIDO") = True
                Fila("CALLEE") = .txtCalleEmision.Texto
                Fila("NO_EXTE") = .txtNoExteriorEmision.Texto
                Fila("NO_INTE") = .txtNoInteriorEmision.Texto
                Fila("COLONIAE") = .txtColoniaEmision.Texto
                Fila("LOCALIDADE") = .txtLocalidadEmision.Texto
                Fila("REFERENCIAE") = .txtReferenciaEmision.Texto
                Fila("MUNICIPIOE") = .txtMunicipioEmision.Texto
                Fila("ESTADOE") = .txtEstadoEmision.Texto
                Fila("CPE") = .txtCPEmision.Texto
            Else
                Fila("EXPEDIDO") = False
                Fila("CALLEE") = ""
                Fila("NO_EXTE") = ""
                Fila("NO_INTE") = ""
                Fila("COLONIAE") = ""
                Fila("LOCALIDADE") = ""
                Fila("REFERENCIAE") = ""
                Fila("MUNICIPIOE") = ""
                Fila("ESTADOE") = ""
                Fila("CPE") = ""
            End If
            Fila("USUARIOWS") = .txtUsuario.Text
            Fila("CONTRASEÑAWS") = .txtContraseña.Text
            Fila("VIGENCIADESDE") = .txtVigenciaIni.Text
            Fila("VIGENCIAHASTA") = .txtVigenciaFin.Text
            Fila("SERIE") = .txtNumeroSerie.Text
            Tabla.Rows.Add(Fila)
            ' Clearing the whole table leaves only the row written next.
            Conx.EjecutaSQL("DELETE FROM EMPRESA", Cnx)
            Ejecutado = Conx.Grabar("EMPRESA", Tabla, Cnx)
            Cnx.Close()

            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", .txtCertificado.Texto)
            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", .txtLlave.Texto)
            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", .txtClavePrivada.Text)
            EscribirDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", .txtRutaXML.Texto)

            ' No message appears when Grabar returns anything other than 1.
            If Ejecutado = 1 Then
                MsgBox("Configuración registrada con éxito.")
                ConfTicket.Show()
            End If
        End With
    End Sub

    ''' <summary>
    ''' When the box is unchecked, the three radios are disabled along with the hidden group, so the
    ''' mail choice cannot be changed while the box is off.
    ''' </summary>
    Private Sub chkGmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGmail.CheckedChanged
        With Me
            .groupGmail.Visible = .chkGmail.Checked
            .radGmail.Enabled = .chkGmail.Checked
            .radHotmail.Enabled = .chkGmail.Checked
            .radrenrero.Enabled = .chkGmail.Checked
        End With
    End Sub

    Private Sub btnVerificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVerificar.Click
        Dim Selo As New QuasaRo.Utilerias.SelloDigital.SelloDigital
        ' Passes both file paths and the password text; the Boolean result alone chooses which
        ' message is shown.
        If Selo.ValidarPareja(txtCertificado.Texto, txtLlave.Texto, txtClavePrivada.Text) = True Then
            MsgBox("Certificado, llave y contraseña correctos")
        Else
            MsgBox("Certificado, llave y/o contraseña Incorrectos", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub btnActivar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnActivar.Click
        ' Each click creates a new frmRegistro and shows it without blocking, so repeated clicks
        ' open separate windows.
        Dim Activacion As New frmRegistro
        Activacion.Show()

    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking and ignores the new state, so any change of this radio
    ''' shows the group. radrenrero's handler does the opposite.
    ''' </summary>
    Private Sub radHotmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radHotmail.CheckedChanged
        Me.groupGmail.Visible = True
    End Sub

    Private Sub radrenrero_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radrenrero.CheckedChanged
        Me.groupGmail.Visible = False
    End Sub

    Private Sub radGmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radGmail.CheckedChanged
        Me.groupGmail.Visible = True
    End Sub
End Class
