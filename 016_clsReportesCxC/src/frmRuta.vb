' A dialog for choosing the Crystal Reports format file for one report section, saved under
' FORMATOSCXC in Formatos.ini. Set Seccion before showing it, because Load reads it. After the
' dialog closes, read Ok and RutaFormato; Ok stays False unless Aceptar succeeds.
Imports System.Drawing.Color
Imports System.Type
Public Class frmRuta
    Public Ok As Boolean
    Public RutaFormato As String
    Public Seccion As String
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("No has especifado la ruta del formato de Impresión", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        EscribirDatosIni(AppPath & "\Formatos.ini", "FORMATOSCXC", Seccion, txtFormato.Texto)
        RutaFormato = txtFormato.Texto
        Ok = True
        Me.Close()
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim x As New OpenFileDialog()
        x.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        x.Multiselect = False
        ' The file's existence is not checked, so a name for a file that is not there yet is
        ' accepted.
        x.CheckFileExists = False
        x.Title = "Selección del archivo"
        x.ShowDialog()
        ' Cancelling leaves FileName empty, so the textbox keeps its earlier path.
        If x.FileName = "" Then
        Else
			Dim Nombre As String = x.FileName
            txtFormato.Texto = Nombre
        End If
        x = Nothing
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		txtFormato.Texto = ObtenerDatosIni(AppPath & "\Formatos.ini", "FORMATOSCXC", Seccion, "")
	End Sub
End Class
