' Builds and prints a sale ticket for the sale whose ID is in varID, in two layouts. Each routine
' reads header and footer texts from DatosTicket.ini into the class's shared fields and queues
' lines with Añade. It then opens a SQL connection and reads the sale header, its item lines and
' its income entries, closing the connection in a Finally. The item and payment lines are rendered
' from the loaded tables afterwards. The printer name comes from Conf.ini and is set on
' DocumentoAImprimir just before Print.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones

Partial Public Class clsTermica

    Private Sub Imprime2()
        ' AHORRO defaults to the string "False", which converts to a False Boolean. This local
        ' shadows the Ahorro method, so the later call has to go through Me.
        Dim Ahorro As Boolean
        Ahorro = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", CStr(False))

        ' These are class-level fields, so each call overwrites what the previous ticket left in
        ' them.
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

        ' The reprint banner is queued first, so it sits above the title.
        If EsReimpresion Then
            Añade("R E I M P R E S I O N", eTipo.Grande, True)
        End If


        Añade(Titulo, eTipo.Extra, True)
        Añade(SubTitulo, eTipo.Grande, True)

        Añade(Texto1, eTipo.Normal, True)
        Añade(Texto2, eTipo.Normal, True)
        Añade(Texto3, eTipo.Normal, True)
        Añade(Texto4, eTipo.Normal, True)
        Añade(Texto5, eTipo.Normal, True)
        Añade(Texto6, eTipo.Normal, True)

        ' The time uses a 12-hour clock followed by the AM/PM designator.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)

        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        Dim Dt1 As DataTable

        Dim dr As DataRow
        Dim Dt2 As DataTable

        Dim Dt3 As DataTable
        Dim Part As sPartidas
        ' The connection is prepared before the Try, so a failure here skips the Finally.
        Con.Conexion(cn)
        ' The Finally closes the connection whether the queries succeed or throw. An exception
        ' still leaves the method, so Print is not reached.
        Try
        Dt3 = New DataTable
        Dt1 = New DataTable
        Dt2 = New DataTable


        ' Dt1(0) assumes the ID matches a header row. If it matches none, indexing throws inside
        ' the Try.
        Dt1 = Con.LeerSQL("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION FROM CABEZAS WHERE ID=" & varID, cn)
        Añade("FOLIO: " & Dt1(0)("FOLIO") & " USR: " & DameUsuario(Dt1(0)("USUARIO"), Con, cn), eTipo.Normal, False)
        Añade("", eTipo.Pequeña, True)

        ' Any client code other than MOSTR adds a bold line with the name and balance. For
        ' example, a balance of 1234.5 prints as "1,234.50".
        If Dt1(0)("CLIENTE") <> "MOSTR" Then
            Dim cliente As sCliente
            cliente = DameCliente(Dt1(0)("CLIENTE"), Con, cn)
            Añade(cliente.Nombre & " " & Format(cliente.Saldo, "#,##0.00"), eTipo.NormalNegrita, False)
        End If

        ' The checks are nested so Len only runs on a non-null value. Addresses of two characters
        ' or fewer, such as "NA", are skipped.
        If Dt1(0)("DIRECCION") IsNot DBNull.Value Then
            If Len(Dt1(0)("DIRECCION")) > 2 Then
                Añade(Dt1(0)("DIRECCION"), eTipo.NormalNegrita, False)
            End If
        End If

        ' Part is read while the connection is still open. It is used later for the TOTALPIEZAS
        ' line.
        Part = DamePartidas(Con, cn)
        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)

        Dim strsql As String
        ' This reads every item line of the sale with its description from INVENTARIO, ordered by
        ' PARTIDAS.ID. Because it is an inner join, an item whose code has no INVENTARIO row is
        ' left out. TOP (100) PERCENT returns all rows.
        strsql = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, " & _
               "dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, " & _
               "dbo.INVENTARIO.DESCRIPCION  FROM  dbo.INVENTARIO INNER JOIN " & _
               "dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
               " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
               " WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        Dt3 = Con.LeerSQL(strsql, cn)
        Dim t As String
        ' t is empty, so each concatenation below leaves the table name as plain CABEZAS.
        t = ""
        strsql = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & t & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, " & _
                     "INGRESOS_EGRESOS.IMPORTE  FROM         INGRESOS_EGRESOS INNER JOIN " & _
                      " CABEZAS" & t & _
                     " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & t & ".ID " & _
                     " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND  " & _
                     "INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & t & ".ID"

        ' Dt2 holds only entries of TIPO 'I' tied to this sale.
        Dt2 = Con.LeerSQL(strsql, cn)
        Finally
            cn.Close()
        End Try
        ' The rows are rendered after the connection is closed, because a filled DataTable keeps
        ' its rows on its own.
        For Each dr In Dt3.Rows
            AñadePartida(CStr(dr("CODIGO")), CDbl(dr("CANTIDAD")), CStr(dr("DESCRIPCION")), CDbl(dr("PRECIO")), CDbl(dr("TOTAL")), eTipo.Normal)
        Next 'recorre las partidas
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)
        ' The total is taken from the header row, not summed from the item lines.
        Añade("TOTAL", eTipo.Extra, True, "TOTAL", Dt1(0)("TOTAL"), , 40)
        ' EnLetras of the same total is printed in small type under the figure.
        Añade(EnLetras(Dt1(0)("TOTAL")), eTipo.Pequeña)
        ' Each income entry prints its concept in italics with its amount.
        For Each dr In Dt2.Rows
            Añade(CStr(dr("CONCEPTO")), eTipo.NormalCursiva, False, CStr(dr("CONCEPTO")), CDbl(dr("IMPORTE")))
        Next
        ' Payment and change lines appear only when the recorded payment is above zero.
        If Dt1(0)("PAGO") > 0 Then
            Añade("PAGO", eTipo.Mediana, False, "PAGO", Dt1(0)("PAGO"))
            Añade("CAMBIO", eTipo.Mediana, False, "CAMBIO", Dt1(0)("CAMBIO"))
        End If
        Añade("", eTipo.Pequeña, True)

        Dim bTP As Boolean
        ' TOTALPIEZAS defaults to "False", so the count line is printed only when the INI turns it
        ' on.
        bTP = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", CStr(False))
        If bTP Then
            ' Here the pieces are formatted with two decimals, so 3 prints as "3.00".
            Añade("TOTAL PARTIDAS: " & Part.Partidas & ", PIEZAS: " & Format(Part.Piezas, "#,##0.00"), eTipo.Pequeña, False)
            Añade("", eTipo.Pequeña, True)
        End If

        ' The savings line depends on the AHORRO flag read at the start. Its amount comes from
        ' Me.Ahorro with the same Con and cn.
        If Ahorro Then
            Dim usted As Double
            usted = Me.Ahorro(Con, cn)
            Añade("USTED AHORRO", eTipo.Mediana, False, "USTED AHORRO", usted)
        End If


        ' All five slogans are queued. Empty ones are still passed to Añade.
        Añade(Slogan1, eTipo.Normal, True)
        Añade(Slogan2, eTipo.Normal, True)
        Añade(Slogan3, eTipo.Normal, True)
        Añade(Slogan4, eTipo.Normal, True)
        Añade(Slogan5, eTipo.Normal, True)

        ' A fixed credit line in small type closes every ticket.
        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)

        Dim impresora As String
        ' The printer name is read from a different INI file than the ticket texts.
        impresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        ' The printer is chosen just before Print, after every line has been queued.
        DocumentoAImprimir.PrinterSettings.PrinterName = impresora
        DocumentoAImprimir.Print()
    End Sub
    ''' <summary>
    ''' Builds the same ticket as Imprime2, with these differences: descriptions are cut to 20
    ''' characters and printed in Mediana, there is no savings line, pieces are not formatted, and
    ''' only two slogans are printed.
    ''' </summary>
    Private Sub Imprime3()
        Titulo = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TITULO", "")
        SubTitulo = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SUBTITULO", "")
        Texto1 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO1", "")
        ' The INI keys land in different fields than in Imprime2. Texto3 gets TEXTO2, Texto4 gets
        ' TEXTO3, Texto2 gets TEXTO4, Texto6 gets TEXTO5 and Texto5 gets TEXTO6.
        Texto3 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO2", "")
        Texto4 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO3", "")
        Texto2 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO4", "")
        Texto6 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO5", "")
        Texto5 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TEXTO6", "")

        Slogan1 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN1", "")
        Slogan2 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN2", "")
        Slogan3 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN3", "")
        Slogan4 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN4", "")
        Slogan5 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SLOGAN5", "")

        If EsReimpresion Then
            Añade("R E I M P R E S I O N", eTipo.Grande, True)
        End If

        Añade(Titulo, eTipo.Extra, True)
        Añade(SubTitulo, eTipo.Grande, True)

        ' Printing Texto1, Texto3, Texto4, Texto2, Texto6 and Texto5 in this order gives the keys
        ' TEXTO1 through TEXTO6 in file order. After this method runs, though, the fields hold
        ' different keys than after Imprime2.
        Añade(Texto1, eTipo.Normal, True)
        Añade(Texto3, eTipo.Normal, True)
        Añade(Texto4, eTipo.Normal, True)
        Añade(Texto2, eTipo.Normal, True)
        Añade(Texto6, eTipo.Normal, True)
        Añade(Texto5, eTipo.Normal, True)


        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)

        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        Dim Dt1 As DataTable

        Dim dr As DataRow
        Dim Dt2 As DataTable

        Dim Dt3 As DataTable
        Dim Part As sPartidas
        Con.Conexion(cn)
        ' As in Imprime2, the Finally closes the connection on success or failure, and an
        ' exception skips printing.
        Try
        Dt3 = New DataTable
        Dt1 = New DataTable
        Dt2 = New DataTable


        Dt1 = Con.LeerSQL("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION FROM CABEZAS WHERE ID=" & varID, cn)
        Añade("FOLIO: " & Dt1(0)("FOLIO") & " USR: " & DameUsuario(Dt1(0)("USUARIO"), Con, cn), eTipo.Normal, False)
        Añade("", eTipo.Pequeña, True)

        ' The customer line follows the same MOSTR rule as in Imprime2.
        If Dt1(0)("CLIENTE") <> "MOSTR" Then
            Dim cliente As sCliente
            cliente = DameCliente(Dt1(0)("CLIENTE"), Con, cn)
            Añade(cliente.Nombre & " " & Format(cliente.Saldo, "#,##0.00"), eTipo.NormalNegrita, False)
        End If

        If Dt1(0)("DIRECCION") IsNot DBNull.Value Then
            If Len(Dt1(0)("DIRECCION")) > 2 Then
                Añade(Dt1(0)("DIRECCION"), eTipo.NormalNegrita, False)
            End If
        End If

        Part = DamePartidas(Con, cn)
        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)

        Dim strsql As String
        strsql = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, " & _
               "dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, " & _
               "dbo.INVENTARIO.DESCRIPCION  FROM  dbo.INVENTARIO INNER JOIN " & _
               "dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
               " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
               " WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        Dt3 = Con.LeerSQL(strsql, cn)
        Dim t As String
        t = ""
        strsql = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & t & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, " & _
                     "INGRESOS_EGRESOS.IMPORTE  FROM         INGRESOS_EGRESOS INNER JOIN " & _
                      " CABEZAS" & t & _
                     " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & t & ".ID " & _
                     " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND  " & _
                     "INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & t & ".ID"

        Dt2 = Con.LeerSQL(strsql, cn)
        Finally
            cn.Close()
        End Try
        For Each dr In Dt3.Rows
            ' Mid keeps the first 20 characters of the description. A 26-letter description prints
            ' only its first 20 letters, and shorter ones are unchanged.
            AñadePartida(CStr(dr("CODIGO")), CDbl(dr("CANTIDAD")), Mid(CStr(dr("DESCRIPCION")), 1, 20), CDbl(dr("PRECIO")), CDbl(dr("TOTAL")), eTipo.Mediana)
        Next 'recorre las partidas
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)
        ' The total line uses the same arguments as in Imprime2.
        Añade("TOTAL", eTipo.Extra, True, "TOTAL", Dt1(0)("TOTAL"), , 40)
        Añade(EnLetras(Dt1(0)("TOTAL")), eTipo.Pequeña)
        For Each dr In Dt2.Rows
            Añade(CStr(dr("CONCEPTO")), eTipo.NormalCursiva, False, CStr(dr("CONCEPTO")), CDbl(dr("IMPORTE")))
        Next
        ' Payment and change again depend on a positive PAGO.
        If Dt1(0)("PAGO") > 0 Then
            Añade("PAGO", eTipo.Mediana, False, "PAGO", Dt1(0)("PAGO"))
            Añade("CAMBIO", eTipo.Mediana, False, "CAMBIO", Dt1(0)("CAMBIO"))
        End If
        Añade("", eTipo.Pequeña, True)

        Dim bTP As Boolean
        bTP = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", CStr(False))
        If bTP Then
            ' Pieces are concatenated without a format string, so the number prints in its default
            ' string form rather than as "#,##0.00".
            Añade("TOTAL PARTIDAS: " & Part.Partidas & ", PIEZAS: " & Part.Piezas, eTipo.Pequeña, False)
            Añade("", eTipo.Pequeña, True)
        End If


        ' Only Slogan1 and Slogan2 are queued here, although all five are read above.
        Añade(Slogan1, eTipo.Normal, True)
        Añade(Slogan2, eTipo.Normal, True)

        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)

        Dim impresora As String
        ' The same IMPRESORAPOS key from Conf.ini selects the printer for this layout.
        impresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        DocumentoAImprimir.PrinterSettings.PrinterName = impresora
        DocumentoAImprimir.Print()
    End Sub
End Class
