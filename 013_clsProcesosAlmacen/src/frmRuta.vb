''' <summary>
''' Lets the user choose the print-format file path, which is read from and saved to Formatos.ini in
''' the application folder under section FORMATOS. The key is Documento, or ALMACEN when Documento
''' is empty. Callers set Documento before showing the form and read Ok and Formato after it closes,
''' because Ok becomes True only once a non-empty path has been saved.
''' </summary>
Public Class frmRuta
    Public Ok As Boolean
    Public Formato As String
    Public Documento As String = ""

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(Me.txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("No has especifado la ruta del formato de Impresión", "", True, False, True)
            Me.txtFormato.Enfoca()
            Exit Sub
        End If
        ' The key is chosen the same way as on load, so the value saved here is the one read back
        ' next time for this document.
        If Len(Documento) = 0 Then
            EscribirDatosIni((AppPath() & "\Formatos.ini"), "FORMATOS", "ALMACEN", Me.txtFormato.Texto)
        Else
            EscribirDatosIni((AppPath() & "\Formatos.ini"), "FORMATOS", Documento, Me.txtFormato.Texto)
        End If


        Formato = Me.txtFormato.Texto
        Ok = True
        Me.Close()

    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim aArchivo As New OpenFileDialog
        aArchivo.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        aArchivo.Multiselect = False
        ' The user may enter a path to a file that does not exist yet.
        aArchivo.CheckFileExists = False
        aArchivo.Title = "Selección del archivo"
        aArchivo.ShowDialog()

        If aArchivo.FileName <> "" Then
            Me.txtFormato.Texto = aArchivo.FileName
        End If
        aArchivo = Nothing
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Len(Documento) = 0 Then
            Dim A As String = ObtenerDatosIni((AppPath() & "\Formatos.ini"), "FORMATOS", "ALMACEN", "")
            ' Only the ALMACEN key falls back to a fixed default path; a document key with no
            ' entry leaves the box empty.
            If Len(A) = 0 Then A = "C:\RenreRo.net\Formatos\Almacen\Almacen.rpt"
            Me.txtFormato.Texto = A
        Else
            Me.txtFormato.Texto = ObtenerDatosIni((AppPath() & "\Formatos.ini"), "FORMATOS", Documento, "")
        End If
    End Sub
End Class
