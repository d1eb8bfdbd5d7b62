' Animates PBar as a looping indicator, not a measure of work done. Each Timer1 tick and each
' ProgressChanged report from hiloSegundoPlano moves it forward by one. Avanzar takes a worker and
' its DoWork arguments, and either marks the run cancelled or reports progress.
Imports System.ComponentModel

Public Class frmMovCloud
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Wraps to zero at Maximum: with Maximum 100 the value goes 99, 100, then 0, so one loop
        ' takes 101 steps.
        If PBar.Value < PBar.Maximum Then
            PBar.Value = PBar.Value + 1
        Else
            PBar.Value = 0
        End If
        PBar.Refresh()
    End Sub

    Private Sub frmMovCloud_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles hiloSegundoPlano.ProgressChanged
        ' This event is raised when the worker thread reports 
        ' that progress has changed. The e.ProgressPercentage
        ' contains the percentage of progress. The e.UserState
        ' contains partial data from the worker thread. 
        If PBar.Value < PBar.Maximum Then
            PBar.Value = PBar.Value + 1
        Else
            PBar.Value = 0
        End If
    End Sub

    Public Function Avanzar(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Long
        Dim fileCount As Long = 0
        Try
            If worker.CancellationPending Then
                e.Cancel = True
            Else
                ' Any exception here ends in a message box instead of reaching the caller, for
                ' example ReportProgress on a worker not set to report progress.
                worker.ReportProgress(50)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "RenreRo.net")
        End Try

    End Function

    Private Sub hiloSegundoPlano_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles hiloSegundoPlano.DoWork
    End Sub
End Class
