''' <summary>
''' Button1 creates a clsCompras, sets its document type to Credito, then calls VerCompras.
''' </summary>
Public Class frmAux

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim obj As New clsCompras.clsCompras
        obj.TDocto = clsCompras.clsCompras.tipoDocumento.Credito
        obj.VerCompras()
    End Sub
End Class
