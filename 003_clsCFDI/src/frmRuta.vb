Imports ClassLibrary1.UserControl1

''' <summary>
''' Dialog for choosing the print template of a CFDI (or, with Pagos, of a payment receipt). Ok
''' becomes True only through Aceptar with a non-empty path, and Formato then holds that path.
''' The layout is 008's (frmRuta.Designer.vb, linked).
''' </summary>
Public Class frmRuta
    Public Ok As Boolean
    Public Formato As String
    Public Pagos As Boolean

    Private Function Clave() As String
        If Pagos Then Return "CFDIPAGOS"
        Return "CFDI"
    End Function

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim file As New OpenFileDialog
        file.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        file.Multiselect = False
        file.CheckFileExists = False
        file.Title = "Selección del archivo"
        file.ShowDialog()
        If Not file.FileName = "" Then txtFormato.Texto = file.FileName
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("No has especifado la ruta del formato de Impresión.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", Clave(), txtFormato.Texto)
        Formato = txtFormato.Texto
        Ok = True
        Me.Close()
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", Clave(), "")
    End Sub
End Class
