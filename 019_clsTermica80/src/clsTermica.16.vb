' Builds and prints a 40-column point-of-sale ticket for the sale whose CABEZAS ID is varID, and
' draws logo images onto the shared gfx surface. Imprime7 reads text and feature switches from
' DatosTicket.ini and Conf.ini in the application folder. It then reads the sale header, its lines
' (merged with a linked return when Devolucion finds one), its income payments and, optionally,
' loyalty points, adding each ticket line through Añade before sending DocumentoAImprimir to the
' configured printer. DrawImage places the top logo at a fixed top edge. DrawPie and DrawPie58
' draw the footer logo at the current MargenSuperior and move it down, so later output starts
' below the image.
Option Strict Off
Option Explicit On

Imports System
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class clsTermica

    Private Sub Imprime7()

        ' Every flag and text below falls back to the default given as the last argument (False or
        ' empty) when the key is absent, so a missing DatosTicket.ini yields a ticket with no
        ' custom header or slogans.
        Dim Ahorra As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)
        Titulo = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TITULO", "")
        SubTitulo = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SUBTITULO", "")
        Texto1 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO1", "")
        Texto2 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO2", "")
        Texto3 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO3", "")
        Texto4 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO4", "")
        Texto5 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO5", "")
        Texto6 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO6", "")
        Slogan1 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN1", "")
        Slogan2 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN2", "")
        Slogan3 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN3", "")
        Slogan4 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN4", "")
        Slogan5 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN5", "")
        ' The reprint banner goes before the title, so it is the first line of the ticket.
        If EsReimpresion Then Añade("R E I M P R E S I O N", eTipo.Grande, True, , , , 40)

        Añade(Titulo, eTipo.Extra, True, , , , 40)
        Añade(SubTitulo, eTipo.Grande, True, , , , 40)

        Añade(Texto1, eTipo.Normal, True, , , , 40)
        Añade(Texto2, eTipo.Normal, True, , , , 40)
        Añade(Texto3, eTipo.Normal, True, , , , 40)
        Añade(Texto4, eTipo.Normal, True, , , , 40)
        Añade(Texto5, eTipo.Normal, True, , , , 40)
        Añade(Texto6, eTipo.Normal, True, , , , 40)

        ' "hh" with "tt" gives 12-hour time with an AM/PM designator; the month abbreviation from
        ' "MMM" follows the current culture.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True, , , , 40)

        'Rellenamos los Datasets para luego poder mandar a imprimir
        Dim Conexion As New clsConexiones.clsConexiones
        ' The same Cnn is handed to Conexion.Conexion and then to every query below, including the
        ' DameUsuario, DameCliente, DamePartidas, Devolucion and Ahorro helpers.
        Dim Cnn As New SqlClient.SqlConnection
        Conexion.Conexion(Cnn)

        Dim RowTicket As DataRow
        Dim Catalogo As New DataTable
        Dim DatosTicket As New DataTable
        Dim CatalogoPagos As New DataTable

        'Tomamos los datos de la cabeza
        DatosTicket = Conexion.LeerSQL("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, SUBTOTAL_ANTES_DESC AS SUBTOTAL, DESCUENTO_MONTO AS DESCUENTO, DESCUENTO_PORC  FROM CABEZAS WHERE ID=" & varID, Cnn)

        ' Every DatosTicket(0) access requires that varID matches a CABEZAS row; with an empty
        ' result the row index throws.
        Añade("FOLIO: " & DatosTicket(0)("FOLIO") & " USR: " & DameUsuario(DatosTicket(0)("USUARIO"), Conexion, Cnn), eTipo.Normal, False, , , , 40)

        Añade("", eTipo.Pequeña, True, , , , 40)

        ' The customer line is skipped for the counter customer code "MOSTR".
        If DatosTicket(0)("CLIENTE") <> "MOSTR" Then
            Dim clte As sCliente = DameCliente(DatosTicket(0)("CLIENTE"), Conexion, Cnn)
            ' With SALDOCLIENTE on, the balance is appended to the name, for example a balance of
            ' 1234.5 prints as "1,234.50".
            Dim MostrarSaldo As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SALDOCLIENTE", False)
            If Not MostrarSaldo Then Añade(clte.Nombre, eTipo.NormalNegrita, False, , , , 40)
            If MostrarSaldo Then Añade(clte.Nombre & " " & Format(clte.Saldo, "#,##0.00"), eTipo.NormalNegrita, False, , , , 40)
        End If

        ' The DBNull test comes first so Len is never applied to a null address; addresses of two
        ' characters or fewer are not printed.
        If DatosTicket(0)("DIRECCION") IsNot DBNull.Value Then If Len(DatosTicket(0)("DIRECCION")) > 2 Then Añade(DatosTicket(0)("DIRECCION"), eTipo.NormalNegrita, False, , , , 40)

        'Instrucciones para obtener la suma de los totales de las piezas
        Dim TotalPiezas As sPartidas = DamePartidas(Conexion, Cnn)

        ' The column header is laid out to match AñadePartida, whose description is cut to 23
        ' characters below.
        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False, , , , 40)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, , , , 40)

        ' For a plain sale TOTAL is list price times quantity, so the line's DESCUENTO_PORC does
        ' not reduce it; ordering by PARTIDAS.ID prints lines in the order they were captured.
        Dim Consulta As String = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.DESCUENTO_PORC AS PORC_DESC, dbo.PARTIDAS.PRECIO_LISTA*PARTIDAS.CANTIDAD AS TOTAL, dbo.INVENTARIO.DESCRIPCION  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        Dim IdDevolucion As Long = Devolucion(varID, Conexion, Cnn)

        ' When a linked return exists, lines from both sales are read together and TOTAL comes
        ' from the stored PARTIDAS.TOTAL instead of being computed.
        If IdDevolucion > 0 Then Consulta = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID IN (" & varID & "," & IdDevolucion & ") ORDER BY dbo.PARTIDAS.ID"

        Catalogo = Conexion.LeerSQL(Consulta, Cnn)

        'COBRO DEL TICKET
        '-----------------

        Dim Sufijo As String = ""
        ' Only income rows (TIPO = 'I') for this sale are read; they become the payment-concept
        ' lines after the total.
        Consulta = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & Sufijo & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & " FROM         INGRESOS_EGRESOS INNER JOIN " & " CABEZAS" & Sufijo & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & Sufijo & ".ID " & " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND " & " INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & Sufijo & ".ID"

        CatalogoPagos = Conexion.LeerSQL(Consulta, Cnn)
        Dim Puntos As Double = 0
        ' Unlike the other switches, ACUMULA is read from Conf.ini, section DatosTicket.
        Dim Acumula As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DatosTicket", "ACUMULA", False)

        If Acumula Then
            Dim DTPuntos As New DataTable
            DTPuntos = Conexion.LeerSQL("SELECT PUNTOS FROM CABEZA WHERE ID=" & varID, Cnn)
            Puntos = DTPuntos(0)(0)
        End If

        Cnn.Close()

        Dim TotalDevs As Double = 0
        For Each RowTicket In Catalogo.Rows

            AñadePartida(RowTicket("CODIGO"), RowTicket("CANTIDAD"), Mid(RowTicket("DESCRIPCION"), 1, 23), RowTicket("PRECIO"), RowTicket("TOTAL"))

            ' Lines with a negative quantity are treated as returns; a row with quantity -2 and
            ' total -150 adds 150 to TotalDevs.
            If RowTicket("CANTIDAD") < 0 Then TotalDevs += Math.Abs(RowTicket("TOTAL"))

        Next

        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, , , , 40)

        ' The printed total is the stored sale total minus returns, so a TOTAL of 500 with 150
        ' returned prints 350.
        Dim TotalVenta As Double = DatosTicket(0)("TOTAL") - TotalDevs
        Dim SubTotal As Double = DatosTicket(0)("SUBTOTAL")
        Dim Descuento As Double = DatosTicket(0)("DESCUENTO")

        ' Subtotal and discount appear only when the header carries a positive discount amount.
        If Descuento > 0 Then
            Añade("SUBTOTAL", eTipo.NormalCursiva, True, "SUBTOTAL", SubTotal, , 40)
            Añade("DESCUENTO " & DatosTicket(0)("DESCUENTO_PORC") & "%", eTipo.NormalCursiva, True, "DESCUENTO " & DatosTicket(0)("DESCUENTO_PORC") & "%", Descuento, , 40)
        End If

        Añade("TOTAL", eTipo.Extra, True, "TOTAL", TotalVenta, , 40)

        Añade(EnLetras(TotalVenta), eTipo.Pequeña, , , , , 40)

        For Each RowTicket In CatalogoPagos.Rows
            Añade(RowTicket("CONCEPTO"), eTipo.NormalCursiva, , RowTicket("CONCEPTO"), RowTicket("IMPORTE"), , 40)
        Next

        ' Payment and change are printed only when a cash payment greater than zero was recorded.
        If DatosTicket(0)("PAGO") > 0 Then
            Añade("PAGO", eTipo.Mediana, , "PAGO", DatosTicket(0)("PAGO"), , 40)
            Añade("CAMBIO", eTipo.Mediana, , "CAMBIO", DatosTicket(0)("CAMBIO"), , 40)
        End If

        ' Returns are repeated as their own amount line after the payments so the reader can see
        ' what was subtracted.
        If TotalDevs > 0 Then Añade("DEVS", eTipo.Mediana, , "DEVS", TotalDevs, , 40)

        Añade("", eTipo.Pequeña, True, , , , 40)

        Dim TotalPiezasMostr As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If TotalPiezasMostr Then
            Añade("TOTAL PARTIDAS: " & TotalPiezas.Partidas & ", PIEZAS: " & Format(TotalPiezas.Piezas, "#,##0.00"), eTipo.Pequeña, , , , , 40)
            Añade("", eTipo.Pequeña, True, , , , 40)
        End If

        If Ahorra Then

            Dim MontoAhorro As Double = Ahorro(Conexion, Cnn)
            If MontoAhorro > 0 Then Añade("USTED AHORRO " & Format(MontoAhorro, "#,##0.00"), eTipo.Mediana, True, , , , 40)

        End If

        ' Puntos stays 0 unless ACUMULA was on, so this line only appears when points accumulation
        ' is enabled.
        If Puntos > 0 Then Añade("Puntos ganados en esta venta: " & Format(Puntos, "#,##0.00"), eTipo.Normal, True, , , , 40)

        Añade(Slogan1, eTipo.Normal, True, , , , 40)
        Añade(Slogan2, eTipo.Normal, True, , , , 40)
        Añade(Slogan3, eTipo.Normal, True, , , , 40)
        Añade(Slogan4, eTipo.Normal, True, , , , 40)
        Añade(Slogan5, eTipo.Normal, True, , , , 40)

        Dim bMostrID As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "ID", False)
        If bMostrID Then Añade("ID Facturación: " & varID, eTipo.Normal, True, , , , 40)

        Dim SSlogan As String = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")
        Dim Caracter As String

        ' SSLOGAN is word-wrapped into rows of at most 35 characters: each emitted row is removed
        ' from the front of SSlogan, and DeNuevo restarts the scan on what is left.
        If Len(SSlogan) > 0 Then
DeNuevo:

            Dim t As Integer
            Dim Fila As String = ""
            t = 0

            For x As Integer = 1 To Len(SSlogan)
                Caracter = Mid(SSlogan, x, 1)
                If Caracter <> " " Then
                    Fila = Fila & Caracter
                Else
                    Fila = Fila & " "
                    t = t + 1

                    ' Once a space pushes Fila past 35 characters, the trailing space is trimmed
                    ' and Fila is cut back to its last space. This repeats until Fila fits or
                    ' holds a single word. For example, 36 characters ending in "…FINAL " drops
                    ' "FINAL" and keeps the text up to the space before it.
                    If Len(Fila) > 35 Then
                        GoTo Calar
Hecho:
                        Fila = Trim(Fila)
                        Fila = Mid(Fila, 1, InStrRev(Fila, " "))
Calar:
                        If Len(Fila) > 35 AndAlso InStr(Trim(Fila), " ") > 0 Then GoTo Hecho
                        Añade(Fila, eTipo.Normal, True, , , , 40)
                        ' Fila ends with the space it was cut at, so Mid starting at Len(Fila)
                        ' begins on that space and LTrim drops it; for "AAA BBB" with Fila "AAA ",
                        ' Mid gives " BBB" and LTrim leaves "BBB".
                        SSlogan = Mid(SSlogan, Len(Fila))
                        SSlogan = LTrim(SSlogan)
                        If Len(SSlogan) > 0 Then GoTo DeNuevo
                    End If
                End If
            Next

            ' The last words have no trailing space to trigger a row, so whatever remains in Fila
            ' is printed here.
            If Len(Fila) > 0 Then Añade(Fila, eTipo.Normal, True, , , , 40)


        End If
        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True, , , , 40)

        ' The printer name comes from IMPRESORAPOS in Conf.ini.
        Dim ImpPOS As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        DocumentoAImprimir.PrinterSettings.PrinterName = ImpPOS
        DocumentoAImprimir.Print()


    End Sub

    Private Sub DrawImage()


        ' Backslashes are replaced with the platform separator so the path also resolves where "\"
        ' is not the directory separator.
        Dim Image As Image = Image.FromFile((AppPath() & "\Logo.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
        Dim LeftCM As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "XLOGO", 0)

        ' The logo is drawn at a quarter of its pixel size with its top edge at 0 and its left
        ' edge at XLOGO. With Option Strict Off, the Double quotients round to Integer, so a
        ' 400×200 image becomes 100×50 and a width of 402 gives 100.5, which rounds to 100.
        Dim DestinationRectangle As Rectangle = New Rectangle(LeftCM, 0, Image.Width / 4, Image.Height / 4)
        gfx.DrawImage(Image, DestinationRectangle)
        Image = Nothing
        DestinationRectangle = Nothing

    End Sub

    Private Sub DrawPie58()

        Dim Image As Image = Image.FromFile((AppPath() & "\LogoPie.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
        ' Int truncates the fractional margin, so the footer logo starts at the whole unit at or
        ' above MargenSuperior.
        Dim TopCM As Integer = Int(MargenSuperior)

        Dim DestinationRectangle As Rectangle = New Rectangle(2, TopCM, Image.Width / 4, Image.Height / 4)
        gfx.DrawImage(Image, DestinationRectangle)
        ' The margin moves by a fifth of the image height, for example 50 for a 250-pixel-high
        ' image, while the image is drawn at a quarter of that height.
        MargenSuperior = MargenSuperior + CInt(Image.Height / 5)
        Image = Nothing
        DestinationRectangle = Nothing

    End Sub

    Private Sub DrawPie()

        Dim Image As Image = Image.FromFile((AppPath() & "\LogoPie.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
        Dim TopCM As Integer = Int(MargenSuperior)

        Dim DestinationRectangle As Rectangle = New Rectangle(10, TopCM, Image.Width / 4, Image.Height / 4)
        gfx.DrawImage(Image, DestinationRectangle)
        ' Here the advance equals the drawn height, so a 200-pixel-high image moves MargenSuperior
        ' down by 50.
        MargenSuperior = MargenSuperior + CInt(Image.Height / 4)
        Image = Nothing
        DestinationRectangle = Nothing

    End Sub

End Class
