''' <summary>
''' Controls, defaults and event wiring come from the designer partial class.
''' </summary>
Public Class frmListadoAnalisisCostos

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnRefresh_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

    End Sub
End Class
