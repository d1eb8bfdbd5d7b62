' Validates and saves the point-of-sale settings dialog when the accept button is pressed. The
' click handler checks in a fixed order the default printer, every visible ticket format path, the
' register number and the credit-sale format. It stops at the first failure, shows a message and
' focuses the field at fault. It then writes the options to Conf.ini and the ticket keys and
' format paths to Ticket.ini, both under AppPath(), copies several choices into Glo globals for
' the running session, confirms and closes the form. BuscaEnCombo is a separate helper that
' selects a combo item by exact value.
Imports System.IO
Partial Public Class frmParametrosPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check below ends the handler with Exit Sub, so nothing is written until the printer,
    ''' format, register and credit-format checks have all passed. The checks run top to bottom, so
    ''' the user is sent to the first field at fault, not to all of them at once.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'verificamos que las impresoras no contengan vacios
        Dim VConsecutivo As Boolean
        Dim Rutapos As String
        Dim TBascula As Boolean

        ' SelectedIndex is -1 when no printer is chosen, whether the list is empty or the user
        ' skipped it.
        If Me.cboImpresora.SelectedIndex = -1 Then
            Mensaje.Mensaje("No has especificado la impresora Default para envíar las Impresiones de Punto de Venta.", "", True, False, True)
            Me.cboImpresora.Focus()
            Exit Sub
        End If

        ' Format slots are checked only while their textbox is visible, so hidden slots may stay
        ' empty. Each visible slot gets two checks: one that text was entered, then one that the
        ' file exists.
        If Me.txtFormato1.Visible And Len(Me.txtFormato1.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato1.Enfoca()
            Exit Sub
        End If

        ' And does not short-circuit, so File.Exists is still called for hidden slots, but its
        ' result only matters when Visible is True. File.Exists returns False rather than throwing
        ' for an empty or malformed path.
        If Me.txtFormato1.Visible And Not File.Exists(Me.txtFormato1.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", False, False, True)
            Me.txtFormato1.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato2.Visible And Len(Me.txtFormato2.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato2.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato2.Visible And Not File.Exists(Me.txtFormato2.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            Me.txtFormato2.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato3.Visible And Len(Me.txtFormato3.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato3.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato3.Visible And Not File.Exists(Me.txtFormato3.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            Me.txtFormato3.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato4.Visible And Len(Me.txtFormato4.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato4.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato4.Visible And Not File.Exists(Me.txtFormato4.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            Me.txtFormato4.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato5.Visible And Len(Me.txtFormato5.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato5.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato5.Visible And Not File.Exists(Me.txtFormato5.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            Me.txtFormato5.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato6.Visible And Len(Me.txtFormato6.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato6.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato6.Visible And Not File.Exists(Me.txtFormato6.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            Me.txtFormato6.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato7.Visible And Len(Me.txtFormato7.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato7.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato7.Visible And Not File.Exists(Me.txtFormato7.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            Me.txtFormato7.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato8.Visible And Len(Me.txtFormato8.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            Me.txtFormato8.Enfoca()
            Exit Sub
        End If

        If Me.txtFormato8.Visible And Not File.Exists(Me.txtFormato8.Texto) Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            Me.txtFormato8.Enfoca()
            Exit Sub
        End If

        ' Val reads leading digits only, so "abc" gives 0 and is rejected, while "3a" gives 3 and
        ' passes. A register number of 0 is also refused.
        If Val(txtCaja.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el número de caja.", "", True, False, True)
            Me.txtCaja.Enfoca()
            Exit Sub
        End If

        ' The credit-sale format is only required when its checkbox is ticked. The path is still
        ' saved below in either case.
        If Me.chkFormatoCXC.Checked = True Then

            If Me.txtFormatoCxC.Texto = "" Then
                Mensaje.Mensaje("Debes especificar el formato de impresión de la venta a crédito.", "", True, False, True)
                Me.txtFormatoCxC.Enfoca()
                Exit Sub
            End If

            ' The path has to point at an existing file. A folder path makes File.Exists return
            ' False and is rejected here.
            If Not File.Exists(Me.txtFormatoCxC.Texto) Then
                Mensaje.Mensaje("La ruta del archivo de impresión de la venta a crédito no existe.", "", True, False, True)
                Me.txtFormatoCxC.Enfoca()
                Exit Sub
            End If
        End If

        'Guardamos los datos
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BARRAPOS", CStr(Me.chkBarraPOS.Checked))
        ' Booleans are stored through CStr, so they become the text "True" or "False" in the DATOS
        ' section of Conf.ini.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", CStr(Me.chkCxCPOS.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMATOCXC", CStr(Me.chkFormatoCXC.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", Me.txtFormatoCxC.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MANTENERABIERTAS", CStr(Me.chkMantenerAbiertas.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ADICIONALESPOS", CStr(Me.chkAdicionales.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", CStr(Me.chkComision.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "APERTURA", CStr(Me.chkApertura.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", CStr(Me.chkAgrupar.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", CStr(Me.chkEtiquetas.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", CStr(Me.chkEtiquetas.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "PRECIOSCOBRADOR", CStr(Me.chkCobrador.Checked))

        'chkSinCorte
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCORTE", CStr(Me.chkSinCorte.Checked))

        'chkCerrarVenta
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", CStr(Me.chkCerrarVenta.Checked))

        ' A register-withdrawal amount is only required when automatic withdrawals are on, and it
        ' must be greater than zero. With the option off, any amount, including 0, is saved as
        ' entered.
        If Me.chkAutoretiros.Checked Then
            If Me.txtMonto.Valor <= 0 Then
                Mensaje.Mensaje("No has especificado el monto de aviso de los retiros.", "", True, False, True)
                Me.txtMonto.Enfoca()
                Exit Sub
            End If
        End If

        ' Ticket.ini sits next to Conf.ini under the same AppPath() folder.
        Rutapos = AppPath()
        Rutapos &= "\Ticket.ini"

        ' These four values come from the plain Text property of their boxes, not Texto, and are
        ' stored as typed.
        EscribirDatosIni(Rutapos, "DATOS", "ELIMINAR", Me.txtEliminar.Text)
        EscribirDatosIni(Rutapos, "DATOS", "EDITAR", Me.txtEditar.Text)
        EscribirDatosIni(Rutapos, "DATOS", "CANCELAR", Me.txtCancelar.Text)
        EscribirDatosIni(Rutapos, "DATOS", "DEVOLUCIONES", Me.txtDevoluciones.Text)

        ' Each ticket slot writes its format path under the TICKET key held in the matching
        ' label's Tag. A slot whose label has an empty Tag is not saved, so its old value in
        ' Ticket.ini stays.
        If Len(lblNota1.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota1.Tag), Me.txtFormato1.Texto)
        If Len(lblNota2.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota2.Tag), Me.txtFormato2.Texto)
        If Len(lblNota3.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota3.Tag), Me.txtFormato3.Texto)
        If Len(lblNota4.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota4.Tag), Me.txtFormato4.Texto)
        If Len(lblNota5.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota5.Tag), Me.txtFormato5.Texto)
        If Len(lblNota6.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota6.Tag), Me.txtFormato6.Texto)
        If Len(lblNota7.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota7.Tag), Me.txtFormato7.Texto)
        If Len(lblNota8.Tag) > 0 Then EscribirDatosIni(Rutapos, "TICKET", CStr(lblNota8.Tag), Me.txtFormato8.Texto)
        ' The character count is only written while its box is shown, so a hidden box leaves the
        ' stored value as it was.
        If Me.txtCaracteres.Visible = True Then EscribirDatosIni(Rutapos, "TICKET", "CARACTERES", Me.txtCaracteres.Texto)
        ' If neither printer-type option is checked, TIPO is not rewritten and keeps its previous
        ' value.
        If Me.radGenerica.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TEXTO")
        ElseIf Me.radTermica.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TERMICA")
        End If

        ' The register number is saved as the raw text, so "3a" is stored as "3a" even though the
        ' check above read it as 3.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", Me.txtCaja.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTETODAS", CStr(Me.chkCorteZ.Checked))

        ' Both flags are read with a default of "False". CBool throws InvalidCastException if the
        ' stored text is not a valid Boolean or number.
        TBascula = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", CStr(False)))
        VConsecutivo = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", CStr(False)))

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", CStr(Me.chkBascula.Checked))
        ' PUERTO is only written while the port list is visible. ComboPorts.Text can also be text
        ' the user typed that is not in the list.
        If ComboPorts.Visible = True Then EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", ComboPorts.Text)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", CStr(Me.chkCredito.Checked))

        ' Each Glo assignment mirrors the value just written, so the current session uses the new
        ' setting without reading Conf.ini again.
        GloCorteZTodas = Me.chkCorteZ.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", CStr(Me.chkCorteCiego.Checked))

        GloCorteCiego = Me.chkCorteCiego.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", CStr(Me.optActivos.Checked))

        GloActivos = Me.optActivos.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", CStr(Me.optPagados.Checked))

        GloPagados = Me.optPagados.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMASPAGO", CStr(Me.chkFormasPago.Checked))

        GloFormasPago = Me.chkFormasPago.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", CStr(Me.chkPromociones.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "OBLIGACLIENTE", CStr(Me.chkCliente.Checked))
        ' This repeats the SelectedIndex test from the start of the handler, which has already
        ' ensured a printer is selected.
        If Me.cboImpresora.SelectedIndex >= 0 Then EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", Me.cboImpresora.Text)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", CStr(Me.chkAutoConversiones.Checked))

        ' The day and cashier flags are always written as a pair with opposite values, and the
        ' matching globals are set the same way. If neither option is checked, both keys and both
        ' globals keep their old values.
        If Me.optDia.Checked Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", CStr(True))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", CStr(False))
            GloCortexDia = True
            GloCortexCajero = False
        ElseIf Me.optCajero.Checked Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", CStr(False))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", CStr(True))
            GloCortexDia = False
            GloCortexCajero = True
        End If

        ' TIPOCAJA holds one of three words: VENTAS, VENTASCOBRO or COBROS. It is not rewritten
        ' when no option is checked.
        If Me.optVentas.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        ElseIf Me.optVentaCobro.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        ElseIf Me.optCobro.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "COBROS")
        End If

        ' CONSECUTIVO is True for continuous numbering and False for the restart option. It is
        ' untouched if neither is checked.
        If radConsecutivo.Checked = True Then

            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", CStr(True))

        ElseIf Me.radReiniciar.Checked = True Then

            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", CStr(False))

        End If

        ' Exactly one of PREGUNTAR, SIEMPRE and NOIMPRIMIR is written as True and the other two as
        ' False. This keeps the three keys consistent as a single choice.
        If optPreguntar.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", CStr(True))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", CStr(False))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", CStr(False))
        ElseIf optSiempre.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", CStr(False))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", CStr(False))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", CStr(True))
        ElseIf optNoImprimir.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", CStr(False))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", CStr(True))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", CStr(False))
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", CStr(Me.chkTA.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", CStr(Me.chkAbiertas.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", CStr(Me.chkTallasColores.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", CStr(Me.chkAbajo.Checked))

        ' The size checkbox picks a font and row-height pair. Unchecked gives 15 and 40, checked
        ' gives 30 and 60, always written together.
        If Me.chkGrande.Checked = False Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", CStr(15))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", CStr(40))
        ElseIf Me.chkGrande.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", CStr(30))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", CStr(60))
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSCLOUD", CStr(Me.chkCloud.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIPLESPOS", CStr(Me.chkMultiples.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", CStr(Me.chkAutoretiros.Checked))
        ' The amount is saved even when automatic withdrawals are off. In that case it can be zero
        ' or negative, since the check above is skipped.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", CStr(txtMonto.Valor))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", CStr(chkPrecio.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", CStr(chkCascada.Checked))

        'ESCRITURA DE TOTALES X LINEA Y AGRUPAR NOTA
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "TOTALESXLINEA", CStr(chkTotalesLinea.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "AGRUPARNOTA", CStr(chkAgruparNota.Checked))

        'Mostrar Facturados y cancelados
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARFACTURADOS", CStr(chkFacturas.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARCANCELADAS", CStr(chkCanceladas.Checked))

        ' The form only closes after every write has been issued. A failed check earlier leaves it
        ' open with the focus on the field at fault.
        Mensaje.Mensaje("Configuración realizada con éxito.", "", True, False, True)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Compares the search text with each item in order and selects the first exact match. If
    ''' nothing matches, or the list is empty, the current selection is left unchanged.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim iCont As Integer = 0
        For iCont = 0 To objCombo.Items.Count - 1
            ' Items are Objects, so the = comparison uses Visual Basic late-bound rules and
            ' expects string items. Exit For stops at the first match, so later duplicates are
            ' never selected.
            If Buscar = objCombo.Items(iCont) Then
                objCombo.SelectedIndex = iCont
                Exit For
            End If
        Next
    End Sub

End Class
