' Part of a parameters form that closes from its close button and lets the user browse for a
' single .fid print-format file, copying the chosen path into txtFormato1.
Partial Public Class frmParametrosPOS2019
    Inherits System.Windows.Forms.Form

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnCertificado_Click(sender As Object, e As EventArgs)

        Dim ubicacion As New OpenFileDialog
        ubicacion.Filter = "Archivos de formato de Impresión (*.fid)|*.fid"
        ubicacion.Multiselect = False
        ' The path is accepted even when no file exists there yet.
        ubicacion.CheckFileExists = False
        ubicacion.Title = "Selección del archivo de formato de Impresión"

        ubicacion.ShowDialog()

        Dim sArchivo As String

        ' The dialog's result is not checked, so an empty FileName on this new dialog is what
        ' detects a cancel and leaves txtFormato1 unchanged.
        If ubicacion.FileName <> "" Then
            sArchivo = ubicacion.FileName
            txtFormato1.Texto = sArchivo

        End If

    End Sub


End Class
