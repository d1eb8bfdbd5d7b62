''' <summary>
''' Menu form whose buttons each open a separate screen. Some are opened modally with ShowDialog,
''' which blocks this menu until that screen closes. Others are opened with Show, which returns at
''' once and leaves the menu usable.
''' </summary>
Public Class frmMenuSoldelin

    Private Sub btnAsignacion_Click(sender As System.Object, e As System.EventArgs) Handles btnAsignacion.Click
        Dim asig As New frmAsignarCobranzaSoldelin
        asig.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim con As New frmConsultarAbonar
        ' Show is modeless, so each click creates another independent instance.
        con.Show()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim histo As New frmHistoricoSoldelin
        histo.Show()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim asignacion As New frmRutasSoldelin
        ' Fecha is assigned before ShowDialog so the routes form has the current date and time
        ' when it opens.
        asignacion.Fecha = Date.Now
        asignacion.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim rutasabiertas As New frmRutasAbiertasSoldelin
        rutasabiertas.Show()
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim pendientescxc As New frmPendientesCxC
        pendientescxc.Show()
    End Sub
End Class
