' Sets up an invoice form from Conf.ini settings and then works in one of two modes chosen by
' Editar. When Editar is False, the form prepares a new document: it loads policies and grid
' columns, defaults the dates, and starts tmrPosicionar on the first quantity cell. When Editar is
' True, it reads the invoice header for Serie and Folio and then its lines by the header's ID,
' showing them in locked controls and a read-only grid. The cboElaboracion index decides whether a
' reference can be picked. The reference picker uses frmReferencias to choose quotes, orders or
' remissions, then loads their lines through LLenaGrid and records the source type in strTipo and
' Grid.Tag.
Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    Private Sub frmFacturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every setting comes from the DATOS section of Conf.ini in the application folder, and
        ' each result is stored in a form-level field that later code reads. Each key is a
        ' separate read of the file.
        NoCortar = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOCORTAR", False)
        Quanolia = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)
        Paper = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False)
        ' Paper controls more than this checkbox: in view mode it also strips IVA out of each grid
        ' price in the loop near the end of the load.
        chkIVA.Visible = Paper
        VenderAbajo = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)
        TIPOCAJA = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        PrecioPos = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False)
        FormaPago = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMAPAGOFACT", False)
        btnExtras.Visible = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", False)
        ' Resizing each promotion array to one element (index 0) drops anything left from an
        ' earlier use and gives every array the same known starting size.
        CR = 0
        ReDim PromoCabeza(0)
        ReDim PromoPart(0)
        ReDim PromoDescto(0)
        ReDim PromoPrecio(0)
        ' These checkbox states come from the global flags, but CORTETODAS below can force both
        ' on.
        chkActivas.Checked = modFacturas.GloActivos
        chkPagadas.Checked = modFacturas.GloPagados
        Dim CorteTodas As Boolean = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTETODAS", False)
        VariosDescuentos = modFacturas.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESC", False)
        If VariosDescuentos = True Then
            txtDescto2.Visible = True
            txtDescto3.Visible = True
        End If
        ' StatusTicket is a SQL fragment that filters VENTASCABEZA.STATUS. CORTETODAS selects both
        ' 'A' and 'P'. Otherwise GloActivos takes priority over GloPagados, and if neither flag is
        ' set, StatusTicket keeps whatever value it already had.
        If CorteTodas = True Then
            chkActivas.Checked = True
            chkPagadas.Checked = True
            StatusTicket = " VENTASCABEZA.STATUS IN('A','P') "
        Else
            If modFacturas.GloActivos = True Then
                StatusTicket = " VENTASCABEZA.STATUS='A' "
            ElseIf modFacturas.GloPagados = True Then
                StatusTicket = " VENTASCABEZA.STATUS='P' "
            End If
        End If

        txtUsuario.Texto = modFacturas.GlobalUsuario
        If CFDI33 Then
            btnCFDI.Visible = True
        End If

        ' The eight list names map index to list number, so index 0 is PRECIO1. The reference
        ' picker relies on this when it sets SelectedIndex to ListaPrecios - 1.
        With cboPrecio.Items
            .Add("PRECIO1")
            .Add("PRECIO2")
            .Add("PRECIO3")
            .Add("PRECIO4")
            .Add("PRECIO5")
            .Add("PRECIO6")
            .Add("PRECIO7")
            .Add("PRECIO8")
        End With
        cboPrecio.SelectedIndex = 0
        ' Moving to index 0 raises cboElaboracion_SelectedIndexChanged, which hides and clears the
        ' reference fields because the index is not 1.
        cboElaboracion.SelectedIndex = 0
        btnHistory.Visible = Editar
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        ' This assignment runs after the CFDI33 check above, so the button's visibility at this
        ' point is exactly modFacturas.CFDI33.
        btnCFDI.Visible = modFacturas.CFDI33
        ' Editar False means a new document. The Else branch instead shows an existing invoice
        ' read-only.
        If Editar = False Then
            Call CargaPoliticasCabeza()
            Call CargaPoliticasPartidas()
            Call CargaPoliticasKitts()
            Call ColumnasGrid()
            Call ColumnasGridDescuento()

            txtFecha.Fecha = modFacturas.DameFecha()
            txtFechaFactIni.Fecha = txtFecha.Fecha
            txtFechaFactFin.Fecha = txtFecha.Fecha
            txtUsuario.Texto = modFacturas.GlobalUsuario

            ' Columna and Renglon are set to the CANTIDAD column of row 0 before tmrPosicionar is
            ' enabled.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            tmrPosicionar.Enabled = True
            Call Numerar()
            PV = True
            Call CargarConf()
            btnImportar.Enabled = True
        Else
            btnSort.Visible = False
            btnExtras.Enabled = True
            Call CargarConf()
            ' Together with the line after btnAceptar is disabled below, this leaves printing
            ' enabled exactly when permission 1403 is granted.
            If Not Acceso.Acceso(1403, False, "") Then
                btnImprimir.Enabled = False
            End If
            btnExcel.Enabled = False
            btnExportar.Enabled = True
            cboDocumento.Enabled = False
            btnFactNotas.Enabled = False
            btnFactDia.Enabled = False
            txtDescuentoGeneral.Enabled = False
            Me.CancelButton = btnCerrar
            btnAceptar.Enabled = False
            If Acceso.Acceso(1403, False, "") Then btnImprimir.Enabled = True
            btnNuevo.Visible = False
            btnCliente.Enabled = True
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            txtVendedor.Enabled = False
            Dim Tablas As New clsConexiones.clsConexiones
            Dim Cmd As New SqlClient.SqlConnection
            ' If the connection cannot be opened, the load ends here. The controls disabled above
            ' stay locked, and no invoice data is shown.
            If Tablas.Conexion(Cmd) = False Then Exit Sub
            Try

            ' Serie has its single quotes doubled before it is embedded in the SQL. Folio is
            ' appended as it stands. The first row of the result is used as the header.
            Dim dtDatos As DataTable = Tablas.LeerSQL("Select * from Facturas_cab where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, Cmd)
            Dim ROWCAB As DataRow
            ROWCAB = dtDatos(0)
            txtSerie.Texto = Serie
            txtFolio.Texto = Folio

            Dim dtTipo As New DataTable
            ' If DEF_DOCTOS has no concept for this document code, cboDocumento keeps its existing
            ' items.
            dtTipo = Tablas.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & ROWCAB!DOCUMENTO & "'", Cmd)
            If dtTipo.Rows.Count > 0 Then
                cboDocumento.Items.Clear()
                cboDocumento.Items.Add(dtTipo(0).Item(0))
                cboDocumento.SelectedIndex = 0
                cboDocumento.Enabled = False
            End If
            Concepto = ROWCAB!DOCUMENTO
            cboPrecio.Items.Clear()
            ' Only the invoice's own list is offered. For example, LISTA_PRECIOS 2 gives the
            ' single item "PRECIO2".
            cboPrecio.Items.Add("PRECIO" & ROWCAB!LISTA_PRECIOS)
            cboPrecio.SelectedIndex = 0
            cboPrecio.Enabled = False
            ' A STATUS of 'C' marks the invoice as cancelled on screen and turns off both
            ' cancelling and CFDI generation.
            If ROWCAB!STATUS = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
                btnCFDI.Visible = False
                btnCancelar.Enabled = False
            End If
            lblContado.Text = ROWCAB!FORMA_PAGO
            lblContado.Visible = True
            If ROWCAB!STATUS = "A" Then
            End If
            strTipo = ROWCAB!TIPO
            ID = ROWCAB!ID
            txtFecha.Fecha = ROWCAB!FECHA
            txtFecha.Enabled = False
            txtCliente.Texto = ROWCAB!CLIENTE
            txtCliente.Enabled = False
            txtVendedor.Texto = ROWCAB!VENDEDOR
            txtVendedor.Enabled = False
            Dim BCliente As New clsProcedures.clsProcedures
            ' The client's display name is looked up again by client code rather than read from
            ' the invoice header.
            Dim RowCte As DataRow = BCliente.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
            txtNombreCliente.Texto = RowCte!NOMBRE
            BCliente = Nothing
            txtDescuentoGeneral.Valor = ROWCAB!DESCUENTO_PORC
            txtDescuentoGeneral.Enabled = False
            ' The second and third discounts are loaded only when VARIOSDESC is on, which is also
            ' when their boxes were made visible above.
            If VariosDescuentos = True Then
                txtDescto2.Valor = ROWCAB.Item("DESCUENTO2")
                txtDescto2.Enabled = False
                txtDescto3.Valor = ROWCAB.Item("DESCUENTO3")
                txtDescto3.Enabled = False
            End If
            txtFechaVencimiento.Fecha = ROWCAB.Item("FECHAV")
            txtFechaVencimiento.Enabled = False
            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False
            txtUsuario.Texto = ROWCAB.Item("USUARIO")
            txtFolio.Texto = ROWCAB!FOLIO
            txtSubTotal.Valor = ROWCAB.Item("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = ROWCAB.Item("DESCUENTO_MONTO")
            txtIVA.Valor = ROWCAB.Item("IVA")
            txtIEPS.Valor = ROWCAB.Item("IEPS")
            txtTotal.Valor = ROWCAB.Item("TOTAL")
            txtObservaciones.Text = ROWCAB.Item("OBSERVACIONES")
            txtObservaciones.Enabled = False
            txtUsuario.Texto = ROWCAB.Item("USUARIO")
            ' AfectaCxC and Abonos are kept in form fields, and lblAfectoCxC shows the AFECTA_CXC
            ' flag.
            AfectaCxC = ROWCAB.Item("AFECTA_CXC")
            lblAfectoCxC.Visible = AfectaCxC
            Abonos = ROWCAB.Item("ABONOS")
            ' If a CFDI has already been issued, printing becomes viewing it. COMPLEMENTO then
            ' picks between the complement-query button and the payment-complement button. If no
            ' CFDI exists yet, btnCFDI is enabled instead.
            If CFDI33 Then
                If ROWCAB.Item("CFDI") = True Then
                    btnImprimir.Text = "&Ver CFDI"
                    lblCFDI.Visible = True
                    btnCFDI.Visible = False
                    If CFDI33 = True Then
                        If ROWCAB.Item("COMPLEMENTO") = True Then
                            btnConsultaComplemento.Visible = True
                        Else
                            btnCompPago.Visible = True
                        End If
                    End If
                Else
                    btnCFDI.Enabled = True
                End If
            End If
            lblContado.Text = ROWCAB.Item("FORMA_PAGO")
            lblContado.Visible = True
            Dim dtPartidas As DataTable
            ' Lines are fetched by the header's ID in FACTURAS_PART.ID order. The column aliases
            ' (PRECIO, %IVA, DESCRIPCION, OBSERVACIONES) are the names the grid loop below looks
            ' up. The inner join leaves out any line whose CODIGO has no INVENTARIO row.
            dtPartidas = Tablas.LeerSQL("SELECT dbo.FACTURAS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.FACTURAS_PART.CANTIDAD, dbo.FACTURAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.FACTURAS_PART.PRECIO_LISTA AS [PRECIO], dbo.FACTURAS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.FACTURAS_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.FACTURAS_PART.IVA_PORC AS [%IVA], dbo.FACTURAS_PART.IEPS_PORC AS [%IEPS],   dbo.FACTURAS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.FACTURAS_PART.DESCUENTO AS [DESCUENTO], dbo.FACTURAS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.FACTURAS_PART.IVA, dbo.FACTURAS_PART.IEPS,   dbo.FACTURAS_PART.TOTAL, dbo.FACTURAS_PART.OBSERVACIONES FROM dbo.FACTURAS_PART INNER JOIN  dbo.INVENTARIO ON dbo.FACTURAS_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.FACTURAS_PART.IDDOCTO = " & ID & " ORDER BY dbo.FACTURAS_PART.ID", Cmd)
            Cmd.Close()

            ' The grid is bound to the lines and made read-only: rows cannot be added or deleted,
            ' and cells change only from code.
            With Grid
                .DataSource = dtPartidas
                .Refresh()
                .Columns("OBSERVACIONES").Visible = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
            AjustaGrid()
            ' A non-empty OBSERVACIONES replaces the shown DESCRIPCION for that row. When Paper is
            ' on, the price is shown without IVA. For example, PRECIO 116 with %IVA 16 becomes 116
            ' / 1.16 = 100.
            For R As Integer = 0 To Grid.Rows.Count - 1
                If Len(Grid.Item(Grid.Columns("OBSERVACIONES").Index, R).Value) > 0 Then
                    Grid.Item(Grid.Columns("DESCRIPCION").Index, R).Value = Grid.Item(Grid.Columns("OBSERVACIONES").Index, R).Value
                End If
                If Paper = True Then
                    Grid.Item(Grid.Columns("PRECIO").Index, R).Value /= (1 + (Grid.Item(Grid.Columns("%IVA").Index, R).Value / 100))
                End If
            Next
            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
            ' In cancel mode, btnCancelar is enabled only with permission 853. It stays disabled
            ' if the invoice is already shown as cancelled.
            If Cancelar Then
                btnCFDI.Enabled = False
                btnCancelar.Visible = True
                btnCancelar.Enabled = modFacturas.Acceso.Acceso(853, False, "")
                If lblCancelado.Visible = True Then
                    btnCancelar.Enabled = False
                End If
            End If
            btnAceptar.Enabled = False
            Finally
                ' This runs even if a query or cell conversion above throws, so the connection is
                ' closed on every path after it was opened.
                Cmd.Close()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Only index 1 uses a reference document. Any other index hides the reference fields and
    ''' empties the reference text, so no stale reference stays behind.
    ''' </summary>
    Private Sub cboElaboracion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboElaboracion.SelectedIndexChanged
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If
    End Sub

    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        ' An empty client name is treated as no valid client, and frmReferencias needs a client in
        ' order to list its documents.
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtCliente.Focus()
            Exit Sub
        End If

        Dim strReferencia As String = ""
        Dim EsCredito As Boolean
        Dim ListaPrecios As Integer
        Dim frm As New frmReferencias
        frm.Cliente = txtCliente.Texto
        frm.txtNombreCliente.Texto = txtNombreCliente.Texto
        frm.Factura = True
        frm.ShowDialog()
        Try
        ' Nothing changes unless the picker reports Ok. Cancelling still reaches Finally, which
        ' disposes the dialog.
        If frm.Ok = True Then
            EsCredito = frm.EsCredito
            strReferencia = frm.Referencia
            ListaPrecios = frm.ListaPrecios
            Dim strID As String = frm.strID

            ' strID is a comma-separated list of document IDs placed directly inside IN(...). An
            ' empty list ends the handler before any query runs.
            If Len(strID) = 0 Then Exit Sub
            Dim Tablas As New clsConexiones.clsConexiones
            Dim Cmd As New SqlClient.SqlConnection
            If Tablas.Conexion(Cmd) = False Then Exit Sub
            Dim dtPartidas As New DataTable
            ' Grid.Tag and strTipo both record the source type chosen in the picker: C reads
            ' COTIZACIONES, P reads PEDIDOS, and R and F read REMISIONES.
            Grid.Tag = frm.TD
            ' For C, P and R, each line's quantity is what remains unlinked, and fully linked
            ' lines are excluded. For example, CANTIDAD 10 with ENLAZADOS 4 loads 6.
            If frm.TD = "C" Then
                strTipo = "C"
                dtPartidas = Tablas.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],   dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,   dbo.COTIZACIONES_PART.TOTAL,  dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO FROM  dbo.COTIZACIONES_CAB INNER JOIN  dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.COTIZACIONES_CAB.ID IN (" & strID & ")  AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", Cmd)
            ElseIf frm.TD = "P" Then
                strTipo = "P"
                dtPartidas = Tablas.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS AS [CANTIDAD] , dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.PEDIDOS_PART.PRECIO_LISTA AS [PRECIO], dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS],   dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.PEDIDOS_PART.IVA, dbo.PEDIDOS_PART.IEPS,   dbo.PEDIDOS_PART.TOTAL, dbo.PEDIDOS_PART.ID as [ID], dbo.PEDIDOS_PART.ENLAZADOS, dbo.PEDIDOS_PART.TIPO_PROCTO  FROM   dbo.PEDIDOS_CAB INNER JOIN  dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.PEDIDOS_CAB.ID IN(" & strID & ")  AND dbo.PEDIDOS_PART.ENLAZADOS<dbo.PEDIDOS_PART.CANTIDAD", Cmd)
            ElseIf frm.TD = "R" Then
                strTipo = "R"
                dtPartidas = Tablas.LeerSQL("SELECT dbo.REMISIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.REMISIONES_PART.CANTIDAD - dbo.REMISIONES_PART.ENLAZADOS AS [CANTIDAD] , dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.REMISIONES_PART.IVA_PORC AS [%IVA], dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],   dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.REMISIONES_PART.IVA, dbo.REMISIONES_PART.IEPS,   dbo.REMISIONES_PART.TOTAL, dbo.REMISIONES_PART.ID as [ID], dbo.REMISIONES_PART.ENLAZADOS, dbo.REMISIONES_CAB.FORMA_PAGO, dbo.REMISIONES_CAB.REFERENCIA, dbo.REMISIONES_PART.TIPO_PROCTO  FROM   dbo.REMISIONES_CAB INNER JOIN  dbo.REMISIONES_PART ON dbo.REMISIONES_CAB.ID = dbo.REMISIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.REMISIONES_CAB.ID IN (" & strID & ") AND dbo.REMISIONES_PART.ENLAZADOS<dbo.REMISIONES_PART.CANTIDAD", Cmd)
            ElseIf frm.TD = "F" Then
                strTipo = "F"
                ' F reads the same remission columns as R but without the ENLAZADOS < CANTIDAD
                ' filter, so fully linked lines are also loaded, with a remaining quantity that
                ' can be 0.
                dtPartidas = Tablas.LeerSQL("SELECT dbo.REMISIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.REMISIONES_PART.CANTIDAD - dbo.REMISIONES_PART.ENLAZADOS AS [CANTIDAD] , dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.REMISIONES_PART.IVA_PORC AS [%IVA], dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],   dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.REMISIONES_PART.IVA, dbo.REMISIONES_PART.IEPS,   dbo.REMISIONES_PART.TOTAL, dbo.REMISIONES_PART.ID as [ID], dbo.REMISIONES_PART.ENLAZADOS, dbo.REMISIONES_CAB.FORMA_PAGO, dbo.REMISIONES_CAB.REFERENCIA, dbo.REMISIONES_PART.TIPO_PROCTO  FROM   dbo.REMISIONES_CAB INNER JOIN  dbo.REMISIONES_PART ON dbo.REMISIONES_CAB.ID = dbo.REMISIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.REMISIONES_CAB.ID IN (" & strID & ")", Cmd)
            End If
            Cmd.Close()

            ' Any TD other than C, P, R or F reaches this call with the empty DataTable created
            ' above.
            Call LLenaGrid(dtPartidas, frm.TD)
            ' Setting frm to Nothing after disposing it makes the Finally check skip a second
            ' Dispose.
            frm.Dispose()
            frm = Nothing
            ' When strID has no comma, exactly one document was chosen. That document's reference
            ' text and price list are applied, and the header controls that could change them are
            ' locked. For example, ListaPrecios 3 selects index 2, which is PRECIO3.
            If InStr(strID, ",") = 0 Then
                txtDoctoReferencia.Texto = strReferencia
                NoCambiarPrecios = True
                cboPrecio.SelectedIndex = ListaPrecios - 1
                cboElaboracion.Enabled = False
                btnFactNotas.Enabled = False
                btnFactDia.Enabled = False
                cboPrecio.Enabled = False
                txtCliente.Enabled = False
            End If
            ' For credit documents, the grid is locked the same way as in view mode, so the loaded
            ' lines cannot be added, deleted or edited by the user.
            If EsCredito Then
                With Grid
                    .AllowUserToAddRows = False
                    .AllowUserToDeleteRows = False
                    .EditMode = DataGridViewEditMode.EditProgrammatically
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                End With
            End If

        End If
        Finally
            ' This covers the early exits above, such as an empty strID or a failed connection,
            ' which leave the handler before the explicit Dispose.
            If frm IsNot Nothing Then frm.Dispose()
        End Try

    End Sub

End Class
