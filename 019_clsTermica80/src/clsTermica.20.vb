' Three PrintPage handlers draw one list of ticket entries, txt40, onto a single page each, for 58
' mm paper (Comanda58) and 80 mm paper (Comanda80 and Comanda80Dos). Each handler switches the
' page to millimetres and walks txt40 in array order. For each entry it picks a font from the
' entry's Tipo, then draws either a text row (centred, left-aligned, or a label with a
' right-aligned amount) or an item row (quantity, code and an optional description line). It then
' moves the running y position MargenSuperior down by that font's line height. The handlers share
' state that none of them declares: txt40, MargenSuperior, FuenteImpresa, NombreLetra,
' TamanoLetra, gfx and contador. So txt40 and MargenSuperior must be set before a print job raises
' PrintPage. The 80 mm handlers differ from the 58 mm one only in their 72 mm width, the font and
' style used for NormalCursiva text, and leaving zero quantities blank.
Imports clsConexiones.clsVariables
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Text
Partial Public Class clsTermica


#Region " Impresion Comanda por Letra Termica 9 Letras "

#Region "Impresion Comanda 5.8 X 3.93"

    ''' <summary>
    ''' Draws the whole ticket for 58 mm paper. HasMorePages is never set, so every entry in txt40
    ''' goes on this single page, top to bottom in array order.
    ''' </summary>
    Private Sub Comanda58_PrintPage(ByVal sender As Object, _
                                        ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
     Handles Comanda58.PrintPage

        ' PageUnit must be set before any MeasureString or GetHeight call. Widths, heights and
        ' every x and y below are then in millimetres.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' gfx keeps the page Graphics so that the GetHeight calls below measure against the
        ' printer's resolution; it is only valid while this event is running.
        gfx = e.Graphics

        ' An empty txt40 draws nothing. txt40 must not be Nothing, because UBound then throws.
        For i As Integer = 0 To UBound(txt40)
            ' An entry is either a text row, which uses Texto, Valor and Alineacion, or an item
            ' row, which uses Cantidad, Codigo and Descripcion; EsPartida alone chooses the
            ' layout.
            If Not txt40(i).EsPartida Then
                ' Detalle is drawn, but it is also compared with "*" and "TOTAL", so those exact
                ' strings change behaviour and are not only content.
                Dim Detalle As String = txt40(i).Texto


                ' An entry whose text is exactly "*" beeps on the local machine when printed; it
                ' is still drawn like any other line.
                If Detalle = "*" Then
                    Beep()
                End If

                ' A Tipo outside these cases keeps NombreLetra and TamanoLetra from the previous
                ' entry, because both are class fields.
                If txt40(i).Tipo = eTipo.Extra Then
                    ' An 18-point em is 18 × 25.4 / 72 = 6.35 mm, so one Extra row takes more than
                    ' 6 mm of paper once the line height is added.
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
                    ' Lucida Console is monospaced, so every character of a Pequeña row has the
                    ' same width and columns typed with spaces stay aligned.
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 7
                ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                    ' NormalNegrita gets its heavier look from the Arial Black face, because the
                    ' constructor below only ever passes Italic or Regular, never Bold.
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                End If

                ' Sizes are in points. The line height added to MargenSuperior comes from
                ' GetHeight, which returns millimetres once PageUnit is set.
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' In this text branch only NormalCursiva gets FontStyle.Italic, and it uses the
                ' Arial face.
                FuenteImpresa = New Font(NombreLetra, CSng(TamanoLetra), If(txt40(i).Tipo = eTipo.NormalCursiva, System.Drawing.FontStyle.Italic, System.Drawing.FontStyle.Regular))

                Dim myStringSize As SizeF
                Dim myStringWidth As Double

                ' Measured with the same font it is drawn in, so the centre offset matches the
                ' printed width.
                myStringSize = e.Graphics.MeasureString(Detalle, FuenteImpresa)

                ' SizeF.Width is a Single in page units (millimetres here). It is widened to
                ' Double so the centring arithmetic below can reuse the same variable.
                myStringWidth = myStringSize.Width

                ' This centres the text in a 48 mm printable width. A 20 mm wide text starts at
                ' (48 - 20) / 2 = 14 mm. Text wider than 48 mm gives a negative x.
                myStringWidth = (48 - myStringWidth) / 2

                ' A non-zero Valor makes a label-and-amount row and ignores Alineacion. A zero
                ' Valor prints only the text, placed by Alineacion.
                If txt40(i).Valor <> 0 Then

                    ' "#,##0.00" always gives two decimals and digit grouping, so 1234.5 prints as
                    ' 1,234.50, with separators taken from the current culture.
                    Dim Precio As String = Format(txt40(i).Valor, "#,##0.00")
                    Dim myStringSize1 As SizeF
                    Dim mystringwidth1 As Double
                    ' The amount is measured in the row's own font, so larger Tipo values move it
                    ' further left and its right edge still lands on 48 mm.
                    myStringSize1 = e.Graphics.MeasureString(Precio, FuenteImpresa)

                    mystringwidth1 = myStringSize1.Width

                    ' This right-aligns the amount against the 48 mm edge. An amount 12 mm wide is
                    ' drawn at x = 48 - 12 = 36.
                    mystringwidth1 = 48 - mystringwidth1

                    ' The label starts at 1 mm or 10 mm whatever the width of the amount. Nothing
                    ' clips or wraps it, so a long label can run into the amount drawn on the same
                    ' row.
                    Dim PosicionX As Integer

                    ' The TOTAL label starts at the 1 mm margin; every other label is indented to
                    ' 10 mm.
                    If Detalle = "TOTAL" Then
                        PosicionX = 1
                    Else
                        PosicionX = 10
                    End If

                    ' The label and the amount are both drawn at the current MargenSuperior, so
                    ' they share one printed row and the row advances only once.
                    gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, PosicionX, CSng(MargenSuperior), New StringFormat)
                    gfx.DrawString(Precio, FuenteImpresa, Brushes.Black, CSng(mystringwidth1), CSng(MargenSuperior), New StringFormat)

                Else

                    ' By this point myStringWidth holds the computed left x offset, not the text's
                    ' width.
                    If txt40(i).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, CSng(myStringWidth), CSng(MargenSuperior), New StringFormat)

                    ElseIf txt40(i).Alineacion = eAlineacion.Izquierda Then
                        ' Left-aligned text starts 1 mm from the edge, the same margin as the
                        ' TOTAL label.
                        gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, 1, CSng(MargenSuperior), New StringFormat)

                    End If

                End If


            Else

                ' This test repeats the negation of the outer condition, so it always holds in
                ' this Else branch.
                If txt40(i).EsPartida Then

                    ' Item entries use the same Tipo-to-font mapping as text entries.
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
                        TamanoLetra = 7
                    ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 8
                    ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                        ' Unlike the text branch of this handler, NormalCursiva items map to the
                        ' Arial Unicode face, and the font below is created Regular, so item rows
                        ' are never italic.
                        NombreLetra = "Arial Unicode"
                        TamanoLetra = 8
                    End If

                    If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                    ' Item rows always use FontStyle.Regular; Tipo only changes the face and the
                    ' point size.
                    FuenteImpresa = New Font(NombreLetra, CSng(TamanoLetra), System.Drawing.FontStyle.Regular)

                    DobleRenglon = False
                    If Not DobleRenglon Then
                        ' The quantity is printed even when zero, as 0.00, at the 1 mm margin.
                        gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), _
                                    FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)

                        ' The code starts at 8 mm, leaving 1 mm to 8 mm for the quantity.
                        gfx.DrawString(txt40(i).Codigo, FuenteImpresa, Brushes.Black, CSng(8), CSng(MargenSuperior), New StringFormat)

                        ' In Visual Basic, a Descripcion of Nothing compares equal to "", so an
                        ' item with no description stays on a single row.
                        If txt40(i).Descripcion <> "" Then
                            ' A non-empty Descripcion goes on its own line under the code. Such an
                            ' item takes two line heights: this one plus the advance at the end of
                            ' the loop.
                            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                            ' The description is drawn at the y position just advanced, in the
                            ' same 8 mm column as the code, so it reads as a continuation of the
                            ' item.
                            gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, CSng(8), CSng(MargenSuperior), New StringFormat)
                        End If

                        Dim Renglon As String
                        Dim mystringsize As SizeF
                        Dim mystringwidth As Double

                        Renglon = Format(txt40(i).Precio, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 40 - mystringwidth

                        Renglon = Format(txt40(i).Total, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 48 - mystringwidth

                    ElseIf DobleRenglon Then
                        gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)
                        MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                        gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), _
                                    FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)

                        Dim Renglon As String
                        Dim mystringsize As SizeF
                        Dim mystringwidth As Double

                        Renglon = Format(txt40(i).Precio, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 28 - mystringwidth

                        gfx.DrawString(Format(txt40(i).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, CSng(mystringwidth), CSng(MargenSuperior), New StringFormat)

                        Renglon = Format(txt40(i).Total, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 48 - mystringwidth

                        gfx.DrawString(Format(txt40(i).Total, "#,##0.00"), _
                                        FuenteImpresa, Brushes.Black, CSng(mystringwidth), CSng(MargenSuperior), New StringFormat)

                    End If

                End If
            End If

            ' Every entry advances one line height of its own font, even when nothing was drawn
            ' for it, as with an Alineacion other than Centro or Izquierda.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
            ' contador counts the entries drawn and is not reset in any handler, so it keeps
            ' growing across print jobs.
            contador += 1
        Next i

    End Sub

#End Region

#Region "Impresion Comanda 7.8 X 3.93"

    ''' <summary>
    ''' Same layout as Comanda58_PrintPage for 80 mm paper, but centring and right-aligned amounts
    ''' use a 72 mm printable width instead of 48.
    ''' </summary>
    Private Sub Comanda80_PrintPage(ByVal sender As Object, _
                                        ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
    Handles Comanda80.PrintPage

        ' The x positions for items (1 mm and 8 mm) and for labels (1 mm and 10 mm) match the 58
        ' mm ticket; only the centring width and the amount's right edge change to 72.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        gfx = e.Graphics

        ' All entries go on this one page in array order; HasMorePages is not set here either.
        For i As Integer = 0 To UBound(txt40)
            If Not txt40(i).EsPartida Then
                Dim Detalle As String = txt40(i).Texto


                ' The beep for an entry of exactly "*" behaves as on the 58 mm ticket, and the
                ' entry is still drawn.
                If Detalle = "*" Then
                    Beep()
                End If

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
                    TamanoLetra = 7
                ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                    ' Here NormalCursiva text uses Arial Unicode, and the style passed below is
                    ' Regular, so on 80 mm paper NormalCursiva text prints upright.
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' The previous entry's font is released before its replacement is built; the last
                ' font created stays in FuenteImpresa until the next entry or the next print job
                ' disposes it.
                FuenteImpresa = New Font(NombreLetra, CSng(TamanoLetra), System.Drawing.FontStyle.Regular)

                Dim myStringSize As SizeF
                Dim myStringWidth As Double

                myStringSize = e.Graphics.MeasureString(Detalle, FuenteImpresa)

                myStringWidth = myStringSize.Width

                ' Centring here uses a 72 mm width. A 20 mm wide text starts at (72 - 20) / 2 = 26
                ' mm.
                myStringWidth = (72 - myStringWidth) / 2

                ' Any non-zero Valor, including a negative one, makes a label-and-amount row.
                ' Format prints a negative amount with a leading minus, so it measures wider and
                ' starts further left.
                If txt40(i).Valor <> 0 Then

                    Dim Precio As String = Format(txt40(i).Valor, "#,##0.00")
                    Dim myStringSize1 As SizeF
                    Dim mystringwidth1 As Double
                    myStringSize1 = e.Graphics.MeasureString(Precio, FuenteImpresa)

                    mystringwidth1 = myStringSize1.Width

                    ' The amount ends at the 72 mm edge, so an amount 12 mm wide is drawn at x =
                    ' 60.
                    mystringwidth1 = 72 - mystringwidth1

                    Dim PosicionX As Integer

                    ' The label positions match the 58 mm ticket. With the right edge at 72 mm, a
                    ' label at 10 mm has 24 mm more room before the amount than it has on 58 mm
                    ' paper.
                    If Detalle = "TOTAL" Then
                        PosicionX = 1
                    Else
                        PosicionX = 10
                    End If

                    ' Label and amount share the current y, so one advance at the end of the loop
                    ' covers both.
                    gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, PosicionX, CSng(MargenSuperior), New StringFormat)
                    gfx.DrawString(Precio, FuenteImpresa, Brushes.Black, CSng(mystringwidth1), CSng(MargenSuperior), New StringFormat)

                Else

                    ' A zero Valor with an Alineacion other than Centro or Izquierda draws nothing
                    ' but still takes up a line.
                    If txt40(i).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, CSng(myStringWidth), CSng(MargenSuperior), New StringFormat)

                    ElseIf txt40(i).Alineacion = eAlineacion.Izquierda Then
                        ' Left-aligned text ignores the measured width, so long text runs past the
                        ' right edge rather than wrapping.
                        gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, 1, CSng(MargenSuperior), New StringFormat)

                    End If

                End If


            Else

                ' Always true here, since the outer branch already excludes entries that are not
                ' items.
                If txt40(i).EsPartida Then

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
                        TamanoLetra = 7
                    ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 8
                    ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                        NombreLetra = "Arial Unicode"
                        TamanoLetra = 8
                    End If

                    If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                    ' As in the text branch, only Regular is passed, so the face chosen from Tipo
                    ' is the only difference between item styles.
                    FuenteImpresa = New Font(NombreLetra, CSng(TamanoLetra), System.Drawing.FontStyle.Regular)

                    DobleRenglon = False
                    If Not DobleRenglon Then
                        ' Unlike the 58 mm ticket, a zero quantity is left blank here instead of
                        ' printing 0.00.
                        If txt40(i).Cantidad <> 0 Then

                            ' A negative quantity counts as non-zero and prints with its minus
                            ' sign, in the 1 mm to 8 mm column.
                            gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), _
                                    FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)

                        End If

                        ' The code is drawn at 8 mm even when the quantity is left blank, so codes
                        ' stay in one column down the ticket.
                        gfx.DrawString(txt40(i).Codigo, FuenteImpresa, Brushes.Black, CSng(8), CSng(MargenSuperior), New StringFormat)

                        ' A description of Nothing counts as empty here too, so no second row is
                        ' added for it.
                        If txt40(i).Descripcion <> "" Then
                            ' The advance comes before the draw, so the description lands one line
                            ' height below the code, using the item font's own height.
                            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                            ' Same two-line layout as the 58 mm ticket: the description sits under
                            ' the code at 8 mm.
                            gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, CSng(8), CSng(MargenSuperior), New StringFormat)
                        End If

                        Dim Renglon As String
                        Dim mystringsize As SizeF
                        Dim mystringwidth As Double

                        Renglon = Format(txt40(i).Precio, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 40 - mystringwidth

                        Renglon = Format(txt40(i).Total, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 48 - mystringwidth


                    ElseIf DobleRenglon Then
                        gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)
                        MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                        gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), _
                                    FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)

                        Dim Renglon As String
                        Dim mystringsize As SizeF
                        Dim mystringwidth As Double

                        Renglon = Format(txt40(i).Precio, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 28 - mystringwidth

                        gfx.DrawString(Format(txt40(i).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, CSng(mystringwidth), CSng(MargenSuperior), New StringFormat)

                        Renglon = Format(txt40(i).Total, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 48 - mystringwidth

                        gfx.DrawString(Format(txt40(i).Total, "#,##0.00"), _
                                        FuenteImpresa, Brushes.Black, CSng(mystringwidth), CSng(MargenSuperior), New StringFormat)

                    End If

                End If
            End If

            ' An 8-point em is 8 × 25.4 / 72 ≈ 2.8 mm. GetHeight gives the font's full line
            ' spacing in millimetres, and this is added whether the entry took one row or two.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
            ' contador is the same counter the other two handlers increment, so jobs on any of the
            ' tickets add to it.
            contador += 1
        Next i

    End Sub

#End Region

#Region "Impresion Comanda2"

    ''' <summary>
    ''' Same layout as Comanda80_PrintPage, with a 72 mm width, for the PrintPage event of
    ''' Comanda80Dos.
    ''' </summary>
    Private Sub Comanda80Dos_PrintPage(ByVal sender As Object, _
                                        ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
     Handles Comanda80Dos.PrintPage

        ' This handler lays out the ticket exactly like Comanda80_PrintPage; a change to one of
        ' the 80 mm layouts has to be copied to the other to keep them alike.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        gfx = e.Graphics

        ' txt40 is the same shared array the other handlers read, so whatever it holds when
        ' Comanda80Dos prints is what goes on this ticket.
        For i As Integer = 0 To UBound(txt40)
            If Not txt40(i).EsPartida Then
                Dim Detalle As String = txt40(i).Texto


                ' Entries of exactly "*" beep here as well, once per such entry on this page.
                If Detalle = "*" Then
                    Beep()
                End If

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
                    TamanoLetra = 7
                ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                    ' NormalCursiva text maps to Arial Unicode and is drawn upright, as on the
                    ' other 80 mm ticket.
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                ' Disposing before reassigning keeps only one font per handler alive at a time,
                ' even on long tickets.
                FuenteImpresa = New Font(NombreLetra, CSng(TamanoLetra), System.Drawing.FontStyle.Regular)

                Dim myStringSize As SizeF
                Dim myStringWidth As Double

                myStringSize = e.Graphics.MeasureString(Detalle, FuenteImpresa)

                myStringWidth = myStringSize.Width

                ' 72 mm centring, as in Comanda80_PrintPage.
                myStringWidth = (72 - myStringWidth) / 2

                ' A zero Valor prints only Texto, so an amount that is really zero shows no figure
                ' and is placed by Alineacion instead.
                If txt40(i).Valor <> 0 Then

                    Dim Precio As String = Format(txt40(i).Valor, "#,##0.00")
                    Dim myStringSize1 As SizeF
                    Dim mystringwidth1 As Double
                    myStringSize1 = e.Graphics.MeasureString(Precio, FuenteImpresa)

                    mystringwidth1 = myStringSize1.Width

                    ' The amount ends at the 72 mm edge.
                    mystringwidth1 = 72 - mystringwidth1

                    Dim PosicionX As Integer

                    ' Only an exact "TOTAL" gets the 1 mm start; any other label, such as a
                    ' subtotal, is indented to 10 mm.
                    If Detalle = "TOTAL" Then
                        PosicionX = 1
                    Else
                        PosicionX = 10
                    End If

                    ' Both strings use the same y, giving one printed row per Valor entry.
                    gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, PosicionX, CSng(MargenSuperior), New StringFormat)
                    gfx.DrawString(Precio, FuenteImpresa, Brushes.Black, CSng(mystringwidth1), CSng(MargenSuperior), New StringFormat)

                Else

                    ' Centring subtracts the measured width from 72, so a 30 mm wide text starts
                    ' at (72 - 30) / 2 = 21 mm.
                    If txt40(i).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, CSng(myStringWidth), CSng(MargenSuperior), New StringFormat)

                    ElseIf txt40(i).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(Detalle, FuenteImpresa, Brushes.Black, 1, CSng(MargenSuperior), New StringFormat)

                    End If

                End If


            Else

                ' Always true in this branch, because the outer test already sent non-items
                ' elsewhere.
                If txt40(i).EsPartida Then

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
                        TamanoLetra = 7
                    ElseIf txt40(i).Tipo = eTipo.NormalNegrita Then
                        NombreLetra = "Arial Black"
                        TamanoLetra = 8
                    ElseIf txt40(i).Tipo = eTipo.NormalCursiva Then
                        NombreLetra = "Arial Unicode"
                        TamanoLetra = 8
                    End If

                    ' Item rows always get a fresh Regular font built from the Tipo mapping just
                    ' above.
                    If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                    FuenteImpresa = New Font(NombreLetra, CSng(TamanoLetra), System.Drawing.FontStyle.Regular)

                    DobleRenglon = False
                    If Not DobleRenglon Then
                        ' A zero quantity is left blank, as on the other 80 mm ticket.
                        If txt40(i).Cantidad <> 0 Then

                            ' Only non-zero quantities print here, so a row with Cantidad 0 shows
                            ' just its code and description.
                            gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), _
                                    FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)

                        End If

                        ' The code column starts at 8 mm whether or not a quantity was drawn.
                        gfx.DrawString(txt40(i).Codigo, FuenteImpresa, Brushes.Black, CSng(8), CSng(MargenSuperior), New StringFormat)

                        ' A description of Nothing or "" keeps the item to a single row.
                        If txt40(i).Descripcion <> "" Then
                            ' The extra advance uses the item font's height, so an Extra item's
                            ' description sits a full 18-point line lower.
                            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                            gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, CSng(8), CSng(MargenSuperior), New StringFormat)
                        End If

                        Dim Renglon As String
                        Dim mystringsize As SizeF
                        Dim mystringwidth As Double

                        Renglon = Format(txt40(i).Precio, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 40 - mystringwidth

                        Renglon = Format(txt40(i).Total, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 48 - mystringwidth


                    ElseIf DobleRenglon Then
                        gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)
                        MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                        gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), _
                                    FuenteImpresa, Brushes.Black, CSng(1), CSng(MargenSuperior), New StringFormat)

                        Dim Renglon As String
                        Dim mystringsize As SizeF
                        Dim mystringwidth As Double

                        Renglon = Format(txt40(i).Precio, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 28 - mystringwidth

                        gfx.DrawString(Format(txt40(i).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, CSng(mystringwidth), CSng(MargenSuperior), New StringFormat)

                        Renglon = Format(txt40(i).Total, "#,##0.00")
                        mystringsize = e.Graphics.MeasureString(Renglon, FuenteImpresa)
                        mystringwidth = mystringsize.Width

                        mystringwidth = 48 - mystringwidth

                        gfx.DrawString(Format(txt40(i).Total, "#,##0.00"), _
                                        FuenteImpresa, Brushes.Black, CSng(mystringwidth), CSng(MargenSuperior), New StringFormat)

                    End If

                End If
            End If

            ' After the last entry MargenSuperior holds its starting value plus the height of
            ' every row drawn, since this handler only ever adds to it.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
            ' contador goes up once per entry, including entries for which nothing visible was
            ' drawn.
            contador += 1
        Next i

    End Sub

#End Region

#End Region

End Class
