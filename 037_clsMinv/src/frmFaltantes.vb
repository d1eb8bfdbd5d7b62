''' <summary>
''' The products of a sale short of stock (CODIGO, DESCRIPCION, SOLICITADOS, EXISTENCIA,
''' FALTANTES). Continuar sets Ok so the sale goes on; Cerrar leaves Ok False.
''' </summary>
Public Class frmFaltantes
    Public dtNohay As DataTable
    Public Ok As Boolean = False

    Private Sub frmFaltantes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' dtNohay must be assigned before the form loads.
        Grid.DataSource = dtNohay
    End Sub

    Private Sub btnContinuar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuar.Click
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
