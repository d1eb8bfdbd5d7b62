' Builds the SAT verification QR of the stamped period invoice and adds a Folios addenda to its
' XML. GeneraQR joins the UUID, both RFCs, the padded total from DameTotal and the last characters
' of the seal from DameSello into the text, encodes it with the colours held by the form and saves
' it as QR.jpg in the application folder. Adenda loads the XML at Path, appends the addenda
' holding Observaciones and saves it over the same file.
Imports clsCFDI.mx.facturacfdi.v33
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Drawing.Imaging
Imports ThoughtWorks.QRCode.Codec
Imports ClassLibrary1
Imports System.Security.Cryptography
Imports System.IO.Directory
Imports System.Xml.Linq ' libreria para el acceso a archivos xml usando xdocument
Imports FenlaTix

' The 3.3 period form's QR (with its total and seal) and combo search, as frmTimbrado33 has them, and its addenda, as frmTimbradoPeriodo40 has it.
Partial Public Class frmTimbradoPeriodo33

    Private Sub GeneraQR()
        'clase usada
        Dim info As String
        'USADA
        info = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" & txtUUID.Text & "&re=" & txtRFC.Texto & "&rr=" & txtRFCCliente.Texto & "&tt=" & DameTotal(txtTotal.Valor) & "&fe=" & DameSello()
        txtTextoQR.Text = info
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4
        Me.pColorFondo.BackColor = Color.FromArgb(Me.colorFondoQR)

        Me.pColorQR.BackColor = Color.FromArgb(Me.colorQR)


        If (txtEscalaPixel.Text.Trim = "") Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", MsgBoxStyle.Information)
            txtEscalaPixel.Focus()
            Exit Sub
        Else
            If Val(txtEscalaPixel.Text) = 0 Then
                txtEscalaPixel.Text = 4
            End If
        End If
        Dim encoder = New QRCodeEncoder()
        encoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        encoder.QRCodeScale = Int32.Parse(txtEscalaPixel.Text)
        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
            Case "Medio (15%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M
            Case "Alto (25%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            Case "Muy alto (30%)"
                encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.H
        End Select
        encoder.QRCodeVersion = 0
        encoder.QRCodeBackgroundColor = System.Drawing.Color.FromArgb(Me.colorFondoQR)
        encoder.QRCodeForegroundColor = System.Drawing.Color.FromArgb(Me.colorQR)
        Try
            If opForzarUTF.Checked Then
                imgQR.Image = encoder.Encode(Me.txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else
                imgQR.Image = encoder.Encode(Me.txtTextoQR.Text)
            End If
            ' Each run overwrites QR.jpg; encoding or saving errors are shown in a message box and
            ' not raised.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), ImageFormat.Jpeg)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For I = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit For
            End If
        Next
    End Sub

    Private Sub Adenda()
        ' Load the XML file you will be saving.

        Dim mallPath As String
        ' Ruta del archivo
        mallPath = Path
        ' Carga el archivo XML
        Dim myXmlDoc As New XmlDocument
        ' With no resolver, external references in the file are not fetched while loading.
        myXmlDoc.XmlResolver = Nothing
        myXmlDoc.Load(mallPath)
        ' Crea el elemento Addenda
        Dim tienda As XmlElement = myXmlDoc.CreateElement("cfdi:Addenda", _Namespaceuri)
        ' Crea el elemento parte
        Dim parte As XmlElement = myXmlDoc.CreateElement("cfdi:Folios", _Namespaceuri)
        parte.InnerText = Observaciones

        tienda.AppendChild(parte)
        ' The addenda goes after the root's existing children, and each call adds another one.
        myXmlDoc.DocumentElement.AppendChild(tienda)

        ' Guarda el archivo XML
        myXmlDoc.Save(mallPath)

    End Sub

    ''' <summary>
    ''' Six decimals, then as many zeros prepended as the position of the point plus one: 1234.5
    ''' gives "1234.500000", point at 5, six zeros, "0000001234.500000"; 0.5 formats as ".500000"
    ''' and becomes "00.500000".
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        'clase usada
        Dim Total As String
        Dim Pos As String
        Total = Format(Monto, "##########.000000")
        Pos = InStr(Total, ".") + 1
        For I As Integer = 1 To Pos
            Total = "0" & Total
        Next I
        DameTotal = Total
    End Function

    ''' <summary>
    ''' Mid from Len minus 7 returns the last eight characters of strSelloCFD.
    ''' </summary>
    Private Function DameSello()
        'clase usada
        DameSello = Mid(strSelloCFD, Len(strSelloCFD) - 7)
    End Function

End Class
