' Closes the form, or lets the user pick a print-format (.fid) file and puts its path into
' txtFormato1.
Partial Public Class frmParametrosPOS
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnCertificado_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Dialogo As New OpenFileDialog
        Dialogo.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        Dialogo.Multiselect = False
        ' A path to a file that does not exist yet is accepted as well.
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo de formato de Impresión"
        Dialogo.ShowDialog()
        ' Cancelling leaves FileName unset, so txtFormato1 keeps its previous path.
        If Dialogo.FileName = "" Then Exit Sub
        Dim Archivo As String = Dialogo.FileName


        Me.txtFormato1.Texto = Archivo

    End Sub

#End Region

End Class
