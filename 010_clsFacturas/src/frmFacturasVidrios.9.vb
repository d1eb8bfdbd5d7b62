' Builds the line-item grid and loads the invoice form, either as a blank new document or as a
' read-only view of a saved invoice chosen by Serie and Folio. On load, settings are read from
' Conf.ini in the application folder and then the code branches on Editar. A new document gets
' unbound, Double-typed columns from ColumnasGrid. A saved invoice fills the header controls from
' FACTURAS_CAB and binds the grid to a query whose aliases reuse the same column names, so
' name-based lookups work in both modes. VariosDescuentos must be read before ColumnasGrid runs,
' because it decides whether the two extra discount columns exist.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsClientes.clsClientes
Imports clsDocto
Imports clsCrearTablas.clsCrearTablas
Imports clsReportesFacturas.clsReportesFacturas
Imports clsInventario.clsInventario
Imports ClassLibrary1.Miscelaneos
Imports clsMensaje.clsMensaje
Imports ReportesImpresiones.mdlImpresiones
Imports clsProcedures.clsProcedures
Imports clsCalculos.clsCalculos
Imports clsFiltroVistas.FiltroVistas
Imports clsMinv.clsMinv
Imports System.Data.OleDb
Imports clsFormasPago.clsFormasPago
Imports clsCFDI.clsCFDI
Imports clsFacturas.frmListaFacturas
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsMinv
Imports clsCxC.clsCxC
Imports clsReportesCxC.clsReportesCxC
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the unbound column layout used when entering a new document. Other code finds
    ''' columns by Name (for example "%DESCTO" or "CANTIDAD"), so a renamed column breaks those
    ''' lookups. Load reads Grid.Columns("CANTIDAD").Index right after this runs.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            ' Clearing first lets the layout be rebuilt without duplicate columns if this is
            ' called again.
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("TIPO", "TIPO")
            .Columns.Add("UMED", "UMED")
            Dim CANTIDAD As New DataGridViewTextBoxColumn
            ' NullValue is the text shown in an empty cell, so new rows display 0 instead of a
            ' blank. ValueType Double makes user input parse as a number.
            CANTIDAD.DefaultCellStyle.NullValue = "0"
            CANTIDAD.HeaderText = "CANTIDAD"
            CANTIDAD.Name = "CANTIDAD"
            CANTIDAD.ValueType = Type.GetType("System.Double")
            .Columns.Add(CANTIDAD)
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            Dim ALTO As New DataGridViewTextBoxColumn
            ALTO.DefaultCellStyle.NullValue = "0"
            ALTO.HeaderText = "ALTO"
            ALTO.Name = "ALTO"
            ALTO.ValueType = Type.GetType("System.Double")
            .Columns.Add(ALTO)
            Dim ANCHO As New DataGridViewTextBoxColumn
            ANCHO.DefaultCellStyle.NullValue = "0"
            ANCHO.HeaderText = "ANCHO"
            ANCHO.Name = "ANCHO"
            ANCHO.ValueType = Type.GetType("System.Double")
            .Columns.Add(ANCHO)
            Dim MTS As New DataGridViewTextBoxColumn
            MTS.DefaultCellStyle.NullValue = "0"
            MTS.HeaderText = "MTS"
            MTS.Name = "MTS"
            MTS.ValueType = Type.GetType("System.Double")
            .Columns.Add(MTS)

            Dim PRECIO As New DataGridViewTextBoxColumn
            PRECIO.DefaultCellStyle.NullValue = "0.00"
            PRECIO.HeaderText = "PRECIO"
            PRECIO.Name = "PRECIO"
            PRECIO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECIO)
            Dim PORCDESCTO As New DataGridViewTextBoxColumn
            PORCDESCTO.DefaultCellStyle.NullValue = "0"
            PORCDESCTO.HeaderText = "%DESCTO"
            PORCDESCTO.Name = "%DESCTO"
            PORCDESCTO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PORCDESCTO)
            ' Reads the flag Load sets from VARIOSDESC. When it is on, %DESCTO2 and %DESCTO3 sit
            ' between %DESCTO and PREC_DESC, which shifts the index of every later column by two.
            ' Code that uses positions instead of names would then read the wrong cells.
            If VariosDescuentos Then
                Dim PORCDESCTO2 As New DataGridViewTextBoxColumn
                PORCDESCTO2.DefaultCellStyle.NullValue = "0"
                PORCDESCTO2.HeaderText = "%DESCTO2"
                PORCDESCTO2.Name = "%DESCTO2"
                PORCDESCTO2.ValueType = Type.GetType("System.Double")
                .Columns.Add(PORCDESCTO2)
                Dim PORCDESCTO3 As New DataGridViewTextBoxColumn
                PORCDESCTO3.DefaultCellStyle.NullValue = "0"
                PORCDESCTO3.HeaderText = "%DESCTO3"
                PORCDESCTO3.Name = "%DESCTO3"
                PORCDESCTO3.ValueType = Type.GetType("System.Double")
                .Columns.Add(PORCDESCTO3)
            End If

            Dim PRECDESC As New DataGridViewTextBoxColumn
            PRECDESC.DefaultCellStyle.NullValue = "0.00"
            PRECDESC.HeaderText = "PREC_DESC"
            PRECDESC.Name = "PREC_DESC"
            PRECDESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECDESC)
            Dim PORCIVA As New DataGridViewTextBoxColumn
            PORCIVA.DefaultCellStyle.NullValue = "0"
            PORCIVA.HeaderText = "%IVA"
            PORCIVA.Name = "%IVA"
            PORCIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(PORCIVA)
            Dim PORCIEPS As New DataGridViewTextBoxColumn
            PORCIEPS.DefaultCellStyle.NullValue = "0"
            PORCIEPS.HeaderText = "%IEPS"
            PORCIEPS.Name = "%IEPS"
            PORCIEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(PORCIEPS)
            Dim SUBTOTAL As New DataGridViewTextBoxColumn
            ' N2 shows two decimals with group separators. It only changes the display, and the
            ' cell keeps the full Double value.
            SUBTOTAL.DefaultCellStyle.Format = "N2"
            SUBTOTAL.DefaultCellStyle.NullValue = "0.00"
            SUBTOTAL.HeaderText = "SUBTOTAL"
            SUBTOTAL.Name = "SUBTOTAL"
            SUBTOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(SUBTOTAL)
            Dim DESCUENTO As New DataGridViewTextBoxColumn
            DESCUENTO.DefaultCellStyle.Format = "N2"
            DESCUENTO.DefaultCellStyle.NullValue = "0.00"
            DESCUENTO.HeaderText = "DESCUENTO"
            DESCUENTO.Name = "DESCUENTO"
            DESCUENTO.ValueType = Type.GetType("System.Double")
            .Columns.Add(DESCUENTO)
            Dim SUBDESC As New DataGridViewTextBoxColumn
            SUBDESC.DefaultCellStyle.Format = "N2"
            SUBDESC.DefaultCellStyle.NullValue = "0.00"
            SUBDESC.HeaderText = "SUB_DESC"
            SUBDESC.Name = "SUB_DESC"
            SUBDESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(SUBDESC)
            Dim IEPS As New DataGridViewTextBoxColumn
            IEPS.DefaultCellStyle.Format = "N2"
            IEPS.DefaultCellStyle.NullValue = "0.00"
            IEPS.HeaderText = "IEPS"
            IEPS.Name = "IEPS"
            IEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS)
            Dim IVA As New DataGridViewTextBoxColumn
            IVA.DefaultCellStyle.Format = "N2"
            IVA.DefaultCellStyle.NullValue = "0.00"
            IVA.HeaderText = "IVA"
            IVA.Name = "IVA"
            IVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(IVA)
            Dim TOTAL As New DataGridViewTextBoxColumn
            TOTAL.DefaultCellStyle.Format = "N2"
            TOTAL.DefaultCellStyle.NullValue = "0.00"
            TOTAL.HeaderText = "TOTAL"
            TOTAL.Name = "TOTAL"
            TOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(TOTAL)
            ' Widths are set by name after every column exists, because looking up a missing name
            ' would throw.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("TIPO").Width = 35
            .Columns("ALTO").Width = 35
            .Columns("ANCHO").Width = 35
            .Columns("MTS").Width = 35
            .Columns("%IEPS").Width = 35
            ' ABAJO is added after the widths and hidden, so it holds a value per row without
            ' showing it to the user.
            .Columns.Add("ABAJO", "ABAJO")
            .Columns("ABAJO").Visible = False
            AjustaGrid()
            ' Programmatic sort mode stops header clicks from reordering rows. Rows are sorted
            ' only when code asks for it.
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Each ObtenerDatosIni call gives its fallback as the last argument: False for the flags and
    ''' "VENTAS" for TIPOCAJA. After loading the settings, the method takes either the new-document
    ''' path or the saved-invoice path, depending on Editar.
    ''' </summary>
    Private Sub frmFacturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Paper also decides, in the saved-invoice path, whether grid prices are shown with IVA
        ' taken out.
        Paper = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False)

        chkIVA.Visible = Paper
        VenderAbajo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)
        TIPOCAJA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")
        PrecioPos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False)
        FormaPago = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMAPAGOFACT", False)
        btnExtras.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", False)
        ' The promotion arrays are reset to one element each, so every form load starts without
        ' leftover promotion data.
        CR = 0
        ReDim PromoCabeza(0)
        ReDim PromoPart(0)
        ReDim PromoDescto(0)
        ReDim PromoPrecio(0)

        ' The checkboxes start from the global flags. CORTETODAS may then force both of them on.
        chkActivas.Checked = GloActivos
        chkPagadas.Checked = GloPagados
        Dim CortePorTodas As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTETODAS", False)
        VariosDescuentos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESC", False)
        If VariosDescuentos Then
            txtDescto2.Visible = True
            txtDescto3.Visible = True
        End If
        ' StatusTicket is a SQL WHERE fragment. With CORTETODAS it matches status A or P.
        ' Otherwise it matches A when GloActivos is set, or else P when GloPagados is set. If
        ' neither flag is set, StatusTicket keeps whatever value it already had.
        If CortePorTodas Then
            chkActivas.Checked = True
            chkPagadas.Checked = True
            StatusTicket = " VENTASCABEZA.STATUS IN('A','P') "
        Else
            If GloActivos Then
                StatusTicket = " VENTASCABEZA.STATUS='A' "
            ElseIf GloPagados Then
                StatusTicket = " VENTASCABEZA.STATUS='P' "
            End If
        End If

        txtUsuario.Texto = GlobalUsuario
        If CFDI33 Then
            btnCFDI.Visible = True
        End If
        ' Index 0 selects PRECIO1 by default. The saved-invoice path replaces these eight items
        ' with the single list stored on the invoice.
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

        cboElaboracion.SelectedIndex = 0

        btnHistory.Visible = Editar
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        btnCFDI.Visible = CFDI33

        ' New-document path. The grids must be built before Grid.Columns("CANTIDAD").Index is
        ' read. Columna and Renglon point at the CANTIDAD cell of row 0 before tmrPosicionar is
        ' enabled.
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
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            tmrPosicionar.Enabled = True
            Numerar()
            PV = True
            CargarConf()

            btnImportar.Enabled = True
        Else
            ' Saved-invoice path. Nearly every input is disabled, and the data comes from the
            ' database instead of being typed in.
            btnSort.Visible = False
            btnExtras.Enabled = True
            CargarConf()
            btnImprimir.Enabled = True
            ' Printing stays enabled only when Acceso.Acceso grants code 1403.
            If Not Acceso.Acceso(1403, False, "") Then
                btnImprimir.Enabled = False
            End If
            btnExcel.Enabled = False
            btnExportar.Enabled = True
            cboDocumento.Enabled = False
            btnFactNotas.Enabled = False
            btnFactDia.Enabled = False
            txtDescuentoGeneral.Enabled = False
            CancelButton = btnCerrar
            btnAceptar.Enabled = False
            btnNuevo.Visible = False
            btnCliente.Enabled = True
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            txtVendedor.Enabled = False
            Dim Conexion As New clsConexiones.clsConexiones
            Dim Conn As New SqlConnection
            ' If no connection can be opened, Load returns here. The form is left with its
            ' controls disabled and the grid empty.
            If Not Conexion.Conexion(Conn) Then
                Exit Sub
            End If
            Try
            Dim R As DataRow
            ' The quotes in Serie are doubled before being put into the SQL text. R is taken from
            ' the first row the query returns.
            Dim Dt As DataTable = Conexion.LeerSQL("Select * from Facturas_cab where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, Conn)
            R = Dt(0)
            txtSerie.Texto = Serie
            txtFolio.Texto = Folio
            Dim dtDocto As New DataTable
            ' Appending "" turns a DBNull DOCUMENTO into an empty string before quotes are
            ' escaped.
            dtDocto = Conexion.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & Replace(R("DOCUMENTO") & "", "'", "''") & "'", Conn)
            ' The combo is replaced with the single matching concept. If DEF_DOCTOS has no row for
            ' the code, the combo keeps its designer items and is still disabled.
            If dtDocto.Rows.Count > 0 Then
                cboDocumento.Items.Clear()
                cboDocumento.Items.Add(dtDocto(0).Item(0))
                cboDocumento.SelectedIndex = 0
                cboDocumento.Enabled = False
            End If
            Concepto = R("DOCUMENTO")
            cboPrecio.Items.Clear()
            ' The saved list number is appended to the prefix, so LISTA_PRECIOS 3 shows as
            ' "PRECIO3".
            cboPrecio.Items.Add("PRECIO" & R("LISTA_PRECIOS"))
            cboPrecio.SelectedIndex = 0
            cboPrecio.Enabled = False
            ' Status C marks a canceled invoice. The label is shown, and the cancel and CFDI
            ' buttons are turned off.
            If R("STATUS") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
                btnCFDI.Visible = False
                btnCancelar.Enabled = False
            End If
            lblContado.Text = R("FORMA_PAGO")
            lblContado.Visible = True
            If R("STATUS") = "A" Then

            End If

            strTipo = R("TIPO")
            ID = R("ID")
            txtFecha.Fecha = R("FECHA")
            txtFecha.Enabled = False
            txtCliente.Texto = R("CLIENTE")
            txtCliente.Enabled = False
            txtVendedor.Texto = R("VENDEDOR")
            txtVendedor.Enabled = False
            Dim Cliente As New clsProcedures.clsProcedures
            Dim DTC As DataRow = Cliente.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
            txtNombreCliente.Texto = DTC("NOMBRE")
            Cliente = Nothing
            ' The extra discount fields are filled only when VariosDescuentos is on, because only
            ' then are they visible.
            txtDescuentoGeneral.Valor = R("DESCUENTO_PORC")
            txtDescuentoGeneral.Enabled = False
            If VariosDescuentos Then
                txtDescto2.Valor = R("DESCUENTO2")
                txtDescto2.Enabled = False
                txtDescto3.Valor = R("DESCUENTO3")
                txtDescto3.Enabled = False
            End If

            txtFechaVencimiento.Fecha = R("FECHAV")
            txtFechaVencimiento.Enabled = False
            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False
            txtUsuario.Texto = R("USUARIO")
            txtFolio.Texto = R("FOLIO")
            txtSubTotal.Valor = R("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = R("DESCUENTO_MONTO")
            txtIVA.Valor = R("IVA")
            txtIEPS.Valor = R("IEPS")
            txtTotal.Valor = R("TOTAL")
            txtObservaciones.Text = R("OBSERVACIONES")
            txtObservaciones.Enabled = False
            txtUsuario.Texto = R("USUARIO")
            ' AfectaCxC and Abonos are kept in form fields for other methods of the class. The
            ' label shows whether the invoice affected accounts receivable.
            AfectaCxC = R("AFECTA_CXC")
            lblAfectoCxC.Visible = AfectaCxC
            Abonos = R("ABONOS")
            ' With CFDI33 on, a stamped invoice turns the print button into a CFDI viewer and
            ' shows the payment-complement button. An unstamped invoice enables the CFDI button
            ' instead.
            If CFDI33 Then
                If R("CFDI") = True Then
                    btnImprimir.Text = "&Ver CFDI"
                    lblCFDI.Visible = True
                    btnCFDI.Visible = False
                    If CFDI33 Then
                        btnCompPago.Visible = True
                    End If
                Else
                    btnCFDI.Enabled = True
                End If
            End If


            lblContado.Text = R("FORMA_PAGO")
            lblContado.Visible = True

            ' The aliases match the names ColumnasGrid creates, so code that works by column name
            ' sees the same layout. TXTLIBRE1 and NUMLIBRE1 to NUMLIBRE3 hold TIPO, ALTO, ANCHO
            ' and MTS. The inner join leaves out any line whose code has no INVENTARIO row. ORDER
            ' BY ID keeps the lines in the order they were saved. No %DESCTO2 or %DESCTO3 columns
            ' come back here.
            Dt = Conexion.LeerSQL("SELECT dbo.FACTURAS_PART.NUM_PARTIDA, dbo.FACTURAS_PART.TXTLIBRE1 AS [TIPO], dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.FACTURAS_PART.CANTIDAD, dbo.FACTURAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
 "  dbo.FACTURAS_PART.NUMLIBRE1 AS [ALTO], dbo.FACTURAS_PART.NUMLIBRE2 AS [ANCHO], dbo.FACTURAS_PART.NUMLIBRE3 AS [MTS], " & _
 " dbo.FACTURAS_PART.PRECIO_LISTA AS [PRECIO], dbo.FACTURAS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.FACTURAS_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
  " dbo.FACTURAS_PART.IVA_PORC AS [%IVA], dbo.FACTURAS_PART.IEPS_PORC AS [%IEPS],  " & _
  " dbo.FACTURAS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.FACTURAS_PART.DESCUENTO AS [DESCUENTO], dbo.FACTURAS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.FACTURAS_PART.IVA, dbo.FACTURAS_PART.IEPS,  " & _
  " dbo.FACTURAS_PART.TOTAL, dbo.FACTURAS_PART.OBSERVACIONES FROM dbo.FACTURAS_PART INNER JOIN " & _
  " dbo.INVENTARIO ON dbo.FACTURAS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
  " WHERE dbo.FACTURAS_PART.IDDOCTO = " & ID & " ORDER BY dbo.FACTURAS_PART.ID", Conn)
            ' The connection is closed as soon as both reads finish, and the Finally block closes
            ' it again.
            Conn.Close()
            With Grid
                ' Binding the DataTable makes the grid generate its columns from the query.
                ' ColumnasGrid is never called in this path.
                .DataSource = Dt
                .Refresh()
            End With
            ' OBSERVACIONES stays in the grid, hidden, so the loop below can read it.
            Grid.Columns("OBSERVACIONES").Visible = False
            Grid.AllowUserToAddRows = False
            Grid.AllowUserToDeleteRows = False
            ' Together with the disabled add and delete, this makes the grid read-only for the
            ' user, while code can still write cells.
            Grid.EditMode = DataGridViewEditMode.EditProgrammatically
            Grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            AjustaGrid()
            For I As Integer = 0 To Grid.Rows.Count - 1
                ' When a line has observations, they replace the description shown for that row.
                If Len(Grid(Grid.Columns("OBSERVACIONES").Index, I).Value) > 0 Then
                    Grid(Grid.Columns("DESCRIPCION").Index, I).Value = Grid(Grid.Columns("OBSERVACIONES").Index, I).Value
                End If
                If Paper Then
                    ' With Paper on, the price is shown without IVA. For example, 116 at 16%
                    ' becomes 116 / 1.16 = 100. The grid is bound, so the new value is written
                    ' into the DataTable. The totals in the header textboxes are left unchanged.
                    Grid(Grid.Columns("PRECIO").Index, I).Value = Grid(Grid.Columns("PRECIO").Index, I).Value / (1 + Grid(Grid.Columns("%IVA").Index, I).Value / 100)
                End If

            Next
            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray

            ' When the form was opened for canceling, the cancel button is shown. It is enabled
            ' only if Acceso.Acceso grants code 853 and the invoice is not already canceled.
            If Cancelar Then
                btnCFDI.Enabled = False
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(853, False, "")
                If lblCancelado.Visible Then
                    btnCancelar.Enabled = False
                End If

            End If
            btnAceptar.Enabled = False
            Finally
                Conn.Close()
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Index 1 shows the reference-document field. Any other choice hides it and clears its text,
    ''' so an old reference is not kept with a document that does not use one.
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
