''' <summary>
''' The look-up's CFDI and Cancelar run for one ticket, as the sale screens' buttons of the same name ask (frmPOS,
''' frmPOS2024): the look-up lists the tickets of the ticket's day (any till, any user), selects the ticket as a
''' click on its row does, presses its own button and closes.
''' </summary>
Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    Friend Sub FacturaTicket(ByVal IDTicket As Long, ByVal Fecha As Date)
        If MuestraTicket(IDTicket, Fecha) Then btnCFDI.PerformClick()
        Close()
    End Sub

    Friend Sub CancelaTicket(ByVal IDTicket As Long, ByVal Fecha As Date)
        If MuestraTicket(IDTicket, Fecha) Then btnCancelar.PerformClick()
        Close()
    End Sub

    Private Function MuestraTicket(ByVal IDTicket As Long, ByVal Fecha As Date) As Boolean
        Show()
        txtFechaIni.Fecha = Fecha
        txtFechaFin.Fecha = Fecha
        txtCaja.Texto = ""
        txtUsuario.Texto = ""
        btnMostrar_Click(btnMostrar, EventArgs.Empty)
        For Each R As DataGridViewRow In GridListado.Rows
            If Val(R.Cells("ID").Value & "") <> IDTicket Then Continue For
            GridListado.CurrentCell = R.Cells("FOLIO")
            GridListado_SelectionChanged(GridListado, EventArgs.Empty)
            Return True
        Next
        Return False
    End Function

End Class
