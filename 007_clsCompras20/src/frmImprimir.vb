''' <summary>
''' A dialog that asks how a purchasing document should be printed, and remembers one report path
''' for each document type in the FORMATOS section of Formatos.ini, stored under COMPRAS, DEVCOMPRAS
''' or ORDCOMPRAS. The caller sets TDocto before showing the form, and on Load that type chooses the
''' key whose saved path fills txtFormato. Accepting in NORMAL mode requires a path, writes it back
''' under the same key and exposes it through Formato. MINI mode skips the path entirely. After the
''' form closes, the caller reads Ok and Tipo.
''' </summary>
Public Class frmImprimir
    ''' <summary>
    ''' Stays False when the form is closed through btnCerrar or the window frame, so the caller can
    ''' tell a cancel from an accept.
    ''' </summary>
    Public Ok As Boolean
    Public Formato As String
    Public Tipo As String = "NORMAL"
    Public TDocto As tipoDocumento
    Enum tipoDocumento
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum

    ''' <summary>
    ''' A TDocto value outside the enum matches no case and leaves the path box as it was.
    ''' </summary>
    Private Sub frmImprimir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case TDocto
            Case tipoDocumento.Compras

                txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "COMPRAS", "")

            Case tipoDocumento.DevCompra

                txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "DEVCOMPRAS", "")

            Case tipoDocumento.OrdenesCompra

                txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ORDCOMPRAS", "")

        End Select

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Only NORMAL mode validates and saves the path; MINI leaves Formato unchanged from
        ' whatever the caller set.
        If radNormal.Checked = True Then
            If Len(txtFormato.Texto) = 0 Then
                Mensaje.Mensaje("No has especifado la ruta del formato de Impresión.", "", True, False, True)
                txtFormato.Enfoca()

                Exit Sub

            End If

            Select Case TDocto


                Case tipoDocumento.Compras

                    EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "COMPRAS", txtFormato.Texto)

                Case tipoDocumento.DevCompra

                    EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "DEVCOMPRAS", txtFormato.Texto)

                Case tipoDocumento.OrdenesCompra

                    EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ORDCOMPRAS", txtFormato.Texto)


            End Select
            Formato = txtFormato.Texto
            Tipo = "NORMAL"

        Else
            Tipo = "MINI"


        End If


        Ok = True

        Me.Close()



    End Sub

    ''' <summary>
    ''' Setting CheckFileExists to False lets a path that does not exist yet be accepted. Cancelling
    ''' returns an empty FileName, which keeps the current text.
    ''' </summary>
    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim open As New OpenFileDialog
        Dim Archivo As String

        open.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"

        open.Multiselect = False
        open.CheckFileExists = False
        open.Title = "Selección del archivo"
        open.ShowDialog()
        If open.FileName <> "" Then
            Archivo = open.FileName
            txtFormato.Texto = Archivo
        End If
        open = Nothing
    End Sub

    ''' <summary>
    ''' This handler also runs on Load and reads the same key, so the box ends up with the same
    ''' value.
    ''' </summary>
    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case TDocto
            Case tipoDocumento.Compras

                txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "COMPRAS", "")

            Case tipoDocumento.DevCompra

                txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "DEVCOMPRAS", "")

            Case tipoDocumento.OrdenesCompra

                txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ORDCOMPRAS", "")

        End Select

    End Sub

    ''' <summary>
    ''' Each radio handler acts only when its own button becomes checked, and the other button's
    ''' event restores the opposite state.
    ''' </summary>
    Private Sub radMini_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMini.CheckedChanged
        If radMini.Checked = True Then
            txtFormato.Enabled = False
        End If
    End Sub

    Private Sub radNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNormal.CheckedChanged
        If radNormal.Checked = True Then
            txtFormato.Enabled = True
        End If
    End Sub
End Class
