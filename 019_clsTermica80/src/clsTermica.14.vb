' Builds and prints a sale ticket for the record whose ID is varID. Header, body and slogan texts
' come from DatosTicket.ini, and the sale header, item lines and income rows are read from SQL
' Server through one shared connection. Each ticket line is queued with Añade or AñadePartida in
' print order. DocumentoAImprimir is then sent to the printer named in Conf.ini, and the
' connection is disposed in the Finally block even if a step fails.
Imports clsTermica80.clsTermica.eTipo

Partial Public Class clsTermica

    Private Sub Imprime5()
        ' The savings flag is read first, with False as the default, and is only used near the end
        ' of the ticket.
        Dim Ahorr As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)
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
        ' The reprint banner is queued before any other line, so it heads the ticket.
        If EsReimpresion = True Then
            Añade("R E I M P R E S I O N", Grande, True)
        End If
        Dim Conn As New clsConexiones.clsConexiones
        Dim SQLConn As New System.Data.SqlClient.SqlConnection
        ' Conn.Conexion prepares SQLConn, and every LeerSQL call and Dame helper below receives
        ' this same connection.
        Conn.Conexion(SQLConn)
        Try
        Dim dr As DataRow
        Dim Productos As New DataTable
        Dim Cabezas As New DataTable
        Dim Dets As New DataTable
        Cabezas = Conn.LeerSQL("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION FROM CABEZAS WHERE ID=" & varID, SQLConn)
        ' Cabezas(0) expects a header row for varID. A non-null address takes precedence and skips
        ' the customer block. Only an address longer than 2 characters prints the order banner, so
        ' "AB" prints nothing.
        If Not Cabezas(0).Item("DIRECCION") Is DBNull.Value Then
            If Len(Cabezas(0).Item("DIRECCION")) > 2 Then
                Añade("* * * PEDIDO * * *", Extra, True)
                Añade(Cabezas(0).Item("DIRECCION"), eTipo.Grande)
            End If
        Else
            ' This branch runs only when DIRECCION is null. The counter customer "MOSTR" gets no
            ' customer block.
            If Cabezas(0).Item("CLIENTE") <> "MOSTR" Then
                Dim C As sCliente = DameCliente(Cabezas(0).Item("CLIENTE"), Conn, SQLConn)
                Añade("* * * VTA CLIENTE * * *", Extra, True)
                Añade(C.Nombre, eTipo.Grande)
            End If
        End If
        Añade(Titulo, Extra, True)
        Añade(SubTitulo, eTipo.Grande, True)
        Añade(Texto1, eTipo.Normal, True)
        Añade(Texto2, eTipo.Normal, True)
        Añade(Texto3, eTipo.Normal, True)
        Añade(Texto4, eTipo.Normal, True)
        Añade(Texto5, eTipo.Normal, True)
        Añade(Texto6, eTipo.Normal, True)
        ' The date is taken from the clock at print time in 12-hour format, so a reprint shows the
        ' reprint time.
        Añade("FECHA: " & Strings.Format(Date.Now, "dd/MMM/yy") & " " & Strings.Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)
        Añade("FOLIO: " & Cabezas(0).Item("FOLIO") & " USR: " & DameUsuario(Cabezas(0).Item("USUARIO"), Conn, SQLConn), eTipo.Normal)
        Añade("", Pequeña, True)

        ' P holds the counts used later by the optional TOTALPIEZAS line.
        Dim P As sPartidas = DamePartidas(Conn, SQLConn)

        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", NormalNegrita)
        Añade("------------------------------------------------------------------------------", NormalNegrita, True)

        Dim sql As String
        ' The inner join to INVENTARIO supplies the description. Ordering by PARTIDAS.ID prints
        ' the items in the order they were stored.
        sql = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION " & _
     " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                      " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
" WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"
        Productos = Conn.LeerSQL(sql, SQLConn)
        Dim MiW As String
        MiW = ""
        ' MiW is empty, so the text resolves to plain dbo.CABEZAS. Only rows of type 'I' for this
        ' sale are returned.
        sql = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & MiW & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & _
              " FROM         INGRESOS_EGRESOS INNER JOIN " & _
                      " CABEZAS" & MiW & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & MiW & ".ID " & _
" WHERE INGRESOS_EGRESOS.TIPO = 'I' AND  INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & MiW & ".ID"
        Dets = Conn.LeerSQL(sql, SQLConn)
        SQLConn.Close()
        For Each dr In Productos.Rows
            ' Mid keeps only the first 23 characters of the description, so it fits its column.
            AñadePartida(dr.Item("CODIGO"), dr.Item("CANTIDAD"), Mid(dr.Item("DESCRIPCION"), 1, 23), dr.Item("PRECIO"), dr.Item("TOTAL"), eTipo.Normal, "", "")
        Next
        Añade("------------------------------------------------------------------------------", NormalNegrita, True)

        ' The amount in words is printed directly under the total.
        Añade("TOTAL", Extra, True, "TOTAL", Cabezas(0).Item("TOTAL"))
        Añade(EnLetras(Cabezas(0).Item("TOTAL")), Pequeña)

        For Each dr In Dets.Rows
            ' Each income row prints its concept and amount in italics under the total.
            Añade(dr.Item("CONCEPTO"), NormalCursiva, , dr.Item("CONCEPTO"), dr.Item("IMPORTE"))
        Next

        ' The payment and change lines print only when PAGO is greater than zero.
        If Cabezas(0).Item("PAGO") > 0 Then
            Añade("PAGO", Mediana, , "PAGO", Cabezas(0).Item("PAGO"))
            Añade("CAMBIO", Mediana, , "CAMBIO", Cabezas(0).Item("CAMBIO"))
        End If

        Añade("", Pequeña, True)

        Dim TotalPzs As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If TotalPzs = True Then
            ' The pieces count uses thousands separators and two decimals, so 1234.5 prints as
            ' "1,234.50".
            Añade("TOTAL PARTIDAS: " & P.Partidas & ", PIEZAS: " & Strings.Format(P.Piezas, "#,##0.00"), Pequeña)
            Añade("", Pequeña, True)

        End If

        If Ahorr = True Then
            Dim ahor As Double = Ahorro(Conn, SQLConn)
            Añade("USTED AHORRO", Mediana, , "USTED AHORRO", ahor)
        End If

        Añade(Slogan1, eTipo.Normal, True)
        Añade(Slogan2, eTipo.Normal, True)
        Añade(Slogan3, eTipo.Normal, True)
        Añade(Slogan4, eTipo.Normal, True)
        Añade(Slogan5, eTipo.Normal, True)
        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)

        ' The printer name comes from Conf.ini, not DatosTicket.ini, and defaults to an empty
        ' string.
        Dim ImP As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        DocumentoAImprimir.PrinterSettings.PrinterName = ImP
        DocumentoAImprimir.Print()

        Finally
            ' Disposal runs whether the queries and printing succeed or throw.
            SQLConn.Dispose()
        End Try
    End Sub

End Class
