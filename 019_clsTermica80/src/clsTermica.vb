' Builds receipts for a point-of-sale printer. Añade and AñadePartida append rows to the txt40
' buffer, and ImprimeAbono then calls Print on one of the PrintDocument fields. Those fields are
' declared WithEvents, so their print events reach handlers in this class. Helper functions fill
' in receipt data through clsConexiones.LeerSQL: client, vendor and user names, line counts and
' piece totals, and price totals for the record in varID. Rows must be added before Print is
' called, because the buffer is the only state passed between the building step and the printing
' step.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports iTextSharp
Imports System.Windows.Forms

Partial Public Class clsTermica

    Public imageHeight As Integer = 0
    ''' <summary>
    ''' Both margins default to 4 and are public, so callers can change them before printing.
    ''' </summary>
    Public MargenIzquierdo As Double = 4
    Public MargenSuperior As Double = 4
    Private DobleRenglon As Boolean = False
    Private Titulo As String
    Private SubTitulo As String
    Private Texto1 As String
    Private Texto2 As String
    Private Texto3 As String
    Private Texto4 As String
    Private Texto5 As String
    Private Texto6 As String
    Private Slogan1 As String
    Private Slogan2 As String
    Private Slogan3 As String
    Private Slogan4 As String
    Private Slogan5 As String
    ''' <summary>
    ''' Each receipt layout has its own PrintDocument, and WithEvents lets handlers with a Handles
    ''' clause attach to that one document's events.
    ''' </summary>
    Private WithEvents DocumentoAImprimir As New PrintDocument
    Private WithEvents printPrimo As New PrintDocument
    Private WithEvents Documento58 As New PrintDocument
    Private WithEvents Selectivo As New PrintDocument
    Private WithEvents Concentrado As New PrintDocument
    Private WithEvents ConcentradoGartevik As New PrintDocument
    Private WithEvents Remision As New PrintDocument
    Private WithEvents Almacen As New PrintDocument
    Private WithEvents Compras As New PrintDocument
    Private WithEvents AbonoCxC As New PrintDocument
    Private WithEvents EstadoCuenta As New PrintDocument
    Private WithEvents Comanda58 As New PrintDocument
    Private WithEvents Comanda80 As New PrintDocument
    Private WithEvents Comanda80Dos As New PrintDocument
    Private WithEvents Pedidos80 As New PrintDocument
    Private WithEvents DocumentoSelrolin As New PrintDocument
    Public gfx As System.Drawing.Graphics
    Public FuenteImpresa As System.Drawing.Font
    Public contador As Integer = 0
    Private NombreLetra As String
    Private TamanoLetra As Integer
    ''' <summary>
    ''' A value of -1 means the buffer is empty; otherwise it holds the index of the last filled
    ''' element of txt40.
    ''' </summary>
    Private ContadorR As Integer = -1
    ''' <summary>
    ''' The buffer grows by exactly one element for every row that is added.
    ''' </summary>
    Private txt40() As Renglon
    ''' <summary>
    ''' DamePartidas, DamePartidasRem, Ahorro and TotalPrecio1 all build their queries from this ID,
    ''' so it must be set before any of them runs.
    ''' </summary>
    Private varID As Long
    Private EsReimpresion As Boolean
    Private Copias As Integer
    Private dtBoleto As New DataTable
    Private pbCodigos As New PictureBox

    ''' <summary>
    ''' An empty Texto adds nothing. Any other text appends one row that records alignment, type,
    ''' value and the total flag, and the row is marked as not being a line item.
    ''' </summary>
    Private Sub Añade(ByVal Texto As String, ByVal Tipo As eTipo, Optional ByVal Centro As Boolean = False, Optional ByVal Leyenda As String = "", Optional ByVal Valor As Double = 0, Optional ByVal EsTotal As Boolean = False, Optional ByVal Caracteres As Integer = 40)
        Dim strCentro As String
        Dim Largo As Integer
        If Texto = "" Then
        Else
            ' On the first call the array gets one element, and the increment that follows puts
            ' the first row at index 0.
            If ContadorR = -1 Then ReDim txt40(0)
            ContadorR += 1
            ReDim Preserve txt40(ContadorR)
            txt40(ContadorR).Texto = Texto
            If Centro Then
                txt40(ContadorR).Alineacion = eAlineacion.Centro
            Else
                txt40(ContadorR).Alineacion = eAlineacion.Izquierda
            End If
            txt40(ContadorR).Tipo = Tipo
            txt40(ContadorR).Valor = Valor
            ' A non-empty Leyenda replaces the stored text, but the centering below still measures
            ' Texto.
            If Len(Leyenda) > 0 Then txt40(ContadorR).Texto = Leyenda
            txt40(ContadorR).EsPartida = False
            If Not Centro Then
            ElseIf Centro Then
                Largo = Len(Texto)
                strCentro = Space(Caracteres)
                ' For example, with a 9-character Texto and Caracteres of 40, (40 - 9) / 2 = 15.5,
                ' and CInt rounds half to even, giving a start of 16 in a 40-space string.
                Largo = Caracteres - Largo
                Largo = CInt(Largo / 2)
                ' A Texto longer than Caracteres gives a negative start, so it is clamped to 1,
                ' because the Mid statement requires a start of at least 1; Mid also never extends
                ' strCentro past Caracteres.
                If Largo <= 0 Then Largo = 1
                Mid(strCentro, Largo) = Texto
            End If
            txt40(ContadorR).EsTotal = EsTotal
        End If
    End Sub

    ''' <summary>
    ''' Appends a line-item row even when every field is empty, and a non-empty DescripcionBis
    ''' replaces Descripcion.
    ''' </summary>
    Private Sub AñadePartida(ByVal Codigo As String, ByVal Cantidad As Double, ByVal Descripcion As String, Optional ByVal Precio As Double = 0, Optional ByVal Total As Double = 0, Optional ByVal Tipo As eTipo = eTipo.Normal, Optional ByVal DescripcionBis As String = "", Optional ByVal Observaciones As String = "")
        If ContadorR = -1 Then ReDim txt40(0)
        ContadorR += 1
        ReDim Preserve txt40(ContadorR)
        txt40(ContadorR).EsPartida = True
        txt40(ContadorR).Codigo = Codigo
        txt40(ContadorR).Cantidad = Cantidad
        txt40(ContadorR).Descripcion = Descripcion
        txt40(ContadorR).Precio = Precio
        txt40(ContadorR).Total = Total
        txt40(ContadorR).Tipo = Tipo
        If Len(DescripcionBis) > 0 Then txt40(ContadorR).Descripcion = DescripcionBis
        txt40(ContadorR).Observaciones = Observaciones
    End Sub

    ''' <summary>
    ''' Quotes in Clave are doubled before being placed inside the SQL literal. When no client
    ''' matches, the unassigned sCliente value is returned.
    ''' </summary>
    Private Function DameCliente(ByVal Clave As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As sCliente
        Dim Cliente As sCliente
        Dim dt As New DataTable
        dt = cls.LeerSQL("SELECT NOMBRE, SALDO FROM CLIENTES WHERE CLAVE ='" & Replace(Clave, "'", "''") & "'", cnx)
        If dt.Rows.Count > 0 Then
            Cliente.Nombre = dt.AsEnumerable()(0).Item("NOMBRE")
            Cliente.Saldo = dt.AsEnumerable()(0).Item("SALDO")
        End If
        Return Cliente
    End Function

    ''' <summary>
    ''' Reuses the client structure but fills only Nombre.
    ''' </summary>
    Private Function DameVendedor(ByVal Clave As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As sCliente
        Dim Vendedor As sCliente
        Dim dt As New DataTable
        dt = cls.LeerSQL("SELECT NOMBRE FROM VENDEDORES WHERE CLAVE ='" & Replace(Clave, "'", "''") & "'", cnx)
        If dt.Rows.Count > 0 Then Vendedor.Nombre = dt.AsEnumerable()(0).Item("NOMBRE")
        Return Vendedor
    End Function

    ''' <summary>
    ''' Returns the line count and the summed quantity of PARTIDAS for the sale in varID, taken from
    ''' the first column and second column of the single result row.
    ''' </summary>
    Private Function DamePartidas(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As sPartidas
        Dim Part As sPartidas
        Dim dt As New DataTable
        dt = cls.LeerSQL(Extratxt("SELECT COUNT(TIPO_PROCTO), SUM(CANTIDAD) FROM PARTIDAS WHERE IDVENTA=" & varID), cnx)
        Part.Partidas = dt.AsEnumerable()(0).Item(0)
        Part.Piezas = dt.AsEnumerable()(0).Item(1)
        Return Part
    End Function

    ''' <summary>
    ''' Same as DamePartidas, but over REMISIONES_PART, keyed by IDDOCTO.
    ''' </summary>
    Private Function DamePartidasRem(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As sPartidas
        Dim Part As sPartidas
        Dim dt As New DataTable
        dt = cls.LeerSQL(Extratxt("SELECT COUNT(TIPO_PROCTO), SUM(CANTIDAD) FROM REMISIONES_PART WHERE IDDOCTO=" & varID), cnx)
        Part.Partidas = dt.AsEnumerable()(0).Item(0)
        Part.Piezas = dt.AsEnumerable()(0).Item(1)
        Return Part
    End Function

    ''' <summary>
    ''' Reads row 0 directly, so a login with no matching user raises an exception instead of
    ''' returning a value.
    ''' </summary>
    Private Function DameUsuario(ByVal Clave As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As String
        Dim dt As New DataTable
        dt = cls.LeerSQL("SELECT NOMBRE FROM USUARIOS WHERE LOGIN ='" & Replace(Clave, "'", "''") & "'", cnx)
        Return dt.AsEnumerable()(0).Item(0)
    End Function

    ''' <summary>
    ''' Computes TOTALPRECIO1 minus Total for the CABEZAS row varID; for example, 120 and 100 give a
    ''' saving of 20.
    ''' </summary>
    Private Function Ahorro(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As Double
        Dim dt As DataTable
        Dim strSQL As String = "Select TOTALPRECIO1 - Total AS AHORRO from CABEZAS where id=" & varID
        dt = New DataTable
        dt = cls.LeerSQL(Extratxt(strSQL), cnx)
        Return dt.AsEnumerable()(0).Item(0)
    End Function

    Private Function TotalPrecio1(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As Double
        Dim dt As DataTable
        Dim strSQL As String = "Select TOTALPRECIO1 from CABEZAS where id=" & varID
        dt = New DataTable
        dt = cls.LeerSQL(Extratxt(strSQL), cnx)
        Return dt.AsEnumerable()(0).Item(0)
    End Function

    ''' <summary>
    ''' Thin public entry point that forwards the query to ImpSelectivo.
    ''' </summary>
    Public Sub ImprimeSelectivo(ByVal strSQL As String)
        ImpSelectivo(strSQL)
    End Sub

    Public Sub ImprimeMovCaja(ByVal ID As Long)
        ImpIngresoEgreso(ID)
    End Sub

    ''' <summary>
    ''' Prints a payment receipt. It adds header rows, one line item per open document in dt and a
    ''' closing balance, then sends everything to the POS printer.
    ''' </summary>
    Public Sub ImprimeAbono(ByVal dt As DataTable, ByVal Empresa As String, ByVal Cliente As String, ByVal SaldoAnt As Double, Abono As Double, ByVal Observaciones As String)
        Dim r9 As DataRow
        Dim Saldo, Saldoactual As Double
        Dim strIMPRESORA As String
        Dim Fecha As Date
        Dim sFecha As String
        Dim strUsuario As String

        Añade("RECIBO DE ABONO", eTipo.Grande, True)
        Añade(Empresa, eTipo.Mediana, True)
        ' Now is converted to text by the current culture's date format when it is passed as the
        ' String parameter.
        Añade(Now, eTipo.Normal, True)
        ' The session user comes from Sesion.ini, and "ADMIN" is used when the key is absent.
        strUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "ADMIN")
        Añade("Usario: " & strUsuario, eTipo.Normal)
        Añade(Cliente, eTipo.NormalNegrita)
        Añade("Saldo anterior: " & Format(SaldoAnt, "#,##0.00"), eTipo.Normal)
        Añade("Abono: " & Format(Abono, "#,##0.00"), eTipo.Normal)
        Añade("Observaciones: " & Observaciones, eTipo.Normal)
        Añade("-", eTipo.Extra, True)
        Añade("Estado de cuenta actual", eTipo.NormalNegrita, True)
        Añade("FECHA       FOLIO        TOTAL     SALDO", eTipo.NormalNegrita)
        Saldo = 0
        Saldoactual = 0
        ' Each row's columns feed AñadePartida in the order of the header above: the formatted
        ' date goes to Codigo, TOTAL to Cantidad, FOLIO to Descripcion and SALDO to Precio.
        For Each r9 In dt.Rows
            ' The balance is the sum of the SALDO column; for example, rows with 150.00 and 50.50
            ' print "Saldo actual: 200.50".
            Saldoactual += r9.Item("SALDO")
            Fecha = r9.Item("FECHA")
            sFecha = Format(Fecha, "dd/MMM/yy")
            AñadePartida(sFecha, r9.Item("TOTAL"), r9.Item("FOLIO"), r9.Item("SALDO"), 0, eTipo.Normal, "", "")
            Saldo += r9.Item("SALDO")
        Next
        Añade("___________________", eTipo.Extra, True)
        Añade("Saldo actual: " & Format(Saldoactual, "#,##0.00"), eTipo.Grande, True)
        Añade("___________________", eTipo.Extra, True)

        ' The printer name is read from key IMPRESORAPOS in section DATOS of Conf.ini, and Print
        ' then raises AbonoCxC's print events, which draw the buffered rows.
        strIMPRESORA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS")
        AbonoCxC.PrinterSettings.PrinterName = strIMPRESORA
        AbonoCxC.Print()
    End Sub

End Class
