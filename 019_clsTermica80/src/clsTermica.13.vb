' Builds and prints the receipt for the sale whose ID is in varID. Header text, footer slogans and
' feature switches come from DatosTicket.ini and Conf.ini in the application folder. The sale
' header, its line items and its income entries are read from SQL Server through one clsConexiones
' connection. Each piece is queued in print order through Añade and AñadePartida, and Documento58
' is then sent to the printer named in Conf.ini. Documento58 and gfx are cleared afterwards, so
' both must be set up again before this routine runs a second time.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class clsTermica
    Private Sub Imprime4()
        Dim Verificador As Boolean
        Dim strSQL As String
        Dim MuestraAhorro As Boolean
        DobleRenglon = True
        Dim Efectivo As DataTable
        Dim ClsCnn As clsConexiones.clsConexiones
        Dim myConn As SqlConnection
        Dim Datos As DataRow
        Dim Cliente As sCliente
        Dim Registros1 As DataTable
        Dim Registros2 As DataTable
        Dim CuentaPunto As Boolean
        Dim Impresora4 As String
        Dim PaqueteAuto As Boolean
        Dim MuestraSaldo As Double
        Dim Paquete As String
        Dim LocPartida As sPartidas
        ' The savings line near the end is printed only when the AHORRO key converts to True; when
        ' the key is absent, the default False is used.
        MuestraAhorro = CBool(ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "AHORRO", False))

        Titulo = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TITULO", "")
        SubTitulo = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "SUBTITULO", "")
        Texto1 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TEXTO1", "")
        ' Key names and fields are crossed (TEXTO2 goes into Texto3, TEXTO4 into Texto2, and so
        ' on), but the print order below puts the keys back in sequence TEXTO1 through TEXTO6.
        Texto3 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TEXTO2", "")
        Texto4 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TEXTO3", "")
        Texto2 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TEXTO4", "")
        Texto6 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TEXTO5", "")
        Texto5 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TEXTO6", "")
        Slogan1 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "SLOGAN1", "")
        Slogan2 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "SLOGAN2", "")
        Slogan3 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "SLOGAN3", "")
        Slogan4 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "SLOGAN4", "")
        Slogan5 = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "SLOGAN5", "")

        ' On a reprint the banner is queued before the title, so it is the first line of the
        ' ticket.
        If EsReimpresion Then
            Añade("R E I M P R E S I O N", eTipo.Grande, True,)
        End If
        Añade(Titulo, eTipo.Extra, True,)
        Añade(SubTitulo, eTipo.Grande, True,)
        Añade(Texto1, eTipo.Normal, True,)
        Añade(Texto3, eTipo.Normal, True,)
        Añade(Texto4, eTipo.Normal, True,)
        Añade(Texto2, eTipo.Normal, True,)
        Añade(Texto6, eTipo.Normal, True,)
        Añade(Texto5, eTipo.Normal, True,)
        ClsCnn = New clsConexiones.clsConexiones
        myConn = New SqlConnection
        ClsCnn.Conexion(myConn)
        Registros1 = New DataTable
        Registros2 = New DataTable
        Efectivo = New DataTable

        ' Row 0 of this result is read below with no check, so a varID that matches no sale fails
        ' at the first Registros2(0) access.
        strSQL = "SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES, FECHA, HORA  FROM CABEZAS WHERE ID=" & varID
        Registros2 = ClsCnn.LeerSQL(strSQL, myConn)

        ' The time prints in 12-hour form with an AM/PM designator taken from the current culture.
        Añade("FECHA: " & Format(Registros2(0).Item("FECHA"), "dd/MMM/yy") & " " & Format(Registros2(0).Item("HORA"), "hh:mm tt"), eTipo.Normal, True,)
        Añade("FOLIO: " & Registros2(0).Item("FOLIO") & " USR: " & DameUsuario(Registros2(0).Item("USUARIO"), ClsCnn, myConn), eTipo.Normal, False,)
        Añade("", eTipo.Pequeña, True,)
        ' The walk-in code MOSTR skips the customer lookup; any other code prints the name and
        ' balance, such as 1234.5 shown as "1,234.50".
        If Registros2(0).Item("CLIENTE") <> "MOSTR" Then
            Cliente = DameCliente(Registros2(0).Item("CLIENTE"), ClsCnn, myConn)
            Añade(Cliente.Nombre & " " & Format(Cliente.Saldo, "#,##0.00"), eTipo.NormalNegrita, False,)
        End If
        ' The address is printed only when it is not null and is longer than two characters, so
        ' blank or placeholder values are skipped.
        If Registros2(0).Item("DIRECCION") IsNot DBNull.Value Then
            If Len(Registros2(0).Item("DIRECCION")) > 2 Then Añade(Registros2(0).Item("DIRECCION"), eTipo.NormalNegrita, False,)
        End If
        ' The item and piece totals are fetched while the connection is still open, but they are
        ' printed only when TOTALPIEZAS is on.
        LocPartida = DamePartidas(ClsCnn, myConn)
        Añade("CANT      PRECIO       TOTAL", eTipo.NormalNegrita, False,)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True,)

        ' The inner join with INVENTARIO leaves out any item whose code is missing from inventory.
        ' Ordering by PARTIDAS.ID keeps items in the order they were entered.
        strSQL = "SELECT " & _
                 "       TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, " & _
                 "dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.OBSERVACIONES  " & _
                 " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                 " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
                 " WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"


        ' With COMODINPOS on, this query replaces the one above and also returns the item's own
        ' description as DESCRIPCIONBIS, which the loop passes to AñadePartida.
        CuentaPunto = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "COMODINPOS", False))
        If CuentaPunto Then

            strSQL = "SELECT " & _
                     "       TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, " & _
                     "dbo.INVENTARIO.DESCRIPCION,  dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES " & _
                     " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                     " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
                     " WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"

        End If


        Registros1 = ClsCnn.LeerSQL(strSQL, myConn)
        ' Paquete is empty, so the table name resolves to plain CABEZAS. Only income rows (TIPO
        ' 'I') for this sale are returned.
        Paquete = ""
        strSQL = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & _
            Paquete & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & _
            " FROM         INGRESOS_EGRESOS INNER JOIN " & _
            " CABEZAS" & Paquete & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & Paquete & ".ID " & _
            " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND  INGRESOS_EGRESOS.IDVENTA = " & varID & _
            " ORDER BY CABEZAS" & Paquete & ".ID"
        Efectivo = ClsCnn.LeerSQL(strSQL, myConn)


        myConn.Close()

        Dim PA As String
        Dim MP As String

        PA = ""
        MP = ""
        ' PA stays empty unless COMODINPOS is on. MP is reset on every row, so a null observation
        ' does not carry over the previous item's text.
        For Each Datos In Registros1.Rows
            If CuentaPunto Then
                PA = Datos("DESCRIPCIONBIS")
            End If
            If Datos("OBSERVACIONES") IsNot DBNull.Value Then MP = Datos("OBSERVACIONES") Else MP = ""
            ' Items with zero quantity are not printed, and descriptions are cut to their first 23
            ' characters.
            If Datos("CANTIDAD") <> 0 Then
                AñadePartida(Datos("CODIGO"), Datos("CANTIDAD"),
                             Mid(Datos("DESCRIPCION"), 1, 23),
                             Datos("PRECIO"), Datos("TOTAL"), eTipo.Normal, PA, MP)
            End If

        Next
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True,)
        Añade("TOTAL", eTipo.Grande, True, "TOTAL", Registros2(0).Item("TOTAL"), False)
        ' The total is repeated below in words through EnLetras.
        Añade(EnLetras(Registros2(0).Item("TOTAL")), eTipo.Pequeña, False,)

        ' Each income entry prints its concept and amount as a separate line.
        For Each Datos In Efectivo.Rows
            Añade(Datos("CONCEPTO"), eTipo.Pequeña, False, Datos("CONCEPTO"), Datos("IMPORTE"), 0)
        Next

        ' Payment and change lines appear only when a positive payment was recorded.
        If Registros2(0).Item("PAGO") > 0 Then
            Añade("PAGO", eTipo.NormalNegrita, False, "PAGO", Registros2(0).Item("PAGO"), 0)
            Añade("CAMBIO", eTipo.NormalNegrita, False, "CAMBIO", Registros2(0).Item("CAMBIO"), 0)
        End If
        Añade("", eTipo.Pequeña, True,)
        PaqueteAuto = CBool(ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False))
        If PaqueteAuto Then
            Añade("TOTAL PARTIDAS: " & LocPartida.Partidas & _
                  ", PIEZAS: " & CStr(LocPartida.Piezas),
                  eTipo.Pequeña, False,)
            Añade("", eTipo.Pequeña, True,)
        End If
        ' The savings line is added only when Ahorro returns more than zero.
        If MuestraAhorro Then
            MuestraSaldo = Ahorro(ClsCnn, myConn)
            If MuestraSaldo > 0 Then
                Añade("USTED AHORRO " &
                  Format(MuestraSaldo, "#,##0.00"), eTipo.Mediana, True,)
            End If
        End If

        Añade(Slogan1, eTipo.Normal, True,)
        Añade(Slogan2, eTipo.Normal, True,)
        Añade(Slogan3, eTipo.Normal, True,)
        Añade(Slogan4, eTipo.Normal, True,)
        Añade(Slogan5, eTipo.Normal, True,)
        Dim Separador As String
        Dim ST As String
        Dim Caracter As String
        Dim I As Integer
        ' The SSLOGAN text is word-wrapped into lines of at most 28 characters. The appended space
        ' makes the last word end in a space, which is the only point where length is checked.
        Separador = ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "SSLOGAN", "")

        If Len(Separador) > 0 Then
            Separador = Separador & " "
            While True
                ST = ""
                I = 0
                For J = 1 To Len(Separador)
                    Caracter = Mid(Separador, J, 1)
                    If Caracter <> " " Then
                        ST = ST & Caracter
                    Else
                        ST = ST & " "
                        I = I + 1
                        If Len(ST) > 28 Then
                            ' The line is cut back to its last space, or to 27 characters when it has
                            ' none, until it fits. For example,
                            ' "AAAA BBBB " trims to "AAAA BBBB", then cuts to "AAAA ".
                            While Len(ST) > 28
                                ST = Trim(ST)
                                If InStrRev(ST, " ") > 0 Then ST = Mid(ST, 1, InStrRev(ST, " ")) Else ST = Mid(ST, 1, 27) & " "
                            End While
                            Añade(ST, eTipo.Normal, True,)
                            ' Mid is 1-based, so the remainder restarts at the printed line's
                            ' trailing space, and LTrim then drops it. For example, with ST =
                            ' "AAAA " (length 5), the text resumes at position 5.
                            Separador = Mid(Separador, Len(ST))
                            Separador = LTrim(Separador)
                            ' The jump lands at the end of the While body, so scanning restarts on
                            ' the remaining text. When nothing is left, the loop exits.
                            If Len(Separador) > 0 Then GoTo SeguirDividiendo Else Exit While
                        End If
                    End If
                Next
                ' Text left over that never passed 28 characters is printed as one final line.
                If Len(ST) > 0 Then Añade(ST, eTipo.Normal, True,)
                Exit While
SeguirDividiendo:
            End While
        End If

        ' With the ID key on, the sale's numeric ID is printed for invoicing.
        Verificador = CBool(ObtenerDatosIni(AppPath() + "\DatosTicket.ini", "DATOS", "ID", False))
        If Verificador Then
            Añade("ID Facturación: " & CStr(varID), eTipo.Normal, True,)
        End If


        Añade("RenreRo, Punto de venta", eTipo.Pequeña, True,)
        Añade("-", eTipo.Pequeña, True,)
        Añade(".", eTipo.Pequeña, True,)
        Añade("-", eTipo.Pequeña, True,)
        Añade(".", eTipo.Pequeña, True,)

        ' The printer is chosen by the IMPRESORAPOS name from Conf.ini.
        Impresora4 = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Documento58.PrinterSettings.PrinterName = Impresora4
        Documento58.Print()
        ' Both objects are released after printing, so any later print needs a new document and
        ' graphics object.
        Documento58 = Nothing
        gfx = Nothing
    End Sub

End Class
