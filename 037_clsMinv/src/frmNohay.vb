''' <summary>
''' The products of a movement without enough stock (CODIGO, DESCRIPCION, SOLICITADOS, EXISTENCIA,
''' FALTANTES). The movement is not posted.
''' </summary>
Public Class frmNohay
    Public dtNohay As DataTable

    Private Sub frmNohay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' dtNohay must be assigned before the form loads.
        Grid.DataSource = dtNohay
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
