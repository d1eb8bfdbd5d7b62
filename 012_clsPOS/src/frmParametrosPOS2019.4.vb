' Handles events on this parameters form: choosing the day option clears and hides the opening and
' no-cut checkboxes, the CxC format checkbox shows or hides its path field, and that field's
' button fills it with a chosen Crystal Reports file path.
Partial Public Class frmParametrosPOS2019
    Inherits System.Windows.Forms.Form

    Private Sub optDia_CheckedChanged(sender As Object, e As System.EventArgs) Handles optDia.CheckedChanged
        ' Acts only when the option becomes checked, so unchecking it leaves both checkboxes
        ' hidden.
        If optDia.Checked = True Then
            chkApertura.Checked = False
            chkApertura.Visible = False
            chkSinCorte.Checked = False
            chkSinCorte.Visible = False
        End If
    End Sub
    Private Sub txtCrédito_btnClick() Handles txtFormatoCxC.btnClick
        Dim oArchivo As New OpenFileDialog
        oArchivo.Filter = "Formato de crystal reports (*.rpt)|*.rpt"
        oArchivo.Multiselect = False
        ' A typed name for a file that does not exist is still accepted.
        oArchivo.CheckFileExists = False
        oArchivo.Title = "Selección del formato"
        oArchivo.ShowDialog()

        ' If the dialog is cancelled, the file name stays empty and the current path is kept.
        If oArchivo.FileName <> "" Then
            Dim FilePath As String = oArchivo.FileName
            Me.txtFormatoCxC.Texto = FilePath
        End If
    End Sub
    Private Sub chkFormatoCXC_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkFormatoCXC.CheckedChanged
        Me.txtFormatoCxC.Visible = Me.chkFormatoCXC.Checked
    End Sub

    Private Sub cboImpresora_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboImpresora.SelectedIndexChanged
    End Sub

End Class
