Imports System.Drawing
Imports System.Security.Cryptography
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Public Class clsCodigo
    Public Shared Function Codigo128(ByVal Codigo As String, Optional ByVal VerTexto As Boolean = False, Optional ByVal Height As Single = 0) As Object

        Dim NewBarcode128 As New Barcode128()
        NewBarcode128.StartStopText = True
        ' A Height of 0 keeps Barcode128's own default bar height.
        If Height <> 0 Then NewBarcode128.BarHeight = Height
        NewBarcode128.Code = Codigo
        Try
            Dim bm As New Bitmap(NewBarcode128.CreateDrawingImage(Color.Black, Color.White))

            ' Without text, the plain bar image is returned and the caller owns it.
            If VerTexto = False Then Return bm

            Dim ImagenIncluyendoTexto As System.Drawing.Image
            ' The extra 14 pixels form the white strip where the text is drawn.
            ImagenIncluyendoTexto = New Bitmap(bm.Width, bm.Height + 14)
            Dim gr As Graphics = Graphics.FromImage(ImagenIncluyendoTexto)
            Dim whiteBrush As New SolidBrush(Color.White)
            gr.FillRectangle(whiteBrush, 0, 0, bm.Width, bm.Height + 14)
            whiteBrush.Dispose()
            Dim MyFont As System.Drawing.Font = New System.Drawing.Font("Arial", 8)
            Dim myBrush As Brush = New SolidBrush(Color.Black)
            Dim MyStringSize As System.Drawing.SizeF = New SizeF
            MyStringSize = gr.MeasureString(Codigo, MyFont)
            ' This centers the text, for example a 200-pixel barcode with 80-pixel text gives x =
            ' 60; text wider than the bars gives a negative x and is cut off on both sides.
            Dim AnchoTexto As Single = (bm.Width - MyStringSize.Width) / 2
            Dim x As Single = AnchoTexto
            Dim y As Single = bm.Height
            Dim MyStringFormat As New StringFormat
            MyStringFormat.FormatFlags = StringFormatFlags.NoWrap
            gr.DrawImage(bm, 0, 0)
            Dim CodigoUsar As String
            If Codigo.Length >= 2 Then CodigoUsar = Codigo.Substring(1, Codigo.Length - 2)
            gr.DrawString(Codigo, MyFont, myBrush, x, y, MyStringFormat)
            MyStringFormat.Dispose()
            myBrush.Dispose()
            MyFont.Dispose()
            gr.Dispose()
            ' The source bitmap can be disposed here because its pixels were already drawn onto
            ' the returned image.
            bm.Dispose()

            Return ImagenIncluyendoTexto

        Catch ex As Exception
            Throw New Exception("Error al genera el código" & ex.ToString)
        End Try

    End Function


End Class
