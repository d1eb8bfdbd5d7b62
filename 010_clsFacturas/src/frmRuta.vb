''' <summary>
''' Lets the user choose a Crystal Reports (.rpt) print-format path for one kind of document and
''' stores it in the FORMATOS section of Formatos.ini in the application folder. The caller sets
''' TDocto before showing the form. Load reads the saved path for that kind into txtFormato, the
''' browse button can replace it from a file dialog, and Aceptar writes it back under the same key.
''' When the form closes, Ok is True and Formato holds the path only if Aceptar succeeded.
''' </summary>
Public Class frmRuta

    ''' <summary>
    ''' Becomes True only after a non-empty path has been accepted; callers check it once the form
    ''' has closed.
    ''' </summary>
    Public Ok As Boolean
    Public Enum tipoDocumento
        Facturas = 1
        Remisiones = 2
        Pedidos = 3
        Cotizaciones = 4
        Devoluciones = 5
    End Enum

    Public Formato As String
    ''' <summary>
    ''' Chooses the ini key for both loading and saving; a value outside the enum matches no branch,
    ''' so nothing is read or written, but Aceptar still sets Formato and Ok.
    ''' </summary>
    Public TDocto As tipoDocumento

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' An empty path is refused and the form stays open with focus back on the field.
        If Len(txtFormato.Texto) = 0 Then
            Call Mensaje.Mensaje("No has especifado la ruta del formato de Impresión", "", True, False, True)
            Call txtFormato.Enfoca()
            Exit Sub
        Else
            If (TDocto = tipoDocumento.Facturas) Then
                Call EscribirDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "FACTURAS", txtFormato.Texto)
            ElseIf (TDocto = tipoDocumento.Remisiones) Then
                Call EscribirDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "REMISIONES", txtFormato.Texto)
            ElseIf (TDocto = tipoDocumento.Pedidos) Then
                Call EscribirDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "PEDIDOS", txtFormato.Texto)
            ElseIf (TDocto = tipoDocumento.Cotizaciones) Then
                Call EscribirDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "COTIZACIONES", txtFormato.Texto)
            ElseIf (TDocto = tipoDocumento.Devoluciones) Then
                Call EscribirDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "DEVOLUCIONES", txtFormato.Texto)
            End If
            Formato = txtFormato.Texto
            Ok = True
            Me.Close()
        End If

    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim Dialogo As New OpenFileDialog
        Dim Archivo As String

        Dialogo.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        Dialogo.Multiselect = False
        ' Turned off so that a path to a file that does not exist yet can be picked.
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Call Dialogo.ShowDialog()
        ' Cancelling leaves FileName empty, so the current text is kept.
        If Dialogo.FileName <> "" Then
            Archivo = Dialogo.FileName
            txtFormato.Texto = Archivo
        End If

        Dialogo = Nothing
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If (TDocto = tipoDocumento.Facturas) Then
            txtFormato.Texto = ObtenerDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "FACTURAS", "")
        ElseIf (TDocto = tipoDocumento.Remisiones) Then
            txtFormato.Texto = ObtenerDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "REMISIONES", "")
        ElseIf (TDocto = tipoDocumento.Pedidos) Then
            txtFormato.Texto = ObtenerDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "PEDIDOS", "")
        ElseIf (TDocto = tipoDocumento.Cotizaciones) Then
            txtFormato.Texto = ObtenerDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "COTIZACIONES", "")
        ElseIf (TDocto = tipoDocumento.Devoluciones) Then
            txtFormato.Texto = ObtenerDatosIni((AppPath() + "\Formatos.ini"), "FORMATOS", "DEVOLUCIONES", "")
        End If
    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub
End Class
