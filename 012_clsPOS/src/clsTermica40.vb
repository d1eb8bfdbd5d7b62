' Lays out and prints a receipt from the shared txt40 row array, choosing between a wide layout
' and a narrow one. ImprimeTicket sets the printer name and calls Print on one of two
' PrintDocument objects. The matching PrintPage handler then walks every row: it picks a font from
' the row's Tipo, measures the text, and draws it left, centred or right, or as a label with a
' right-aligned amount. MargenSuperior is the running vertical position in millimetres, and
' contador counts rows; the handlers advance both once per row and keep them on the instance
' between prints.
Imports System.Drawing.Printing
Public Class clsTermica40
    Public CaracteresMaximos As Integer = 40
    Public imageHeight As Integer = 0
    Public MargenIzquierdo As Double = 4
    Public MargenSuperior As Double = 4
    ''' <summary>
    ''' There are two documents with separate PrintPage handlers. This one draws within 72 mm;
    ''' DocumentoAImprimir30 centres within 48 mm and puts right edges at 45 mm.
    ''' </summary>
    Private WithEvents DocumentoAImprimir As PrintDocument = New PrintDocument()
    Private WithEvents DocumentoAImprimir30 As PrintDocument = New PrintDocument()
    Public gfx As System.Drawing.Graphics
    Public FuenteImpresa As System.Drawing.Font
    Public Property TamanoLetra As Integer
        Get
            Return TamanoDeLaFuente
        End Get
        Set(ByVal value As Integer)
            If value <> TamanoDeLaFuente Then
                TamanoDeLaFuente = value
            End If
        End Set
    End Property

    Public Property NombreLetra As String
        Get
            Return NombreDeLaFuente
        End Get
        Set(ByVal value As String)
            If value <> NombreDeLaFuente Then
                NombreDeLaFuente = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' This is the starting font for a first row whose Tipo matches no branch in a PrintPage
    ''' handler.
    ''' </summary>
    Public NombreDeLaFuente As String = "Lucida Console"
    Public TamanoDeLaFuente As Integer = 8
    Public contador As Integer = 0
    ''' <summary>
    ''' The layout comes from the CARACTERES key of Conf.ini in the application folder. Exactly 40,
    ''' which is also the default passed, uses the 72 mm document; any other value uses the narrow
    ''' one. Print raises PrintPage before it returns.
    ''' </summary>
    Public Sub ImprimeTicket(ByVal impresora As String)
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", 40) = 40 Then
            DocumentoAImprimir.PrinterSettings.PrinterName = impresora
            DocumentoAImprimir.Print()
        Else
            DocumentoAImprimir30.PrinterSettings.PrinterName = impresora
            DocumentoAImprimir30.Print()
        End If

    End Sub
    Private Function Renglon(ByVal Incremento) As Double
        Renglon = MargenSuperior + contador * Incremento + imageHeight
    End Function

    Private Sub DocumentoAImprimir_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DocumentoAImprimir.PrintPage
        ' Millimetre units make every coordinate below, MargenSuperior and the GetHeight results
        ' all millimetres on the paper.
        e.Graphics.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        gfx = e.Graphics

        Dim Texto As String
        Dim PosX As Double
        Dim TextoR As String
        Dim PosXR As Double
        Dim Formato As New StringFormat()

        ' UBound of a one-row array is 0, so a single row still prints. HasMorePages is never set,
        ' so all rows land on one page.
        For i As Integer = 0 To UBound(txt40)
            Texto = txt40(i).Texto

            ' SubRayaNormal and Doble have no branch, so such rows keep the previous row's face
            ' and size. Every font is built Regular, so the look differs only by face and size.
            If txt40(i).Tipo = eTipo.Extra Then
                NombreLetra = "Arial Black"
                TamanoLetra = 18
            ElseIf txt40(i).Tipo = eTipo.Grande Then
                NombreLetra = "Arial Black"
                TamanoLetra = 12
            ElseIf txt40(i).Tipo = eTipo.Mediana Then
                NombreLetra = "Arial Black"
                TamanoLetra = 10
            ElseIf txt40(i).Tipo = eTipo.Normal Then
                NombreLetra = "Arial"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.Pequeña Then
                NombreLetra = "Lucida Console"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                NombreLetra = "Arial Black"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                NombreLetra = "Arial Unicode"
                TamanoLetra = 8
            End If

            ' The previous row's font is disposed before it is replaced, so only one Font is alive
            ' at a time. The last one stays in FuenteImpresa after printing.
            If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
            FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

            Dim size As SizeF = e.Graphics.MeasureString(Texto, FuenteImpresa)
            PosX = size.Width
            ' Text is centred within 72 mm: a 30 mm wide text starts at (72 - 30) / 2 = 21 mm.
            ' Text wider than 72 mm gets a negative start.
            PosX = ((72 - PosX) / 2)

            ' A nonzero Valor draws the label at 1 mm and the amount right-aligned to 72 mm,
            ' ignoring Alineacion. For example, 1234.5 formats as 1,234.50, and if that measures
            ' 12 mm it starts at 60 mm.
            If txt40(i).Valor <> 0 Then
                TextoR = Format(txt40(i).Valor, "#,##0.00")
                size = e.Graphics.MeasureString(TextoR, FuenteImpresa)
                PosXR = size.Width
                PosXR = 72 - PosXR

                gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 1, MargenSuperior, Formato)

                gfx.DrawString(TextoR, FuenteImpresa, Brushes.Black, PosXR, MargenSuperior, Formato)

            Else
                ' Lines marked Derecha end at 72 mm.
                If txt40(i).Alineacion = eAlineacion.Centro Then
                    gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, PosX, MargenSuperior, Formato)
                ElseIf txt40(i).Alineacion = eAlineacion.Izquierda Then
                    gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 1, MargenSuperior, Formato)
                ElseIf txt40(i).Alineacion = eAlineacion.Derecha Then
                    gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 72 - size.Width, MargenSuperior, Formato)
                End If
            End If
            ' The row advances by the font's line spacing in millimetres, so larger fonts push
            ' later rows further down.
            MargenSuperior += FuenteImpresa.GetHeight(gfx)
            contador += 1
        Next i
        Formato.Dispose()

    End Sub
    ''' <summary>
    ''' This follows the same flow as the 72 mm handler, with smaller Extra, Grande and Mediana
    ''' sizes and a 48 mm centring width. A 30 mm text centres at (48 - 30) / 2 = 9 mm, and amounts
    ''' and right-aligned text end at 45 mm.
    ''' </summary>
    Private Sub DocumentoAImprimir30_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DocumentoAImprimir30.PrintPage
        e.Graphics.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        gfx = e.Graphics

        Dim Texto As String
        Dim PosX As Double
        Dim TextoR As String
        Dim PosXR As Double
        Dim Formato As New StringFormat()

        For i As Integer = 0 To UBound(txt40)
            Texto = txt40(i).Texto

            If txt40(i).Tipo = eTipo.Extra Then
                NombreLetra = "Arial Black"
                TamanoLetra = 9
            ElseIf txt40(i).Tipo = eTipo.Grande Then
                NombreLetra = "Arial Black"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.Mediana Then
                NombreLetra = "Arial"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.Normal Then
                NombreLetra = "Arial"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.Pequeña Then
                NombreLetra = "Lucida Console"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                NombreLetra = "Arial Black"
                TamanoLetra = 8
            ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                NombreLetra = "Arial Unicode"
                TamanoLetra = 8
            End If

            If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
            FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

            Dim size As SizeF = e.Graphics.MeasureString(Texto, FuenteImpresa)
            PosX = size.Width
            PosX = ((48 - PosX) / 2)

            If txt40(i).Valor <> 0 Then
                TextoR = Format(txt40(i).Valor, "#,##0.00")
                size = e.Graphics.MeasureString(TextoR, FuenteImpresa)
                PosXR = size.Width
                PosXR = 45 - PosXR

                gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 1, MargenSuperior, Formato)

                gfx.DrawString(TextoR, FuenteImpresa, Brushes.Black, PosXR, MargenSuperior, Formato)

            Else
                If txt40(i).Alineacion = eAlineacion.Centro Then
                    gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, PosX, MargenSuperior, Formato)
                ElseIf txt40(i).Alineacion = eAlineacion.Izquierda Then
                    gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 1, MargenSuperior, Formato)
                ElseIf txt40(i).Alineacion = eAlineacion.Derecha Then
                    gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 45 - size.Width, MargenSuperior, Formato)
                End If
            End If
            MargenSuperior += FuenteImpresa.GetHeight(gfx)
            contador += 1
        Next i
        Formato.Dispose()

    End Sub
    ''' <summary>
    ''' This is one ticket row as stored in txt40. Texto, Alineacion, Tipo and Valor drive both
    ''' handlers here. EsPartida switches a row to the four-column item layout in clsTicket80, which
    ''' then reads Cantidad, Descripcion, Precio and Total.
    ''' </summary>
    Public Structure Texto
        Dim Texto As String
        Dim Alineacion As eAlineacion
        Dim Tipo As eTipo
        Dim Valor As Double
        Dim EsPartida As Boolean
        Dim Cantidad As Double
        Dim Descripcion As String
        Dim Precio As Double
        Dim Total As Double
    End Structure

    Public Enum eAlineacion
        Izquierda
        Centro
        Derecha
    End Enum
    Public Enum eTipo
        Extra
        Grande
        Mediana
        Normal
        Pequeña
        NormalNegrita
        NormalCursiva
        SubRayaNormal
        Doble
    End Enum
End Class
