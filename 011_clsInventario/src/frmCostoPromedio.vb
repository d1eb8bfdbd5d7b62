' Dialog for editing a cost: the caller sets Costo before showing it, then reads Ok and Costo
' after it closes.
Imports ClassLibrary1
Imports System.Windows.Forms
Public Class frmCostoPromedio
    ''' <summary>
    ''' Set only by btnAceptar, so it stays False when the form is closed any other way.
    ''' </summary>
    Public Ok As Boolean
    Public Costo As Double
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Ok = True
        Costo = txtCosto.Valor
        Me.Close()
    End Sub

    Private Sub frmCostoPromedio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            ' Enter becomes Tab, moving focus to the next control.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmCostoPromedio_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Costo must be set before Load runs to prefill the box.
        txtCosto.Valor = Costo
    End Sub
End Class
