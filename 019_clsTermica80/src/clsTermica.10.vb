' Builds and prints the 80 mm ticket for the sale identified by varID. Header text and feature
' flags come from DatosTicket.ini and Conf.ini, and the sale header, its items and its income rows
' are read from SQL Server through clsConexiones. Each line is passed to Añade in the order it
' should appear, so the order of the calls sets the layout of the ticket. The class members
' EsReimpresion, varID, the Titulo/Texto/Slogan fields and DocumentoAImprimir are shared with the
' rest of the partial class. Print is called only after every line has been added.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports System.Math
Imports System.Type


Partial Public Class clsTermica

    'Imprime un ticket de máximo 48 caracteres por renglón, tamaño 80mm
    Private Sub Imprime8(ByVal ImprimeObservaciones As Boolean)

        Dim TipoCaja As String
        Dim blnGenerarAhorro As Boolean
        Dim decAhorro As Double
        Dim lngDevolucion As Long

        TipoCaja = modGlobal.ObtenerDatosIni(modGlobal.AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        ' The flag defaults to False when the AHORRO key is absent. When it is set, the savings
        ' line is added near the end of the ticket.
        blnGenerarAhorro = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "AHORRO", False)

        ' A reprinted ticket starts with this banner, which comes before the shop title.
        If EsReimpresion Then Añade("R E I M P R E S I O N", eTipo.Grande, True, "", 0, False, 40)


        ' These class fields are reloaded from the ini file on every call. Each is then passed to
        ' Añade with centering on, whether or not its key has a value.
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


        Añade(Titulo, eTipo.Grande, True, "", 0, False, 40)

        Añade(SubTitulo, eTipo.Extra, True, "", 0, False, 40)
        Añade(Texto1, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto2, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto3, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto4, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto5, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto6, eTipo.Normal, True, "", 0, False, 40)

        ' The date uses a day/abbreviated-month/two-digit-year format and a 12-hour clock with
        ' AM/PM. Both parts come from the clock at print time, not from the sale record.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format((Date.Now), "hh:mm tt"), eTipo.Normal, True, "", 0, False, 40)

        ''Establece conexion con la base de datos

        Dim objconn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        objconn.Conexion(cnn)
        Dim dtDatos As New DataTable
        Dim dt As New DataTable

        Dim varDatosCliente As sCliente

        Dim strSSlogan As String
        Dim strTemporal As String
        Dim chrCaracter As String
        Dim intEspacios As Integer
        Dim intContadorCara As Integer

        ' Every later dt(0) access reads the first row of this result. That row supplies the
        ' folio, totals, payment, customer, address and observations.
        dt = objconn.LeerSQL(Extratxt("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES FROM CABEZAS WHERE ID=" & varID), cnn)

        Añade("FOLIO: " & dt(0)("FOLIO") & " USR: " & DameUsuario(dt(0)("USUARIO"), objconn, cnn), eTipo.Normal, False, "", 0, False, 40)

        Añade("", eTipo.Pequeña, True, "", 0, False, 40)


        ' A sale whose CLIENTE is the literal "MOSTR" skips the customer lookup.
        If dt(0)("CLIENTE") <> "MOSTR" Then varDatosCliente = DameCliente(dt(0)("CLIENTE"), objconn, cnn)

        ' Database nulls are tested first, before Len is applied to the address. An address of one
        ' or two characters is not printed.
        If dt(0)("DIRECCION") IsNot DBNull.Value Then
            If Len(dt(0)("DIRECCION")) > 2 Then Añade(dt(0)("DIRECCION"), eTipo.NormalNegrita, False, "", 0, False, 40)
        End If


        If dt(0)("OBSERVACIONES") IsNot DBNull.Value Then
            ' Observations print only when they are longer than two characters and are not the
            ' literal "[::]".
            If (Len(dt(0)("OBSERVACIONES")) > 2) And dt(0)("OBSERVACIONES") <> "[::]" Then Añade(dt(0)("OBSERVACIONES"), eTipo.Mediana, False, "", 0, False, 40)
        End If


        ' The item and piece counts returned here are used only by the optional TOTALPIEZAS line
        ' further down.
        Dim Partidas As sPartidas = DamePartidas(objconn, cnn)

        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False, "", 0, False, 40)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, "", 0, False, 40)

        Dim strConsultaPartidas As String
        Dim blnComodinPOS As Boolean

        ' This is the default item query. Rows come back in PARTIDAS.ID order, which is the order
        ' they are printed in.
        strConsultaPartidas = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, " &
                    "dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " &
                    " dbo.PARTIDAS.OBSERVACIONES   FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " &
                    " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " &
                    " WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        blnComodinPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)

        ' This query, and the return query below, select DESCRIPCIONBIS, which the item loop reads
        ' when the same flag is set.
        If blnComodinPOS Then
            strConsultaPartidas = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, " &
                    "dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " &
                    " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " &
                    " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " &
                    " WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"
        End If

        ' A result greater than zero is a second sale ID. The query below then uses IN to take the
        ' items of both sales, so its rows are printed together with this sale's rows.
        lngDevolucion = Devolucion(varID, objconn, cnn)

        If lngDevolucion > 0 Then
            strConsultaPartidas = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, " &
                    "dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " &
                    If(blnComodinPOS, " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS,", "") &
                    " dbo.PARTIDAS.OBSERVACIONES  FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " &
                    " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " &
                    " WHERE dbo.CABEZAS.ID IN (" & varID & "," & lngDevolucion & ")" & " ORDER BY dbo.PARTIDAS.ID"

        End If

        dtDatos = objconn.LeerSQL(Extratxt(strConsultaPartidas), cnn)

        Dim strDescripcionPartida As String
        Dim strObservacionesPartida As String


        Dim strConsultaIngresos As String
        Dim strCondicion As String
        Dim dtIngresos As New DataTable


        strCondicion = ""

        ' strCondicion is appended to the CABEZAS table name in three places. With its value here,
        ' the query joins the plain CABEZAS table. Only rows of TIPO 'I' for this sale are
        ' selected.
        strConsultaIngresos = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & strCondicion & ".ID, INGRESOS_EGRESOS.CONCEPTO, " &
                                   "INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " &
                                   " FROM         INGRESOS_EGRESOS INNER JOIN " &
                                   " CABEZAS" & strCondicion & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & strCondicion & ".ID " &
                                   " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND " &
                                   " INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & strCondicion & ".ID"

        dtIngresos = objconn.LeerSQL(Extratxt(strConsultaIngresos), cnn)

        ' The three result sets are already loaded into DataTables at this point. The loops below
        ' work only on those tables.
        cnn.Close()

        Dim decDevolucion As Double = 0

        strDescripcionPartida = ""
        strObservacionesPartida = ""

        ' decDevolucion adds up the absolute totals of rows with negative quantity. This includes
        ' the returned items taken in by the widened query.
        For Each Partida As DataRow In dtDatos.Rows

            If blnComodinPOS Then
                strDescripcionPartida = Partida("DESCRIPCIONBIS")
            End If

            If (Partida("OBSERVACIONES") IsNot DBNull.Value) Then
                strObservacionesPartida = Partida("OBSERVACIONES")
            Else
                strObservacionesPartida = ""
            End If

            ' When observations are turned off, only items with code "ESP" keep their observation
            ' text.
            If Not ImprimeObservaciones Then
                If Partida("CODIGO") <> "ESP" Then
                    strObservacionesPartida = ""
                End If
            End If

            ' Rows with zero quantity are not printed and do not count toward decDevolucion. The
            ' description is cut to its first 23 characters to fit the column.
            If Partida("CANTIDAD") <> 0 Then
                AñadePartida(Partida("CODIGO"), Partida("CANTIDAD"), Mid(Partida("DESCRIPCION"), 1, 23), Partida("PRECIO"),
                             Partida("TOTAL"), eTipo.Normal, strDescripcionPartida, strObservacionesPartida)
            End If


            ' For example, a row with CANTIDAD -2 and TOTAL -150 adds 150 to the return amount.
            If Partida("CANTIDAD") < 0 Then
                decDevolucion += Abs(Partida("TOTAL"))
            End If


        Next

        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, "", 0, False, 40)

        Dim Ajuste As Double


        ' The printed total is the header TOTAL minus the returned amount. A TOTAL of 500 with 120
        ' in returns prints 380, and the amount in words is built from that same 380.
        Ajuste = dt(0)("TOTAL")

        If Ajuste >= 0 Then
        Else
        End If

        Ajuste = Ajuste - decDevolucion


        Añade("TOTAL", eTipo.Extra, True, "TOTAL", Ajuste, False, 40)
        Añade(EnLetras(Ajuste), eTipo.Pequeña, False, "", 0, False, 40)

        ' Each income row prints its concept as the label, with its IMPORTE as the amount.
        For Each Ingreso As DataRow In dtIngresos.Rows
            Añade(Ingreso("CONCEPTO"), eTipo.NormalCursiva, False, Ingreso("CONCEPTO"), Ingreso("IMPORTE"), False, 40)
        Next

        ' Payment and change are printed only when a payment greater than zero was recorded.
        If dt(0)("PAGO") > 0 Then
            Añade("PAGO", eTipo.Mediana, False, "PAGO", dt(0)("PAGO"), False, 40)
            Añade("CAMBIO", eTipo.Mediana, False, "CAMBIO", dt(0)("CAMBIO"), False, 40)
        End If

        If decDevolucion > 0 Then
            Añade("Devolución", eTipo.Mediana, False, "Devolución", decDevolucion, False, 40)
        End If

        Añade("", eTipo.Pequeña, True, "", 0, False, 40)


        Dim blnImprimirTotalPiezas As Boolean

        ' This flag defaults to False, like the other optional lines read from DatosTicket.ini.
        blnImprimirTotalPiezas = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)

        If blnImprimirTotalPiezas Then
            Añade("TOTAL PARTIDAS: " + CStr(Partidas.Partidas) + ", PIEZAS: " +
                  Format(Partidas.Piezas, "#,##0.00"), eTipo.Pequeña, False, "", 0, False, 40)
            Añade("", eTipo.Pequeña, True, "", 0, False, 40)
        End If


        If blnGenerarAhorro Then

            ' The savings line is printed only for a positive amount, so zero or negative savings
            ' add nothing to the ticket.
            decAhorro = Ahorro(objconn, cnn)

            If decAhorro > 0 Then
                Añade("USTED AHORRO " & Format(decAhorro, "#,##0.00"), eTipo.Mediana, True, "", 0, False, 40)
            End If

        End If


        Añade(Slogan1, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan2, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan3, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan4, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan5, eTipo.Normal, True, "", 0, False, 40)

        ' SSLOGAN is word-wrapped into lines of roughly 35 characters. The five fixed slogans
        ' above are each printed on a single call instead.
        strSSlogan = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")

        If Len(strSSlogan) > 0 Then
SegundaParte:

            strTemporal = ""
            intEspacios = 0

            ' Characters are gathered one at a time. The length check runs only when a space is
            ' reached, so a line can break only between words.
            For intContadorCara = 1 To Len(strSSlogan)
                chrCaracter = Mid(strSSlogan, intContadorCara, 1)

                If chrCaracter <> " " Then
                    strTemporal = strTemporal & chrCaracter
                Else

                    strTemporal = strTemporal & " "
                    intEspacios += 1

                    ' Once the gathered text passes 35 characters at a space, the last word is
                    ' dropped. The kept text, which ends in a space, is printed as one line.
                    If Len(strTemporal) > 35 Then
LeeReversa:
                        strTemporal = Trim(strTemporal)
                        ' Keeps text up to and including the last space. Repeating via LeeReversa
                        ' drops one more trailing word each pass until the chunk is 35 characters
                        ' or fewer, or is a single word.
                        If InStrRev(strTemporal, " ") > 0 Then strTemporal = Mid(strTemporal, 1, InStrRev(strTemporal, " ")) Else strTemporal = strTemporal & " "
Codigo:

                        If Len(strTemporal) > 35 And InStr(Trim(strTemporal), " ") > 0 Then GoTo LeeReversa

                        Añade(strTemporal, eTipo.Normal, True, "", 0, False, 40)
                        ' Mid starts at the position of that trailing space, and LTrim removes it.
                        ' For a 30-character chunk, the remaining text therefore starts at the
                        ' first character after it.
                        strSSlogan = Mid(strSSlogan, Len(strTemporal))
                        strSSlogan = LTrim(strSSlogan)

                        ' The scan restarts from the first character of the shortened slogan. It
                        ' keeps doing so until no text is left or no later space pushes the length
                        ' past 35.
                        If Len(strSSlogan) > 0 Then GoTo SegundaParte

                    End If

                End If

            Next intContadorCara

            ' This prints the last part of the slogan, which never reached the 35-character break.
            If Len(strTemporal) > 0 Then Añade(strTemporal, eTipo.Normal, True, "", 0, False, 40)

        End If


        Dim blnIDventaTicket As Boolean

        ' When this flag is set, the sale ID is printed at the bottom of the ticket.
        blnIDventaTicket = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "ID", False)

        If blnIDventaTicket Then Añade("ID Facturación: " & varID, eTipo.Normal, True, "", 0, False, 40)


        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True, "", 0, False, 40)


        Dim strImpresoraPOS As String

        ' The printer name comes from Conf.ini and is assigned just before Print starts the
        ' DocumentoAImprimir job. Print has to stay after every Añade call above it.
        strImpresoraPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        DocumentoAImprimir.PrinterSettings.PrinterName = strImpresoraPOS
        DocumentoAImprimir.Print()

    End Sub

End Class
