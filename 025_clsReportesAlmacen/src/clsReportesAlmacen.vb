''' <summary>
''' The warehouse reports of the Reportes branch of the warehouse documents list (013 frmListadoAlmacen); TAG is
''' the Menus row's TAG.
''' </summary>
Public Class clsReportesAlmacen
    Public Sub Reporte(ByVal TAG As String)
        Select Case TAG
            Case "GENERAL"
                Dim Frm As New frmFiltroAlmacen
                Frm.Show()
                Frm = Nothing
            Case "DETALLADO"
                Dim Frm As New frmFiltroDetallado
                Frm.Show()
                Frm = Nothing
        End Select
    End Sub
End Class
