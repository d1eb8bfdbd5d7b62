''' <summary>
''' Controls of POS 2024: CFDI runs the ticket
''' look-up's (frmConsultas2) on the ticket on screen; Anterior/Siguiente page the product panel 24 buttons at a
''' time as the touch POS pages its own; Asignar and Selectivo open what Punto de Venta's menu opens for them; the
''' price list reprices the lines and the general discount applies to all of them (CambiaPrecios); the line discount
''' ends a line as the price does; the capture boxes get the red frame the code box gets; the empty quantity or
''' price cell counts as 0 as in frmPOS; the theme picture opens frmConfiguraPOS as the touch POS does.
''' </summary>
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    Private Sub btnCFDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFDI.Click
        Call New frmConsultas2().FacturaTicket(ID, txtFecha.Fecha)
        CargarNota()
    End Sub

    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = Inc
        panelInventario.Controls.Clear()
        Dim I As Integer = 24 * Pagina + 1
        Do While I <= 24 * Pagina + 24 And I < Indice
            BotonProductos(I)
            I += 1
        Loop
        btnSig.Enabled = I < Indice
        btnAnt.Enabled = True
    End Sub

    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1
        intLeft = Inc
        panelInventario.Controls.Clear()
        For I As Integer = 24 * Pagina + 1 To 24 * Pagina + 24
            BotonProductos(I)
        Next
        btnAnt.Enabled = Pagina > 0
        btnSig.Enabled = True
    End Sub

    Private Sub btnRutas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRutas.Click
        If Not Acceso.Acceso(681, True, "") Then Exit Sub
        Call New frmRutas().Show()
    End Sub

    Private Sub btnSelectivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectivo.Click
        If Not Acceso.Acceso(680, True, "") Then Exit Sub
        Call New frmSelectivos().Show()
    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        If cboPrecio.Enabled = False Then Exit Sub
        CambiaPrecios()
    End Sub

    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza
        CambiaPrecios()
        txtCodigo.Enfoca()
    End Sub

    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        CambiaPrecios()
    End Sub

    Private Sub txtPDescto_Avanza() Handles txtPDescto.Avanza
        Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtPrecio.Valor, IEPS_PORC, IVA_PORC, txtDescuentoGeneral.Valor)
    End Sub

    Private Sub Enmarca(ByVal Caja As Control)
        Borde.Width = Caja.Width + 20
        Borde.Location = New Point(Caja.Left - 10, Caja.Top - 23)
        Borde.Visible = True
    End Sub

    Private Sub txtCantidad_txtGotFocus() Handles txtCantidad.txtGotFocus
        Enmarca(txtCantidad)
    End Sub

    Private Sub txtPrecio_txtGotFocus() Handles txtPrecio.txtGotFocus
        Enmarca(txtPrecio)
    End Sub

    Private Sub txtPDescto_txtGotFocus() Handles txtPDescto.txtGotFocus
        Enmarca(txtPDescto)
    End Sub

    Private Sub txtCaptura_txtLostFocus() Handles txtCantidad.txtLostFocus, txtPrecio.txtLostFocus, txtPDescto.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then cellTextBox.Text = "0"
    End Sub

    Private Sub picTema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTema.Click
        Dim Conf As New frmConfiguraPOS
        Conf.ShowDialog()
        If Conf.Ok Then CargaTema()
    End Sub

End Class
