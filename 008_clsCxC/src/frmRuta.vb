' Lets the user choose the path of a Crystal Reports .rpt print format, stored under
' FORMATOS/CFDINC in Formatos.ini next to the assembly. On load the stored path is shown; on
' accept it is written back, copied into Formato and Ok is set before closing, so the caller reads
' both after the form closes.
Imports ClassLibrary1.UserControl1

Public Class frmRuta
    Public Ok As Boolean
    Public Formato As String

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim file As New OpenFileDialog
        file.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        file.Multiselect = False
        ' Turned off so a path to a file that does not exist yet can still be chosen.
        file.CheckFileExists = False
        file.Title = "Selección del archivo"
        file.ShowDialog()
        ' Cancelling leaves FileName empty, so the previous text is kept.
        If Not file.FileName = "" Then
            Dim str1 As String = ""
            str1 = file.FileName
            txtFormato.Texto = str1

        End If
        file = Nothing
    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' An empty path shows a message and keeps the form open with Ok still False.
        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("No has especifado la ruta del formato de Impresión.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        Else
            EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "CFDINC", txtFormato.Texto)
        End If

        Me.Formato = txtFormato.Texto
        Ok = True
        Me.Close()
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "CFDINC", "")
    End Sub
End Class
