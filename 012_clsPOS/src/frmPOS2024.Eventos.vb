''' <summary>
''' Handlers of POS 2024: Envío takes the delivery address (kept in
''' CABEZAS.DIRECCION as the touch and order screens keep it) and pays the note; the logo opens the cash drawer as
''' the touch POS's logo does; the keyboard picture types the code on the screen keyboard; a double click on the
''' total pays; the date label goes to the date; the date-lock label runs the keyboard POS's unlock; a value a
''' grid cell cannot take marks its row instead of stopping the sale.
''' </summary>
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    Private Sub btnEnvio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnvio.Click
        If txtTotal.Valor = 0 Then Exit Sub
        Dim T As New frmTecladoComanda
        T.Texto = Direccion
        T.ShowDialog()
        If T.Ok = False Then Exit Sub
        If Len(Trim(T.Texto)) < 5 Then
            Mensaje.Mensaje("La dirección de envío no puede ser menor a cinco caracteres", "", True, False, True)
            Exit Sub
        End If
        Direccion = Trim(T.Texto)
        Pagar()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim Ticket As New LibPrintTicketMatriz.Class1.CreaTicket
        Ticket.impresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Ticket.AbreCajon()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim T As New frmTecladoComanda
        T.Texto = txtCodigo.Texto
        T.ShowDialog()
        If T.Ok Then txtCodigo.Texto = T.Texto
        txtCodigo.Enfoca()
    End Sub

    Private Sub lblTotal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTotal.DoubleClick
        Pagar()
    End Sub

    Private Sub lblFecha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFecha.Click
        If txtFecha.Enabled Then txtFecha.Enfoca()
    End Sub

    Private Sub lblAbierta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAbierta.Click
        frmPOS.DesbloqueoFecha(lblAbierta.Text)
    End Sub

    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles Grid.DataError
        Grid.Rows(e.RowIndex).ErrorText = e.Exception.Message
        e.ThrowException = False
    End Sub

    Private Sub frmPOS2024_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

    Private Sub panelMagic_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles panelMagic.Paint

    End Sub

End Class
