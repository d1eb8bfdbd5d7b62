' Builds order tickets for a table from a sale's pending items and prints them, and draws prepared
' ticket lines onto a page. Each ImprimeComanda method opens a connection, reads the sale's items
' whose AUX flag is not 'X', flags items 'X' and closes the connection. It then queues header,
' item and footer lines through Añade and AñadePartida before printing a document to a printer
' named in Conf.ini. The Pedidos80 page handler walks the txt40 array in order and moves the
' shared MargenSuperior field down one font height per row, drawing everything on a single page in
' millimetre units. The varID, gfx and FuenteImpresa fields are class state shared by these
' methods.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System


Partial Public Class clsTermica

    ''' <summary>
    ''' Draws each txt40 row from index 0 to its upper bound at the current MargenSuperior, so x
    ''' positions such as 1, 8, 40 and 72 are millimetre offsets. Rows flagged EsPartida use the
    ''' item layout and the rest are plain text lines. MargenSuperior is only increased here, so the
    ''' first row's height comes from whatever value the field held when printing began.
    ''' </summary>
    Private Sub Pedidos80_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Pedidos80.PrintPage
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        Me.gfx = e.Graphics
        Dim renglones As Integer = 0

        ' An empty txt40 has an upper bound of -1, so the loop body never runs and nothing is
        ' drawn.
        For i As Integer = renglones To UBound(txt40)

            ''AQUI SE HACE CADA RENGLON
            If txt40(i).EsPartida = False Then
                '' SI NO ES PARTIDA

                Dim Linea As String = txt40(i).Texto
                ' A row whose text is exactly "*" sounds a beep, but it is still measured and
                ' drawn like any other line.
                If Linea = "*" Then
                    Beep()
                End If

                ' Maps the row's Tipo to a font face and point size. A Tipo not listed here keeps
                ' the face and size left by the previous row.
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
                ' The previous row's font is disposed before it is replaced, so only one Font
                ' created here is held at a time; the last one stays in FuenteImpresa after the
                ' page is drawn.
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Dim L1 As String = Linea
                Dim sz As SizeF
                sz = e.Graphics.MeasureString(L1, FuenteImpresa)
                Dim ANCHO1 As Double = sz.Width
                ' Gives half the unused width of a 72 mm line. For example, text 30 mm wide gives
                ' (72 - 30) / 2 = 21, so it starts 21 mm in and ends 21 mm before the right edge.
                Dim ANCHO1A As Double = (72 - ANCHO1) / 2 'ES MITAD


                ' A nonzero Valor turns the row into a label and amount pair. The amount is
                ' right-aligned to 72 mm, so an amount 15 mm wide starts at 57 mm.
                If txt40(i).Valor <> 0 Then
                    Dim D1 As String = Format(txt40(i).Valor, "#,##0.00")
                    sz = e.Graphics.MeasureString(D1, FuenteImpresa)
                    Dim ANCHO2 As Double = sz.Width
                    Dim ANCHO2A As Double = 72 - ANCHO2
                    Dim m As Integer
                    ' Only the exact label "TOTAL" starts at 1 mm. Every other labelled amount is
                    ' indented to 10 mm.
                    If L1 = "TOTAL" Then
                        m = 1
                    Else
                        m = 10
                    End If
                    gfx.DrawString(L1, FuenteImpresa, Brushes.Black, m, MargenSuperior, New StringFormat)
                    gfx.DrawString(D1, FuenteImpresa, Brushes.Black, ANCHO2A, MargenSuperior, New StringFormat)
                Else
                    ' Without a value, Alineacion decides where the text goes. Any alignment other
                    ' than Centro or Izquierda draws nothing, but the row still takes up vertical
                    ' space below.
                    If txt40(i).Alineacion = eAlineacion.Centro Then
                        gfx.DrawString(L1, FuenteImpresa, Brushes.Black, ANCHO1A, MargenSuperior, New StringFormat)
                    ElseIf txt40(i).Alineacion = eAlineacion.Izquierda Then
                        gfx.DrawString(L1, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)
                    End If

                End If

            ElseIf txt40(i).EsPartida = True Then

                ''TIPO DE LETRA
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
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)


                'LADO IZQUIERDO
                'DOS RENGLONES

                DobleRenglon = False

                If DobleRenglon = False Then

                    ' Quantity always goes at 1 mm. The code is drawn at 8 mm and a blank
                    ' underline at 40 mm on the same line.
                    gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), FuenteImpresa,
                                    Brushes.Black, 1, MargenSuperior, New StringFormat)

                    ' When Precio differs from Cantidad and Descripcion is not empty, a second
                    ' line shows Precio in brackets with no decimals, for example "[25]", followed
                    ' by the description at 8 mm. When Precio and Cantidad are equal, only the
                    ' first line is drawn.
                    If txt40(i).Precio <> txt40(i).Cantidad Then
                        gfx.DrawString(txt40(i).Codigo, FuenteImpresa, Brushes.Black, 8, MargenSuperior,
                                    New StringFormat)
                        gfx.DrawString("_______", FuenteImpresa, Brushes.Black, 40, MargenSuperior,
                                    New StringFormat)


                        If Not txt40(i).Descripcion = "" Then
                            ' Moves down one line height of the current font for the second line.
                            ' This is in addition to the advance applied after every row.
                            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
                            gfx.DrawString("[" & Format(txt40(i).Precio, "#,##0") & "]", FuenteImpresa,
                                        Brushes.Black, 1, MargenSuperior, New StringFormat)
                            gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, 8, MargenSuperior,
                                        New StringFormat)
                        End If
                    Else
                        gfx.DrawString(txt40(i).Codigo, FuenteImpresa, Brushes.Black, 8, MargenSuperior,
                                    New StringFormat)
                        gfx.DrawString("_______", FuenteImpresa, Brushes.Black, 40, MargenSuperior,
                                    New StringFormat)
                    End If

                    Dim D1 As String = Format(txt40(i).Precio, "#,##0.00")
                    Dim sz As SizeF
                    sz = e.Graphics.MeasureString(D1, FuenteImpresa)
                    Dim ANCHO1 As Double = sz.Width
                    Dim ANCHO1A As Double = 40 - ANCHO1


                    D1 = Format(txt40(i).Total, "#,##0.00")
                    sz = e.Graphics.MeasureString(D1, FuenteImpresa)
                    ANCHO1 = sz.Width
                    ANCHO1A = 48 - ANCHO1

                ElseIf DobleRenglon = True Then

                    gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat)

                    MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)


                    'AQUI SE HACE EL SEGUNDO RENGLON
                    gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), FuenteImpresa,
                                    Brushes.Black, 1, MargenSuperior, New StringFormat)

                    Dim D1 As String = Format(txt40(i).Precio, "#,##0.00")
                    Dim sz As SizeF
                    sz = e.Graphics.MeasureString(D1, FuenteImpresa)
                    Dim ANCHO1 As Double = sz.Width
                    Dim ANCHO1A As Double = 28 - ANCHO1

                    gfx.DrawString(Format(txt40(i).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, ANCHO1A, MargenSuperior, New StringFormat)


                    D1 = Format(txt40(i).Total, "#,##0.00")
                    sz = e.Graphics.MeasureString(D1, FuenteImpresa)
                    ANCHO1 = sz.Width
                    ANCHO1A = 48 - ANCHO1

                    gfx.DrawString(Format(txt40(i).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, ANCHO1A, MargenSuperior, New StringFormat)


                End If

            End If

            ' Every row advances by the height of the font it was drawn with, so rows of different
            ' Tipo are spaced unevenly. The contador field is incremented once per row and is not
            ' reset in this handler.
            MargenSuperior = MargenSuperior + FuenteImpresa.GetHeight(gfx)
            contador = contador + 1

        Next i

    End Sub

    ''' <summary>
    ''' Prints the order ticket for sale ID through Comanda58 and cuts each item's observations to
    ''' 25 characters. Items already flagged 'X' are excluded, so when a printer is configured,
    ''' calling again for the same sale lists only the items added since the last call.
    ''' </summary>
    Public Sub ImprimeComanda58(ByVal ID As Long, ByVal Mesa As String, ByVal Observaciones As String)

        varID = ID
        Dim BD As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        ' The connection prepared by BD.Conexion is shared by DamePartidas, the SELECT and the
        ' UPDATE commands, and it is closed once they finish.
        BD.Conexion(Conn)


        Dim Dr As DataRow
        Dim Dt As New DataTable
        Dim Dt2 As DataTable

        Dim rP As New sPartidas
        Dt2 = New DataTable

        ' Item and piece totals are read before the ticket rows are selected. They appear on the
        ' ticket only when TOTALPIEZAS is on.
        rP = DamePartidas(BD, Conn)


        Añade("COMANDA", eTipo.Extra, True)
        ' Uses the current clock, not the sale's time. The date shows day, abbreviated month and
        ' two-digit year, and the time uses a 12-hour clock with the AM/PM designator; both follow
        ' the current culture.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal)
        Añade("MESA " & Mesa, eTipo.Normal)
        ' An empty or Nothing Observaciones has Len 0, so no line is added for it.
        If Len(Observaciones) > 0 Then
            Añade(Observaciones, eTipo.Normal)
        End If
        Añade("-", eTipo.Normal)
        Añade("CANT     DESCRIPCION", eTipo.NormalNegrita, False)
        Añade("--------------------------------------------------", eTipo.NormalNegrita)

        ' Selects only this sale's items that are not yet flagged 'X' and whose code exists in
        ' INVENTARIO, in item ID order. The varID value is concatenated into the query text.
        Dim SQL As String = _
      ("SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, " & _
      "dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.OBSERVACIONES, dbo.PARTIDAS.ID  " & _
      " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
      " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
      " WHERE dbo.CABEZAS.ID = " & varID & " AND PARTIDAS.AUX<>'X' ORDER BY dbo.PARTIDAS.ID")
        Dt = BD.LeerSQL(SQL, Conn)


        Dim Q1 As String = ""

        ' Marks as printed only the items read above, and only when a printer is configured below.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "") <> "" Then
            ' Each row that was read is flagged by its own ID through a parameter, so items
            ' inserted after the SELECT stay unflagged for a later ticket.
            For Each Dr In Dt.Rows
                Dim Marca As New SqlCommand("UPDATE PARTIDAS SET AUX='X' WHERE ID=@ID", Conn)
                Marca.Parameters.AddWithValue("@ID", Dr("ID"))
                Marca.ExecuteNonQuery()
            Next
        End If

        ' The connection is closed before any lines are added, so the ticket is built from the
        ' in-memory table.
        Conn.Close()
        For Each Dr In Dt.Rows
            ' Mid keeps at most the first 25 characters, and a NULL observation becomes an empty
            ' string through ToString. The last two arguments are passed as 0.
            AñadePartida(Dr("DESCRIPCION"), Dr("CANTIDAD"), Mid(Dr("OBSERVACIONES").ToString(), 1, 25), 0, 0)
        Next


        Añade("-----------------------------------------------", eTipo.NormalNegrita, True)
        Añade("", eTipo.Pequeña)

        ' This flag is read from DatosTicket.ini rather than Conf.ini, with False given as the
        ' default.
        Dim Totales As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If Totales = True Then
            Añade("TOTAL PARTIDAS: " & rP.Partidas & ", PIEZAS: " & rP.Piezas, eTipo.Pequeña, False)
            Añade("", eTipo.Pequeña)
        End If


        Dim IMPRESORAPOS As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' An empty IMPRESORAPOS skips printing altogether. The items stay unmarked.
        If Not IMPRESORAPOS = "" Then
            ' If the name does not match an installed printer, Print raises an exception after the
            ' items have already been flagged 'X'.
            Comanda58.PrinterSettings.PrinterName = IMPRESORAPOS
            Comanda58.Print()
        End If

        ' Clears the document and graphics references once printing returns.
        Comanda58 = Nothing
        gfx = Nothing

    End Sub

    ''' <summary>
    ''' Follows the same flow as ImprimeComanda58, but prints through Comanda80 and cuts
    ''' observations to 35 characters.
    ''' </summary>
    Public Sub ImprimeComanda80(ByVal ID As Long, ByVal Mesa As String, ByVal Observaciones As String)

        varID = ID
        Dim BD As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        BD.Conexion(Conn)

        Dim Dr As DataRow
        Dim Dt As New DataTable
        Dim Dt2 As DataTable

        Dim rP As New sPartidas
        Dt2 = New DataTable

        rP = DamePartidas(BD, Conn)

        Añade("COMANDA", eTipo.Extra, True)
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal)
        Añade("MESA " & Mesa, eTipo.Normal)
        If Len(Observaciones) > 0 Then
            Añade(Observaciones, eTipo.Normal)
        End If
        Añade("-", eTipo.Normal)
        Añade("CANT     DESCRIPCION", eTipo.NormalNegrita, False)
        Añade("--------------------------------------------------", eTipo.NormalNegrita)


        Dim SQL As String = _
      ("SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, " & _
      "dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.OBSERVACIONES, dbo.PARTIDAS.ID  " & _
      " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
      " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
      " WHERE dbo.CABEZAS.ID = " & varID & " AND PARTIDAS.AUX<>'X' ORDER BY dbo.PARTIDAS.ID")
        Dt = BD.LeerSQL(SQL, Conn)


        Dim Q1 As String = ""

        ' Marks as printed only the items read above, and only when a printer is configured below.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "") <> "" Then
            For Each Dr In Dt.Rows
                Dim Marca As New SqlCommand("UPDATE PARTIDAS SET AUX='X' WHERE ID=@ID", Conn)
                Marca.Parameters.AddWithValue("@ID", Dr("ID"))
                Marca.ExecuteNonQuery()
            Next
        End If

        Conn.Close()
        For Each Dr In Dt.Rows
            ' Observations are cut to 35 characters here, which is 10 more than the 58 mm ticket
            ' allows.
            AñadePartida(Dr("DESCRIPCION"), Dr("CANTIDAD"), Mid(Dr("OBSERVACIONES").ToString(), 1, 35), 0, 0)

        Next


        Añade("-----------------------------------------------", eTipo.NormalNegrita, True)
        Añade("", eTipo.Pequeña)

        Dim Totales As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If Totales = True Then
            Añade("TOTAL PARTIDAS: " & rP.Partidas & ", PIEZAS: " & rP.Piezas, eTipo.Pequeña, False)
            Añade("", eTipo.Pequeña)
        End If


        Dim IMPRESORAPOS As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' An empty IMPRESORAPOS skips printing. In that case the flagging loop above did not run
        ' either, so the items stay pending.
        If Not IMPRESORAPOS = "" Then
            Comanda80.PrinterSettings.PrinterName = IMPRESORAPOS
            Comanda80.Print()
        End If

        Comanda80 = Nothing
        gfx = Nothing

    End Sub

    ''' <summary>
    ''' Splits one sale's pending items into two tickets by inventory line, using the LINEAS1 and
    ''' LINEAS2 settings from Conf.ini. Each group that has rows is printed through the same
    ''' Comanda80Dos document, to IMPRESORA1 or IMPRESORA2, and no totals are printed.
    ''' </summary>
    Public Sub ImprimeComanda80Dos(ByVal ID As Long, ByVal Mesa As String, ByVal Observaciones As String)

        varID = ID
        Dim ARCHIVOINI As String
        Dim LINEAS11 As String
        Dim LINEAS22 As String

        Dim BD As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        BD.Conexion(Conn)

        Dim Dr As DataRow
        Dim Dt1 As New DataTable 'LINEAS1
        Dim Dt2 As DataTable
        Dim DTS As New DataTable 'LINEAS2

        Dt2 = New DataTable

        ARCHIVOINI = AppPath() & "\Conf.ini"
        LINEAS11 = ObtenerDatosIni(ARCHIVOINI, "DATOS", "LINEAS1", "")
        LINEAS22 = ObtenerDatosIni(ARCHIVOINI, "DATOS", "LINEAS2", "")
        ' Wraps each setting in single quotes for the IN list, so LINEAS1 = A gives IN('A'). An
        ' empty setting gives IN(''), which matches only items whose LINEA is an empty string.
        LINEAS11 = "'" & LINEAS11 & "'"
        LINEAS22 = "'" & LINEAS22 & "'"


        Dim SQL As String = _
            "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, " & _
            "dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.OBSERVACIONES  " & _
            " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  " & _
            "dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
            " WHERE dbo.CABEZAS.ID = " & varID & " AND PARTIDAS.AUX<>'X' " & _
            "  AND INVENTARIO.LINEA IN(" & LINEAS11 & ") " &
            "ORDER BY dbo.PARTIDAS.ID"
        ' The two queries read the same pending items filtered by the two line lists. An item
        ' whose line appears in both lists is printed on both tickets.
        Dt1 = BD.LeerSQL(SQL, Conn)

        SQL = _
            "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, " & _
            "dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.OBSERVACIONES  " & _
            " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  " & _
            "dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
            " WHERE dbo.CABEZAS.ID = " & varID & " AND PARTIDAS.AUX<>'X' " & _
            "  AND INVENTARIO.LINEA IN(" & LINEAS22 & ") " &
            "ORDER BY dbo.PARTIDAS.ID"
        DTS = BD.LeerSQL(SQL, Conn)

        Dim Q1 As String = ""

        ' Flags every item of the sale as 'X' in one statement. This happens before printing,
        ' whether or not a printer is configured, and includes items in neither line list.
        BD.EjecutaSQL("UPDATE PARTIDAS SET AUX='X' WHERE IDVENTA=" & varID, Conn)

        Conn.Close()


        ' Each ticket is built and printed only when its group has rows, so a sale with items only
        ' in LINEAS2 prints a single ticket.
        If Dt1.Rows.Count > 0 Then

            Añade("COMANDA", eTipo.Extra, True)
            Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal)
            Añade("MESA " & Mesa, eTipo.Normal)
            If Len(Observaciones) > 0 Then
                Añade(Observaciones, eTipo.Normal)
            End If
            Añade("-", eTipo.Normal)
            Añade("CANT     DESCRIPCION", eTipo.NormalNegrita, False)
            Añade("--------------------------------------------------", eTipo.NormalNegrita)

            For Each Dr In Dt1.Rows
                AñadePartida(Dr("DESCRIPCION"), Dr("CANTIDAD"), Mid(Dr("OBSERVACIONES").ToString(), 1, 35), 0, 0)
            Next


            Añade("-----------------------------------------------", eTipo.NormalNegrita, True)
            Añade("", eTipo.Pequeña)

            'NO SE IMPRIMEN TOTALES

            Dim IMPRESORAICOT As String = ObtenerDatosIni(ARCHIVOINI, "DATOS", "IMPRESORA1", "")
            If Not IMPRESORAICOT = "" Then
                Comanda80Dos.PrinterSettings.PrinterName = IMPRESORAICOT
                Comanda80Dos.Print()
            End If
        End If 'DE RENGLON1


        If DTS.Rows.Count > 0 Then

            ' ContadorR is set to -1 only before the second ticket's lines are added, after the
            ' first ticket may already have been printed with the same document.
            ContadorR = -1

            Añade("COMANDA", eTipo.Extra, True)
            Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal)
            Añade("MESA " & Mesa, eTipo.Normal)
            If Len(Observaciones) > 0 Then
                Añade(Observaciones, eTipo.Normal)
            End If
            Añade("-", eTipo.Normal)
            Añade("CANT     DESCRIPCION", eTipo.NormalNegrita, False)
            Añade("--------------------------------------------------", eTipo.NormalNegrita)


            For Each Dr In DTS.Rows
                AñadePartida(Dr("DESCRIPCION"), Dr("CANTIDAD"), Mid(Dr("OBSERVACIONES").ToString(), 1, 35), 0, 0)

            Next


            Añade("-----------------------------------------------", eTipo.NormalNegrita, True)
            Añade("", eTipo.Pequeña)

            'BUSCAR IMPRESORA ICOT
            Dim IMPRESORAICOT As String = ObtenerDatosIni(ARCHIVOINI, "DATOS", "IMPRESORA2", "")
            ' An empty IMPRESORA2 skips this ticket, although its items were already flagged
            ' above.
            If Not IMPRESORAICOT = "" Then
                Comanda80Dos.PrinterSettings.PrinterName = IMPRESORAICOT
                Comanda80Dos.Print()
            End If

        End If

        ' Clears the shared document and graphics references after both tickets.
        Comanda80Dos = Nothing
        gfx = Nothing

    End Sub
End Class
