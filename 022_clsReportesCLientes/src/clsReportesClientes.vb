''' <summary>
''' The customer reports the catalogue tree opens (MENUS rows of section CLIE): Reporte takes the
''' node's TAG. GENERAL is the general customers report (frmFiltroGeneral); other tags open nothing.
''' </summary>
Public Class clsReportesClientes
    Public Sub Reporte(ByVal TAG As String)
        Select Case UCase(TAG)
            Case "GENERAL"
                Dim frm As New frmFiltroGeneral
                frm.ShowDialog()
        End Select
    End Sub
End Class
