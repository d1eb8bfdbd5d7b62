' Builds printed tickets for a purchase, a stock-count listing and a cash movement. Each routine
' reads rows from the database, queues formatted lines with Añade and AñadePartida, and then calls
' Print on a print document. That document's printer name comes from the IMPRESORAPOS key in the
' DATOS section of Conf.ini. Every line is queued before Print is called. Purchases print on the
' Compras document, while stock counts and cash movements share the Selectivo document. Extratxt
' upper-cases a query and, when the TIPOCAJA setting is COBROS, points it at the _PAGOS tables.
Partial Public Class clsTermica

    ''' <summary>
    ''' Imprime la compra
    ''' </summary>
    Public Sub ImprimeCompra(ByVal ID As Long)
        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Con.Conexion(cn)
        Dim drx As DataRow
        Dim dtCab As New DataTable
        Dim dtPart As New DataTable
        Dim dtDatosEmpresa As New DataTable
        Dim strSQL As String
        Dim strSQL2 As String
        ' The header query joins the supplier so the ticket can print the supplier's name, and
        ' renames SUBTOTAL_DESP_DESC to SUBTOTAL so the totals block can read it under that name.
        strSQL = "SELECT        dbo.COMPRAS_CAB.PROVEEDOR, dbo.COMPRAS_CAB.SUBTOTAL_DESP_DESC AS SUBTOTAL, " &
            "dbo.COMPRAS_CAB.IVA, dbo.COMPRAS_CAB.IEPS,  dbo.COMPRAS_CAB.TOTAL, dbo.PROVEEDORES.NOMBRE, " &
            "dbo.COMPRAS_CAB.SERIE, dbo.COMPRAS_CAB.FOLIO, dbo.COMPRAS_CAB.FECHA, " &
            "dbo.COMPRAS_CAB.OBSERVACIONES  FROM  dbo.COMPRAS_CAB INNER JOIN dbo.PROVEEDORES " &
            "ON dbo.COMPRAS_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE WHERE dbo.COMPRAS_CAB.ID =" & ID

        ' The line query joins INVENTARIO to pick up each product's description, matching lines to
        ' the header through IDDOCTO.
        strSQL2 = "SELECT      dbo.COMPRAS_PART.CODIGO,   dbo.COMPRAS_PART.CANTIDAD, " &
         "dbo.INVENTARIO.DESCRIPCION, dbo.COMPRAS_PART.COSTO, dbo.COMPRAS_PART.IVA_PORC, " &
         "dbo.COMPRAS_PART.IEPS_PORC, dbo.COMPRAS_PART.SUBTOTAL_DESP_DESC AS SUBTOTAL, " &
         " dbo.COMPRAS_PART.IVA, dbo.COMPRAS_PART.IEPS, dbo.COMPRAS_PART.TOTAL " &
         "FROM  dbo.COMPRAS_PART INNER JOIN  dbo.INVENTARIO " &
         "ON dbo.COMPRAS_PART.CODIGO = dbo.INVENTARIO.CODIGO   WHERE dbo.COMPRAS_PART.IDDOCTO = " & ID

        dtCab = New DataTable
        dtPart = New DataTable

        ' The Finally closes the connection even when a read throws, and it runs before any
        ' formatting starts.
        Try
            dtCab = Con.LeerSQL(strSQL, cn)
            dtPart = Con.LeerSQL(strSQL2, cn)
        Finally
            cn.Close()
        End Try

        Añade("Impresión de compra", eTipo.Grande, True)
        ' Every header field is read from the first header row, so the code assumes the ID matched
        ' a purchase.
        Añade("Fecha: " & Format(dtCab(0)("FECHA"), "dd/MMM/yy"), eTipo.NormalNegrita, False)
        Añade("Serie: " & dtCab(0)("SERIE") & "  Folio: " & dtCab(0)("FOLIO"), eTipo.NormalNegrita, False)
        Añade(dtCab(0)("NOMBRE"), eTipo.NormalNegrita, False)
        Añade("CODIGO       " & "  " & "   CANT      COSTO        TOTAL", eTipo.NormalNegrita, False)
        Añade("___________________", eTipo.Normal, True)
        For Each drx In dtPart.Rows
            ' Quantity is rounded to one decimal (2.46 prints as 2.5) and the description is cut
            ' to its first 70 characters. The post-discount SUBTOTAL is passed as the line's
            ' total.
            AñadePartida(drx("CODIGO"), Math.Round(drx("CANTIDAD"), 1), Mid(drx("DESCRIPCION"), 1, 70), drx("COSTO"), drx("SUBTOTAL"), eTipo.Normal)
        Next
        Añade("___________________", eTipo.Normal, True)
        ' The totals use the six-argument overload, which carries a label and an amount, unlike
        ' the plain text lines above.
        Añade("Subtotal", eTipo.NormalNegrita, False, "Subtotal", dtCab(0)("SUBTOTAL"), True)
        Añade("IEPS", eTipo.NormalNegrita, False, "IEPS", dtCab(0)("IEPS"), True)
        Añade("IVA", eTipo.NormalNegrita, False, "IVA", dtCab(0)("IVA"), True)
        Añade("Total", eTipo.NormalNegrita, False, "Total", dtCab(0)("TOTAL"), True)
        Añade("___________________", eTipo.Extra, True)
        ' AndAlso keeps Len from running on a DBNull value. Observations that are null or empty
        ' print neither the text nor the extra separator.
        If Not dtCab(0)("OBSERVACIONES") Is DBNull.Value AndAlso Len(dtCab(0)("OBSERVACIONES")) > 0 Then
            Añade(dtCab(0)("OBSERVACIONES"), eTipo.Normal, True)
            Añade("___________________", eTipo.Extra, True)
        End If

        ' If the key is absent, the empty default is assigned as the printer name.
        Dim DefaultPrinter As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Compras.PrinterSettings.PrinterName = DefaultPrinter
        Compras.Print()
    End Sub
    ''' <summary>
    ''' The caller's query must return EXISTENCIA and DESCRIPCION columns. Each row prints with an
    ''' empty code and zero cost and total.
    ''' </summary>
    Private Sub ImpSelectivo(ByVal strSQL As String)
        Añade("SELECTIVO", eTipo.Extra, True)
        Añade("INVENTARIO FISICO", eTipo.Grande, True)
        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Con.Conexion(cn)
        Dim drx As DataRow
        Dim dtCab As New DataTable
        Dim dtPart As New DataTable
        Dim dtDatosEmpresa As New DataTable
        dtCab.Clear()
        dtCab = New DataTable
        dtPart = New DataTable
        dtCab = Con.LeerSQL(strSQL, cn)
        cn.Close()
        Añade("-", eTipo.Extra, True)
        Añade("          PRODUCTO                      EXIST CONT", eTipo.NormalNegrita, False)
        For Each drx In dtCab.Rows
            AñadePartida("", Math.Round(drx("EXISTENCIA"), 1), Mid(drx("DESCRIPCION"), 1, 70), 0, 0, eTipo.Normal)
        Next
        Añade("-", eTipo.Extra, True)
        ' The print time, not a stored date, closes the listing.
        Añade(Date.Now, eTipo.Normal, True)
        Añade("-", eTipo.Extra, True)
        Añade("-___________________", eTipo.Extra, True)
        Dim DefaultPrinter As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Selectivo.PrinterSettings.PrinterName = DefaultPrinter
        Selectivo.Print()
    End Sub
    ''' <summary>
    ''' Reuses the stock-count layout and the Selectivo document to print one cash movement. The
    ''' heading shows the movement number passed in.
    ''' </summary>
    Private Sub ImpIngresoEgreso(ByVal ID As Long)
        Añade("MOV DE CAJA", eTipo.Extra, True)
        Añade("No. " & ID, eTipo.Grande, True)
        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Con.Conexion(cn)
        Dim drx As DataRow
        Dim dtCab As New DataTable
        Dim dtPart As New DataTable
        Dim dtDatosEmpresa As New DataTable
        dtCab.Clear()
        dtCab = New DataTable
        dtPart = New DataTable

        ' The movement's concept and amount, in the two columns the lines below print.
        dtCab = Con.Leer("INGRESOS_EGRESOS", "ID", ID, cn, "IMPORTE AS EXISTENCIA", "CONCEPTO AS DESCRIPCION")
        cn.Close()
        Añade("-", eTipo.Extra, True)
        Añade("          CONCEPTO                      IMPORTE", eTipo.NormalNegrita, False)
        For Each drx In dtCab.Rows
            AñadePartida("", Math.Round(drx("EXISTENCIA"), 1), Mid(drx("DESCRIPCION"), 1, 70), 0, 0, eTipo.Normal)
        Next
        Añade("-", eTipo.Extra, True)
        Añade(Date.Now, eTipo.Normal, True)
        Añade("-", eTipo.Extra, True)
        Añade("-___________________", eTipo.Extra, True)
        Dim DefaultPrinter As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Selectivo.PrinterSettings.PrinterName = DefaultPrinter
        Selectivo.Print()
    End Sub
    ''' <summary>
    ''' Upper-casing comes first, so the replacements also match table names written in lower case.
    ''' When TIPOCAJA is missing, the default VENTASCOBRO leaves the query unchanged.
    ''' </summary>
    Private Function Extratxt(ByVal Texto As String) As String
        Dim respon As String = UCase(Texto)
        Dim TIPOCAJA As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        If TIPOCAJA <> "COBROS" Then Return respon
        ' With COBROS, "SELECT * FROM partidas" becomes "SELECT * FROM PARTIDAS_PAGOS". Any
        ' substring match is replaced, not only whole table names.
        respon = Replace(respon, "CABEZAS", "CABEZAS_PAGOS")
        respon = Replace(respon, "PARTIDAS", "PARTIDAS_PAGOS")
        Return respon
    End Function
End Class
