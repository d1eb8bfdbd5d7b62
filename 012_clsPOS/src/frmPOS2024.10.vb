' Prints a credit sale note through a Crystal Reports format. The record's header with its
' customer, and its line items with inventory data, are read from SQL Server in one batch. They
' are saved as an XML file with schema, and that file is handed to the report class together with
' the format path from Conf.ini. A helper splits a tax-inclusive price into net price, IEPS and
' IVA.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

#Region "METODOS NUEVOS A IMPLEMENTAR"

    Private Sub ImprimirCrystal()
        ' An empty format path ends the print before any connection is opened or the cursor
        ' changes.
        Dim RutaFormato As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")
        If RutaFormato = "" Then
            Mensaje.Mensaje("No has especificado el formato de impresión de la nota a crédito", "", True, False, True)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim cnn As New clsConexiones.clsConexiones
        Dim CON As New SqlConnection
        If Not cnn.Conexion(CON) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim DS As New DataSet
        Dim DA As SqlDataAdapter
        Dim SQL As String

        Dim Tablas As String = ""
        ' In COBROS mode the _PAGOS header and item tables are read, and every table name below is
        ' built from this suffix.
        If TIPOCAJA = "COBROS" Then Tablas = "_PAGOS"
        SQL = "SELECT     dbo.CABEZAS" & Tablas & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & Tablas & " INNER JOIN " & _
        " dbo.CLIENTES ON dbo.CABEZAS" & Tablas & ".CLIENTE = dbo.CLIENTES.CLAVE " & _
        " WHERE dbo.CABEZAS" & Tablas & ".FOLIO = " & txtFolio.Texto & _
        " AND dbo.CABEZAS" & Tablas & ".TIPO = '" & NotaActual & "' AND CAJA=" & txtCaja.Texto

        ' Both queries are keyed on ID, so the batch yields two result sets, header first, then
        ' items.
        SQL = "SELECT     dbo.CABEZAS" & Tablas & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & Tablas & " INNER JOIN " & _
        " dbo.CLIENTES ON dbo.CABEZAS" & Tablas & ".CLIENTE = dbo.CLIENTES.CLAVE " & _
        " WHERE dbo.CABEZAS" & Tablas & ".ID = " & ID

        SQL = SQL & ";SELECT     dbo.PARTIDAS" & Tablas & ".*, dbo.INVENTARIO.*  FROM   dbo.PARTIDAS" & Tablas & _
        " INNER JOIN  dbo.INVENTARIO ON dbo.PARTIDAS" & Tablas & ".CODIGO = dbo.INVENTARIO.CODIGO " & _
        " WHERE dbo.PARTIDAS" & Tablas & ".IDVENTA = " & ID

        ' The ORDER BY is appended to the end of the batch, so it sorts only the items query. The
        ' UBICACION orders need location values that convert to int.
        Dim ORDEN As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")
        Select Case ORDEN
            Case "DEFAULT"
                ORDEN = " ORDER BY PARTIDAS" & Tablas & ".ID"
            Case "CODIGO"
                ORDEN = " ORDER BY PARTIDAS" & Tablas & ".CODIGO"
            Case "DESCRIPCION"
                ORDEN = " ORDER BY INVENTARIO.DESCRIPCION"
            Case "LINEACODIGO"
                ORDEN = " ORDER BY INVENTARIO.LINEA, INVENTARIO.CODIGO"
            Case "LINEADESCRIPCION"
                ORDEN = " ORDER BY INVENTARIO.LINEA, INVENTARIO.DESCRIPCION"
            Case "UBICACIONCODIGO"
                ORDEN = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.CODIGO"
            Case "UBICACIONDESCRIPCION"
                ORDEN = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.DESCRIPCION"
        End Select

        SQL = SQL + ORDEN

        DA = New SqlClient.SqlDataAdapter(SQL, CON)

        ' On a fill error the connection is closed and the cursor restored before the exception
        ' goes back to the caller.
        Try
            DA.Fill(DS)
        Catch
            CON.Close()
            Me.Cursor = Cursors.Default
            Throw
        End Try
        DS.Tables(0).TableName = "CABEZA"
        DS.Tables(1).TableName = "PARTIDAS"
        CON.Close()
        Dim Archivo As String
        Archivo = AppPath()
        ' The XML goes to an XML folder at the root of the application's drive, and each print
        ' overwrites the same Factura.xml.
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\Factura.xml"

        DS.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.SIMPLE

        Reporte.Titulo = "Impresión de nota de venta a crédito"
        Reporte.Periodo = ""

        Reporte.SeleccionFormato(RutaFormato, Archivo)
        Reporte = Nothing
    End Sub

#End Region


    ''' <summary>
    ''' Removes IEPS, then IVA, from a price that includes both. IVA is charged on net plus IEPS.
    ''' For example, 125.28 with IEPS 8 and IVA 16 gives 125.28/1.08/1.16 = 100 net, IEPS 8 and IVA
    ''' 108*0.16 = 17.28. With IVA at 0, IVA is not assigned.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        PrecioSINImp.Precio = Precio / (1 + PORC_IEPS / 100) / (1 + PORC_IVA / 100)
        PrecioSINImp.IEPS = PrecioSINImp.Precio * (PORC_IEPS / 100)
        If PORC_IVA > 0 Then PrecioSINImp.IVA = (PrecioSINImp.Precio + PrecioSINImp.IEPS) * (PORC_IVA / 100)
    End Function


End Class
