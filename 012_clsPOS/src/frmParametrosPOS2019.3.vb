' Loads the point-of-sale parameter screen and keeps its dependent controls in step. The settings
' come from Conf.ini, Ticket.ini and Cloud.ini in the application folder, and the POS document
' list comes from the DEF_DOCTOS table. The Load handler fills every control, and many of its
' assignments fire CheckedChanged handlers further down. Those handlers show, hide or enable
' related controls and, for the scale, fill the serial-port list. The form also writes the shared
' globals GloActivos, GloPagados and TIPOCAJA. Per-slot buttons pick a .fid print format for up to
' eight documents, and other buttons open secondary forms or an external program.
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class frmParametrosPOS2019
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every value falls back to the default given in its ObtenerDatosIni call. Order matters,
    ''' because checking some boxes here fires their CheckedChanged handlers, and later steps rely
    ''' on what those handlers set up.
    ''' </summary>
    Private Sub frmParametrosPOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intTopLine As Integer
        Dim cnn As SqlConnection
        Dim strArchivo As String
        Dim sClave As String
        Dim intTam As Integer
        Dim blnUsarIVA As Boolean
        Dim dt As DataTable
        Dim dr As DataRow
        Dim cConn As clsConexiones.clsConexiones
        Dim blnCloud As Boolean
        Dim strTipoImp As String

        'es para el filtro: 
        chkCascada.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", False))
        chkBarraPOS.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BARRAPOS", False))
        ' fin del filtro
        txtCaja.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", "1")
        chkAdicionales.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ADICIONALESPOS", False))
        chkComision.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", False))
        chkApertura.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "APERTURA", False))
        chkPrecio.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False))
        chkCliente.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "OBLIGACLIENTE", False))
        chkAbajo.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False))
        chkAbiertas.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", False))
        chkMantenerAbiertas.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MANTENERABIERTAS", False))
        chkTA.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", False))
        optPreguntar.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", True))
        ' Corte Z, blind cut and payment forms are taken from globals already in memory, not from
        ' Conf.ini.
        chkCorteZ.Checked = GloCorteZTodas
        chkAutoConversiones.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", False))
        chkCorteCiego.Checked = GloCorteCiego
        ' When this check changes to True it fires chkBascula_CheckedChanged, which fills
        ' ComboPorts. The saved port can only be found in that list afterwards.
        chkBascula.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False))
        chkMultiples.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIPLESPOS", False))
        chkTallasColores.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False))
        chkAgrupar.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", False))

        'Se agrega la valiable de configuración chkEtiquetas para saber si se ha activado que se le impriman etiquetas al producto que se es pesado con la báscula. Y se validad con la configuración 'etiquetabascula' para saber que etiqueta se debe imprmir
        chkEtiquetas.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", False))
        chkCerrarVenta.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", False))
        chkSinCorte.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCORTE", False))
        chkCxCPOS.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False))
        chkFormatoCXC.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMATOCXC", False))
        txtFormatoCxC.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")

        ' The saved port is looked up only when the scale is enabled. Otherwise ComboPorts stays
        ' hidden and is not filled.
        If chkBascula.Checked Then
            sClave = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")
            BuscaEnCombo(ComboPorts, sClave)
        End If

        'Se CheckEntra si se permiten o no las formas de pago
        chkFormasPago.Checked = GloFormasPago
        ' Only the exact size 15 counts as normal. For example, TFUENTE=18 checks chkGrande, and a
        ' missing key gives 15, which leaves it unchecked.
        intTam = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15))
        If intTam = 15 Then
            chkGrande.Checked = False
        Else
            chkGrande.Checked = True
        End If

        ' These two globals are written here, so other code reading them sees the Conf.ini values
        ' once this form has loaded.
        GloActivos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True))
        GloPagados = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False))
        optActivos.Checked = GloActivos
        optPagados.Checked = GloPagados
        chkCredito.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False))
        ' TIPOCAJA is a shared global that decides which of the three cashier-mode options is
        ' selected further down.
        TIPOCAJA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")

        'lee el parametro de consecutivo
        blnUsarIVA = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", True))
        ' True, the default, selects consecutive numbering. False selects radReiniciar.
        If blnUsarIVA = True Then
            radConsecutivo.Checked = True
        Else
            If blnUsarIVA = False Then
                radReiniciar.Checked = True
            End If
        End If

        strTipoImp = ObtenerDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TEXTO")
        ' Only the exact text TEXTO selects the generic printer. Any other value, including an
        ' empty one, selects thermal.
        If strTipoImp = "TEXTO" Then
            radGenerica.Checked = True
        Else
            radTermica.Checked = True
        End If
        ' A value outside the three known modes selects none of these options. Selecting Ventas or
        ' Cobros runs their handlers, which disable chkCredito and clear the credit setting loaded
        ' above.
        If TIPOCAJA = "VENTAS" Then
            optVentas.Checked = True
        Else
            If TIPOCAJA = "VENTASCOBRO" Then
                optVentaCobro.Checked = True
            Else
                If TIPOCAJA = "COBROS" Then
                    optCobro.Checked = True
                End If
            End If
        End If

        'Lista las impresoras instaladas
        For intTopLine = 0 To PrinterSettings.InstalledPrinters.Count - 1
            ' Printers are added in the order the system reports them. The saved name is then
            ' matched against this list.
            Dim sPrinter As String = PrinterSettings.InstalledPrinters(intTopLine)
            cboImpresora.Items.Add(sPrinter)
        Next

        ' With no saved printer the first installed one is selected, when at least one printer
        ' is installed.
        sClave = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' A saved printer name is matched with BuscaEnCombo. What happens when the name is no
        ' longer installed depends on BuscaEnCombo.
        If Len(sClave) > 0 Then
            BuscaEnCombo(cboImpresora, sClave)
        ElseIf cboImpresora.Items.Count > 0 Then
            cboImpresora.SelectedIndex = 0
        End If

        Dim i As Integer

        dt = New DataTable
        cConn = New clsConexiones.clsConexiones
        cnn = New SqlConnection
        ' When no connection can be opened the document slots stay hidden, and the remaining
        ' settings are still loaded.
        Dim Conectado As Boolean = cConn.Conexion(cnn)

        Try
        ' Without a connection, dt stays the empty table created above, so the loop has no rows
        ' and all eight slots keep their designer visibility.
        If Conectado Then dt = cConn.LeerSQL("SELECT * FROM DEF_DOCTOS WHERE FAMILIA='POS' ORDER By folio", cnn)
        ' i maps rows to slots in folio order: the first row goes to slot 1, and so on. Rows after
        ' the eighth match no Case and are skipped.
        i = 1
        For Each dr In dt.Rows
            Select Case i
                Case 1
                    lblNota1.Visible = True
                    ' Each label shows the document name, and its Tag holds the CLAVE. That key is
                    ' used below to find the document's format path in Ticket.ini.
                    lblNota1.Text = dr("CONCEPTO")
                    lblNota1.Tag = dr("CLAVE")
                    txtFormato1.Visible = True
                Case 2
                    lblNota2.Visible = True
                    lblNota2.Text = dr("CONCEPTO")
                    lblNota2.Tag = dr("CLAVE")
                    txtFormato2.Visible = True
                Case 3
                    lblNota3.Visible = True
                    lblNota3.Text = dr("CONCEPTO")
                    lblNota3.Tag = dr("CLAVE")
                    txtFormato3.Visible = True
                Case 4
                    lblNota4.Visible = True
                    lblNota4.Text = dr("CONCEPTO")
                    lblNota4.Tag = dr("CLAVE")
                    txtFormato4.Visible = True
                Case 5
                    lblNota5.Visible = True
                    lblNota5.Text = dr("CONCEPTO")
                    lblNota5.Tag = dr("CLAVE")
                    txtFormato5.Visible = True
                Case 6
                    lblNota6.Visible = True
                    lblNota6.Text = dr("CONCEPTO")
                    lblNota6.Tag = dr("CLAVE")
                    txtFormato6.Visible = True
                Case 7
                    lblNota7.Visible = True
                    lblNota7.Text = dr("CONCEPTO")
                    lblNota7.Tag = dr("CLAVE")
                    txtFormato7.Visible = True
                Case 8
                    lblNota8.Visible = True
                    lblNota8.Text = dr("CONCEPTO")
                    lblNota8.Tag = dr("CLAVE")
                    txtFormato8.Visible = True
            End Select
            ' The counter moves forward for every row, so slot positions follow row order and not
            ' folio values.
            i = i + 1
        Next dr

        ' From here on strArchivo points to Ticket.ini. It also holds the ELIMINAR, EDITAR and
        ' CARACTERES keys read below.
        strArchivo = AppPath()
        strArchivo = strArchivo & "\Ticket.ini"
        ' Each slot's format path is read from the TICKET section under that slot's label Tag.
        txtFormato1.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota1.Tag, "")
        txtFormato2.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota2.Tag, "")
        txtFormato3.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota3.Tag, "")
        txtFormato4.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota4.Tag, "")
        txtFormato5.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota5.Tag, "")
        txtFormato6.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota6.Tag, "")
        txtFormato7.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota7.Tag, "")
        txtFormato8.Texto = ObtenerDatosIni(strArchivo, "TICKET", lblNota8.Tag, "")
        ' A visible slot with no saved path gets the default Formatos\Ticket.fid. A hidden slot
        ' keeps whatever was read for it.
        If (Len(txtFormato1.Texto) = 0 And txtFormato1.Visible) Then txtFormato1.Texto = AppPath() & "\Formatos\Ticket.fid"
        If (Len(txtFormato2.Texto) = 0 And txtFormato2.Visible) Then txtFormato2.Texto = AppPath() & "\Formatos\Ticket.fid"
        If (Len(txtFormato3.Texto) = 0 And txtFormato3.Visible) Then txtFormato3.Texto = AppPath() & "\Formatos\Ticket.fid"
        If (Len(txtFormato4.Texto) = 0 And txtFormato4.Visible) Then txtFormato4.Texto = AppPath() & "\Formatos\Ticket.fid"
        If (Len(txtFormato5.Texto) = 0 And txtFormato5.Visible) Then txtFormato5.Texto = AppPath() & "\Formatos\Ticket.fid"
        If (Len(txtFormato6.Texto) = 0 And txtFormato6.Visible) Then txtFormato6.Texto = AppPath() & "\Formatos\Ticket.fid"
        If (Len(txtFormato7.Texto) = 0 And txtFormato7.Visible) Then txtFormato7.Texto = AppPath() & "\Formatos\Ticket.fid"
        If (Len(txtFormato8.Texto) = 0 And txtFormato8.Visible) Then txtFormato8.Texto = AppPath() & "\Formatos\Ticket.fid"

        ' These two keys come from the DATOS section of Ticket.ini, not Conf.ini.
        txtEliminar.Text = ObtenerDatosIni(strArchivo, "DATOS", "ELIMINAR", "")
        txtEditar.Text = ObtenerDatosIni(strArchivo, "DATOS", "EDITAR", "")

        optDia.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", False))
        ' Corte by cashier defaults to True. Checking it runs optCajero_CheckedChanged, which
        ' makes chkApertura and chkSinCorte visible.
        optCajero.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", True))
        chkPromociones.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False))
        ' The ticket width defaults to 40 characters when Ticket.ini has no CARACTERES key.
        txtCaracteres.Texto = ObtenerDatosIni(strArchivo, "TICKET", "CARACTERES", "40")

        Finally
            ' The connection is closed even when a step in the Try throws. In that case the
            ' exception still leaves Load, and the settings after the failing step are not loaded.
            cnn.Close()
        End Try

        ' Cloud.ini only decides whether the cloud option is shown. Its checked state is still
        ' read from Conf.ini, even when the box is hidden.
        blnCloud = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOEXIST", False))
        chkCloud.Visible = blnCloud
        chkCloud.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSCLOUD", False))

        chkAutoretiros.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", False))
        ' The withdrawal amount is read only when automatic withdrawals are on. Otherwise txtMonto
        ' keeps its designer value.
        If chkAutoretiros.Checked Then
            txtMonto.Valor = CDbl(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", 0))
        End If

    End Sub

    ''' <summary>
    ''' The TA configuration button is offered only while the TA option is checked.
    ''' </summary>
    Private Sub chkTA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTA.CheckedChanged
        btnTA.Visible = chkTA.Checked
    End Sub

    ''' <summary>
    ''' Picks the print format file for slot 1. The seven handlers that follow do the same for slots
    ''' 2 to 8. Because CheckFileExists is False, a typed name for a file that does not exist is
    ''' accepted.
    ''' </summary>
    Private Sub txtFormato1_btnClick() Handles txtFormato1.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the slot keeps its current path.
        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato1.Texto = strFileName
        End If
    End Sub

    ''' <summary>
    ''' Same file selection, written to slot 2.
    ''' </summary>
    Private Sub txtFormato2_btnClick() Handles txtFormato2.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato2.Texto = strFileName
        End If
    End Sub

    Private Sub txtFormato3_btnClick() Handles txtFormato3.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato3.Texto = strFileName
        End If
    End Sub

    Private Sub txtFormato4_btnClick() Handles txtFormato4.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato4.Texto = strFileName
        End If
    End Sub

    ''' <summary>
    ''' Same file selection, written to slot 5.
    ''' </summary>
    Private Sub txtFormato5_btnClick() Handles txtFormato5.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato5.Texto = strFileName
        End If
    End Sub

    Private Sub txtFormato6_btnClick() Handles txtFormato6.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato6.Texto = strFileName
        End If
    End Sub

    Private Sub txtFormato7_btnClick() Handles txtFormato7.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato7.Texto = strFileName
        End If
    End Sub

    ''' <summary>
    ''' Same file selection, written to slot 8, the last slot the Load handler can fill.
    ''' </summary>
    Private Sub txtFormato8_btnClick() Handles txtFormato8.btnClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        fd.Multiselect = False
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo de formato de Impresión"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            strFileName = fd.FileName
            txtFormato8.Texto = strFileName
        End If
    End Sub

    Private Sub btnTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTA.Click
        ' Starts ConfiguraTA.exe from the application folder, minimized with focus, and returns
        ' without waiting for it to finish.
        Shell(AppPath() & "\ConfiguraTA.exe", AppWinStyle.MinimizedFocus)
    End Sub

    Private Sub radGenerica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radGenerica.CheckedChanged
    End Sub

    Private Sub radTermica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTermica.CheckedChanged
    End Sub

    ''' <summary>
    ''' Shows the port controls only while the scale is enabled. The port list is rebuilt each time
    ''' the box is checked, which replaces any earlier selection with the first port.
    ''' </summary>
    Private Sub chkBascula_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBascula.CheckedChanged
        lblPuerto.Visible = chkBascula.Checked
        ComboPorts.Visible = chkBascula.Checked
        If chkBascula.Checked Then
            GetSerialPortNames()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboPorts from the serial ports the machine reports. A name whose last character
    ''' is not a digit loses that character; for example, COM3x is listed as COM3.
    ''' </summary>
    Public Sub GetSerialPortNames()
        Dim Portas As String
        Dim v As Integer
        Try
            ComboPorts.Items.Clear()
            For Each PS As String In My.Computer.Ports.SerialPortNames
                ' v is the length of the port name, so PS(v - 1) is its last character.
                v = PS.Length

                If PS(v - 1) >= "0" And PS(v - 1) <= "9" Then
                    ComboPorts.Items.Add(PS)
                Else
                    Portas = PS.Substring(0, v - 1)
                    ComboPorts.Items.Add(Portas)
                End If
            Next

            ' The first listed port is preselected. With no ports the text is cleared. Any
            ' exception in this method is swallowed, which can leave the list partly filled.
            If ComboPorts.Items.Count >= 1 Then
                ComboPorts.Text = ComboPorts.Items(0)
            Else
                ComboPorts.Text = ""
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Credit sales can be enabled only in sale-and-collect mode.
    ''' </summary>
    Private Sub optVentaCobro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVentaCobro.CheckedChanged
        chkCredito.Enabled = True
    End Sub

    ''' <summary>
    ''' In sales-only mode credit is disabled and cleared, so it is not kept as checked.
    ''' </summary>
    Private Sub optVentas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVentas.CheckedChanged
        chkCredito.Enabled = False
        chkCredito.Checked = False
    End Sub

    ''' <summary>
    ''' Collection-only mode also disables and clears credit.
    ''' </summary>
    Private Sub optCobro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCobro.CheckedChanged
        chkCredito.Enabled = False
        chkCredito.Checked = False
    End Sub


    ''' <summary>
    ''' The amount box and the denominations button are shown only while automatic withdrawals are
    ''' on.
    ''' </summary>
    Private Sub chkAutoretiros_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoretiros.CheckedChanged
        txtMonto.Visible = chkAutoretiros.Checked
        btnMontos.Visible = chkAutoretiros.Checked
    End Sub

    ''' <summary>
    ''' Opens frmNominales without a modal dialog, so a new instance appears on each click and this
    ''' form stays usable.
    ''' </summary>
    Private Sub btnMontos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMontos.Click
        Dim f As New frmNominales
        f.Show()
    End Sub

    ''' <summary>
    ''' Opens the scale label setup. The button is visible only while chkEtiquetas is checked.
    ''' </summary>
    Private Sub btnEtiquetaBascula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetaBascula.Click
        Dim f As New frmEtiquetaBascula
        f.Show()
    End Sub

    ''' <summary>
    ''' Shows the scale-label button only while label printing for weighed products is enabled.
    ''' </summary>
    Private Sub chkEtiquetas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEtiquetas.CheckedChanged
        btnEtiquetaBascula.Visible = chkEtiquetas.Checked
    End Sub

    ''' <summary>
    ''' The schedule button for promotions is shown only while promotions are enabled.
    ''' </summary>
    Private Sub chkPromociones_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPromociones.CheckedChanged
        btnClock.Visible = chkPromociones.Checked
    End Sub

    ''' <summary>
    ''' Opens the promotion-hours form without a modal dialog, so a new instance appears on each
    ''' click.
    ''' </summary>
    Private Sub btnClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClock.Click
        Dim f As New frmHorasPromos
        f.Show()

    End Sub

    ''' <summary>
    ''' Opens the ticket configuration form as a separate window each time the button is clicked.
    ''' </summary>
    Private Sub btnConfTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfTicket.Click
        Dim f As New frmConfTicket
        f.Show()
    End Sub

    ''' <summary>
    ''' Selecting corte by cashier shows the opening and no-cut options. Deselecting it does not
    ''' hide them here.
    ''' </summary>
    Private Sub optCajero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCajero.CheckedChanged
        If optCajero.Checked = True Then
            chkApertura.Visible = True
            chkSinCorte.Visible = True
        End If
    End Sub

End Class
