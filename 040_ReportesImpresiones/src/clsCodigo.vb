' Draws a value as a Code 39 barcode bitmap via iTextSharp, optionally copied onto a taller white
' canvas with the value captioned underneath.
Imports iTextSharp.text.pdf

Public Class clsCodigo
    Public Shared Function Codigo128(ByVal Codigo As String, Optional ByVal VerTexto As Boolean = False, _
                   Optional ByVal Height As Single = Nothing) As Object

        Dim code As New Barcode39
        code.StartStopText = True
        ' A Single Nothing is 0, so a height of 0 keeps the default bar height.
        If Height <> Nothing Then code.BarHeight = Height
        code.Code = Codigo
        'retorno  
        Try
            Dim bm As Bitmap = New Bitmap(code.CreateDrawingImage(Color.Black, Color.White))

            ' Without a caption the caller gets the barcode bitmap directly.
            If VerTexto = False Then Return bm

            ' Adds a 14-pixel strip below the bars for the caption.
            Dim objImage As Image = New Bitmap(bm.Width, bm.Height + 14)
            Dim grafico As Graphics = Graphics.FromImage(objImage)
            Dim miFondo As SolidBrush = New SolidBrush(Color.White)
            grafico.FillRectangle(miFondo, 0, 0, bm.Width, bm.Height + 14)

            Dim memFont As Font = New Font("Arial", 8)
            Dim miBrocha As SolidBrush = New SolidBrush(Color.Black)
            Dim miTamanyo As SizeF = New SizeF
            miTamanyo = grafico.MeasureString(Codigo, memFont)

            ' Centres the text; a 200-pixel barcode and 60-pixel text give X = 70, and X goes
            ' negative when the text is wider.
            Dim sngX As Single = (bm.Width - miTamanyo.Width) / 2
            Dim sngY As Single = bm.Height
            Dim miFormato As StringFormat = New StringFormat()
            miFormato.FormatFlags = StringFormatFlags.NoWrap

            grafico.DrawImage(bm, 0, 0)
            grafico.DrawString(Codigo, memFont, miBrocha, sngX, sngY, miFormato)
            miFormato.Dispose()
            miBrocha.Dispose()
            miFondo.Dispose()
            memFont.Dispose()
            grafico.Dispose()
            bm.Dispose()
            Return objImage

        Catch ex As Exception
            ' Any drawing failure is rethrown with the full original exception text appended.
            Throw New Exception("Error al genera el código" + ex.ToString())
        End Try

    End Function
End Class
