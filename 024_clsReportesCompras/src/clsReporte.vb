''' <summary>
''' The purchase reports the purchases list tree opens (MENUS rows of sections OCOMP, COMP, DCOMP):
''' TipoDocumento is the document family (1 orders, 2 purchases, 3 returns) and Reporte takes the
''' node's TAG: GENERAL opens frmFiltro, DETALLADO frmDetallado; other tags open nothing.
''' </summary>
Public Class clsReporte
    Public TipoDocumento As Integer

    Public Sub Reporte(ByVal TAG As String)
        Select Case UCase(TAG)
            Case "GENERAL"
                Dim frm As New frmFiltro
                frm.TipoDocumento = TipoDocumento
                frm.Show()
            Case "DETALLADO"
                Dim frm As New frmDetallado
                frm.TipoDocumento = TipoDocumento
                frm.Show()
        End Select
    End Sub
End Class
