Partial Public Class frmComplementosPagos

    ''' <summary>
    ''' Stamps the payment receipt, paid on the date captured in txtFechaPago: CFDI 4.0 with Pagos 2.0
    ''' when Conf.ini CFDI40 is set, otherwise the 3.3 receipt.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim _cfdi40 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI40", False)
        auxFechaPago = txtFechaPago.Fecha
        Me.Cursor = Cursors.WaitCursor
        If _cfdi40 Then
            ComprobanteBasico40()
        Else
            ComprobanteBasico()
        End If
        Me.Cursor = Cursors.Default
    End Sub
End Class
