' Validates the point-of-sale settings entered on this form and saves them to two INI files beside
' the application: Conf.ini for general, printer, cash-register and scale options, and Ticket.ini
' for ticket print formats and edit/delete values. The accept handler runs its checks top to
' bottom and returns at the first failure, focusing the offending control after a message. A small
' helper selects a combo item by matching its text. A few settings are also copied into shared Glo
' variables so the running session picks them up without rereading Conf.ini.
Imports System.IO.Ports
Imports clsPOS.modPOS

Partial Public Class frmParametrosPOS2019
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check stops the method with Exit Sub, so the first invalid control wins and the writes
    ''' further down are skipped. When the checks pass, the form shows a success message and closes
    ''' itself.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim Fichero As String


        ' SelectedIndex is -1 when no printer is chosen. This check runs first, so a missing
        ' printer is reported before any format path.
        If cboImpresora.SelectedIndex = -1 Then
            Mensaje.Mensaje("No has especificado la impresora Default para envíar las Impresiones de Punto de Venta.", "", True, False, True)
            cboImpresora.Focus()

            Exit Sub
        End If

        ' Eight identical blocks check the ticket format boxes, and only boxes currently visible
        ' are validated. An empty box is reported first. Otherwise the file must exist: a visible
        ' box holding C:\fmt\t.txt with no such file takes the ElseIf branch. `And` evaluates both
        ' sides, but a hidden box makes the whole condition False regardless of its text.
        If txtFormato1.Visible = True And Len(txtFormato1.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato1.Enfoca()
            Exit Sub
        ElseIf txtFormato1.Visible = True And System.IO.File.Exists(txtFormato1.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", False, False, True)
            txtFormato1.Enfoca()
            Exit Sub
        End If

        If txtFormato2.Visible = True And Len(txtFormato2.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato2.Enfoca()
            Exit Sub
        ElseIf txtFormato2.Visible = True And System.IO.File.Exists(txtFormato2.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            txtFormato2.Enfoca()
            Exit Sub
        End If

        If txtFormato3.Visible = True And Len(txtFormato3.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato3.Enfoca()
            Exit Sub
        ElseIf txtFormato3.Visible = True And System.IO.File.Exists(txtFormato3.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            txtFormato3.Enfoca()
            Exit Sub
        End If

        If txtFormato4.Visible = True And Len(txtFormato4.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato4.Enfoca()
            Exit Sub
        ElseIf txtFormato4.Visible = True And System.IO.File.Exists(txtFormato4.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            txtFormato4.Enfoca()
            Exit Sub
        End If

        If txtFormato5.Visible = True And Len(txtFormato5.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato5.Enfoca()
            Exit Sub
        ElseIf txtFormato5.Visible = True And System.IO.File.Exists(txtFormato5.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            txtFormato5.Enfoca()
            Exit Sub
        End If

        If txtFormato6.Visible = True And Len(txtFormato6.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato6.Enfoca()
            Exit Sub
        ElseIf txtFormato6.Visible = True And System.IO.File.Exists(txtFormato6.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            txtFormato6.Enfoca()
            Exit Sub
        End If

        If txtFormato7.Visible = True And Len(txtFormato7.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato7.Enfoca()
            Exit Sub
        ElseIf txtFormato7.Visible = True And System.IO.File.Exists(txtFormato7.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            txtFormato7.Enfoca()
            Exit Sub
        End If

        If txtFormato8.Visible = True And Len(txtFormato8.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la ruta del archivo del formato de Impresión de Ticket.", "", True, False, True)
            txtFormato8.Enfoca()
            Exit Sub
        ElseIf txtFormato8.Visible = True And System.IO.File.Exists(txtFormato8.Texto) = False Then
            Mensaje.Mensaje("La ruta del archivo de impresión de ticket no existe.", "", True, False, True)
            txtFormato8.Enfoca()
            Exit Sub
        End If

        ' Val reads leading digits, so "3" and "3a" both give 3 and pass. An empty box, "0" or
        ' "abc" all give 0 and are rejected.
        If Val(txtCaja.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el número de caja.", "", True, False, True)
            txtCaja.Enfoca()

            Exit Sub
        End If

        ' The credit-sale format path is only checked when its checkbox is on. When unchecked,
        ' whatever path is in the box is still written to RUTAFORMATOCXC below.
        If chkFormatoCXC.Checked = True Then
            If txtFormatoCxC.Texto = "" Then
                Mensaje.Mensaje("Debes especificar el formato de impresión de la venta a crédito.", "", True, False, True)
                txtFormatoCxC.Enfoca()
            End If

            ' A path that does not exist on disk stops the save here.
            If System.IO.File.Exists(txtFormatoCxC.Texto) = False Then
                Mensaje.Mensaje("La ruta del archivo de impresión de la venta a crédito no existe.", "", True, False, True)
                txtFormatoCxC.Enfoca()
                Exit Sub
            End If

        End If


        ' From here on the method writes to Conf.ini. Checked states are passed straight to
        ' EscribirDatosIni under keys of the DATOS section.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BARRAPOS", chkBarraPOS.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", chkCxCPOS.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMATOCXC", chkFormatoCXC.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", txtFormatoCxC.Texto)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MANTENERABIERTAS", chkMantenerAbiertas.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ADICIONALESPOS", chkAdicionales.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", chkComision.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "APERTURA", chkApertura.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", chkAgrupar.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCORTE", chkSinCorte.Checked)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", chkCerrarVenta.Checked)
        ' The withdrawal warning amount must be positive, but only when automatic withdrawals are
        ' enabled.
        If chkAutoretiros.Checked = True Then
            If txtMonto.Valor <= 0 Then
                Mensaje.Mensaje("No has especificado el monto de aviso de los retiros.", "", True, False, True)
                txtMonto.Enfoca()
                Exit Sub
            End If
        End If
        ' The scale-label option is the one setting here stored under the BASCULA section rather
        ' than DATOS.
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", chkEtiquetas.Checked)

        ' Ticket.ini is a separate file in the same application folder. It receives the delete and
        ' edit values and the per-format ticket paths.
        Fichero = AppPath()
        Fichero = Fichero & "\Ticket.ini"
        EscribirDatosIni(Fichero, "DATOS", "ELIMINAR", txtEliminar.Text)
        EscribirDatosIni(Fichero, "DATOS", "EDITAR", txtEditar.Text)

        ' Each label's Tag supplies the key name under TICKET for the matching format box. A label
        ' with no Tag has length 0, so its path is not written even if the box holds text.
        If Len(lblNota1.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota1.Tag, txtFormato1.Texto)
        If Len(lblNota2.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota2.Tag, txtFormato2.Texto)
        If Len(lblNota3.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota3.Tag, txtFormato3.Texto)
        If Len(lblNota4.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota4.Tag, txtFormato4.Texto)
        If Len(lblNota5.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota5.Tag, txtFormato5.Texto)
        If Len(lblNota6.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota6.Tag, txtFormato6.Texto)
        If Len(lblNota7.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota7.Tag, txtFormato7.Texto)
        If Len(lblNota8.Tag) > 0 Then EscribirDatosIni(Fichero, "TICKET", lblNota8.Tag, txtFormato8.Texto)

        ' The character count is saved only when its box is shown, so a hidden box leaves the
        ' stored value untouched.
        If txtCaracteres.Visible Then EscribirDatosIni(Fichero, "TICKET", "CARACTERES", txtCaracteres.Texto)


        ' If neither printer-type option is selected, IMPRESORA/TIPO keeps its previous value in
        ' the file.
        If radGenerica.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TEXTO")
        ElseIf radTermica.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TERMICA")
        End If


        ' The register number is written as typed, not as the Val result checked above. For input
        ' "3a" the file receives "3a".
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", txtCaja.Texto)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTETODAS", chkCorteZ.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", chkBascula.Checked)
        ' The serial port name is saved only when the port combo is visible. Otherwise PUERTO
        ' keeps its old value.
        If ComboPorts.Visible Then EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", ComboPorts.Text)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", chkCredito.Checked)

        ' These assignments mirror the saved values into shared Glo variables so the rest of the
        ' session sees them at once. Keys without a matching assignment take effect only when the
        ' file is read again.
        GloCorteZTodas = chkCorteZ.Checked


        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", chkCorteCiego.Checked)
        GloCorteCiego = chkCorteCiego.Checked
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", optActivos.Checked)
        GloActivos = optActivos.Checked
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", optPagados.Checked)
        GloPagados = optPagados.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMASPAGO", chkFormasPago.Checked)
        GloFormasPago = chkFormasPago.Checked
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", chkPromociones.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "OBLIGACLIENTE", chkCliente.Checked)
        If cboImpresora.SelectedIndex >= 0 Then EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", cboImpresora.Text)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", chkAutoConversiones.Checked)
        ' Day and cashier cut modes are stored as two complementary keys. Exactly one is True
        ' after either branch, and both are left unchanged if neither option is checked.
        If optDia.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", True)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", False)
            GloCortexDia = True
            GloCortexCajero = False

        ElseIf optCajero.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", False)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", True)
            GloCortexDia = False
            GloCortexCajero = True

        End If

        ' TIPOCAJA stores one of three fixed strings: VENTAS, VENTASCOBRO or COBROS. It is not
        ' written at all if no option is selected.
        If optVentas.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        ElseIf optVentaCobro.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        ElseIf optCobro.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "COBROS")
        End If

        ' CONSECUTIVO is True for consecutive numbering and False for restarting. As with the
        ' other option groups, nothing is written when neither button is checked.
        If radConsecutivo.Checked Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", True)
        ElseIf radReiniciar.Checked Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSECUTIVO", False)
        End If

        ' PREGUNTAR is True when the user should be asked and False for the "always" choice.
        If optPreguntar.Checked Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", True)
        ElseIf optSiempre.Checked Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", False)
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", chkTA.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", chkAbiertas.Checked)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", chkTallasColores.Checked)


        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", chkAbajo.Checked)
        ' Normal size writes font 15 with row height 40, and large size writes font 30 with row
        ' height 60. Both keys always change together.
        If chkGrande.Checked = False Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 40)

        ElseIf chkGrande.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 30)
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 60)

        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSCLOUD", chkCloud.Checked)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIPLESPOS", chkMultiples.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", chkAutoretiros.Checked)
        ' The amount is written even when automatic withdrawals are off. In that case it was not
        ' validated, so 0 or a negative value can be stored.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", txtMonto.Valor)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", chkPrecio.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", chkCascada.Checked)


        ' The form closes only after every write has been issued.
        Mensaje.Mensaje("Configuración realizada con éxito.", "", True, False, True)
        Me.Close()

    End Sub


    ''' <summary>
    ''' Walks the items from index 0 and selects the first whose value equals Buscar, then returns.
    ''' If nothing matches, including when the combo is empty, SelectedIndex is left as it was.
    ''' </summary>
    Public Sub BuscaEnCombo(objCombo As ComboBox, Buscar As String)
        Dim I As Integer
        For I = 0 To objCombo.Items.Count - 1
            ' Items(I) is an Object, so the comparison with the string is resolved at run time
            ' against each item's value.
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit Sub
            End If
        Next
    End Sub

End Class
