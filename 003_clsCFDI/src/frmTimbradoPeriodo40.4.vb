' Part of the form: declares private structures holding six Double amounts, two catalog keys and
' their two descriptions, plus a public enum with ingreso = 1 and egreso = 2, alongside handlers
' that unlock the amount boxes and show or hide the period selector.
Partial Public Class frmTimbradoPeriodo40
    Inherits System.Windows.Forms.Form

    Private Structure TicK
        Public SubTotalT0 As Double
        Public SubTotalT16 As Double
        Public DesctoT0 As Double
        Public DesctoT16 As Double
        Public IVA As Double
        Public IEPS As Double
    End Structure

    Private Structure tComplemento
        Public CLAVEPRODSERV As String
        Public CLAVEUNIDAD As String
    End Structure

    Private Structure tDescripcion
        Public DESCRIPCIONCLAVE As String
        Public DESCRIPCIONUNIDAD As String
    End Structure
    Public Enum tipoTimbrado
        ingreso = 1
        egreso = 2
    End Enum


    ''' <summary>
    ''' Turns on all six amount boxes together so they accept typing; this handler never disables
    ''' them again.
    ''' </summary>
    Private Sub Label37_Click(sender As Object, e As EventArgs) Handles Label37.Click
        txtSubTotalAntes.Enabled = True
        txtDescuento.Enabled = True
        txtSubtotal.Enabled = True
        txtIVA.Enabled = True
        txtIEPS.Enabled = True
        txtTotal.Enabled = True
    End Sub
    Private Sub cboPeriodicidad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPeriodicidad.SelectedIndexChanged
        ' Only index 5 reveals the period label and combo; any other index, including -1 when
        ' nothing is selected, hides both, so reordering cboPeriodicidad's items changes which
        ' entry shows them.
        If cboPeriodicidad.SelectedIndex = 5 Then
            lblPeriodo.Visible = True
            cboPeriodo.Visible = True
        Else
            lblPeriodo.Visible = False
            cboPeriodo.Visible = False
        End If
    End Sub
    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub
End Class
