' Builds and prints two thermal-printer receipts: a warehouse document and a delivery note
' (remisión). Each method reads a header row and its line rows through clsConexiones.LeerSQL and
' queues the text with Añade and AñadePartida. It then sets the printer named by IMPRESORAPOS in
' Conf.ini on a PrintDocument (Almacen or DocumentoAImprimir) and calls Print. The remisión also
' pulls its heading and slogan texts from DatosRemision.ini and subtracts returned lines from the
' total. It word-wraps a configurable closing text to 38 characters.
Imports System.Drawing.Printing
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Partial Public Class clsTermica


#Region "Imprime Almacén"
    ''' <summary>
    ''' Prints the warehouse document whose DOCTOS_CAB.ID equals ID: a heading from Referencia1, the
    ''' user, one row per DOCTOS_PART line joined to INVENTARIO by CODIGO, the total and any
    ''' observations.
    ''' </summary>
    Public Sub ImprimeAlmacen(ByVal ID As Long, ByVal Referencia1 As String, ByVal Referencia2 As String)
        Dim ds As New clsConexiones.clsConexiones
        Dim Reg As DataRow
        Dim connGeneral As New SqlClient.SqlConnection

        ' Prepares connGeneral, which both LeerSQL calls below share.
        ds.Conexion(connGeneral)

        Dim DtEnc, DtDesc, Dt, DtCliente, DtPartidasOmision As DataTable
        Dt = New DataTable
        DtDesc = New DataTable
        DtCliente = New DataTable

        Añade(Referencia1, eTipo.Grande, True) ' comanda o pedido
        Añade("Fecha: " & Date.Now, eTipo.NormalNegrita, False)

        Dim Sql As String
        Dim SqlP As String
        Sql = "SELECT  ID, DOCUMENTO, FOLIO, HORA, FECHA, OBSERVACIONES, TOTAL, STATUS, USUARIO, BODEGAORIGEN, BODEGADESTINO FROM     dbo.DOCTOS_CAB WHERE  ID = " & ID
        SqlP = "SELECT        TOP (100) PERCENT dbo.DOCTOS_PART.NUM_PARTIDA, dbo.DOCTOS_PART.CANTIDAD, dbo.DOCTOS_PART.COSTO, dbo.DOCTOS_PART.TOTAL, dbo.DOCTOS_PART.OBSERVACIONES, dbo.INVENTARIO.* " & _
               "FROM   dbo.DOCTOS_PART INNER JOIN  dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
               " WHERE dbo.DOCTOS_PART.IDDOCTO = " & ID & " ORDER BY dbo.DOCTOS_PART.ID"
        DtEnc = New DataTable
        DtPartidasOmision = New DataTable

        DtEnc = ds.LeerSQL(Sql, connGeneral)
        DtPartidasOmision = ds.LeerSQL(SqlP, connGeneral)

        ' DtEnc(0) assumes the header query returned a row; an ID with no DOCTOS_CAB row raises an
        ' exception here, before anything is printed.
        Añade("Usuario: " & DtEnc(0).Item("USUARIO"), eTipo.NormalNegrita, False)
        Añade("CODIGO            CANT      COSTO        TOTAL", eTipo.NormalNegrita, False)
        Añade("___________________", eTipo.Normal, True)
        For Each Reg In DtPartidasOmision.Rows
            ' The quantity is rounded to one decimal, so 2.46 prints as 2.5. The description is
            ' cut to its first 70 characters, and a shorter one is passed whole.
            AñadePartida(Reg("CODIGO"), Math.Round(Reg("CANTIDAD"), 1), Mid(Reg("DESCRIPCION"), 1, 70), Reg("COSTO"), Reg("TOTAL"), eTipo.Normal, "", "")
        Next
        Añade("Total: " & Format(DtEnc(0).Item("TOTAL"), "#,##0.00"), eTipo.Grande, True)
        Añade("___________________", eTipo.Extra, True)
        ' AndAlso keeps Len from being evaluated on a DBNull, so observations print only when
        ' present and non-empty.
        If Not DtEnc(0).Item("OBSERVACIONES") Is DBNull.Value AndAlso Len(DtEnc(0).Item("OBSERVACIONES")) > 0 Then
            Añade(DtEnc(0).Item("OBSERVACIONES"), eTipo.Normal, True)
            Añade("___________________", eTipo.Extra, True)
        End If

        Dim Impresora As String
        Dim AppPath As String
        AppPath = clsTermica80.AppPath
        ' A missing key yields an empty printer name.
        Impresora = clsTermica80.ObtenerDatosIni(AppPath & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Almacen.PrinterSettings.PrinterName = Impresora
        Almacen.Print()

    End Sub
#End Region

#Region "Imprime Remisión"


    ''' <summary>
    ''' Prints a delivery note for REMISIONES_CAB.ID = ID, with configurable heading lines, client
    ''' data, lines, total in figures and words, optional piece totals, slogans and a wrapped
    ''' closing text.
    ''' </summary>
    Public Sub ImprimeRemision(ByVal ID As Long)
        ' Class-level fields are set before any line is queued.
        DobleRenglon = True
        varID = ID

        ' Each text comes from the DATOS section of DatosRemision.ini. A missing key gives an
        ' empty string, which is still passed to Añade.
        Titulo = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "TITULO", "")
        SubTitulo = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "SUBTITULO", "")
        Texto1 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "TEXTO1", "")
        Texto2 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "TEXTO2", "")
        Texto3 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "TEXTO3", "")
        Texto4 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "TEXTO4", "")
        Texto5 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "TEXTO5", "")
        Texto6 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "TEXTO6", "")
        Slogan1 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "SLOGAN1", "")
        Slogan2 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "SLOGAN2", "")
        Slogan3 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "SLOGAN3", "")
        Slogan4 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "SLOGAN4", "")
        Slogan5 = clsTermica80.ObtenerDatosIni(AppPath() & "\DatosRemision.ini", "DATOS", "SLOGAN5", "")


        ' The reprint banner, when set, is queued ahead of everything else so it heads the
        ' receipt.
        If EsReimpresion = True Then
            Añade("R E I M P R E S I O N", eTipo.Grande, True)
        End If
        Añade(Titulo, eTipo.Grande, True)
        Añade(SubTitulo, eTipo.Extra, True)
        Añade(Texto1, eTipo.NormalNegrita, True)
        Añade(Texto2, eTipo.NormalNegrita, True)
        Añade(Texto3, eTipo.NormalNegrita, True)
        Añade(Texto4, eTipo.NormalNegrita, True)
        Añade(Texto5, eTipo.NormalNegrita, True)
        Añade(Texto6, eTipo.NormalNegrita, True)

        Dim ds As New clsConexiones.clsConexiones
        Dim Reg As DataRow
        Dim connGeneral As New SqlClient.SqlConnection
        Dim Impresora As String

        ds.Conexion(connGeneral)
        Dim DbPartidas, Dt, DtEncRem As DataTable
        Dt = New DataTable
        DbPartidas = New DataTable
        DtEncRem = New DataTable
        Dim Sql As String
        Dim TotalPedido As Double
        Dim Fecha As Date

        ' The header is inner-joined to CLIENTES on CLAVE, so a remisión whose client has no
        ' CLIENTES row returns no header row.
        Sql = "SELECT        TOP (100) PERCENT dbo.CLIENTES.*, dbo.REMISIONES_CAB.SERIE, dbo.REMISIONES_CAB.FOLIO, dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.SUBTOTAL_ANTES_DESC, " & _
             "dbo.REMISIONES_CAB.DESCUENTO_PORC, dbo.REMISIONES_CAB.DESCUENTO_MONTO, dbo.REMISIONES_CAB.IVA, dbo.REMISIONES_CAB.SUBTOTAL_DESP_DESC, dbo.REMISIONES_CAB.IEPS, dbo.REMISIONES_CAB.TOTAL " & _
"FROM dbo.REMISIONES_CAB INNER JOIN dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE  WHERE dbo.REMISIONES_CAB.ID = " & ID
        Dim SqlP As String

        SqlP = "SELECT        TOP (100) PERCENT dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.UMEDIDA, dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.P_IEPS, dbo.INVENTARIO.DESCRIPCION, dbo.REMISIONES_PART.PRECIO_LISTA AS PRECIO, " & _
    " dbo.REMISIONES_PART.TOTAL, dbo.REMISIONES_PART.CANTIDAD " & _
      " FROM            dbo.INVENTARIO INNER JOIN  dbo.REMISIONES_PART ON dbo.INVENTARIO.CODIGO = dbo.REMISIONES_PART.CODIGO " & _
      " WHERE(dbo.REMISIONES_PART.IDDOCTO = " & ID & ") ORDER BY dbo.REMISIONES_PART.ID"
        DtEncRem = ds.LeerSQL(Sql, connGeneral)
        ' Date and total come from the first header row; an empty result makes this line raise an
        ' exception.
        Fecha = DtEncRem(0).Item("FECHA")
        TotalPedido = DtEncRem(0).Item("TOTAL")

        ' The document's date is combined with the current time, so the time printed is the time
        ' of printing.
        Añade("FECHA: " & Format(Fecha, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)
        Añade("REMISION: " & DtEncRem(0).Item("SERIE") & "-" & DtEncRem(0).Item("FOLIO"), eTipo.Grande, False)
        Añade("", eTipo.Pequeña, True)
        Añade(DtEncRem(0).Item("NOMBRE"), eTipo.Mediana, False)
        ' Street and number, and locality and state, are concatenated with no separator between
        ' them.
        Añade(DtEncRem(0).Item("CALLE") & DtEncRem(0).Item("NO_EXT"), eTipo.Mediana, False)
        Añade(DtEncRem(0).Item("LOCALIDAD") & DtEncRem(0).Item("ESTADO"), eTipo.Mediana, False)
        Dim Totales As sPartidas

        ' The returned sPartidas supplies the line and piece counts printed when TOTALPIEZAS is
        ' enabled.
        Totales = DamePartidasRem(ds, connGeneral)

        Añade("CANT   DESCRIPCION       PRECIO   TOTAL", eTipo.NormalNegrita, False)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)

        DbPartidas = ds.LeerSQL(SqlP, connGeneral)

        'agrega las partidas
        Dim Partidas As String
        Dim Existencia As String
        Existencia = ""
        ' The connection is closed only after DbPartidas has been filled, because the loop below
        ' reads from the table alone.
        connGeneral.Close()
        Dim Devoluciones As Double
        Devoluciones = 0
        Partidas = ""
        Dim Unidad As String
        Unidad = ""
        For Each Reg In DbPartidas.Rows
            ' Zero-quantity lines are not printed. Negative ones are printed and also added up as
            ' returns.
            If Reg("CANTIDAD") <> 0 Then
                AñadePartida(Reg("CODIGO"), Reg("CANTIDAD"), Mid(Reg("DESCRIPCION"), 1, 23), Reg("PRECIO"), ((Reg("TOTAL"))), eTipo.Normal, Partidas, Unidad)
            End If
            If Reg("CANTIDAD") < 0 Then
                Devoluciones += Math.Abs(Reg("TOTAL"))
            End If
        Next
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)
        ' A negative header total is kept as it is. Otherwise the returns are subtracted: a TOTAL
        ' of 250 with one line whose TOTAL is -30 prints 220.
        If TotalPedido < 0 Then
        Else
            TotalPedido = TotalPedido - Devoluciones
        End If

        Añade("TOTAL", eTipo.Extra, True, "TOTAL", TotalPedido)
        Añade(EnLetras(TotalPedido), eTipo.Pequeña, False)
        Añade("-", eTipo.Normal, False)
        ' OBSERVACIONES comes from the CLIENTES.* columns, because the header columns selected
        ' from REMISIONES_CAB include none. It prints only when longer than two characters.
        If Not DtEncRem(0).Item("OBSERVACIONES") Is DBNull.Value Then
            If Len(DtEncRem(0).Item("OBSERVACIONES")) > 2 Then
                Añade(DtEncRem(0).Item("OBSERVACIONES"), eTipo.Mediana, False)
            End If
        End If
        Añade("-", eTipo.Normal, False)
        Añade("", eTipo.Pequeña, True)
        Dim MuestraTotales As Boolean
        ' With no TOTALPIEZAS key, the default False leaves the totals line out.
        MuestraTotales = clsTermica80.ObtenerDatosIni(clsTermica80.AppPath() & "\DatosRemision.ini", "DATOS", "TOTALPIEZAS", False)
        If MuestraTotales = True Then
            Añade("TOTAL PARTIDAS: " & Totales.Partidas & ", PIEZAS: " & Format(Totales.Piezas, "#,##0.00"), eTipo.Pequeña, False)
            Añade("", eTipo.Pequeña, True)
        End If

        Añade(Slogan1, eTipo.Normal, True)
        Añade(Slogan2, eTipo.Normal, True)
        Añade(Slogan3, eTipo.Normal, True)
        Añade(Slogan4, eTipo.Normal, True)
        Añade(Slogan5, eTipo.Normal, True)
        Dim SChorizo As String
        ' SSLOGAN is a template; AñadeAChorizo fills in its FECHA and MONTO placeholders before it
        ' is wrapped.
        SChorizo = ObtenerDatosIni(clsTermica80.AppPath() & "\DatosRemision.ini", "DATOS", "SSLOGAN", "")

        SChorizo = AñadeAChorizo(SChorizo, Fecha, TotalPedido)

        If Len(SChorizo) > 0 Then
Full:
            Dim Linea As String
            Dim Letra As String
            Dim Espacios As Long
            Linea = ""
            Espacios = 0
            ' Characters accumulate into Linea, and the length is checked only when a space is
            ' reached. Breaks therefore fall between words, never inside one.
            For j = 1 To Len(SChorizo)
                Letra = Mid(SChorizo, j, 1)
                If Letra <> " " Then
                    Linea = Linea & Letra
                Else
                    Linea = Linea & " "
                    Espacios = Espacios + 1
                    If Len(Linea) > 38 Then
                        GoTo salirm
Vuelve1:
                        ' Trims the line, then cuts it after its last space and drops the word
                        ' that overflowed. If that still exceeds 38, it loops back and removes
                        ' another word, unless a single word is left.
                        Linea = Trim(Linea)
                        Linea = Mid(Linea, 1, InStrRev(Linea, " "))
salirm:
                        ' The loop ends when the line is 38 characters or fewer, or when no space
                        ' remains inside it. A single word longer than 38 is therefore printed
                        ' unbroken.
                        If Len(Linea) > 38 AndAlso InStr(Trim(Linea), " ") > 0 Then
                            GoTo Vuelve1
                        End If
                        Añade(Linea, eTipo.Normal, True)
                        ' Linea ends with the space left by the cut, so Mid drops Len(Linea)-1
                        ' characters. That removes exactly the printed text and leaves the dropped
                        ' word at the start of the remainder for the next line.
                        SChorizo = Mid(SChorizo, Len(Linea))
                        SChorizo = LTrim(SChorizo)
                        If Len(SChorizo) > 0 Then
                            ' Scanning restarts from the top with an empty Linea on whatever text
                            ' remains.
                            GoTo Full
                        End If
                    End If


                End If
            Next
            ' Text after the last break, including a final word not followed by a space, is
            ' printed as the last line.
            If Len(Linea) > 0 Then
                Añade(Linea, eTipo.Normal, True)
            End If
        End If
        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)

        ' The printer name is read again from Conf.ini under IMPRESORAPOS, and an empty string is
        ' used if the key is missing.
        Impresora = clsTermica80.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")

        DocumentoAImprimir.PrinterSettings.PrinterName = Impresora
        DocumentoAImprimir.Print()
    End Sub


    ''' <summary>
    ''' Replaces every occurrence of the literal placeholders FECHA and MONTO in the template; the
    ''' match is case-sensitive.
    ''' </summary>
    Private Function AñadeAChorizo(ByVal Original As String, ByVal Fecha As Date, ByVal Monto As Double) As String
        AñadeAChorizo = ""
        Dim SFecha As String
        Dim SMonto As String
        Dim Letras As String
        SFecha = Format(Fecha, "dd/MMM/yy")
        SMonto = Format(Monto, "#,##0.00")

        ' MONTO becomes the formatted amount followed by the amount in words in parentheses,
        ' padded with two spaces on each side. For example, 1234.5 gives "1,234.50  (" plus the
        ' words plus ")  ".
        Letras = "  (" & clsTermica80.EnLetras(Monto) & ")  "
        Original = Original.Replace("FECHA", SFecha)
        Original = Original.Replace("MONTO", SMonto & Letras)
        AñadeAChorizo = Original
    End Function

#End Region

End Class
