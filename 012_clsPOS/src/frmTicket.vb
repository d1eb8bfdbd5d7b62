''' <summary>
''' Settings form for the receipt. Texts, options and the paper type load from and save to
''' DatosTicket.ini in the application folder, and the logo is kept beside the program as Logo.jpg,
''' where the tickets read it.
''' </summary>
Public Class frmTicket

    ''' <summary>
    ''' Closing here saves nothing, because only btnAceptar writes DatosTicket.ini, so any edits
    ''' since the last Aceptar are lost.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills every control from the DATOS section of DatosTicket.ini, using the same key names that
    ''' btnAceptar writes. A new setting therefore needs a matching read here and a write there.
    ''' </summary>
    Private Sub frmTicket_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim mypath As String = AppPath() & "\" & "DatosTicket.ini"

        txtTitulo.Texto = ObtenerDatosIni(mypath, "DATOS", "TITULO", "")
        txtSubTitulo.Texto = ObtenerDatosIni(mypath, "DATOS", "SUBTITULO", "")
        txtTexto1.Texto = ObtenerDatosIni(mypath, "DATOS", "TEXTO1", "")
        txtTexto2.Texto = ObtenerDatosIni(mypath, "DATOS", "TEXTO2", "")
        txtTexto3.Texto = ObtenerDatosIni(mypath, "DATOS", "TEXTO3", "")
        txtTexto4.Texto = ObtenerDatosIni(mypath, "DATOS", "TEXTO4", "")
        txtTexto5.Texto = ObtenerDatosIni(mypath, "DATOS", "TEXTO5", "")
        txtTexto6.Texto = ObtenerDatosIni(mypath, "DATOS", "TEXTO6", "")

        txtSlogan1.Texto = ObtenerDatosIni(mypath, "DATOS", "SLOGAN1", "")
        txtSlogan2.Texto = ObtenerDatosIni(mypath, "DATOS", "SLOGAN2", "")
        txtSlogan3.Texto = ObtenerDatosIni(mypath, "DATOS", "SLOGAN3", "")
        txtSlogan4.Texto = ObtenerDatosIni(mypath, "DATOS", "SLOGAN4", "")
        txtSlogan5.Texto = ObtenerDatosIni(mypath, "DATOS", "SLOGAN5", "")
        txtSloganLargo.Text = ObtenerDatosIni(mypath, "DATOS", "SSLOGAN", "")

        ' The last argument is the value the control shows when the key is absent. For a first run
        ' with no ini, that gives a logo height of 20 and 1 copy.
        txtAltoLogo.Texto = ObtenerDatosIni(mypath, "DATOS", "ALTOLOGO", 20)

        ' The check boxes get False as their default and read back the Boolean that btnAceptar
        ' stores from Checked.
        chkAhorro.Checked = ObtenerDatosIni(mypath, "DATOS", "AHORRO", False)
        chkTotalPiezas.Checked = ObtenerDatosIni(mypath, "DATOS", "TOTALPIEZAS", False)

        chkID.Checked = ObtenerDatosIni(mypath, "DATOS", "ID", False)
        txtCopias.Texto = ObtenerDatosIni(mypath, "DATOS", "COPIAS", 1)

        Dim mypapeliniFile As String
        mypapeliniFile = AppPath()
        mypapeliniFile = AppPath() & "\" & "DatosTicket.ini"
        ' TIPO is the ticket type the printing reads. "4" is the 58mm ticket; a missing key falls
        ' back to "1", and it and any other type select 80mm.
        Select Case ObtenerDatosIni(mypapeliniFile, "DATOS", "TIPO", "1")
            Case "4"
                cboTipo.SelectedIndex = 1
            Case Else
                cboTipo.SelectedIndex = 0
        End Select


        If IO.File.Exists(AppPath() & "\Logo.jpg") Then
            ' Image.FromFile holds the file open while the image lives, so a Bitmap copy is shown
            ' and the original is released when the Using ends. That release is what lets
            ' btnCargar delete and replace Logo.jpg later.
            Using logoActual As Image = Image.FromFile((AppPath() & "\Logo.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
                img1.Image = New Bitmap(logoActual)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Writes each value back under the key that the load step reads. The form stays open
    ''' afterwards.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click

        Dim mypath As String = AppPath() & "\" & "DatosTicket.ini"

        EscribirDatosIni(mypath, "DATOS", "TITULO", txtTitulo.Texto)
        EscribirDatosIni(mypath, "DATOS", "SUBTITULO", txtSubTitulo.Texto)
        EscribirDatosIni(mypath, "DATOS", "TEXTO1", txtTexto1.Texto)
        EscribirDatosIni(mypath, "DATOS", "TEXTO2", txtTexto2.Texto)
        EscribirDatosIni(mypath, "DATOS", "TEXTO3", txtTexto3.Texto)
        EscribirDatosIni(mypath, "DATOS", "TEXTO4", txtTexto4.Texto)
        EscribirDatosIni(mypath, "DATOS", "TEXTO5", txtTexto5.Texto)
        EscribirDatosIni(mypath, "DATOS", "TEXTO6", txtTexto6.Texto)

        EscribirDatosIni(mypath, "DATOS", "SLOGAN1", txtSlogan1.Texto)
        EscribirDatosIni(mypath, "DATOS", "SLOGAN2", txtSlogan2.Texto)
        EscribirDatosIni(mypath, "DATOS", "SLOGAN3", txtSlogan3.Texto)
        EscribirDatosIni(mypath, "DATOS", "SLOGAN4", txtSlogan4.Texto)
        EscribirDatosIni(mypath, "DATOS", "SLOGAN5", txtSlogan5.Texto)
        EscribirDatosIni(mypath, "DATOS", "SSLOGAN", txtSloganLargo.Text)

        EscribirDatosIni(mypath, "DATOS", "ALTOLOGO", txtAltoLogo.Texto)

        EscribirDatosIni(mypath, "DATOS", "AHORRO", chkAhorro.Checked)
        EscribirDatosIni(mypath, "DATOS", "TOTALPIEZAS", chkTotalPiezas.Checked)

        EscribirDatosIni(mypath, "DATOS", "ID", chkID.Checked)
        EscribirDatosIni(mypath, "DATOS", "COPIAS", txtCopias.Texto)

        ' TIPO in DatosTicket.ini is what the load step reads back into the combo.
        If cboTipo.SelectedIndex = 0 Then
            ' Index 0 is stored as "1", the value the load step turns back into index 0 through
            ' Case Else.
            EscribirDatosIni(mypath, "DATOS", "TIPO", "1")

        Else
            ' Any other index is stored as "4", which the load step maps to index 1, the 58mm
            ' ticket.
            EscribirDatosIni(mypath, "DATOS", "TIPO", "4")
        End If


    End Sub

    ''' <summary>
    ''' Shows the chosen picture in img1 and then replaces Logo.jpg next to the program with a copy
    ''' of the selected file.
    ''' </summary>
    Private Sub btnCargar_Click(sender As System.Object, e As System.EventArgs) Handles btnCargar.Click
        'This code can be used to display the OpenFileDialog.
        Using OpenFileDlg As New OpenFileDialog()
        OpenFileDlg.Filter = "Archivo de logotipo de 300 x 300 pixeles aprox (*.jpg)|*.jpg"
        OpenFileDlg.Multiselect = False
        OpenFileDlg.CheckFileExists = True
        OpenFileDlg.Title = "Archivo de logotipo de 300 x 300 pixeles aprox"
        OpenFileDlg.ShowDialog()
        Dim logo As String
        If OpenFileDlg.FileName <> "" Then
            logo = OpenFileDlg.FileName
        End If

        ' Cancelling the dialog leaves FileName empty, so the method returns with the preview and
        ' Logo.jpg unchanged.
        If logo = "" Then Exit Sub

        Try
            Using logoNuevo As Image = Image.FromFile(logo)
                ' The old image is kept until the new Bitmap is assigned and only then disposed,
                ' so img1 never holds a disposed image.
                Dim logoAnterior As Image = img1.Image
                img1.Image = New Bitmap(logoNuevo)
                If logoAnterior IsNot Nothing Then logoAnterior.Dispose()
            End Using

            ' File.Copy without an overwrite flag throws when the target exists, so the old logo
            ' is deleted first.
            If System.IO.File.Exists(AppPath() & "\Logo.jpg") Then
                System.IO.File.Delete(AppPath() & "\Logo.jpg")
            End If

            ' The picked file is copied byte for byte rather than saved from the preview bitmap.
            System.IO.File.Copy(logo, AppPath() & "\Logo.jpg")

        Catch ex As Exception
            ' A failure in the copy or delete step is reported here after img1 already shows the
            ' new picture, so the preview and Logo.jpg can then differ.
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
        End Using

    End Sub

    ''' <summary>
    ''' Runs PruebaImpresion on a new clsTermica80.clsTermica instance.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim t80 As New clsTermica80.clsTermica
        t80.PruebaImpresion()
        t80 = Nothing
    End Sub
End Class
