' Cancels an issued CFDI invoice through a cancellation web service and records the result
' locally. The caller sets UUID, Serie and Folio before the form loads. Load then fills in
' certificate and key paths and the private-key password from Conf.ini, and the service user and
' password from the first Empresa row. The cancel button reads both files as bytes and sends one
' folio. On status 201 or 202 it marks the CFDI row with STATUS=0 and sets Ok. The save and print
' buttons then reuse the acknowledgement text in txtArea, and printing pages through
' stringToPrint.
Imports System.IO
Imports System.Xml.Serialization
Imports System.IO.Stream
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports QuasaRo
Imports System.Security.Cryptography.X509Certificates
Imports ClassLibrary1.FenlaTix
Imports BrataVan
Imports clsMensaje.Mensaje
Imports clsCFDI.clsCFDI
Imports System.Xml.Schema
Imports clsProcedures.clsProcedures

Public Class frmCancelarSAT40
    ''' <summary>
    ''' Copied into txtUUID during Load, so it must be assigned before the form is shown.
    ''' </summary>
    Public UUID As String
    ''' <summary>
    ''' Consumed page by page in PrintPage, which cuts off what each page printed until it is empty.
    ''' </summary>
    Private stringToPrint As String
    ''' <summary>
    ''' Becomes True only after a 201 or 202 status and the database update, so the caller can test
    ''' it after the form closes.
    ''' </summary>
    Public Ok As Boolean = False
    Public Serie As String
    Public Folio As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' A negative answer leaves the form before any file is opened or any label is cleared.
        If Not Mensaje.Mensaje("¿Realmente deseas cancelar la Factura ante el SAT?", "", True, True, True) Then
            Exit Sub
        End If

        ' An empty replacement UUID passes; a non-empty one shorter than 36 characters is
        ' rejected. For example, 35 characters shows the message, while 36 or more passes this
        ' check.
        If Len(txtFolioReemplazo.Text) > 0 And Len(txtFolioReemplazo.Text) < 36 Then
            Mensaje.Mensaje("La longitud del UUID de reemplazo debe ser de 36 carácteres", "", True, False, True)
            txtFolioReemplazo.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        lblStatus.Text = ""
        lblMensaje.Text = ""
        lblRes.Text = ""

        ' The key opens first; if opening the certificate throws, the key stream is closed before
        ' the exception is rethrown.
        Dim ArchivoLlave As New System.IO.FileStream(txtLlave.Texto, IO.FileMode.Open)
        Dim archivoCertificado As System.IO.FileStream = Nothing
        Try
            archivoCertificado = New System.IO.FileStream(txtCertificado.Texto, IO.FileMode.Open)
        Catch
            ArchivoLlave.Close()
            Throw
        End Try

        Dim Folios(0) As String
        Folios(0) = txtUUID.Text
        Dim Certificado As Byte()
        Dim Llave As Byte()

        ' ReadFile closes each stream in its Finally block, so neither stream is closed again
        ' here.
        Certificado = ReadFile(archivoCertificado)
        Llave = ReadFile(ArchivoLlave)


        ' Replacing the space gives a date and time joined by "T", as in yyyy-MM-ddTHH:mm:ss.
        Dim fecha As String = Format(Date.Now(), "yyyy-MM-dd HH:mm:ss").Replace(" ", "T")

        Dim cancelacion As New Cancelacion.WSCancelacion40Service()
        Dim Resultado As New Cancelacion.wsCancelacionResponse
        Dim Acceso As New Cancelacion.accesos
        Dim Folio As New Cancelacion.folio

        Acceso.usuario = txtUsuario.Text
        Acceso.password = txtContraseña.Text

        Dim CP As String
        CP = (txtClavePrivada.Text)

        Dim peticion As New Cancelacion.wsFolio
        peticion.uuid = txtUUID.Text
        ' The cancellation reason is the first two characters of the combo text; an entry starting
        ' with "02" sends "02".
        peticion.motivo = Mid(cboMotivoCancelacion.Text, 1, 2)
        peticion.folioSustitucion = txtFolioReemplazo.Text

        Dim f40 As New Cancelacion.wsFolios40
        f40.folio = peticion

        Dim folios40(0) As Cancelacion.wsFolios40
        folios40(0) = f40

        ' One call carries the RFC, the timestamp, a one-element folio array, the raw certificate
        ' and key bytes, the key password and the service credentials.
        Resultado = cancelacion.Cancelacion40_1(gloRFC, fecha, folios40, Certificado, Llave, CP, Acceso)

        ' No folios array means the whole request was refused; only the general status and message
        ' are shown, and the buttons keep their state.
        If IsNothing(Resultado.folios) Then
            lblStatus.Text = Resultado.codEstatus
            lblMensaje.Text = Resultado.mensaje
            lblRes.Text = ""
            txtArea.Text = Resultado.mensaje
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("Problema al cancelar", "", True, False, True)
            Exit Sub
        End If

        ' Only the first result is read, since exactly one folio was sent.
        Folio = Resultado.folios(0)
        lblRes.Text = Folio.mensaje
        lblStatus.Text = Folio.estatusUUID
        txtArea.Text = "[" & lblRes.Text & "] " & Resultado.acuse

        Me.Cursor = Cursors.Default
        btnGuardar.Enabled = True
        btnImprimir.Enabled = True
        btnCancelar.Enabled = False

        ' Any other status still enables saving and printing but leaves the database untouched and
        ' Ok False.
        If lblStatus.Text = "201" Or lblStatus.Text = "202" Then
            Dim Conexiones As New clsConexiones.clsConexiones
            Dim FCnx As New SqlClient.SqlConnection
            Conexiones.Conexion(FCnx)
            ' Single quotes in the UUID are doubled so the SQL string literal stays well formed.
            Conexiones.EjecutaSQL("UPDATE " & "CFDI SET STATUS=0 WHERE UUID='" & txtUUID.Text.Replace("'", "''") & "'", FCnx)
            FCnx.Close()
            Ok = True
        End If

    End Sub
    ''' <summary>
    ''' Keeps reading from the running offset x until Read returns 0. For example, a 1000-byte file
    ''' read as 600 then 400 bytes moves x to 600 and then 1000, and the next Read returns 0. The
    ''' buffer is sized from Length, and Finally closes the stream even when reading throws.
    ''' </summary>
    Public Function ReadFile(ByVal fileStream As System.IO.FileStream) As Byte()
        Dim count As Integer
        Try
            Dim flength As Integer = CInt(fileStream.Length)
            Dim buffer As [Byte]() = New [Byte](flength - 1) {}
            Dim x As Integer = 0
            count = fileStream.Read(buffer, x, flength - x)
            While count > 0
                x += count
                count = fileStream.Read(buffer, x, flength - x)
            End While

            Return buffer


        Finally

            fileStream.Close()
        End Try
    End Function

    Private Sub frmCancelarSAT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The RFC is read first because the INI section name for the certificate, key and password
        ' is "EMPRESA" followed by that RFC.
        RFC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")
        txtCertificado.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
        txtLlave.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
        txtClavePrivada.Text = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")

        txtUUID.Text = UUID
        txtSerie.Texto = Serie
        txtFolio.Texto = Folio

        Dim Conexiones As New clsConexiones.clsConexiones
        Dim FCnx As New SqlClient.SqlConnection
        ' If no connection is made, the web service user and password stay empty.
        If Conexiones.Conexion(FCnx) = False Then Exit Sub
        Dim dt As DataTable
        Dim Rc As DataRow
        dt = Conexiones.LeerSQL("Select * from Empresa", FCnx)
        If dt.Rows.Count > 0 Then
            Rc = dt.Rows(0)
            ' Only the first Empresa row supplies the credentials.
            txtUsuario.Text = Rc("USUARIOWS")
            txtContraseña.Text = Rc("CONTRASEÑAWS")
        End If
        FCnx.Close()

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Print raises PrintPage repeatedly until HasMorePages is False, consuming this text.
        stringToPrint = "ACUSE CANCELACION UUID: " & txtUUID.Text & "       " & txtArea.Text
        printDocument2.Print()
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "Guardar archivo de acuse de cancelación|*.txt"
        ' The file is written only when the dialog returns OK, and it receives the txtArea content
        ' as is.
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim cadena As String
            Dim objWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName)
            cadena = txtArea.Text
            objWriter.Write(cadena.ToString)
            objWriter.Flush()
            objWriter.Close()
        End If
    End Sub

    Private Sub LeerArchivo(ByVal Archivo As String)
        ' Loads the whole file into stringToPrint, replacing any pending print text.
        Using SR As IO.FileStream = New IO.FileStream(Archivo, IO.FileMode.Open), reader As New System.IO.StreamReader(SR)
            stringToPrint = reader.ReadToEnd
        End Using
    End Sub

    Private Sub printDocument2_PrintPage(ByVal sender As Object, _
       ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
       Handles printDocument2.PrintPage

        ' Find the number of characters that will fit in the printing area.
        Dim chars_fit As Integer = 0
        Dim lines_fit As Integer = 0
        e.Graphics.MeasureString(stringToPrint, Me.Font, _
            e.MarginBounds.Size, StringFormat.GenericTypographic, _
            chars_fit, lines_fit)

        ' Draw the text that fits.
        e.Graphics.DrawString(stringToPrint, Me.Font, Brushes.Black, _
            e.MarginBounds, StringFormat.GenericTypographic)

        ' Remove the text that was printed.
        stringToPrint = stringToPrint.Substring(chars_fit)

        ' If there is more text, print another page.
        e.HasMorePages = (stringToPrint.Length > 0)
    End Sub

    Private Sub cboMotivoCancelacion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMotivoCancelacion.SelectedIndexChanged

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' The UUID box starts out uneditable as far as this code shows, and clicking Label1 is
        ' what enables it.
        txtUUID.Enabled = True
    End Sub
End Class
