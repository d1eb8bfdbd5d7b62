''' <summary>
''' Lets the user choose the path of a Crystal Reports print format for one of three purchase
''' document types, and saves it in Formatos.ini beside the application. The caller sets TDocto
''' before showing the form, because Load reads the saved path under that type's key. Aceptar writes
''' the path back under the same key, copies it to Formato and sets Ok to True.
''' </summary>
Public Class frmRuta
    ''' <summary>
    ''' Stays False, its default, when the form is closed any other way.
    ''' </summary>
    Public Ok As Boolean
    Public Formato As String
    Public TDocto As tipoDocumento

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("No has especifado la ruta del formato de Impresión.", "", True, False, True)
            txtFormato.Enfoca()
        Else
            ' If TDocto matches none of the three values (for example 0, its unset default),
            ' nothing is written, but Formato and Ok are still set.
            If TDocto = tipoDocumento.Compras Then
                EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "COMPRAS", txtFormato.Texto)
            ElseIf TDocto = tipoDocumento.DevCompra Then
                EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "DEVCOMPRAS", txtFormato.Texto)
            ElseIf TDocto = tipoDocumento.OrdenesCompra Then
                EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ORDCOMPRAS", txtFormato.Texto)
            End If
            Formato = txtFormato.Texto
            Ok = True
            Me.Close()
        End If
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        ofd.Multiselect = False
        ' A path to a file that does not yet exist can be selected.
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo"
        ofd.ShowDialog()
        ' Cancelling leaves FileName empty, so the current text is kept.
        If ofd.FileName <> "" Then
            Dim RutaArchivo As String = ofd.FileName
            txtFormato.Texto = RutaArchivo
        End If
        ofd = Nothing
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If TDocto = tipoDocumento.Compras Then
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "COMPRAS", "")
        ElseIf TDocto = tipoDocumento.DevCompra Then
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "DEVCOMPRAS", "")
        ElseIf TDocto = tipoDocumento.OrdenesCompra Then
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ORDCOMPRAS", "")
        End If
    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub

    ''' <summary>
    ''' Each value selects its own INI key: ORDCOMPRAS, COMPRAS or DEVCOMPRAS.
    ''' </summary>
    Public Enum tipoDocumento
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum
End Class
