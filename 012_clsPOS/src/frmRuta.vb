''' <summary>
''' Lets the user pick a print format (.fid) file path, then saves it under the DEVOLUCION key of
''' the TICKET section in Ticket.ini in the application folder. On load the box is filled from that
''' same key. Ok is set to True only on a successful accept, so callers should check Ok before
''' reading RutaFormato.
''' </summary>
Public Class frmRuta

    Public Ok As Boolean

    Public RutaFormato As String
    Public Seccion As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' An empty path keeps the form open and puts focus back on the box, so Ok stays False.
        If Len(txtFormato.Texto) = 0 Then
            Call Mensaje.Mensaje("No has especifado la ruta del formato de Impresión", "", True, False, True)
            txtFormato.Enfoca()
        Else
            ' The path is written to the ini file first, so the next time the form loads the box
            ' shows it again.
            EscribirDatosIni(AppPath() & "\Ticket.ini", "TICKET", "DEVOLUCION", txtFormato.Texto)
            RutaFormato = txtFormato.Texto
            Ok = True
            Me.Close()
        End If
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim Dialogo As New OpenFileDialog
        Dim Ruta As String

        Dialogo.Filter = "Formato de impresión de documento (*.fid)|*.fid"
        Dialogo.Multiselect = False
        ' Turning off the existence check lets the user type the name of a format file that has
        ' not been created yet.
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Dialogo.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the text already in the box is kept.
        If Not Dialogo.FileName = "" Then
            Ruta = Dialogo.FileName
            txtFormato.Texto = Ruta
        End If

        Dialogo = Nothing
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "DEVOLUCION", txtFormato.Texto)
    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub
End Class
