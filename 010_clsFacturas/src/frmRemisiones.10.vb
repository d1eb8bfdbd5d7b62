' Handles a remission (delivery note) entry form: it exports the grid, loads a downloaded order
' into the grid, prints a delivery slip and saves a few settings to Conf.ini. imgSync_Click shows
' an order picker, fetches that order's lines from a web service as JSON and passes them to
' LLenaGridWS. LLenaGridWS adds rows, looks each code up in INVENTARIO and fills a row through
' LLenaRenglonReferenciadoWS; the grid is then recalculated and totalled. printFresnos_PrintPage
' reads the saved remission by the current series and folio and draws it with ImprimeTexto. The
' structures hold promotion, kit and row data for other parts of the class.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form
#Region "DECLARACION DE VARIABLES"
#End Region

    Public Structure Documentos
        Public Clave As String
        Public Descripcion As String
    End Structure

    Public Structure PromoCabezas
        Public Clave As String
        Public Aplica As Boolean
        Public Precio As Double
        Public Descto As Double
        Public PrecioOferta As Double
        Public Acumulativa As Boolean
        Public Sustitutiva As Boolean
        Public Doctos() As String
    End Structure

    Private Structure PromoDesctos
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public PDescto As Double
    End Structure

    ''' <summary>
    ''' Contenido holds one PromoKittsDetalle entry for each article that makes up the kit.
    ''' </summary>
    Private Structure PromoKitts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Contenido() As PromoKittsDetalle
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public CantidadKitts As Double
        Public PrecioOferta As Double
        Public HayPromocion As Boolean
    End Structure

    Private Structure PromoKittsDetalle
        Public Codigo As String
        Public Cantidad As Double
        Public Precio As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public Encontrado As Boolean
    End Structure

    Private Structure PromoParts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public PrecioOferta As Double
        Public SeAplica As String
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public PrecioPromedio As Double
        Public HayPromocion As Boolean
        Public PIEPS As Double
        Public PIVA As Double
    End Structure

    Private Structure PromoPrecios
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public ListaPrecios As Integer
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
    End Structure

    Private Structure RenglonLLeno
        Public Codigo As String
        Public Precio As Double
        Public Cantidad As Double
        Public PDescto As Double
        Public PIVA As Double
        Public PIEPS As Double
        Public Descripcion As String
    End Structure

    ''' <summary>
    ''' Horizontal alignment passed to ImprimeTexto; the print routine uses Izquierda for titles and
    ''' descriptions, Centro for separators and the seller name, and Derecha for quantities.
    ''' </summary>
    Private Enum sAlineacion As Integer
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    Private Sub frmRemisiones_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The checkbox state is stored under DATOS/MOSTRARIVA in Conf.ini next to the executable,
        ' so it outlives the form.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MOSTRARIVA", chkIVA.Checked)
    End Sub

    ''' <summary>
    ''' Copies the grid's code, description, quantity, VAT percentage and price into a new DataTable
    ''' and passes it to clsExportar.Exportar2.
    ''' </summary>
    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Dim tabla As New DataTable
        Dim campo As DataColumn
        Dim campo2 As DataColumn
        Dim campo3 As DataColumn
        Dim Exporta As clsExportar
        Dim Dato As DataRow

        tabla.Columns.Add("CODIGO")
        tabla.Columns.Add("DESCRIPCION")
        ' CANTIDAD and COSTO_PRECIO are Double and P_IVA is Int32, each defaulting to 0, while
        ' CODIGO and DESCRIPCION keep the default string type.
        campo = New DataColumn("CANTIDAD")
        campo.DataType = System.Type.GetType("System.Double")
        campo.DefaultValue = 0
        tabla.Columns.Add(campo)
        campo2 = New DataColumn("P_IVA")
        campo2.DataType = System.Type.GetType("System.Int32")
        campo2.DefaultValue = 0
        tabla.Columns.Add(campo2)
        campo3 = New DataColumn("COSTO_PRECIO")
        campo3.DataType = System.Type.GetType("System.Double")
        campo3.DefaultValue = 0
        tabla.Columns.Add(campo3)

        ' Cell values are copied by column name, so renaming a grid column breaks this loop; the
        ' grid's %IVA and PRECIO columns go to P_IVA and COSTO_PRECIO.
        For r = 0 To Grid.Rows.Count - 1
            Dato = tabla.NewRow
            Dato.Item("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, r).Value
            Dato.Item("DESCRIPCION") = Grid.Item(Grid.Columns("DESCRIPCION").Index, r).Value
            Dato.Item("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value
            Dato.Item("P_IVA") = Grid.Item(Grid.Columns("%IVA").Index, r).Value
            Dato.Item("COSTO_PRECIO") = Grid.Item(Grid.Columns("PRECIO").Index, r).Value
            tabla.Rows.Add(Dato)
        Next

        Exporta = New clsExportar
        Exporta.Exportar2(tabla)
        Exporta = Nothing

    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click

    End Sub

    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub txtVendedor_Load(sender As Object, e As EventArgs) Handles txtVendedor.Load

    End Sub

    Private Sub txtDiasCredito_Load(sender As Object, e As EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub tmrMostr_Tick(sender As Object, e As EventArgs) Handles tmrMostr.Tick
        ' Disabling the timer on its first tick makes it a one-shot delay before focus moves to
        ' the customer name.
        tmrMostr.Enabled = False
        txtNombreCliente.Enfoca()
    End Sub

    ''' <summary>
    ''' Moves focus on from the customer name: first to the general discount if shown, then to the
    ''' seller if shown and enabled, otherwise into the grid.
    ''' </summary>
    Private Sub txtNombreCliente_Avanza() Handles txtNombreCliente.Avanza
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else
            ' Renglon and Columna are form fields; they are set to row 0 and the CANTIDAD column
            ' before tmrPosicionar starts, so the timer sees these values when it runs.
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    Private Sub txtDoctoReferencia_Load(sender As Object, e As EventArgs) Handles txtDoctoReferencia.Load

    End Sub

    ''' <summary>
    ''' Runs a parameterized query and returns the rows as a new DataTable, which has no rows when
    ''' nothing matches.
    ''' </summary>
    Private Function LeerSQLParametros(ByVal SQL As String, ByVal cnn As SqlConnection, ByVal ParamArray Parametros() As SqlParameter) As DataTable
        Dim Resultado As New DataTable
        Using cmd As New SqlCommand(SQL, cnn)
            cmd.Parameters.AddRange(Parametros)
            Using da As New SqlDataAdapter(cmd)
                ' Fill opens the connection itself if it is closed and closes it again afterwards;
                ' a connection that is already open is left open.
                da.Fill(Resultado)
            End Using
        End Using
        Return Resultado
    End Function

    ''' <summary>
    ''' Draws one delivery slip page: header lines from the remission joined with its customer,
    ''' document type and seller, then one line per article, then the seller name.
    ''' </summary>
    Private Sub printFresnos_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles printFresnos.PrintPage
        Dim DatosEmp As Integer
        Dim conn As clsConexiones.clsConexiones
        Dim SQLConn As SqlConnection
        Dim Articulo As String
        Dim Dato As System.Data.DataRow
        Dim TablaCliente As System.Data.DataTable
        Dim TablaMovtos As System.Data.DataTable
        Dim FOLIO As Long
        Dim Cantidad As Double
        Dim ImpReal As Double
        Dim PrecioLista As Double
        Dim SQL As String
        Dim DiferenciaLetrasYPrecio As Double


        Dim cTitulo As New Font("Arial", 8)
        Dim PosY As Double

        PosY = e.MarginBounds.Top
        DiferenciaLetrasYPrecio = 0
        Dim EspacioArticulos As Double
        EspacioArticulos = 12

        DatosEmp = 100
        EspacioArticulos = 122 - DatosEmp
        Dim sTitulo As String
        conn = New clsConexiones.clsConexiones
        SQLConn = New System.Data.SqlClient.SqlConnection
        TablaCliente = New System.Data.DataTable
        ' The connection is closed in the Finally block, so it is released even if either query
        ' throws.
        conn.Conexion(SQLConn)
        Try


        SQL = "SELECT        dbo.REMISIONES_CAB.ID, dbo.REMISIONES_CAB.TD, dbo.REMISIONES_CAB.REFERENCIA, dbo.REMISIONES_CAB.DOCUMENTO, dbo.REMISIONES_CAB.SERIE, dbo.REMISIONES_CAB.FOLIO, " & _
        "dbo.REMISIONES_CAB.TIPO, " & _
        " dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.HORA, dbo.REMISIONES_CAB.NUM_CAJA, dbo.REMISIONES_CAB.SUCURSAL, dbo.REMISIONES_CAB.USUARIO, dbo.REMISIONES_CAB.VENDEDOR, " & _
        "  dbo.REMISIONES_CAB.STATUS, dbo.REMISIONES_CAB.CLIENTE, dbo.REMISIONES_CAB.PRECIO, dbo.REMISIONES_CAB.COMISION_MONTO, dbo.REMISIONES_CAB.SUBTOTAL_ANTES_DESC, " & _
        "  dbo.REMISIONES_CAB.DESCUENTO_PORC, dbo.REMISIONES_CAB.DESCUENTO_MONTO, dbo.REMISIONES_CAB.SUBTOTAL_DESP_DESC, dbo.REMISIONES_CAB.IVA, dbo.REMISIONES_CAB.IEPS, " & _
        "  dbo.REMISIONES_CAB.TOTAL, dbo.REMISIONES_CAB.OBSERVACIONES, dbo.REMISIONES_CAB.LISTA_PRECIOS, dbo.REMISIONES_CAB.IMPRESA, dbo.REMISIONES_CAB.FORMA_PAGO, dbo.REMISIONES_CAB.AFECTA_CXC, " & _
        "  dbo.REMISIONES_CAB.CARGOS, dbo.REMISIONES_CAB.ABONOS, dbo.REMISIONES_CAB.SALDO, dbo.REMISIONES_CAB.SALDADO, dbo.REMISIONES_CAB.FECHAV, dbo.REMISIONES_CAB.TXTLIBRE1, " & _
        "  dbo.REMISIONES_CAB.TXTLIBRE2, dbo.REMISIONES_CAB.TXTLIBRE3, dbo.REMISIONES_CAB.TXTLIBRE4, dbo.REMISIONES_CAB.TXTLIBRE5, dbo.REMISIONES_CAB.NUMLIBRE1, dbo.REMISIONES_CAB.NUMLIBRE2, " & _
        "  dbo.REMISIONES_CAB.NUMLIBRE3, dbo.REMISIONES_CAB.NUMLIBRE4, dbo.REMISIONES_CAB.NUMLIBRE5, dbo.REMISIONES_CAB.BOOLLIBRE1, dbo.REMISIONES_CAB.BOOLLIBRE2, dbo.CLIENTES.CLAVE, " & _
        "  dbo.CLIENTES.SALDO AS CLIENTESSALDO, dbo.CLIENTES.RFC, dbo.CLIENTES.CALLE, dbo.CLIENTES.COLONIA, dbo.CLIENTES.CP, dbo.CLIENTES.NO_EXT, dbo.CLIENTES.NO_INT, dbo.CLIENTES.LOCALIDAD, dbo.CLIENTES.MUNICIPIO, " & _
        "  dbo.CLIENTES.ESTADO, dbo.CLIENTES.PAIS, dbo.CLIENTES.REFERENCIA AS REFCLIENTE, dbo.CLIENTES.TELEFONO1, dbo.CLIENTES.TELEFONO2, dbo.CLIENTES.TELEFONO3, dbo.CLIENTES.CREDITO, " & _
        "  dbo.CLIENTES.VENDEDOR AS CLAVEVENDEDOR, dbo.CLIENTES.VTAS_ACUMULADAS, dbo.CLIENTES.LIM_CREDITO, dbo.CLIENTES.DIAS_CREDITO, dbo.CLIENTES.OBSERVACIONES AS OBSCLIENTE, dbo.CLIENTES.CLASIFICACION, " & _
        "  dbo.CLIENTES.FECHA_ULT_VTA, dbo.CLIENTES.CC, dbo.CLIENTES.ZONA, dbo.CLIENTES.DIA_COBRO, dbo.CLIENTES.SINCRONIZADO, dbo.CLIENTES.DESCTO_CONTADO, dbo.CLIENTES.DESCTO_CREDITO, " & _
        "  dbo.CLIENTES.PRECIO AS CLIENTESPRECIO, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.STATUS AS STATUSCLIENTE, dbo.CLIENTES.DESCTO2, dbo.CLIENTES.DESCTO3, dbo.CLIENTES.EMAIL, dbo.DEF_DOCTOS.CLAVE AS DEFDOCTOSCLAVE, " & _
        "  dbo.DEF_DOCTOS.CONCEPTO, dbo.VENDEDORES.NOMBRE AS NOMBREVENDEDOR " & _
        " FROM dbo.REMISIONES_CAB INNER JOIN  dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN  dbo.DEF_DOCTOS ON dbo.REMISIONES_CAB.DOCUMENTO = dbo.DEF_DOCTOS.CLAVE INNER JOIN  dbo.VENDEDORES ON dbo.REMISIONES_CAB.VENDEDOR = dbo.VENDEDORES.CLAVE " & _
        " WHERE dbo.REMISIONES_CAB.FOLIO = @FOLIO AND dbo.REMISIONES_CAB.SERIE = @SERIE"
        ' The header is looked up by the folio and series shown on the form, and only the first
        ' returned row is used.
        TablaCliente = LeerSQLParametros(SQL, SQLConn, New SqlParameter("@FOLIO", txtFolio.Texto), New SqlParameter("@SERIE", txtSerie.Texto))
        ' The remission's ID, not its printed folio, is the key the item rows are read by.
        FOLIO = TablaCliente(0).Item("ID")

        TablaMovtos = New DataTable
        ' FOLIO is a Long, so its value is joined into the text as a number.
        SQL = "SELECT     dbo.REMISIONES_PART.*, dbo.INVENTARIO.* FROM  dbo.REMISIONES_PART INNER JOIN  dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO WHERE dbo.REMISIONES_PART.IDDOCTO = " & FOLIO

        TablaMovtos = conn.LeerSQL(SQL, SQLConn)
        Finally
            SQLConn.Close()
        End Try

        ' Header lines sit at fixed offsets 0, 20, 40 and 60, with a separator at 80.
        ImprimeTexto("   ENTREGA DE MATERIAL", 0, 0, sAlineacion.Izquierda, e, 14)

        sTitulo = "FECHA: " & Format(txtFecha.Fecha, "dd/MMM/yy")
        ImprimeTexto(sTitulo, 0, 20, sAlineacion.Izquierda, e, 12)
        sTitulo = TablaCliente(0)("CONCEPTO") & " " & TablaCliente(0)("SERIE") & "-" & TablaCliente(0)("FOLIO")
        ImprimeTexto(sTitulo, 0, 40, sAlineacion.Izquierda, e, 12)
        sTitulo = "CASA: " & TablaCliente(0)("CLAVE")
        ImprimeTexto(sTitulo, 0, 60, sAlineacion.Izquierda, e, 12)

        ImprimeTexto("---------------------------------", 60, 80, sAlineacion.Centro, e, 8)
        ' Article lines start at 100 and move down 16 per row. For three articles they print at
        ' 100, 116 and 132, the offset ends at 148, grows to 178, the separator prints at 183 and
        ' the seller name at 198.
        EspacioArticulos = 100
        For Each Dato In TablaMovtos.Rows
            Cantidad = Dato("CANTIDAD")
            Articulo = Trim(Dato("DESCRIPCION"))
            PrecioLista = Dato("PRECIO_LISTA")
            ImpReal = Dato("TOTAL")
            ' Only the quantity (one decimal, thousands separator) and the trimmed description are
            ' printed; the list price and total are read but not drawn.
            ImprimeTexto(Format(Cantidad, "#,##0.0"), -50, EspacioArticulos, sAlineacion.Derecha, e, 10)
            ImprimeTexto(Articulo, 40, EspacioArticulos, sAlineacion.Izquierda, e, 10)
            EspacioArticulos = EspacioArticulos + 16
        Next
        EspacioArticulos = EspacioArticulos + 30
        ImprimeTexto("---------------------------------", 60, EspacioArticulos + 5, sAlineacion.Centro, e, 8)

        sTitulo = TablaCliente(0)("NOMBREVENDEDOR")
        ImprimeTexto(sTitulo, 60, EspacioArticulos + 20, sAlineacion.Centro, e, 10)
        cTitulo.Dispose()

    End Sub

    ''' <summary>
    ''' Imports a downloaded order into the grid; it does nothing while the accept button is
    ''' disabled or when Conf.ini has no EMPRESA value.
    ''' </summary>
    Private Sub imgSync_Click(sender As Object, e As EventArgs) Handles imgSync.Click
        Dim x As Object
        Dim Empresa As String
        Dim DatosWS As DataSet
        Dim TablaDatosWS As DataTable
        Dim DatosJson As String
        Dim SQL As String
        Dim svc As Object

        If btnAceptar.Enabled = False Then Exit Sub

        ' IDP is reset before the dialog opens, so it stays 0 when the user cancels.
        IDP = 0
        Empresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")

        If Empresa = "" Then Exit Sub

        ' The order picker is created late-bound from its type name, so Ok, ID, Referencia and
        ' Observaciones are resolved at run time.
        x = Tardio("clsPOS.frmBajaPedido")
        x.ShowDialog()
        If x.Ok Then
            IDP = x.ID
            ' The order's reference and observations are joined with "/" into the observations
            ' box.
            txtObservaciones.Text = x.Referencia & "/" & x.Observaciones
            x.Dispose()
            ' The table name is built from the EMPRESA setting plus "_DETALLE_PEDIDOS", and lines
            ' come back in their ID order.
            SQL = "SELECT CODIGO, CANTIDAD, PRECIO " & _
                  " FROM " & Empresa & "_DETALLE_PEDIDOS WHERE IDPEDIDO= " & IDP & " ORDER BY ID"

            svc = Tardio("clsPOS.ws.wsPedidosOff")
            DatosJson = svc.LeerSQL(SQL)
            ' The service returns a JSON-serialized DataSet; only its first table is used.
            DatosWS = JsonConvert.DeserializeObject(Of DataSet)(DatosJson)
            TablaDatosWS = DatosWS.Tables(0)
            LLenaGridWS(TablaDatosWS)

            x = Nothing

            ' After the import the grid and price list are locked, so the loaded lines and prices
            ' cannot be edited before accepting.
            Grid.Enabled = False
            cboPrecio.Enabled = False

            DatosCliente()
            btnAceptar.Focus()

        Else
            x.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Appends one grid row for each downloaded line, taking description, VAT percentage and unit
    ''' from the local inventory and code, quantity and price from the download.
    ''' </summary>
    Private Sub LLenaGridWS(ByVal tabla As DataTable)
        Dim PrecioLista As Double
        Dim I As Integer
        Dim Ultimo As Integer
        Dim Codigo As String
        Dim Descripcion As String
        Dim Cantidad As Double
        Dim Precio As Double
        Dim conn As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection
        Dim TablaInv As DataTable
        Ultimo = Grid.Rows.Count - 1
        Dim Observaciones As String
        Dim PIVA As Double
        Dim UMED As String
        Dim PorcentajeIVA As Double

        ' All rows are added at once, and Ultimo tracks the next one to fill. It moves on only
        ' when a row is filled, so after a missing article the next article goes into the same
        ' index.
        Grid.Rows.Add(tabla.Rows.Count)
        conn = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection
        conn.Conexion(cnn)
        Try

        For I = 0 To tabla.Rows.Count - 1

            ' The code is sent as a string parameter, and only DESCRIPCION, P_IVA and UMEDIDA are
            ' read.
            TablaInv = LeerSQLParametros("SELECT DESCRIPCION, P_IVA, UMEDIDA FROM INVENTARIO WHERE CODIGO=@CODIGO", cnn, New SqlParameter("@CODIGO", tabla(I)("CODIGO").ToString()))
            ' An article missing from the local inventory is left out, and so is the row added for it.
            If TablaInv.Rows.Count = 0 Then
                Grid.Rows.RemoveAt(Ultimo)
                Continue For
            End If
            Codigo = tabla(I)("CODIGO")
            Cantidad = tabla(I)("CANTIDAD")
            Precio = tabla(I)("PRECIO")
            ' Both values are zero and are passed as the discount and IEPS percentages, so
            ' imported rows carry no discount or IEPS.
            PorcentajeIVA = 0
            Descripcion = TablaInv(0)("DESCRIPCION")
            PrecioLista = 0
            PIVA = TablaInv(0)("P_IVA")
            UMED = TablaInv(0)("UMEDIDA")

            LLenaRenglonReferenciadoWS(Ultimo,
                                       Cantidad,
                                       Codigo,
                                       Descripcion,
                                       UMED,
                                       Precio,
                                       PorcentajeIVA,
                                       PrecioLista,
                                       PIVA,
                                       Observaciones)
            Ultimo += 1

        Next

        Finally
            cnn.Close()
        End Try

        ' Once every row is filled, the grid is adjusted, each row from index 1 is recalculated,
        ' and the document totals are computed.
        AjustaGrid()

        For I = 1 To Grid.Rows.Count - 1
            Calculos(I)
        Next
        Totales()

    End Sub

    ''' <summary>
    ''' Writes one row's values into the grid by column name, marks the row's TIPO as "I", and
    ''' recalculates that row.
    ''' </summary>
    Public Sub LLenaRenglonReferenciadoWS(ByVal Renglon As Integer,
                                          ByVal Cantidad As Double,
                                       ByVal Codigo As String,
                                       ByVal Descripcion As String,
                                       ByVal Umed As String,
                                       ByVal Precio As Double,
                                       ByVal PDesc As Double,
                                       ByVal PIEPS As Double,
                                       ByVal PIVA As Double,
                                          ByVal Observaciones As String)

        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value = "I"

        ' Recalculation happens here for each filled row, and LLenaGridWS runs Calculos again over
        ' the grid before Totales.
        Calculos(Renglon)

    End Sub

    Private Sub txtFecha_Load(sender As Object, e As EventArgs) Handles txtFecha.Load

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtTC_Load(sender As Object, e As EventArgs) Handles txtTC.Load

    End Sub

    Private Sub txtTC_txtLostFocus() Handles txtTC.txtLostFocus
        ' The exchange rate is saved to Conf.ini under DATOS/TC before CambiaPrecios runs, so the
        ' stored value is updated even if that call fails.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TC", txtTC.Valor)
        CambiaPrecios(False)
    End Sub
End Class
