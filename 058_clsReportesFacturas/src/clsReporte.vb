''' <summary>
''' Reports of the sales documents' list (010 frmListadoFacturas): TipoDocumento is the list's
''' famVentas value, Reporte the TAG of the MENUS node chosen. Every TAG is answered as
''' unavailable (the seeded MENUS rows of the sales sections carry no report TAG).
''' </summary>
Public Class clsReporte
    Public TipoDocumento As Integer

    Public Sub Reporte(ByVal Tag As String)
        MsgBox("El reporte '" & Tag & "' no está disponible.", MsgBoxStyle.Information)
    End Sub
End Class
