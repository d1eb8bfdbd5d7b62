''' <summary>
''' Asks for the Crystal Reports layout (.rpt) of a report. Reporte names the report: its key in
''' Formatos.ini [FORMATOS], where the chosen path is kept for next time. Ok tells whether one was
''' accepted and Formato holds its path.
''' </summary>
Public Class frmRuta
    Public Ok As Boolean
    Public Formato As String
    Public Reporte As String = ""

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFormato.Text = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", Reporte, "")
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim aArchivo As New OpenFileDialog
        aArchivo.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        aArchivo.CheckFileExists = False
        If aArchivo.ShowDialog() = DialogResult.OK Then txtFormato.Text = aArchivo.FileName
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtFormato.Text) = 0 Then
            Mensaje.Mensaje("No has especifado la ruta del formato de Impresión", "", True, False, True)
            txtFormato.Focus()
            Exit Sub
        End If
        EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", Reporte, txtFormato.Text)
        Formato = txtFormato.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
