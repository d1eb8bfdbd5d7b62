' Opens the analysis detail form modally for one client, dated now, and disposes it once the
' dialog closes.
Imports clsReportesCxC.modCxC
Partial Public Class clsReportesCxC
    Public Sub DetalleAnalisis(ByVal Cliente As String, ByVal Nombre As String)
        Dim Frm As New frmAnalisisDetalle
        Frm.Fecha = Date.Now
        Frm.Cliente = Cliente
        Frm.NombreCliente = Nombre
        Frm.ShowDialog()
        Frm.Dispose()
        Frm = Nothing
    End Sub

End Class
