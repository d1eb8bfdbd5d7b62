' Edits point-of-sale settings kept in Conf.ini and Ticket.ini in the application folder, reading
' them with ObtenerDatosIni and saving them with EscribirDatosIni. Load fills each control from
' the files, though a few come from shared globals such as GloCorteZTodas. As values are assigned,
' several CheckedChanged handlers show, hide or clear dependent controls, so the order of
' assignments in Load matters. The accept handler checks the printer, register number, credit
' format and withdrawal amount, then writes each setting back and refreshes the shared globals.
' The mail-on-cut checkbox, its address box and the printer-type combo instead save to Conf.ini as
' soon as they change.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Drawing.Printing


Public Class frmParametrosPOS2020
    ''' <summary>
    ''' Unsaved edits are discarded, but values already written by the mail-on-cut handlers and the
    ''' printer-type combo stay in Conf.ini.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A failed check shows a message, focuses the control at fault and leaves without the success
    ''' message or closing the form. Checks that come before the first write save nothing.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim sTouch As Boolean
        Dim sTactil As Boolean

        If cboImpresora.SelectedIndex = -1 Then
            Call Mensaje.Mensaje("No has especificado la impresora Default para envíar las Impresiones de Punto de Venta.", "", True, False, True)
            Call cboImpresora.Focus()
            Exit Sub
        End If

        ' Val returns 0 for blank or non-numeric text, and 0 compares equal to False. So "", "abc"
        ' or "0" all stop the save here, while "3" passes.
        If Val(Me.txtCaja.Texto) = False Then
            Mensaje.Mensaje("Debes especificar el número de caja.", "", True, False, True)
            Call Me.txtCaja.Enfoca()
            Exit Sub
        End If


        If chkFormatoCXC.Checked = True Then
            If txtFormatoCxC.Texto = "" Then
                Call Mensaje.Mensaje("Debes especificar el formato de impresión de la venta a crédito.", "", True, False, True)
                Call txtFormatoCxC.Enfoca()
            End If

            ' The browse dialog has CheckFileExists off, so this is where a typed or picked path
            ' that does not exist is rejected.
            If System.IO.File.Exists(txtFormatoCxC.Texto) = False Then
                Call Mensaje.Mensaje("La ruta del archivo de impresión de la venta a crédito no existe.", "", True, False, True)
                Call txtFormatoCxC.Enfoca()
                Exit Sub
            End If
        End If

        ' Writing starts here. If the withdrawal check further down fails, the keys written
        ' between here and that check are already saved.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "REDONDEO50", Me.chk50.Checked)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BARRAPOS", Me.chkBarraPOS.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", Me.chkCxCPOS.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMATOCXC", Me.chkFormatoCXC.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", Me.txtFormatoCxC.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MANTENERABIERTAS", Me.chkMantenerAbiertas.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ADICIONALESPOS", Me.chkAdicionales.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", Me.chkComision.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "APERTURA", Me.chkApertura.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", Me.chkAgrupar.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", Me.chkEtiquetas.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", Me.chkEtiquetas.Checked)

        ' PRECIOSCOBRADOR is stored under section DATOSPOS rather than DATOS, and Load reads it
        ' from the same section.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "PRECIOSCOBRADOR", Me.chkCobrador.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCORTE", Me.chkSinCorte.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", Me.chkCerrarVenta.Checked)


        ' With automatic withdrawals on, the alert amount must be positive, so 0 or a negative
        ' amount stops the save here.
        If Me.chkAutoretiros.Checked = True Then
            If Me.txtMonto.Valor <= 0 Then
                Mensaje.Mensaje("No has especificado el monto de aviso de los retiros.", "", True, False, True)
                Call Me.txtMonto.Enfoca()
                Exit Sub
            End If
        End If

        'escribir datos

        Dim strConfig As String

        ' COLUMNAS and RENGLONES are written from the text boxes whether or not PanelTouch is
        ' shown.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", txtColumnas.Text)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", txtRenglones.Text)

        ' The ticket keys for deleting, editing, cancelling and returns go to a separate
        ' Ticket.ini in the same folder.
        strConfig = AppPath()
        strConfig = strConfig & "\Ticket.ini"

        EscribirDatosIni(strConfig, "DATOS", "ELIMINAR", txtEliminar.Text)
        EscribirDatosIni(strConfig, "DATOS", "EDITAR", Me.txtEditar.Text)
        EscribirDatosIni(strConfig, "DATOS", "CANCELAR", Me.txtCancelar.Text)
        EscribirDatosIni(strConfig, "DATOS", "DEVOLUCIONES", Me.txtDevoluciones.Text)

        ' Index 0 maps to 40 characters and index 1 to 30. With no selection, CARACTERES is left
        ' as it was; the combo's own handler writes the same mapping as soon as the selection
        ' changes.
        If cboTipoImpresora.SelectedIndex = 0 Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "40")
        ElseIf cboTipoImpresora.SelectedIndex = 1 Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "30")
        End If


        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", Me.txtCaja.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTETODAS", Me.chkCorteZ.Checked)
        sTactil = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)
        sTouch = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", chkBascula.Checked)

        ' ComboPorts is visible only while chkBascula is checked. Unchecking the scale therefore
        ' leaves the previously stored PUERTO in place.
        If ComboPorts.Visible = True Then
            Call EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", ComboPorts.Text)
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", chkCredito.Checked)

        ' Shared globals are updated along with the file, so the rest of the program sees the new
        ' values. Load reads chkCorteZ, chkCorteCiego and chkFormasPago back from these globals,
        ' not from Conf.ini.
        GloCorteZTodas = chkCorteZ.Checked
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", chkCorteCiego.Checked)

        GloCorteCiego = chkCorteCiego.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", optActivos.Checked)
        GloActivos = optActivos.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", optPagados.Checked)
        GloPagados = optPagados.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMASPAGO", chkFormasPago.Checked)
        GloFormasPago = chkFormasPago.Checked


        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", Me.chkPromociones.Checked)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "OBLIGACLIENTE", Me.chkCliente.Checked)


        If Me.cboImpresora.SelectedIndex >= 0 Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", Me.cboImpresora.Text)
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", chkAutoConversiones.Checked)

        ' CORTEXDIA and CORTEXCAJERO are written as a complementary pair, and the globals follow.
        ' If neither option is checked, neither the keys nor the globals change.
        If Me.optDia.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", True)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", False)
            GloCortexDia = True
            GloCortexCajero = False
        ElseIf Me.optCajero.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", False)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", True)
            GloCortexDia = False
            GloCortexCajero = True
        End If

        ' These three strings are the values Load compares TIPOCAJA against to select the same
        ' option again.
        If Me.optVentas.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        ElseIf Me.optVentaCobro.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        ElseIf Me.optCobro.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "COBROS")
        End If

        If Me.radConsecutivo.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", True)
        ElseIf Me.radReiniciar.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", False)
        End If

        ' PREGUNTAR, NOIMPRIMIR and SIEMPRE are written so that exactly one of them is True for
        ' whichever print option is checked.
        If optPreguntar.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", True)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", False)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", False)
        ElseIf optSiempre.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", False)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", False)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", True)
        ElseIf optNoImprimir.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", False)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", True)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", False)
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", chkTA.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", chkAbiertas.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", chkTallasColores.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", chkAbajo.Checked)
        ' Large text stores font size 30 with row height 60; otherwise 15 with 40. Load treats any
        ' TFUENTE other than 15 as large, so 30 checks chkGrande.
        If chkGrande.Checked = False Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 40)

        ElseIf chkGrande.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 30)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 60)
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSCLOUD", chkCloud.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIPLESPOS", chkMultiples.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", Me.chkAutoretiros.Checked)
        ' The amount is written even when automatic withdrawals are off. Load reads it back only
        ' when AUTORETIRO is true.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", Me.txtMonto.Valor)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", Me.chkPrecio.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", Me.chkCascada.Checked)

        ' These four flags, like PRECIOSCOBRADOR, belong to section DATOSPOS.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "TOTALESXLINEA", Me.chkTotalesLinea.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "AGRUPARNOTA", Me.chkAgruparNota.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARFACTURADOS", Me.chkFacturas.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARCANCELADAS", Me.chkCanceladas.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BLOQUEARMAS", Me.chkBloqMas.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BLOQUEARF4", Me.chkBloqF4.Checked)


        Call Mensaje.Mensaje("Configuración realizada con éxito.", "", True, False, True)

        Me.Close()
    End Sub
    ''' <summary>
    ''' Walks the items in order and selects the first one equal to Buscar. With no match, the
    ''' current selection is left unchanged. For example, a saved printer that is no longer
    ''' installed leaves cboImpresora unselected, and the accept handler will then ask for one.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim I As Integer
        For I = 0 To objCombo.Items.Count - 1 Step 1
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' Setting Checked or SelectedIndex fires the matching change handler whenever the value
    ''' actually changes. So several assignments below also toggle visibility, clear other controls
    ''' or write to Conf.ini.
    ''' </summary>
    Private Sub frmParametrosPOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        Dim h As Boolean
        Dim f As Boolean
        Dim TOUCHF As Boolean
        Dim puerto As String
        Dim tFuente As Integer
        Dim strPrinter As String
        Dim nConf As Boolean
        Dim pos2024 As Boolean


        chkBloqMas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BLOQUEARMAS", False)
        chkBloqF4.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BLOQUEARF4", False)

        ' The mail configuration button appears only when Conf.ini has CORREO set.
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
        ' The cut options and forms-of-payment flag come from shared globals here, not from the
        ' file.
        chkCorteZ.Checked = GloCorteZTodas
        chkAutoConversiones.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", False)
        chkCorteCiego.Checked = GloCorteCiego

        ' The mail-on-cut controls are shown only when CORTE2020 is set. The checkbox's current
        ' state is passed as the fallback for CORREOCORTE, and a change fires
        ' chkCorreos_CheckedChanged, which writes CORREOCORTE straight back.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTE2020", False) = True Then
            chkCorreos.Visible = True
            chkCorreos.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORREOCORTE", chkCorreos.Checked)
            txtEnviarA.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
        End If

        ' btnImpresoras, which opens the printer configuration form, depends on the same COMANDA2
        ' flag that later helps decide whether PanelTouch appears.
        btnImpresoras.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA2", False)
        ' Checking chkBascula here runs its handler, which fills ComboPorts with the serial ports.
        ' That has to happen before the port lookup below, or BuscaEnCombo would find no items to
        ' match.
        chkBascula.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        chk50.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REDONDEO50", False)

        chkMultiples.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIPLESPOS", False)

        chkTallasColores.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        chkAgrupar.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", False)
        chkEtiquetas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", False)

        chkCerrarVenta.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", False)
        chkSinCorte.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCORTE", False)
        chkCxCPOS.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        ' Checking chkFormatoCXC shows txtFormatoCxC through its handler; the stored path is
        ' loaded either way.
        chkFormatoCXC.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMATOCXC", False)

        txtFormatoCxC.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")

        If chkBascula.Checked Then
            puerto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")
            Call BuscaEnCombo(Me.ComboPorts, puerto)
        End If

        chkFormasPago.Checked = GloFormasPago

        tFuente = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15)

        ' Only the exact value 15 means normal size; 30, or anything else, checks chkGrande.
        If tFuente = 15 Then
            chkGrande.Checked = False
        Else
            chkGrande.Checked = True
        End If

        ' GloActivos and GloPagados are refreshed from the file here, unlike the cut globals, and
        ' then drive the two options.
        GloActivos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        GloPagados = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        optActivos.Checked = GloActivos
        optPagados.Checked = GloPagados

        ' chkCredito is loaded before the register type on purpose. Selecting Ventas or Cobros
        ' below disables and clears it through their handlers, so with TIPOCAJA set to VENTAS a
        ' stored CREDITOPOS of true still shows unchecked.
        chkCredito.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)

        ' TIPOCAJA falls back to VENTASCOBRO. A stored value matching none of the three strings
        ' selects no option.
        TIPOCAJA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        ' A stored CONSECUTIVO of true selects keep-numbering; false selects restart.
        h = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", True)
        If h = True Then
            Me.radConsecutivo.Checked = True
        ElseIf h = False Then
            Me.radReiniciar.Checked = True
        End If

        strPrinter = ObtenerDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TEXTO")

        If TIPOCAJA = "VENTAS" Then
            Me.optVentas.Checked = True
        ElseIf TIPOCAJA = "VENTASCOBRO" Then
            Me.optVentaCobro.Checked = True
        ElseIf TIPOCAJA = "COBROS" Then
            Me.optCobro.Checked = True
        End If

        ' Every installed printer is listed by name, so the saved POS printer can be matched by
        ' exact text.
        For I = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            Dim strPrint As String

            strPrint = Printing.PrinterSettings.InstalledPrinters.Item(I)

            cboImpresora.Items.Add(strPrint)
        Next I

        Dim strPOSPrinter As String

        strPOSPrinter = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        ' If no POS printer is saved, the first installed printer is preselected. If none are
        ' installed, the combo stays empty and the accept handler blocks saving.
        If Len(strPOSPrinter) > 0 Then
            Call BuscaEnCombo(cboImpresora, strPOSPrinter)
        ElseIf cboImpresora.Items.Count > 0 Then
            cboImpresora.SelectedIndex = 0
        End If

        Dim strConfig As String

        strConfig = AppPath()
        strConfig = strConfig & "\Ticket.ini"

        txtEliminar.Text = ObtenerDatosIni(strConfig, "DATOS", "ELIMINAR", "")
        txtEditar.Text = ObtenerDatosIni(strConfig, "DATOS", "EDITAR", "")
        txtCancelar.Text = ObtenerDatosIni(strConfig, "DATOS", "CANCELAR", "")
        txtDevoluciones.Text = ObtenerDatosIni(strConfig, "DATOS", "DEVOLUCIONES", "")

        ' Checking optDia fires its handler, which unchecks and hides chkApertura and chkSinCorte,
        ' overriding the values loaded above. Checking optCajero only makes them visible again.
        optDia.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", False)
        optCajero.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", True)

        chkPromociones.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False)

        ' The combo's index follows the stored characters: "40" gives 0 and "30" gives 1. The
        ' resulting SelectedIndexChanged writes the same value back to Conf.ini; any other value
        ' leaves the combo unselected.
        txtCaracteres.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "40")

        If txtCaracteres.Texto = "40" Then
            cboTipoImpresora.SelectedIndex = 0
        ElseIf txtCaracteres.Texto = "30" Then
            cboTipoImpresora.SelectedIndex = 1
        End If

        ' The column and row settings are shown and loaded only when one of TOUCH2018, COMANDA2 or
        ' POS2024 is set, with 8 as the fallback for each.
        TOUCHF = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH2018", False)
        f = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA2", False)
        pos2024 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POS2024", False)

        If TOUCHF = True Or f = True Or pos2024 = True Then
            Me.PanelTouch.Visible = True
            Me.txtColumnas.Text = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
            Me.txtRenglones.Text = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 8)
        End If

        ' The cloud option's visibility comes from Cloud.ini, but its checked state comes from
        ' Conf.ini.
        nConf = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOEXIST", False)
        Me.chkCloud.Visible = nConf


        Me.chkCloud.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSCLOUD", False)

        ' Checking chkAutoretiros shows txtMonto and btnMontos through its handler before the
        ' amount is loaded.
        Me.chkAutoretiros.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", False)

        If Me.chkAutoretiros.Checked = True Then
            Me.txtMonto.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", 0)
        End If

    End Sub

    Private Sub chkTA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTA.CheckedChanged
        Me.btnTA.Visible = Me.chkTA.Visible
    End Sub

    ''' <summary>
    ''' Runs ConfiguraTA.exe from the application folder. Window style 2 starts it minimized with
    ''' focus, and the form does not wait for it to finish.
    ''' </summary>
    Private Sub btnTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTA.Click
        Dim strTA As String
        strTA = AppPath() & "\ConfiguraTA.exe"
        Call Shell(strTA, 2)
    End Sub

    Private Sub radGenerica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub radTermica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Ports are read only when the scale is turned on, and the list is rebuilt each time the box
    ''' is checked again.
    ''' </summary>
    Private Sub chkBascula_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBascula.CheckedChanged
        lblPuerto.Visible = chkBascula.Checked
        ComboPorts.Visible = chkBascula.Checked
        If chkBascula.Checked Then
            GetSerialPortNames()
        End If
    End Sub

    ''' <summary>
    ''' Clears the list first, so checking the scale repeatedly does not duplicate entries. Any
    ''' exception, such as one from an empty port name, is swallowed and leaves the ports added so
    ''' far.
    ''' </summary>
    Public Sub GetSerialPortNames()
        Dim sPort As String

        Try
            ComboPorts.Items.Clear()
            For Each sPort In My.Computer.Ports.SerialPortNames
                ' Trim out the trailing character if it is not a number
                Dim Pos As Integer = sPort.Length
                ' A name ending in a digit is kept as is. Otherwise its last character is dropped;
                ' for example "COM3x" becomes "COM3".
                If sPort(Pos - 1) >= "0" And _
                    sPort(Pos - 1) <= "9" Then
                    ComboPorts.Items.Add(sPort)
                Else
                    Dim sPort2 As String
                    sPort2 = sPort.Substring(0, Pos - 1)
                    ComboPorts.Items.Add(sPort2)
                End If
            Next
            ' The first port becomes the text shown. Load then replaces it through BuscaEnCombo
            ' when the stored port is found.
            If ComboPorts.Items.Count >= 1 Then
                ComboPorts.Text = ComboPorts.Items(0)
            Else
                ComboPorts.Text = ""
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Credit sales can be enabled only for the sales-and-collection register type. The other two
    ''' types disable the box and clear it.
    ''' </summary>
    Private Sub optVentaCobro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVentaCobro.CheckedChanged
        chkCredito.Enabled = True
    End Sub

    Private Sub optVentas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVentas.CheckedChanged
        chkCredito.Enabled = False
        chkCredito.Checked = False
    End Sub

    Private Sub optCobro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCobro.CheckedChanged
        chkCredito.Enabled = False
        chkCredito.Checked = False
    End Sub

    ''' <summary>
    ''' The amount box and the amounts button are visible only while automatic withdrawals are on,
    ''' matching the check in the accept handler.
    ''' </summary>
    Private Sub chkAutoretiros_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoretiros.CheckedChanged
        txtMonto.Visible = chkAutoretiros.Checked
        btnMontos.Visible = chkAutoretiros.Checked
    End Sub

    ''' <summary>
    ''' Opens modelessly, so this form stays usable meanwhile.
    ''' </summary>
    Private Sub btnMontos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMontos.Click
        Dim f As New frmNominales
        f.Show()
    End Sub

    Private Sub btnEtiquetaBascula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetaBascula.Click
        Dim f As New frmEtiquetaBascula
        f.Show()
    End Sub

    Private Sub chkEtiquetas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEtiquetas.CheckedChanged
        btnEtiquetaBascula.Visible = chkEtiquetas.Checked
    End Sub

    Private Sub chkEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEtiquetas.Click

    End Sub

    Private Sub chkPromociones_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPromociones.CheckedChanged
        btnClock.Visible = chkPromociones.Checked
    End Sub

    Private Sub btnClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClock.Click
        Dim f As New frmHorasPromos
        f.Show()
    End Sub

    Private Sub btnConfTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfTicket.Click
        Dim T As New frmTicket
        T.Show()
    End Sub

    ''' <summary>
    ''' Makes the opening and no-cut options visible again but keeps their current checked state.
    ''' </summary>
    Private Sub optCajero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCajero.CheckedChanged
        If optCajero.Checked = True Then
            chkApertura.Visible = True
            chkSinCorte.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Cutting by day does not use these two options, so they are cleared as well as hidden and
    ''' will be saved as False.
    ''' </summary>
    Private Sub optDia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDia.CheckedChanged
        If optDia.Checked = True Then
            chkApertura.Checked = False
            chkApertura.Visible = False

            chkSinCorte.Checked = False
            chkSinCorte.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Browses for a Crystal Reports .rpt file to use as the credit-sale print format.
    ''' </summary>
    Private Sub txtCrédito_btnClick() Handles txtFormatoCxC.btnClick
        Dim Db As New OpenFileDialog

        Db.Filter = "Formato de crystal reports (*.rpt)|*.rpt"
        Db.Multiselect = False
        ' CheckFileExists is off, so a typed name is accepted here and only checked for existence
        ' when saving.
        Db.CheckFileExists = False
        Db.Title = "Selección del formato"
        Db.ShowDialog()

        Dim strFile As String

        ' A cancelled dialog leaves FileName empty, so the current path is kept.
        If Db.FileName <> "" Then

            strFile = Db.FileName
            Me.txtFormatoCxC.Texto = strFile
        End If
    End Sub

    Private Sub chkFormatoCXC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFormatoCXC.CheckedChanged
        txtFormatoCxC.Visible = chkFormatoCXC.Checked
    End Sub

    Private Sub btnConfCorreo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfCorreo.Click
        Dim f As New frmCorreo
        f.Show()
    End Sub

    ''' <summary>
    ''' Saves straight to Conf.ini without waiting for the accept button. Unchecking also clears the
    ''' stored ENVIARA address.
    ''' </summary>
    Private Sub chkCorreos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorreos.CheckedChanged
        If chkCorreos.Checked = True Then
            txtEnviarA.Visible = True
        Else
            txtEnviarA.Visible = False
            EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORREOCORTE", chkCorreos.Checked)
    End Sub

    Private Sub txtEnviarA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEnviarA.Load

    End Sub

    ''' <summary>
    ''' The address is saved each time the box loses focus, independently of the accept handler.
    ''' </summary>
    Private Sub txtEnviarA_txtLostFocus() Handles txtEnviarA.txtLostFocus
        Call EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", txtEnviarA.Texto)
    End Sub

    ''' <summary>
    ''' Opens modally, unlike the other configuration forms, so this form waits until it closes.
    ''' </summary>
    Private Sub btnImpresoras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpresoras.Click
        Dim f As New frmConfImpresoras
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes CARACTERES immediately, including when Load sets the index. The accept handler
    ''' repeats the same mapping.
    ''' </summary>
    Private Sub cboTipoImpresora_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTipoImpresora.SelectedIndexChanged

        If cboTipoImpresora.SelectedIndex = 0 Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "40")
        ElseIf cboTipoImpresora.SelectedIndex = 1 Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "30")
        End If

    End Sub
End Class
