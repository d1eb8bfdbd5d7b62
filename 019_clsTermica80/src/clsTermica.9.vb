' Builds and prints a sales receipt for the sale whose ID is varID, adding each line through Añade
' and AñadePartida and then calling DocumentoAImprimir.Print. Header and slogan texts come from
' DatosTicket.ini, and flags in Conf.ini and DatosTicket.ini decide which optional sections appear
' and which item query is run. Sale data is read in a fixed order over one connection from
' clsConexiones: the header from CABEZAS, the items from PARTIDAS joined to INVENTARIO (widened to
' a related return sale when one exists), then income entries from INGRESOS_EGRESOS. The
' connection is closed once the reads finish and again in the Finally block.
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Text


Partial Public Class clsTermica




    ''' <summary>
    ''' Requires varID to match a row in CABEZAS, because DatosVentab(0) is indexed with no
    ''' row-count check and an empty result throws before anything prints.
    ''' </summary>
    Private Sub ImprimeSelrolin2()

        Dim UsarTotalPiezas As Boolean
        Dim UsarAhorro As Boolean
        Dim Ahorra As Double
        Dim tipo As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")

        ' The savings line near the end is added only when this flag is set and Ahorro returns
        ' more than zero.
        UsarAhorro = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)

        ' These header and slogan texts are stored in class fields rather than locals, so they
        ' stay on the instance after the print; each read passes an empty string as the default to
        ' ObtenerDatosIni.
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
        Añade("ESTIMADO", eTipo.Grande, True, , , , 40)
        Añade(Titulo, eTipo.Grande, True, , , , 40)
        Añade(SubTitulo, eTipo.Extra, True, , , , 40)
        Añade(Texto1, eTipo.Normal, True, , , , 40)
        Añade(Texto2, eTipo.Normal, True, , , , 40)
        Añade(Texto3, eTipo.Normal, True, , , , 40)
        Añade(Texto4, eTipo.Normal, True, , , , 40)
        Añade(Texto5, eTipo.Normal, True, , , , 40)
        Añade(Texto6, eTipo.Normal, True, , , , 40)
        ' The date uses a day/abbreviated-month/two-digit-year pattern and a 12-hour clock with
        ' AM/PM, so the month text follows the current culture.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True, , , , 40)


        Dim clase As clsConexiones.clsConexiones
        Dim laConexion As SqlClient.SqlConnection
        clase = New clsConexiones.clsConexiones
        laConexion = New SqlClient.SqlConnection
        ' The Try opened right after this setup puts every query and the Print call under the
        ' Finally, so the connection is closed even when any of them throws.
        clase.Conexion(laConexion)
        Try

        Dim DatosVenta As DataTable
        Dim DatosVentab As DataTable
        Dim DatosPartidas As DataTable
        DatosVenta = New DataTable
        DatosVentab = New DataTable
        DatosPartidas = New DataTable

        ' Only the first row of this result is used anywhere below, and varID is joined straight
        ' into the query text before Extratxt is applied to it.
        DatosVentab = clase.LeerSQL(Extratxt("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES FROM CABEZAS WHERE ID=" & varID), laConexion)

        Añade("FOLIO: " & DatosVentab(0).Item("FOLIO") & " USR: " & DameUsuario(DatosVentab(0).Item("USUARIO"), clase, laConexion), eTipo.Normal, False, , , , 40)

        Añade("", eTipo.Pequeña, True, , , , 40)

        ' The client code "MOSTR" skips the customer block entirely; any other code is looked up
        ' through DameCliente on the same connection.
        If DatosVentab(0).Item("CLIENTE") <> "MOSTR" Then
            Dim elCliente As sCliente
            elCliente = DameCliente(DatosVentab(0).Item("CLIENTE"), clase, laConexion)

            Dim esSaldoCliente As Boolean
            esSaldoCliente = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SALDOCLIENTE", False)

            If esSaldoCliente = False Then
                Añade(elCliente.Nombre, eTipo.NormalNegrita, False, , , , 40)
            ElseIf esSaldoCliente Then
                ' With SALDOCLIENTE on, the customer balance follows the name, e.g. a Saldo of
                ' 1234.5 prints as "1,234.50".
                Añade(elCliente.Nombre & " " & Format(elCliente.Saldo, "#,##0.00"), eTipo.NormalNegrita, False, , , , 40)
            End If
        End If

        ' The address prints only when it is not null and longer than two characters, so one- or
        ' two-character values are left off the receipt.
        If DatosVentab(0).Item("DIRECCION") IsNot DBNull.Value Then
            If Len(DatosVentab(0).Item("DIRECCION")) > 2 Then
                Añade(DatosVentab(0).Item("DIRECCION"), eTipo.NormalNegrita, False, , , , 40)
            End If
        End If

        If DatosVentab(0).Item("OBSERVACIONES") IsNot DBNull.Value Then
            If Len(DatosVentab(0).Item("OBSERVACIONES")) > 2 Then
                Añade(DatosVentab(0).Item("OBSERVACIONES"), eTipo.Mediana, False, , , , 40)
            End If
        End If

        ' The line and piece counts are gathered here while the connection is open, but they print
        ' only when TOTALPIEZAS is enabled.
        Dim ConsolidaPartidas As sPartidas
        ConsolidaPartidas = DamePartidas(clase, laConexion)

        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False, , , , 40)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, , , , 40)


        Dim elQuery As String
        ' Items are ordered by PARTIDAS.ID so they print in the order they were entered, with the
        ' description taken from INVENTARIO.
        elQuery = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo." _
        & "INVENTARIO.DESCRIPCION,  dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO " _
        & "INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        Dim comodinPos As Boolean
        comodinPos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)

        ' In COMODINPOS mode the query also returns PARTIDAS.DESCRIPCION as DESCRIPCIONBIS, the
        ' column the item loop reads only in this mode.
        If comodinPos Then
            elQuery = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo." _
             & "INVENTARIO.DESCRIPCION,  dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO " _
             & "INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        End If

        Dim idDevolucion As Long
        ' When Devolucion returns a positive ID, the query covers both sales through IN and keeps
        ' the DESCRIPCIONBIS column if COMODINPOS is on, so the related rows print in the same
        ' list.
        idDevolucion = Devolucion(varID, clase, laConexion)
        If idDevolucion > 0 Then
            elQuery = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo." _
             & "INVENTARIO.DESCRIPCION, " & If(comodinPos, " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS,", "") & " dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO " _
             & "INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID IN (" & varID & "," & idDevolucion & ") ORDER BY dbo.PARTIDAS.ID"

        End If

        DatosVenta = clase.LeerSQL(Extratxt(elQuery), laConexion)


        ' With otherConcepto empty, every table reference below resolves to dbo.CABEZAS.
        Dim otherConcepto As String
        otherConcepto = ""

        ' Only income entries (TIPO = 'I') tied to this sale are read; they print as concept and
        ' amount lines under the total.
        elQuery = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & otherConcepto & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " _
            & " FROM         INGRESOS_EGRESOS INNER JOIN  CABEZAS" & otherConcepto & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & otherConcepto & ".ID  " _
            & "WHERE INGRESOS_EGRESOS.TIPO = 'I' AND  INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & otherConcepto & ".ID"

        DatosPartidas = clase.LeerSQL(Extratxt(elQuery), laConexion)

        Dim PuntosGanados As Double
        PuntosGanados = 0
        Dim AcumulaPuntos As Boolean

        ' This flag is read from the DatosTicket section of Conf.ini; when it is off,
        ' PuntosGanados stays 0 and the points line is never added.
        AcumulaPuntos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DatosTicket", "ACUMULA", False)

        If AcumulaPuntos Then
            Dim dtPuntos As DataTable
            dtPuntos = New DataTable
            dtPuntos = clase.LeerSQL("SELECT PUNTOS FROM CABEZA WHERE ID=" & varID, laConexion)
            ' The points value is the first column of the first row of that query.
            PuntosGanados = dtPuntos(0).Item(0)

        End If

        laConexion.Close()

        Dim Devoluciones As Double = 0

        ' otraDescripcion is assigned only in COMODINPOS mode, so otherwise every item receives an
        ' empty string.
        Dim otraDescripcion As String = ""
        Dim observacionesPartida As String = ""

        For Each Renglon As DataRow In DatosVenta.Rows

            If comodinPos Then
                otraDescripcion = Renglon("DESCRIPCIONBIS")
            End If

            If Renglon("OBSERVACIONES") IsNot DBNull.Value Then
                observacionesPartida = Renglon("OBSERVACIONES")
            Else
                observacionesPartida = ""
            End If


            ' Zero-quantity rows are skipped, and descriptions are cut to their first 23
            ' characters by Mid.
            If Renglon("CANTIDAD") <> 0 Then
                AñadePartida(Renglon("CODIGO"), Renglon("CANTIDAD"), Mid(Renglon("DESCRIPCION"), 1, 23), Renglon("PRECIO"), Renglon("TOTAL"), eTipo.Normal, otraDescripcion, observacionesPartida)
            End If

            ' A row with negative quantity adds the absolute value of its TOTAL to Devoluciones,
            ' e.g. a TOTAL of -150 adds 150.
            If Renglon("CANTIDAD") < 0 Then
                Devoluciones += Abs(Renglon("TOTAL"))
            End If

        Next

        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, , , , 40)

        Dim elTotal As Double

        ' A non-negative header total has the returns subtracted, e.g. 500 with 150 in returns
        ' prints 350; a negative total is printed unchanged.
        elTotal = DatosVentab(0).Item("TOTAL")
        If elTotal < 0 Then
        Else
            elTotal = elTotal - Devoluciones
        End If


        Añade("TOTAL", eTipo.Extra, True, "TOTAL", elTotal, , 40)
        ' The amount in words is written from the adjusted total, so it matches the TOTAL line
        ' above it.
        Añade(EnLetras(elTotal), eTipo.Pequeña, False, , , , 40)


        For Each Renglon As DataRow In DatosPartidas.Rows

            Añade(Renglon("CONCEPTO"), eTipo.NormalCursiva, False, Renglon("CONCEPTO"), Renglon("IMPORTE"), , 40)

        Next

        ' Payment and change lines appear only when PAGO is greater than zero.
        If DatosVentab(0).Item("PAGO") > 0 Then
            Añade("PAGO", eTipo.Mediana, False, "PAGO", DatosVentab(0).Item("PAGO"), , 40)
            Añade("CAMBIO", eTipo.Mediana, False, "CAMBIO", DatosVentab(0).Item("CAMBIO"), , 40)
        End If

        If Devoluciones > 0 Then
            Añade("Devolución", eTipo.Mediana, False, "Devolución", Devoluciones, , 40)
        End If


        Añade("", eTipo.Pequeña, True, , , , 40)
        UsarTotalPiezas = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If UsarTotalPiezas Then
            Añade("TOTAL PARTIDAS: " & ConsolidaPartidas.Partidas & ", PIEZAS: " & Format(ConsolidaPartidas.Piezas, "#,##0.00"), eTipo.Pequeña, False, , , , 40)
            Añade("", eTipo.Pequeña, True, , , , 40)
        End If

        If UsarAhorro Then
            Ahorra = Ahorro(clase, laConexion)
            If Ahorra > 0 Then
                Añade("USTED AHORRO " & Format(Ahorra, "#,##0.00"), eTipo.Mediana, True, , , , 40)
            End If
        End If

        If PuntosGanados > 0 Then
            Añade("Puntos ganados en esta venta: " & Format(PuntosGanados, "#,##0.00"), eTipo.Normal, True, , , , 40)
        End If

        Añade(Slogan1, eTipo.Normal, True, , , , 40)
        Añade(Slogan2, eTipo.Normal, True, , , , 40)
        Añade(Slogan3, eTipo.Normal, True, , , , 40)
        Añade(Slogan4, eTipo.Normal, True, , , , 40)
        Añade(Slogan5, eTipo.Normal, True, , , , 40)

        Dim Slog As String
        Slog = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")

        ' The free-form slogan is wrapped at about 35 characters: each space checks the built-up
        ' text, and when it is longer than 35 it is cut back at spaces until it fits, that line is
        ' printed, the used text is removed from Slog, and Continue Do starts the scan again on
        ' what is left.
        If Len(Slog) > 0 Then
            Do
                Dim PalabrasCompletas As String
                PalabrasCompletas = ""
                Dim Letra As String
                Dim conta As Integer = 0

                For i = 1 To Len(Slog)
                    Letra = Mid(Slog, i, 1)
                    If Letra <> " " Then
                        PalabrasCompletas = PalabrasCompletas & Letra
                    Else
                        PalabrasCompletas = PalabrasCompletas & " "
                        conta = conta + 1

                        If Len(PalabrasCompletas) > 35 Then
                            Do While Len(PalabrasCompletas) > 35
                                ' A single word longer than 35 characters with no space to cut at
                                ' ends the trimming, and that line is printed at its full length.
                                If InStrRev(Trim(PalabrasCompletas), " ") = 0 Then Exit Do
                                PalabrasCompletas = Trim(PalabrasCompletas)
                                PalabrasCompletas = Mid(PalabrasCompletas, 1, InStrRev(PalabrasCompletas, " "))
                            Loop

                            Añade(PalabrasCompletas, eTipo.Normal, True, , , , 40)
                            ' The kept text ends in a space, so Mid starts Slog at that space and
                            ' LTrim drops it; e.g. with "aaa " printed from "aaa bbb", Slog
                            ' becomes "bbb".
                            Slog = Mid(Slog, Len(PalabrasCompletas))
                            Slog = LTrim(Slog)

                            If Len(Slog) > 0 Then
                                Continue Do
                            End If

                        End If
                    End If

                Next

                ' Whatever is left after the last space is printed as the final slogan line, and
                ' Exit Do then ends the wrapping loop.
                If Len(PalabrasCompletas) > 0 Then
                    Añade(PalabrasCompletas, eTipo.Normal, True, , , , 40)
                End If

                Exit Do
            Loop


        End If

        ' This footer line is added on every receipt, whatever the settings.
        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True, , , , 40)

        Dim nombreImpresora As String
        nombreImpresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        ' The printer is chosen from IMPRESORAPOS in Conf.ini immediately before printing.
        DocumentoAImprimir.PrinterSettings.PrinterName = nombreImpresora

        DocumentoAImprimir.Print()

        Finally
            ' This runs even after the earlier Close, so the connection is closed on both the
            ' normal path and the error path.
            laConexion.Close()
        End Try

    End Sub

End Class
