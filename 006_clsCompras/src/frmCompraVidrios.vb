' Purchase document form whose lines carry height, width and meters columns besides quantity,
' cost, discounts and taxes. On load it reads feature flags from Conf.ini, fills the warehouse
' list, and then either prepares an empty entry grid or loads a saved document read-only. In new
' mode ColumnasGrid builds the line columns and calls AjustaGrid, which applies widths saved in
' COMPRAS.ini and the number format chosen by the DECIMALES setting. In edit mode the Compras_Cab
' header row fills the header controls and totals, and the COMPRAS_PART lines are bound straight
' to the grid. Flags such as VariosDescuentos are form state that must be read before the grid is
' built, because they decide which columns exist.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports System.Drawing.Printing


Imports System.Globalization.CultureInfo


Imports clsConexiones.clsConexiones
Imports clsAccesos.clsAccesos
Imports clsMensaje.clsMensaje
Imports clsFiltroVistas.clsFiltroVistas
Imports clsProcedures.clsProcedures
Imports LibPrintTicketMatriz
Imports clsInventario.clsInventario
Imports clsCalculos.clsCalculos
Imports clsProveedores.clsProveedores
Imports clsReportesCompras.clsReportesCompras
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsCxP.clsCxP


Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cell editor of the grid; its KeyPress reaches cellTextBox_KeyPress only while this field
    ''' references the active editing control.
    ''' </summary>
    Private WithEvents cellTextBox As Windows.Forms.DataGridViewTextBoxEditingControl


    ''' <summary>
    ''' Rebuilds every line column from scratch in a fixed left-to-right order, so clearing first
    ''' keeps repeated calls from duplicating columns; only the %DESCTO2 and %DESCTO3 columns depend
    ''' on a flag.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid

            .Columns.Clear()

            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("TIPO", "TIPO")
            .Columns.Add("UMED", "UMED")


            Dim col2 As New DataGridViewTextBoxColumn()
            col2.DefaultCellStyle.Format = "N2"
            col2.DefaultCellStyle.NullValue = "0.00"
            col2.HeaderText = "CANTIDAD"
            col2.Name = "CANTIDAD"
            ' The value type is String, so N2 formatting does not reformat text values; a quantity
            ' shows as it was entered.
            col2.ValueType = System.Type.GetType("System.String")
            .Columns.Add(col2)

            Grid.Columns.Add("CODIGO", "CODIGO")
            Grid.Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim col6 As New DataGridViewTextBoxColumn()
            col6.DefaultCellStyle.NullValue = "0"
            col6.HeaderText = "ALTO"
            col6.Name = "ALTO"
            col6.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col6)

            Dim col7 As New DataGridViewTextBoxColumn()
            col7.DefaultCellStyle.NullValue = "0"
            col7.HeaderText = "ANCHO"
            col7.Name = "ANCHO"
            col7.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col7)

            Dim col13 As New DataGridViewTextBoxColumn()
            col13.DefaultCellStyle.NullValue = "0"
            col13.HeaderText = "MTS"
            col13.Name = "MTS"
            col13.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col13)

            Dim col3 As New DataGridViewTextBoxColumn()
            col3.DefaultCellStyle.Format = "#,##0.000"
            col3.DefaultCellStyle.NullValue = "0.00"
            col3.HeaderText = "COSTO"
            col3.Name = "COSTO"
            col3.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col3)

            Dim col10 As New DataGridViewTextBoxColumn()
            col10.DefaultCellStyle.NullValue = "0"
            col10.HeaderText = "%DESCTO"
            col10.Name = "%DESCTO"
            col10.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col10)

            ' The two extra discount percentages exist only when VARIOSDESCCOMPRAS was true at
            ' load; AjustaGrid checks for them before touching them.
            If VariosDescuentos = True Then


                Dim col10B As New DataGridViewTextBoxColumn()
                col10B.DefaultCellStyle.NullValue = "0"
                col10B.HeaderText = "%DESCTO2"
                col10B.Name = "%DESCTO2"
                col10B.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(col10B)

                Dim col10C As New DataGridViewTextBoxColumn()
                col10C.DefaultCellStyle.NullValue = "0"
                col10C.HeaderText = "%DESCTO3"
                col10C.Name = "%DESCTO3"
                col10C.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(col10C)

            End If

            Dim col11 As New DataGridViewTextBoxColumn()
            col11.DefaultCellStyle.NullValue = "0"
            col11.HeaderText = "%IVA"
            col11.Name = "%IVA"
            col11.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col11)

            Dim col12 As New DataGridViewTextBoxColumn()
            col12.DefaultCellStyle.NullValue = "0"
            col12.HeaderText = "%IEPS"
            col12.Name = "%IEPS"
            col12.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col12)

            Dim col4 As New DataGridViewTextBoxColumn()
            col4.DefaultCellStyle.Format = "N2"
            col4.DefaultCellStyle.NullValue = "0.00"
            col4.HeaderText = "SUBTOTAL"
            col4.Name = "SUBTOTAL"
            col4.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col4)

            Dim col8 As New DataGridViewTextBoxColumn()
            col8.DefaultCellStyle.Format = "N2"
            col8.DefaultCellStyle.NullValue = "0.00"
            col8.HeaderText = "DESCUENTO"
            col8.Name = "DESCUENTO"
            col8.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col8)

            Dim col14 As New DataGridViewTextBoxColumn()
            col14.DefaultCellStyle.Format = "N2"
            col14.DefaultCellStyle.NullValue = "0.00"
            col14.HeaderText = "IEPS"
            col14.Name = "IEPS"
            col14.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col14)

            Dim col15 As New DataGridViewTextBoxColumn()
            col15.DefaultCellStyle.Format = "N2"
            col15.DefaultCellStyle.NullValue = "0.00"
            col15.HeaderText = "IVA"
            col15.Name = "IVA"
            col15.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col15)

            Dim col16 As New DataGridViewTextBoxColumn()
            col16.DefaultCellStyle.Format = "N2"
            col16.DefaultCellStyle.NullValue = "0.00"
            col16.HeaderText = "TOTAL"
            col16.Name = "TOTAL"
            col16.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col16)


            ' These widths are defaults; AjustaGrid, called below, replaces them with any width
            ' saved in COMPRAS.ini.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35


            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue


            ' Runs only after all columns exist, because AjustaGrid indexes columns by name and a
            ' missing name such as COSTO would throw.
            AjustaGrid()

            ' Programmatic mode means a header click does not sort the rows by itself; rows
            ' reorder only when code calls a sort.
            For Each colDGV As DataGridViewColumn In .Columns
                colDGV.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
    ''' <summary>
    ''' Applies per-column widths saved in COMPRAS.ini, a shared numeric format for the money
    ''' columns, and visibility rules that depend on the discount flags.
    ''' </summary>
    Private Sub AjustaGrid()
        'Aqui se estaran ajustando los anchos de las columnas guardados en el archivo COMPRAS.ini
        Dim Width As Integer = 0
        Dim Width2 As Integer = 0
        Dim decimales As Integer
        Dim formatonumerico As String
        Dim i As Integer
        Dim columnName As String

        For i = 0 To Grid.Columns.Count - 1
            columnName = Grid.Columns(i).Name
            ' The key is the column name and the default "-1" means no saved width, so the
            ' designed width stays; for example COSTO=90 gives the COSTO column a width of 90.
            Width2 = Val(ObtenerDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", columnName, "-1"))
            If Width2 <> -1 Then Grid.Columns(i).Width = Width2
        Next

        ' Only 2, 3 or 4 decimals are recognised; any other value, including text that Val turns
        ' into 0, falls back to two. With DECIMALES=3 a cost of 1234.5 shows as 1,234.500.
        decimales = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        If decimales = 2 Then
            formatonumerico = "#,##0.00"
        ElseIf decimales = 3 Then
            formatonumerico = "#,##0.000"
        ElseIf decimales = 4 Then
            formatonumerico = "#,##0.0000"
        Else
            formatonumerico = "#,##0.00"
        End If

        With Grid

            .Columns("COSTO").DefaultCellStyle.Format = formatonumerico
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUBTOTAL").DefaultCellStyle.Format = formatonumerico
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCUENTO").DefaultCellStyle.Format = formatonumerico
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IVA").DefaultCellStyle.Format = formatonumerico
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS").DefaultCellStyle.Format = formatonumerico
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = formatonumerico
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' The discount amount column is hidden when the discount is captured at header level
            ' or per line, and shown otherwise.
            If CapturarDesctoCabeza = True Or CapturarDesctoPartidas = True Then
                .Columns("DESCUENTO").Visible = False
            Else
                .Columns("DESCUENTO").Visible = True
            End If

            ' Tax amounts are always hidden here; only the %IVA and %IEPS rates stay visible.
            .Columns("IVA").Visible = False
            .Columns("IEPS").Visible = False


            If VariosDescuentos = True Then
                ' ExisteColumna guards the lookup, since indexing a column name that does not
                ' exist would throw.
                If ExisteColumna("%DESCTO2") = True Then
                    .Columns("%DESCTO2").Visible = True
                    .Columns("%DESCTO3").Visible = True
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads configuration, opens the connection, fills the warehouse list, then branches on Editar
    ''' into new-document setup or loading the saved document given by Serie and Folio.
    ''' </summary>
    Private Sub frmCompras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Each Conf.ini flag defaults to False when its key is absent.
        btnExtras.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", False)
        Bascula = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        ' The port is read only when the scale option is on, so Puerto keeps its previous value
        ' otherwise.
        If Bascula = True Then Puerto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")
        ' Must be set before ColumnasGrid runs, because it decides whether the %DESCTO2 and
        ' %DESCTO3 columns are created.
        VariosDescuentos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESCCOMPRAS", False)
        If VariosDescuentos = True Then
            txtDescto2.Visible = True
            txtDescto3.Visible = True
        End If

        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)


        Dim ConexionN As New clsConexiones.clsConexiones
        Dim CN As New SqlConnection
        ' If the connection cannot be opened the load stops here, before the Try, leaving the
        ' warehouse list and grid unfilled.
        If ConexionN.Conexion(CN) = False Then Exit Sub
        Try



        Dim Bodegas As New DataTable

        ' Ordered by Prioridad, so index 0 selected below is the warehouse with the lowest
        ' Prioridad value; with no rows nothing is selected.
        Bodegas = ConexionN.LeerSQL("Select Bodega from Bodegas order by Prioridad", CN)

        For Each Row As DataRow In Bodegas.Rows
            cboBodega.Items.Add(Row(0))
        Next

        If Bodegas.Rows.Count > 0 Then
            cboBodega.SelectedIndex = 0
        End If
        ' DropDownList stops free text, so only a warehouse read from Bodegas can be chosen.
        cboBodega.DropDownStyle = ComboBoxStyle.DropDownList


        cboElaboracion.SelectedIndex = 0

        If Editar = False Then

            ColumnasGrid() 'SE LLAMA SOLO AL INICIO PARA HACER LAS COLUMNAS DEL GRID

            txtFecha.Fecha = DameFecha()

            txtFechaVencimiento.Fecha = DameFecha()

            txtUsuario.Texto = GlobalUsuario
            ' The starting cell is the CANTIDAD column of row 0, stored in Columna and Renglon
            ' before tmrPosicionar is enabled.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0

            tmrPosicionar.Enabled = True

            Numerar()
            PV = True

            CargarConf()
            ' Set again after CargarConf so the first item is selected once configuration has been
            ' loaded.
            cboElaboracion.SelectedIndex = 0
            btnImportar.Enabled = True


        Else 'Estar editando

            ' Edit mode shows a saved document: most inputs are disabled and saving is turned off,
            ' while printing, extras and export stay available.
            btnExtras.Enabled = True
            lblF9.Visible = True
            lblCalculadora.Visible = False
            btnExcel.Enabled = False
            If TallaColor = True Then lblTallaColor.Visible = True
            btnImportar.Enabled = False
            btnProveedor.Enabled = True
            cboElaboracion.Enabled = False
            btnExportar.Enabled = False
            Me.CancelButton = btnCerrar

            btnAceptar.Enabled = False
            btnImprimir.Enabled = True

            btnNuevo.Visible = False
            txtDescuentoGeneral.Enabled = False

            Dim tablaCompras As DataTable
            Dim rowPrimera As DataRow
            Dim TablaDetalle As New DataTable

            ' Apostrophes in Serie are doubled to keep the quoted literal intact, while Folio is
            ' appended unquoted; the code expects the query to return a row and uses the first
            ' one, and if none comes back the Finally block still closes the connection.
            tablaCompras = ConexionN.LeerSQL("Select * from Compras_Cab where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, CN)
            rowPrimera = tablaCompras(0)
            ID = rowPrimera("ID")
            strTipo = rowPrimera.Item("TIPO")
            txtFecha.Fecha = CDate(rowPrimera("FECHA"))
            txtFecha.Enabled = False

            txtProveedor.Texto = rowPrimera("PROVEEDOR")
            txtProveedor.Enabled = False

            Dim Conceptos As New DataTable
            ' Resolves the document code to its concept text; the combo is filled and locked only
            ' when DEF_DOCTOS has that code.
            Conceptos = ConexionN.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & Replace(rowPrimera("DOCUMENTO").ToString(), "'", "''") & "'", CN)
            Concepto = rowPrimera("DOCUMENTO")
            If Conceptos.Rows.Count > 0 Then 'Controla cuando este vacio The given key was not present in the dictionary.
                cboDocumento.Items.Add(Conceptos(0)(0))
                cboDocumento.SelectedIndex = 0
                cboDocumento.Enabled = False
            End If

            'PROVEEDORES:
            Dim ProveedoresC As New clsProcedures.clsProcedures
            Dim rowProveedor As DataRow
            ' Looks up the supplier by the code shown in txtProveedor to display its NOMBRE.
            rowProveedor = ProveedoresC.BuscaProveedor(txtProveedor.Texto, "NOMBRE", "", "", "", "")
            txtNombreProveedor.Texto = rowProveedor.Item("NOMBRE")
            ProveedoresC = Nothing


            Abonos = rowPrimera.Item("ABONOS")

            txtFechaVencimiento.Fecha = CDate(rowPrimera.Item("FECHAV"))
            txtFechaVencimiento.Enabled = False
            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False
            txtUsuario.Texto = rowPrimera.Item("USUARIO")

            txtFolio.Texto = rowPrimera.Item("FOLIO")

            ' Totals come from the stored header as saved and are not recomputed from the lines.
            txtSubTotal.Valor = CDbl(rowPrimera.Item("SUBTOTAL_ANTES_DESC"))
            txtDescuento.Valor = CDbl(rowPrimera.Item("DESCUENTO_MONTO"))
            txtIVA.Valor = CDbl(rowPrimera.Item("IVA"))
            txtIEPS.Valor = CDbl(rowPrimera.Item("IEPS"))
            txtTotal.Valor = CDbl(rowPrimera.Item("TOTAL"))

            If VariosDescuentos = True Then
                txtDescto2.Valor = CDbl(rowPrimera.Item("DESCUENTO2"))
                txtDescto2.Enabled = False
                txtDescto3.Valor = CDbl(rowPrimera.Item("DESCUENTO3"))
                txtDescto3.Enabled = False
            End If

            txtObservaciones.Text = rowPrimera.Item("OBSERVACIONES")
            txtObservaciones.Enabled = False

            txtUsuario.Texto = rowPrimera.Item("USUARIO")
            txtReferencia.Enabled = False
            txtReferencia.Texto = rowPrimera("REFERENCIA_PROV")

            If Cancelar = True Then
                btnCancelar.Visible = True
                ' The cancel button appears only when the form was opened with Cancelar, and it is
                ' enabled only if the Acceso check allows it.
                btnCancelar.Enabled = Acceso.Acceso(1003, False, "")
            End If
            ' A status of "C" marks the document as cancelled and disables cancelling even when
            ' access was granted above.
            If rowPrimera("STATUS") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
            End If
            AfectaCxP = rowPrimera("AFECTA_CXP")
            lblAfectoCxP.Visible = AfectaCxP 'Si ya lo afecto se deshabilita la afectacion en cxp.
            txtDescuentoGeneral.Valor = rowPrimera("DESCUENTO_PORC")

            ' The inner join on CODIGO means a line whose code has no INVENTARIO row is not
            ' returned; the free text and numeric fields are aliased as TIPO, ALTO, ANCHO and MTS
            ' to label the line columns.
            TablaDetalle = ConexionN.LeerSQL("SELECT     dbo.COMPRAS_PART.NUM_PARTIDA, dbo.COMPRAS_PART.TXTLIBRE1 AS [TIPO], dbo.INVENTARIO.UMEDIDA, " &
                                             "dbo.COMPRAS_PART.CANTIDAD, dbo.COMPRAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   " &
                                             "dbo.COMPRAS_PART.NUMLIBRE1 AS [ALTO], dbo.COMPRAS_PART.NUMLIBRE2 AS [ANCHO], dbo.COMPRAS_PART.NUMLIBRE3 AS [MTS],  " &
                                             "dbo.COMPRAS_PART.COSTO, dbo.COMPRAS_PART.DESCUENTO_PORC, " &
                                             "dbo.COMPRAS_PART.IVA_PORC, dbo.COMPRAS_PART.IEPS_PORC,   " &
                                             "dbo.COMPRAS_PART.SUBTOTAL_ANTES_DESC, dbo.COMPRAS_PART.DESCUENTO, dbo.COMPRAS_PART.IVA, dbo.COMPRAS_PART.IEPS,   " &
                                             "dbo.COMPRAS_PART.TOTAL FROM         dbo.COMPRAS_PART INNER JOIN " &
                                             " dbo.INVENTARIO ON dbo.COMPRAS_PART.CODIGO = dbo.INVENTARIO.CODIGO " &
                                             " WHERE(dbo.COMPRAS_PART.IDDOCTO = " & ID & ")", CN)

            With Grid
                ' ColumnasGrid is not run on this path, so the grid layout follows the query
                ' result and the COMPRAS.ini widths are not applied.
                .DataSource = TablaDetalle
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False

                ' Together with the settings above this makes the lines read-only: no rows added
                ' or deleted and no user editing.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#C48189")
            End With

            btnExportar.Enabled = True

            cboBodega.Enabled = False
        End If
        Finally
            ' Closes the connection on both paths and also when a lookup throws.
            CN.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any apostrophe typed into the cell editor with a hyphen as it is typed, so entering
    ''' 3'4 yields 3-4 in the cell.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim k As Char = e.KeyChar

        If k = "'" Then e.KeyChar = "-"

    End Sub
End Class
