' Drives the POS parameter screen's event handling. Checkboxes and option buttons show, hide,
' enable or clear the controls that depend on them. Buttons open separate configuration forms
' without waiting for them to close. The scale option refills the serial-port list each time it is
' turned on. The mail-on-close options write straight to Conf.ini in the application folder rather
' than waiting for a save.
Partial Public Class frmParametrosPOS
    Inherits System.Windows.Forms.Form

    Private Sub radTermica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTermica.CheckedChanged

    End Sub

    Private Sub chkBascula_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBascula.CheckedChanged
        ' The port label and list appear only while the scale is enabled, and the list is rebuilt
        ' on each check so newly attached ports show up.
        lblPuerto.Visible = chkBascula.Checked
        ComboPorts.Visible = chkBascula.Checked
        If chkBascula.Checked Then GetSerialPortNames()
    End Sub

    Public Sub GetSerialPortNames()
        Try
            ' Clearing first keeps repeated calls from piling up duplicate entries.
            ComboPorts.Items.Clear()
            For Each str As String In My.Computer.Ports.SerialPortNames
                Dim res As Integer = str.Length
                ' A name whose last character is a digit is added as is, e.g. "COM3". Any other
                ' name loses its final character before being added, e.g. "COM4x" becomes "COM4".
                If str(res - 1) >= "0" And str(res - 1) <= "9" Then ComboPorts.Items.Add(str) Else Dim ss As String = str.Substring(0, res - 1) : ComboPorts.Items.Add(ss)
            Next
            ' The first port is preselected; with no ports the text is blanked. Any exception in
            ' the loop ends the refill silently, leaving whatever entries were already added.
            If ComboPorts.Items.Count >= 1 Then ComboPorts.Text = ComboPorts.Items.Item(0) Else ComboPorts.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    Private Sub optVentaCobro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVentaCobro.CheckedChanged
        ' Credit can be chosen only in the combined sale-and-collection mode.
        chkCredito.Enabled = True
    End Sub

    Private Sub optVentas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVentas.CheckedChanged
        ' Switching to sales only also unchecks credit, so a disabled box cannot stay set.
        chkCredito.Enabled = False : chkCredito.Checked = False

    End Sub

    Private Sub optCobro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCobro.CheckedChanged
        chkCredito.Enabled = False : chkCredito.Checked = False
    End Sub

    Private Sub chkAutoretiros_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoretiros.CheckedChanged

        txtMonto.Visible = chkAutoretiros.Checked
        btnMontos.Visible = chkAutoretiros.Checked

    End Sub
    Private Sub btnMontos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMontos.Click
        ' Each click creates a new instance, so several copies of the form can be open at once.
        Dim frmb As New frmNominales
        frmb.Show()
    End Sub

    Private Sub btnEtiquetaBascula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetaBascula.Click

        Dim frm As New frmEtiquetaBascula
        frm.Show()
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
        Dim frmb As New frmHorasPromos
        frmb.Show()
    End Sub

    Private Sub btnConfTicket_Click(sender As System.Object, e As System.EventArgs) Handles btnConfTicket.Click
        Dim frm As New frmConfTicket
        frm.Show()
    End Sub
    Private Sub optCajero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCajero.CheckedChanged
        If optCajero.Checked Then
            chkApertura.Visible = True
            chkSinCorte.Visible = True
        End If
    End Sub

    Private Sub optDia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDia.CheckedChanged
        If optDia.Checked Then
            ' The options are unchecked before being hidden so they do not keep a value the user
            ' can no longer see.
            chkApertura.Checked = False
            chkApertura.Visible = False
            chkSinCorte.Checked = False
            chkSinCorte.Visible = False
        End If
    End Sub

    Private Sub txtCrédito_btnClick() Handles txtFormatoCxC.btnClick

        Dim dialogo1 As New OpenFileDialog
        dialogo1.Filter = "Formato de crystal reports (*.rpt)|*.rpt"
        dialogo1.Multiselect = False
        ' Turning off the existence check lets the user type the name of a report file that does
        ' not exist yet.
        dialogo1.CheckFileExists = False
        dialogo1.Title = "Selección del formato"
        dialogo1.ShowDialog()

        ' FileName stays empty when the dialog is cancelled, so the current path is kept.
        If dialogo1.FileName <> "" Then
            Dim archivo As String = dialogo1.FileName
            txtFormatoCxC.Texto = archivo
        End If
    End Sub

    Private Sub chkFormatoCXC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFormatoCXC.CheckedChanged
        txtFormatoCxC.Visible = chkFormatoCXC.Checked
    End Sub

    Private Sub btnConfCorreo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfCorreo.Click
        Dim frm As New frmCorreo
        frm.Show()
    End Sub

    Private Sub chkCorreos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorreos.CheckedChanged
        If chkCorreos.Checked Then
            txtEnviarA.Visible = True

        Else
            txtEnviarA.Visible = False
            ' Unchecking also erases the stored recipient address in Conf.ini.
            EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")
        End If

        ' The flag is written on every change, checked or not, so the file always holds the
        ' current choice.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORREOCORTE", chkCorreos.Checked)
    End Sub

    Private Sub txtEnviarA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEnviarA.Load

    End Sub

    Private Sub txtEnviarA_txtLostFocus() Handles txtEnviarA.txtLostFocus
        ' The recipient address is saved whenever the field loses focus, not when the form is
        ' saved.
        EscribirDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", txtEnviarA.Texto)
    End Sub
End Class
