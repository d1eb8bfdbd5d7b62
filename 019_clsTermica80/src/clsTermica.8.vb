' Prints the ticket for the sale whose ID is in varID. Layout texts and on/off flags are read from
' DatosTicket.ini and Conf.ini. The sale header and line items come from the CABEZAS, PARTIDAS and
' INVENTARIO tables through clsConexiones, and each ticket line is passed, in printed order, to
' Añade or AñadePartida. Line items are read with one of three queries, chosen by the COMODINPOS
' flag and by whether Devolucion returns a positive ID, and negative quantities are summed into a
' returns amount. At the end a barcode of varID is placed in pbCodigos and DocumentoSelrolin is
' sent to the printer named in Conf.ini.
Imports System.Drawing.Printing
Partial Public Class clsTermica

    'Cuanto sabemos camoradas, que estas frases todas
    'llegaran a convertirse alguna vez, en simples recuerdos de lo que somos
#Region "SELROLIN"

    '10-SEP-16: Se actualizan los selrolin para que salgan observaciones  del cliente
    '07-Oct-14: Se agrega codigo para imprimir ID venta sobre el ticket
    '30-SEP-13: He chimbado el codigo, seguro a ver si ahora ya funciona
    '19-SEP-13: Se agrega tambien la fecha y ahora hora. 
    Private Sub ImprimeSelrolin()
        Dim oPresupuestos As sPartidas
        Dim bImprimeSelrolin As Boolean      'TOTAL POR PARTIDAS DEL TICKET
        Dim bmMaster As Bitmap
        '30-MAY-12: Se aã±ade imprecion de codigo barras
        Dim factor As Single

        'Obtenemos el tipo de caja
        Dim varTipoCaja As String

        varTipoCaja = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")

        bImprimeSelrolin = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)
        ' The header, text and slogan values are not declared in this method, so they stay set
        ' after the call. A missing key gives an empty string.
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

        ' The reprint banner is added before the title, so it ends up as the first line of the
        ' ticket.
        If EsReimpresion Then
            Añade("R E I M P R E S I O N", eTipo.Grande, True)
        End If  'EsReimpresion

        Añade(Titulo, eTipo.Grande, True)
        Añade(SubTitulo, eTipo.Extra, True)
        Añade(Texto1, eTipo.Normal, True)
        Añade(Texto2, eTipo.Normal, True)
        Añade(Texto3, eTipo.Normal, True)
        Añade(Texto4, eTipo.Normal, True)
        Añade(Texto5, eTipo.Normal, True)
        Añade(Texto6, eTipo.Normal, True)
        ' Both parts use the current clock, with a 12-hour time and an AM/PM marker.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)

        'Mostramos el cobro
        Dim clsBase As New clsConexiones.clsConexiones
        Dim cnnConexion As New SqlClient.SqlConnection
        Dim Consulta As DataRow
        Dim DSaux As DataTable
        Dim datosPos As DataTable


        Dim totalimporte As Double
        Dim sCodigo As String
        Dim evnovioCodigo As String
        Dim evnovioDescripcion As String

        ' The same connection serves the header, customer, user, item-count and return lookups
        ' below. It is closed only after the item rows are read.
        clsBase.Conexion(cnnConexion)
        DSaux = New DataTable
        datosPos = New DataTable
        ' Reads the header of the current sale only. Row 0 is indexed directly below, so varID
        ' must match a CABEZAS row.
        datosPos = clsBase.LeerSQL(Extratxt("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES FROM CABEZAS WHERE ID=" & varID), cnnConexion)

        Añade("FOLIO: " & datosPos(0)("FOLIO") & " USR: " & DameUsuario(datosPos(0)("USUARIO"), clsBase, cnnConexion), eTipo.Normal, False)
        Añade("", eTipo.Pequeña, True)

        ' The customer code "MOSTR" prints no customer line. Any other code is looked up through
        ' DameCliente.
        If datosPos(0)("CLIENTE") <> "MOSTR" Then
            Dim oCliente As sCliente
            oCliente = DameCliente(datosPos(0)("CLIENTE"), clsBase, cnnConexion)
            Dim bMostrarSaldo As Boolean
            ' When SALDOCLIENTE is on, the balance follows the name with thousands separators and
            ' two decimals; for example, 1234.5 prints as "1,234.50".
            bMostrarSaldo = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SALDOCLIENTE", False)
            If bMostrarSaldo = False Then
                Añade(oCliente.Nombre, eTipo.NormalNegrita, False)
            ElseIf bMostrarSaldo = True Then
                Añade(oCliente.Nombre & " " & Format(oCliente.Saldo, "#,##0.00"), eTipo.NormalNegrita, False)
            End If

        End If

        'PAra los que usen direccion del cliente 14-Ago-2014
        If datosPos(0)("DIRECCION") IsNot DBNull.Value Then
            ' Addresses of two characters or fewer are not printed. The same rule applies to the
            ' observations below.
            If Len(datosPos(0)("DIRECCION")) > 2 Then
                Añade((datosPos(0)("DIRECCION")), eTipo.NormalNegrita, False)
            End If
        End If

        '30-NOV-2010: Se muestran las observaciones de la venta en el cobro sobre la leyenda ===>"OTRAS OBSERVACIONES"
        If datosPos(0)("OBSERVACIONES") IsNot DBNull.Value Then
            If Len(datosPos(0)("OBSERVACIONES")) > 2 Then
                Añade((datosPos(0)("OBSERVACIONES")), eTipo.Mediana, False)
            End If
        End If

        Dim bEsComodinPOS As Boolean
        ' The counts returned here are printed only when the TOTALPIEZAS flag is on.
        oPresupuestos = DamePartidas(clsBase, cnnConexion)

        Añade("CANT   DESCRIPCION               SURTIDO", eTipo.NormalNegrita, False)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)

        Dim sSQL As String

        ' The inner join to INVENTARIO keeps only items whose code exists there. Ordering by
        ' PARTIDAS.ID keeps the items in the order they were entered.
        sSQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
" dbo.PARTIDAS.OBSERVACIONES " & _
" FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
" dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
" WHERE dbo.CABEZAS.ID = " & varID & _
" ORDER BY dbo.PARTIDAS.ID"

        'COMODIN POS TAMBIEN PARA DESCRIPCION
        bEsComodinPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)

        If bEsComodinPOS = True Then
            ' This version adds the DESCRIPCIONBIS column. The loop reads that column whenever
            ' COMODINPOS is on, so the column must be present in that case.
            sSQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
 " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES " & _
 " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
 " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
" WHERE dbo.CABEZAS.ID = " & varID & _
" ORDER BY dbo.PARTIDAS.ID"
        End If

        'DEVOLUCION 10-Jun-2015
        Dim IDsCambios As Long
        ' A positive result is used as a second CABEZAS ID. The query then lists the items of both
        ' sales together, so returned items appear on this ticket.
        IDsCambios = Devolucion(varID, clsBase, cnnConexion)
        If IDsCambios > 0 Then
            'RECALCULAMOS PARA QUE ME SALGA TODO EN EL COBRO
            'ASI NADA JODIDO
            sSQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
        " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES " & _
        " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
        " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
       " WHERE dbo.CABEZAS.ID IN (" & varID & "," & IDsCambios & ")" & _
       " ORDER BY dbo.PARTIDAS.ID"

        End If


        DSaux = clsBase.LeerSQL(Extratxt(sSQL), cnnConexion)

        evnovioCodigo = ""
        ' After this close, no more database reads happen. Everything below works from the
        ' DataTables already filled.
        cnnConexion.Close()
        totalimporte = 0
        sCodigo = ""
        evnovioDescripcion = ""
        For Each Consulta In DSaux.Rows
            ' sCodigo is set only when COMODINPOS is on. Otherwise it stays empty for every row.
            If bEsComodinPOS = True Then
                sCodigo = Consulta("DESCRIPCIONBIS")
            End If

            ' A null item observation is passed on as an empty string, so a value from an earlier
            ' row is never carried over.
            If Consulta("OBSERVACIONES") IsNot DBNull.Value Then
                evnovioDescripcion = Consulta("OBSERVACIONES")
            Else
                evnovioDescripcion = ""
            End If

            ' Rows with zero quantity are skipped. Positive and negative rows are both printed,
            ' with the description cut to its first 23 characters.
            If Consulta("CANTIDAD") <> 0 Then
                AñadePartida(Consulta("CODIGO"), Consulta("CANTIDAD"), Mid(Consulta("DESCRIPCION"), 1, 23), Consulta("PRECIO"), Consulta("TOTAL"), eTipo.Normal, sCodigo, evnovioDescripcion)
            End If

            ' Returned items have negative quantities. For example, a row with CANTIDAD -2 and
            ' TOTAL -50 adds 50 to totalimporte.
            If Consulta("CANTIDAD") < 0 Then
                totalimporte += Math.Abs(Consulta("TOTAL"))
            End If

        Next

        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)

        Dim tTOT As Double
        tTOT = datosPos(0)("TOTAL")
        ' A negative header total is kept as it is. Otherwise the returns are subtracted; for
        ' example, 300 with 50 in returns gives 250.
        If tTOT < 0 Then
        Else
            tTOT = (tTOT - totalimporte)
        End If

        ' The returns line is printed only when at least one row had a negative quantity.
        If totalimporte > 0 Then Añade("Devolución", eTipo.Mediana, False, "Devolución", totalimporte)

        Añade("", eTipo.Pequeña, True)

        '-----------------------
        'DEBEMOS COMPROBAR SI LA PENDEJADA SI QUIERE DE TOTALES
        Dim bTotales As Boolean
        ' Piece counts print with two decimals; for example, 12.5 prints as "12.50".
        bTotales = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If bTotales = True Then
            Añade("TOTAL PARTIDAS: " & oPresupuestos.Partidas & ", PIEZAS: " & Format(oPresupuestos.Piezas, "#,##0.00"), eTipo.Pequeña, False)
            Añade("", eTipo.Pequeña, True)
        End If

        '** SLOGANES **'
        Añade(Slogan1, eTipo.Normal, True)
        Añade(Slogan2, eTipo.Normal, True)
        Añade(Slogan3, eTipo.Normal, True)
        Añade(Slogan4, eTipo.Normal, True)
        Añade(Slogan5, eTipo.Normal, True)

        '*****************

        'SSLOGANES DEL EVNOVIO
        Dim Sinverpa As String
        ' An empty SSLOGAN skips the wrapping block entirely.
        Sinverpa = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")

        If Len(Sinverpa) > 0 Then
AgregaEvnovio:
            Dim nuevo As String
            Dim pito As String
            Dim contsin As Integer
            ' nuevo is reset here because every jump back to AgregaEvnovio must start a fresh line
            ' from the shortened slogan.
            nuevo = ""
            contsin = 0

            ' Wraps the slogan at 35 characters. On each space, once the text gathered so far is
            ' over 35, it is cut back to its last space until it fits or holds a single word. That line is printed, the
            ' printed text is dropped from the slogan, and the scan restarts at AgregaEvnovio.
            For sin = 1 To Len(Sinverpa)
                ' Characters are read one at a time. The length is checked only when a space is
                ' reached.
                pito = Mid(Sinverpa, sin, 1)
                If pito <> " " Then
                    nuevo = nuevo & pito
                Else
                    nuevo = nuevo & " "
                    contsin = contsin + 1
                    If Len(nuevo) > 35 Then

                        GoTo acomodador
AcomodadorExit:
                        'Me voy para la izquierda un poquito
                        nuevo = Trim(nuevo)
                        nuevo = Mid(nuevo, 1, InStrRev(nuevo, " "))

acomodador:
                        ' This check runs again after each cut, so an over-long line loses one
                        ' trailing word per pass. It stops once the line is 35 characters or
                        ' fewer, or holds only one word.
                        If Len(nuevo) > 35 AndAlso InStr(Trim(nuevo), " ") > 0 Then
                            GoTo AcomodadorExit
                        End If
                        Añade(nuevo, eTipo.Normal, True)

                        ' nuevo ends with a space, and Mid starts at that same position. For a
                        ' 30-character nuevo, the remaining text begins at the 30th character,
                        ' which LTrim then drops.
                        Sinverpa = Mid(Sinverpa, Len(nuevo))
                        Sinverpa = LTrim(Sinverpa)
                        If Len(Sinverpa) > 0 Then
                            GoTo AgregaEvnovio
                        End If
                    End If
                End If
            Next

            ' The text after the last wrap is printed here. A slogan that never passes 35
            ' characters at a space is printed whole.
            If Len(nuevo) > 0 Then
                Añade(nuevo, eTipo.Normal, True)
            End If

        End If
        '### FINAL DE SSLOGAN DEL EVNOVIO

        ' ** AGREGAR CODIGO: 07-Oct-14 ** '
        Dim bIDVentaImprimir As Boolean
        ' When the ID flag is on, the raw sale ID is printed in plain text as well as in the
        ' barcode.
        bIDVentaImprimir = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "ID", False)
        If bIDVentaImprimir = True Then
            Añade("ID Pedido: " & varID, eTipo.Normal, True)
        End If

        '### SELROLIN ###'
        factor = 25

        'OPCION 5: 14-Mar-2016

        'Reimprimir desde cobro hasta puntos
        bmMaster = clsCodigo.Codigo128(varID, False, factor)

        ' The picture box is updated only when Codigo128 returns a bitmap. If it returns Nothing,
        ' the previous image stays in place.
        If Not IsNothing(bmMaster) Then
            pbCodigos.Image = bmMaster
        End If

        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)
        Dim impresoraCOBRO As String
        ' The printer name comes from the IMPRESORAPOS key in Conf.ini, with an empty default.
        impresoraCOBRO = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        DocumentoSelrolin.PrinterSettings.PrinterName = impresoraCOBRO

        ' Printing comes last, after every Añade call and after the barcode image is set.
        DocumentoSelrolin.Print()

    End Sub

#End Region

End Class
