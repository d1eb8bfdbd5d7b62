''' <summary>
''' Button1 stores 1 and Button2 stores 2 in the public Tipo before closing, and the caller reads
''' Tipo afterwards; any other close leaves it 0.
''' </summary>
Public Class frmTipo

    Public Tipo As Integer
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Tipo = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Tipo = 2
        Me.Close()
    End Sub
End Class
