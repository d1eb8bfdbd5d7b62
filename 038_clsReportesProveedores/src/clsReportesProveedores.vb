''' <summary>
''' The supplier reports the catalogue tree opens (MENUS rows of section PROV): Reporte takes the
''' node's TAG. GENERAL is the general suppliers report (frmFiltroGeneral); other tags open nothing.
''' </summary>
Public Class clsReportesProveedores
    Public Sub Reporte(ByVal TAG As String)
        Select Case UCase(TAG)
            Case "GENERAL"
                Dim frm As New frmFiltroGeneral
                frm.ShowDialog()
        End Select
    End Sub
End Class
