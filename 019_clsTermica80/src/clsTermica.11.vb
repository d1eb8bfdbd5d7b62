' Builds and prints a sale ticket for the sale header identified by varID, using the class-level
' fields for titles, texts, slogans and the reprint flag. ImprimePrimo first reads the header and
' footer texts from DatosTicket.ini and its switches from Conf.ini. It then loads the sale header,
' its line items and its income entries over one SqlConnection, which it closes before any lines
' are formatted. Next it passes each ticket line to Añade in print order, and only after that sets
' the printer name and calls Print. Devolucion finds a linked return sale, so that the return's
' line items are listed alongside this sale's items.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports clsConexiones.clsConexiones
Imports clsConexiones
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class clsTermica

    Private Sub ImprimePrimo()
        '1         12345678901234567890123456789012345678
        Dim Ahorra As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        ' Each switch from DatosTicket.ini passes False as its default, so a missing key leaves
        ' that section of the ticket off.
        Dim ColocaAhorro As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)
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
        ' The reprint banner is added before the title, so it prints at the very top of the
        ' ticket.
        If EsReimpresion = True Then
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
        ' The month abbreviation and the AM/PM marker come from the current culture.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)

        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        ' The connection opened here is closed in the Finally block, even if a query or the print
        ' call throws.
        cls.Conexion(cnx)
        Try

        Dim Dts As New DataTable
        Dim Dts2 As New DataTable
        Dim Dts3 As New DataTable
        ' Every later header read uses row 0, so this expects exactly one CABEZAS row for varID.
        Dts = cls.LeerSQL(Extratxt("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES FROM CABEZAS WHERE ID=" & varID), cnx)

        Añade("FOLIO: " & Dts(0)("FOLIO") & " USR: " & DameUsuario(Dts(0)("USUARIO"), cls, cnx), eTipo.Normal)
        Añade("", eTipo.Pequeña, True)
        ' Customer code "MOSTR" skips the customer block. Any other code prints the name, and also
        ' the balance when SALDOCLIENTE is on.
        If Dts(0)("CLIENTE") <> "MOSTR" Then
            Dim Clientes As sCliente = DameCliente(Dts(0)("CLIENTE"), cls, cnx)
            Dim ColocaSaldoCliente As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SALDOCLIENTE", False)
            If ColocaSaldoCliente = False Then
                Añade(Clientes.Nombre, eTipo.NormalNegrita)
            ElseIf ColocaSaldoCliente = True Then
                Añade(Clientes.Nombre & " " & Format(Clientes.Saldo, "#,##0.00"), eTipo.NormalNegrita)
            End If
        End If

        ' The DBNull check must come before Len. A value of two characters or fewer, such as "NA",
        ' is not printed.
        If Dts(0)("DIRECCION") IsNot DBNull.Value Then
            If Len(Dts(0)("DIRECCION")) > 2 Then
                Añade(Dts(0)("DIRECCION"), eTipo.NormalNegrita)
            End If
        End If

        If Dts(0)("OBSERVACIONES") IsNot DBNull.Value Then
            If Len(Dts(0)("OBSERVACIONES")) > 2 Then
                Añade(Dts(0)("OBSERVACIONES"), eTipo.Mediana)
            End If
        End If

        ' Acumulado is read now, while the connection is open, and is printed only if TOTALPIEZAS
        ' is on.
        Dim Acumulado As sPartidas = DamePartidas(cls, cnx)
        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)

        ' Sorting by PARTIDAS.ID keeps the items in the order they were captured.
        Dim SqlPartidas As String = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION,  dbo.PARTIDAS.OBSERVACIONES   FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        ' COMODINPOS adds the DESCRIPCIONBIS column, which the item loop reads only in this mode.
        Dim ModoComodin As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)
        If ModoComodin = True Then
            SqlPartidas = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION,  dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"
        End If
        Dim DevID As Long = Devolucion(varID, cls, cnx)
        If DevID > 0 Then
            ' When a linked return exists, this query replaces the previous one. It selects the
            ' items of both headers and always includes DESCRIPCIONBIS, so the loop below works
            ' whether or not the COMODINPOS mode is on.
            SqlPartidas = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION,  dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID IN (" & varID & "," & DevID & ") ORDER BY dbo.PARTIDAS.ID"
        End If

        Dts2 = cls.LeerSQL(Extratxt(SqlPartidas), cnx)

        ' Adicional is empty, so the table names built below are plain CABEZAS.
        Dim Adicional As String = ""
        ' Only income entries (TIPO = 'I') of this sale are listed under the total.
        SqlPartidas = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & Adicional & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & " FROM         INGRESOS_EGRESOS INNER JOIN  CABEZAS" & Adicional & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & Adicional & ".ID  WHERE INGRESOS_EGRESOS.TIPO = 'I' AND  INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & Adicional & ".ID"
        Dts3 = cls.LeerSQL(Extratxt(SqlPartidas), cnx)


        Dim dPuntos As Double = 0

        ' This switch is read from the DatosTicket section of Conf.ini, not from the DATOS section
        ' that the other settings use.
        Dim VentaPuntos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DatosTicket", "ACUMULA", False)
        If VentaPuntos = True Then
            Dim dtsPuntos As New DataTable
            dtsPuntos = cls.LeerSQL("SELECT PUNTOS FROM CABEZA WHERE ID=" & varID, cnx)
            ' Only the first column of the first row is used as the points earned.
            dPuntos = dtsPuntos(0)(0)
        End If
        ' The connection is closed before formatting. The Finally block closes it again.
        cnx.Close()

        Dim dDevolucion As Double = 0
        Dim sDescripcionBis As String
        sDescripcionBis = ""
        Dim sObservaciones As String = ""
        Dim r As DataRow
        For Each r In Dts2.Rows
            If ModoComodin = True Then
                ' Outside COMODINPOS mode, sDescripcionBis stays "" for every row.
                sDescripcionBis = r("DESCRIPCIONBIS")
            End If
            ' This is reset for each row, so one item's observations never carry over to the next.
            sObservaciones = ""
            If r("OBSERVACIONES") IsNot DBNull.Value Then
                sObservaciones = r("OBSERVACIONES")
            End If
            ' Descriptions are cut to their first 23 characters.
            AñadePartida(r("CODIGO"), r("CANTIDAD"), Mid(r("DESCRIPCION"), 1, 23), r("PRECIO"), r("TOTAL"), eTipo.Normal, sDescripcionBis, sObservaciones)
            ' A negative quantity marks a returned item, and its absolute total is added up. For
            ' example, an item of -2 x 50 with total -100 adds 100.
            If r("CANTIDAD") < 0 Then
                dDevolucion += Math.Abs(r("TOTAL"))
            End If
        Next

        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)

        ' A negative header total is kept as it is. Otherwise returned amounts are taken off: 500
        ' minus 100 in returns prints 400.
        Dim Total As Double = Dts(0)("TOTAL")
        If Total < 0 Then
        Else
            Total = Total - dDevolucion
        End If

        Añade("TOTAL", eTipo.Extra, True, "TOTAL", Total)
        ' The amount in words uses the adjusted total, so it matches the TOTAL line.
        Añade(EnLetras(Total), eTipo.Pequeña)
        Dim Cuentas As DataRow
        For Each Cuentas In Dts3.Rows
            Añade(Cuentas("CONCEPTO"), eTipo.NormalCursiva, False, Cuentas("CONCEPTO"), Cuentas("IMPORTE"))
        Next
        ' The payment and change lines appear only when a positive payment was recorded.
        If Dts(0)("PAGO") > 0 Then
            Añade("PAGO", eTipo.Mediana, False, "PAGO", Dts(0)("PAGO"))
            Añade("CAMBIO", eTipo.Mediana, False, "CAMBIO", Dts(0)("CAMBIO"))
        End If
        If dDevolucion > 0 Then
            Añade("Devolución", eTipo.Mediana, False, "Devolución", dDevolucion)
        End If
        Añade("", eTipo.Pequeña, True)
        Dim ColocaPiezas As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If ColocaPiezas = True Then
            Añade("TOTAL PARTIDAS: " & Acumulado.Partidas & ", PIEZAS: " & Format(Acumulado.Piezas, "#,##0.00"), eTipo.Pequeña)
            Añade("", eTipo.Pequeña, True)
        End If
        If ColocaAhorro = True Then
            'Esta función solo aplica para venta 
            Dim dAhorro As Double = Ahorro(cls, cnx)
            If dAhorro > 0 Then
                Añade("USTED AHORRO " & Format(dAhorro, "#,##0.00"), eTipo.Mediana, True)
            End If
        End If
        If dPuntos > 0 Then
            Añade("Puntos ganados en esta venta: " & Format(dPuntos, "#,##0.00"), eTipo.Normal, True)
        End If
        Añade(Slogan1, eTipo.Normal, True)
        Añade(Slogan2, eTipo.Normal, True)
        Añade(Slogan3, eTipo.Normal, True)
        Añade(Slogan4, eTipo.Normal, True)
        Añade(Slogan5, eTipo.Normal, True)

        Dim SSlogan As String = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")
        ' This wraps SSLOGAN into lines of at most 35 characters. Each time a space is reached and
        ' the phrase exceeds 35 characters, the phrase is cut back to its last space and printed.
        ' The printed text is then removed and the scan restarts. For "aaaaaaaaaa bbbbbbbbbb
        ' cccccccccc dddddddddd eeee", the phrase reaches 44 characters, is cut to the first 33
        ' characters and printed. Scanning then resumes at "dddddddddd eeee", which prints after
        ' the loop.
        If Len(SSlogan) > 0 Then
LaFraseVale:
            Dim UnaFrase As String = ""
            Dim Cuantos As Integer = 0
            For x As Integer = 1 To Len(SSlogan)
                Dim Letter As String = Mid(SSlogan, x, 1)
                If Letter <> " " Then
                    UnaFrase &= Letter
                Else
                    UnaFrase &= " "
                    Cuantos += 1
                    If Len(UnaFrase) > 35 Then
lagente:
                        UnaFrase = Trim(UnaFrase)
                        If InStrRev(UnaFrase, " ") > 0 Then
                            UnaFrase = Mid(UnaFrase, 1, InStrRev(UnaFrase, " "))
                        Else
                            ' A phrase with no inner space, meaning one word longer than 35
                            ' letters, is cut to 34 characters plus a space.
                            UnaFrase = Mid(UnaFrase, 1, 34) & " "
                        End If
nofunciona:
                        ' Cutting repeats until the phrase fits within 35 characters.
                        If Len(UnaFrase) > 35 Then GoTo lagente
                        Añade(UnaFrase, eTipo.Normal, True)
                        ' Mid starts at the phrase's last character, the trailing space, and LTrim
                        ' removes it, so the next line starts at a word.
                        SSlogan = Mid(SSlogan, Len(UnaFrase))
                        SSlogan = LTrim(SSlogan)
                        If Len(SSlogan) > 0 Then
                            ' Jumping back resets UnaFrase and restarts the scan on the shortened
                            ' slogan.
                            GoTo LaFraseVale
                        End If
                    End If
                End If
            Next
            ' The text left after the last break is shorter than the limit and is printed as the
            ' final line.
            If Len(UnaFrase) > 0 Then
                Añade(UnaFrase, eTipo.Normal, True)
            End If
        End If

        Dim ColocaID As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "ID", False)
        If ColocaID = True Then
            Añade("ID Facturación: " & varID, eTipo.Normal, True)
        End If
        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)
        Dim Impresora As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' The printer is chosen by the IMPRESORAPOS name from Conf.ini. All lines have already
        ' been added at this point.
        printPrimo.PrinterSettings.PrinterName = Impresora
        printPrimo.Print()
        Finally
            cnx.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Returns the ID of the sale header linked to sale ID as a return, or 0 if there is none.
    ''' </summary>
    Private Function Devolucion(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As Long
        Dim ClvRetorno As Long = 0
        Dim Dts As New DataTable
        ' This looks for this sale's income or expense entry marked DEVOLUCION and uses the
        ' REFERENCIA of the first matching row.
        Dts = cls.LeerSQL("SELECT REFERENCIA FROM INGRESOS_EGRESOS WHERE IDVENTA=" & ID & " AND OBSERVACIONES='DEVOLUCION'", cnx)
        If Dts.Rows.Count > 0 Then
            ' Single quotes in the reference are doubled, so the value stays inside the SQL string
            ' literal.
            Dts = cls.LeerSQL("SELECT ID FROM CABEZAS WHERE REFERENCIA='" & Replace(Dts(0)(0).ToString(), "'", "''") & "'", cnx)
            ' Only the first match is used. If no header has that reference, 0 is returned.
            If Dts.Rows.Count > 0 Then
                ClvRetorno = Dts(0)(0)
            End If
        End If
        Return ClvRetorno
    End Function

End Class
