' Handles the invoice form's item grid and its related tasks. It computes a ticket's rebates split
' between the 0% and 16% VAT rates, fills a grid row from an article lookup, and remembers and
' restores column widths through FACTURA.ini. It can load a saved model document from XML into a
' read-only grid and export the grid rows. When a discount field changes, it reprices every row.
' The form state these methods share includes TIPOCAJA, which picks the tables to read, and
' Renglon/Columna with tmrPosicionar for moving focus into the grid. The DesctoAnterior values are
' captured on focus and compared on lost focus, so rows are repriced only after a real change.
Imports System.Data.SqlClient
Imports System.Math
Imports clsConexiones.clsConexiones
Imports clsFacturas.modFacturas
Imports clsFiltroVistas.clsFiltroVistas
Imports clsProcedures.clsProcedures
Imports ReportesImpresiones.ReportesImpresiones

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Totals the rebates recorded for a ticket and spreads each one over the VAT rates in the
    ''' sale's own lines. Worked example: 0% lines total 100 and 16% lines total 300, so Total2 =
    ''' 400, UM0 = 25 and UM16 = 75. A rebate of 50 on a ticket totalling 800 becomes 400*50/800 =
    ''' 25, which adds 6.25 to Tasa0 and 18.75 to Tasa16. The result is returned negated: -6.25 and
    ''' -18.75.
    ''' </summary>
    Private Function BonificaTicket(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As T016

        ' Zeroed before the VENTAS lookup, so an early Exit Function when no payment header
        ' matches returns zero rebates.
        BonificaTicket.Tasa0 = 0
        BonificaTicket.Tasa16 = 0

        Dim TC As Double, IDT As Long, Strsql As String, Dt As DataTable, Dr As DataRow, DtD As DataTable, Conceptos As String, Tabla As String
        Dim UM0 As Double, UM16 As Double, Strsql2 As String, DrD As DataRow, Pr0 As Double, Pr16 As Double, Total2 As Double, Impo As Double
        Dim DtV As DataTable

        ' In VENTAS mode the rebates are keyed by the payment header whose REFERENCIA lists the
        ' sale ID among its comma-separated IDs, so that header's ID is looked up first. The first
        ' match is taken.
        If TIPOCAJA = "VENTAS" Then
            DtV = New DataTable
            DtV = frmFacturaRemisiones.LeerSQLParametros("SELECT ID FROM CABEZAS_PAGOS WHERE ',' + REFERENCIA + ',' LIKE @P0", cnx, "%," & ID & ",%")
            If DtV.Rows.Count = 0 Then Exit Function
            IDT = DtV(0)("ID")
        Else
            IDT = ID
        End If

        ' In COBROS mode the sale lines come from PARTIDAS_PAGOS; in any other mode they come from
        ' PARTIDAS.
        If TIPOCAJA = "COBROS" Then Tabla = "PARTIDAS_PAGOS" Else Tabla = "PARTIDAS"

        BonificaTicket.Tasa0 = 0
        BonificaTicket.Tasa16 = 0

        Dt = New DataTable
        ' The configured concept list is placed between single quotes inside IN (...). For several
        ' concepts, the ini value must therefore hold the inner separators, e.g. A','B gives IN
        ' ('A','B').
        Conceptos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        ' Grouping by all four selected columns collapses rows that match in amount, date, concept
        ' and sale, so such duplicates count once.
        Strsql = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA  FROM dbo.INGRESOS_EGRESOS  GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA   HAVING CONCEPTO IN ('" & Conceptos & "') AND IDVENTA= " & IDT
        Dt = cls.LeerSQL(Strsql, cnx)

        If Dt.Rows.Count > 0 Then
            DtD = New DataTable
            For Each Dr In Dt.Rows
                Pr0 = 0
                Pr16 = 0
                ' The lines are summed for ID, the sale itself, while the rebates and the ticket
                ' total use IDT. In VENTAS mode these are different IDs.
                Strsql2 = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL  FROM " & Tabla & " WHERE IDVENTA = " & ID & " GROUP BY IVA_PORC"
                DtD = cls.LeerSQL(Strsql2, cnx)
                For Each DrD In DtD.Rows
                    ' Only the 0% and 16% groups are kept. Lines at any other rate add nothing to
                    ' Total2 and get no share of the rebate.
                    If DrD("IVA_PORC") = 0 Then
                        Pr0 = DrD("TOTAL")
                    ElseIf DrD("IVA_PORC") = 16 Then
                        Pr16 = DrD("TOTAL")
                    End If
                Next
                Total2 = Pr0 + Pr16
                ' Skips the rebate when the sale has no 0% or 16% lines, which avoids dividing by
                ' zero in the percentages below.
                If Total2 = 0 Then Continue For
                UM0 = Pr0 * 100 / Total2
                UM16 = Pr16 * 100 / Total2
                Impo = Dr("IMPORTE")
                TC = TotalTicket(IDT, cls, cnx)
                ' Scales the rebate by the sale's share of the whole ticket, because one payment
                ' header in VENTAS mode can cover several sales.
                Impo = Total2 * Impo / TC
                BonificaTicket.Tasa0 = BonificaTicket.Tasa0 + Impo * UM0 / 100
                BonificaTicket.Tasa16 = BonificaTicket.Tasa16 + Impo * UM16 / 100
            Next
        End If

        ' Negated so the caller receives the rebates as deductions.
        BonificaTicket.Tasa0 = BonificaTicket.Tasa0 * -1
        BonificaTicket.Tasa16 = BonificaTicket.Tasa16 * -1

    End Function

    ''' <summary>
    ''' Reads the Total column from the ticket header: CABEZAS_PAGOS in VENTAS mode, CABEZAS
    ''' otherwise. Only the first row's first column is returned.
    ''' </summary>
    Private Function TotalTicket(ByVal IDTicket As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As Double
        Dim Tabla As String
        If TIPOCAJA = "VENTAS" Then Tabla = "CABEZAS_PAGOS" Else Tabla = "CABEZAS"
        Dim Dt As DataTable = cls.LeerSQL("Select Total from " & Tabla & " WHERE ID= " & IDTicket, cnx)
        Return Dt(0)(0)
    End Function

    ''' <summary>
    ''' Looks up the row's CODIGO and copies the article data into the row. The price column fetched
    ''' is the one named by cboPrecio's text. The connection is closed right after the lookup,
    ''' before the grid is touched, and Calculos recomputes the row's amounts at the end.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaPrecio As Boolean)

        Dim ClaveArticulo As String = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        Dim cls As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection

        If cls.Conexion(Cnx) = False Then Exit Sub
        Dim Dr As DataRow = cls.BuscaCodigo(ClaveArticulo, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, " & cboPrecio.Text, Cnx)
        Cnx.Close()

        ' An unknown code comes back as a null first field. The description is cleared and the
        ' method returns without calling Calculos, so the row keeps its earlier amounts.
        If Dr(0) Is System.DBNull.Value Then
            MsgBox("Código desconocido")
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Exit Sub
        End If

        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Dr("DESCRIPCION")
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = Dr("P_IVA")
        ' The IEPS percentage is forced to zero here, whatever P_IEPS holds for the article.
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0

        ' With BuscaPrecio False, the price already in the cell is kept and only the other fields
        ' are refreshed.
        If BuscaPrecio = True Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Dr(cboPrecio.Text)
        End If

        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Dr("UMEDIDA").ToString()

        Calculos(Renglon)

    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Saves each width under the column's name, so AjustaGrid can restore it the next time the
        ' form opens.
        EscribirDatosIni(AppPath() & "\FACTURA.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub AjustaGrid()

        Dim i As Integer, c As Integer, Ancho As Integer, sW As String, Nombre As String

        For i = 0 To Grid.Columns.Count - 1
            Nombre = Grid.Columns(i).Name
            ' The default "-1" marks a column with no saved width, which keeps its designer width.
            Ancho = Val(ObtenerDatosIni(AppPath() & "\FACTURA.ini", "DATOS", Nombre, "-1"))
            If Ancho <> -1 Then Grid.Columns(i).Width = Ancho
        Next

        ' DECIMALES 2, 3 or 4 selects the number format, and any other value falls back to two
        ' decimals. For example, 3 shows 1234.5 as 1,234.500.
        c = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))

        If c = 2 Then
            sW = "#,##0.00"
        ElseIf c = 3 Then
            sW = "#,##0.000"
        ElseIf c = 4 Then
            sW = "#,##0.0000"
        Else
            sW = "#,##0.00"
        End If

        With Grid
            .Columns("PRECIO").DefaultCellStyle.Format = sW
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PREC_DESC").DefaultCellStyle.Format = sW
            .Columns("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("SUB_DESC").DefaultCellStyle.Format = sW
            .Columns("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("SUBTOTAL").DefaultCellStyle.Format = sW
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("DESCUENTO").DefaultCellStyle.Format = sW
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("IVA").DefaultCellStyle.Format = sW
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("IEPS").DefaultCellStyle.Format = sW
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TOTAL").DefaultCellStyle.Format = sW
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            For Each Col As DataGridViewColumn In .Columns
                ' Programmatic sort mode means clicking a header does not reorder the rows by
                ' itself.
                Col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

            .Columns("SUBTOTAL").Visible = False
            .Columns("SUB_DESC").Visible = False
            .Columns("PREC_DESC").Visible = False
            .Columns("DESCUENTO").Visible = False
            .Columns("IVA").Visible = False
            .Columns("IEPS").Visible = False

            If ExisteColumna("PRECIO_LISTA") = True Then .Columns("PRECIO_LISTA").Visible = False

            If VariosDescuentos = True Then
                ' Only %DESCTO2 is checked before %DESCTO3 is shown too, so the two columns are
                ' expected to exist together.
                If ExisteColumna("%DESCTO2") = True Then
                    .Columns("%DESCTO2").Visible = True
                    .Columns("%DESCTO3").Visible = True
                End If
            End If

            ' Paper mode shows again the subtotal columns that were hidden just above.
            If Paper = True Then
                .Columns("SUBTOTAL").Visible = True
                .Columns("TOTAL").Visible = True
                .Columns("SUB_DESC").Visible = True
            End If

        End With

    End Sub

    Private Sub btnHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistory.Click
        ' The object is created from its class name and used late bound, so DetalleMovimientos is
        ' resolved only at run time. The document key is formed as serie-folio.
        Dim cls As Object = Tardio("clsCxC.clsCxC")
        cls.DetalleMovimientos(txtSerie.Texto & "-" & txtFolio.Texto)
        cls = Nothing
    End Sub

    Private Sub txtVendedor_Avanza() Handles txtVendedor.Avanza
        ' Stores the target cell (first row, CANTIDAD column) and starts tmrPosicionar, which is
        ' left to place the grid cursor after focus moves.
        Renglon = 0 : Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus() : tmrPosicionar.Enabled = True
    End Sub

    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim cls As Object = Tardio("clsClientes.clsVendedores")
        cls.AyudaVendedores()
        ' The chosen code is copied only when the help dialog reports Ok; otherwise the current
        ' value stays.
        If cls.Ok = True Then txtVendedor.Texto = cls.Clave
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

    Private Sub btnBonificacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBonificacion.Click

        Dim frm As New frmNCDirecta

        ' Prefills the modal credit note dialog with this document's serie-folio reference, its
        ' customer and its amounts.
        frm.txtReferencia.Texto = txtSerie.Texto & "-" & txtFolio.Texto
        frm.txtCliente.Texto = txtCliente.Texto
        frm.txtNombreCliente.Texto = txtNombreCliente.Texto
        frm.txtIVA.Valor = txtIVA.Valor
        frm.txtSubTotal.Valor = txtSubTotal.Valor
        frm.txtTotal.Valor = txtTotal.Valor

        frm.ShowDialog()
        frm = Nothing

    End Sub
    Private Sub btnAnalisisCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnalisisCxC.Click
        Dim cls As Object = Tardio("clsReportesCxC.clsReportesCxC")
        cls.DetalleAnalisis(txtCliente.Texto, txtNombreCliente.Texto)
        cls = Nothing
    End Sub

    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click

        Dim Dt As New DataTable
        Dim IDC As DataColumn

        Dt.Columns.Add("CODIGO")
        Dt.Columns.Add("DESCRIPCION")
        IDC = New DataColumn("CANTIDAD")
        ' CANTIDAD and COSTO_PRECIO are typed Double and P_IVA is typed Int32, each defaulting to
        ' 0, so the export receives numeric columns rather than text.
        IDC.DataType = System.Type.GetType("System.Double")
        IDC.DefaultValue = 0
        Dt.Columns.Add(IDC)
        IDC = New DataColumn("P_IVA")
        IDC.DataType = System.Type.GetType("System.Int32")
        IDC.DefaultValue = 0
        Dt.Columns.Add(IDC)
        IDC = New DataColumn("COSTO_PRECIO")
        IDC.DataType = System.Type.GetType("System.Double")
        IDC.DefaultValue = 0
        Dt.Columns.Add(IDC)

        Dim i As Integer
        Dim Dr As DataRow

        For i = 0 To Grid.Rows.Count - 1
            Dr = Dt.NewRow
            Dr("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            Dr("DESCRIPCION") = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
            Dr("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
            Dr("P_IVA") = Grid.Item(Grid.Columns("%IVA").Index, i).Value
            ' Uses PRECIO when the grid has it and COSTO otherwise. A grid rebuilt by Importar has
            ' only COSTO, so model documents can be exported too.
            Dr("COSTO_PRECIO") = Grid.Item(Grid.Columns(If(Grid.Columns.Contains("PRECIO"), "PRECIO", "COSTO")).Index, i).Value
            Dt.Rows.Add(Dr)
        Next

        Dim cls As New clsExportar
        cls.Exportar2(Dt)
        cls = Nothing

    End Sub

    Private Sub btnWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWS.Click
        SaldoNube()
    End Sub

    Private Sub SaldoNube()

    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Archivos Modelo (*.mod)|*.mod"
        ' CheckFileExists is off, so the name is not verified here; ReadXml in Importar is where a
        ' missing file would fail.
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo"
        ofd.ShowDialog()

        ' A cancelled dialog leaves FileName empty, which ends the import.
        If ofd.FileName = "" Then Exit Sub
        Dim Archivo As String = ofd.FileName
        Importar(Archivo)

        btnExportar.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads a model document saved as an XML DataSet. Table 0 is the header, and only its first
    ''' row is used; table 1 holds the lines. Header fields are copied into the form and locked. The
    ''' grid is then rebuilt from a new table of the line fields and made read-only.
    ''' </summary>
    Private Sub Importar(ByVal Archivo As String)

        CancelButton = btnCerrar
        txtFolio.Enabled = False
        txtTotal.Enabled = False

        Dim Ds As New DataSet

        Ds.ReadXml(Archivo)

        Dim Dt1 As DataTable = Ds.Tables(0)
        Dim Dt2 As DataTable = Ds.Tables(1)

        Dim Dr1 As DataRow = Dt1(0)
        Dim Dr2 As DataRow


        ' The serie comes from the form's Serie value, not from the file.
        txtSerie.Texto = Serie

        Dim DtSerie As New DataTable
        cboDocumento.SelectedIndex = 0
        cboDocumento.Enabled = False

        Concepto = Dr1("DOCUMENTO")

        cboPrecio.Items.Clear()
        ' The price list combo is reduced to one entry built from the file and then locked. For
        ' example, list 2 gives "PRECIO2", which later lookups read through cboPrecio.Text.
        cboPrecio.Items.Add("PRECIO" & Dr1("LISTA_PRECIOS"))
        cboPrecio.SelectedIndex = 0
        cboPrecio.Enabled = False


        ' Status C marks the document as cancelled, so cancelling again and CFDI generation are
        ' turned off.
        If Dr1("STATUS") = "C" Then
            lblCancelado.Visible = True
            btnCancelar.Enabled = False
            btnCFDI.Visible = False
        End If
        lblContado.Text = Dr1("FORMA_PAGO")
        lblContado.Visible = True
        strTipo = Dr1("TIPO")
        ID = Dr1("ID")
        txtFecha.Fecha = Dr1("FECHA")
        txtFecha.Enabled = False
        txtCliente.Texto = Dr1("CLIENTE")
        txtCliente.Enabled = False
        txtVendedor.Texto = Dr1("VENDEDOR")
        txtVendedor.Enabled = False

        Dim cls As New clsProcedures.clsProcedures
        ' Only the customer code is stored in the file, so the name is looked up by that code.
        Dim Rw As DataRow = cls.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")

        txtNombreCliente.Texto = Rw("NOMBRE")

        cls = Nothing

        txtFechaVencimiento.Fecha = Dr1("FECHAV")
        txtFechaVencimiento.Enabled = False
        txtDiasCredito.Visible = False
        lblDiasCredito.Visible = False

        txtUsuario.Texto = Dr1("USUARIO")
        txtFolio.Texto = Dr1("FOLIO")
        txtSubTotal.Valor = Dr1("SUBTOTAL_ANTES_DESC")
        txtDescuento.Valor = Dr1("DESCUENTO_MONTO")
        txtIVA.Valor = Dr1("IVA")
        txtIEPS.Valor = Dr1("IEPS")
        txtTotal.Valor = Dr1("TOTAL")
        txtObservaciones.Text = Dr1("OBSERVACIONES")
        txtObservaciones.Enabled = False

        txtUsuario.Texto = Dr1("USUARIO")
        AfectaCxC = Dr1("AFECTA_CXC")
        Abonos = Dr1("ABONOS")

        ' When CFDI33 is on, a document that already has a CFDI switches the print button to CFDI
        ' printing; otherwise CFDI generation is enabled. When CFDI33 is off, the CFDI button is
        ' hidden.
        If CFDI33 Then
            If Dr1("CFDI") = True Then
                btnImprimir.Text = "&Imp CFDI" : lblCFDI.Visible = True

            Else
                btnCFDI.Enabled = True
            End If
        Else

            btnCFDI.Visible = False

        End If
        lblContado.Text = Dr1("FORMA_PAGO")
        lblContado.Visible = True

        Dim Dt3 As New DataTable

        ' Every column is untyped, so the imported values are held as text in the grid.
        With Dt3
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

        Dim Dr3 As DataRow
        For Each Dr2 In Dt2.Rows

            Dr3 = Dt3.NewRow

            Dr3("UMED") = Dr2("UMEDIDA")
            Dr3("CANTIDAD") = Dr2("CANTIDAD")
            Dr3("CODIGO") = Dr2("CODIGO")
            Dr3("DESCRIPCION") = Dr2("DESCRIPCION")
            Dr3("COSTO") = Dr2("COSTO")
            Dr3("%DESCTO") = Dr2("DESCUENTO_PORC")
            Dr3("%IEPS") = Dr2("IEPS_PORC")
            Dr3("%IVA") = Dr2("IVA_PORC")
            Dr3("SUBTOTAL") = Dr2("SUBTOTAL_ANTES_DESC")
            Dr3("DESCUENTO") = Dr2("DESCUENTO")
            Dr3("IEPS") = Dr2("IEPS")
            Dr3("IVA") = Dr2("IVA")
            Dr3("TOTAL") = Dr2("TOTAL")

            Dt3.Rows.Add(Dr3)
        Next

        With Grid
            ' Unbinding and clearing the columns first drops the designer columns, so the grid
            ' shows exactly the columns of Dt3.
            .DataSource = Nothing : .Columns.Clear()
            .DataSource = Dt3 : .Refresh()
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

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Dim frm As Object = Tardio("clsProcesosAlmacen.frmImportarExcel")
        ' Opens the Excel import dialog, with its document type taken from the famCompras enum
        ' member named Facturas, which is resolved by name at run time.
        frm.TipoDocto = TardioEnum("clsProcesosAlmacen.frmImportarExcel+famCompras", "Facturas")
        frm.ShowDialog()
        frm = Nothing
    End Sub

    Private Sub txtID_Avanza() Handles txtID.Avanza
        MeteTicket()
    End Sub

    ''' <summary>
    ''' Rereads each row's price from the list named in cboPrecio and recalculates the row. When
    ''' CambiarDescto is True, it also writes the general discounts into every row. NoCambiarPrecios
    ''' turns the whole step off.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)

        If NoCambiarPrecios = True Then Exit Sub

        Dim Cnx As New SqlConnection
        Try

            Dim cls As New clsConexiones.clsConexiones
            If cls.Conexion(Cnx) = False Then Exit Sub
            Dim Renglon As Integer, strCodigo As String
            Dim Dr As DataRow
            Dim Precio As Double


            For Renglon = 0 To Grid.Rows.Count - 1

                ' A null CANTIDAD is taken as the end of the filled rows, so rows after it are not
                ' repriced.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
                    Exit For
                End If

                strCodigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                ' A row without a code ends the whole method. The Finally block still closes the
                ' connection.
                If strCodigo Is Nothing Then Exit Sub

                Dr = cls.BuscaCodigo(strCodigo, cboPrecio.Text & ", P_IVA", Cnx)

                Precio = Dr(0)
                If chkIVA.Visible = True Then
                    ' With chkIVA visible, the list price is treated as VAT-inclusive and the VAT
                    ' is taken out. For example, 116 at 16% gives 116 / 1.16 = 100.
                    Precio = Precio / (1 + (Dr("P_IVA") / 100))
                End If

                Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio

                If CambiarDescto = True Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = txtDescuentoGeneral.Valor
                    ' The second and third discounts are written only when several discounts are
                    ' enabled.
                    If VariosDescuentos = True Then
                        Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value = txtDescto2.Valor
                        Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value = txtDescto3.Valor
                    End If
                End If

                Calculos(Renglon)
            Next
            Cnx.Close()

        Catch ex As Exception
            ' Any lookup or grid error is shown to the user and ends the loop. Rows before the
            ' failing one keep their new prices.
            MsgBox(ex.Message)
        Finally
            Cnx.Close()
        End Try

    End Sub

    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza

        ' Enter moves to the next visible field in the order: second discount, credit days,
        ' salesperson. If none of these is visible, it goes to the grid's CANTIDAD column.
        If txtDescto2.Visible = True Then
            txtDescto2.Enfoca() : Exit Sub
        End If

        If txtDiasCredito.Visible = True Then
            txtDiasCredito.Enfoca() : Exit Sub
        End If

        If txtVendedor.Visible = True Then
            txtVendedor.Enfoca() : Exit Sub
        End If

        Renglon = 0 : Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus() : tmrPosicionar.Enabled = True

    End Sub

    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        ' Keeps the value the field had on entry, so the lost-focus handler can reprice only when
        ' the value actually changed.
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub
    Private Sub txtDescto2_txtGotFocus() Handles txtDescto2.txtGotFocus
        DesctoAnterior2 = txtDescto2.Valor
    End Sub
    Private Sub txtDescto3_txtGotFocus() Handles txtDescto3.txtGotFocus
        DesctoAnterior3 = txtDescto3.Valor
    End Sub


    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor = DesctoAnterior Then Exit Sub
        ' A changed general discount rewrites both the list price and the discounts of every row.
        CambiaPrecios(True)
    End Sub

    Private Sub txtDescto2_Avanza() Handles txtDescto2.Avanza
        txtDescto3.Enfoca()
    End Sub

    Private Sub txtDescto3_Avanza() Handles txtDescto3.Avanza
        If txtDiasCredito.Visible = True Then
            txtDiasCredito.Enfoca() : Exit Sub
        End If
        If txtVendedor.Visible = True Then
            txtVendedor.Enfoca() : Exit Sub
        End If
        Renglon = 0 : Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus() : tmrPosicionar.Enabled = True
    End Sub

    Private Sub txtDescuentoGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescuentoGeneral.Load

    End Sub

    Private Sub txtDescto2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescto2.Load

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtDescto3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescto3.Load

    End Sub

    Private Sub txtDescto2_txtLostFocus() Handles txtDescto2.txtLostFocus
        If txtDescto2.Valor = DesctoAnterior2 Then Exit Sub
        ' Same rule as the general discount: every row is repriced and its discounts are rewritten
        ' only when the second discount changed.
        CambiaPrecios(True)
    End Sub


End Class
