' Four PrintPage handlers lay out the entries of the shared txt40 array as a narrow receipt,
' working in millimetres with a 72 mm printable width. Each handler walks txt40 from index 0 to
' its upper bound, picks a font from the entry's Tipo and replaces the shared FuenteImpresa. It
' then draws either a text line (centred, left-aligned, or a label with a right-aligned amount) or
' an item row whose number columns are right-aligned by measuring their width. The vertical cursor
' MargenSuperior and the counter contador are shared fields that the handlers only add to, so the
' caller must set MargenSuperior before a print starts. The handlers differ mainly in the columns
' of their item rows.
Imports System.Drawing.Printing
Imports System.Drawing


Partial Public Class clsTermica

    ''' <summary>
    ''' Draws each item as a description line in Arial Black, followed by a row holding the code,
    ''' quantity, price and total. This is the only handler that sizes Pequeña text lines from
    ''' TamanoDeLaFuente instead of a fixed 7 points.
    ''' </summary>
    Private Sub Almacen_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Almacen.PrintPage
        Dim Cadena As String
        ' Centring x for the current text line; it is used only when Alineacion is Centro.
        Dim DesplazamientoHorizontal As Double

        Dim Cadena1 As String

        ' Every coordinate and measured width below is in millimetres. Font sizes stay in points,
        ' because the Font constructor used here takes points by default.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        ' gfx is a shared field holding the same object as e.Graphics. Drawing goes through gfx
        ' while measuring goes through e.Graphics, so both work on one page surface.
        gfx = e.Graphics

        ' The upper bound is inclusive; an empty array has UBound -1 and draws nothing.
        For j = 0 To UBound(txt40)
            If Not txt40(j).EsPartida Then
                Cadena = txt40(j).Texto
                ' Tipo picks the font and point size. Extra 18, Grande 12, Mediana 10 and
                ' NormalNegrita 8 use Arial Black; Normal 8 uses Arial and NormalCursiva 8 uses
                ' Arial Unicode. A Tipo outside these keeps the NombreLetra and TamanoLetra left
                ' by the previous entry.
                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    ' This is the only place where the size comes from TamanoDeLaFuente, so
                    ' Pequeña text lines in this handler follow that setting.
                    TamanoLetra = TamanoDeLaFuente
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                ' The previous entry's font is disposed before it is replaced, so one font per
                ' entry stays live. The last font created remains in FuenteImpresa, and the
                ' line-height step at the end of the entry reads it.
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                ' The width comes back in millimetres. Centring within 72 mm: a 30 mm string gives
                ' x = (72 - 30) / 2 = 21.
                Dim tamano As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena, FuenteImpresa)
                Dim despl As Double = tamano.Width
                DesplazamientoHorizontal = (72 - despl) / 2

                ' A nonzero Valor turns the line into a label plus an amount. A Valor of exactly 0
                ' prints the text alone, so zero amounts do not appear on these lines.
                If txt40(j).Valor <> 0 Then
                    ' Formats with two decimals and group separators, e.g. 1234.5 becomes
                    ' 1,234.50; the separator characters follow the current culture.
                    Cadena1 = Format(txt40(j).Valor, "#,##0.00")
                    Dim tamano2 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                    Dim despl1 As Double = tamano2.Width
                    ' Right-aligns the amount at 72 mm: an amount 14 mm wide starts at 58.
                    Dim DesplazamientoHorizontal1 As Double = 72 - despl1
                    Dim DesplazamientoHorizontalTEXTO As Integer = 0
                    ' Exact, case-sensitive match. Only the label TOTAL moves to the left edge;
                    ' other labels start at 35 mm, halfway across.
                    If Cadena = "TOTAL" Then
                        DesplazamientoHorizontalTEXTO = 1
                    Else
                        DesplazamientoHorizontalTEXTO = 35
                    End If
                    ' Label and amount share the same top edge, so they sit on one row.
                    gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontalTEXTO, MargenSuperior, New StringFormat)
                    gfx.DrawString(Cadena1, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal1, MargenSuperior, New StringFormat)

                Else
                    ' An Alineacion other than Centro or Izquierda draws nothing, but the cursor
                    ' still advances a line below.
                    If txt40(j).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal, MargenSuperior, New StringFormat)
                    ElseIf txt40(j).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                    End If
                End If

            ElseIf txt40(j).EsPartida Then

                ' Same Tipo table as for text lines, except that Pequeña is fixed at 7 points
                ' here.
                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' The description line uses Arial Black at the Tipo's size, whatever font name
                ' Tipo selected.
                FuenteImpresa = New Font("Arial Black", TamanoLetra, FontStyle.Regular)

                gfx.DrawString(txt40(j).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                ' Moves down one line with no extra gap, so the number row sits directly under the
                ' description.
                MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' The font is rebuilt with the Tipo's own font name for the number row.
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)


                Cadena1 = Format(txt40(j).Cantidad, "#,##0.00")

                Dim tamano2 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                Dim despl1 As Double = tamano2.Width
                ' The quantity's right edge is at 35 mm. Codigo is drawn from 1 mm on the same
                ' row, in the space left of the quantity.
                Dim DesplazamientoHorizontal1 As Double = 35 - despl1
                gfx.DrawString(Format(txt40(j).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal1, MargenSuperior, New StringFormat)
                gfx.DrawString(txt40(j).Codigo, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat())
                Cadena1 = Format(txt40(j).Precio, "#,##0.00")

                Dim tamano3 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                Dim despl2 As Double = tamano3.Width
                ' The price ends at 50 mm and the total at 70 mm, giving three right-aligned
                ' number columns with the quantity.
                Dim DesplazamientoHorizontal2 As Double = 50 - despl2
                gfx.DrawString(Format(txt40(j).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal2, MargenSuperior, New StringFormat)

                Cadena1 = Format(txt40(j).Total, "#,##0.00")

                Dim tamano4 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                Dim despl3 As Double = tamano4.Width
                Dim DesplazamientoHorizontal3 As Double = 70 - despl3
                gfx.DrawString(Format(txt40(j).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal3, MargenSuperior, New StringFormat)

            End If
            ' Advances by the current font's line spacing plus a 1 mm gap; GetHeight returns
            ' millimetres here because it uses the page unit. For an item this comes after the
            ' description line's own advance.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 1
            ' Counts entries across calls; these handlers never reset it.
            contador = contador + 1
        Next

    End Sub

    ''' <summary>
    ''' Same layout as the Almacen handler, with two differences. An entry flagged EsTotal is
    ''' printed as a label at 35 mm plus an amount even when Valor is 0, and Pequeña text lines use
    ''' a fixed 7 points.
    ''' </summary>
    Private Sub Compras_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Compras.PrintPage
        Dim Cadena, Cadena1, Cadena2 As String
        Dim DesplazamientoHorizontal As Double

        'Imprimiendo texto con un objeto PrintDocument
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        gfx = e.Graphics

        'Ahora vamos a dibujar el documento que deseamos imprimir
        For j = 0 To UBound(txt40)
            'Definimos el tipo de letra y lo creamos

            If Not txt40(j).EsPartida Then
                Cadena = txt40(j).Texto
                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Dim tamano As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena, FuenteImpresa)
                Dim despl As Double = tamano.Width
                DesplazamientoHorizontal = (72 - despl) / 2

                ' EsTotal is tested before Valor. A flagged line therefore shows its amount even
                ' when it is 0, and its label stays at 35 mm even when the text is TOTAL.
                If txt40(j).EsTotal Then
                    Cadena1 = Format(txt40(j).Valor, "#,##0.00")
                    Dim tamano2 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                    Dim despl1 As Double = tamano2.Width
                    Dim DesplazamientoHorizontal1 As Double = 72 - despl1
                    Dim DesplazamientoHorizontalTEXTO As Integer = 0
                    DesplazamientoHorizontalTEXTO = 35
                    gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontalTEXTO, MargenSuperior, New StringFormat)
                    gfx.DrawString(Cadena1, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal1, MargenSuperior, New StringFormat)

                Else
                    ' Unflagged lines fall back to the Valor test, so only a nonzero amount is
                    ' printed.
                    If txt40(j).Valor <> 0 Then
                        Cadena1 = Format(txt40(j).Valor, "#,##0.00")
                        Dim tamano2 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                        Dim despl1 As Double = tamano2.Width
                        Dim DesplazamientoHorizontal1 As Double = 72 - despl1
                        Dim DesplazamientoHorizontalTEXTO As Integer = 0
                        If Cadena = "TOTAL" Then
                            DesplazamientoHorizontalTEXTO = 1
                        Else
                            DesplazamientoHorizontalTEXTO = 35
                        End If
                        gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontalTEXTO, MargenSuperior, New StringFormat)
                        gfx.DrawString(Cadena1, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal1, MargenSuperior, New StringFormat)

                    Else
                        ' An unmatched Alineacion draws nothing, yet the line still takes vertical
                        ' space.
                        If txt40(j).Alineacion = eAlineacion.Centro Then
                            gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal, MargenSuperior, New StringFormat)
                        ElseIf txt40(j).Alineacion = eAlineacion.Izquierda Then
                            gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                        End If
                    End If
                End If
            ElseIf txt40(j).EsPartida Then
                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' Description in Arial Black at the Tipo size, then one line down before the
                ' number row.
                FuenteImpresa = New Font("Arial Black", TamanoLetra, FontStyle.Regular)

                gfx.DrawString(txt40(j).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)
                Cadena2 = Format(txt40(j).Cantidad, "#,##0.00")

                Dim tamano45 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena2, FuenteImpresa)
                Dim despl45 As Double = tamano45.Width
                ' The quantity column ends at 35 mm, the price at 50 mm and the total at 70 mm,
                ' matching the Almacen item row.
                Dim DesplazamientoHorizontal45 As Double = 35 - despl45

                gfx.DrawString(Format(txt40(j).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal45, MargenSuperior, New StringFormat)
                gfx.DrawString(txt40(j).Codigo, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat()) 'codigo de producto
                Cadena2 = Format(txt40(j).Precio, "#,##0.00")

                Dim tamano50 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena2, FuenteImpresa)
                Dim despl50 As Double = tamano50.Width
                Dim DesplazamientoHorizontal50 As Double = 50 - despl50


                gfx.DrawString(Format(txt40(j).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal50, MargenSuperior, New StringFormat)
                Cadena2 = Format(txt40(j).Total, "#,##0.00")

                Dim tamano49 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena2, FuenteImpresa)
                Dim despl49 As Double = tamano49.Width
                Dim DesplazamientoHorizontal49 As Double = 70 - despl49

                gfx.DrawString(Format(txt40(j).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal49, MargenSuperior, New StringFormat)

            End If
            ' One line height plus 1 mm per entry, after any advance made inside the item branch.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 1
            contador = contador + 1
        Next

    End Sub
    ''' <summary>
    ''' Item rows here are a single line: code at 1 mm, description from 20 mm, quantity ending at
    ''' 45 mm and price ending at 65 mm. There is no total column and no separate description line.
    ''' </summary>
    Private Sub AbonoCxC_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles AbonoCxC.PrintPage
        Dim Cadena As String
        Dim DesplazamientoHorizontal As Double

        Dim Cadena1 As String
        Dim Cadena2 As String

        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        gfx = e.Graphics

        For j = 0 To UBound(txt40)
            If Not txt40(j).EsPartida Then
                Cadena = txt40(j).Texto
                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Dim tamano As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena, FuenteImpresa)
                Dim despl As Double = tamano.Width
                DesplazamientoHorizontal = (72 - despl) / 2

                ' Nonzero Valor: the label goes at 35 mm (or 1 mm for TOTAL) and the amount is
                ' right-aligned at 72 mm.
                If txt40(j).Valor <> 0 Then
                    Cadena1 = Format(txt40(j).Valor, "#,##0.00")
                    Dim tamano2 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                    Dim despl1 As Double = tamano2.Width
                    Dim DesplazamientoHorizontal1 As Double = 72 - despl1
                    Dim DesplazamientoHorizontalTEXTO As Integer = 0

                    If Cadena = "TOTAL" Then
                        DesplazamientoHorizontalTEXTO = 1
                    Else
                        DesplazamientoHorizontalTEXTO = 35
                    End If
                    gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontalTEXTO, MargenSuperior, New StringFormat)
                    gfx.DrawString(Cadena1, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal1, MargenSuperior, New StringFormat)

                Else
                    If txt40(j).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal, MargenSuperior, New StringFormat)
                    ElseIf txt40(j).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                    End If
                End If

            ElseIf txt40(j).EsPartida Then

                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' Code and description both use the Tipo font, unlike the Arial Black description
                ' lines of the Almacen and Compras handlers.
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)


                gfx.DrawString(txt40(j).Codigo, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat())
                ' The description starts at 20 mm on the same row as the code.
                gfx.DrawString(txt40(j).Descripcion, FuenteImpresa, Brushes.Black, 20, MargenSuperior, New StringFormat())
                Cadena2 = Format(txt40(j).Cantidad, "#,##0.00")

                Dim tamano45 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena2, FuenteImpresa)
                Dim despl45 As Double = tamano45.Width
                ' Example: a quantity 10 mm wide starts at 35 mm and ends at 45 mm.
                Dim DesplazamientoHorizontal45 As Double = 45 - despl45

                gfx.DrawString(Format(txt40(j).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal45, MargenSuperior, New StringFormat)

                Cadena2 = Format(txt40(j).Precio, "#,##0.00")

                Dim tamano50 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena2, FuenteImpresa)
                Dim despl50 As Double = tamano50.Width
                ' The price ends at 65 mm, 7 mm short of the 72 mm used for amounts on text lines.
                Dim DesplazamientoHorizontal50 As Double = 65 - despl50


                gfx.DrawString(Format(txt40(j).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal50, MargenSuperior, New StringFormat)

            End If
            ' Advances by the Tipo font's line height plus 1 mm; item rows here take exactly one
            ' line.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 1
            contador = contador + 1
        Next

    End Sub

    ''' <summary>
    ''' Item rows list only the description and the quantity, with a short underscore rule at 65 mm.
    ''' A description longer than 31 characters gets its own line and pushes the quantity to the
    ''' line below.
    ''' </summary>
    Private Sub Selectivo_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Selectivo.PrintPage
        Dim Cadena, Cadena1 As String
        Dim DesplazamientoHorizontal As Double

        'Imprimiendo texto con un objeto PrintDocument
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        gfx = e.Graphics

        'Ahora vamos a dibujar el documento que deseamos imprimir
        For j = 0 To UBound(txt40)
            'Definimos el tipo de letra y lo creamos

            If Not txt40(j).EsPartida Then
                Cadena = txt40(j).Texto
                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Dim tamano As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena, FuenteImpresa)
                Dim despl As Double = tamano.Width
                DesplazamientoHorizontal = (72 - despl) / 2

                ' Same label and amount rule as the Almacen handler: only a nonzero Valor prints
                ' an amount, and TOTAL moves to 1 mm.
                If txt40(j).Valor <> 0 Then
                    Cadena1 = Format(txt40(j).Valor, "#,##0.00")
                    Dim tamano2 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                    Dim despl1 As Double = tamano2.Width
                    Dim DesplazamientoHorizontal1 As Double = 72 - despl1
                    Dim DesplazamientoHorizontalTEXTO As Integer = 0
                    If Cadena = "TOTAL" Then
                        DesplazamientoHorizontalTEXTO = 1
                    Else
                        DesplazamientoHorizontalTEXTO = 35
                    End If
                    gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontalTEXTO, MargenSuperior, New StringFormat)
                    gfx.DrawString(Cadena1, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal1, MargenSuperior, New StringFormat)

                Else
                    If txt40(j).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, DesplazamientoHorizontal, MargenSuperior, New StringFormat)
                    ElseIf txt40(j).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Cadena, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                    End If
                End If
            ElseIf txt40(j).EsPartida Then
                ' Pequeña is fixed at 7 points here too.
                If txt40(j).Tipo = eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(j).Tipo = eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(j).Tipo = eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(j).Tipo = eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(j).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(j).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' Description and quantity share the Tipo font; this handler draws no separate
                ' Arial Black line.
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                ' Length is counted in characters, not in measured width: descriptions of up to 31
                ' characters share the row with the quantity. Len of Nothing is 0, so a missing
                ' description takes this branch.
                If Len(txt40(j).Descripcion) <= 31 Then
                    gfx.DrawString(txt40(j).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                    Cadena1 = Format(txt40(j).Cantidad, "#,##0.00")

                    Dim tamano49 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                    Dim despl49 As Double = tamano49.Width
                    ' The quantity's right edge is at 60 mm, leaving the space from 65 mm onward
                    ' for the rule.
                    Dim DesplazamientoHorizontal49 As Double = 60 - despl49

                    gfx.DrawString(Format(txt40(j).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal49, MargenSuperior, New StringFormat)
                    ' A fixed string at 65 mm on the quantity row, ending before the 72 mm edge
                    ' for most fonts used here.
                    gfx.DrawString("____", FuenteImpresa, Brushes.Black, 65, MargenSuperior, New StringFormat)
                Else
                    gfx.DrawString(txt40(j).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                    ' Drops one line plus a 2 mm gap, so the quantity and rule print beneath a
                    ' long description. With the step after the entry, a long item uses two line
                    ' heights plus 3 mm.
                    MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 2
                    Cadena1 = Format(txt40(j).Cantidad, "#,##0.00")

                    Dim tamano49 As System.Drawing.SizeF = e.Graphics.MeasureString(Cadena1, FuenteImpresa)
                    Dim despl49 As Double = tamano49.Width
                    ' Same 60 mm right edge as the short-description case, so quantities line up
                    ' in both layouts.
                    Dim DesplazamientoHorizontal49 As Double = 60 - despl49

                    gfx.DrawString(Format(txt40(j).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, DesplazamientoHorizontal49, MargenSuperior, New StringFormat)
                    gfx.DrawString("____", FuenteImpresa, Brushes.Black, 65, MargenSuperior, New StringFormat)

                End If


            End If
            ' Advances after every entry; for a long Selectivo item this is the second advance.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx) + 1
            ' Incremented once per entry, including entries that draw nothing.
            contador = contador + 1
        Next

    End Sub

End Class
