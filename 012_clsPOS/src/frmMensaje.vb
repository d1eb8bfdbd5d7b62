''' <summary>
''' Shows Mensaje in the label when it is set before loading, then counts timer ticks in Bar, fading
''' the form out after 50 ticks and closing it at 100.
''' </summary>
Public Class frmMensaje

    Dim Bar As Integer = 0
    Dim i As Double = 1

    Public Mensaje As String
    Public Color As String

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If Bar < 100 Then
            Bar = Bar + 1

            If Bar > 50 Then
                ' Fifty steps of 0.05 take the opacity from 1 to about 0 by tick 100.
                i = i - 0.05
                Opacity = i
                Refresh()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub frmMovCloud_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Len(Mensaje) > 0 Then Label1.Text = Mensaje
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)

    End Sub

    Private Sub hiloSegundoPlano_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles hiloSegundoPlano.DoWork

    End Sub
End Class
