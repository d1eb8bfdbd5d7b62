' Opens receivables report and filter forms: the constructor runs DatosINI first, then Reporte
' picks one form by an exact tag string. Some forms open modally through ShowDialog and block
' until closed, while others open with Show and return at once. Tags without a matching case do
' nothing.
Partial Public Class clsReportesCxC
    Public Sub New()
        DatosINI()
    End Sub
    Public Sub Reporte(ByVal TAG As String, Optional ByVal Cliente As String = "")
        Select Case TAG
            Case "GEN"
                Dim frm As New frmFiltroCobranzaGeneralBis
                frm.ShowDialog()
                frm = Nothing
            Case "EDO"
                Dim frm As New frmFiltroEstadoCuentaCxC
                ' Only this branch uses Cliente, which is an empty string when the caller leaves
                ' it out.
                frm.Cliente = Cliente
                frm.ShowDialog()
                frm = Nothing
            Case "EDOVARIOS"
                ' This tag is accepted but opens nothing, so it behaves like an unmatched tag.
                Exit Select
            Case "ANAL"
                Dim frm As New frmAnalisis
                frm.Show()
                frm = Nothing
            Case "ANT"
                Dim frm As New frmAntiguedadCxC
                frm.Show()
                frm = Nothing
            Case "PROY"
                Dim frm As New frmProyeccionCxC
                frm.Show()
                frm = Nothing
            Case "LIST"
                Dim Frm As New frmFiltroMovimientosCxP
                Frm.ShowDialog()
                Frm = Nothing
            Case "RES"
                Dim FRm As New frmFiltroResumenCxC
                FRm.ShowDialog()
                FRm = Nothing
            Case "LISTNC"
                Dim Frm As New frmListadoNC
                Frm.Show()
                Frm = Nothing
            Case "DET"
                Dim Frm As New frmFiltroDetallado
                Frm.Show()
            Case "EDODET"
                Dim Frm As New frmEstadoCuentaDetallado2
                Frm.Show()
        End Select

    End Sub
End Class
