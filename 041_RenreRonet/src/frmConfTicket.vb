''' <summary>
''' Wizard step 7: the heading of the sale ticket (DatosTicket.ini [DATOS] TITULO and SUBTITULO,
''' which the ticket printers read). Aceptar writes them and goes on to the cash register step.
''' </summary>
Public Class frmConfTicket

    Private Sub frmConfTicket_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtTitulo.Text = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TITULO", "")
        txtSubtitulo.Text = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SUBTITULO", "")
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        EscribirDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TITULO", txtTitulo.Text)
        EscribirDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SUBTITULO", txtSubtitulo.Text)
        Me.Hide()
        ConfCaja.Show()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
