' Builds a sale receipt and sends it to the POS printer named in Conf.ini. Layout texts and on/off
' switches come from Conf.ini and DatosTicket.ini, and the sale data comes from SQL queries
' through clsConexiones. Each printed line is appended with Añade or AñadePartida into state that
' DocumentoAImprimir.Print then prints. When the BOLETO switch is on and the sale has items in
' line COMIDAS, ImprimeBoleto then prints a second slip. That slip reuses the Titulo and SubTitulo
' fields that Imprime1 filled, so it must run after Imprime1.
Imports System.Drawing.Printing
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Partial Public Class clsTermica

    ''' <summary>
    ''' Prints the receipt for the sale whose CABEZAS.ID is varID. The INI settings, title texts and
    ''' slogans are read first, and every database query runs before CN is closed. After that, only
    ''' the in-memory DataTables are used to build the body.
    ''' </summary>
    Private Sub Imprime1()
        Dim TipoCaja As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        Dim ImprimirBoleto As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BOLETO", False)
        Dim VerAhorro As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)
        Dim VerPrecio As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "PRECIO1", False)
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
        ' On a reprint the marker line goes above the title, so it is the first thing on the
        ' paper.
        If EsReimpresion = True Then
            Añade("R E I M P R E S I O N", eTipo.Grande, True)
        End If

        Añade(Titulo, eTipo.Grande, True)
        Añade(SubTitulo, eTipo.Extra, True)
        Añade(Texto1, eTipo.Normal, True)
        Añade(Texto2, eTipo.Normal, True)
        Añade(Texto3, eTipo.Normal, True)
        Añade(Texto4, eTipo.Normal, True)
        Añade(Texto5, eTipo.Normal, True)
        Añade(Texto6, eTipo.Normal, True)

        Dim CONN1 As New clsConexiones.clsConexiones()
        Dim CN As New SqlClient.SqlConnection
        CONN1.Conexion(CN)
        Dim DT As New DataTable
        Dim DTE As New DataTable
        Dim DTY As New DataTable
        ' Every later DTE(0) access assumes this query returned one row. If no header exists for
        ' varID, the first indexing below throws.
        DTE = CONN1.LeerSQL(Extratxt("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES, FECHA, HORA FROM CABEZAS WHERE ID=" & varID), CN)

        ' Format prints the date with an abbreviated month and the hour on a 12-hour clock with
        ' AM/PM.
        Añade("FECHA: " & Format(DTE(0)("FECHA"), "dd/MMM/yy") & " " & Format(DTE(0)("HORA"), "hh:mm tt"), eTipo.Normal, True)
        Añade("FOLIO: " & DTE(0)("FOLIO") & " USR: " & DameUsuario(DTE(0)("USUARIO"), CONN1, CN), eTipo.Normal)

        Añade("", eTipo.Pequeña, True)
        ' The counter customer MOSTR prints no customer line. Any other customer prints its name,
        ' followed by the balance with two decimals when SALDOCLIENTE is on.
        If DTE(0)("CLIENTE") <> "MOSTR" Then
            Dim ClienteAPoner As sCliente = DameCliente(DTE(0)("CLIENTE"), CONN1, CN)
            Dim SaldoCliente As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SALDOCLIENTE", False)
            If SaldoCliente = False Then
                Añade(ClienteAPoner.Nombre, eTipo.NormalNegrita)
            ElseIf SaldoCliente = True Then
                Añade(ClienteAPoner.Nombre & " " & Format(ClienteAPoner.Saldo, "#,##0.00"), eTipo.NormalNegrita)
            End If
        End If
        ' Address and observations are tested for DBNull before Len. Only values longer than two
        ' characters are printed, so short filler values are left off.
        If DTE(0)("DIRECCION") Is System.DBNull.Value = False Then
            If Len(DTE(0)("DIRECCION")) > 2 Then
                Añade(DTE(0)("DIRECCION"), eTipo.NormalNegrita)
            End If
        End If
        If Not DTE(0)("OBSERVACIONES") Is System.DBNull.Value Then
            If Len(DTE(0)("OBSERVACIONES")) > 2 Then
                Añade(DTE(0)("OBSERVACIONES"), eTipo.Mediana)
            End If
        End If
        ' DamePartidas is called while CN is still open. Its counts are only printed later, when
        ' TOTALPIEZAS is on.
        Dim PiezasPartidas As sPartidas = DamePartidas(CONN1, CN)
        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)
        Dim SQL As String = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
                                 " dbo.PARTIDAS.OBSERVACIONES   FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                                 " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"
        Dim ComodinPOS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)
        If ComodinPOS = True Then
            ' The COMODINPOS query adds PARTIDAS.DESCRIPCION as DESCRIPCIONBIS, which the item
            ' loop reads whenever ComodinPOS is true.
            SQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
                               " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                               " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"
        End If
        ' A joined sale overrides the previous SQL and lists items of both IDs together. This
        ' query also returns DESCRIPCIONBIS, so the loop still finds that column when ComodinPOS
        ' is on.
        Dim IdUnidoDevolucion As Long = Devolucion(varID, CONN1, CN)
        If IdUnidoDevolucion > 0 Then
            SQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
                              " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                              " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID IN (" & varID & "," & IdUnidoDevolucion & ") ORDER BY dbo.PARTIDAS.ID"
        End If

        DT = CONN1.LeerSQL(Extratxt(SQL), CN)
        ' The slip table keeps only the sale's items whose inventory line is COMIDAS. It is filled
        ' here because the connection closes below.
        If ImprimirBoleto = True Then
            dtBoleto = CONN1.LeerSQL("SELECT        TOP (100) PERCENT  dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION, " & _
                                " dbo.PARTIDAS.OBSERVACIONES   FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                                " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " AND dbo.INVENTARIO.LINEA='COMIDAS' ORDER BY dbo.PARTIDAS.ID", CN)
        End If
        ' IdUnido is empty, so the table name stays CABEZAS in every place it is concatenated.
        Dim IdUnido As String = ""
        SQL = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & IdUnido & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & _
                                        " FROM         INGRESOS_EGRESOS INNER JOIN " & _
                                        " CABEZAS" & IdUnido & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & IdUnido & ".ID  WHERE INGRESOS_EGRESOS.TIPO = 'I' AND " & _
                                        " INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & IdUnido & ".ID"
        ' DTY holds the income rows (TIPO 'I') attached to this sale, printed after the total as
        ' concept and amount.
        DTY = CONN1.LeerSQL(Extratxt(SQL), CN)

        Dim PuntosGanados As Double = 0
        ' This switch is read from section DatosTicket of Conf.ini, unlike the other settings,
        ' which come from section DATOS. PuntosGanados = DTP(0)(0) assumes the query returns a
        ' row.
        Dim Acumular As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DatosTicket", "ACUMULA", False)
        If Acumular = True Then
            Dim DTP As New DataTable
            DTP = CONN1.LeerSQL("SELECT PUNTOS FROM CABEZA WHERE ID=" & varID, CN)
            PuntosGanados = DTP(0)(0)
        End If

        ' From here on the body is built from DT, DTE, DTY and dtBoleto only.
        CN.Close()
        Dim TotalDevoluciones As Double = 0
        Dim CodigoR As String = ""
        Dim ObservacionesR As String = ""
        ' CodigoR stays empty unless ComodinPOS is on, and then takes each row's DESCRIPCIONBIS.
        For Each Fila As DataRow In DT.Rows
            If ComodinPOS = True Then
                CodigoR = (Fila("DESCRIPCIONBIS"))
            End If

            ' A null observation becomes an empty string, so a previous row's text is not carried
            ' into this one.
            If Fila("OBSERVACIONES") Is System.DBNull.Value = False Then
                ObservacionesR = Fila("OBSERVACIONES")
            Else
                ObservacionesR = ""
            End If

            ' Zero-quantity rows are skipped. Negative rows are printed and also add the absolute
            ' value of their total to TotalDevoluciones. For example, CANTIDAD -2 with TOTAL -50
            ' adds 50.
            If Fila("CANTIDAD") <> 0 Then
                ' The description is cut to 23 characters to fit the item column.
                AñadePartida(Fila("CODIGO"), Fila("CANTIDAD"), Mid(Fila("DESCRIPCION"), 1, 23), Fila("PRECIO"), Fila("TOTAL"), eTipo.Normal, CodigoR, ObservacionesR)
            End If
            If Fila("CANTIDAD") < 0 Then
                TotalDevoluciones += Math.Abs(Fila("TOTAL"))
            End If
        Next
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)
        Dim Total As Double = DTE(0)("TOTAL")
        ' A negative header total is a return sale and is printed as it is. Otherwise the returned
        ' amount is subtracted: a header total of 300 with returned rows totalling 50 prints 250.
        If Total < 0 Then 'Es una devolución
        Else
            Total -= TotalDevoluciones
        End If
        Añade("TOTAL", eTipo.Extra, True, "TOTAL", Total)
        ' EnLetras writes the same total in words below the figure.
        Añade(EnLetras(Total), eTipo.Pequeña)

        For Each Fila As DataRow In DTY.Rows
            Añade(Fila("CONCEPTO"), eTipo.NormalCursiva, False, Fila("CONCEPTO"), Fila("IMPORTE"))
        Next
        ' PAGO and CAMBIO are printed only when a payment above zero was recorded.
        If DTE(0)("PAGO") > 0 Then
            Añade("PAGO", eTipo.Mediana, False, "PAGO", DTE(0)("PAGO"))
            Añade("CAMBIO", eTipo.Mediana, False, "CAMBIO", DTE(0)("CAMBIO"))
        End If
        If TotalDevoluciones > 0 Then
            Añade("Devolución", eTipo.Mediana, False, "Devolución", TotalDevoluciones)
        End If
        Añade("", eTipo.Pequeña, True)

        Dim PonerTotalPiezas As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If PonerTotalPiezas = True Then
            Añade("TOTAL PARTIDAS: " & PiezasPartidas.Partidas & ", PIEZAS: " & Format(PiezasPartidas.Piezas, "#,##0.00"), eTipo.Pequeña)
            Añade("", eTipo.Pequeña, True)
        End If

        ' The public-price total is printed only when it differs from the printed Total.
        If VerPrecio = True Then
            Dim TPP As Double = TotalPrecio1(CONN1, CN)
            If TPP <> Total Then
                Añade("TOTAL PRECIO PUBLICO " & Format(TPP, "#,##0.00"), eTipo.Mediana, True)
            End If
        End If
        If VerAhorro = True Then
            Dim DT1 As Double = Ahorro(CONN1, CN)
            If DT1 > 0 Then
                Añade("DESCUENTO " & Format(DT1, "#,##0.00"), eTipo.Mediana, True)
            End If
        End If
        ' Points appear only when ACUMULA is on and the sale earned more than zero.
        If PuntosGanados > 0 Then
            Añade("Puntos ganados en esta venta: " & Format(PuntosGanados, "#,##0.00"), eTipo.Normal, True)
        End If

        Añade(Slogan1, eTipo.Normal, True)
        Añade(Slogan2, eTipo.Normal, True)
        Añade(Slogan3, eTipo.Normal, True)
        Añade(Slogan4, eTipo.Normal, True)
        Añade(Slogan5, eTipo.Normal, True)

        ' SSLOGAN is word-wrapped to lines of at most 35 characters. A space is appended while
        ' scanning so the last word also ends a line. For example, with "AAAAAAAAAA BBBBBBBBBB
        ' CCCCCCCCCC DDDDDDDDDD" (43 characters), the line reaches 44 characters at the end. It is
        ' cut back to 33 after its third space, printed, and the remaining "DDDDDDDDDD" is handled
        ' on the next pass of the Do loop.
        Dim sSlogan As String = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")
        If Len(sSlogan) > 0 Then
            Do
                Dim Auxiliar1 As String = ""
                Dim Contador As Integer = 0
                Dim Auxiliar As String
                For X = 1 To Len(sSlogan) + 1
                    Auxiliar = Mid(sSlogan & " ", X, 1)
                    If Auxiliar <> " " Then
                        Auxiliar1 += Auxiliar
                    Else
                        Auxiliar1 += " "
                        Contador += 1
                        ' The length is checked when a space or the end of the text is reached, so a
                        ' line is cut back to its last space until it fits in 35 characters; a word
                        ' longer than that is cut at 35 characters.
                        If Len(Auxiliar1) > 35 Then
                            While Len(Auxiliar1) > 35
                                Auxiliar1 = Trim(Auxiliar1)
                                If InStrRev(Auxiliar1, " ") = 0 Then
                                    Auxiliar1 = Mid(Auxiliar1, 1, 35)
                                    Exit While
                                End If
                                ' Mid keeps the last space in the line, so each pass drops one
                                ' trailing word until the length is 35 or less.
                                Auxiliar1 = Mid(Auxiliar1, 1, InStrRev(Auxiliar1, " "))
                            End While
                            Añade(Auxiliar1, eTipo.Normal, True)
                            ' Auxiliar1 was built from sSlogan character by character, so its
                            ' length is exactly the printed prefix to drop. LTrim removes the
                            ' spaces that would begin the next line.
                            sSlogan = Mid(sSlogan, Len(Auxiliar1) + 1)
                            sSlogan = LTrim(sSlogan)
                            If Len(sSlogan) > 0 Then
                                Continue Do
                            End If
                            Exit Do
                        End If
                    End If
                Next
                ' A remainder that never passed 35 characters is printed here. The Do loop repeats
                ' only through Continue Do.
                If Len(Auxiliar1) > 0 Then
                    Añade(Auxiliar1, eTipo.Normal, True)
                End If
                Exit Do
            Loop
        End If

        Dim PonerID As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "ID", False)
        If PonerID = True Then
            Añade("ID Facturación: " & varID, eTipo.Normal, True)
        End If

        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)

        ' The receipt printer is the one named by IMPRESORAPOS in Conf.ini.
        Dim ImpPosName As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        DocumentoAImprimir.PrinterSettings.PrinterName = ImpPosName
        DocumentoAImprimir.Print()
        ' The slip prints after the receipt, and only when there are COMIDAS items to list.
        If ImprimirBoleto = True Then
            If dtBoleto.Rows.Count > 0 Then
                ImprimeBoleto()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints a slip that lists only the COMIDAS items stored in dtBoleto. It uses the title and
    ''' subtitle loaded by Imprime1 and the current date and time, not the sale's date.
    ''' </summary>
    Private Sub ImprimeBoleto()
        ' Resetting txt40 and ContadorR before any Añade call starts the slip from an empty
        ' buffer, so the receipt lines already printed are not repeated.
        ReDim txt40(0)
        ContadorR = -1
        Añade(Titulo, eTipo.Grande, True)
        Añade(SubTitulo, eTipo.Extra, True)
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)
        Dim row As Object
        For Each row In dtBoleto.Rows
            If row("CANTIDAD") <> 0 Then
                ' Only code, quantity and description are passed, so no prices appear on the slip.
                ' Zero-quantity rows are skipped, as on the receipt.
                AñadePartida(row("CODIGO"), row("CANTIDAD"), Mid(row("DESCRIPCION"), 1, 23))
            End If
        Next

        Añade("VALIDO SOLO EN LA FECHA INDICADA", eTipo.Normal, True)
        Añade("", eTipo.Pequeña, True)
        ' The top margin is set to 4 for this print and is not restored afterwards.
        MargenSuperior = 4
        Dim ImpPosName As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        DocumentoAImprimir.PrinterSettings.PrinterName = ImpPosName
        DocumentoAImprimir.Print()
    End Sub

End Class
