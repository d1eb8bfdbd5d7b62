' Lets the user choose the path of a Crystal Reports print format (.rpt) and remembers it in
' Formatos.ini. The path is stored under the FORMATOSPROCESOSINVENTARIO section, with Seccion as
' the key. Seccion must be set before the form loads, because Load uses it to prefill the text box
' and Aceptar uses it to save. Callers read RutaFormato only when Ok is True.
Imports clsMensaje.Mensaje
Imports System.io
Public Class frmRuta
    Public Ok As Boolean
    Public RutaFormato As String
    Public Seccion As String
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(Me.txtFormato.Texto) = 0 Then
            Call modGlobal.Mensaje.Mensaje("No has especifado la ruta del formato de Impresión", "", True, False, True)
            Me.txtFormato.Enfoca()
            Exit Sub
        Else
            ' Saving happens only on a non-empty entry, so the next Load shows this value under
            ' the same key.
            EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOSPROCESOSINVENTARIO", Seccion, Me.txtFormato.Texto)
            RutaFormato = Me.txtFormato.Texto
            Ok = True
            Me.Close()
        End If
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim OFD As New OpenFileDialog
        OFD.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        OFD.Multiselect = False
        ' CheckFileExists is off, so a typed path that does not exist yet is still accepted.
        OFD.CheckFileExists = False
        OFD.Title = "Selección del archivo"
        OFD.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the current text stays unchanged.
        If OFD.FileName <> "" Then
            Dim Ruta As String
            Ruta = OFD.FileName
            Me.txtFormato.Texto = Ruta
        End If
        OFD = Nothing
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOSPROCESOSINVENTARIO", Seccion, "")
    End Sub
End Class
