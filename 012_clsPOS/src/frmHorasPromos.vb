''' <summary>
''' Edits two hour windows, one for promotions and one for an increment with a percentage, each kept
''' under section DATOS of its own ini file in the application folder. Load fills the text boxes and
''' check boxes from Promos.ini and PromosInc.ini, and the arrow buttons step each hour within 0 to
''' 23, wrapping at both ends. Each check box enables or disables the controls of its window. Accept
''' writes every value back, then deletes the file of any unchecked window, so a disabled window
''' ends up as a missing file rather than a false flag.
''' </summary>
Public Class frmHorasPromos

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnUpIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpIni.Click
        ' Val turns empty or non-numeric text into 0, so a blank box steps to 1.
        txtInicial.Text = Val(txtInicial.Text) + 1
        ' The text is compared as a number, so "23" stepped to "24" wraps to "0".
        If txtInicial.Text = 24 Then
            txtInicial.Text = "0"
        End If
    End Sub

    Private Sub btnDownIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownIni.Click
        txtInicial.Text = Val(txtInicial.Text) - 1
        ' Stepping down from "0" gives "-1", which wraps to "23".
        If txtInicial.Text = -1 Then
            txtInicial.Text = "23"
        End If
    End Sub

    Private Sub frmHorasPromos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both windows are read at every load, whatever their check boxes say.
        txtInicial.Text = ObtenerDatosIni(AppPath() & "\Promos.ini", "DATOS", "INICIAL", "8")
        txtFinal.Text = ObtenerDatosIni(AppPath() & "\Promos.ini", "DATOS", "FINAL", "20")
        ' Setting Checked runs chkActivar_CheckedChanged only if the value actually changes;
        ' otherwise the related controls keep their designer Enabled state.
        chkActivar.Checked = ObtenerDatosIni(AppPath() & "\Promos.ini", "DATOS", "PROMOS", False)

        txtInicialInc.Text = ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "INICIAL", "23")
        txtFinalInc.Text = ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "FINAL", "01")
        chkIncremento.Checked = ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "PROMOS", False)
        txtPorc.Text = ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "PORCINC", 10)
    End Sub

    Private Sub btnUpFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpFin.Click
        txtFinal.Text = Val(txtFinal.Text) + 1
        ' Same wrap as the start hour: "24" becomes "0".
        If txtFinal.Text = 24 Then
            txtFinal.Text = "0"
        End If
    End Sub

    Private Sub btnDownFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownFin.Click
        txtFinal.Text = Val(txtFinal.Text) - 1
        ' "-1" wraps to "23".
        If txtFinal.Text = -1 Then
            txtFinal.Text = "23"
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        EscribirDatosIni(AppPath() & "\Promos.ini", "DATOS", "INICIAL", txtInicial.Text)
        EscribirDatosIni(AppPath() & "\Promos.ini", "DATOS", "FINAL", txtFinal.Text)
        EscribirDatosIni(AppPath() & "\Promos.ini", "DATOS", "PROMOS", chkActivar.Checked)
        ' The delete runs after the writes, so an unchecked window leaves no Promos.ini and the
        ' values just written are discarded.
        If chkActivar.Checked = False Then
            System.IO.File.Delete(AppPath() & "\Promos.ini")
        End If
        EscribirDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "INICIAL", txtInicialInc.Text)
        EscribirDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "FINAL", txtFinalInc.Text)
        EscribirDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "PROMOS", chkIncremento.Checked)
        ' The percentage is stored as typed, with no numeric check here.
        EscribirDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "PORCINC", txtPorc.Text)
        ' Same rule for PromosInc.ini.
        If chkIncremento.Checked = False Then
            System.IO.File.Delete(AppPath() & "\PromosInc.ini")
        End If
        Me.Close()
    End Sub

    Private Sub chkActivar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivar.CheckedChanged
        lblHoraIni.Enabled = chkActivar.Checked
        lblHoraFin.Enabled = chkActivar.Checked
        btnUpIni.Enabled = chkActivar.Checked
        btnDownIni.Enabled = chkActivar.Checked
        btnUpFin.Enabled = chkActivar.Checked
        btnDownFin.Enabled = chkActivar.Checked
    End Sub

    Private Sub chkIncremento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncremento.CheckedChanged
        ' Besides the hour labels and arrows, the percentage label and box follow chkIncremento,
        ' so the percentage is editable only while it is checked.
        lblHoraIniInc.Enabled = chkIncremento.Checked
        lblHoraFinInc.Enabled = chkIncremento.Checked
        btnUpIniInc.Enabled = chkIncremento.Checked
        btnDownIniInc.Enabled = chkIncremento.Checked
        btnUpFinInc.Enabled = chkIncremento.Checked
        btnDownFinInc.Enabled = chkIncremento.Checked
        lblPorc.Enabled = chkIncremento.Checked
        txtPorc.Enabled = chkIncremento.Checked
    End Sub

    Private Sub btnUpIniInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpIniInc.Click
        txtInicialInc.Text = Val(txtInicialInc.Text) + 1
        ' Same 0 to 23 wrap for the increment start hour.
        If txtInicialInc.Text = 24 Then
            txtInicialInc.Text = "0"
        End If
    End Sub

    Private Sub btnDownIniInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownIniInc.Click
        txtInicialInc.Text = Val(txtInicialInc.Text) - 1
        If txtInicialInc.Text = -1 Then
            txtInicialInc.Text = "23"
        End If
    End Sub

    Private Sub btnUpFinInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpFinInc.Click
        txtFinalInc.Text = Val(txtFinalInc.Text) + 1
        ' Same wrap for the increment end hour: "24" becomes "0".
        If txtFinalInc.Text = 24 Then
            txtFinalInc.Text = "0"
        End If
    End Sub

    Private Sub btnDownFinInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownFinInc.Click
        txtFinalInc.Text = Val(txtFinalInc.Text) - 1
        ' "-1" wraps to "23".
        If txtFinalInc.Text = -1 Then
            txtFinalInc.Text = "23"
        End If
    End Sub
End Class
