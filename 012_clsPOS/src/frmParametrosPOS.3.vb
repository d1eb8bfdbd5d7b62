Imports clsPOS.clsProcedures
Imports clsPOS.modPOS
Imports clsPOS.clsProcedures.clsTecladoVendedores
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports clsPOS.clsCorteDeCaja

Partial Public Class frmParametrosPOS
    Inherits System.Windows.Forms.Form

    Private Sub frmParametrosPOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each setting is read with ObtenerDatosIni(file, section, key, last argument), and the
        ' type of the last argument matches the control property it feeds: Boolean for Checked,
        ' String for Texto, Integer for the font size.
        btnConfCorreo.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORREO", False)
        optPreguntar.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", False)
        optNoImprimir.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", False)
        optSiempre.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", True)
        chkTotalesLinea.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "TOTALESXLINEA", False)
        chkAgruparNota.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "AGRUPARNOTA", False)
        chkFacturas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARFACTURADOS", False)
        chkCanceladas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARCANCELADAS", False)
        chkCobrador.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "PRECIOSCOBRADOR", False)
        chkCascada.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", False)
        chkBarraPOS.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BARRAPOS", False)
        txtCaja.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", "1")
        chkAdicionales.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ADICIONALESPOS", False)
        chkComision.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", False)
        chkApertura.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "APERTURA", False)
        chkPrecio.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False)
        chkCliente.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "OBLIGACLIENTE", False)
        chkAbajo.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)
        chkAbiertas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", False)
        chkMantenerAbiertas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MANTENERABIERTAS", False)
        chkTA.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", False)
        ' Corte Z and blind cut come from globals rather than from the ini, so they show the
        ' values already held in memory when the form opens.
        chkCorteZ.Checked = GloCorteZTodas
        chkAutoConversiones.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", False)
        chkCorteCiego.Checked = GloCorteCiego

        ' CORTE2020 gates the cut-report mail options; when it is False, chkCorreos keeps its
        ' designer visibility and txtEnviarA is not loaded at all.
        Dim cor20 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTE2020", False)
        If cor20 Then
            chkCorreos.Visible = True
            ' The control's current checked state is passed as the last argument, so its designer
            ' value is what goes in for this key.
            chkCorreos.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORREOCORTE", chkCorreos.Checked)
            txtEnviarA.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
        End If
        chkBascula.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        chkMultiples.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIPLESPOS", False)
        chkTallasColores.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        chkAgrupar.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", False)
        ' This key lives in the BASCULA section rather than DATOS, and it is paired with the
        ' global GloEtiquetaBascula instead of a literal.
        chkEtiquetas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", GloEtiquetaBascula)
        chkCerrarVenta.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", False)
        chkSinCorte.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCORTE", False)
        chkCxCPOS.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        chkFormatoCXC.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMATOCXC", False)
        txtFormatoCxC.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")

        Dim puerto As String
        ' The serial port is only looked up and selected in ComboPorts when the scale option is
        ' on; otherwise the combo keeps its designer state.
        If chkBascula.Checked = True Then
            puerto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")
            BuscaEnCombo(ComboPorts, puerto)
        End If

        chkFormasPago.Checked = GloFormasPago
        ' TFUENTE holds a font size: exactly 15 leaves chkGrande cleared, and any other stored
        ' number, for example 18, checks it.
        Dim Fuente As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15)
        If Fuente = 15 Then chkGrande.Checked = False Else chkGrande.Checked = True

        ' These two flags are written to the shared globals before they reach the option buttons,
        ' so opening this form refreshes them for the rest of the program.
        GloActivos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        GloPagados = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)
        optActivos.Checked = GloActivos
        optPagados.Checked = GloPagados

        chkCredito.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)
        ' If the stored TIPOCAJA matches none of VENTAS, VENTASCOBRO or COBROS, none of the three
        ' option buttons is set by the code below.
        TIPOCAJA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        Dim vConsecutivo As Boolean
        vConsecutivo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", True)
        ' CONSECUTIVO True selects radConsecutivo, and False selects radReiniciar.
        If vConsecutivo Then radConsecutivo.Checked = True Else If vConsecutivo = False Then radReiniciar.Checked = True
        Dim vImpresora As String
        ' Only the exact value TEXTO selects the generic printer; any other stored value, for
        ' example TERMICA, selects the thermal option.
        vImpresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TEXTO")
        If vImpresora = "TEXTO" Then
            radGenerica.Checked = True
        Else
            radTermica.Checked = True
        End If

        If TIPOCAJA = "VENTAS" Then
            optVentas.Checked = True
        ElseIf TIPOCAJA = "VENTASCOBRO" Then
            optVentaCobro.Checked = True
        ElseIf TIPOCAJA = "COBROS" Then
            optCobro.Checked = True
        End If

        Dim Imp As String
        ' The combo is filled with every installed printer before the saved printer name is
        ' searched, since BuscaEnCombo can only match an item that is already in the list.
        For iImp As Integer = 0 To PrinterSettings.InstalledPrinters.Count - 1
            Imp = PrinterSettings.InstalledPrinters.Item(iImp)
            cboImpresora.Items.Add(Imp)
        Next

        Dim Defecto As String
        Defecto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' A saved printer name is handed to BuscaEnCombo, which works on the items listed above.
        If Len(Defecto) > 0 Then
            BuscaEnCombo(cboImpresora, Defecto)
        Else
            ' With no saved printer the first installed one is chosen. If no printers are
            ' installed the list is empty and nothing is selected.
            If cboImpresora.Items.Count > 0 Then cboImpresora.SelectedIndex = 0
        End If

        Dim dtfDocumentos As New DataTable
        Dim ConSQL As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlConnection
        ' If the connection fails the document slots stay hidden, and the remaining settings
        ' are still loaded.
        If ConSQL.Conexion(CnSQL) Then
        ' The Try has no Catch, so if the query or a row read throws, the connection is still
        ' closed, but the exception leaves Load and every setting after this block stays unloaded.
        Try
        dtfDocumentos = ConSQL.LeerSQL("SELECT * FROM DEF_DOCTOS WHERE FAMILIA='POS' ORDER By folio", CnSQL)

        ' i numbers the rows from 1; rows past the eighth match no Case and are skipped, so with
        ' ten POS documents only the first eight by folio get a slot.
        Dim i As Integer = 1
        For Each rw As DataRow In dtfDocumentos.Rows
            Select Case i
                Case 1
                    lblNota1.Visible = True
                    ' CONCEPTO is the label text the user sees, while CLAVE goes into Tag and is
                    ' the key used for this slot in Ticket.ini.
                    lblNota1.Text = rw("CONCEPTO")
                    lblNota1.Tag = rw("CLAVE")
                    txtFormato1.Visible = True
                Case 2
                    lblNota2.Visible = True
                    lblNota2.Text = rw("CONCEPTO")
                    lblNota2.Tag = rw("CLAVE")
                    txtFormato2.Visible = True
                Case 3
                    lblNota3.Visible = True
                    lblNota3.Text = rw("CONCEPTO")
                    lblNota3.Tag = rw("CLAVE")
                    txtFormato3.Visible = True
                Case 4
                    lblNota4.Visible = True
                    lblNota4.Text = rw("CONCEPTO")
                    lblNota4.Tag = rw("CLAVE")
                    txtFormato4.Visible = True
                Case 5
                    lblNota5.Visible = True
                    lblNota5.Text = rw("CONCEPTO")
                    lblNota5.Tag = rw("CLAVE")
                    txtFormato5.Visible = True
                Case 6
                    lblNota6.Visible = True
                    lblNota6.Text = rw("CONCEPTO")
                    lblNota6.Tag = rw("CLAVE")
                    txtFormato6.Visible = True
                Case 7
                    lblNota7.Visible = True
                    lblNota7.Text = rw("CONCEPTO")
                    lblNota7.Tag = rw("CLAVE")
                    txtFormato7.Visible = True
                Case 8
                    lblNota8.Visible = True
                    lblNota8.Text = rw("CONCEPTO")
                    lblNota8.Tag = rw("CLAVE")
                    txtFormato8.Visible = True
            End Select
            i = i + 1
        Next
        Finally
            CnSQL.Close()
        End Try
        End If
        ' Ticket.ini holds the per-document format paths, the four DATOS values below and the
        ' CARACTERES setting, separately from Conf.ini.
        Dim ArchivoIni As String = AppPath()
        ArchivoIni = ArchivoIni & "\Ticket.ini"
        ' A slot that received no document row passes its unchanged designer Tag as the key.
        txtFormato1.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota1.Tag, "")
        txtFormato2.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota2.Tag, "")
        txtFormato3.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota3.Tag, "")
        txtFormato4.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota4.Tag, "")
        txtFormato5.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota5.Tag, "")
        txtFormato6.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota6.Tag, "")
        txtFormato7.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota7.Tag, "")
        txtFormato8.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", lblNota8.Tag, "")
        ' The default Formatos\Ticket.fid is only filled into visible slots whose stored path came
        ' back empty; hidden slots keep whatever was read.
        If Len(txtFormato1.Texto) = 0 And txtFormato1.Visible Then txtFormato1.Texto = AppPath() & "\Formatos\Ticket.fid"
        If Len(txtFormato2.Texto) = 0 And txtFormato2.Visible Then txtFormato2.Texto = AppPath() & "\Formatos\Ticket.fid"
        If Len(txtFormato3.Texto) = 0 And txtFormato3.Visible Then txtFormato3.Texto = AppPath() & "\Formatos\Ticket.fid"
        If Len(txtFormato4.Texto) = 0 And txtFormato4.Visible Then txtFormato4.Texto = AppPath() & "\Formatos\Ticket.fid"
        If Len(txtFormato5.Texto) = 0 And txtFormato5.Visible Then txtFormato5.Texto = AppPath() & "\Formatos\Ticket.fid"
        If Len(txtFormato6.Texto) = 0 And txtFormato6.Visible Then txtFormato6.Texto = AppPath() & "\Formatos\Ticket.fid"
        If Len(txtFormato7.Texto) = 0 And txtFormato7.Visible Then txtFormato7.Texto = AppPath() & "\Formatos\Ticket.fid"
        If Len(txtFormato8.Texto) = 0 And txtFormato8.Visible Then txtFormato8.Texto = AppPath() & "\Formatos\Ticket.fid"
        ' These four values come from the DATOS section of Ticket.ini, not Conf.ini, and go into
        ' the plain Text property.
        txtEliminar.Text = ObtenerDatosIni(ArchivoIni, "DATOS", "ELIMINAR", "")
        txtEditar.Text = ObtenerDatosIni(ArchivoIni, "DATOS", "EDITAR", "")
        txtCancelar.Text = ObtenerDatosIni(ArchivoIni, "DATOS", "CANCELAR", "")
        txtDevoluciones.Text = ObtenerDatosIni(ArchivoIni, "DATOS", "DEVOLUCIONES", "")
        ' Cut-by-day and cut-by-cashier are read from two separate keys, and CORTEXCAJERO is the
        ' one paired with True.
        optDia.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", False)
        optCajero.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", True)
        chkPromociones.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False)
        ' The ticket character count is read as a string, with "40" as its last argument.
        txtCaracteres.Texto = ObtenerDatosIni(ArchivoIni, "TICKET", "CARACTERES", "40")

        ' Cloud.ini only decides whether chkCloud is visible, while its checked state comes from
        ' Conf.ini, so a hidden box still carries the stored POSCLOUD value.
        Dim camcan As Boolean = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOEXIST", False)
        chkCloud.Visible = camcan
        chkCloud.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSCLOUD", False)

        chkAutoretiros.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", False)
        If chkAutoretiros.Checked Then
            ' The amount is only read while auto-withdrawal is enabled; otherwise txtMonto keeps
            ' its designer value.
            txtMonto.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", 0)
        End If

    End Sub

    ''' <summary>
    ''' Because Load assigns chkTA.Checked, this handler also runs during loading whenever that
    ''' assignment changes the value, which keeps btnTA in step; if the value does not change, btnTA
    ''' keeps its designer visibility.
    ''' </summary>
    Private Sub chkTA_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkTA.CheckedChanged
        btnTA.Visible = chkTA.Checked
    End Sub

    ''' <summary>
    ''' CheckFileExists is False, so a name can be typed for a file that does not exist yet. The
    ''' dialog result is not checked. Instead, the box is updated only when FileName is non-empty,
    ''' and on Cancel a new dialog's FileName stays empty, so the box is left as it was.
    ''' </summary>
    Private Sub txtFormato1_btnClick() Handles txtFormato1.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()
        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato1.Texto = archivo
        End If
    End Sub

    ''' <summary>
    ''' Same selection steps as slot 1, writing into txtFormato2.
    ''' </summary>
    Private Sub txtFormato2_btnClick() Handles txtFormato2.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()

        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato2.Texto = archivo
        End If
    End Sub

    ''' <summary>
    ''' Same selection steps as slot 1, writing into txtFormato3.
    ''' </summary>
    Private Sub txtFormato3_btnClick() Handles txtFormato3.btnClick

        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()

        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato3.Texto = archivo
        End If
    End Sub

    ''' <summary>
    ''' Same selection steps as slot 1, writing into txtFormato4.
    ''' </summary>
    Private Sub txtFormato4_btnClick() Handles txtFormato4.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()

        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato4.Texto = archivo
        End If

    End Sub

    ''' <summary>
    ''' Same selection steps as slot 1, writing into txtFormato5.
    ''' </summary>
    Private Sub txtFormato5_btnClick() Handles txtFormato5.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()

        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato5.Texto = archivo
        End If
    End Sub

    ''' <summary>
    ''' Same selection steps as slot 1, writing into txtFormato6.
    ''' </summary>
    Private Sub txtFormato6_btnClick() Handles txtFormato6.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()

        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato6.Texto = archivo
        End If
    End Sub

    ''' <summary>
    ''' Same selection steps as slot 1, writing into txtFormato7.
    ''' </summary>
    Private Sub txtFormato7_btnClick() Handles txtFormato7.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()

        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato7.Texto = archivo
        End If
    End Sub

    ''' <summary>
    ''' Same selection steps as slot 1, writing into txtFormato8.
    ''' </summary>
    Private Sub txtFormato8_btnClick() Handles txtFormato8.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ofd.Multiselect = False
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo de formato de Impresión"

        ofd.ShowDialog()

        Dim archivo As String
        If ofd.FileName <> "" Then
            archivo = ofd.FileName
            txtFormato8.Texto = archivo
        End If
    End Sub
    ''' <summary>
    ''' Shell starts ConfiguraTA.exe from the application folder minimized with focus and returns at
    ''' once without waiting; if the program is absent, Shell throws FileNotFoundException.
    ''' </summary>
    Private Sub btnTA_Click(sender As Object, e As System.EventArgs) Handles btnTA.Click
        Shell(AppPath() & "\ConfiguraTA.exe", AppWinStyle.MinimizedFocus)
    End Sub

    Private Sub radGenerica_CheckedChanged(sender As Object, e As System.EventArgs) Handles radGenerica.CheckedChanged

    End Sub
End Class
