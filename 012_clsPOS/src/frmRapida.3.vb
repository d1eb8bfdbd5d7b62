' Records a quick supplier purchase or a purchase return on a single form. ColumnasGrid and
' AjustaGrid build the capture grid, and txtCantidad_Avanza feeds rows into it through Meter.
' btnAceptar_Click validates the form, drops incomplete rows, and writes everything inside one SQL
' transaction: a new folio, the document header and lines, the inventory movement, and either a
' cash-register movement or an accounts-payable entry. The EsCompra flag selects purchase or
' return tables throughout. Once the commit succeeds, the form locks itself so the saved document
' can only be printed or replaced with a new one.
Imports clsPOS.modPOS
Imports clsConexiones.clsConexiones
Imports clsCalculos.clsCalculos
Partial Public Class frmRapida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns are created in a fixed order and are later looked up only by name. The header texts
    ''' and names must therefore match the strings used in btnAceptar_Click and AjustaGrid.
    ''' NullValue sets the text an empty cell displays, but the cell's stored value does not change.
    ''' </summary>
    Private Sub ColumnasGrid()
        Dim Columna As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim CostoColumna As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim DescuentoColumna As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim IVAColumna As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim IEPSColumna As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim TotalColumna As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim PrecioColumna As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ExistColumna As System.Windows.Forms.DataGridViewTextBoxColumn
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            Columna = New System.Windows.Forms.DataGridViewTextBoxColumn
            Columna.DefaultCellStyle.NullValue = "0"
            Columna.HeaderText = "CANTIDAD"
            Columna.Name = "CANTIDAD"
            ' CANTIDAD is typed as String, unlike the numeric columns. This is why
            ' btnAceptar_Click passes quantities through Val before using them in arithmetic.
            Columna.ValueType = System.Type.GetType("System.String")
            .Columns.Add(Columna)
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("UMED", "UMED")
            CostoColumna = New System.Windows.Forms.DataGridViewTextBoxColumn()
            CostoColumna.DefaultCellStyle.NullValue = "0.00"
            CostoColumna.HeaderText = "COSTO"
            CostoColumna.Name = "COSTO"
            CostoColumna.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(CostoColumna)
            DescuentoColumna = New System.Windows.Forms.DataGridViewTextBoxColumn()
            DescuentoColumna.DefaultCellStyle.NullValue = "0"
            DescuentoColumna.HeaderText = "%DESCTO"
            DescuentoColumna.Name = "%DESCTO"
            DescuentoColumna.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(DescuentoColumna)
            IVAColumna = New System.Windows.Forms.DataGridViewTextBoxColumn()
            IVAColumna.DefaultCellStyle.NullValue = "0"
            IVAColumna.HeaderText = "%IVA"
            IVAColumna.Name = "%IVA"
            IVAColumna.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IVAColumna)
            IEPSColumna = New System.Windows.Forms.DataGridViewTextBoxColumn()
            IEPSColumna.DefaultCellStyle.NullValue = "0"
            IEPSColumna.HeaderText = "%IEPS"
            IEPSColumna.Name = "%IEPS"
            IEPSColumna.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IEPSColumna)
            TotalColumna = New System.Windows.Forms.DataGridViewTextBoxColumn()
            ' TOTAL gets the "N2" format here, and AjustaGrid later replaces it with "##,##0.00".
            TotalColumna.DefaultCellStyle.Format = "N2"
            TotalColumna.DefaultCellStyle.NullValue = "0.00"
            TotalColumna.HeaderText = "TOTAL"
            TotalColumna.Name = "TOTAL"
            TotalColumna.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(TotalColumna)
            PrecioColumna = New System.Windows.Forms.DataGridViewTextBoxColumn
            PrecioColumna.DefaultCellStyle.NullValue = "0.00"
            PrecioColumna.HeaderText = "PRECIO"
            PrecioColumna.Name = "PRECIO"
            PrecioColumna.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(PrecioColumna)

            ExistColumna = New System.Windows.Forms.DataGridViewTextBoxColumn()
            ExistColumna.DefaultCellStyle.NullValue = "0.00"
            ExistColumna.HeaderText = "EXIST"
            ExistColumna.Name = "EXIST"
            ExistColumna.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ExistColumna)

            Dim PreguntarCosto As Boolean = False

            .Columns("%DESCTO").Visible = False

            .Columns("PRECIO").Visible = True

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' AjustaGrid looks columns up by name, so it can only run after every column above has
            ' been added.
            AjustaGrid()
            For Each k As DataGridViewColumn In .Columns
                ' With programmatic sorting, clicking a header does not reorder rows. Row order is
                ' kept, and it becomes NUM_PARTIDA (index + 1) when the document is saved.
                k.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
    ''' <summary>
    ''' Each column's width is read from POS.ini, section DATOSRAPIDA, using the column name as key.
    ''' A missing key returns the default "-1", which leaves the designer width untouched.
    ''' Afterwards, numeric columns get right-aligned two-decimal formats, and the tax-rate and unit
    ''' columns are hidden although their values are still read on save.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim i As Integer
        For i = 0 To Grid.Columns.Count - 1
            Dim Cadena As String
            Cadena = Grid.Columns.Item(i).Name
            Dim Ancho As Integer
            ' For example, a line COSTO=120 gives Ancho = 120. A line COSTO=abc gives Val = 0,
            ' which is not -1, so a width of 0 would be applied.
            Ancho = Val(ObtenerDatosIni(AppPath() + "\POS.ini", "DATOSRAPIDA", Cadena, "-1"))

            If Ancho <> -1 Then
                Grid.Columns(i).Width = Ancho
            End If
        Next
        With Grid
            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("%IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("%IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("PRECIO").DefaultCellStyle.Format = "##,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("UMED").Visible = False
        End With

    End Sub
    Private Sub txtCantidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.Load

    End Sub

    ''' <summary>
    ''' Handles moving forward out of the quantity box, and the path depends on PrimeroCantidad.
    ''' When the code is entered first (PrimeroCantidad False) and no cost box is shown, a positive
    ''' quantity adds the row right away using the already-loaded description, unit, cost and tax
    ''' rates. When the cost box is visible, focus moves there instead, so the row is added after
    ''' the cost step. In quantity-first mode, focus simply goes to the code box.
    ''' </summary>
    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza
        txtCantidad.ActualizaDato()
        If PrimeroCantidad = False Then
            If txtCosto.Visible = False Then
                If Val(txtCantidad.Texto) > 0 Then
                    ' Meter receives the current UMEDIDA, IEPS_PORC and IVA_PORC values. These
                    ' must have been set when the code was looked up, before this point.
                    Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtCosto.Valor, IEPS_PORC, IVA_PORC, 0)
                    lblDescripcion.Text = ""
                    ' The fields are reset for the next item, and the quantity defaults to 1, so a
                    ' scanned code can be confirmed without typing a quantity.
                    txtCantidad.Texto = "1"
                    txtCodigo.Texto = ""
                    txtCodigo.Enfoca()

                Else
                    ' A quantity of 0, a negative quantity, or non-numeric text (Val gives 0) is
                    ' rejected, and focus stays in the quantity box.
                    Beep()
                    txtCantidad.Enfoca()
                End If
            Else
                If txtCosto.Visible = True Then

                    txtCosto.Enfoca()
                End If

            End If
        Else
            If PrimeroCantidad = True Then
                Dim Cantidad As String = txtCantidad.Texto
                txtCodigo.Enfoca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts as a one-shot delay: the timer disables itself first so it fires once, then focuses the
    ''' code box.
    ''' </summary>
    Private Sub tmrCodigo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCodigo.Tick
        tmrCodigo.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Saves the document. The steps are, in order: validate the supplier, the line count, the
    ''' concept and the supplier reference; purge incomplete rows; run the transactional write;
    ''' report and optionally print; lock the form. Each failed validation shows a message and exits
    ''' before any connection is opened.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim PorMDE, PorCOMI As Double
        Dim renglon As Integer
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un proveedor valido", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub

        End If

        ' The scan stops at the first row with a description. The error appears only when the last
        ' row is reached and it also has an empty description.
        For renglon = 0 To Grid.Rows.Count - 1
            If Grid(Grid.Columns("DESCRIPCION").Index, renglon).Value = "" Then

            Else
                Exit For
            End If
            If renglon = Grid.Rows.Count - 1 Then
                Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
                Exit Sub
            End If
        Next
        ' The selected concept index is stored under a separate key for purchases and for returns,
        ' so each mode remembers its own default.
        If EsCompra = True Then
            EscribirDatosIni(AppPath() + "\Conf.in", "DATOS", "CONCEPTOCOMPRA", cboConcepto.SelectedIndex.ToString)
        Else
            EscribirDatosIni(AppPath() + "\Conf.in", "DATOS", "CONCEPTODEVOLUCION", cboConcepto.SelectedIndex.ToString)

        End If
        If cboConcepto.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debes especificar el concepto del pago", "", True, False, True)
            Exit Sub
        End If


        ' AFECTARCXP comes from Conf.ini and defaults to False when the key is missing.
        Dim AfectarCXP As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "AFECTARCXP", False)
        ' A supplier reference is required only when the document goes to accounts payable,
        ' meaning it is not paid through the cash register (chkAfectar unchecked).
        If chkAfectar.Checked = False And AfectarCXP = True And txtRefProv.Texto = "" Then
            Mensaje.Mensaje("Debes especificar la referencia del proveedor", "", True, False, True)
            txtRefProv.Enfoca()
            Exit Sub
        Else
            ' When chkAfectar is checked, the document is settled as a cash movement further down.
            ' In that case the payable entry is switched off and AFECTA_CXP is saved as False.
            If AfectarCXP = True And chkAfectar.Checked = True Then
                AfectarCXP = False
            End If

        End If
        Dim cant As Double
        Dim des As String
        Dim Codigo As String
' Removing a row shifts the indices of the rows after it, so the scan restarts from row 0 after
' each removal. It ends only when every remaining row has a quantity above 0, a code and a
' description.
Saltar:

        For renglon = 0 To Grid.Rows.Count - 1
            If Grid(Grid.Columns("CANTIDAD").Index, renglon).Value Is DBNull.Value Then
                cant = 0
            Else
                cant = Grid(Grid.Columns("CANTIDAD").Index, renglon).Value
            End If
            If Grid(Grid.Columns("CODIGO").Index, renglon).Value Is DBNull.Value Then
                Codigo = ""
            Else
                Codigo = Grid(Grid.Columns("CODIGO").Index, renglon).Value
            End If

            If Grid(Grid.Columns("DESCRIPCION").Index, renglon).Value Is DBNull.Value Then

                des = ""
            Else

                des = Grid(Grid.Columns("DESCRIPCION").Index, renglon).Value
            End If

            If cant > 0 And Codigo.Length > 0 And des.Length > 0 Then

            Else
                Grid.Rows.RemoveAt(renglon)
                Grid.Refresh()
                GoTo Saltar

            End If

        Next

        ' If no connection can be opened, the method exits quietly and nothing has been written.
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Conexion.Conexion(Cnn) = False Then Exit Sub
        Dim Trans As SqlClient.SqlTransaction
        ' The folio update, the document, the inventory movement and the cash or payable entry all
        ' use this connection and transaction. They are either committed together at the end or
        ' rolled back together in the Catch block.
        Trans = Cnn.BeginTransaction("COMPRA")
        ' The folio typed on screen is kept so the user can be told later whether the saved folio
        ' differs from it.
        Dim FolioAnterior As Long = Val(txtFolio.Texto)
        Dim Folio As Long
        Dim tcompra, tdevolucion As Double
        Dim CadenaError As String = ""
        ' The -1/0 values mark the document type. They become booleans (tcompra <> 0) for
        ' AddPartida. In the header choice below, True converts to -1 in VB, so tcompra = True
        ' holds only for a purchase.
        If EsCompra = True Then
            tcompra = -1
            tdevolucion = 0
        Else
            tcompra = 0
            tdevolucion = -1
        End If
        Try
            ' The folio is taken from the server inside the transaction and may differ from the
            ' one typed. A non-numeric folio makes CInt throw, which sends control to the
            ' rollback.
            Folio = Conexion.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Entradas, Concepto, CInt(txtFolio.Texto), Cnn, Trans)
            txtFolio.Texto = Folio
            Dim Minventario As New clsMinv.clsMinv
            Minventario.Inicializa(True, False)
            Minventario.CostoPromedio = True
            Minventario.UltimoCosto = True
            Dim PreciosSinImp As DetalleImpuestos
            For j As Integer = 0 To Grid.Rows.Count - 1
                Dim c As Double
                c = Grid(Grid.Columns("COSTO").Index, j).Value
                ' Grid costs are split with the row's IEPS and IVA rates. The Precio of the result
                ' replaces c as the unit cost sent to inventory.
                PreciosSinImp = PrecioSINImp(c, Grid(Grid.Columns("%IEPS").Index, j).Value, Grid(Grid.Columns("%IVA").Index, j).Value)
                c = PreciosSinImp.Precio
                Dim pd As Double = 0
                ' pd, PorMDE and PorCOMI are all 0 at this point, so every factor is 1. For
                ' example, a pre-tax cost of 100 stays 100.
                c = (c * (1 - pd / 100)) * (1 - PorMDE / 100) * (1 - PorCOMI / 100)
                ' Each grid row is queued as a "CM" inventory line under the new folio and
                ' supplier. The movement itself is written later by EntradaAtomica or
                ' SalidaAtomica.
                Minventario.AddPartida("CM", Grid(Grid.Columns("CODIGO").Index, j).Value, Grid(Grid.Columns("CANTIDAD").Index, j).Value, _
                                       c, 0, txtFecha.Fecha.ToString, "", txtProveedor.Texto, _
                                         txtUsuario.Texto, "", Concepto, txtFolio.Texto, tcompra <> 0, tdevolucion <> 0, _
                                         "MATRIZ", "", False, "", 0)
            Next
            Dim CabezaTabla As System.Data.DataTable
            Dim PartidasTabla As System.Data.DataTable
            Dim PartidaRenglon As System.Data.DataRow
            Dim CabezaRenglon As System.Data.DataRow
            Dim cEsp As New clsCrearTablas.clsCrearTablas
            If tcompra = True Then
                CabezaTabla = cEsp.ComprasCabeza(False)
            Else
                CabezaTabla = cEsp.DevolucionesCompraCabeza()

            End If
            CabezaRenglon = CabezaTabla.NewRow
            ' Only a purchase header carries the supplier reference, the due date and zero balance
            ' fields, and it is marked as settled. A return header skips these columns.
            If EsCompra = True Then
                CabezaRenglon("REFERENCIA_PROV") = txtRefProv.Texto
                CabezaRenglon("FECHAV") = txtFecha.Fecha.ToString
                CabezaRenglon("CARGOS") = 0
                CabezaRenglon("ABONOS") = 0
                CabezaRenglon("SALDO") = 0
                CabezaRenglon("SALDADO") = True
            End If
            CabezaRenglon("TIPO") = "D"
            CabezaRenglon("FECHA") = txtFecha.Fecha.ToString
            CabezaRenglon("DOCUMENTO") = Concepto
            CabezaRenglon("SERIE") = txtSerie.Texto
            CabezaRenglon("FOLIO") = txtFolio.Texto
            CabezaRenglon("USUARIO") = txtUsuario.Texto
            CabezaRenglon("STATUS") = "A"
            ' The reference is the concept joined to the new folio, so concept "CO" with folio 15
            ' gives "CO-15".
            CabezaRenglon("REFERENCIA") = Concepto + "-" + txtFolio.Texto
            CabezaRenglon("AFECTA_CXP") = AfectarCXP
            CabezaRenglon("PROVEEDOR") = txtProveedor.Texto
            CabezaRenglon("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            CabezaRenglon("DESCUENTO_PORC") = 0
            CabezaRenglon("DESCUENTO_MONTO") = txtDescuento.Valor
            ' The subtotal after discount is derived from the on-screen totals. For example,
            ' 1,000.00 with a discount of 50.00 gives 950.00.
            CabezaRenglon("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            CabezaRenglon("IVA") = txtIVA.Valor
            CabezaRenglon("IEPS") = txtIEPS.Valor
            CabezaRenglon("TOTAL") = txtTotal.Valor
            CabezaRenglon("OBSERVACIONES") = ""
            CabezaTabla.Rows.Add(CabezaRenglon)
            If EsCompra = True Then
                PartidasTabla = cEsp.ComprasPart(False)
            Else
                PartidasTabla = cEsp.DevolucionesComprasPart()

            End If
            Dim c1 As Double
            For renglon = 0 To Grid.Rows.Count - 1
                Dim Cantidad As Double
                ' Val reads the String-typed quantity. Text such as "3.5" becomes 3.5.
                Cantidad = Val(Grid(Grid.Columns("CANTIDAD").Index, renglon).Value)
                c1 = Grid(Grid.Columns("COSTO").Index, renglon).Value
                PartidaRenglon = PartidasTabla.NewRow()
                PartidaRenglon("IDDOCTO") = 0
                PartidaRenglon("NUM_PARTIDA") = renglon + 1
                PartidaRenglon("CODIGO") = Grid(Grid.Columns("CODIGO").Index, renglon).Value
                PartidaRenglon("UMEDIDA") = Grid(Grid.Columns("UMED").Index, renglon).Value
                PartidaRenglon("CANTIDAD") = Cantidad

                ' The cost is split again for the document lines. The per-unit IVA and IEPS are
                ' then multiplied by the quantity. For example, 2 units with a unit IVA of 16 give
                ' a line IVA of 32.
                PreciosSinImp = PrecioSINImp(c1, Grid(Grid.Columns("%IEPS").Index, renglon).Value, Grid(Grid.Columns("%IVA").Index, renglon).Value)
                c1 = PreciosSinImp.Precio

                PartidaRenglon("COSTO") = c1
                PartidaRenglon("IVA_PORC") = Val(Grid(Grid.Columns("%IVA").Index, renglon).Value)
                PartidaRenglon("IEPS_PORC") = Val(Grid(Grid.Columns("%IEPS").Index, renglon).Value)
                PartidaRenglon("DESCUENTO_PORC") = 0
                PartidaRenglon("IVA") = PreciosSinImp.IVA * Cantidad
                PartidaRenglon("IEPS") = PreciosSinImp.IEPS * Cantidad
                PartidaRenglon("DESCUENTO") = 0

                PartidaRenglon("SUBTOTAL_ANTES_DESC") = PreciosSinImp.Precio * Cantidad
                PartidaRenglon("SUBTOTAL_DESP_DESC") = (PreciosSinImp.Precio * Cantidad)
                ' The line total is copied as shown in the grid and is not recomputed from the
                ' pre-tax parts.
                PartidaRenglon("TOTAL") = Grid(Grid.Columns("TOTAL").Index, renglon).Value

                If EsCompra = True Then
                    PartidaRenglon("DEVOLUCIONES") = 0
                End If
                PartidasTabla.Rows.Add(PartidaRenglon)
            Next
            Dim ds As New clsDocto.clsDocto
            If EsCompra = True Then
                ' A purchase saves to COMPRAS and adds stock. A return saves to DEVOLUCIONESCMPA
                ' and removes stock. The returned document ID is stored in the form's ID field.
                ID = ds.GrabaDoctoAtomico(CabezaTabla, PartidasTabla, "COMPRAS", Cnn, Trans)
                Minventario.EntradaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, Cnn, Trans, True, False)
            Else
                ID = ds.GrabaDoctoAtomico(CabezaTabla, PartidasTabla, "DEVOLUCIONESCMPA", Cnn, Trans)
                Minventario.SalidaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, Cnn, Trans, True, False, False)

            End If

            ' A checked chkAfectar records the amount as a cash-register movement. A purchase is
            ' an expense ("E", sign -1) and a return is an income ("I", sign +1).
            If chkAfectar.Checked = True Then
                Dim tIngresos As DataTable
                Dim rend As DataRow
                Dim Columna As DataColumn
                Dim Columna1 As DataColumn
                Dim IngresoEgreso As Integer
                tIngresos = New DataTable()

                ' The INGRESOS table is built column by column here, with integer CAJA and double
                ' CANTIDAD and IMPORTE, and holds the single movement row.
                tIngresos = New DataTable("INGRESOS")
                Columna = New DataColumn("CAJA")
                Columna.DataType = System.Type.GetType("System.Int32")
                tIngresos.Columns.Add(Columna)

                tIngresos.Columns.Add("TIPO")
                tIngresos.Columns.Add("CONCEPTO")
                tIngresos.Columns.Add("REFERENCIA")
                tIngresos.Columns.Add("OBSERVACIONES")
                Columna = New DataColumn("CANTIDAD")
                Columna.DataType = System.Type.GetType("System.Double")
                tIngresos.Columns.Add(Columna)
                Columna1 = New DataColumn("IMPORTE")
                Columna1.DataType = System.Type.GetType("System.Double")
                tIngresos.Columns.Add(Columna1)
                tIngresos.Columns.Add("STATUS")
                rend = tIngresos.NewRow()
                If EsCompra = True Then
                    rend("TIPO") = "E"
                    IngresoEgreso = -1
                Else
                    rend("TIPO") = "I"
                    IngresoEgreso = 1
                End If
                rend("CONCEPTO") = Conceptos(cboConcepto.SelectedIndex).Clave
                ' Int rounds toward negative infinity. A purchase total of 150.75 becomes
                ' Int(-150.75) = -151, while a return of 150.75 becomes 150.
                rend("CANTIDAD") = Int(txtTotal.Valor * IngresoEgreso)
                rend("IMPORTE") = Int(txtTotal.Valor * IngresoEgreso)
                rend("STATUS") = "A"
                rend("CAJA") = GlobalCaja
                rend("REFERENCIA") = ""
                rend("OBSERVACIONES") = txtObservaciones.Texto
                tIngresos.Rows.Add(rend)
                ds.GrabaIngresoEgresoAtomico(tIngresos, txtFecha.Fecha, Cnn, Trans, GlobalUsuario, GlobalCaja, 0, False)
            Else


                If AfectarCXP = True Then

                    Dim f As New clsCxP.clsCxP()
                    Dim ref As String
                    ' The payable entry is dated today in dd/MM/yy format, uses FechaV as its due
                    ' date, and references serie-folio.
                    ref = f.CreaMovimientoCXPAtomico(Cnn, Trans, "COMP", GlobalUsuario, txtProveedor.Texto, Format(Date.Now(), "dd/MM/yy"), FechaV, True, txtTotal.Valor, txtRefProv.Texto, txtSerie.Texto + "-" + txtFolio.Texto, "", 0, False, False, "A", 0, False, "", "", False)
                    ' Success is recognised only by this exact text. Any other returned text is
                    ' shown as the error after the whole transaction is rolled back.
                    If ref <> "Movimiento creado con éxito" Then
                        Trans.Rollback()
                        Cnn.Close()
                        Mensaje.Mensaje("Error al registrar el documento." + vbCrLf + ref, "", True, False, True)
                        Exit Sub
                    End If
                    Beep()

                End If
            End If
            ' Nothing written above becomes permanent until this commit.
            Trans.Commit()
        Catch ex As Exception

            ' The rollback has its own Try, so a rollback that fails still shows a message and
            ' leaves the method instead of raising a second error.
            Try
                Trans.Rollback()
                Cnn.Close()
                Mensaje.Mensaje("Error al registrar el documento." + vbCrLf + ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As System.Exception
                Mensaje.Mensaje("Error al registrar el documento." + vbCrLf + exRollback.Message, exRollback.Message, True, False, True)

                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                Exit Sub
            End Try
        End Try
        ' The connection is closed only on the success path, because both error paths already
        ' closed it or left the method.
        Cnn.Close()
        lblTallaColor.Visible = False
        Dim Mensaj As String = ""

        If FolioAnterior <> Val(txtFolio.Texto) Then
            Mensaj = "Por actualización el Folio a cambiado a " + txtFolio.Texto + "."
        End If
        ' Lote.ini is deleted once the document is saved.
        If IO.File.Exists(AppPath() + "\Lote.ini") = True Then
            IO.File.Delete(AppPath() + "\Lote.ini")
        End If
        Mensaje.Mensaje("Documento registrado con éxito.", Mensaj, True, False, True)
        Dim Imprimio As Boolean = False
        ' The payment-receipt prompt appears only for cash-settled documents, and only when
        ' NoImprimir is False.
        If chkAfectar.Checked = True Then
            If NoImprimir = True Then
                Mensaje.Mensaje("Documento registrado con éxito", "", True, False, True)
            Else
                If Mensaje.Mensaje("Documento registrado con éxito", "¿Deseas imprimir el comprobante de pago?", True, True, True) = True Then
                    Imprimir()
                    Imprimio = True
                End If
            End If
        End If
        If NoImprimir = False Then
            If Mensaje.Mensaje("¿Deseas imprimir el registro de la compra?", "", True, True, True) = True Then
                ImprimirCompra()
                Imprimio = True
            End If
            ' When nothing was printed, the drawer is opened through the POS printer named in
            ' Conf.ini under IMPRESORAPOS.
            If Imprimio = False Then
                Dim CT As New LibPrintTicketMatriz.Class1.CreaTicket
                Dim Impre As String
                Impre = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
                CT.impresora = Impre
                CT.AbreCajon()

            End If

        End If
        btnPreciar.Enabled = ObtenerDatosIni(AppPath() + "\Tema.ini", "DATOS", "SAPO20", False)
        btnPreciar.Enabled = True
        btnNuevo.Enabled = True
        btnImprimir.Enabled = True
        btnImprimir.Visible = True
        ' After saving, the capture controls are locked so the same document cannot be saved
        ' twice. Only New, Print and Preciar stay usable.
        btnAceptar.Enabled = False
        txtProveedor.Enabled = False
        txtFecha.Enabled = False

        txtReferencia.Enabled = False
        txtReferencia.Enabled = False
        cboDocumento.Enabled = False
        txtCodigo.Enabled = False
        txtCantidad.Enabled = False
        txtCosto.Enabled = False
        txtObservaciones.Enabled = False
        btnInvertir.Enabled = False
        cboConcepto.Enabled = False

        ' The grid is made read-only and switched to full-row selection so the saved lines can be
        ' viewed but not edited.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

    End Sub

End Class
