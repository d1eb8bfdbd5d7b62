''' <summary>
''' Buttons of the keyboard POS: CFDI and Cancelar
''' run the ticket look-up's (frmConsultas2) on the ticket on screen, which is then loaded again to show its new
''' status; Retiros is Shift+F12 (frmAutoretiro); the theme picture opens frmConfiguraPOS as the touch POS does.
''' </summary>
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    Private Sub btnCFDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFDI.Click
        Call New frmConsultas2().FacturaTicket(ID, txtFecha.Fecha)
        CargarNota(ID)
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Call New frmConsultas2().CancelaTicket(ID, txtFecha.Fecha)
        CargarNota(ID)
    End Sub

    Private Sub btnRetiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetiros.Click
        If TIPOCAJA = "VENTAS" Then Exit Sub
        Call New frmAutoretiro().Show()
    End Sub

    Private Sub picTema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTema.Click
        Dim Conf As New frmConfiguraPOS
        Conf.ShowDialog()
        If Conf.Ok Then CargaTema()
    End Sub

End Class
