' Builds and prints a 40-column sale ticket for the sale identified by varID. Header texts,
' slogans and option flags come from DatosTicket.ini, and a prompt asks the clerk whether this is
' a gift ticket. The sale header, item lines and income rows are read from SQL Server over one
' connection, which is closed before the item lines are laid out. Each ticket line goes through
' Añade or AñadePartida in the order called. The finished document is then sent to the printer
' named in Conf.ini.
Imports System.Drawing.Printing
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient

Partial Public Class clsTermica


    ''' <summary>
    ''' FORMATO DE 40 COLUMNAS
    ''' </summary>
    Private Sub Imprime6()
        Dim Ahorraste As Boolean

        ' Read here but only used near the end, where it decides whether the savings line is
        ' added.
        Ahorraste = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)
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


        ' The reprint banner is added before the title, so it is the first line passed to Añade.
        If EsReimpresion = True Then
            Añade("R E I M P R E S I O N", eTipo.Grande, True, "", 0, False)
        End If

        Dim R As Integer
        ' MsgBox returns Yes for a gift receipt and No for a normal one. DefaultButton2 makes No the
        ' default, so pressing Enter prints a normal receipt with prices. Any other value prints
        ' neither item lines nor a total.
        R = MsgBox("¿Es ticket de regalo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)

        Añade(Titulo, eTipo.Extra, True, "", 0, False)
        Añade(SubTitulo, eTipo.Grande, True, "", 0, False)

        Añade(Texto1, eTipo.Normal, True, "", 0, False)
        Añade(Texto2, eTipo.Normal, True, "", 0, False)
        Añade(Texto3, eTipo.Normal, True, "", 0, False)
        Añade(Texto4, eTipo.Normal, True, "", 0, False)
        Añade(Texto5, eTipo.Normal, True, "", 0, False)
        Añade(Texto6, eTipo.Normal, True, "", 0, False)

        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True, "", 0, False)

        Dim objConexion As New clsConexiones.clsConexiones
        Dim connWS As New SqlConnection
        ' The same connWS is handed to every query and helper below.
        objConexion.Conexion(connWS)
        Dim dr As DataRow
        Dim Detalle As New DataTable
        Dim Cabezas As New DataTable
        Dim Ingresos As New DataTable
        Dim SQL As String
        Dim Totales As sPartidas

        ' Only the database reads are guarded. On any failure the connection is disposed and the
        ' exception rethrown, so nothing is printed.
        Try
        ' varID is concatenated into the query text. With no CABEZAS row for it, Cabezas(0) fails,
        ' which lands in the Catch below.
        Cabezas = objConexion.LeerSQL("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION FROM CABEZAS WHERE ID=" & varID, connWS)
        Añade("FOLIO: " & Cabezas(0)("FOLIO") & " USR: " & DameUsuario(Cabezas(0)("USUARIO"), objConexion, connWS), eTipo.Normal, False, "", 0, False)

        Añade("", eTipo.Pequeña, True, "", 0, False)

        ' Any client code other than MOSTR is looked up, and its name is added in bold.
        If Cabezas(0)("CLIENTE") <> "MOSTR" Then
            Dim Cte As sCliente

            Cte = DameCliente(Cabezas(0)("CLIENTE"), objConexion, connWS)

            Dim PonSaldo As Boolean

            ' When SALDOCLIENTE is set, the balance is appended with #,##0.00, so 1234.5 prints as
            ' "1,234.50".
            PonSaldo = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SALDOCLIENTE", False)

            If PonSaldo = False Then
                Añade(Cte.Nombre, eTipo.NormalNegrita, False, "", 0, False)
            ElseIf PonSaldo = True Then
                Añade(Cte.Nombre & " " & Format(Cte.Saldo, "#,##0.00"), eTipo.NormalNegrita, False, "", 0, False)
            End If
        End If

        ' The address is added only when it is not null and is longer than two characters, so one-
        ' or two-character values are skipped.
        If Cabezas(0)("DIRECCION") IsNot DBNull.Value Then
            If Len(Cabezas(0)("DIRECCION")) > 2 Then
                Añade(Cabezas(0)("DIRECCION"), eTipo.NormalNegrita, False, "", 0, False)
            End If
        End If

        ' Item and piece counts are read now, but they are only printed if TOTALPIEZAS is set.
        Totales = DamePartidas(objConexion, connWS)

        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False, "", 0, False)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, "", 0, False)

        ' The inner joins drop any PARTIDAS row whose code has no INVENTARIO row or whose sale has
        ' no CABEZAS row. ORDER BY PARTIDAS.ID keeps the lines in the order they were entered.
        SQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION " & _
                    " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                    " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
                    " WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"
        Detalle = objConexion.LeerSQL(SQL, connWS)
        Dim Modificador As String
        ' Modificador stays empty, so the query below reads the plain CABEZAS table.
        Modificador = ""

        ' Only INGRESOS_EGRESOS rows of TIPO 'I' linked to this sale are fetched.
        SQL = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & Modificador & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & _
        " FROM         INGRESOS_EGRESOS INNER JOIN " & _
        " CABEZAS" & Modificador & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & Modificador & ".ID " & _
        " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND " & _
        " INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & Modificador & ".ID"
        Ingresos = objConexion.LeerSQL(SQL, connWS)


        connWS.Close()
        Catch
            connWS.Dispose()
            Throw
        End Try

        ' Descriptions are cut to their first 23 characters. A gift ticket passes 0 for both price
        ' and line total, so quantities still print.
        For Each dr In Detalle.Rows
            If R = MsgBoxResult.No Then
                AñadePartida(dr("CODIGO"), dr("CANTIDAD"), Mid(dr("DESCRIPCION"), 1, 23), dr("PRECIO"), dr("TOTAL"), eTipo.Normal, "", "")
            ElseIf R = MsgBoxResult.Yes Then
                AñadePartida(dr("CODIGO"), dr("CANTIDAD"), Mid(dr("DESCRIPCION"), 1, 23), 0, 0, eTipo.Normal, "", "")
            End If
        Next dr
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, "", 0, False)

        ' A normal ticket shows the header TOTAL and its amount in words from EnLetras. A gift
        ' ticket shows zero for both.
        If R = MsgBoxResult.No Then
            Añade("TOTAL", eTipo.Extra, True, "TOTAL", Cabezas(0)("TOTAL"), False, 40)
            Añade(EnLetras(Cabezas(0)("TOTAL")), eTipo.Pequeña, False, "", 0, False)
        ElseIf R = MsgBoxResult.Yes Then
            Añade("TOTAL", eTipo.Extra, True, "TOTAL", 0, False, 40)
            Añade(EnLetras(0), eTipo.Pequeña, False, "", 0, False)
        End If

        ' Income rows and payment details appear only on normal tickets. PAGO and CAMBIO lines are
        ' added only when a positive payment was recorded.
        If R = MsgBoxResult.No Then
            For Each dr In Ingresos.Rows
                Añade(dr("CONCEPTO"), eTipo.NormalCursiva, False, dr("CONCEPTO"), dr("IMPORTE"), False, 40)
            Next
            If Cabezas(0)("PAGO") > 0 Then
                Añade("PAGO", eTipo.Mediana, False, "PAGO", Cabezas(0)("PAGO"), False, 40)
                Añade("CAMBIO", eTipo.Mediana, False, "CAMBIO", Cabezas(0)("CAMBIO"), False, 40)
            End If
        End If

        Añade("", eTipo.Pequeña, True, "", 0, False)

        Dim TotalPzas As Boolean

        ' TOTALPIEZAS controls the summary line built from the counts fetched earlier.
        TotalPzas = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If TotalPzas = True Then
            Añade("TOTAL PARTIDAS: " & Totales.Partidas & ", PIEZAS: " & Format(Totales.Piezas, "#,##0.00"), eTipo.Pequeña, False, "", 0, False)
            Añade("", eTipo.Pequeña, True, "", 0, False)
        End If

        If Ahorraste = True Then
            Dim Ahorros As Double
            ' Ahorro is given the same connection objects as the reads above.
            Ahorros = Ahorro(objConexion, connWS)
            Añade("USTED AHORRO", eTipo.Mediana, False, "USTED AHORRO", Ahorros, False, 40)
        End If

        Añade(Slogan1, eTipo.Normal, True, "", 0, False)
        Añade(Slogan2, eTipo.Normal, True, "", 0, False)
        Añade(Slogan3, eTipo.Normal, True, "", 0, False)
        Añade(Slogan4, eTipo.Normal, True, "", 0, False)
        Añade(Slogan5, eTipo.Normal, True, "", 0, False)

        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True, "", 0, False)

        Dim ImpresoraPOS As String
        ' An empty default is used when Conf.ini has no IMPRESORAPOS entry.
        ImpresoraPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        DocumentoAImprimir.PrinterSettings.PrinterName = ImpresoraPOS
        ' Print() starts the PrintDocument job, so every ticket line has to be added before this
        ' call.
        DocumentoAImprimir.Print()

    End Sub

End Class
