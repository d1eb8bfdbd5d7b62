' Lays out ticket pages for three print documents by walking the rows of txt40 from first to last
' and drawing text with GDI+ in millimetre units. Each row is either a text row (EsPartida False)
' or an item row (EsPartida True). A text row is drawn centred, left-aligned, or as a label with a
' right-aligned amount. An item row carries a quantity, a description and price columns. The
' handlers share class fields: MargenSuperior as the running vertical cursor, FuenteImpresa as the
' current font, NombreLetra and TamanoLetra as the chosen face and size, gfx as the drawing
' surface and contador as a row counter. MargenSuperior is only ever increased here, so the caller
' must set it to the starting top offset before printing; the handlers differ mainly in usable
' width (72, 64 or 48 mm), font sizes and column positions.
Imports System.IO
Imports System.Drawing.Printing
Partial Public Class clsTermica


    ''' <summary>
    ''' Prints every row on a 72 mm wide layout, then draws the pbCodigos image below the last row.
    ''' Item rows show a row of underscores where the other layouts print prices.
    ''' </summary>
    Private Sub DocumentoSelrolin_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DocumentoSelrolin.PrintPage

        Dim Record As String
        Dim i As Integer
        Dim Area As Rectangle
        Dim Largo As Integer
        Dim y1, y2, y As Double
        Dim Precio As String
        Dim YA As Double
        ' Local, so it starts False on every call and the 5 mm gap before the first item row is
        ' added only once per page.
        Dim iniciodetalle As Boolean = False
        Dim p As Integer
        Dim SF As SizeF
        Dim PosY As Integer

        ' With millimetre units, every x, y, width and line height below is in mm; 72 is the width
        ' used for centring and right alignment here.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' Kept in the shared field so the drawing calls below, and any other member reading gfx,
        ' use this page's surface.
        gfx = e.Graphics


        ' UBound of an empty array is -1, so the loop body never runs; otherwise rows 0 through
        ' Largo are drawn inclusive, in array order.
        Largo = UBound(Me.txt40)
        p = 0
        For i = p To Largo

            ' Text rows: a heading, a free line, or a label with an amount when Valor is non-zero.
            If Me.txt40(i).EsPartida = False Then
                Record = Me.txt40(i).Texto
                ' If Tipo matches none of these branches, NombreLetra and TamanoLetra keep
                ' whatever the previous row (or earlier code) left in them.
                If Me.txt40(i).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf Me.txt40(i).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf Me.txt40(i).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf Me.txt40(i).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf Me.txt40(i).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf Me.txt40(i).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf Me.txt40(i).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                End If
                ' The previous row's font is released before a new one is built, so only one font
                ' object is held at a time; the last one stays in FuenteImpresa after the loop and
                ' sets the line height.
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' Only NormalCursiva is italic; NormalNegrita gets its heavier look from the Arial
                ' Black face, not from a bold style.
                FuenteImpresa = New System.Drawing.Font(NombreLetra, TamanoLetra, If(Me.txt40(i).Tipo = eTipo.NormalCursiva, FontStyle.Italic, FontStyle.Regular))
                SF = e.Graphics.MeasureString(Record, FuenteImpresa)
                'Conocer el ancho del record
                y1 = SF.Width
                '//////////////////////////////
                'Calcular donde inicia a escribir el record
                ' para que salga centrado
                y = 72 - y1
                ' Example: a record measuring 30 mm gives (72 - 30) / 2 = 21 mm. A record wider
                ' than 72 mm gives a negative x and starts left of the page origin.
                y = y / 2
                '////////////////////////////////////////////////////////////////////////
                If Me.txt40(i).Valor <> 0 Then


                    ' A non-zero Valor switches to the label-plus-amount layout; for example,
                    ' 1234.5 formats as 1,234.50, with separators taken from the current culture.
                    Precio = Format$(Me.txt40(i).Valor, "#,##0.00")


                    'calcular el ancho del precio
                    SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                    ' Right alignment: an amount measuring 14 mm starts at 72 - 14 = 58 so that
                    ' its right edge sits at 72 mm.
                    y2 = SF.Width
                    'calcular donde inicia a escribir el precio
                    ' para que quede al lado derecho
                    y2 = 72 - y2
                    '////////////////////////////////////////////////////////////////////////
                    Dim posx As Integer = 0
                    ' Only the exact text TOTAL goes flush left at 1 mm; every other label starts
                    ' at 35 mm, leaving room for the amount on the right.
                    If Record = "TOTAL" Then
                        posx = 1
                    Else
                        posx = 35
                    End If
                    ' Label and amount use the same MargenSuperior, so they share one printed
                    ' line.
                    gfx.DrawString(Record, FuenteImpresa, Brushes.Black, posx, MargenSuperior, New System.Drawing.StringFormat())
                    gfx.DrawString(Precio, FuenteImpresa, Brushes.Black, y2, MargenSuperior, New System.Drawing.StringFormat())
                Else

                    ' An Alineacion other than Centro or Izquierda draws nothing, but the cursor
                    ' still advances at the end of the loop, leaving a blank line.
                    If Me.txt40(i).Alineacion = eAlineacion.Centro Then
                        'Escribir el record
                        gfx.DrawString(Record, FuenteImpresa, Brushes.Black, y, MargenSuperior, New System.Drawing.StringFormat())
                        '/////////////////////////////////////////////////////////

                    ElseIf Me.txt40(i).Alineacion = eAlineacion.Izquierda Then


                        gfx.DrawString(Record, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())

                    End If
                End If
            Else
                ' Item rows: quantity at 1 mm, description at 8 mm and a fixed blank field on the
                ' right.
                If Me.txt40(i).EsPartida = True Then

                    If Me.txt40(i).Tipo = eTipo.Extra Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 18
                    ElseIf Me.txt40(i).Tipo = eTipo.Grande Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 12
                    ElseIf Me.txt40(i).Tipo = eTipo.Mediana Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 10
                    ElseIf Me.txt40(i).Tipo = eTipo.Normal Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(i).Tipo = eTipo.Pequeña Then
                        NombreLetra = "Lucida Console"
                        TamanoLetra = 7
                    ElseIf Me.txt40(i).Tipo = eTipo.NormalNegrita Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 8
                    ElseIf Me.txt40(i).Tipo = eTipo.NormalCursiva Then
                        ' Unlike text rows, an item row with NormalCursiva uses the Arial Unicode
                        ' face and regular style.
                        NombreLetra = "Arial Unicode"
                        TamanoLetra = 8
                    End If
                    ' The first item row on the page is pushed 5 mm lower than the text rows above
                    ' it; later item rows rely on the per-row 5 mm added at the end of the loop.
                    If iniciodetalle = False Then
                        iniciodetalle = True
                        MargenSuperior += 5

                    End If
                    If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                    FuenteImpresa = New System.Drawing.Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                    'imprimir la cantidad
                    gfx.DrawString(Format(Me.txt40(i).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())

                    'imprimir la descripcion
                    gfx.DrawString(Me.txt40(i).Descripcion, FuenteImpresa, Brushes.Black, 8, MargenSuperior, New System.Drawing.StringFormat())

                    ' A fixed underscore string stands in the price column. It is right-aligned to
                    ' 72 mm like the amounts above.
                    Precio = "__________"


                    'calcular el ancho del precio
                    SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                    YA = SF.Width
                    'calcular donde inicia a escribir el precio
                    ' para que quede al lado derecho
                    YA = 72 - YA

                    gfx.DrawString(Precio, FuenteImpresa, Brushes.Black, YA, MargenSuperior, New System.Drawing.StringFormat())

                    ' Observaciones go on their own line at 5 mm. The cursor moves down one font
                    ' height first, so the item takes two lines before the regular advance.
                    If Len(Me.txt40(i).Observaciones) > 0 Then
                        Me.MargenSuperior += FuenteImpresa.GetHeight(gfx)
                        gfx.DrawString(Me.txt40(i).Observaciones, FuenteImpresa, Brushes.Black, 5, MargenSuperior, New System.Drawing.StringFormat())
                    End If

                End If

            End If
            ' GetHeight on a millimetre-unit Graphics returns the line height in mm, so the cursor
            ' moves by exactly one line of the font just used.
            MargenSuperior += FuenteImpresa.GetHeight(gfx)
            ' Item rows get an extra 5 mm below them. Together with the one-off gap, this spaces
            ' the item list wider than the text rows.
            If Me.txt40(i).EsPartida Then
                MargenSuperior += 5
            End If
            ' contador counts every row drawn and is never reset here, so its value carries across
            ' calls.
            contador += 1

        Next
        ' Int truncates, so a cursor of 123.7 mm gives an image top of 123 + 5 = 128 mm.
        PosY = Int(MargenSuperior) + 5
        ' pbCodigos must hold an image at this point; its Width and Height are read right away.
        Dim OriginalImage As Image = pbCodigos.Image

        ' Pixel sizes are divided by 4 and taken as millimetres: a 240 x 120 px image fills a 60 x
        ' 30 mm area whose left edge is at 15 mm.
        Area = New Rectangle(15, PosY, OriginalImage.Width / 4, OriginalImage.Height / 4)

        gfx.DrawImage(OriginalImage, Area)
    End Sub

    ''' <summary>
    ''' Impresora de ticket
    ''' </summary>
    Private Sub printPrimo_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printPrimo.PrintPage


        Dim x As Integer
        Dim Largo As Integer
        Dim y1, y2, y As Double
        Dim Precio As String
        Dim AX As Double
        Dim p As Integer
        Dim PrecioFinal As String
        Dim SF As SizeF

        ' Every handler sets millimetre units before any measuring, because MeasureString and
        ' GetHeight return values in the page unit.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        gfx = e.Graphics
        ' Same row walk as the other handlers, but on a 64 mm wide layout; this handler never
        ' draws an image.
        Largo = UBound(Me.txt40)


        p = 0
        For x = p To Largo

            If Me.txt40(x).EsPartida = False Then
                Dim Record As String = Me.txt40(x).Texto


                ' In this layout every Tipo maps to Arial 8 except Extra, which is Arial 16, so
                ' the other type values change nothing on paper.
                If Me.txt40(x).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial"
                    TamanoLetra = 16
                ElseIf Me.txt40(x).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf Me.txt40(x).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf Me.txt40(x).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf Me.txt40(x).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf Me.txt40(x).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf Me.txt40(x).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New System.Drawing.Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                SF = e.Graphics.MeasureString(Record, FuenteImpresa)
                'Conocer el ancho del record
                y1 = SF.Width
                '//////////////////////////////
                'Calcular donde inicia a escribir el record
                ' para que salga centrado
                y = 64 - y1
                ' Centring against 64 mm: a 20 mm wide record starts at (64 - 20) / 2 = 22 mm.
                y = y / 2
                '////////////////////////////////////////////////////////////////////////
                If Me.txt40(x).Valor <> 0 Then

                    PrecioFinal = Format$(Me.txt40(x).Valor, "#,##0.00")

                    'calcular el ancho del precio
                    SF = e.Graphics.MeasureString(PrecioFinal, FuenteImpresa)

                    y2 = SF.Width
                    'calcular donde inicia a escribir el precio
                    ' para que quede al lado derecho
                    y2 = 64 - y2
                    '////////////////////////////////////////////////////////////////////////
                    Dim posX As Integer = 0
                    ' TOTAL starts at 1 mm and any other label at 25 mm; the amount is
                    ' right-aligned so that it ends at 64 mm.
                    If Record = "TOTAL" Then
                        posX = 1
                    Else
                        posX = 25
                    End If
                    gfx.DrawString(Record, FuenteImpresa, Brushes.Black, posX, MargenSuperior, New System.Drawing.StringFormat())
                    gfx.DrawString(PrecioFinal, FuenteImpresa, Brushes.Black, y2, MargenSuperior, New System.Drawing.StringFormat())
                Else

                    ' As in the other layouts, an unmatched Alineacion prints nothing but still
                    ' takes a line of space.
                    If Me.txt40(x).Alineacion = eAlineacion.Centro Then
                        'Escribir el record
                        gfx.DrawString(Record, FuenteImpresa, Brushes.Black, y, MargenSuperior, New System.Drawing.StringFormat())
                        '/////////////////////////////////////////////////////////

                    ElseIf Me.txt40(x).Alineacion = eAlineacion.Izquierda Then


                        gfx.DrawString(Record, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())


                    End If
                End If
            Else
                If Me.txt40(x).EsPartida = True Then
                    ' Every item type prints in Arial 8 here, whatever its Tipo.
                    If Me.txt40(x).Tipo = eTipo.Extra Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.Grande Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.Mediana Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.Normal Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.Pequeña Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.NormalNegrita Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.NormalCursiva Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    End If

                    If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                    FuenteImpresa = New System.Drawing.Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                    ' DobleRenglon chooses between a one-line item layout and a two-line one. Both
                    ' layouts end with the single line advance at the bottom of the loop.
                    If Me.DobleRenglon = False Then

                        'imprimir la cantidad
                        gfx.DrawString(Format(Me.txt40(x).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())

                        'imprimir la descripcion
                        gfx.DrawString(Me.txt40(x).Descripcion, FuenteImpresa, Brushes.Black, 8, MargenSuperior, New System.Drawing.StringFormat())

                        ' The unit price is right-aligned to 50 mm and the line total to 64 mm,
                        ' giving two number columns; a price measuring 8 mm starts at 42 mm.
                        Precio = Format$(Me.txt40(x).Precio, "#,##0.00")

                        'calcular el ancho del precio
                        SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                        AX = SF.Width
                        'calcular donde inicia a escribir el precio
                        ' para que quede al lado derecho
                        AX = 50 - AX
                        '////////////////////////////////////////////////////////////////////////
                        gfx.DrawString(Format$(Me.txt40(x).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())
                        ' The total is measured separately, so its right edge lands on 64 mm
                        ' whatever its length.
                        Precio = Format$(Me.txt40(x).Total, "#,##0.00")


                        'calcular el ancho del precio
                        SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                        AX = SF.Width
                        'calcular donde inicia a escribir el precio
                        ' para que quede al lado derecho
                        AX = 64 - AX
                        '////////////////////////////////////////////////////////////////////////
                        gfx.DrawString(Format$(Me.txt40(x).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())
                        ' In this handler, Observaciones print only in the one-line layout, on an
                        ' extra line at 5 mm.
                        If Len(Me.txt40(x).Observaciones) > 0 Then
                            Me.MargenSuperior += FuenteImpresa.GetHeight(gfx)
                            gfx.DrawString(Me.txt40(x).Observaciones, FuenteImpresa, Brushes.Black, 5, MargenSuperior, New System.Drawing.StringFormat())
                        End If
                    Else
                        ' Two-line layout: the description gets the first line at 1 mm. The cursor
                        ' then drops one font height, and quantity, Codigo, price and total share
                        ' the second line.
                        If Me.DobleRenglon Then

                            'imprimir la descripcion
                            gfx.DrawString(Me.txt40(x).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())

                            MargenSuperior += FuenteImpresa.GetHeight(gfx)

                            'imprimir la cantidad
                            gfx.DrawString(Format(Me.txt40(x).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())

                            ' Codigo starts at 20 mm, between the quantity at 1 mm and the price
                            ' column.
                            gfx.DrawString(Me.txt40(x).Codigo, FuenteImpresa, Brushes.Black, 20, MargenSuperior, New System.Drawing.StringFormat())

                            Precio = Format$(Me.txt40(x).Precio, "#,##0.00")

                            'calcular el ancho del precio
                            SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                            ' In the two-line layout the price column ends at 60 mm instead of 50,
                            ' because the description no longer shares the line.
                            AX = SF.Width
                            'calcular donde inicia a escribir el precio
                            ' para que quede al lado derecho
                            AX = 60 - AX
                            '////////////////////////////////////////////////////////////////////////
                            gfx.DrawString(Format$(Me.txt40(x).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())
                            Precio = Format$(Me.txt40(x).Total, "#,##0.00")


                            'calcular el ancho del precio
                            SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                            AX = SF.Width
                            'calcular donde inicia a escribir el precio
                            ' para que quede al lado derecho
                            AX = 64 - AX
                            '////////////////////////////////////////////////////////////////////////
                            gfx.DrawString(Format$(Me.txt40(x).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())


                        End If

                    End If

                End If
            End If

            ' One line advance per row, with no extra item spacing as in the 72 mm layout.
            MargenSuperior += FuenteImpresa.GetHeight(gfx)

            ' Same shared counter as the other handlers, increased once per row.
            contador += 1

        Next

    End Sub

    ''' <summary>
    ''' Prints on a 48 mm wide layout. An optional header logo comes first, and an optional footer
    ''' logo is drawn when the loop reaches the last row.
    ''' </summary>
    Private Sub Documento58_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Documento58.PrintPage


        Dim x As Integer
        Dim Largo As Integer
        Dim y1, y2, y As Double
        Dim Precio, PrecioFinal As String
        Dim AX As Double

        Dim p As Integer
        Dim SF As SizeF

        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        gfx = e.Graphics


        ' The header logo is drawn only when Logo.jpg exists in the application folder. The cursor
        ' then moves down by the ALTOLOGO value read from section DATOS of DatosTicket.ini, with
        ' 38 passed as the final argument.
        If System.IO.File.Exists(AppPath() + "\Logo.jpg") Then
            DrawImage()
            Me.MargenSuperior += ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "ALTOLOGO", 38)

        End If
        'IMPRIME DETALLE
        p = 0
        Largo = UBound(Me.txt40)
        For x = p To Largo

            ' The footer check runs at the start of the last iteration, so DrawPie58 is called
            ' before that row is drawn. With an empty txt40 the loop does not run and no footer is
            ' drawn.
            If x = UBound(Me.txt40) Then
                If System.IO.File.Exists(AppPath() + "\LogoPie.jpg") Then
                    DrawPie58()
                End If

            End If
            If Me.txt40(x).EsPartida = False Then
                Dim Record As String = Me.txt40(x).Texto
                ' A record of exactly * sounds a beep; the row is still measured and drawn like
                ' any other.
                If Record = "*" Then
                    Beep()
                End If


                If Me.txt40(x).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf Me.txt40(x).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf Me.txt40(x).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf Me.txt40(x).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf Me.txt40(x).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf Me.txt40(x).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf Me.txt40(x).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New System.Drawing.Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                SF = e.Graphics.MeasureString(Record, FuenteImpresa)
                'Conocer el ancho del record
                y1 = SF.Width
                '//////////////////////////////
                'Calcular donde inicia a escribir el record
                ' para que salga centrado
                y = 48 - y1
                ' Centring against 48 mm: a 20 mm wide record starts at (48 - 20) / 2 = 14 mm.
                y = y / 2
                '////////////////////////////////////////////////////////////////////////
                If Me.txt40(x).Valor <> 0 Then

                    PrecioFinal = Format$(Me.txt40(x).Valor, "#,##0.00")

                    'calcular el ancho del precio
                    SF = e.Graphics.MeasureString(PrecioFinal, FuenteImpresa)

                    y2 = SF.Width
                    'calcular donde inicia a escribir el precio
                    ' para que quede al lado derecho
                    y2 = 48 - y2
                    '////////////////////////////////////////////////////////////////////////
                    Dim posX As Integer = 0
                    ' TOTAL starts at 1 mm and other labels at 10 mm, because of the narrower
                    ' width; the amount ends at 48 mm.
                    If Record = "TOTAL" Then
                        posX = 1
                    Else
                        posX = 10
                    End If
                    gfx.DrawString(Record, FuenteImpresa, Brushes.Black, posX, MargenSuperior, New System.Drawing.StringFormat())
                    gfx.DrawString(PrecioFinal, FuenteImpresa, Brushes.Black, y2, MargenSuperior, New System.Drawing.StringFormat())
                Else

                    If Me.txt40(x).Alineacion = eAlineacion.Centro Then
                        'Escribir el record
                        gfx.DrawString(Record, FuenteImpresa, Brushes.Black, y, MargenSuperior, New System.Drawing.StringFormat())
                        '/////////////////////////////////////////////////////////

                    ElseIf Me.txt40(x).Alineacion = eAlineacion.Izquierda Then


                        gfx.DrawString(Record, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())


                    End If
                End If
            Else
                If Me.txt40(x).EsPartida = True Then
                    If Me.txt40(x).Tipo = eTipo.Extra Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 18
                    ElseIf Me.txt40(x).Tipo = eTipo.Grande Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 12
                    ElseIf Me.txt40(x).Tipo = eTipo.Mediana Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 10
                    ElseIf Me.txt40(x).Tipo = eTipo.Normal Then
                        NombreLetra = "Arial"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.Pequeña Then
                        NombreLetra = "Lucida Console"
                        TamanoLetra = 7
                    ElseIf Me.txt40(x).Tipo = eTipo.NormalNegrita Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 8
                    ElseIf Me.txt40(x).Tipo = eTipo.NormalCursiva Then
                        NombreLetra = "Arial Unicode"
                        TamanoLetra = 8
                    End If

                    If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                    FuenteImpresa = New System.Drawing.Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                    ' One-line layout: quantity at 1 mm and description at 8 mm, with price and
                    ' total right-aligned to 40 and 48 mm. Observaciones are not printed in this
                    ' branch.
                    If Me.DobleRenglon = False Then

                        'imprimir la cantidad
                        gfx.DrawString(Format(Me.txt40(x).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())

                        'imprimir la descripcion
                        gfx.DrawString(Me.txt40(x).Descripcion, FuenteImpresa, Brushes.Black, 8, MargenSuperior, New System.Drawing.StringFormat())


                        Precio = Format$(Me.txt40(x).Precio, "#,##0.00")

                        'calcular el ancho del precio
                        SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                        AX = SF.Width
                        'calcular donde inicia a escribir el precio
                        ' para que quede al lado derecho
                        AX = 40 - AX
                        '////////////////////////////////////////////////////////////////////////
                        gfx.DrawString(Format$(Me.txt40(x).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())

                        Precio = Format$(Me.txt40(x).Total, "#,##0.00")
                        'calcular el ancho del precio
                        SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                        AX = SF.Width
                        'calcular donde inicia a escribir el precio
                        ' para que quede al lado derecho
                        AX = 48 - AX
                        '////////////////////////////////////////////////////////////////////////
                        gfx.DrawString(Format$(Me.txt40(x).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())

                    Else
                        ' Two-line layout: description first, then Observaciones on their own line
                        ' if present, then quantity with price and total. With Observaciones the
                        ' item spans three lines.
                        If Me.DobleRenglon Then


                            'imprimir la descripcion
                            gfx.DrawString(Me.txt40(x).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())

                            ' The cursor moves before drawing Observaciones and again after them.
                            ' Together with the advance at the bottom of the loop, each line gets
                            ' its own height.
                            If Len(Me.txt40(x).Observaciones) > 0 Then
                                Me.MargenSuperior += FuenteImpresa.GetHeight(gfx)
                                gfx.DrawString(Me.txt40(x).Observaciones, FuenteImpresa, Brushes.Black, 5, MargenSuperior, New System.Drawing.StringFormat())
                            End If
                            MargenSuperior += FuenteImpresa.GetHeight(gfx)
                            'imprimir la cantidad
                            gfx.DrawString(Format(Me.txt40(x).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat())


                            Precio = Format$(Me.txt40(x).Precio, "#,##0.00")

                            'calcular el ancho del precio
                            SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                            AX = SF.Width
                            'calcular donde inicia a escribir el precio
                            ' para que quede al lado derecho
                            AX = 28 - AX
                            '////////////////////////////////////////////////////////////////////////
                            gfx.DrawString(Format$(Me.txt40(x).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())
                            Precio = Format$(Me.txt40(x).Total, "#,##0.00")


                            'calcular el ancho del precio
                            SF = e.Graphics.MeasureString(Precio, FuenteImpresa)
                            AX = SF.Width
                            'calcular donde inicia a escribir el precio
                            ' para que quede al lado derecho
                            AX = 48 - AX
                            '////////////////////////////////////////////////////////////////////////
                            gfx.DrawString(Format$(Me.txt40(x).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, AX, MargenSuperior, New System.Drawing.StringFormat())


                        End If

                    End If

                End If
            End If

            ' The line height of the last font created moves the cursor, so a tall Extra heading
            ' pushes the next row further down than a Normal one.
            MargenSuperior += FuenteImpresa.GetHeight(gfx)

            ' Shared row counter, increased once per row and never reset here.
            contador += 1

        Next


    End Sub

End Class
