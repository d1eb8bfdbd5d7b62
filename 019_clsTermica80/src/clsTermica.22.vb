' Builds an order ticket for one sale ID and sends it to the receipt printer. ImprimePedido sets
' varID and gets the line and piece counts from DamePartidas. It then adds header rows with Añade,
' one row per order line with AñadePartida, and closing rows, all before printing through
' Pedidos80. The database connection is closed before the line rows are added, so they are built
' from the DataTable already read. Two INI files beside the assembly decide whether the totals row
' appears and which printer receives the job.
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class clsTermica
    Public Enum eAlineacion
        Izquierda
        Centro
        Derecha
    End Enum

    Public Enum eTipo
        Extra
        Grande
        Mediana
        Normal
        Pequeña
        NormalNegrita
        NormalCursiva
    End Enum

    Private Structure sCliente
        Dim Nombre As String
        Dim Saldo As Double
    End Structure

    Public Structure Partida
        Dim Cantidad As Double
        Dim Descripcion As String
        Dim Precio As Double
        Dim Total As Double
    End Structure

    Private Structure sPartidas
        Dim Partidas As String
        Dim Piezas As Double
    End Structure

    Public Structure Renglon
        Dim Texto As String
        Dim Alineacion As eAlineacion
        Dim Tipo As eTipo
        Dim Valor As Double
        Dim EsPartida As Boolean
        Dim Cantidad As Double
        Dim Descripcion As String
        Dim Precio As Double
        Dim Total As Double
        Dim Codigo As String
        Dim EsTexto As Boolean
        Dim EsTotal As Boolean
        Dim Observaciones As String
    End Structure

    Sub ImprimePedido(ByVal ID As Long, ByVal Observaciones As String)
        ' The query below builds its WHERE clause from the field varID, not from the ID argument,
        ' so the field must be set first.
        varID = ID
        Dim p As sPartidas
        Dim ImpresoraDefault As String
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Info As DataRow
        Dim Monedero As DataTable = New DataTable
        Dim CentrosPartidas As DataTable = New DataTable
        Dim sCentroPar2 As String
        Dim MuestraTotalPiezas As Boolean
        Con.Conexion(cnn)
        ' The Finally closes the connection even when DamePartidas or the query throws; the
        ' exception still leaves the method, so nothing is added or printed in that case.
        Try

        p = DamePartidas(Con, cnn)

        Añade("FECHA: " & Format(Date.Now, "dd/MMM/yy") & " " & Format(Date.Now(), "hh:mm tt"), eTipo.Normal, True, "", 0, False, 40)
        Añade("ID: " & ID, eTipo.Normal, True, "", 0, False, 40)
        If Len(Observaciones) > 0 Then
            Añade(Observaciones, eTipo.Normal, True, "", 0, False, 40)
        End If
        Añade("-", eTipo.Normal, True, "", 0, False, 40)
        Añade("CANT     DESCRIPCION", eTipo.NormalNegrita, False, "", 0, False, 40)
        Añade("--------------------------------------------------", eTipo.NormalNegrita, True, "", 0, False, 40)

        Dim CadenaSQL As String
        ' Fetches the order's lines joined with INVENTARIO for their description, skips those
        ' whose AUX is 'X', and orders them by PARTIDAS.ID so the ticket follows entry order.
        CadenaSQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO, " _
                & "dbo.PARTIDAS.TOTAL, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.OBSERVACIONES, dbo.PARTIDAS.PIEZAS  " _
                & " FROM  dbo.INVENTARIO INNER JOIN dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " _
                & " WHERE dbo.CABEZAS.ID = " & varID & " AND PARTIDAS.AUX<>'X' ORDER BY dbo.PARTIDAS.ID"


        Monedero = Con.LeerSQL(CadenaSQL, cnn)
        sCentroPar2 = ""

        Finally
            cnn.Close()
        End Try
        For Each Info In Monedero.Rows
            ' Only the first 35 characters of OBSERVACIONES are kept; a shorter value passes
            ' unchanged.
            AñadePartida(CStr(Info("DESCRIPCION")), CDbl(Info("CANTIDAD")), Mid(Info("OBSERVACIONES").ToString(), 1, 35), CDbl(Info("PIEZAS")), 0, eTipo.Normal, "", "")
        Next
        Añade("-----------------------------------------------", eTipo.NormalNegrita, True, "", 0, False, 40)
        Añade("", eTipo.Pequeña, True, "", 0, False, 40)

        ' A missing TOTALPIEZAS key falls back to "False", which hides the totals row; the stored
        ' text must convert with CBool or the call throws.
        MuestraTotalPiezas = CBool(ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TOTALPIEZAS", CStr(False)))
        If MuestraTotalPiezas Then
            Añade("TOTAL PARTIDAS: " & p.Partidas & ", PIEZAS: " & CStr(p.Piezas), eTipo.Pequeña, False, "", 0, False, 40)
            Añade("", eTipo.Pequeña, True, "", 0, False, 40)
        End If

        ImpresoraDefault = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' With no IMPRESORAPOS entry nothing is printed, yet Pedidos80 and gfx are still cleared
        ' below.
        If ImpresoraDefault <> "" Then
            Pedidos80.PrinterSettings.PrinterName = ImpresoraDefault
            Pedidos80.Print()
        End If
        Pedidos80 = Nothing
        gfx = Nothing
    End Sub

End Class
