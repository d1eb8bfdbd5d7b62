' Sets up an invoice form that either prepares an empty line-item grid for a new document or shows
' an existing invoice read-only. On load it reads flags from section DATOS of Conf.ini beside the
' application, which drive which controls are visible, then branches on Editar. For a new document
' it loads the policy data and builds the grid columns through ColumnasGrid, which needs
' VariosDescuentos read first. For an existing one it reads the header by Serie and Folio and the
' lines by the header ID through LeerConsulta, all on one connection that is closed once the lines
' are loaded. The grid is then bound straight to the lines table. The elaboration combo only
' toggles the reference-document field.
Imports clsAccesos
Imports System.Math
Imports System.IO.File
Imports System.Xml.Serialization
Imports BigTextPaint_NET
Imports clsProcedures.clsProcedures
Imports clsConexiones.clsConexiones
Imports System.Net.Mail
Imports System.Data.SqlClient

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every grid column in a fixed order. Other code finds columns by these names, so
    ''' renaming one here breaks those lookups. The two extra discount columns depend on
    ''' VariosDescuentos, which Load reads before it calls this method.
    ''' </summary>
    Private Sub ColumnasGrid()
        ' Several of these variables are assigned twice below (textCellStyle1 and textCellStyle3).
        ' Each assignment creates a new column object, so reusing a variable leaves the column
        ' already added untouched.
        Dim textCellStyle As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle1 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle2 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle3 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle4 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle5 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle6 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle7 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle8 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle9 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyleOBS As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyleCP As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyleCUANTOS As DataGridViewTextBoxColumn = Nothing
        Dim textCellStylePP As DataGridViewTextBoxColumn = Nothing

        Dim dc As DataGridViewColumn

        With Grid
            ' Clearing first lets the method run again without duplicating columns.
            .Columns.Clear()
            ' Columns added by name and header only are plain text columns with no ValueType or
            ' NullValue.
            .Columns.Add("RENGLON", "RENGLON")

            textCellStyle = New DataGridViewTextBoxColumn()
            textCellStyle.DefaultCellStyle.NullValue = "0"
            textCellStyle.HeaderText = "CANTIDAD"
            textCellStyle.Name = "CANTIDAD"
            ' Typed column: edits are parsed as Double, and an empty cell shows the NullValue text
            ' "0".
            textCellStyle.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("UMED", "UMED")

            textCellStyle7 = New DataGridViewTextBoxColumn()
            textCellStyle7.DefaultCellStyle.NullValue = "0.00"
            textCellStyle7.HeaderText = "PRECIO"
            textCellStyle7.Name = "PRECIO"
            textCellStyle7.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle7)

            textCellStyle1 = New DataGridViewTextBoxColumn()
            textCellStyle1.DefaultCellStyle.NullValue = "0"
            textCellStyle1.HeaderText = "%DESCTO"
            textCellStyle1.Name = "%DESCTO"
            textCellStyle1.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle1)

            ' When present, these two columns sit right after %DESCTO, so every later column moves
            ' two positions. Lookups by name are unaffected; lookups by position are not.
            If VariosDescuentos Then
                Dim textCellStyle10 As DataGridViewTextBoxColumn
                textCellStyle10 = New DataGridViewTextBoxColumn()
                textCellStyle10.DefaultCellStyle.NullValue = "0"
                textCellStyle10.HeaderText = "%DESCTO2"
                textCellStyle10.Name = "%DESCTO2"
                textCellStyle10.ValueType = Type.GetType("System.Double")
                .Columns.Add(textCellStyle10)

                Dim textCellStyle11 As DataGridViewTextBoxColumn
                textCellStyle11 = New DataGridViewTextBoxColumn()
                textCellStyle11.DefaultCellStyle.NullValue = "0"
                textCellStyle11.HeaderText = "%DESCTO3"
                textCellStyle11.Name = "%DESCTO3"
                textCellStyle11.ValueType = Type.GetType("System.Double")
                .Columns.Add(textCellStyle11)
            End If


            textCellStyle6 = New DataGridViewTextBoxColumn()
            textCellStyle6.DefaultCellStyle.NullValue = "0.00"
            textCellStyle6.HeaderText = "PREC_DESC"
            textCellStyle6.Name = "PREC_DESC"
            textCellStyle6.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle6)

            textCellStyle3 = New DataGridViewTextBoxColumn()
            textCellStyle3.DefaultCellStyle.NullValue = "0"
            textCellStyle3.HeaderText = "%IVA"
            textCellStyle3.Name = "%IVA"
            textCellStyle3.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle3)

            textCellStyle2 = New DataGridViewTextBoxColumn()
            textCellStyle2.DefaultCellStyle.NullValue = "0"
            textCellStyle2.HeaderText = "%IEPS"
            textCellStyle2.Name = "%IEPS"
            textCellStyle2.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle2)

            textCellStyle8 = New DataGridViewTextBoxColumn()
            ' N2 shows two decimals with group separators, for example 1234.5 as 1,234.50. PRECIO
            ' and PREC_DESC have no Format, so they show the raw Double.
            textCellStyle8.DefaultCellStyle.Format = "N2"
            textCellStyle8.DefaultCellStyle.NullValue = "0.00"
            textCellStyle8.HeaderText = "SUBTOTAL"
            textCellStyle8.Name = "SUBTOTAL"
            textCellStyle8.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle8)


            textCellStyle4 = New DataGridViewTextBoxColumn()
            textCellStyle4.DefaultCellStyle.Format = "N2"
            textCellStyle4.DefaultCellStyle.NullValue = "0.00"
            textCellStyle4.HeaderText = "DESCUENTO"
            textCellStyle4.Name = "DESCUENTO"
            textCellStyle4.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle4)

            textCellStyle9 = New DataGridViewTextBoxColumn()
            textCellStyle9.DefaultCellStyle.Format = "N2"
            textCellStyle9.DefaultCellStyle.NullValue = "0.00"
            textCellStyle9.HeaderText = "SUB_DESC"
            textCellStyle9.Name = "SUB_DESC"
            textCellStyle9.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle9)

            textCellStyle5 = New DataGridViewTextBoxColumn()
            textCellStyle5.DefaultCellStyle.Format = "N2"
            textCellStyle5.DefaultCellStyle.NullValue = "0.00"
            textCellStyle5.HeaderText = "IEPS"
            textCellStyle5.Name = "IEPS"
            textCellStyle5.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle5)

            ' textCellStyle3 was used for %IVA; this assignment builds a separate IVA amount
            ' column.
            textCellStyle3 = New DataGridViewTextBoxColumn()
            textCellStyle3.DefaultCellStyle.Format = "N2"
            textCellStyle3.DefaultCellStyle.NullValue = "0.00"
            textCellStyle3.HeaderText = "IVA"
            textCellStyle3.Name = "IVA"
            textCellStyle3.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle3)

            textCellStyle1 = New DataGridViewTextBoxColumn()
            textCellStyle1.DefaultCellStyle.Format = "N2"
            textCellStyle1.DefaultCellStyle.NullValue = "0.00"
            textCellStyle1.HeaderText = "TOTAL"
            textCellStyle1.Name = "TOTAL"
            textCellStyle1.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle1)

            .Columns.Add("TIPO", "TIPO")

            ' POLITICA has no ValueType, so it holds free text and shows an empty string when
            ' null.
            textCellStyleOBS = New DataGridViewTextBoxColumn()
            textCellStyleOBS.DefaultCellStyle.NullValue = ""
            textCellStyleOBS.Name = "POLITICA"
            textCellStyleOBS.HeaderText = "POLITICA"
            .Columns.Add(textCellStyleOBS)

            textCellStyleCP = New DataGridViewTextBoxColumn()
            textCellStyleCP.DefaultCellStyle.Format = "N2"
            textCellStyleCP.DefaultCellStyle.NullValue = "0.00"
            textCellStyleCP.HeaderText = "CP"
            textCellStyleCP.Name = "CP"
            textCellStyleCP.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyleCP)

            textCellStyleCUANTOS = New DataGridViewTextBoxColumn()
            textCellStyleCUANTOS.DefaultCellStyle.Format = "N2"
            textCellStyleCUANTOS.DefaultCellStyle.NullValue = "0.00"
            textCellStyleCUANTOS.HeaderText = "CUANTOS"
            textCellStyleCUANTOS.Name = "CUANTOS"
            textCellStyleCUANTOS.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyleCUANTOS)

            textCellStylePP = New DataGridViewTextBoxColumn()
            textCellStylePP.DefaultCellStyle.Format = "N2"
            textCellStylePP.DefaultCellStyle.NullValue = "0.00"
            textCellStylePP.HeaderText = "PP"
            textCellStylePP.Name = "PP"
            textCellStylePP.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStylePP)

            ' Widths are fixed by name here, so these lines must run after all the named columns
            ' exist.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35

            ' ABAJO is added last and hidden. It carries data without taking space in the view.
            .Columns.Add("ABAJO", "ABAJO")
            .Columns("ABAJO").Visible = False

            ' AjustaGrid runs only after the full column set exists, including the optional
            ' discount columns.
            AjustaGrid()

            ' With Programmatic sort mode a header click does not sort by itself. Rows change
            ' order only when code sorts the grid, so the RENGLON numbering keeps its sequence.
            For Each dc In .Columns
                dc.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

        End With
    End Sub
    ''' <summary>
    ''' Runs once when the form opens. It sets visibility from configuration, then either readies a
    ''' blank document or fills and locks every field from a stored invoice.
    ''' </summary>
    Private Sub frmFacturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim varioscortes As Boolean
        Dim boolRetencion As Boolean
        Dim MonedaHabilitada As Boolean
        Dim CnGnrl As SqlConnection = Nothing

        ' Any runtime error below jumps to control, which skips all remaining setup. For example,
        ' indexing the first header row when no invoice matches Serie and Folio lands there.
        On Error GoTo control

        ' Every flag below is read from section DATOS of Conf.ini in the application path. The
        ' result is assigned to the target variable or control property.
        MonedaHabilitada = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA")
        lblTC.Visible = MonedaHabilitada
        txtTC.Visible = MonedaHabilitada
        txtTC.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TC")
        NoCortar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOCORTAR")
        Quanolia = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA")
        Paper = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER")
        chkIVA.Visible = Paper
        VenderAbajo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO")
        ' TIPOCAJA is the only read here that passes a fifth argument, "VENTAS".
        TIPOCAJA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        PrecioPos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE")
        FormaPago = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMAPAGOFACT")
        btnExtras.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS")
        boolRetencion = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RETENCION")
        lblPRetIVA.Visible = boolRetencion
        txtPRetIVA.Visible = boolRetencion
        lblPRetISR.Visible = boolRetencion
        txtPRetISR.Visible = boolRetencion

        CR = 0

        ' ReDim with upper bound 0 leaves each promotion array with one element at index 0 and
        ' discards its earlier contents.
        ReDim PromoCabeza(0)
        ReDim PromoPart(0)
        ReDim PromoDescto(0)
        ReDim PromoPrecio(0)

        chkActivas.Checked = GloActivos
        chkPagadas.Checked = GloPagados

        ' With CORTETODAS set, the checkbox states taken from GloActivos and GloPagados above are
        ' overridden.
        varioscortes = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTETODAS")
        VariosDescuentos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESC")

        If VariosDescuentos Then
            txtDescto2.Visible = True
            txtDescto3.Visible = True
        End If
        ' StatusTicket is a SQL filter fragment. With CORTETODAS it matches status A or P.
        ' Otherwise GloActivos wins when both globals are true. When neither is true, StatusTicket
        ' keeps whatever value it already had.
        If varioscortes Then
            chkActivas.Checked = True
            chkPagadas.Checked = True
            StatusTicket = " VENTASCABEZA.STATUS IN('A','P') "
        Else
            If GloActivos = True Then
                StatusTicket = " VENTASCABEZA.STATUS='A' "
            ElseIf GloPagados = True Then
                StatusTicket = " VENTASCABEZA.STATUS='P' "
            End If
        End If

        txtUsuario.Texto = GlobalUsuario

        If CFDI33 = True Then
            btnCFDI.Visible = True
        End If

        ' Eight price lists; index 0 picks PRECIO1. The edit branch later replaces the list with
        ' the single stored one.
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

        ' Setting index 0 raises SelectedIndexChanged if the index changes, which hides and clears
        ' the reference field.
        cboElaboracion.SelectedIndex = 0

        btnHistory.Visible = Editar
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        ' btnCFDI ends up visible exactly when CFDI33 is set. The edit branch may hide it again
        ' for cancelled or stamped invoices.
        btnCFDI.Visible = CFDI33

        ' New document: the policy tables are loaded before the grid columns are built.
        If Editar = False Then
            CargaPoliticasCabeza()
            CargaPoliticasPartidas()
            CargaPoliticasKitts()
            ColumnasGrid()
            ColumnasGridDescuento()

            txtFecha.Fecha = DameFecha()

            txtFechaFactIni.Fecha = txtFecha.Fecha
            txtFechaFactFin.Fecha = txtFecha.Fecha
            txtUsuario.Texto = GlobalUsuario

            ' Sets the cursor target to the first row and the CANTIDAD column, then enables
            ' tmrPosicionar with that target.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            tmrPosicionar.Enabled = True

            Numerar()
            PV = True

            ' CargarConf runs in both branches.
            CargarConf()

            btnImportar.Enabled = True
        Else
            btnSort.Visible = False

            btnExtras.Enabled = True
            CargarConf()

            If Acceso.Acceso(1403, False) = False Then
                btnImprimir.Enabled = False
            End If

            btnExcel.Enabled = False
            btnExportar.Enabled = True

            cboDocumento.Enabled = False
            btnFactNotas.Enabled = False
            btnFactDia.Enabled = False

            txtDescuentoGeneral.Enabled = False

            Me.CancelButton = btnCerrar
            txtTC.Enabled = False
            btnAceptar.Enabled = False
            btnImprimir.Enabled = Acceso.Acceso(1403, False)
            btnNuevo.Visible = False
            btnCliente.Enabled = True
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            txtVendedor.Enabled = False

            ' If Conexion returns False the sub exits quietly, leaving the controls already
            ' disabled and no data loaded.
            Dim ClsConexion As New clsConexiones.clsConexiones
            CnGnrl = New SqlConnection
            If Not ClsConexion.Conexion(CnGnrl) Then Exit Sub


            Dim Dt As DataTable
            ' Header lookup by the form's Serie and Folio, passed as parameters rather than
            ' concatenated into the SQL.
            Dt = LeerConsulta("Select * from Facturas_cab where Serie=@Serie and folio=@Folio", CnGnrl, _
                              New SqlParameter("@Serie", Serie), New SqlParameter("@Folio", Folio))

            Dim DrCab As DataRow
            DrCab = Dt(0)

            txtSerie.Texto = Serie
            txtFolio.Texto = Folio

            If MonedaHabilitada = True Then
                txtTC.Valor = DrCab!TC
            End If

            Dim DtDocto As DataTable
            DtDocto = New DataTable

            ' The stored document key is turned into its concept text, which becomes the only
            ' combo entry.
            DtDocto = LeerConsulta("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE=@Clave", CnGnrl, _
                                   New SqlParameter("@Clave", DrCab!DOCUMENTO))
            If DtDocto.Rows.Count > 0 Then
                cboDocumento.Items.Clear()
                cboDocumento.Items.Add(DtDocto(0)(0))
                cboDocumento.SelectedIndex = 0
                cboDocumento.Enabled = False
            End If

            Concepto = DrCab!DOCUMENTO
            cboPrecio.Items.Clear()
            ' Rebuilds the price combo from the stored list number, for example LISTA_PRECIOS 3
            ' gives "PRECIO3".
            cboPrecio.Items.Add("PRECIO" & DrCab!LISTA_PRECIOS)
            cboPrecio.SelectedIndex = 0
            cboPrecio.Enabled = False

            ' STATUS "C" marks a cancelled invoice: the label shows, cancelling is disabled and
            ' stamping is hidden.
            If DrCab!STATUS = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
                btnCFDI.Visible = False
                btnCancelar.Enabled = False
            End If

            lblContado.Text = DrCab!FORMA_PAGO
            lblContado.Visible = True

            If DrCab!STATUS = "A" Then
            End If
            strTipo = DrCab!TIPO
            ' ID is the header key that selects the invoice lines below.
            ID = DrCab!ID

            txtFecha.Fecha = DrCab!FECHA
            txtFecha.Enabled = False
            txtCliente.Texto = DrCab!CLIENTE
            txtCliente.Enabled = False

            txtVendedor.Texto = DrCab!VENDEDOR
            txtVendedor.Enabled = False

            Dim ClsProc As New clsProcedures.clsProcedures()
            Dim Dr As DataRow
            ' Looks up the customer by code to show the name; only the NOMBRE field of the
            ' returned row is used.
            Dr = ClsProc.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
            txtNombreCliente.Texto = Dr!NOMBRE
            ClsProc = Nothing

            txtDescuentoGeneral.Valor = DrCab!DESCUENTO_PORC
            txtDescuentoGeneral.Enabled = False
            If VariosDescuentos Then
                txtDescto2.Valor = DrCab!DESCUENTO2
                txtDescto2.Enabled = False
                txtDescto3.Valor = DrCab!DESCUENTO3
                txtDescto3.Enabled = False
            End If

            txtFechaVencimiento.Fecha = DrCab!FECHAV
            txtFechaVencimiento.Enabled = False

            ' In view mode the credit days are hidden; the due date comes straight from FECHAV.
            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False
            txtUsuario.Texto = DrCab!USUARIO
            txtFolio.Texto = DrCab!FOLIO
            txtSubTotal.Valor = DrCab!SUBTOTAL_ANTES_DESC
            txtDescuento.Valor = DrCab!DESCUENTO_MONTO
            txtIVA.Valor = DrCab!IVA
            txtIEPS.Valor = DrCab!IEPS
            txtTotal.Valor = DrCab!TOTAL

            txtObservaciones.Text = DrCab!OBSERVACIONES
            txtObservaciones.Enabled = False
            txtUsuario.Texto = DrCab!USUARIO

            ' AfectaCxC comes from the header and only controls the visibility of its label here.
            AfectaCxC = DrCab!AFECTA_CXC
            lblAfectoCxC.Visible = AfectaCxC
            Abonos = DrCab!ABONOS

            ' Retention values are loaded only when RETENCION is enabled. Otherwise their controls
            ' stay hidden and unfilled.
            If boolRetencion Then
                txtPRetIVA.Valor = DrCab!PRET_IVA
                txtPRetISR.Valor = DrCab!PRET_ISR
                txtRetencionIVA.Valor = DrCab!RETENCIONIVA
                txtRetencionISR.Valor = DrCab!RETENCIONISR
            End If

            ' For a stamped invoice the print button becomes a viewer. COMPLEMENTO then decides
            ' whether to offer the existing complement or the payment-complement button.
            If CFDI33 = True Then
                If DrCab!CFDI = True Then
                    btnImprimir.Text = "&Ver CFDI"
                    lblCFDI.Visible = True
                    btnCFDI.Visible = False

                    If CFDI33 Then
                        If DrCab!COMPLEMENTO = True Then
                            btnConsultaComplemento.Visible = True
                        Else
                            btnCompPago.Visible = True
                        End If

                    End If

                Else
                    btnCFDI.Enabled = True
                End If
            End If

            lblContado.Text = DrCab!FORMA_PAGO
            lblContado.Visible = True

            ' Aliases make the result columns match the grid names used later (UMED, PRECIO,
            ' %DESCTO and so on). The inner join drops any line whose CODIGO has no INVENTARIO
            ' row. Lines come back in insertion order by ID.
            Dt = LeerConsulta("SELECT dbo.FACTURAS_PART.NUM_PARTIDA, dbo.FACTURAS_PART.UMEDIDA AS [UMED], dbo.FACTURAS_PART.CANTIDAD, dbo.FACTURAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                    " dbo.FACTURAS_PART.PRECIO_LISTA AS [PRECIO], dbo.FACTURAS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.FACTURAS_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                    " dbo.FACTURAS_PART.IVA_PORC AS [%IVA], dbo.FACTURAS_PART.IEPS_PORC AS [%IEPS],  " & _
                    " dbo.FACTURAS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.FACTURAS_PART.DESCUENTO AS [DESCUENTO], dbo.FACTURAS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] " & _
                    " , dbo.FACTURAS_PART.IVA, dbo.FACTURAS_PART.IEPS, " & _
                    "  dbo.FACTURAS_PART.TOTAL, dbo.FACTURAS_PART.OBSERVACIONES FROM dbo.FACTURAS_PART INNER JOIN  dbo.INVENTARIO ON dbo.FACTURAS_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                    "WHERE dbo.FACTURAS_PART.IDDOCTO = @IdDocto ORDER BY dbo.FACTURAS_PART.ID", CnGnrl, _
                    New SqlParameter("@IdDocto", ID))

            ' Last query done; the grid works from the filled DataTable, so the connection is no
            ' longer needed.
            CnGnrl.Close()

            With Grid
                ' ColumnasGrid is not called in this branch. The bound table supplies the columns,
                ' so only queried fields such as OBSERVACIONES exist.
                .DataSource = Dt
                .Refresh()
                ' OBSERVACIONES is hidden but still read in the loop below.
                Grid.Columns("OBSERVACIONES").Visible = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
            AjustaGrid()

            For intRenglon As Integer = 0 To Grid.Rows.Count - 1
                ' A non-empty observation replaces the shown description for that line. Because
                ' the grid is bound, the value is written into the DataTable row.
                If Len(Grid.Item(Grid.Columns("OBSERVACIONES").Index, intRenglon).Value) > 0 Then
                    Grid.Item(Grid.Columns("DESCRIPCION").Index, intRenglon).Value = Grid.Item(Grid.Columns("OBSERVACIONES").Index, intRenglon).Value
                End If

                'activa en caso de tener impresora térmica para que aparezcan precios con iva
                If Paper Then
                    ' Strips IVA from the list price. For example, PRECIO 116 with %IVA 16 becomes
                    ' 116 / 1.16 = 100. Only PRECIO changes; the subtotal, IVA and total columns
                    ' keep their stored values.
                    Grid.Item(Grid.Columns("PRECIO").Index, intRenglon).Value = Grid.Item(Grid.Columns("PRECIO").Index, intRenglon).Value / (1 + (Grid.Item(Grid.Columns("%IVA").Index, intRenglon).Value / 100))
                End If

            Next

            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray

            txtPRetISR.Enabled = False
            txtPRetIVA.Enabled = False

            ' With Cancelar set, the cancel button is shown and enabled by access right 853. An
            ' invoice already marked cancelled keeps it disabled.
            If Cancelar = True Then
                btnCFDI.Enabled = False
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(853, False)
                If lblCancelado.Visible = True Then
                    btnCancelar.Enabled = False
                End If
            End If

            btnAceptar.Enabled = False

        End If

        Exit Sub
' Shows the error text and closes the connection if one was created. Calling Close on a connection
' that is already closed does nothing.
control:
        MsgBox(Err.Description)
        If CnGnrl IsNot Nothing Then CnGnrl.Close()
    End Sub
    ''' <summary>
    ''' Runs one parameterized query on the given connection and returns its rows, or an empty table
    ''' when nothing matches. Fill opens a closed connection and closes it again afterwards, so
    ''' callers may pass it either way. An SqlParameter can belong to only one command, so callers
    ''' create new parameters on each call.
    ''' </summary>
    Private Function LeerConsulta(ByVal Sql As String, ByVal Cn As SqlConnection, ByVal ParamArray Parametros() As SqlParameter) As DataTable
        Dim Tabla As New DataTable
        Using Cmd As New SqlCommand(Sql, Cn)
            Cmd.Parameters.AddRange(Parametros)
            Using Da As New SqlDataAdapter(Cmd)
                Da.Fill(Tabla)
            End Using
        End Using
        Return Tabla
    End Function
    ''' <summary>
    ''' Index 1 shows the reference-document field. Any other choice hides it and clears its text,
    ''' so a stale reference is not kept.
    ''' </summary>
    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If
    End Sub
End Class
