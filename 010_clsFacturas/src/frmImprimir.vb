''' <summary>
''' Lets the user choose how to print a document and returns that choice to the caller through the
''' public fields Ok, Formato and Tipo, which are read after the form closes. TDocto must be set
''' before the form is shown, because Load uses it to prefill the format path from Formatos.ini only
''' for remissions. Accepting in normal mode requires a path, saves it to the ini file and copies it
''' to Formato. Mini mode disables the path box and skips both the check and the save, so Formato
''' keeps its previous value.
''' </summary>
Public Class frmImprimir
    Enum tipoDocumento
        Facturas = 1
        Remisiones = 2
        Pedidos = 3
        Cotizaciones = 4
        Devoluciones = 5
    End Enum

    ''' <summary>
    ''' If left at zero it matches no member, so Load prefills nothing.
    ''' </summary>
    Public TDocto As tipoDocumento
    Public Ok As Boolean
    Public Formato As String
    Public Tipo As String = "NORMAL"
    Public Documento As String

    Private Sub frmImprimir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim R As String = Nothing

        If TDocto = tipoDocumento.Remisiones Then
            R = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "REMISIONES", "")
        End If

        txtFormato.Texto = R
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If radNormal.Checked = True Then
            If Len(txtFormato.Texto) = 0 Then
                Mensaje.Mensaje("No has especifado la ruta del formato de Impresión.", "", True, False, True)
                txtFormato.Enfoca()
                Exit Sub
            End If

            ' Every type other than Remisiones is saved under the ALMACEN key, which Load never
            ' reads back.
            If TDocto = tipoDocumento.Remisiones Then
                EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "REMISIONES", txtFormato.Texto)
            Else
                EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", "ALMACEN", txtFormato.Texto)
            End If

            Formato = txtFormato.Texto
            Tipo = "NORMAL"
        Else
            Tipo = "MINI"
        End If

        Ok = True

        Me.Close()
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim I As New OpenFileDialog
        Dim R As String

        I.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        I.Multiselect = False
        ' A path to a file that does not exist yet can still be chosen.
        I.CheckFileExists = False
        I.Title = "Selección del archivo"
        I.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, so the current text is kept.
        If I.FileName <> "" Then
            R = I.FileName
            txtFormato.Texto = R
        End If

        I = Nothing
    End Sub

    Private Sub radMini_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radMini.CheckedChanged
        If radMini.Checked = True Then txtFormato.Enabled = False
    End Sub

    Private Sub radNormal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radNormal.CheckedChanged
        If radNormal.Checked = True Then txtFormato.Enabled = True
    End Sub
End Class
