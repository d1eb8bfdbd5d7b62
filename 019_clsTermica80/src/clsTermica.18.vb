' Lays out rows of text on a narrow printed page from the entries of the shared txt40 array,
' through four PrintPage handlers: Concentrado, ConcentradoGartevik, EstadoCuenta and
' DocumentoAImprimir. Each handler switches the page to millimetres and stores the Graphics in
' gfx. For every entry it then picks a font from Tipo, replaces FuenteImpresa, and draws either a
' free text row or a partida row, before moving the shared MargenSuperior down and incrementing
' contador. Free text rows use one common layout in all four handlers, while partida rows differ
' per handler in which fields they print and in which column. txt40 and MargenSuperior must be set
' before the print event fires, and MargenSuperior keeps its value between calls because nothing
' here resets it.
Partial Public Class clsTermica


    ''' <summary>
    ''' Handler for Concentrado: free text rows follow the common layout, and partida rows print
    ''' only the description at the left edge with Cantidad right-aligned against 65 mm.
    ''' e.HasMorePages is never set, so it stays False and all of txt40 goes on a single page,
    ''' however long.
    ''' </summary>
    Private Sub Concentrado_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Concentrado.PrintPage

        ' Millimetre units turn every x position, MeasureString width and GetHeight value below
        ' into lengths in mm, so constants such as 1, 35, 65 and 72 are distances from the page
        ' origin.
        e.Graphics.PageUnit = Drawing.GraphicsUnit.Millimeter
        ' Kept in the gfx field; drawing goes through gfx while measuring uses e.Graphics, which
        ' is the same object.
        gfx = e.Graphics

        Dim Uind As Integer
        Dim Area As System.Drawing.SizeF
        Dim Txt As String
        Dim PosicionX As Double
        Dim Leyenda As String
        Dim WidthValor As Double
        Dim HorizontalS As Integer

        ' Walks every entry; a zero-length txt40 gives UBound -1 and prints nothing, while an
        ' unassigned txt40 makes UBound throw.
        For Uind = 0 To UBound(txt40, 1)
            ' Free text row: Texto is drawn, optionally with Valor beside it.
            If txt40(Uind).EsPartida = False Then
                Txt = txt40(Uind).Texto
                ' Font chosen from Tipo, with sizes in points even though the page is in mm; if
                ' Tipo matches none of these values, NombreLetra and TamanoLetra keep whatever the
                ' previous row or an earlier call left in them.
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                ' The previous row's font is disposed before it is replaced, so the field holds
                ' one live Font, and the last one stays in FuenteImpresa after the handler
                ' returns.
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' The style is always Regular here, so weight comes only from the family name, as
                ' with Arial Black.
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Area = e.Graphics.MeasureString(Txt, FuenteImpresa)
                PosicionX = Area.Width
                ' Centre position on a 72 mm line: a 30 mm wide text gives (72 - 30) / 2 = 21 mm;
                ' text wider than 72 mm yields a negative x.
                PosicionX = (72 - PosicionX) / 2

                ' A non-zero Valor turns the row into a label and amount pair; a Valor of exactly
                ' 0 falls to the plain text branch, so a zero amount is never printed.
                If txt40(Uind).Valor <> 0 Then
                    ' #,##0.00 groups thousands and keeps two decimals, e.g. 1234.5 becomes
                    ' 1,234.50, with separators taken from the current culture.
                    Leyenda = Format(txt40(Uind).Valor, "#,##0.00")
                    Area = e.Graphics.MeasureString(Leyenda, FuenteImpresa)
                    WidthValor = Area.Width
                    ' Right-aligns the amount so it ends at 72 mm: a 15 mm wide string starts at
                    ' 57 mm.
                    WidthValor = 72 - WidthValor
                    HorizontalS = 0
                    ' Only a label equal to TOTAL starts at the 1 mm margin; any other label
                    ' starts at 35 mm.
                    If Txt = "TOTAL" Then
                        HorizontalS = 1
                    Else
                        HorizontalS = 35
                    End If
                    ' Label and amount share the same y, so a label starting at 35 mm that reaches
                    ' past the amount's start overlaps it.
                    gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, HorizontalS, MargenSuperior, New System.Drawing.StringFormat)
                    gfx.DrawString(Leyenda, FuenteImpresa, Brushes.Black, WidthValor, MargenSuperior, New System.Drawing.StringFormat)
                Else
                    ' An alignment other than Centro or Izquierda draws nothing, yet the row still
                    ' takes vertical space below.
                    If txt40(Uind).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, PosicionX, MargenSuperior, New System.Drawing.StringFormat)
                    ElseIf txt40(Uind).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                    End If
                End If
            ElseIf txt40(Uind).EsPartida = True Then
                ' Partida rows ignore Texto and Valor; the same Tipo-to-font mapping is repeated.
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                ' Descripcion starts at the left margin with no width check, so a long description
                ' can run under the right-aligned quantity.
                gfx.DrawString(txt40(Uind).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                Leyenda = Format(txt40(Uind).Cantidad, "#,##0.00")
                Area = e.Graphics.MeasureString(Leyenda, FuenteImpresa)
                WidthValor = Area.Width
                ' Cantidad ends at 65 mm rather than 72; a 12 mm wide amount starts at 53 mm.
                ' Leyenda is formatted again two lines below from the same value, so the measured
                ' and drawn strings match.
                WidthValor = 65 - WidthValor
                Leyenda = Format(txt40(Uind).Cantidad, "#,##0.00")
                gfx.DrawString(Leyenda, FuenteImpresa, Brushes.Black, WidthValor, MargenSuperior, New System.Drawing.StringFormat)
            End If
            ' Advances by the current font's line height in mm plus a 1 mm gap, so a row with a
            ' larger Tipo pushes the next row further down.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 1

            ' Counts every processed entry, including rows whose alignment drew nothing.
            contador += 1
        Next Uind
    End Sub

    ''' <summary>
    ''' Same flow as Concentrado_PrintPage; only partida rows differ, printing Codigo, Descripcion
    ''' and Observaciones in fixed columns and Total right-aligned against 70 mm.
    ''' </summary>
    Private Sub ConcentradoGartevik_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles ConcentradoGartevik.PrintPage

        e.Graphics.PageUnit = Drawing.GraphicsUnit.Millimeter
        gfx = e.Graphics

        Dim Uind As Integer
        Dim Area As System.Drawing.SizeF
        Dim Txt As String
        Dim PosicionX As Double
        Dim Leyenda As String
        Dim WidthValor As Double
        Dim HorizontalS As Integer

        For Uind = 0 To UBound(txt40, 1)
            If txt40(Uind).EsPartida = False Then
                Txt = txt40(Uind).Texto
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Area = e.Graphics.MeasureString(Txt, FuenteImpresa)
                PosicionX = Area.Width
                PosicionX = (72 - PosicionX) / 2

                If txt40(Uind).Valor <> 0 Then
                    Leyenda = Format(txt40(Uind).Valor, "#,##0.00")
                    Area = e.Graphics.MeasureString(Leyenda, FuenteImpresa)
                    WidthValor = Area.Width
                    WidthValor = 72 - WidthValor
                    HorizontalS = 0
                    If Txt = "TOTAL" Then
                        HorizontalS = 1
                    Else
                        HorizontalS = 35
                    End If
                    gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, HorizontalS, MargenSuperior, New System.Drawing.StringFormat)
                    gfx.DrawString(Leyenda, FuenteImpresa, Brushes.Black, WidthValor, MargenSuperior, New System.Drawing.StringFormat)
                Else
                    If txt40(Uind).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, PosicionX, MargenSuperior, New System.Drawing.StringFormat)
                    ElseIf txt40(Uind).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                    End If
                End If
            ElseIf txt40(Uind).EsPartida = True Then
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                ' Columns start at 1, 10 and 26 mm; DrawString at a point neither wraps nor clips,
                ' so a long Codigo or Descripcion overlaps the next column.
                gfx.DrawString(txt40(Uind).Codigo, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)

                gfx.DrawString(txt40(Uind).Descripcion, FuenteImpresa, Brushes.Black, 10, MargenSuperior, New System.Drawing.StringFormat)
                gfx.DrawString(txt40(Uind).Observaciones, FuenteImpresa, Brushes.Black, 26, MargenSuperior, New System.Drawing.StringFormat)
                Leyenda = Format(txt40(Uind).Total, "#,##0.00")
                Area = e.Graphics.MeasureString(Leyenda, FuenteImpresa)
                WidthValor = Area.Width
                ' Total ends at 70 mm: a 12 mm wide amount starts at 58 mm.
                WidthValor = 70 - WidthValor
                Leyenda = Format(txt40(Uind).Total, "#,##0.00")
                gfx.DrawString(Leyenda, FuenteImpresa, Brushes.Black, WidthValor, MargenSuperior, New System.Drawing.StringFormat)
            End If
            ' The 1 mm gap is the same as in Concentrado.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 1

            contador += 1
        Next Uind
    End Sub

    ''' <summary>
    ''' Same flow again; partida rows here print Codigo at 1 mm, Descripcion at 20 mm and Cantidad
    ''' right-aligned against 75 mm, which is wider than the 72 mm used by free text rows.
    ''' </summary>
    Private Sub EstadoCuenta_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles EstadoCuenta.PrintPage

        e.Graphics.PageUnit = Drawing.GraphicsUnit.Millimeter
        gfx = e.Graphics

        Dim Uind As Integer
        Dim Area As System.Drawing.SizeF
        Dim Txt As String
        Dim PosicionX As Double
        Dim Leyenda As String
        Dim WidthValor As Double
        Dim HorizontalS As Integer

        For Uind = 0 To UBound(txt40, 1)
            If txt40(Uind).EsPartida = False Then
                Txt = txt40(Uind).Texto
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Area = e.Graphics.MeasureString(Txt, FuenteImpresa)
                PosicionX = Area.Width
                PosicionX = (72 - PosicionX) / 2

                If txt40(Uind).Valor <> 0 Then
                    Leyenda = Format(txt40(Uind).Valor, "#,##0.00")
                    Area = e.Graphics.MeasureString(Leyenda, FuenteImpresa)
                    WidthValor = Area.Width
                    WidthValor = 72 - WidthValor
                    HorizontalS = 0
                    If Txt = "TOTAL" Then
                        HorizontalS = 1
                    Else
                        HorizontalS = 35
                    End If
                    gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, HorizontalS, MargenSuperior, New System.Drawing.StringFormat)
                    gfx.DrawString(Leyenda, FuenteImpresa, Brushes.Black, WidthValor, MargenSuperior, New System.Drawing.StringFormat)
                Else
                    If txt40(Uind).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, PosicionX, MargenSuperior, New System.Drawing.StringFormat)
                    ElseIf txt40(Uind).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                    End If
                End If
            ElseIf txt40(Uind).EsPartida = True Then
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                gfx.DrawString(txt40(Uind).Codigo, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)

                gfx.DrawString(txt40(Uind).Descripcion, FuenteImpresa, Brushes.Black, 20, MargenSuperior, New System.Drawing.StringFormat)

                Leyenda = Format(txt40(Uind).Cantidad, "#,##0.00")
                Area = e.Graphics.MeasureString(Leyenda, FuenteImpresa)
                WidthValor = Area.Width
                ' A 14 mm wide amount starts at 75 - 14 = 61 mm.
                WidthValor = 75 - WidthValor
                Leyenda = Format(txt40(Uind).Cantidad, "#,##0.00")
                gfx.DrawString(Leyenda, FuenteImpresa, Brushes.Black, WidthValor, MargenSuperior, New System.Drawing.StringFormat)
            End If
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 1

            contador += 1
        Next Uind
    End Sub

    ''' <summary>
    ''' Handler for the main document: it can add header and footer images, renders NormalCursiva
    ''' free text in italic Arial, chooses between one-line and two-line partida layouts through
    ''' DobleRenglon, and advances rows without the extra 1 mm gap.
    ''' </summary>
    Private Sub DocumentoAImprimir_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DocumentoAImprimir.PrintPage

        e.Graphics.PageUnit = Drawing.GraphicsUnit.Millimeter
        gfx = e.Graphics

        Dim Uind As Integer
        Dim Area As System.Drawing.SizeF
        Dim Txt As String
        Dim PosicionX As Double
        Dim Leyenda As String
        Dim WidthValor As Double
        Dim HorizontalS As Integer

        Dim WidthStr As String
        Dim WidthValor1 As Double

        Dim WidthStr1 As String
        Dim WidthValor2 As Double

        ' If Logo.jpg exists in the application folder, DrawImage runs before any row is drawn.
        ' Rows are then pushed down by the ALTOLOGO value from the DATOS section of
        ' DatosTicket.ini, with 38 passed to ObtenerDatosIni as its last argument.
        If System.IO.File.Exists(AppPath() & "\Logo.jpg") Then
            DrawImage()
            MargenSuperior += ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "ALTOLOGO", 38)
        End If

        For Uind = 0 To UBound(txt40, 1)

            ' DrawPie runs while the last entry is handled, before that entry is drawn and before
            ' the final MargenSuperior advance, and only if LogoPie.jpg exists.
            If Uind = UBound(txt40, 1) Then
                If System.IO.File.Exists(AppPath() & "\LogoPie.jpg") Then
                    DrawPie()
                End If
            End If
            If txt40(Uind).EsPartida = False Then
                Txt = txt40(Uind).Texto
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' Only this handler gives NormalCursiva an italic style, applied to Arial; its
                ' partida branch below still uses regular Arial Unicode for that Tipo.
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, If(txt40(Uind).Tipo = eTipo.NormalCursiva, FontStyle.Italic, FontStyle.Regular))

                Area = e.Graphics.MeasureString(Txt, FuenteImpresa)
                PosicionX = Area.Width
                PosicionX = (72 - PosicionX) / 2

                If txt40(Uind).Valor <> 0 Then
                    Leyenda = Format(txt40(Uind).Valor, "#,##0.00")
                    Area = e.Graphics.MeasureString(Leyenda, FuenteImpresa)
                    WidthValor = Area.Width
                    WidthValor = 72 - WidthValor
                    HorizontalS = 0
                    If Txt = "TOTAL" Then
                        HorizontalS = 1
                    Else
                        HorizontalS = 35
                    End If
                    gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, HorizontalS, MargenSuperior, New System.Drawing.StringFormat)
                    gfx.DrawString(Leyenda, FuenteImpresa, Brushes.Black, WidthValor, MargenSuperior, New System.Drawing.StringFormat)
                Else
                    If txt40(Uind).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, PosicionX, MargenSuperior, New System.Drawing.StringFormat)
                    ElseIf txt40(Uind).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Txt, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                    End If
                End If
            ElseIf txt40(Uind).EsPartida = True Then
                If txt40(Uind).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(Uind).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(Uind).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(Uind).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(Uind).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(Uind).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                ' DobleRenglon picks the partida layout: False fits quantity, description, price
                ' and total on one line, and True puts the description alone on a first line.
                If DobleRenglon = False Then
                    ' Cantidad starts at 1 mm and Descripcion at 8 mm, so a quantity string wider
                    ' than about 7 mm runs into the description.
                    gfx.DrawString(Format(txt40(Uind).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                    gfx.DrawString(txt40(Uind).Descripcion, FuenteImpresa, Brushes.Black, 8, MargenSuperior, New System.Drawing.StringFormat)
                    WidthStr = Format(txt40(Uind).Precio, "#,##0.00")
                    Area = e.Graphics.MeasureString(WidthStr, FuenteImpresa)
                    WidthValor1 = Area.Width
                    ' Precio ends at 60 mm and Total at 72 mm; e.g. a 10 mm wide price starts at
                    ' 50 mm.
                    WidthValor1 = 60 - WidthValor1
                    gfx.DrawString(Format(txt40(Uind).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, WidthValor1, MargenSuperior, New System.Drawing.StringFormat)
                    WidthStr1 = Format(txt40(Uind).Total, "#,##0.00")
                    Area = e.Graphics.MeasureString(WidthStr1, FuenteImpresa)
                    WidthValor2 = Area.Width
                    WidthValor2 = 72 - WidthValor2
                    gfx.DrawString(Format(txt40(Uind).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, WidthValor2, MargenSuperior, New System.Drawing.StringFormat)
                    ' A non-empty Observaciones adds a further line indented 5 mm; Len returns 0
                    ' for Nothing, so a missing note is skipped. The step down uses the bare font
                    ' height.
                    If Len(txt40(Uind).Observaciones) > 0 Then
                        MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                        gfx.DrawString(txt40(Uind).Observaciones, FuenteImpresa, Brushes.Black, 5, MargenSuperior, New System.Drawing.StringFormat)
                    End If
                ElseIf DobleRenglon = True Then
                    ' Two-line layout: the description is on its own line, then quantity, Codigo
                    ' at 20 mm, price and total follow on the next line, with the same right edges
                    ' of 60 and 72 mm.
                    gfx.DrawString(txt40(Uind).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                    ' Moves down one line height before the numeric line; the advance after the
                    ' branch covers that second line.
                    MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                    gfx.DrawString(Format(txt40(Uind).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New System.Drawing.StringFormat)
                    gfx.DrawString(txt40(Uind).Codigo, FuenteImpresa, Brushes.Black, 20, MargenSuperior, New System.Drawing.StringFormat)
                    WidthStr = Format(txt40(Uind).Precio, "#,##0.00")
                    Area = e.Graphics.MeasureString(WidthStr, FuenteImpresa)
                    WidthValor1 = Area.Width
                    WidthValor1 = 60 - WidthValor1
                    gfx.DrawString(Format(txt40(Uind).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, WidthValor1, MargenSuperior, New System.Drawing.StringFormat)
                    WidthStr1 = Format(txt40(Uind).Total, "#,##0.00")
                    Area = e.Graphics.MeasureString(WidthStr1, FuenteImpresa)
                    WidthValor2 = Area.Width
                    WidthValor2 = 72 - WidthValor2
                    gfx.DrawString(Format(txt40(Uind).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, WidthValor2, MargenSuperior, New System.Drawing.StringFormat)
                End If
            End If

            ' The row advance here is the bare line height, so rows sit 1 mm closer than in the
            ' other three handlers, and a two-line partida takes two line heights in total.
            MargenSuperior += FuenteImpresa.GetHeight(gfx)
            contador += 1
        Next Uind

    End Sub
End Class
