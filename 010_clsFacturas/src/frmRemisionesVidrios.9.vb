' Runs a delivery-note capture form: picking a document type loads that type's flags from
' DEF_DOCTOS, reprices the grid lines and, when not editing, reapplies the header, line and kit
' policies. Header fields raise Avanza events that move focus from one field to the next, ending
' at the CANTIDAD column of the grid. Each handler sets the shared Renglon and Columna fields
' before enabling tmrPosicionar. A price panel writes the chosen price back to the line held in
' RengloPrecios. PrintNordavio reloads a saved document by series and folio and draws it at fixed
' page coordinates through ImprimeTexto.
Imports clsConexiones.clsConexiones
Imports clsMensaje.clsMensaje
Imports clsInventario.clsInventario
Imports clsProcedures.clsProcedures
Imports clsCalculos.clsCalculos
Imports clsClientes.clsClientes
Imports clsDocto.clsDocto
Imports ReportesImpresiones.ReportesImpresiones
Imports clsFormasPago.clsFormasPago
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsCxC.clsCxC
Imports clsCFDI.clsCFDi
Imports clsCrypto.clsCrypto
Imports System.io
Imports clsReportesCxC.clsReportesCxC
Imports clsReportesFacturas
Imports ClassLibrary1


Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form


#Region "Declaraciones"
    ''' <summary>
    ''' Pairs a document key with its description. cboDocumento's SelectedIndex indexes Doctos
    ''' directly, so the combo's item order must match the order of that array.
    ''' </summary>
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure
    Public Structure PromoCabezas
        Dim Clave As String
        Dim Aplica As Boolean
        Dim Precio As Double
        Dim Descto As Double
        Dim PrecioOferta As Double
        Dim Acumulativa As Boolean
        Dim Sustitutiva As Boolean
        Dim Doctos() As String
    End Structure
    Private Structure PromoDesctos
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date
        Dim Cantidad As Double
        Dim Codigos() As String
        Dim Doctos() As String
        Dim Acumulados As Double
        Dim PDescto As Double
    End Structure
    Private Structure PromoKitts
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date

        Dim Contenido() As PromoKittsDetalle
        Dim Doctos() As String
        Dim Acumulados As Double
        Dim MontoReal As Double
        Dim CantidadKitts As Double

        Dim PrecioOferta As Double
        Dim HayPromocion As Boolean
    End Structure
    Private Structure PromoKittsDetalle
        Dim Codigo As String
        Dim Cantidad As Double
        Dim Precio As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim Encontrado As Boolean
    End Structure
    Private Structure PromoPrecios
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date
        Dim Cantidad As Double
        Dim ListaPrecios As Integer
        Dim Codigos() As String
        Dim Doctos() As String
        Dim Acumulados As Double
    End Structure
    Private Structure PromoParts
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date
        Dim Cantidad As Double
        Dim PrecioOferta As Double
        Dim SeAplica As String
        Dim Codigos() As String
        Dim Doctos() As String
        Dim Acumulados As Double
        Dim MontoReal As Double
        Dim PrecioPromedio As Double
        Dim HayPromocion As Boolean
        Dim PIEPS As Double
        Dim PIVA As Double
    End Structure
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
    ''' Only Derecha changes how ImprimeTexto draws; Izquierda and Centro both draw the text from
    ''' the given point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum
#End Region

    ''' <summary>
    ''' Reads the DEF_DOCTOS row for the given key and copies its flags into form-level state and
    ''' control visibility. Later steps such as CambiaPrecios rely on the price list chosen here.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        Dim Cnn As New clsConexiones.clsConexiones
        Dim CnSAE As SqlClient.SqlConnection
        Dim SQL As String
        Dim Datos As DataTable
        Dim R As DataRow
        Dim Contador As Integer


        ' An empty key leaves every flag and control as it was.
        If Concepto = "" Then Exit Sub
        Cnn = New clsConexiones.clsConexiones
        CnSAE = New SqlClient.SqlConnection
        If Cnn.Conexion(CnSAE) = False Then Exit Sub
        ' The key is embedded with its single quotes doubled, so an apostrophe in a key stays
        ' inside the SQL literal.
        SQL = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, " & _
            "CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, " & _
            "CONCEPTOCXCP,  CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, " & _
            "LISTA_PRECIOS, CAPTURA_IVA, CANCELABLE  FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        Datos = Cnn.LeerSQL(SQL, CnSAE)
        ' The connection is closed straight after the read; every later step works from the Datos
        ' table in memory.
        CnSAE.Close()
        ' With no matching row the form cannot save, and the flags from any earlier document type
        ' stay in place.
        If Datos.Rows.Count = 0 Then Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True) : btnAceptar.Enabled = False : Exit Sub

        txtUsuario.Texto = GlobalUsuario
        R = Datos.Rows(0)
        Me.Text = "[" & Concepto & "] " & R("CONCEPTO")
        txtSerie.Texto = R("SERIE")
        txtFolio.Texto = R("FOLIO")
        CapturarDesctoCabeza = R("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = R("CAPTURA_DESC_PART")
        AfectaCxC = R("AFECTA_CXC")
        ' auxAfectaCxC keeps the flag exactly as loaded from the document definition.
        auxAfectaCxC = AfectaCxC
        CapturaIVA = R("CAPTURA_IVA")
        ' ConceptoCxC is assigned only when the document affects receivables; otherwise it keeps
        ' its previous value.
        If AfectaCxC = True Then ConceptoCxC = R("CONCEPTOCXCP")
        AfectaCtoPromedio = R("COSTO_PROMEDIO")
        AfectaUltCosto = R("ULTIMO_COSTO")

        CapturaVendedor = R("CAPTURA_VENDEDOR")
        PRECIO_CABEZA = R("PRECIO_CABEZA")
        MODIFICAR_PRECIOS = R("MODIFICAR_PRECIOS")
        LISTA_PRECIOS = R("LISTA_PRECIOS")
        PrecioActual = LISTA_PRECIOS
        txtVendedor.Visible = CapturaVendedor
        lblVendedor.Visible = CapturaVendedor
        lblPrecio.Enabled = PRECIO_CABEZA
        cboPrecio.Enabled = PRECIO_CABEZA
        ' Price lists are numbered from one and combo items from zero, so a LISTA_PRECIOS of 3
        ' selects the third entry.
        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
        SePuedeCancelar = R("CANCELABLE")
        AfectaCxC = R("AFECTA_CXC")
        If AfectaCxC = True Then ConceptoCxC = R("CONCEPTOCXCP")
        lblDesctoGeneral.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza
    End Sub
    ''' <summary>
    ''' Reprices each captured line from the list whose column name is cboPrecio.Text, then
    ''' recalculates that line. Any exception ends the loop with a message, and lines already
    ''' processed keep their new price.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Dim Cnn As clsConexiones.clsConexiones
        Dim CnSAE As SqlClient.SqlConnection
        Dim Adaptador As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        Dim Codigo As String
        Dim R As DataRow
        Dim Renglones As Integer
        Dim Precio As Double

        Try

            Cnn = New clsConexiones.clsConexiones
            CnSAE = New SqlClient.SqlConnection
            If Cnn.Conexion(CnSAE) = False Then Exit Sub
            ' Rows are walked in grid order, and each one is repriced and recalculated before the
            ' next is read.
            For Renglones = 0 To Grid.Rows.Count - 1
                ' The first row with a null quantity is taken as the end of the captured lines, so
                ' no row below it is repriced.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglones).Value Is DBNull.Value Then Exit For
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglones).Value
                If Codigo Is Nothing Then Exit Sub
                ' The combo text is used as a column name, with P_IVA appended to it. Field 0 of
                ' the returned row is the price from that list.
                R = Cnn.BuscaCodigo(Codigo, cboPrecio.Text & ", P_IVA", CnSAE)
                Precio = R(0)
                Grid.Item(Grid.Columns("PRECIO").Index, Renglones).Value = Precio
                ' When requested, the general discount overwrites each line's own discount before
                ' the line is recalculated.
                If CambiarDescto = True Then Grid.Item(Grid.Columns("%DESCTO").Index, Renglones).Value = txtDescuentoGeneral.Valor
                ' Calculos must run after PRECIO and %DESCTO are written, so the line amounts come
                ' from the new values.
                Calculos(Renglones)
            Next
            CnSAE.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Closing here as well covers the path where an exception skipped the Close inside the
            ' Try.
            If CnSAE IsNot Nothing Then CnSAE.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The order of steps matters. CargaComportamiento must first select the document's price list
    ''' in cboPrecio, because CambiaPrecios reads cboPrecio.Text. CambiaPrecios(True) also pushes
    ''' the general discount onto every line.
    ''' </summary>
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        NotaActual = Concepto
        CargaComportamiento(Concepto)
        CambiaPrecios(True)
        ' Policies are recomputed only for a new document. A document opened for editing keeps its
        ' stored lines.
        If Editar = False Then PoliticaCabeza() : PoliticasPartidas() : PoliticasKitts()
        txtCliente.Enfoca()
    End Sub
    ''' <summary>
    ''' Renglon and Columna are set before the timer is enabled, so row 0's quantity cell is ready
    ''' as the target.
    ''' </summary>
    Private Sub txtVendedor_Avanza() Handles txtVendedor.Avanza
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        tmrPosicionar.Enabled = True
    End Sub
    Private Sub txtVendedor_txtLostFocus() Handles txtVendedor.txtLostFocus
        DatosVendedor()
    End Sub
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        ' The object is declared As Object, so AyudaVendedores, Ok and Clave are resolved by late
        ' binding at run time.
        Dim Clientes As Object = Tardio("clsClientes.clsVendedores")
        Clientes.AyudaVendedores()
        If Clientes.Ok Then txtVendedor.Texto = Clientes.Clave
        Clientes = Nothing
        txtVendedor.Enfoca()
    End Sub
    ''' <summary>
    ''' Focus moves to the credit days field if it is shown, then to the vendor field if it is
    ''' shown, and otherwise to the quantity of the first grid row.
    ''' </summary>
    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza
        If txtDiasCredito.Visible = True Then
            txtDiasCredito.Enfoca()
        ElseIf txtVendedor.Visible = True Then
            txtVendedor.Enfoca()
        Else
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub
    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        ' Unlike the discount handler, this one requires the vendor field to be both visible and
        ' enabled before it moves focus there.
        If txtVendedor.Visible = True And txtVendedor.Enabled = True Then
            txtVendedor.Focus()
        Else
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub
    Private Sub txtDiasCredito_txtLostFocus() Handles txtDiasCredito.txtLostFocus
        ' A blank or non-numeric entry gives Val of 0, so the text is normalized to "0" before the
        ' due date is computed from txtFecha.
        If Val(txtDiasCredito.Texto) = 0 Then txtDiasCredito.Texto = "0"
        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)
    End Sub
    Private Sub btnHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistory.Click
        Dim CxC As Object = Tardio("clsCxC.clsCxC")

        ' Movements are looked up by series and folio joined with a hyphen. For example, series A
        ' and folio 15 give "A-15".
        CxC.DetalleMovimientos(txtSerie.Texto & "-" & txtFolio.Texto)
        CxC = Nothing
    End Sub
    Private Sub btnAnalisisCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnalisisCxC.Click
        Dim CxC As Object = Tardio("clsReportesCxC.clsReportesCxC")
        CxC.DetalleAnalisis(txtCliente.Texto, txtNombreCliente.Texto)
        CxC = Nothing
    End Sub
    Private Sub btnWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWS.Click
        Cursor = Cursors.WaitCursor
        ' An empty client returns at once, but the cursor is restored first so the wait cursor
        ' does not remain.
        If txtCliente.Texto = "" Then Cursor = Cursors.Default : Exit Sub
        Dim Sinc As New clsSyncRenreRo.clsSyncRenreRo
        txtSaldo.Valor = Sinc.SaldoCliente(txtCliente.Texto)
        Sinc = Nothing
        Cursor = Cursors.Default
    End Sub
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        ' This stores the discount on entry so the lost-focus handler can tell whether it changed.
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub
    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        ' The grid is repriced only when the value actually changed, because CambiaPrecios queries
        ' the database once per line.
        If txtDescuentoGeneral.Valor = DesctoAnterior Then Exit Sub
        CambiaPrecios(True)
    End Sub
    Private Sub gridPrecios_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridPrecios.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps the grid from moving to the next row before the
            ' current row's price is read.
            e.Handled = True
            RegresaPrecio()
            tmrPosicionar.Enabled = True
        End If
    End Sub
    Private Sub gridPrecios_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.LostFocus
        ' Leaving the price list in any way closes the panel without applying a price.
        panelPrecios.Visible = False
    End Sub
    Private Sub gridPrecios_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.DoubleClick
        RegresaPrecio()

    End Sub
    ''' <summary>
    ''' Copies the price from the selected row of gridPrecios into the grid line recorded in
    ''' RengloPrecios and recalculates that line. If line discounts are captured, Renglon is left
    ''' unchanged and the cursor moves to %DESCTO in edit mode. Otherwise it moves to the quantity
    ''' of the next row.
    ''' </summary>
    Private Sub RegresaPrecio()
        Dim Precio As Double
        Precio = gridPrecios(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value
        Grid(Grid.Columns("PRECIO").Index, RengloPrecios).Value = Precio
        panelPrecios.Visible = False
        Calculos(RengloPrecios)
        Grid.Enabled = True
        Grid.Focus()
        If CapturarDesctoPartidas = True Then
            Columna = Grid.Columns("%DESCTO").Index
            IniciarEdicion = True
            tmrPosicionar.Enabled = True
        Else
            Renglon = RengloPrecios + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True
        End If
        ' Totales runs last, so the totals include the line just repriced.
        Totales()
    End Sub
    Private Sub PrintNordavio_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim fuente As New Font("Arial", 8)
        Dim Y As Double = e.MarginBounds.Top
        Dim Cantidad As Double
        Dim Renglones As Integer
        Dim Top_ As Double
        Dim Posicion As Double
        Dim Tratamiento As Integer = 110
        Dim DiffConst As Double = 12
        DiffConst = 122 - Tratamiento

        Dim Cnn As clsConexiones.clsConexiones
        Dim CnSAE As SqlClient.SqlConnection
        Dim LDetalle As DataTable
        Dim R As DataRow
        Dim SQL As String
        Dim Codigo As String
        Dim RDocto As DataTable
        Dim RDetalle As DataTable
        Dim ID As Long
        Dim Precio, Monto As Double
        Dim Descto As Double
        Dim Fecha As String

        Cnn = New clsConexiones.clsConexiones
        CnSAE = New SqlClient.SqlConnection
        RDocto = New DataTable

        Cnn.Conexion(CnSAE)

        ' The header is joined to its client through CLAVE, and the folio passes through Val. A
        ' non-numeric folio is therefore searched as 0.
        SQL = "SELECT     dbo.CLIENTES.*, dbo.REMISIONES_CAB.* " & _
                "FROM         dbo.REMISIONES_CAB INNER JOIN " & _
                " dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE " & _
                " WHERE dbo.REMISIONES_CAB.SERIE = '" & Replace(txtSerie.Texto, "'", "''") & _
                "' AND dbo.REMISIONES_CAB.FOLIO = " & Val(txtFolio.Texto)
        RDocto = Cnn.LeerSQL(SQL, CnSAE)
        ' The header's ID comes from the first matching row and selects the detail lines through
        ' IDDOCTO.
        ID = RDocto(0).Item("ID")
        RDetalle = New DataTable
        SQL = "SELECT     dbo.REMISIONES_PART.*, dbo.INVENTARIO.* " & _
                "FROM  dbo.REMISIONES_PART INNER JOIN " & _
              " dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
              "WHERE dbo.REMISIONES_PART.IDDOCTO = " & ID
        RDetalle = Cnn.LeerSQL(SQL, CnSAE)
        CnSAE.Close()

        ' The date printed is the one in the form's date field, not the one read from the stored
        ' header.
        fecha = Format(txtFecha.Fecha, "dd/MMM/yy")

        e.Graphics.DrawString(fecha, fuente, Brushes.Black, 200, 100)

        ImprimeTexto(RDocto(0).Item("SERIE") & " - " & _
                     RDocto(0).Item("FOLIO"), 540, 40, _
                     sAlineacion.Izquierda, e)
        ImprimeTexto(RDocto(0).Item("NOMBRE"), 220, 140, _
                         sAlineacion.Izquierda, e)
        ImprimeTexto(RDocto(0).Item("CALLE") & _
                                    "  " & _
                                    RDocto(0).Item("NO_EXT") & _
                                    "  " & _
                                    RDocto(0).Item("NO_INT"), 220, 160, _
                                    sAlineacion.Izquierda, e)
        ImprimeTexto(RDocto(0).Item("LOCALIDAD") & _
                                    ", " & _
                                    RDocto(0).Item("ESTADO"), 220, 180, _
                                    sAlineacion.Izquierda, e)

        ' Lines start at Y 250 and step down 16 each, with no page break. Five lines therefore
        ' occupy Y 250 to 314, and the total is always printed at the fixed Y of 600.
        Posicion = 250

        Dim Descr As String
        For Each R In RDetalle.Rows
            Cantidad = R("CANTIDAD")
            Descr = Trim(R("DESCRIPCION"))
            Precio = R("PRECIO_LISTA")
            Monto = R("TOTAL")
            ' Numbers are right-aligned inside an 80-wide box. The quantity placed at X 150
            ' therefore ends at 230, and the amount at X 550 ends at 630.
            ImprimeTexto(Format(Cantidad, "#,##0.00"), 150, Posicion, _
                     sAlineacion.Derecha, e)
            ImprimeTexto(Descr, 260, Posicion, _
                         sAlineacion.Izquierda, e)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, Posicion, _
                         sAlineacion.Derecha, e)
            ImprimeTexto(Format(Monto, "#,##0.00"), 550, Posicion, _
                         sAlineacion.Derecha, e)

            Posicion += 16

        Next

        ImprimeTexto(Format(RDocto(0).Item("TOTAL"), "#,##0.00"), 550, 600, _
                     sAlineacion.Derecha, e)

    End Sub
    ''' <summary>
    ''' For Derecha, the text is drawn into an 80-wide box one font-height tall, aligned far both
    ''' across and down, so it ends at X plus 80. Every other alignment draws from the point X, Y.
    ''' The font and format are created and disposed on each call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, _
                             ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Fuente As New Font("Arial", 8)
        Dim sf As StringFormat
        sf = New StringFormat
        If Alineación = sAlineacion.Derecha Then
            sf.Alignment = StringAlignment.Far
            sf.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, New Rectangle(X, Y, 80, Fuente.Height), sf)

        Else
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, X, Y)
        End If
        sf.Dispose()
        Fuente.Dispose()
    End Sub
    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub btnExtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtras.Click
        Dim Demas As New frmExtras
        Demas.Serie = txtSerie.Texto
        Demas.Folio = txtFolio.Texto
        ' The extras form receives the document's ID together with its series, folio and the type
        ' "REM". It opens without blocking this form.
        Demas.IDDocto = ID
        Demas.Tipo = "REM"
        Demas.Show()
    End Sub
    Private Sub frmRemisiones_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The state of the IVA checkbox is saved to Conf.ini under DATOS/MOSTRARIVA every time the
        ' form closes.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MOSTRARIVA", chkIVA.Checked)
    End Sub

    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        ' Quantity, IVA and price get typed columns with a default of 0, while code and
        ' description stay as plain columns.
        Dim Tablita As New DataTable
        Tablita.Columns.Add(New DataColumn("CODIGO"))
        Tablita.Columns.Add(New DataColumn("DESCRIPCION"))
        Dim Cant As DataColumn = New DataColumn("CANTIDAD")
        Cant.DataType = Type.GetType("System.Double")
        Cant.DefaultValue = 0
        Tablita.Columns.Add(Cant)
        Dim PIVA As DataColumn = New DataColumn("P_IVA")
        PIVA.DataType = Type.GetType("System.Int32")
        PIVA.DefaultValue = 0
        Tablita.Columns.Add(PIVA)
        Dim Precio As DataColumn = New DataColumn("COSTO_PRECIO")
        Precio.DataType = Type.GetType("System.Double")
        Precio.DefaultValue = 0
        Tablita.Columns.Add(Precio)
        ' Unlike CambiaPrecios, this loop copies every grid row, including rows after the first
        ' blank quantity.
        For Renglones As Integer = 0 To Grid.Rows.Count - 1
            Dim R As DataRow = Tablita.NewRow()
            R("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, Renglones).Value
            R("DESCRIPCION") = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglones).Value
            R("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglones).Value
            R("P_IVA") = Grid.Item(Grid.Columns("%IVA").Index, Renglones).Value
            R("COSTO_PRECIO") = Grid.Item(Grid.Columns("PRECIO").Index, Renglones).Value
            Tablita.Rows.Add(R)
        Next

        Dim Exportar As New clsExportar

        Exportar.Exportar2(Tablita)
        Exportar = Nothing
    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click


    End Sub

    Private Sub txtCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub txtVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

    End Sub

    Private Sub txtDiasCredito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiasCredito.Load

    End Sub


End Class
