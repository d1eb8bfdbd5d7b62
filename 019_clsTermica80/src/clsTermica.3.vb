' Builds thermal-printer tickets for a sale identified by an ID, plus two summary listings built
' from a DataTable supplied by the caller. The public entry points read the POS printer name from
' Conf.ini, store the sale ID and reprint flag in the class fields varID and EsReimpresion, and
' then run a layout routine once per copy, using the COPIAS setting. TicketGartevik reads header
' and slogan text from DatosTicket.ini and queries the sale header, line items and income rows
' over one SqlConnection, which it closes before formatting. It passes each line to Añade or
' AñadePartida, then calls Print on DocumentoAImprimir. Imprime instead picks one of several
' numbered layouts from the TIPO setting, after resetting the shared counters for each copy.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports itextsharp

Partial Public Class clsTermica

    ''' <summary>
    ''' Reads varID and EsReimpresion, so the caller must set both first. The routine queries the
    ''' database again on every call, so each copy reflects the current data.
    ''' </summary>
    Private Sub TicketGartevik()
        Dim TIPO As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO") 'COBROS/VENTASCOBRO/DUAL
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
        ' Only reprints get this banner, above the title.
        If EsReimpresion Then Añade("R E I M P R E S I O N", eTipo.Grande, True, "", 0, False, 40)
        Añade(Titulo, eTipo.Grande, True, "", 0, False, 40)
        Añade(SubTitulo, eTipo.Extra, True, "", 0, False, 40)
        Añade(Texto1, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto2, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto3, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto4, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto5, eTipo.Normal, True, "", 0, False, 40)
        Añade(Texto6, eTipo.Normal, True, "", 0, False, 40)
        ' The time is printed in 12-hour form with AM/PM, and the month as an abbreviated name,
        ' for example 05/ene/24 03:40 PM.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True, "", 0, False, 40)

        'Conexiones
        Dim clsConn As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        clsConn.Conexion(Conn)

        Dim TablaVenta As New DataTable
        Dim dttCabeza, dttMovimientos As New DataTable

        Dim Producto As Boolean

        ' No check is made for an empty result: varID must match a CABEZAS row, because row 0 is
        ' indexed directly below.
        TablaVenta = clsConn.LeerSQL(Extratxt("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES, AREA, VENDEDOR FROM CABEZAS WHERE ID=" & varID), Conn)
        Añade("FOLIO: " & TablaVenta(0)("FOLIO") & " USR: " & DameUsuario(TablaVenta(0)("USUARIO"), clsConn, Conn), eTipo.Normal, False, "", 0, False, 40)
        Añade("", eTipo.Pequeña, True, "", 0, False, 40)
        Añade("AREA: " & TablaVenta(0)("AREA"), eTipo.NormalNegrita, False, "", 0, False, 40)
        Dim C As sCliente = DameCliente(TablaVenta(0)("CLIENTE"), clsConn, Conn)
        Añade(C.Nombre, eTipo.NormalNegrita, False, "", 0, False, 40)
        C = DameVendedor(TablaVenta(0)("VENDEDOR"), clsConn, Conn)
        Añade(C.Nombre, eTipo.NormalNegrita, False, "", 0, False, 40)
        If Not TablaVenta(0)("OBSERVACIONES") Is DBNull.Value Then
            ' Observations are printed only when they are longer than 2 characters, so
            ' placeholders like "-" or "NA" are left out.
            If Len(TablaVenta(0)("OBSERVACIONES")) > 2 Then Añade(TablaVenta(0)("OBSERVACIONES"), eTipo.Mediana, False, "", 0, False, 40)
        End If

        'Partidas
        Dim Partidas As sPartidas
        ' Must run before Conn.Close below, because it reuses the open connection, like
        ' DameUsuario, DameCliente and DameVendedor above.
        Partidas = DamePartidas(clsConn, Conn)

        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False, "", 0, False, 40)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, "", 0, False, 40)
        Dim SQLMovimientos As String = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
        " dbo.PARTIDAS.OBSERVACIONES   FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
        " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"
        ' When COMODINPOS is true, the query also returns PARTIDAS.DESCRIPCION as DESCRIPCIONBIS.
        ' The loop below passes it to AñadePartida as Concepto.
        Producto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)
        If Producto Then SQLMovimientos = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
              " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES " & _
              " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
              " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID = " & varID & " ORDER BY dbo.PARTIDAS.ID"


        ' When Devolucion returns a positive ID, items of that second sale are printed together
        ' with this one. They are merged by PARTIDAS.ID order. This query always includes
        ' DESCRIPCIONBIS, so the COMODINPOS path still works.
        Dim IdDevolucion As Long = Devolucion(varID, clsConn, Conn)
        If IdDevolucion > 0 Then
            SQLMovimientos = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
             " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES " & _
             " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
             " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID  WHERE dbo.CABEZAS.ID IN (" & varID & "," & IdDevolucion & ") ORDER BY dbo.PARTIDAS.ID"
        End If

        dttMovimientos = clsConn.LeerSQL(Extratxt(SQLMovimientos), Conn)
        Dim SqlSSlogan As String = ""
        Dim SqlGastos As String = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & SqlSSlogan & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & _
        " FROM         INGRESOS_EGRESOS INNER JOIN " & _
         " CABEZAS" & SqlSSlogan & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & SqlSSlogan & ".ID " & _
         " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND  INGRESOS_EGRESOS.IDVENTA = " & varID & " ORDER BY CABEZAS" & SqlSSlogan & ".ID"

        ' Only INGRESOS_EGRESOS rows of type 'I' for this sale are read. They become the extra
        ' concept lines printed after the total.
        dttCabeza = clsConn.LeerSQL(Extratxt(SqlGastos), Conn)

        ' All database reads are done by this point; nothing after this uses Conn.
        Conn.Close()

        Dim Descuento As Double = 0
        Dim Concepto As String = ""
        Dim Obser As String = ""
        For Each D As DataRow In dttMovimientos.Rows

            ' Concepto is only assigned while COMODINPOS is on. Otherwise it stays as the empty
            ' string set above for every row.
            If Producto Then Concepto = D.Item("DESCRIPCIONBIS")
            ' Obser is declared outside the loop and is reset on every row before it is read.
            Obser = ""
            If Not D.Item("OBSERVACIONES") Is DBNull.Value Then Obser = D.Item("OBSERVACIONES")

            ' Rows with zero quantity are skipped. The description from INVENTARIO is cut to its
            ' first 23 characters to fit the column.
            If D.Item("CANTIDAD") <> 0 Then AñadePartida(D.Item("CODIGO"), D.Item("CANTIDAD"), Mid(D.Item("DESCRIPCION"), 1, 23), D.Item("PRECIO"), D.Item("TOTAL"), eTipo.Normal, Concepto, Obser)
            ' Negative-quantity rows (returned items) add up as a positive discount. For example,
            ' rows with totals -50 and -70 give Descuento = 120.
            If D.Item("CANTIDAD") < 0 Then Descuento += Math.Abs(D.Item("TOTAL"))

        Next

        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True, "", 0, False, 40)
        ' A negative sale total is printed as stored. Otherwise returns are subtracted: a total of
        ' 500 with Descuento 120 prints 380.
        Dim Total As Double = TablaVenta(0)("TOTAL")
        If Total < 0 Then
        Else
            Total = Total - Descuento
        End If
        Añade("TOTAL", eTipo.Extra, True, "TOTAL", Total, False, 40)
        ' The same adjusted Total is written out in words on the line below the amount.
        Añade(EnLetras(Total), eTipo.Pequeña, False, "", 0, False, 40)
        For Each G As DataRow In dttCabeza.Rows
            ' Each income concept appears twice in the call: once as the line text and once as the
            ' label paired with its IMPORTE.
            Añade(G.Item("CONCEPTO"), eTipo.NormalCursiva, False, G.Item("CONCEPTO"), G.Item("IMPORTE"), False, 40)
        Next
        If Descuento > 0 Then
            ' The returned amount is shown separately, so the reader can see what was taken off
            ' the stored total.
            Añade("Devolución", eTipo.Mediana, False, "Devolución", Descuento, False, 40)
        End If
        Añade("", eTipo.Pequeña, True, "", 0, False, 40)
        ' TOTALPIEZAS in DatosTicket.ini turns on the line-count and piece-count summary from
        ' DamePartidas. The default is off.
        Dim TOTALPIEZAS As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If TOTALPIEZAS Then
            Añade("TOTAL PARTIDAS: " & Partidas.Partidas & ", PIEZAS: " & Format(Partidas.Piezas, "#,##0.00"), eTipo.Pequeña, False, "", 0, False, 40)
            Añade("", eTipo.Pequeña, True, "", 0, False, 40)
        End If

        Añade(Slogan1, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan2, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan3, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan4, eTipo.Normal, True, "", 0, False, 40)
        Añade(Slogan5, eTipo.Normal, True, "", 0, False, 40)

        Dim Str As String = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")
        If Len(Str) > 0 Then
            ' Wraps SSLOGAN into centred lines of at most 35 characters (a longer single word stays
            ' whole), breaking only at spaces.
            ' Length is checked only when a space is reached. Once a line is printed, the
            ' remaining text is rescanned from the start via siguiente.
            Do
                Dim Cuenta As String = ""
                Dim Num As Integer = 0
                For X As Integer = 1 To Len(Str)
                    Dim Caracter As String = Mid(Str, X, 1)
                    If Not Caracter = " " Then
                        Cuenta = Cuenta & Caracter
                    Else
                        Cuenta = Cuenta & " "
                        Num += 1
                        If Len(Cuenta) > 35 Then
                            Do While Len(Cuenta) > 35
                                If InStrRev(Trim(Cuenta), " ") = 0 Then Exit Do
                                Cuenta = Trim(Cuenta)
                                Cuenta = Mid(Cuenta, 1, InStrRev(Cuenta, " "))
                            Loop
                            Añade(Cuenta, eTipo.Normal, True, "", 0, False, 40)
                            ' Cuenta ends on a space at this point. Starting Mid at that same
                            ' position keeps the space, and LTrim drops it, so the rest of the
                            ' text starts at its next word.
                            Str = Mid(Str, Len(Cuenta))
                            Str = LTrim(Str)
                            If Len(Str) > 0 Then GoTo siguiente
                        End If
                    End If
                Next
                ' Runs when the scan reaches the end with no further break. It prints whatever is
                ' left, including any text after the last space.
                If Len(Cuenta) > 0 Then Añade(Cuenta, eTipo.Normal, True, "", 0, False, 40)
                Exit Do
siguiente:
            Loop
        End If
        ' The four "-" lines leave blank room above the signature rule.
        Añade("-", eTipo.Normal, False, "", 0, False, 40)
        Añade("-", eTipo.Normal, False, "", 0, False, 40)
        Añade("-", eTipo.Normal, False, "", 0, False, 40)
        Añade("-", eTipo.Normal, False, "", 0, False, 40)
        Añade("          ------------------------------------------------------", eTipo.NormalNegrita, False, "", 0, False, 40)
        ' C was last reassigned by DameVendedor, so the name under the signature line is the
        ' seller's, not the customer's.
        Añade("      " & C.Nombre, eTipo.Normal, False, "", 0, False, 40)
        Dim IMPRESORA As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        DocumentoAImprimir.PrinterSettings.PrinterName = IMPRESORA

        DocumentoAImprimir.Print()
    End Sub

    ''' <summary>
    ''' Checks the printer name before anything else, so nothing is stored or printed when
    ''' IMPRESORAPOS is empty.
    ''' </summary>
    Public Sub ImprimeGartevik(ByVal ID As Long, Optional ByVal ReImpresion As Boolean = False)
        varID = ID
        EsReimpresion = ReImpresion
        Dim IMPRESORA As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        If IMPRESORA = "" Then
            MsgBox("No has especificado la impresora para el punto de venta" & vbNewLine & "Primero debes especificarla desde los parametros de POS", MsgBoxStyle.Critical, "Configuración de impresora")
            Exit Sub
        End If
        ' If COPIAS is 0, the loop never runs and no ticket is printed.
        Copias = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "COPIAS", 1)
        For I As Integer = 1 To Copias
            TicketGartevik()
        Next
    End Sub

    ''' <summary>
    ''' The Titulo here is this parameter, which hides the class field of the same name that
    ''' TicketGartevik fills.
    ''' </summary>
    Public Sub ImprimeConcentrado(ByVal dt As DataTable, ByVal Titulo As String)
        Añade("CONCENTRADO", eTipo.Extra, True, "", 0, False, 40)
        Añade(Titulo, eTipo.Grande, True, "", 0, False, 40)
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Añade("     PRODUCTO                        CANTIDAD", eTipo.NormalNegrita, False, "", 0, False, 40)
        For Each D As DataRow In dt.Rows
            ' Quantity is rounded to one decimal (2.36 becomes 2.4). TOTAL goes in the price
            ' position, and 0 goes in the total position.
            AñadePartida("", Math.Round(D.Item("CANTIDAD"), 1), Mid(D.Item("DESCRIPCION"), 1, 30), D.Item("TOTAL"), 0, eTipo.Normal, "", "")
        Next
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        ' Date.Now is passed as the line text, so it prints in the default date-time format.
        Añade(Date.Now, eTipo.Normal, True, "", 0, False, 40)
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Dim IMPRESORA As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Concentrado.PrinterSettings.PrinterName = IMPRESORA

        Concentrado.Print()
    End Sub

    ''' <summary>
    ''' dt must provide the FOLIO, AREA, MONTO and CLIENTE columns.
    ''' </summary>
    Public Sub ImprimeConcentradoGartevik(ByVal dt As DataTable, ByVal Titulo As String)
        Añade("LISTADO", eTipo.Extra, True, "", 0, False, 40)
        Añade(Titulo, eTipo.Grande, True, "", 0, False, 40)
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Añade("FOLIO AREA    CLIENTE              TOTAL", eTipo.NormalNegrita, False, "", 0, False, 40)
        For Each D As DataRow In dt.Rows
            ' Quantity and price are passed as Nothing. AREA is cut to 6 characters, and CLIENTE
            ' fills the last argument slot, which the ticket uses for observations.
            AñadePartida(D.Item("FOLIO"), Nothing, Mid(D.Item("AREA"), 1, 6), Nothing, D.Item("MONTO"), eTipo.Normal, "", D.Item("CLIENTE"))
        Next
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Añade(Date.Now, eTipo.Normal, True, "", 0, False, 40)
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Dim IMPRESORA As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ConcentradoGartevik.PrinterSettings.PrinterName = IMPRESORA

        ConcentradoGartevik.Print()
    End Sub


    ''' <summary>
    ''' Unlike ImprimeGartevik, the layout is chosen from TIPO in DatosTicket.ini, which defaults to
    ''' 1. ImprmeObservaciones only reaches layout 8.
    ''' </summary>
    Public Sub Imprime(ByVal ID As Long, Optional ByVal ReImpresion As Boolean = False, Optional ByVal ImprmeObservaciones As Boolean = False)

        Dim IMPRESORA As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        If IMPRESORA = "" Then
            MsgBox("No has especificado la impresora para el punto de venta" & vbNewLine & "Primero debes especificarla desde los parametros de POS", MsgBoxStyle.Critical, "Configuración de impresora")
            Exit Sub
        End If
        varID = ID
        EsReimpresion = ReImpresion
        Dim TIPO As Integer = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TIPO", 1)
        Copias = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "COPIAS", 1)
        For I As Integer = 1 To Copias
            ' The counters and top margin are reset before every copy, so each copy starts from
            ' the same state.
            ContadorR = -1
            contador = 0
            MargenSuperior = 4
            If TIPO = 1 Then
                Imprime1()
            ElseIf TIPO = 2 Then
                ' DobleRenglon is only set on this branch; nothing in this method sets it back to
                ' False.
                DobleRenglon = True
                Imprime2()
            ElseIf TIPO = 3 Then
                Imprime3()
            ElseIf TIPO = 4 Then
                Imprime4()
            ElseIf TIPO = 5 Then
                Imprime5()
            ElseIf TIPO = 6 Then
                Imprime6()
            ElseIf TIPO = 7 Then
                Imprime7()
            ElseIf TIPO = 8 Then
                Imprime8(ImprmeObservaciones)
            ElseIf TIPO = 23 Then
                ImprimePrimo()
            End If
        Next
    End Sub

End Class
