' Loads a quotation from an XML file into locked header controls and a grid built from a formatted
' DataTable. It also switches that grid into edit mode, appends order lines fetched as JSON
' through a late-bound service, copies the grid to a new Excel workbook, and prints one quotation
' page from database rows. The grid is the shared state: Importar creates its columns, LLenaGridWS
' and LLenaRenglonReferenciadoWS write cells by column name, and ExportaExcel reads cells by
' index. The fill methods expect the grid to already have columns named like the ones Importar
' creates, such as CANTIDAD and TIPO. Printing reads the header and lines from the database by
' serie and folio, not from the grid.
Imports clsFacturas.wsPedidosOff
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Partial Public Class frmCotizaciones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects the XML to produce at least two tables: table 0 holds the header, whose first row is
    ''' the only one used, and table 1 holds the lines; fewer tables or an empty header table
    ''' throws.
    ''' </summary>
    Private Sub Importar(Archivo As String)
        CancelButton = btnCerrar
        txtFolio.Enabled = False
        txtTotal.Enabled = False

        ' ReadXml infers the schema from the file, so element names must match the column names
        ' read below; a missing one makes the indexer throw.
        Dim DS As DataSet = New DataSet
        DS.ReadXml(Archivo)
        Dim dtDoctos = DS.Tables(0)
        Dim dtPartidas = DS.Tables(1)
        Dim dRen As DataRow = dtDoctos(0)
        Dim dRen2 As DataRow
        txtSerie.Texto = Serie

        Dim Precios As New DataTable
        cboDocumento.SelectedIndex = 0

        cboDocumento.Enabled = False
        Concepto = dRen("DOCUMENTO")

        cboPrecio.Items.Clear()
        ' The price combo is reduced to one entry built from the list number, e.g. LISTA_PRECIOS 2
        ' gives "PRECIO2", and is then locked.
        cboPrecio.Items.Add("PRECIO" & dRen("LISTA_PRECIOS"))
        cboPrecio.SelectedIndex = 0
        cboPrecio.Enabled = False

        ' A status of "C" shows the cancelled label and disables the cancel button.
        If dRen("STATUS") = "C" Then
            lblCancelado.Visible = True
            btnCancelar.Enabled = False
        End If

        With dRen
            ID = .Item("ID")
            txtFecha.Fecha = .Item("FECHA")
            txtFecha.Enabled = False
            txtCliente.Texto = .Item("CLIENTE")
            txtCliente.Enabled = False

            Dim cCte As clsProcedures.clsProcedures = New clsProcedures.clsProcedures
            Dim dRenCte As DataRow
            ' The customer name comes from a lookup by code, not from the file, so the returned
            ' row must carry a NOMBRE column.
            dRenCte = cCte.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
            txtNombreCliente.Texto = dRenCte("NOMBRE")
            cCte = Nothing

            txtUsuario.Texto = .Item("USUARIO")
            txtFolio.Texto = .Item("FOLIO")
            txtSubTotal.Valor = .Item("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = .Item("DESCUENTO_MONTO")
            txtIVA.Valor = .Item("IVA")
            txtIEPS.Valor = .Item("IEPS")
            txtTotal.Valor = .Item("TOTAL")
            txtObservaciones.Text = .Item("OBSERVACIONES")
            txtObservaciones.Enabled = False
            txtUsuario.Texto = .Item("USUARIO")
        End With


        ' Columns.Add with only a name creates String columns, so every value copied below is
        ' stored as text; RENGLON and SUB_DESC are not filled here and stay empty for each line.
        Dim dtFormat As New DataTable
        With dtFormat
            .Columns.Add("RENGLON")
            .Columns.Add("UMED")
            .Columns.Add("CANTIDAD")
            .Columns.Add("CODIGO")
            .Columns.Add("DESCRIPCION")
            .Columns.Add("PRECIO")
            .Columns.Add("%DESCTO")
            .Columns.Add("PRECIO_DESC")
            .Columns.Add("%IEPS")
            .Columns.Add("%IVA")
            .Columns.Add("SUBTOTAL")
            .Columns.Add("DESCUENTO")
            .Columns.Add("SUB_DESC")
            .Columns.Add("IEPS")
            .Columns.Add("IVA")
            .Columns.Add("TOTAL")
            .Columns.Add("TIPO")
        End With
        ' dRen is reused for the lines, so every header value has to be read before this loop
        ' replaces it.
        For Each dRen In dtPartidas.Rows

            dRen2 = dtFormat.NewRow

            dRen2("UMED") = dRen("UMEDIDA")
            dRen2("CANTIDAD") = dRen("CANTIDAD")
            dRen2("CODIGO") = dRen("CODIGO")
            dRen2("DESCRIPCION") = dRen("DESCRIPCION")
            dRen2("PRECIO") = dRen("PRECIO_LISTA")
            dRen2("%DESCTO") = dRen("DESCUENTO_PORC")
            dRen2("PRECIO_DESC") = dRen("PRECIO_CON_DESC")
            dRen2("%IEPS") = dRen("IEPS_PORC")
            dRen2("%IVA") = dRen("IVA_PORC")
            dRen2("SUBTOTAL") = dRen("SUBTOTAL_ANTES_DESC")
            dRen2("DESCUENTO") = dRen("DESCUENTO")
            dRen2("IEPS") = dRen("IEPS")
            dRen2("IVA") = dRen("IVA")
            dRen2("TOTAL") = dRen("TOTAL")
            dRen2("TIPO") = dRen("TIPO")

            dtFormat.Rows.Add(dRen2)

        Next

        ' Detaching the source and clearing the columns makes the grid regenerate its columns from
        ' dtFormat, so later lookups such as Grid.Columns("CANTIDAD") find these names;
        ' EditProgrammatically keeps the loaded document read-only.
        With Grid
            .DataSource = Nothing
            .Columns.Clear()
            .DataSource = dtFormat
            .Refresh()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        btnCancelar.Visible = Cancelar
        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With

        Mensaje.Mensaje("Documento modelo cargado con éxito.", "", True, False, True)

    End Sub


    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        ExportaExcel()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable, then writes it cell by cell to a new workbook, with
    ''' headers in row 1 and data from row 2.
    ''' </summary>
    Private Sub ExportaExcel()

        Dim Tabla As New DataSet
        Tabla.Tables.Add()

        For i = 0 To Grid.ColumnCount - 1
            ' Columns are named by header text, so two grid columns with the same header would
            ' make Add throw.
            Tabla.Tables(0).Columns.Add(Grid.Columns(i).HeaderText)
        Next

        For i = 0 To Grid.RowCount - 1
            Dim nRenglon As DataRow

            nRenglon = Tabla.Tables(0).NewRow
            For x = 0 To Grid.Columns.Count - 1
                nRenglon(x) = Grid.Rows(i).Cells(x).Value
            Next
            Tabla.Tables(0).Rows.Add(nRenglon)
        Next

        Dim oExcel As Microsoft.Office.Interop.Excel.Application
        Dim oBook As Microsoft.Office.Interop.Excel.Workbook
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet

        oExcel = New Microsoft.Office.Interop.Excel.Application
        ' ''Crea el libro de trabajo.
        oBook = oExcel.Workbooks.Add
        ' ''Obtiene una referencia a la primeca hoja de cálculo del libro.
        oSheet = oBook.ActiveSheet
        ' ''Le asigna un nombre
        oSheet.Name = "Hoja1"
        ' ''Recorremos todas las filas, y por cada fila todas las columnas
        ' ''and vamos escribiendo.
        Dim dtAsiento As DataTable = Tabla.Tables(0)
        Dim col As Integer = 0
        Dim Fila As Integer = 0
        For Each column As DataColumn In dtAsiento.Columns
            col = col + 1
            oExcel.Cells(1, col) = column.ColumnName
            ' CODIGO columns are set to text format "@" before values are written, so codes such
            ' as 00123 keep their leading zeros instead of becoming numbers.
            If column.ColumnName = "CODIGO" Or column.ColumnName = "CODIGO2" Then
                Dim ColumnaLetra As String = DameColumna(col)

                oExcel.Columns(ColumnaLetra + ":" + ColumnaLetra).Select()
                oExcel.Selection.NumberFormat = "@"

            End If
        Next

        For Each row As DataRow In dtAsiento.Rows
            Fila = Fila + 1
            col = 0
            For Each column As DataColumn In dtAsiento.Columns
                col = col + 1
                ' Fila + 1 skips the header row, e.g. the first data row lands in Excel row 2.
                oExcel.Cells(Fila + 1, col) = row(column.ColumnName)
            Next
        Next

        oSheet.Columns.AutoFit()
        Dim Excel8 As Boolean = False
        Try

        Catch ex As Exception
            Excel8 = False
        End Try
        ' The workbook is left open and unsaved for the user.
        oExcel.Visible = True

    End Sub

    ''' <summary>
    ''' Maps 1 through 26 to letters A to Z, e.g. 3 gives "C"; any other number falls through the
    ''' Select and the function returns Nothing.
    ''' </summary>
    Private Function DameColumna(Columna As Integer) As String

        Select Case Columna
            Case 1
                Return "A"
            Case 2
                Return "B"
            Case 3
                Return "C"
            Case 4
                Return "D"
            Case 5
                Return "E"
            Case 6
                Return "F"
            Case 7
                Return "G"
            Case 8
                Return "H"
            Case 9
                Return "I"
            Case 10
                Return "J"
            Case 11
                Return "K"
            Case 12
                Return "L"
            Case 13
                Return "M"
            Case 14
                Return "N"
            Case 15
                Return "O"
            Case 16
                Return "P"
            Case 17
                Return "Q"
            Case 18
                Return "R"
            Case 19
                Return "S"
            Case 20
                Return "T"
            Case 21
                Return "U"
            Case 22
                Return "V"
            Case 23
                Return "W"
            Case 24
                Return "X"
            Case 25
                Return "Y"
            Case 26
                Return "Z"

        End Select


    End Function

    ''' <summary>
    ''' Switches the grid from read-only to editable, records in CuantosRows how many rows existed
    ''' before editing, and reopens the price list and customer code.
    ''' </summary>
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Editando = True
        PV = True
        CuantosRows = Grid.Rows.Count
        With Grid
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        End With
        ' Only for customer code MOSTR does the name box become editable.
        If txtCliente.Texto = "MOSTR" Then
            txtNombreCliente.Enabled = True
        End If
        CargarConf()
        btnAceptar.Enabled = True
        btnImprimir.Enabled = False
        btnEditar.Enabled = False


        cboPrecio.Enabled = True

        txtCliente.Enabled = True
        btnActualizar.Visible = True
        IniciarEdicion = True

        ' Columna and Renglon are set before tmrPosicionar is enabled; with AllowUserToAddRows on,
        ' Rows.Count - 1 is the blank new row, e.g. 5 lines plus the new row gives 5.
        Columna = Grid.Columns("CANTIDAD").Index
        Renglon = Grid.Rows.Count - 1
        tmrPosicionar.Enabled = True

    End Sub

    Private Sub btnActualizar_Click(sender As Object, e As EventArgs) Handles btnActualizar.Click
        CambiaPrecios(False)
    End Sub

    Private Sub tmrMostr_Tick(sender As Object, e As EventArgs) Handles tmrMostr.Tick
        ' The timer disables itself first, so each enable produces one tick.
        tmrMostr.Enabled = False

        txtNombreCliente.Enfoca()

    End Sub

    ''' <summary>
    ''' Focus moves to the general discount box if it is visible, otherwise to the vendor box if it
    ''' is visible and enabled, otherwise to the CANTIDAD cell of row 0 through the positioning
    ''' timer.
    ''' </summary>
    Private Sub txtNombreCliente_Avanza() Handles txtNombreCliente.Avanza

        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else

            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index

            Grid.Focus()

            tmrPosicionar.Enabled = True
        End If

    End Sub

    Private Sub imgSync_Click(sender As Object, e As EventArgs) Handles imgSync.Click
        ' Works only while the document can be accepted, and needs EMPRESA under [DATOS] in
        ' Conf.ini; an empty value stops here.
        If Not btnAceptar.Enabled Then Exit Sub


        IDP = 0
        Dim Mysql As String
        Dim Empresa As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        If Empresa = "" Then Exit Sub
        Dim ObjFrm As Object
        ObjFrm = Tardio("clsPOS.frmBajaPedido")
        ObjFrm.ShowDialog()

        ' Only a dialog closed with Ok set supplies the order ID, and its reference and
        ' observations are joined with "/" into the observations box.
        If ObjFrm.Ok Then
            IDP = ObjFrm.ID
            txtObservaciones.Text = ObjFrm.Referencia & "/" & ObjFrm.Observaciones
            Dim Datos As String

            ' The table name is prefixed with the company, e.g. EMPRESA "X" gives
            ' X_DETALLE_PEDIDOS; ORDER BY ID keeps the order's line sequence.
            Mysql = "SELECT CODIGO, CANTIDAD, PRECIO " & _
                    " FROM " & Empresa & "_DETALLE_PEDIDOS WHERE IDPEDIDO= " _
                        & IDP & " ORDER BY ID"


            Dim WS As Object
            WS = Tardio("clsPOS.ws.wsPedidosOff")
            Datos = WS.LeerSQL(Mysql)

            Dim Ds As DataSet
            ' The service returns JSON text; its first table must have CODIGO, CANTIDAD and PRECIO
            ' columns for LLenaGridWS.
            Ds = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataSet)(Datos)

            Dim tabla As DataTable = Ds.Tables(0)

            LLenaGridWS(tabla)


            ObjFrm = Nothing
            ' After the lines are imported, the grid and price list are locked so they stay as
            ' received, then the customer data is loaded and focus goes to Accept.
            Grid.Enabled = False
            cboPrecio.Enabled = False
            DatosCliente()
            btnAceptar.Focus()

        Else

        End If

    End Sub
    ''' <summary>
    ''' For each fetched line, looks up description, P_IVA and unit in INVENTARIO and writes one
    ''' grid row; a code not found in inventory gets an empty description and unit and a zero rate.
    ''' </summary>
    Private Sub LLenaGridWS(tabla As DataTable)
        Dim Codigo As String
        Dim Cantidad As Double
        Dim Descripcion As String
        Dim Proveedor, CodigoProv As Double
        Dim UMed As String
        Dim Existencia As Double
        Dim precio As Double
        Dim Observaciones As String

        ' When the grid has its new row, Add(n) inserts before it, e.g. 3 lines plus new row
        ' (Count 4) and 2 fetched lines write rows 3 and 4 while the new row moves to 5.
        Dim Renglon As Integer = Grid.Rows.Count - 1
        Grid.Rows.Add(tabla.Rows.Count)
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnSQL As New SqlConnection
        cnn.Conexion(cnnSQL)

        Try
        For r As Integer = 0 To tabla.Rows.Count - 1
            ' Doubling single quotes keeps a code that contains ' inside the SQL string literal.
            Dim dtArt As DataTable = cnn.LeerSQL("SELECT DESCRIPCION, P_IVA, UMEDIDA FROM INVENTARIO WHERE CODIGO='" _
                                                 & Replace(CStr(tabla(r).Item("CODIGO")), "'", "''") & "'", cnnSQL)
            Codigo = tabla(r).Item("CODIGO")
            Cantidad = tabla(r).Item("CANTIDAD")
            precio = tabla(r).Item("PRECIO")
            Proveedor = 0
            Existencia = 0
            If dtArt IsNot Nothing AndAlso dtArt.Rows.Count > 0 Then
                Descripcion = dtArt(0).Item("DESCRIPCION")
                CodigoProv = dtArt(0).Item("P_IVA")
                UMed = dtArt(0).Item("UMEDIDA")
            Else
                Descripcion = ""
                CodigoProv = 0
                UMed = ""
            End If
            ' By position, Proveedor (0) goes to PDesc, Existencia (0) to PIEPS and CodigoProv,
            ' the P_IVA value, to PIVA.
            LLenaRenglonReferenciadoWS(Renglon, Cantidad, Codigo,
                                    Descripcion, UMed, precio, Proveedor, Existencia, CodigoProv, Observaciones)
            Renglon += 1
        Next
        Finally
            ' The Finally closes the connection even when a lookup throws partway through.
            cnnSQL.Close()
        End Try

        ' After all rows are written, Calculos runs for indexes 1 through Rows.Count - 1 and
        ' Totales runs once.
        AjustaGrid()

        For r = 1 To Grid.Rows.Count - 1
            Calculos(r)
        Next

        Totales()

    End Sub
    ''' <summary>
    ''' Agrega una partida en la posición que se le indique
    ''' </summary>
    ''' <param name="Renglon">Número del renglón en el que se agregótd</param>
    ''' <param name="Cantidad">Cantidad</param>
    ''' <param name="Descripcion">Descripcion-concepto</param>
    ''' <param name="Umed">Unidad de medida</param>
    ''' <param name="PDesc">Porcentaje de descuento</param>
    ''' <param name="PIEPS">Porcentaje de I.E.P.S.</param>
    ''' <param name="PIVA">Porcentaje de I.V.A.</param>
    Public Sub LLenaRenglonReferenciadoWS(Renglon As Integer, Cantidad As Double, Codigo As String, _
          Descripcion As String, Umed As String, Precio As Double, PDesc As Double, _
            PIEPS As Double, PIVA As Double, Observaciones As String)
        ' Cells are addressed by column name, so the column order in the grid does not matter.
        Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS

        Grid(Grid.Columns("%IVA").Index, Renglon).Value = PIVA

        ' Every row filled this way is marked with TIPO "I" before its amounts are computed.
        Grid(Grid.Columns("TIPO").Index, Renglon).Value = "I"
        Calculos(Renglon)

    End Sub

    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure

    ''' <summary>
    ''' Only Derecha changes how ImprimeTexto draws; Izquierda and Centro both draw from the given
    ''' point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure

    ''' <summary>
    ''' Draws a single quotation page at fixed coordinates; HasMorePages is never set, so printing
    ''' ends after this page.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim LE As New Font("Arial", 8)
        Dim Y As Double = e.MarginBounds.Top
        Dim X As Integer
        Dim EspacioLibInicio As Double = 0
        Dim CantidadEtiquetas As Integer = 12
        Dim EtiquetasTotales As Integer = 12
        Dim EstasEtiquetas As Integer = 12

        Dim NumRenglones As Integer
        Dim Renglonesimpresos As Integer
        Dim sResumen As String
        Dim CambiaColumna As Boolean = False
        Dim EtiquetasPorLoteSimple As Integer = 100

        Dim Nombre As String

        Dim FillWidth As Integer = EtiquetasPorLoteSimple

        ' With 100 labels per lot this gives 122 - 100 = 22.
        NumRenglones = 122 - (EtiquetasPorLoteSimple) 'Porque es #renglones por hoja-el numero de etiquetas por lote
        Modificar(False)

        Dim C As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim cnnSQL As New SqlConnection
        Dim Mysql As String
        Dim dtFactura As New DataTable
        Dim dtPartidas As DataTable
        Dim dRen As DataRow
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Importe As Double
        Dim Sucursal As String
        Dim Extension As String
        Dim IDDOCTO As Long
        Dim Fecha As String

        C.Conexion(cnnSQL)

        Mysql = "SELECT     dbo.CLIENTES.*, dbo.COTIZACIONES_CAB.* " & _
                "FROM         dbo.COTIZACIONES_CAB INNER JOIN  dbo.CLIENTES ON dbo.COTIZACIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE  " & _
                "WHERE dbo.COTIZACIONES_CAB.SERIE = @SERIE " & _
                        "AND dbo.COTIZACIONES_CAB.FOLIO = @FOLIO"

        ' Serie and folio are passed as parameters; the first matching header row supplies the ID
        ' used to read the lines.
        Using cmdFactura As New SqlCommand(Mysql, cnnSQL)
            cmdFactura.Parameters.AddWithValue("@SERIE", txtSerie.Texto)
            cmdFactura.Parameters.AddWithValue("@FOLIO", txtFolio.Texto)
            Using daFactura As New SqlDataAdapter(cmdFactura)
                daFactura.Fill(dtFactura)
            End Using
        End Using
        ' If no header matches the serie and folio, dtFactura(0) throws.
        With dtFactura(0)
            IDDOCTO = .Item("ID")

        End With

        dtPartidas = New DataTable
        Mysql = "SELECT     dbo.COTIZACIONES_PART.*, dbo.INVENTARIO.* " & _
                "FROM  dbo.COTIZACIONES_PART INNER JOIN  dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                "WHERE dbo.COTIZACIONES_PART.IDDOCTO = " & IDDOCTO.ToString
        dtPartidas = C.LeerSQL(Mysql, cnnSQL)

        ' The connection is closed before drawing, since all data is already in the two tables.
        cnnSQL.Close()



        ' "MMM" gives the abbreviated month name in the current culture.
        Fecha = Format(txtFecha.Fecha, "dd/MMM/yy")
        e.Graphics.DrawString(Fecha, LE, Brushes.Black, 200, 100)

        ImprimeTexto(dtFactura(0)("NOMBRE"), 220, 120, sAlineacion.Izquierda, e)
        ImprimeTexto(dtFactura(0)("CALLE") & "  " & dtFactura(0)("NO_EXT") & "  " & dtFactura(0)("NO_INT"), 220, 140, sAlineacion.Izquierda, e)
        ImprimeTexto(dtFactura(0)("LOCALIDAD") & ", " & dtFactura(0)("ESTADO"), 220, 160, sAlineacion.Izquierda, e)

        Dim YF As Double = 180
        For Each dRen In dtPartidas.Rows
            Cantidad = dRen("CANTIDAD")
            Descripcion = Trim(dRen("DESCRIPCION"))
            Precio = dRen("PRECIO_LISTA")
            Importe = dRen("TOTAL")

            ' Right-aligned values end at X + 80, e.g. the quantity at 150 ends at 230.
            ImprimeTexto(Format(Cantidad, "#,##0.00"), 150, YF, sAlineacion.Derecha, e)
            ImprimeTexto(Descripcion, 260, YF, sAlineacion.Izquierda, e)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, YF, sAlineacion.Derecha, e)
            ImprimeTexto(Format(Importe, "#,##0.00"), 550, YF, sAlineacion.Derecha, e)

            ' Each line drops 16 units, e.g. the third line is drawn at 180 + 32 = 212.
            YF = YF + 16

        Next
        'imirmir total


        ImprimeTexto(Format(dtFactura(0)("TOTAL"), "#,##0.00"), 550, 800, sAlineacion.Derecha, e)
        ImprimeTexto(Format(dtFactura(0)("FECHA"), "dd/MMM/yy"), 150, 8000, sAlineacion.Derecha, e)

    End Sub

    Private Sub ImprimeTexto(Texto As String, X As Integer, Y As Integer, _
                             Alineación As sAlineacion, e As System.Drawing.Printing.PrintPageEventArgs, _
                             Optional ByVal Tamaño As Integer = 8)

        ' A new font is created per call and disposed by Using.
        Using LE As New Font("Arial", Tamaño)
        Using Formato As New StringFormat(StringFormatFlags.NoClip)

        ' Right alignment draws in an 80-wide box one font-height tall, aligned to its right and
        ' bottom edges; NoClip lets longer text extend past the box instead of being cut.
        If Alineación = sAlineacion.Derecha Then
            Formato.Alignment = StringAlignment.Far
            Formato.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, LE, Brushes.Black, New Rectangle(X, Y, 80, LE.Height), Formato)
        Else
            e.Graphics.DrawString(Texto, LE, Brushes.Black, X, Y)
        End If
        End Using
        End Using
    End Sub

End Class
