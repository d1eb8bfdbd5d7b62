' Prints the note identified by the shared IDNota, either as a thermal ticket from the print
' button or as a report built from database rows. The report routines choose the CABEZAS/PARTIDAS
' tables or their _PAGOS variants from TIPOCAJA and fetch the header with its client and the lines
' with their inventory data in one batch. They write the result with its schema to a fixed XML
' file and then hand off to clsReportesImpresiones. Two helpers remove IEPS and IVA from a price
' and check whether a detail grid column exists.
Partial Public Class frmConsultasGartevik
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The RUTAFORMATOCXC setting must be non-empty before any connection is opened, even though
    ''' the print call below identifies the note by caja and folio rather than by that format path.
    ''' </summary>
    Private Sub ImprimirCrystalEltevel()
        Dim rutaformato As String
        rutaformato = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")

        If rutaformato = "" Then
            Mensaje.Mensaje("No has especificado el formato de impresión de la nota a crédito", "", True, False, True)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If Not Con.Conexion(cnn) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim DSCXC As New DataSet
        Dim adapterCabezas As SqlClient.SqlDataAdapter

        Dim Sql As String
        Dim Order As String
        Dim c As String
        c = ""
        ' With TIPOCAJA "COBROS" every table name gains "_PAGOS", so CABEZAS becomes CABEZAS_PAGOS
        ' and PARTIDAS becomes PARTIDAS_PAGOS; any other value uses the base tables.
        If TIPOCAJA = "COBROS" Then
            c = "_PAGOS"
        End If


        Sql = "SELECT     dbo.CABEZAS" & c & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & c & " INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS" & c & ".CLIENTE = dbo.CLIENTES.CLAVE  WHERE dbo.CABEZAS" & c & ".FOLIO = " & Me.txtFolio.Texto & " AND dbo.CABEZAS" & c & ".TIPO = '" & NotaActual & "' AND CAJA=" & txtCaja.Texto

        ' The header and lines are sent as two statements joined by a semicolon, so a single Fill
        ' yields two tables in that order, both keyed by IDNota (lines through IDVENTA).
        Sql = "SELECT     dbo.CABEZAS" & c & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & c & " INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS" & c & ".CLIENTE = dbo.CLIENTES.CLAVE  WHERE dbo.CABEZAS" & c & ".ID = " & IDNota
        Sql = Sql & ";SELECT     dbo.PARTIDAS" & c & ".*, dbo.INVENTARIO.*  FROM   dbo.PARTIDAS" & c & " INNER JOIN  dbo.INVENTARIO ON dbo.PARTIDAS" & c & ".CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.PARTIDAS" & c & ".IDVENTA = " & IDNota

        ' ORDEN in Conf.ini picks the line order and defaults to "DEFAULT"; a value matching no
        ' Case stays as read and is appended to the SQL text unchanged.
        Order = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")
        Select Case Order
            Case "DEFAULT"
                Order = " ORDER BY PARTIDAS" & c & ".ID"
            Case "CODIGO"
                Order = " ORDER BY PARTIDAS" & c & ".CODIGO"
            Case "DESCRIPCION"
                Order = " ORDER BY INVENTARIO.DESCRIPCION"
            Case "LINEACODIGO"
                Order = " ORDER BY INVENTARIO.LINEA, INVENTARIO.CODIGO"
            Case "LINEADESCRIPCION"
                Order = " ORDER BY INVENTARIO.LINEA, INVENTARIO.DESCRIPCION"
            Case "UBICACIONCODIGO"
                ' UBICACION is cast to int so that "10" sorts after "9"; a location that cannot be
                ' converted makes SQL Server raise an error, and Fill throws.
                Order = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.CODIGO"
            Case "UBICACIONDESCRIPCION"
                Order = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.DESCRIPCION"
        End Select

        ' The clause is appended at the very end, so it sorts only the second SELECT, the lines.
        Sql = Sql & Order

        adapterCabezas = New SqlClient.SqlDataAdapter(Sql, cnn)
        ' On failure the cursor is restored and the exception passes to the caller; Finally closes
        ' the connection on both paths.
        Try
            adapterCabezas.Fill(DSCXC)
        Catch
            Me.Cursor = Cursors.Default
            Throw
        Finally
            cnn.Close()
        End Try

        ' Fill names the tables Table and Table1; these names replace them as the element names in
        ' the written XML.
        DSCXC.Tables(0).TableName = "CABEZA"
        DSCXC.Tables(1).TableName = "PARTIDAS"

        cnn.Close()

        Dim arch As String

        arch = AppPath()

        ' GetPathRoot keeps the drive of the application path, such as "C:\". Every print overwrites the
        ' same file.
        arch = System.IO.Path.GetPathRoot(AppPath) & "XML\Factura.xml"

        ' WriteSchema stores column types alongside the rows in the file.
        DSCXC.WriteXml(arch, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        'Imprimir
        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones

        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Rango
        Reporte.Titulo = "Impresión de factura"
        Reporte.Periodo = ""
        ' The key is "N", the caja, a dash and the folio, so caja 3 and folio 125 give "N3-125".
        Reporte.Imprimir("Crédito", "N" & txtCaja.Texto & "-" & txtFolio.Texto)


        Reporte = Nothing

    End Sub

    ''' <summary>
    ''' The ticket is printed from IDNota alone and does not read the form fields.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim ticket As New clsTermica80.clsTermica

        ticket.ImprimeGartevik(IDNota, True)


    End Sub

    ''' <summary>
    ''' Loads the data the same way, but reads the format path only after the fill and passes it
    ''' with the XML path to SeleccionFormato without checking it for an empty value.
    ''' </summary>
    Private Sub ImprimirCrystal()
        Dim rutaformato As String
        Me.Cursor = Cursors.WaitCursor

        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If Not Con.Conexion(cnn) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim DSCXC As New DataSet
        Dim adapterCabezas As SqlClient.SqlDataAdapter

        Dim Sql As String
        Dim Order As String
        Dim c As String

        c = ""
        If TIPOCAJA = "COBROS" Then
            c = "_PAGOS"
        End If


        Sql = "SELECT     dbo.CABEZAS" & c & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & c & " INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS" & c & ".CLIENTE = dbo.CLIENTES.CLAVE  WHERE dbo.CABEZAS" & c & ".ID=" & IDNota
        Sql = Sql & ";SELECT     dbo.PARTIDAS" & c & ".*, dbo.INVENTARIO.*  FROM   dbo.PARTIDAS" & c & " INNER JOIN  dbo.INVENTARIO ON dbo.PARTIDAS" & c & ".CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.PARTIDAS" & c & ".IDVENTA = " & IDNota

        Order = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")
        Select Case Order
            Case "DEFAULT"
                Order = " ORDER BY PARTIDAS" & c & ".ID"
            Case "CODIGO"
                Order = " ORDER BY PARTIDAS" & c & ".CODIGO"
            Case "DESCRIPCION"
                Order = " ORDER BY INVENTARIO.DESCRIPCION"
            Case "LINEACODIGO"
                Order = " ORDER BY INVENTARIO.LINEA, INVENTARIO.CODIGO"
            Case "LINEADESCRIPCION"
                Order = " ORDER BY INVENTARIO.LINEA, INVENTARIO.DESCRIPCION"
            Case "UBICACIONCODIGO"
                Order = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.CODIGO"
            Case "UBICACIONDESCRIPCION"
                Order = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.DESCRIPCION"
        End Select

        Sql = Sql & Order

        adapterCabezas = New SqlClient.SqlDataAdapter(Sql, cnn)
        Try
            adapterCabezas.Fill(DSCXC)
        Catch
            Me.Cursor = Cursors.Default
            Throw
        Finally
            cnn.Close()
        End Try

        DSCXC.Tables(0).TableName = "CABEZA"
        DSCXC.Tables(1).TableName = "PARTIDAS"

        cnn.Close()

        Dim arch As String

        rutaformato = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")
        arch = AppPath()

        arch = System.IO.Path.GetPathRoot(AppPath) & "XML\Factura.xml"

        DSCXC.WriteXml(arch, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        'Imprimir
        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones

        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Rango
        Reporte.Titulo = "Impresión de nota de venta a crédito"
        Reporte.Periodo = ""
        Reporte.SeleccionFormato(rutaformato, arch)

        Reporte = Nothing

    End Sub

    ''' <summary>
    ''' IEPS is removed first and then IVA, each as a percentage: 125.28 with IEPS 8 and IVA 16
    ''' gives 125.28 / 1.08 = 116, then 116 / 1.16 = 100.
    ''' </summary>
    Public Function PrecioMENOSIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Dim NetoSinIVA As Double

        NetoSinIVA = Precio / (1 + (IEPS / 100))
        NetoSinIVA = NetoSinIVA / (1 + (IVA / 100))

        PrecioMENOSIVA = NetoSinIVA

    End Function

    ''' <summary>
    ''' The result depends on Columns(Columna) giving Nothing when no column has that name.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean

        If GridDetalle.Columns(Columna) Is Nothing Then
            Return False
        End If

        Return True

    End Function

End Class
