Public Class frmImprimir
    Public Ok As Boolean
    Public Formato As String
    Public Tipo As String = "NORMAL"
    Public Documento As String
    ''' <summary>
    ''' Reads the saved report path from Formatos.ini under FORMATOS/ALMACEN and shows a fixed
    ''' default path when that key is empty.
    ''' </summary>
    Private Sub frmImprimir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Respuesta As String

        Respuesta = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ALMACEN", "")

        If Len(Respuesta) = 0 Then
            Respuesta = "C:\RenreRo.net\Formatos\Almacen\Almacen.rpt"
        End If

        txtFormato.Texto = Respuesta
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' The caller checks Ok after the form closes; closing here leaves Ok False, so nothing
        ' should be printed.
        Ok = False
        Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If radNormal.Checked = True Then
            ' Only the normal mode needs a report file, so the path is checked only when radNormal
            ' is selected.
            If Len(txtFormato.Texto) = 0 Then
                Mensaje.Mensaje("No has especifado la ruta del formato de Impresión.", "", True, False, True)
                txtFormato.Enfoca()
                Exit Sub
            End If
            ' Saving the chosen path to the ini file makes it the starting value the next time the
            ' form opens.
            EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ALMACEN", txtFormato.Texto)

            Formato = txtFormato.Texto
            Tipo = "NORMAL"
        Else
            ' In MINI mode Formato is left as it was, so the caller should rely on Tipo alone.
            Tipo = "MINI"
        End If

        Ok = True

        Close()
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dlg As OpenFileDialog
        Dim Ruta As String

        dlg = New OpenFileDialog
        dlg.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        dlg.Multiselect = False
        ' With CheckFileExists off, the user may type a path to a file that does not exist yet.
        dlg.CheckFileExists = False
        dlg.Title = "Selección del archivo"
        dlg.ShowDialog()
        'va a regresar el directorio y el archivo completo
        If dlg.FileName <> "" Then
            Ruta = dlg.FileName
            txtFormato.Texto = Ruta
        End If

        dlg = Nothing
    End Sub

    ''' <summary>
    ''' Both Load handlers read the same key, and this one changes the text only when the key has a
    ''' value.
    ''' </summary>
    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Valor As String
        Valor = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ALMACEN", "")
        If Len(Valor) > 0 Then
            txtFormato.Texto = Valor
        End If
    End Sub

    Private Sub radMini_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMini.CheckedChanged
        ' Each radio handler acts only on its own checked state, so the pair together switches the
        ' path box off and on.
        If radMini.Checked = True Then
            txtFormato.Enabled = False
        End If
    End Sub

    Private Sub radNormal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radNormal.CheckedChanged
        If radNormal.Checked = True Then
            txtFormato.Enabled = True
        End If
    End Sub
End Class
