''' <summary>
''' Opens the payables reports by the TAG of the leaf chosen in the Reportes branch of the payables
''' list (009 frmListadoCxP, MENUS section CXP). Proveedor is the supplier selected in that list.
''' </summary>
Public Class clsReportesCxP
    ''' <summary>
    ''' An unknown TAG opens nothing.
    ''' </summary>
    Public Sub Reporte(ByVal TAG As String, Optional ByVal Proveedor As String = "")
        Select Case TAG
            Case "EDO"
                Dim frm As New frmFiltroEstadoCuenta
                frm.Proveedor = Proveedor
                frm.ShowDialog()
            Case "GEN"
                Dim frm As New frmFiltroPagosGeneral
                frm.ShowDialog()
            Case "RES"
                Dim frm As New frmFiltroResumenCxP
                frm.ShowDialog()
            Case "ANAL"
                Dim frm As New frmAnalisisDetalleCxP
                frm.Proveedor = Proveedor
                frm.Show()
            Case "ANT"
                Dim frm As New frmAntiguedadCxP
                frm.Show()
            Case "PROY"
                Dim frm As New frmProyeccionCxP
                frm.Show()
        End Select
    End Sub
End Class
