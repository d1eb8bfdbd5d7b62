' Event handlers for a quotation form. One path prints a saved quotation: its header and its lines
' are written to an XML file, and a report class reads that file. Load either prepares a new
' capture or fills read-only controls and a grid from a stored quotation. Other handlers reprice
' grid rows, apply document-type flags from DEF_DOCTOS, cancel a quotation and run a floating
' price picker. The handlers share form-level state such as ID, Concepto, Paper, Renglon, Columna,
' RengloPrecios and the capture flags. A handler that moves the grid cursor sets Renglon and
' Columna first and then enables tmrPosicionar, which applies them later.
Imports clsFacturas.modFacturas
Imports ClassLibrary1
Imports clsConexiones
Imports clsFiltroVistas
Imports clsProcedures
Imports clsProcedures.clsOperaciones

Partial Public Class frmCotizaciones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks frmRuta for a print format and finds the quotation ID by folio and series. It then
    ''' fills one DataSet from a batched query, header joined to client and lines joined to
    ''' inventory, writes it with its schema to an XML file, and passes that file with the format to
    ''' the report class. It stops silently if the dialog is not confirmed or the connection fails,
    ''' and shows a message if no quotation matches.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim op As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Dim dbRow As DataRow
        Dim Resultado As String
        Dim dsReporte As DataSet
        Dim Daux As SqlClient.SqlDataAdapter
        Dim dt As DataTable
        RutaXML = "c:\xml\"


        Dim frm As New frmRuta
        frm.TDocto = frmRuta.tipoDocumento.Cotizaciones
        frm.ShowDialog()

        ' Ok is False when the dialog was not confirmed, so nothing is queried.
        If frm.Ok = False Then
            frm = Nothing
            Exit Sub
        End If

        Dim Formato = frm.Formato
        frm = Nothing

        Cursor = Cursors.WaitCursor

        op = New clsConexiones.clsConexiones
        cn = New SqlClient.SqlConnection
        ' The cursor is restored before leaving so the form does not stay in the wait state.
        If op.Conexion(cn) = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim dtFolio As DataTable

        Dim DtReporte, DTImprimir As DataTable
        Dim Archivo As String
        Dim SQL As String
        DtReporte = New DataTable()
        dsReporte = New DataSet()

        ' This header query is only built here; it runs later as the first statement of the batch.
        ' Val turns a non-numeric folio into 0, and single quotes in the series are doubled.
        SQL = "SELECT     dbo.COTIZACIONES_CAB.*, dbo.CLIENTES.*  FROM dbo.COTIZACIONES_CAB INNER JOIN  dbo.CLIENTES ON dbo.COTIZACIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE  WHERE dbo.COTIZACIONES_CAB.FOLIO = " & Val(txtFolio.Texto) & " AND dbo.COTIZACIONES_CAB.SERIE = '" & Replace(txtSerie.Texto, "'", "''") & "'"

        dtFolio = New DataTable()

        ' Looking up the ID also checks that the quotation exists before the batch is run.
        dtFolio = op.LeerSQL("SELECT ID FROM COTIZACIONES_CAB WHERE FOLIO = " & Val(txtFolio.Texto) & " AND SERIE = '" & Replace(txtSerie.Texto, "'", "''") & "'", cn)
        If dtFolio.Rows.Count = 0 Then
            cn.Close()
            Cursor = Cursors.Default
            Mensaje.Mensaje("No se encuentra registrada la cotización que deseas imprimir.", "", True, False, True)
            Exit Sub
        End If
        dbRow = dtFolio(0)

        ' ID is the form-level field, so it also changes what btnExtras later passes as IDDocto.
        ID = dbRow("ID")
        dtFolio = Nothing

        ' The two statements are joined by a semicolon, so Fill creates two tables in this order;
        ' the renames below depend on that order.
        SQL = SQL & ";" & "SELECT     dbo.COTIZACIONES_PART.*, dbo.INVENTARIO.*  FROM   dbo.COTIZACIONES_PART INNER JOIN  dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.COTIZACIONES_PART.IDDOCTO = " & ID

        Daux = New SqlClient.SqlDataAdapter(SQL, cn)
        Daux.Fill(dsReporte)

        ' These names become the table names written into the XML file.
        dsReporte.Tables(0).TableName = "CABEZA"
        dsReporte.Tables(1).TableName = "PARTIDAS"

        cn.Close()

        Resultado = ""
        Archivo = AppPath()

        ' The root of the application path, the drive: "C:\App" gives "C:\XML\Cotizacion.xml".
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\Cotizacion.xml"

        ' WriteSchema stores column types along with the data, so a reader can rebuild both tables
        ' with their types.
        dsReporte.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default

        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones

        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Formato
        Reporte.Titulo = "Impresión de Cotización"
        Reporte.Periodo = ""
        ' The format chosen in frmRuta and the XML path are the report's only inputs here.
        Reporte.SeleccionFormato(Formato, Archivo)

        Reporte = Nothing
    End Sub

    ''' <summary>
    ''' Reads flags from Conf.ini and fills the eight price lists, then branches on Editar. A new
    ''' capture sets up the grid, the date and the starting cell. Editing loads the quotation for
    ''' Serie and Folio into disabled controls and a grid that only the code can edit.
    ''' </summary>
    Private Sub frmCotizaciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrecioPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False)
        VenderAbajo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)
        txtUsuario.Texto = GlobalUsuario
        btnExtras.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", False)
        imgSync.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NUBE", False)

        ' In Paper mode, prices are shown without VAT: the IVA checkbox is hidden and prices are
        ' divided by the VAT factor further down.
        Paper = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False)
        If Paper = True Then
            chkIVA.Visible = False
        End If


        ' Item order matters. Index n-1 holds PRECIOn, so a stored LISTA_PRECIOS of n maps to
        ' index n-1, and CambiaPrecios uses the item text as a column name. Setting SelectedIndex
        ' raises SelectedIndexChanged, which runs CambiaPrecios.
        With cboPrecio
            .Items.Add("PRECIO1")
            .Items.Add("PRECIO2")
            .Items.Add("PRECIO3")
            .Items.Add("PRECIO4")
            .Items.Add("PRECIO5")
            .Items.Add("PRECIO6")
            .Items.Add("PRECIO7")
            .Items.Add("PRECIO8")
            .SelectedIndex = 0
        End With

        If Editar = False Then
            btnImportar.Enabled = True
            ColumnasGrid()

            txtFecha.Fecha = DameFecha()
            txtUsuario.Texto = GlobalUsuario
            ' tmrPosicionar picks up Renglon and Columna and puts the cursor on the first row's
            ' quantity cell.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            tmrPosicionar.Enabled = True
            Numerar()
            PV = True

            CargarConf()

        Else
            btnEditar.Visible = True

            btnImprimir.Enabled = True
            ' Permission 1400 is required to print. Without it the quotation is still shown, but
            ' printing stays disabled.
            If Acceso.Acceso(1400, False, "") = False Then
                btnImprimir.Enabled = False
            End If
            btnExportar.Enabled = True
            Me.CancelButton = btnCerrar

            btnAceptar.Enabled = False
            btnNuevo.Visible = False
            cboPrecio.Enabled = False
            Dim op As New clsConexiones.clsConexiones
            Dim cn As New SqlClient.SqlConnection
            If op.Conexion(cn) = False Then Exit Sub
            Dim dt, dt1 As DataTable
            Dim dbRow As DataRow


            dt = op.LeerSQL("Select * from COTIZACIONES_CAB    where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, cn)
            dbRow = dt(0)

            txtSerie.Texto = Serie
            txtFolio.Texto = Folio

            dt1 = New DataTable
            ' The concept name is the only combo item. Selecting index 0 raises
            ' cboDocumento_SelectedIndexChanged, which sets Concepto again from Doctos and runs
            ' CargaComportamiento.
            dt1 = op.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & dbRow("DOCUMENTO") & "'", cn)
            cboDocumento.Items.Add(dt1(0)(0))
            dt1 = Nothing
            Concepto = dbRow("DOCUMENTO")
            cboDocumento.SelectedIndex = 0
            cboDocumento.Enabled = False

            ' LISTA_PRECIOS 1 to 8 maps to index 0 to 7; for example, 3 selects PRECIO3. The
            ' selection change raises a reprice.
            cboPrecio.SelectedIndex = dbRow("LISTA_PRECIOS") - 1
            cboPrecio.Enabled = False

            ID = dbRow("ID")

            txtFecha.Fecha = dbRow("FECHA")
            txtFecha.Enabled = False

            txtCliente.Texto = dbRow("CLIENTE")
            txtCliente.Enabled = False
            txtVendedor.Enabled = False
            txtDescuentoGeneral.Enabled = False

            ' For the client key MOSTR the name comes from the header's TXTLIBRE1 field instead of
            ' the client catalogue.
            If txtCliente.Texto = "MOSTR" Then
                txtNombreCliente.Texto = dbRow("TXTLIBRE1")
            Else
                Dim Cl As New clsProcedures.clsProcedures
                Dim cl1 As DataRow
                cl1 = Cl.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
                txtNombreCliente.Texto = cl1("NOMBRE")
                Cl = Nothing
            End If

            txtUsuario.Texto = dbRow("USUARIO")
            txtFolio.Texto = dbRow("FOLIO")

            txtSubTotal.Valor = dbRow("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = dbRow("DESCUENTO_MONTO")
            txtIVA.Valor = dbRow("IVA")
            txtIEPS.Valor = dbRow("IEPS")
            txtTotal.Valor = dbRow("TOTAL")
            txtObservaciones.Text = dbRow("OBSERVACIONES")
            txtObservaciones.Enabled = False

            txtUsuario.Texto = dbRow("USUARIO")
            ' The aliases (PRECIO, %DESCTO, %IVA, SUBTOTAL and others) are the column names the
            ' rest of the form uses to reach cells, as in Grid.Columns("PRECIO").
            dt = op.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS UMED, dbo.COTIZACIONES_PART.CANTIDAD, dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " +
                            " dbo.COTIZACIONES_PART.PRECIO_LISTA AS PRECIO, dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],  " +
                            "  dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO, dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,  " +
                            " dbo.COTIZACIONES_PART.TOTAL, dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS PREC_DESC, dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS SUB_DESC FROM         dbo.COTIZACIONES_PART INNER JOIN " +
                            " dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " +
                            " WHERE(dbo.COTIZACIONES_PART.IDDOCTO = " & ID & ")", cn)
            cn.Close()

            With Grid
                .DataSource = dt
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            End With

            ' The displayed PRECIO is divided by (1 + %IVA/100). For example, 116 with 16% VAT
            ' shows as 100. The header totals loaded above are not changed.
            If Paper = True Then
                For I = 0 To Grid.Rows.Count - 1
                    Grid.Item(Grid.Columns("PRECIO").Index, I).Value = Grid.Item(Grid.Columns("PRECIO").Index, I).Value / (1 + Grid.Item(Grid.Columns("%IVA").Index, I).Value / 100)
                Next
            End If

            AjustaGrid()

            ' ABAJO and TIPO are added hidden after AjustaGrid, so the edit grid carries the same
            ' extra columns by name.
            Grid.Columns.Add("ABAJO", "ABAJO")
            Grid.Columns.Add("TIPO", "TIPO")
            Grid.Columns("ABAJO").Visible = False
            Grid.Columns("TIPO").Visible = False
            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray

            ' The cancel button appears only when Cancelar is set, and it is enabled only with
            ' permission 703.
            If Cancelar = True Then
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(703, False, "")
            End If

        End If


    End Sub

    ''' <summary>
    ''' Focus moves to the general discount if it is visible, otherwise to the seller if it is
    ''' visible and enabled, otherwise to the first quantity cell through the timer.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        If txtDescuentoGeneral.Visible = True Then

            txtDescuentoGeneral.Enfoca()
        ElseIf txtVendedor.Visible = True And txtVendedor.Enabled = True Then
            txtVendedor.Focus()
        Else

            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Requires permission 1102, a client key, and a resolved name, since an empty name means the
    ''' key was not found. It then loads the client editor late-bound by class name through Tardio.
    ''' Because frm is Object, the EditarCliente call is resolved at run time.
    ''' </summary>
    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        If Acceso.Acceso(1102, True, "") = False Then
            Exit Sub
        End If
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If

        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        Dim frm As Object

        frm = Tardio("clsClientes.clsClientes")

        frm.EditarCliente(txtCliente.Texto, False)
    End Sub


    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        CambiaPrecios()
    End Sub

    ''' <summary>
    ''' For each grid row up to the first one with a DBNull quantity, reads the price from the
    ''' column named by the chosen list, together with P_IVA and MONEDA. When the MONEDA flag is on,
    ''' it converts USD prices by txtTC. In Paper mode it removes VAT. It then writes PRECIO, copies
    ''' the general discount into %DESCTO if asked, and recalculates the row through Calculos.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Dim cn As New SqlClient.SqlConnection
        Try

            Dim op As New clsConexiones.clsConexiones
            Dim Codigo As String
            Dim dbrow As DataRow
            Dim Multimoneda As Boolean
            Dim Precio As Double


            If op.Conexion(cn) = False Then Exit Sub

            For X = 0 To Grid.Rows.Count - 1
                ' A DBNull quantity marks the end of the captured rows, so the loop stops there.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, X).Value Is DBNull.Value Then Exit For
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, X).Value
                ' A row without a code stops repricing for every row after it. Any exception is
                ' shown by the Catch below, and the later rows keep their old prices.
                If Codigo Is Nothing Then Exit Sub
                ' The combo text is used as a column name; for example, PRECIO2 requests "PRECIO2,
                ' P_IVA, MONEDA", so dbrow(0) is the list price.
                dbrow = op.BuscaCodigo(Codigo, cboPrecio.Text + ", P_IVA" + ", MONEDA", cn)
                Precio = dbrow(0)
                Multimoneda = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
                If Multimoneda = True Then
                    ' For example, a price of 10 USD with txtTC at 17.5 becomes 175.
                    If dbrow("MONEDA") = "USD" Then Precio = Precio * txtTC.Valor
                End If

                If Paper = True Then
                    ' VAT is removed after any currency conversion: 175 with P_IVA 16 becomes
                    ' about 150.86.
                    Precio = Precio / (1 + dbrow("P_IVA") / 100)
                End If

                Grid.Item(Grid.Columns("PRECIO").Index, X).Value = Precio
                If CambiarDescto = True Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, X).Value = txtDescuentoGeneral.Valor
                End If
                Calculos(X)
            Next
            cn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Finally also runs on the early Exit Sub paths inside Try, so the connection is
            ' closed when the connection attempt fails or a row has no code.
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each width change is saved in COTIZACIONES.ini under the column's name.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\COTIZACIONES.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub
    ''' <summary>
    ''' The combo index is used as the index into Doctos, so the combo items and the Doctos entries
    ''' must be in the same order.
    ''' </summary>
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        CargaComportamiento(Concepto)


    End Sub

    ''' <summary>
    ''' Reads the DEF_DOCTOS row for the given key and copies its flags into form fields and control
    ''' visibility. An empty key does nothing. If no row is found, a message is shown and Aceptar is
    ''' disabled.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        Dim op As clsConexiones.clsConexiones
        Dim cn As SqlClient.SqlConnection
        Dim dRow As DataRow
        Dim dt As DataTable
        Dim SQL As String
        If Concepto = "" Then Exit Sub

        op = New clsConexiones.clsConexiones()
        cn = New SqlClient.SqlConnection()

        If (op.Conexion(cn) = False) Then Exit Sub
        SQL = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO," +
        " ULTIMO_COSTO, CONCEPTOCXCP,  CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE, CAPTURA_IVA " +
        " FROM DEF_DOCTOS WHERE CLAVE='" + Replace(Concepto, "'", "''") & "'"
        dt = op.LeerSQL(SQL, cn)
        cn.Close()
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)

            btnAceptar.Enabled = False
            Exit Sub
        End If

        txtUsuario.Texto = GlobalUsuario

        dRow = dt.Rows(0)

        Me.Text = "[" + Concepto + "] " & dRow("CONCEPTO")
        ' Only a new document takes its series and next folio from the document definition; when
        ' editing, the loaded values are kept.
        If Editando = False Then
            txtSerie.Texto = dRow("SERIE")
            txtFolio.Texto = dRow("FOLIO")
        End If
        CapturarDesctoCabeza = dRow("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = dRow("CAPTURA_DESC_PART")
        CapturaIVA = dRow("CAPTURA_IVA")
        AfectaCtoPromedio = dRow("COSTO_PROMEDIO")
        AfectaUltCosto = dRow("ULTIMO_COSTO")


        CapturaVendedor = dRow("CAPTURA_VENDEDOR")
        PRECIO_CABEZA = dRow("PRECIO_CABEZA")
        MODIFICAR_PRECIOS = dRow("MODIFICAR_PRECIOS")

        LISTA_PRECIOS = dRow("LISTA_PRECIOS")
        txtVendedor.Visible = CapturaVendedor
        lblVendedor.Visible = CapturaVendedor


        lblPrecio.Enabled = PRECIO_CABEZA
        cboPrecio.Enabled = PRECIO_CABEZA

        ' The same n to n-1 mapping as in Load; the change of selection raises a reprice of every
        ' captured row.
        If Editando = False Then cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
        SePuedeCancelar = dRow("CANCELABLE")
        lblDesctoGeneral.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza
    End Sub


    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub txtVendedor_Avanza() Handles txtVendedor.Avanza
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        tmrPosicionar.Enabled = True

    End Sub

    Private Sub txtVendedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

    End Sub

    ''' <summary>
    ''' Leaving the client box loads the client's data through DatosCliente.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus

        DatosCliente()

    End Sub

    Private Sub txtVendedor_txtLostFocus() Handles txtVendedor.txtLostFocus
        DatosVendedor()
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    ''' <summary>
    ''' After confirmation, marks the quotation with STATUS 'C' by series and folio. The header and
    ''' lines stay stored, and only the label and the button change on screen.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim op As clsConexiones.clsConexiones
        Dim cn As SqlClient.SqlConnection
        Dim dt As DataTable

        ' DefaultButton2 makes No the default answer, so pressing Enter does not cancel the
        ' quotation.
        If MsgBox("¿Deseas cancelar la cotización?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If

        op = New clsConexiones.clsConexiones
        cn = New SqlClient.SqlConnection
        If op.Conexion(cn) = False Then Exit Sub
        dt = New DataTable

        op.EjecutaSQL("UPDATE COTIZACIONES_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & Val(txtFolio.Texto), cn)
        cn.Close()

        lblCancelado.Visible = True
        btnCancelar.Enabled = False
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        txtCliente.Enfoca()

    End Sub

    Private Sub txtFecha_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.Load

    End Sub
    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza

        If txtVendedor.Visible = True Then
            txtVendedor.Enfoca()
        Else
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The value on entry is kept so that lost focus can tell whether the discount really changed.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor

    End Sub

    ''' <summary>
    ''' An unchanged value skips the reprice. A changed value reprices every row and overwrites each
    ''' row's %DESCTO with the general discount.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor = DesctoAnterior Then Exit Sub
        CambiaPrecios(True)

    End Sub

    Private Sub gridPrecios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridPrecios.KeyDown

        ' Enter is marked handled so the picker grid does not also move to the next row before the
        ' price is taken.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True

            RegresaPrecio()
            tmrPosicionar.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The picker closes when it loses focus, even if no price was chosen.
    ''' </summary>
    Private Sub gridPrecios_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.LostFocus
        panelPrecios.Visible = False

    End Sub
    Private Sub gridPrecios_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.DoubleClick

        RegresaPrecio()
    End Sub
    ''' <summary>
    ''' Copies the chosen price into PRECIO of row RengloPrecios, recalculates that row, and moves
    ''' the cursor. With line discounts enabled it goes to that row's %DESCTO and starts editing;
    ''' otherwise it goes to the next row's quantity cell. Totals are refreshed last.
    ''' </summary>
    Private Sub RegresaPrecio()
        Dim Precio As Double = gridPrecios.Item(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value
        Grid.Item(Grid.Columns("PRECIO").Index, RengloPrecios).Value = Precio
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
        Totales()

    End Sub

    ''' <summary>
    ''' Both timers are stopped so tmrPosicionar does not move the cursor while the picker is open.
    ''' The panel is placed over the current cell by adding the grid's location to the cell
    ''' rectangle, which is measured relative to the grid.
    ''' </summary>
    Private Sub tmrPosicionarPrecios_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionarPrecios.Tick
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        RengloPrecios = Grid.CurrentRow.Index
        CargarPrecios(strCodigoPrecios)
        Dim Rect As Rectangle
        Rect = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
        panelPrecios.Location = New System.Drawing.Point(Rect.Location.X + Grid.Location.X, Rect.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True

        gridPrecios.Focus()
        ' The first price is selected, so an immediate Enter takes it.
        gridPrecios.CurrentCell = gridPrecios.Item(0, 0)
    End Sub

    ''' <summary>
    ''' The extras window receives this quotation's series, folio, ID and the type "COT", and it
    ''' opens without blocking the form.
    ''' </summary>
    Private Sub btnExtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtras.Click
        Dim hf As New frmExtras

        hf.Serie = txtSerie.Texto
        hf.Folio = txtFolio.Texto
        hf.IDDocto = ID
        hf.Tipo = "COT"
        hf.Show()

    End Sub

    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        Dim hf As New clsExportar
        hf.Exportar("COTIZACIONES", txtSerie.Texto, txtFolio.Texto)
        hf = Nothing
    End Sub

    ''' <summary>
    ''' CheckFileExists is False, so a typed name is accepted. Closing the dialog leaves FileName
    ''' empty, which exits here. Export is enabled once Importar has run.
    ''' </summary>
    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        Dim open As OpenFileDialog
        Dim Archivo As String
        open = New OpenFileDialog
        open.Filter = "Archivos Modelo (*.mod)|*.mod"

        open.CheckFileExists = False
        open.Title = "Selección del archivo"
        open.ShowDialog()
        If open.FileName = "" Then Exit Sub
        Archivo = open.FileName

        Importar(Archivo)

        btnExportar.Enabled = True
    End Sub
End Class
