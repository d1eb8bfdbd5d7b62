' Fills and maintains the invoice grid of a Windows Forms invoice screen, loads a saved model
' document from an XML file into a read-only view, exports the grid rows, and splits a ticket's
' bonus amounts between the 0% and 16% VAT rates. LLenaRenglon and CambiaPrecios fill grid rows
' from product lookups and pass each changed row to Calculos for its totals. Column widths
' round-trip through FACTURA.ini: resizing a column writes its width, and AjustaGrid reads the
' widths back along with the decimal format from Conf.ini. Several buttons open other modules as
' late-bound objects and pass them the current series-folio, client or totals. BonificaTicket
' relies on TotalTicket, and both choose their tables from the shared TIPOCAJA value.
Imports clsConexiones.clsConexiones
Imports clsProcedures.clsProcedures
Imports clsFactura.clsFactura
Imports System.Data.SqlClient
Imports ReportesImpresion.ReportesVarios
Imports clsMinv.clsMinv
Imports AyudaProductos
Imports ReportesImpresion
Imports AyudaClientes
Imports System.IO

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the bonus concepts recorded for a ticket as negative amounts split by VAT rate. ID
    ''' is the sale. In VENTAS mode the matching payment header is looked up first, and bonuses are
    ''' searched under its ID. When no payment references the sale, zero for both rates is returned
    ''' at once. Each bonus is first scaled to the share of the ticket total that falls under rates
    ''' 0 and 16, then split in proportion to those two rates.
    ''' </summary>
    Private Function BonificaTicket(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As T016
        ' Si es ventas usamos campo referencia
        Dim Ant As T016
        Ant.Tasa0 = 0
        Ant.Tasa16 = 0
        Dim IDPago As Long
        If TIPOCAJA = "VENTAS" Then
            Dim dtr As DataTable = New DataTable
            ' Matches a REFERENCIA that lists the ID among its comma-separated IDs; only the first
            ' row returned is used.
            dtr = frmFacturaRemisiones.LeerSQLParametros("SELECT ID FROM CABEZAS_PAGOS WHERE ',' + REFERENCIA + ',' LIKE @P0", cnx, "%," & ID & ",%")
            If dtr.Rows.Count = 0 Then
                Return Ant
            End If
            ' Only the first matching payment is taken when several REFERENCIA lists contain the
            ' ID.
            IDPago = dtr(0)("ID")
        Else
            IDPago = ID
        End If
        'Desglosamos Activos y Pasivos por tasas
        Dim TablaNombre As String
        ' PARTIDAS_PAGOS holds the lines only in COBROS mode. Both table choices are filtered by
        ' the sale ID, not by IDPago.
        If TIPOCAJA = "COBROS" Then
            TablaNombre = "PARTIDAS_PAGOS"
        Else
            TablaNombre = "PARTIDAS"
        End If
        Ant.Tasa0 = 0
        Ant.Tasa16 = 0
        Dim dtr22 As New DataTable
        Dim CNCobro As String
        ' The BONIFICACIONES setting from Conf.ini is placed whole between single quotes as the
        ' CONCEPTO IN list, so it names the concepts counted as bonuses.
        CNCobro = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        ' Grouping on every selected column merges bonus rows that repeat the same amount, date
        ' and concept, so such duplicates count once.
        Dim Sql As String = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA " &
                            " FROM dbo.INGRESOS_EGRESOS " &
                            " GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA  " &
                            " HAVING CONCEPTO IN ('" & CNCobro & "') AND IDVENTA= " & IDPago
        dtr22 = cls.LeerSQL(Sql, cnx)
        If dtr22.Rows.Count > 0 Then
            Dim dtr As DataRow
            Dim Sql2 As String
            Dim dtrs As New DataTable
            Dim Tasa0, Tasa16, TotalTicketTasa, TotalDelTicket As Double
            Dim Importe As Double
            For Each dtr In dtr22.Rows
                Tasa0 = 0
                Tasa16 = 0
                'Encuentra los porcentajes de cada Tasa en el Pedido
                Sql2 = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL " &
                        " FROM " & TablaNombre & " WHERE IDVENTA = " & ID & " GROUP BY IVA_PORC"
                ' The same per-rate query runs again for each bonus row. Rates other than 0 and 16
                ' are read but ignored below.
                dtrs = cls.LeerSQL(Sql2, cnx)
                For Each dtr2 As DataRow In dtrs.Rows
                    If dtr2("IVA_PORC") = 0 Then
                        Tasa0 = dtr2("TOTAL")
                    ElseIf dtr2("IVA_PORC") = 16 Then
                        Tasa16 = dtr2("TOTAL")
                    End If
                Next
                TotalTicketTasa = Tasa0 + Tasa16
                ' A sale with no lines at 0% or 16% adds nothing, and this check also prevents a
                ' division by zero.
                If TotalTicketTasa = 0 Then Continue For
                ' Example: 300 at 0% and 700 at 16% give TotalTicketTasa 1000, so Tasa0 becomes 30
                ' and Tasa16 becomes 70, as percentages.
                Tasa0 = Tasa0 * 100 / TotalTicketTasa
                Tasa16 = Tasa16 * 100 / TotalTicketTasa

                Importe = dtr("IMPORTE")
                TotalDelTicket = TotalTicket(IDPago, cls, cnx)
                ' The bonus is reduced to the part of the ticket covered by the two rates: a bonus
                ' of 50 on a ticket whose header total is 1250 gives 1000 * 50 / 1250 = 40.
                Importe = TotalTicketTasa * Importe / TotalDelTicket

                ' Continuing the example, 40 splits into 12 at 0% and 28 at 16%, and these are
                ' summed over all bonus rows.
                Ant.Tasa0 += Importe * Tasa0 / 100
                Ant.Tasa16 += Importe * Tasa16 / 100
            Next
        End If
        ' The sign is flipped so callers receive reductions; the example returns -12 and -28.
        Ant.Tasa0 *= -1
        Ant.Tasa16 *= -1

        Return Ant
    End Function

    ''' <summary>
    ''' Reads a ticket's header Total from CABEZAS_PAGOS in VENTAS mode, which matches the payment
    ''' ID that BonificaTicket passes, and from CABEZAS otherwise. An ID with no header row leaves
    ''' an empty table, and indexing its first row then throws.
    ''' </summary>
    Private Function TotalTicket(ByVal IDTicket As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As Double
        Dim dtr As DataTable
        Dim Tabla As String
        If TIPOCAJA = "VENTAS" Then
            Tabla = "CABEZAS_PAGOS"
        Else
            Tabla = "CABEZAS"
        End If
        dtr = cls.LeerSQL("Select Total from " & Tabla & " WHERE ID= " & IDTicket, cnx)
        TotalTicket = dtr(0)(0)
    End Function

    ''' <summary>
    ''' Fills one grid row from the product whose code is in its CODIGO cell, then recalculates the
    ''' row through Calculos. The column named by cboPrecio.Text is fetched with the product data,
    ''' so the combo text must be a column name the lookup accepts. When BuscaPrecio is False, the
    ''' price already in the row is kept. A failed connection leaves the row unchanged and shows no
    ''' message.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaPrecio As Boolean)
        Dim Linea As String
        Linea = Grid(Grid.Columns("CODIGO").Index, Renglon).Value
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        If Not cls.Conexion(cnx) Then
            Exit Sub
        End If
        Dim dtr As DataRow
        dtr = cls.BuscaCodigo(Linea, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, " & cboPrecio.Text, cnx)
        ' The connection is closed before the row is read, because the returned DataRow already
        ' holds the fetched values.
        cnx.Close()
        ' A DBNull first column marks an unknown code. The description is cleared, and the other
        ' cells keep their previous values.
        If dtr(0) Is DBNull.Value Then
            MsgBox("Código desconocido")
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Exit Sub
        End If
        Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = dtr("DESCRIPCION")
        Grid(Grid.Columns("%IVA").Index, Renglon).Value = dtr("P_IVA")
        Grid(Grid.Columns("%IEPS").Index, Renglon).Value = dtr("P_IEPS")
        Grid(Grid.Columns("TIPO").Index, Renglon).Value = "I"
        If BuscaPrecio Then
            Grid(Grid.Columns("PRECIO").Index, Renglon).Value = dtr(cboPrecio.Text)
        End If
        Grid(Grid.Columns("UMED").Index, Renglon).Value = dtr("UMEDIDA").ToString
        Calculos(Renglon)
    End Sub

    ''' <summary>
    ''' Each width change is saved under the column's name in FACTURA.ini, and AjustaGrid reads it
    ''' back the next time it runs.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\FACTURA.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    ''' <summary>
    ''' Applies saved widths, number formats and column visibility to the grid.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim antes As Integer = 0
        Dim colName As String
        Dim Tam As Integer
        For i = antes To Grid.Columns.Count - 1
            colName = Grid.Columns(i).Name
            ' A missing key returns -1, which leaves the designer width in place.
            Tam = Val(ObtenerDatosIni(AppPath() & "\FACTURA.ini", "DATOS", colName, "-1"))
            If Not Tam = -1 Then Grid.Columns(i).Width = Tam
        Next
        Dim Sql As String
        Dim Decimales As Integer
        ' Only 2, 3 or 4 decimals are honoured. Any other value falls back to two, including a
        ' non-numeric one that Val turns into 0.
        Decimales = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        If Decimales = 2 Then
            Sql = "#,##0.00"
        ElseIf Decimales = 3 Then
            Sql = "#,##0.000"
        ElseIf Decimales = 4 Then
            Sql = "#,##0.0000"
        Else
            Sql = "#,##0.00"
        End If

        With Grid
            .Columns("PRECIO").DefaultCellStyle.Format = Sql
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("PREC_DESC").DefaultCellStyle.Format = Sql
            .Columns("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUB_DESC").DefaultCellStyle.Format = Sql
            .Columns("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUBTOTAL").DefaultCellStyle.Format = Sql
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCUENTO").DefaultCellStyle.Format = Sql
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IVA").DefaultCellStyle.Format = Sql
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS").DefaultCellStyle.Format = Sql
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = Sql
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Programmatic sort mode stops a header click from reordering the rows by itself.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
            .Columns("SUBTOTAL").Visible = False
            .Columns("SUB_DESC").Visible = False
            .Columns("PREC_DESC").Visible = False
            .Columns("DESCUENTO").Visible = False
            .Columns("IVA").Visible = False
            .Columns("IEPS").Visible = False
            If ExisteColumna("PRECIO_LISTA") Then .Columns("PRECIO_LISTA").Visible = False
            If VariosDescuentos Then
                ' Only %DESCTO2 is checked, and %DESCTO3 is treated as present whenever %DESCTO2
                ' is.
                If ExisteColumna("%DESCTO2") Then
                    .Columns("%DESCTO2").Visible = True
                    .Columns("%DESCTO3").Visible = True
                End If
            End If
            ' TIPO serves as the check for the whole set of internal columns hidden here.
            If ExisteColumna("TIPO") Then
                .Columns("TIPO").Visible = False
                .Columns("POLITICA").Visible = False
                .Columns("CP").Visible = False
                .Columns("CUANTOS").Visible = False
                .Columns("PP").Visible = False
            End If

            ' This block must follow the hiding above, because when Paper is set it shows again
            ' SUBTOTAL and SUB_DESC, which were just hidden.
            If Paper Then
                .Columns("SUBTOTAL").Visible = True
                .Columns("TOTAL").Visible = True
                .Columns("SUB_DESC").Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the movement detail for this document, keyed by the series and folio joined with a
    ''' hyphen; for example, series A and folio 120 give A-120. The object is late-bound, so the
    ''' member name is resolved only at run time.
    ''' </summary>
    Private Sub btnHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHistory.Click
        Dim cls As Object = Tardio("clsCxC.clsCxC")
        cls.DetalleMovimientos(txtSerie.Texto & "-" & txtFolio.Texto)
        cls = Nothing
    End Sub

    ''' <summary>
    ''' Moves from the salesperson field to the CANTIDAD cell of the first row. The target row and
    ''' column go into the shared Renglon and Columna fields before tmrPosicionar is enabled.
    ''' </summary>
    Private Sub txtVendedor_Avanza() Handles txtVendedor.Avanza
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        tmrPosicionar.Enabled = True
    End Sub

    ''' <summary>
    ''' The chosen salesperson code is copied only when the help window reports Ok, and focus
    ''' returns to the field either way.
    ''' </summary>
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim cls As Object = Tardio("clsClientes.clsVendedores")
        cls.AyudaVendedores()
        If cls.Ok Then
            txtVendedor.Texto = cls.Clave
        End If
        cls = Nothing
        txtVendedor.Enfoca()
    End Sub

    Private Sub txtVendedor_txtLostFocus() Handles txtVendedor.txtLostFocus
        DatosVendedor()
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress

    End Sub

    Private Sub txtDiasCredito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub txtCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub

    ''' <summary>
    ''' Opens a direct credit note prefilled from this invoice: the series-folio as reference, the
    ''' client, and the VAT, subtotal and total. ShowDialog blocks until that form closes.
    ''' </summary>
    Private Sub btnBonificacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBonificacion.Click
        Dim frm As New frmNCDirecta
        frm.txtReferencia.Texto = txtSerie.Texto & "-" & txtFolio.Texto
        frm.txtCliente.Texto = txtCliente.Texto
        frm.txtNombreCliente.Texto = txtNombreCliente.Texto
        frm.txtIVA.Valor = txtIVA.Valor
        frm.txtSubTotal.Valor = txtSubTotal.Valor
        frm.txtTotal.Valor = txtTotal.Valor
        frm.ShowDialog()
        frm = Nothing
    End Sub


    ''' <summary>
    ''' Sends the client code and name to the late-bound receivables analysis.
    ''' </summary>
    Private Sub btnAnalisisCxC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnalisisCxC.Click
        Dim cls As Object = Tardio("clsReportesCxC.clsReportesCxC")
        cls.DetalleAnalisis(txtCliente.Texto, txtNombreCliente.Texto)
        cls = Nothing
    End Sub


    ''' <summary>
    ''' Copies every grid row into a table with typed CANTIDAD, P_IVA and COSTO_PRECIO columns and
    ''' hands it to clsExportar.Exportar2.
    ''' </summary>
    Private Sub btnExportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        Dim Tabla As New DataTable
        'Aqui debemos construir la tabla que es un reflejo de la BD
        Tabla.Columns.Add("CODIGO")
        Tabla.Columns.Add("DESCRIPCION")
        Dim Cantidad As New DataColumn("CANTIDAD")
        Cantidad.DataType = Type.GetType("System.Double")
        Cantidad.DefaultValue = 0
        Tabla.Columns.Add(Cantidad)
        Dim p_Iva As New DataColumn("P_IVA")
        p_Iva.DataType = Type.GetType("System.Int32")
        p_Iva.DefaultValue = 0
        Tabla.Columns.Add(p_Iva)
        Dim Costo As New DataColumn("COSTO_PRECIO")
        Costo.DataType = Type.GetType("System.Double")
        Costo.DefaultValue = 0
        Tabla.Columns.Add(Costo)

        Dim dtr As DataRow
        For i = 0 To Grid.Rows.Count - 1
            dtr = Tabla.NewRow
            dtr("CODIGO") = Grid(Grid.Columns("CODIGO").Index, i).Value
            dtr("DESCRIPCION") = Grid(Grid.Columns("DESCRIPCION").Index, i).Value
            dtr("CANTIDAD") = Grid(Grid.Columns("CANTIDAD").Index, i).Value
            dtr("P_IVA") = Grid(Grid.Columns("%IVA").Index, i).Value
            ' A grid built by Importar has COSTO instead of PRECIO, so the price column is chosen
            ' by whichever name exists.
            dtr("COSTO_PRECIO") = Grid(Grid.Columns(If(ExisteColumna("PRECIO"), "PRECIO", "COSTO")).Index, i).Value

            Tabla.Rows.Add(dtr)
        Next
        Dim cls As New clsExportar


        cls.Exportar2(Tabla)
        cls = Nothing

    End Sub

    Private Sub btnWS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWS.Click
        SaldoNube()
    End Sub

    Private Sub SaldoNube()
    End Sub

    ''' <summary>
    ''' Loads a .mod model file chosen by the user. Cancelling leaves FileName empty, so nothing
    ''' happens, and exporting is enabled only after a file is loaded.
    ''' </summary>
    Private Sub btnImportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        Dim openFD As New OpenFileDialog
        openFD.Filter = "Archivos Modelo (*.mod)|*.mod"
        ' With CheckFileExists off, the dialog accepts a typed name without checking it, so the
        ' file is first opened when Importar reads it.
        openFD.CheckFileExists = False
        openFD.Title = "Selección del archivo"
        openFD.ShowDialog()
        If Not openFD.FileName = "" Then
            Dim Archivo As String
            Archivo = openFD.FileName
            Importar(Archivo)
            btnExportar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows a saved model document in read-only form. The XML's first table holds the header, and
    ''' only its first row is used; the second table holds the lines. Header fields fill the form's
    ''' controls, most of which are disabled, and the lines replace the grid's columns and data.
    ''' </summary>
    Private Sub Importar(ByVal Archivo As String)
        CancelButton = btnCerrar
        txtFolio.Enabled = False
        txtTotal.Enabled = False
        Dim myDS As New DataSet
        Dim dtr, dtrX, dtrCoa As DataRow
        Dim settings As New System.Xml.XmlReaderSettings
        ' DTDs are rejected and no resolver is set, so the reader fetches no external entity while
        ' loading the file.
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(Archivo, settings)
            myDS.ReadXml(reader)
        End Using
        Dim dtrEnca As DataTable = myDS.Tables(0)
        Dim dtrPartidas As DataTable = myDS.Tables(1)
        dtr = dtrEnca(0)
        ' The series comes from the form's Serie value rather than the file, while the folio is
        ' taken from the file further down.
        txtSerie.Texto = Serie
        Dim dtrTar As New DataTable
        cboDocumento.SelectedIndex = 0
        cboDocumento.Enabled = False
        Concepto = dtr("DOCUMENTO")
        cboPrecio.Items.Clear()
        ' The price list combo is cut down to the single list named in the file and then locked;
        ' for example, LISTA_PRECIOS 2 gives PRECIO2.
        cboPrecio.Items.Add("PRECIO" & dtr("LISTA_PRECIOS"))
        cboPrecio.SelectedIndex = 0
        cboPrecio.Enabled = False
        '-----------------------------> Datos del Modelo
        If dtr("STATUS") = "C" Then
            ' A status of C marks the model as cancelled, which hides the CFDI button and disables
            ' cancelling.
            lblCancelado.Visible = True
            btnCancelar.Enabled = False
            btnCFDI.Visible = False
        End If
        lblContado.Text = dtr("FORMA_PAGO")
        lblContado.Visible = True

        strTipo = dtr("TIPO")
        ID = dtr("ID")
        txtFecha.Fecha = dtr("FECHA")
        txtFecha.Enabled = False
        txtCliente.Texto = dtr("CLIENTE")
        txtCliente.Enabled = False
        txtVendedor.Texto = dtr("VENDEDOR")
        txtVendedor.Enabled = False
        Dim prc As New clsProcedures.clsProcedures
        Dim dtrCte As DataRow
        ' The client's name is read from the database by client code rather than taken from the
        ' file.
        dtrCte = prc.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
        txtNombreCliente.Texto = dtrCte("NOMBRE")
        prc = Nothing
        txtFechaVencimiento.Fecha = dtr("FECHAV")
        txtFechaVencimiento.Enabled = False
        txtDiasCredito.Visible = False
        lblDiasCredito.Visible = False

        txtUsuario.Texto = dtr("USUARIO")
        txtFolio.Texto = dtr("FOLIO")
        txtSubTotal.Valor = dtr("SUBTOTAL_ANTES_DESC")
        txtDescuento.Valor = dtr("DESCUENTO_MONTO")
        txtIVA.Valor = dtr("IVA")
        txtIEPS.Valor = dtr("IEPS")
        txtTotal.Valor = dtr("TOTAL")
        txtObservaciones.Text = dtr("OBSERVACIONES")
        txtObservaciones.Enabled = False
        txtUsuario.Texto = dtr("USUARIO")
        AfectaCxC = dtr("AFECTA_CXC")
        Abonos = dtr("ABONOS")

        ' With CFDI33 set, a model already stamped switches the print button to CFDI printing, and
        ' an unstamped one enables the CFDI button.
        If CFDI33 Then
            If dtr("CFDI") = True Then
                btnImprimir.Text = "&Imp CFDI"
                lblCFDI.Visible = True
            Else
                btnCFDI.Enabled = True
            End If
        Else
            btnCFDI.Visible = False
        End If

        lblContado.Text = dtr("FORMA_PAGO")
        lblContado.Visible = True

        Dim dt As New DataTable

        ' All columns are untyped, so every value is held as text, and RENGLON is added but never
        ' filled.
        With dt
            .Columns.Add("RENGLON")
            .Columns.Add("UMED")
            .Columns.Add("CANTIDAD")
            .Columns.Add("CODIGO")
            .Columns.Add("DESCRIPCION")
            .Columns.Add("COSTO")
            .Columns.Add("%DESCTO")
            .Columns.Add("%IEPS")
            .Columns.Add("%IVA")
            .Columns.Add("SUBTOTAL")
            .Columns.Add("DESCUENTO")
            .Columns.Add("IEPS")
            .Columns.Add("IVA")
            .Columns.Add("TOTAL")
        End With
        For Each dtrX In dtrPartidas.Rows
            '-------------------------> Copiamos los datos
            dtrCoa = dt.NewRow
            dtrCoa("UMED") = dtrX("UMEDIDA")
            dtrCoa("CANTIDAD") = dtrX("CANTIDAD")
            dtrCoa("CODIGO") = dtrX("CODIGO")
            dtrCoa("DESCRIPCION") = dtrX("DESCRIPCION")
            dtrCoa("COSTO") = dtrX("COSTO")
            dtrCoa("%DESCTO") = dtrX("DESCUENTO_PORC")
            dtrCoa("%IEPS") = dtrX("IEPS_PORC")
            dtrCoa("%IVA") = dtrX("IVA_PORC")
            dtrCoa("SUBTOTAL") = dtrX("SUBTOTAL_ANTES_DESC")
            dtrCoa("DESCUENTO") = dtrX("DESCUENTO")
            dtrCoa("IEPS") = dtrX("IEPS")
            dtrCoa("IVA") = dtrX("IVA")
            dtrCoa("TOTAL") = dtrX("TOTAL")
            dt.Rows.Add(dtrCoa)
        Next
        With Grid
            ' Clearing the DataSource and the columns first drops the designer columns. After
            ' loading, the grid has only the columns of dt, so names such as PRECIO no longer
            ' exist.
            .DataSource = Nothing
            .Columns.Clear()
            .DataSource = dt
            .Refresh()
            ' The grid becomes read-only: no rows can be added or deleted, and cells change only
            ' from code.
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

    ''' <summary>
    ''' Opens the Excel import window late-bound, with TipoDocto set to the Facturas member of its
    ''' nested famCompras enumeration.
    ''' </summary>
    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Dim frm As Object = Tardio("clsProcesosAlmacen.frmImportarExcel")
        frm.TipoDocto = TardioEnum("clsProcesosAlmacen.frmImportarExcel+famCompras", "Facturas")
        frm.ShowDialog()
        frm = Nothing
    End Sub

    Private Sub txtID_Avanza() Handles txtID.Avanza
        MeteTicket()
    End Sub

    ''' <summary>
    ''' Reprices every filled row from the price list named in cboPrecio; NoCambiarPrecios turns
    ''' this off. It stops at the first row whose CANTIDAD is DBNull or whose code is Nothing. Any
    ''' exception ends repricing with a message, and rows already done keep their new prices.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        If NoCambiarPrecios Then Exit Sub
        Dim cnx As New SqlConnection
        Try
            'Si cambiamos de lista cambiamos precios unitarios y descuentos
            Dim cls As New clsConexiones.clsConexiones
            If Not cls.Conexion(cnx) Then
                Exit Sub
            End If
            Dim Cx As Integer
            Dim Codigo As String
            Dim dtr As DataRow
            Dim Precio As Double
            For Cx = 0 To Grid.Rows.Count - 1
                If Grid(Grid.Columns("CANTIDAD").Index, Cx).Value Is DBNull.Value Then Exit For
                Codigo = Grid(Grid.Columns("CODIGO").Index, Cx).Value
                ' Exit Sub skips the Close after the loop, but the Finally block still closes the
                ' connection.
                If Codigo Is Nothing Then Exit Sub
                dtr = cls.BuscaCodigo(Codigo, cboPrecio.Text & ", P_IVA, MONEDA", cnx)
                Precio = dtr(0)
                Dim ManejaMoneda As Boolean
                ' The MONEDA setting is read again for every row.
                ManejaMoneda = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
                If ManejaMoneda Then
                    If dtr("MONEDA") = "USD" Then
                        ' USD prices are converted with the exchange rate in txtTC; for example,
                        ' 20 at a rate of 18 becomes 360.
                        Precio = Precio * txtTC.Valor
                    End If
                End If

                ' When chkIVA is visible, list prices are treated as VAT-inclusive and the VAT is
                ' removed; for example, 116 with P_IVA 16 becomes 116 / 1.16 = 100.
                If chkIVA.Visible Then
                    Precio = Precio / (1 + (dtr("P_IVA") / 100))
                End If
                Grid(Grid.Columns("PRECIO").Index, Cx).Value = Precio
                ' With CambiarDescto set, the general discounts overwrite each row's own. The
                ' second and third discounts are copied only when VariosDescuentos is on.
                If CambiarDescto Then
                    Grid(Grid.Columns("%DESCTO").Index, Cx).Value = txtDescuentoGeneral.Valor
                    If VariosDescuentos Then
                        Grid(Grid.Columns("%DESCTO2").Index, Cx).Value = txtDescto2.Valor
                        Grid(Grid.Columns("%DESCTO3").Index, Cx).Value = txtDescto3.Valor
                    End If
                End If
                Calculos(Cx)
            Next
            cnx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Close also runs after an early Exit Sub or an exception, and closing an already
            ' closed SqlConnection raises no error.
            cnx.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Moves focus to the first visible field among the second discount, credit days and
    ''' salesperson, in that order. If none is visible, focus goes to the CANTIDAD cell of the first
    ''' row.
    ''' </summary>
    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza
        If txtDescto2.Visible Then
            txtDescto2.Enfoca()
            Exit Sub
        End If
        If txtDiasCredito.Visible Then
            txtDiasCredito.Enfoca()
            Exit Sub
        End If
        If txtVendedor.Visible Then
            txtVendedor.Enfoca()
            Exit Sub
        End If
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        tmrPosicionar.Enabled = True
    End Sub

    ''' <summary>
    ''' The value on entry is kept so that leaving the field can tell whether it changed.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub

    Private Sub txtDescto2_txtGotFocus() Handles txtDescto2.txtGotFocus
        DesctoAnterior2 = txtDescto2.Valor
    End Sub

    Private Sub txtDescto3_txtGotFocus() Handles txtDescto3.txtGotFocus
        DesctoAnterior3 = txtDescto3.Valor
    End Sub

    ''' <summary>
    ''' Rows are repriced and their discounts rewritten only when the general discount actually
    ''' changed, so leaving it unchanged keeps manual edits in the grid.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then
            CambiaPrecios(True)
        End If
    End Sub

    Private Sub txtDescto2_Avanza() Handles txtDescto2.Avanza
        txtDescto3.Enfoca()
    End Sub


End Class
