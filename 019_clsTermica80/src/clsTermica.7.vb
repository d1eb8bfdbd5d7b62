' Builds and prints an order ("PEDIDO") ticket for the sale whose ID is in varID. It adds header
' lines through Añade, then reads the sale header and its line items from the database through
' clsConexiones and adds the customer, address, notes, items, returns, a piece count, a
' word-wrapped slogan and a barcode image. Options come from DatosTicket.ini and Conf.ini through
' ObtenerDatosIni. The ticket is finally sent to the printer named in Conf.ini, and the connection
' is closed in a Finally block on every exit path.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Public Class clsTermica
    'Declaraciones

#Region "ImprimirTicket"
#Region "Pedido"
    ''' <summary>
    ''' Reads shared class state, so Titulo's companions (SubTitulo, Texto1 to Texto6),
    ''' EsReimpresion and varID must be set before this runs; the Añade calls run top to bottom in
    ''' ticket order.
    ''' </summary>
    Private Sub ImprimePedido()
        Dim Mensaje As String 'Variable para ir formatenado el mensaje
        Titulo = "PEDIDO"
        'Si es reimpresión, agregamos centrado el titulo de reimpresión
        If EsReimpresion = True Then
            ' The reprint banner is added before the title so that it appears above it.
            Añade("R E I M P R E S I O N", eTipo.Grande, True)
        End If
        Añade(Titulo, eTipo.Grande, True) 'Agregamos el titulo
        Añade(SubTitulo, eTipo.Extra, True) 'Agregamos el subtitulo
        Añade(Texto1, eTipo.Normal, True) 'Texto 1
        Añade(Texto2, eTipo.Normal, True) 'Texto 2
        Añade(Texto3, eTipo.Normal, True) 'Texto 3
        Añade(Texto4, eTipo.Normal, True) 'Texto 4
        Añade(Texto5, eTipo.Normal, True) 'Texto 5
        Añade(Texto6, eTipo.Normal, True) 'Texto 6
        ' Date and time come from two Date.Now reads at print time, not from the stored sale, and
        ' use a 12-hour clock with AM/PM.
        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now, "hh:mm tt"), eTipo.Normal, True)
        Dim Conex As New clsConexiones.clsConexiones
        Dim CnConsulta As New SqlConnection
        ' Conex.Conexion receives the new connection; the Finally block below closes it even if a
        ' query or the print call throws.
        Conex.Conexion(CnConsulta)
        Try
        Dim dr As DataRow
        Dim DTDetalles As New DataTable  'Detalles de las partidas
        Dim DTVenta As New DataTable 'datos generales de la venta
        ' Every later DTVenta(0) access reads the first row of this header result.
        DTVenta = Conex.LeerSQL(Extratxt("SELECT FOLIO, TOTAL, PAGO, CAMBIO, CLIENTE, USUARIO, DIRECCION, OBSERVACIONES FROM CABEZAS WHERE ID=" & varID), CnConsulta)
        Añade("", eTipo.Pequeña, True)
        'Si el cliente no es mostrador
        If DTVenta(0).Item("CLIENTE") <> "MOSTR" Then
            Dim tsClie As sCliente 'Datos del cliente
            tsClie = DameCliente(DTVenta(0).Item("CLIENTE"), Conex, CnConsulta)
            ' SALDOCLIENTE defaults to False; when True the balance follows the name, e.g. a
            ' balance of 1234.5 prints as "1,234.50".
            Dim MostrarSaldoCliente As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SALDOCLIENTE", False)
            If MostrarSaldoCliente = False Then
                Añade(tsClie.Nombre, eTipo.NormalNegrita, False)
            ElseIf MostrarSaldoCliente = True Then
                Añade(tsClie.Nombre & " " & Format(tsClie.Saldo, "#,##0.00"), eTipo.NormalNegrita, False)
            End If
        End If
        ' Address and notes print only when not null and longer than 2 characters, so a two-letter
        ' value such as "NA" is skipped.
        If DTVenta(0).Item("DIRECCION") IsNot DBNull.Value Then
            If Len(DTVenta(0).Item("DIRECCION")) > 2 Then
                Añade(DTVenta(0).Item("DIRECCION"), eTipo.NormalNegrita)
            End If
        End If
        If DTVenta(0).Item("OBSERVACIONES") IsNot DBNull.Value Then
            If Len(DTVenta(0).Item("OBSERVACIONES")) > 2 Then
                Añade(DTVenta(0).Item("OBSERVACIONES"), eTipo.Mediana)
            End If
        End If
        ' Partidas is only used for the TOTAL PARTIDAS line near the end.
        Dim Partidas As sPartidas = DamePartidas(Conex, CnConsulta)
        Añade("CANT   DESCRIPCION               SURTIDO", eTipo.NormalNegrita)
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)
        Dim Consulta As String = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
                                    " dbo.PARTIDAS.OBSERVACIONES, dbo.PARTIDAS.UMEDIDA  " & _
                                    "FROM  dbo.INVENTARIO INNER JOIN " & _
                                    "dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                                    " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
                                    " WHERE dbo.CABEZAS.ID = " & varID & _
                                    " ORDER BY dbo.PARTIDAS.ID"
        ' With COMODINPOS on, the query also returns PARTIDAS.DESCRIPCION as DESCRIPCIONBIS, which
        ' is passed to AñadePartida as each item's extra text.
        Dim ComodinPOS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False) 'Activar opción para el imprimir el campo "DescripcionBis de la tabla partida como los detalles"
        If ComodinPOS = True Then
            Consulta = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
                                           " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES, dbo.PARTIDAS.UMEDIDA  " & _
                                           "FROM  dbo.INVENTARIO INNER JOIN " & _
                                           "dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                                           " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
                                           " WHERE dbo.CABEZAS.ID = " & varID & _
                                           " ORDER BY dbo.PARTIDAS.ID"
        End If
        'SECCIÓN DE DEVOLUCIONES
        'Determina si existen devoluciones, si las hay, entonces imprimes las partidas originales y luego las devoluciones
        Dim varIDPedido As Long = Devolucion(varID, Conex, CnConsulta)
        ' When Devolucion returns a positive ID, items of both sales are fetched together, ordered
        ' by PARTIDAS.ID, and this query always includes DESCRIPCIONBIS.
        If varIDPedido > 0 Then
            Consulta = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, " & _
                                " dbo.PARTIDAS.DESCRIPCION AS DESCRIPCIONBIS, dbo.PARTIDAS.OBSERVACIONES, dbo.PARTIDAS.UMEDIDA  " & _
                                "FROM  dbo.INVENTARIO INNER JOIN " & _
                                "dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN " & _
                                " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
                                " WHERE dbo.CABEZAS.ID IN (" & varID & "," & varIDPedido & _
                                ") ORDER BY dbo.PARTIDAS.ID"
        End If
        DTDetalles = Conex.LeerSQL(Extratxt(Consulta), CnConsulta)
        Mensaje = ""
        ' All reads are done here; everything after works on the DataTables.
        CnConsulta.Close()

        'Añadimos las partidas
        Dim tDevoluciones As Double = 0
        Dim partida As String = ""
        Dim SurtidoDesc As String = ""
        For Each dr In DTDetalles.Rows()
            If ComodinPOS = True Then
                ' partida is assigned only when ComodinPOS is on; otherwise it stays "" for every
                ' row.
                partida = dr.Item("DESCRIPCIONBIS")
            End If
            If dr.Item("OBSERVACIONES") IsNot DBNull.Value Then
                SurtidoDesc = dr.Item("OBSERVACIONES")
            Else
                SurtidoDesc = ""
            End If
            ' Zero-quantity rows are not printed. PIEZA rows get a "[PZA]" prefix, and every
            ' description is cut to its first 23 characters.
            If dr.Item("CANTIDAD") <> 0 Then
                If dr.Item("UMEDIDA") = "PIEZA" Then
                    AñadePartida(dr.Item("CODIGO"), dr.Item("CANTIDAD"), "[PZA]" & Mid(dr.Item("DESCRIPCION"), 1, 23), dr.Item("PRECIO"), dr.Item("TOTAL"), eTipo.Normal, partida, SurtidoDesc)
                Else
                    AñadePartida(dr.Item("CODIGO"), dr.Item("CANTIDAD"), Mid(dr.Item("DESCRIPCION"), 1, 23), dr.Item("PRECIO"), dr.Item("TOTAL"), eTipo.Normal, partida, SurtidoDesc)
                End If
            End If
            ' Negative quantities count as returns, summed as positive amounts; rows with totals
            ' -50 and -20 give 70.
            If dr.Item("CANTIDAD") < 0 Then
                tDevoluciones += Math.Abs(dr.Item("TOTAL"))
            End If
        Next
        Añade("------------------------------------------------------------------------------", eTipo.NormalNegrita, True)
        ' Returns are subtracted only when the sale total is not negative; 500 with 70 in returns
        ' gives 430.
        Dim TotalV As Double = DTVenta(0).Item("TOTAL")
        If TotalV < 0 Then
        Else
            TotalV -= tDevoluciones
        End If

        ' The returns line appears only when at least one negative-quantity row was found.
        If tDevoluciones > 0 Then
            Añade("Devolución", eTipo.Mediana, , "Devolución", tDevoluciones)
        End If
        Añade("", eTipo.Pequeña, True)
        ' TOTALPIEZAS defaults to False, which hides the item and piece count.
        Dim MostrarNumeroProductos As Boolean = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", False)
        If MostrarNumeroProductos = True Then
            Añade("TOTAL PARTIDAS: " & Partidas.Partidas & ", PIEZAS: " & Format(Partidas.Piezas, "#,##0.00"), eTipo.Pequeña)
            Añade("", eTipo.Pequeña, True)
        End If
        'Agregamos el slogan
        Dim SloganCompleto As String = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "SSLOGAN", "")
        ' The SSLOGAN text is wrapped into centered lines of at most about 35 characters, breaking
        ' at spaces.
        If Len(SloganCompleto) > 0 Then
' Each jump back here rescans what is left of the slogan after a line has been printed.
CicloSlogan:
            Mensaje = ""
            Dim contEspacios As Integer = 0
            For contadorS As Integer = 1 To Len(SloganCompleto)
                Dim caracterSloga As String = Mid(SloganCompleto, contadorS, 1) 'Obtenemos caracter por caracter
                If caracterSloga <> " " Then
                    Mensaje &= caracterSloga
                Else
                    Mensaje &= " "
                    contEspacios += 1
                    If Len(Mensaje) > 35 Then
FormatMensaje:
                        ' Length is only checked when a space is reached, so Mensaje can run past
                        ' 35. It is cut back to its last space until it fits or holds a single
                        ' word. For example, 38 characters ending in a space are trimmed to 37,
                        ' then cut at an earlier space at position 30.
                        If Len(Mensaje) > 35 AndAlso InStr(Trim(Mensaje), " ") > 0 Then
                            Mensaje = Trim(Mensaje)
                            Mensaje = Mid(Mensaje, 1, InStrRev(Mensaje, " "))
                            GoTo FormatMensaje
                        End If
                        Añade(Mensaje, eTipo.Normal, True)
                        ' With no leading spaces, the printed line ends in a space at position
                        ' Len(Mensaje), so cutting from there leaves one space, which LTrim
                        ' removes; a 30-character line makes the rest start at character 30.
                        SloganCompleto = Mid(SloganCompleto, Len(Mensaje))
                        SloganCompleto = LTrim(SloganCompleto)
                        If Len(SloganCompleto) > 0 Then
                            GoTo CicloSlogan
                        End If
                    End If
                End If
            Next
            ' Prints the last piece, which never passed 35 characters and so was never emitted
            ' inside the loop.
            If Len(Mensaje) > 0 Then
                Añade(Mensaje, eTipo.Normal, True)
            End If
        End If
        Añade("ID Pedido: " & varID, eTipo.Normal, True)
        'Añadimos el código de barras
        Dim mensajecodigos As String = varID 'Clave
        Dim ancho As Single = 25
        ' varID is the barcode text, and ancho 25 is passed to clsCodigo.Codigo128 as its width
        ' argument.
        Dim img As Bitmap = clsCodigo.Codigo128(mensajecodigos, False, ancho)
        ' When no bitmap is returned, pbCodigos keeps whatever image it already had.
        If IsNothing(img) = False Then
            pbCodigos.Image = img
        End If

        Añade("RenreRo, Sistema Administrativo para las PyMEs", eTipo.Pequeña, True)
        Dim ImpresoraPOS As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' The printer name must be set before Print, which must come after all lines and the
        ' barcode image are in place.
        DocumentoSelrolin.PrinterSettings.PrinterName = ImpresoraPOS
        DocumentoSelrolin.Print()
        Finally
            ' Runs on every exit; a second Close on an already closed SqlConnection does not
            ' throw.
            CnConsulta.Close()
        End Try
    End Sub
#End Region

#End Region
End Class
