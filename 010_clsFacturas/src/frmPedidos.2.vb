' Builds and runs an order-entry grid that either starts a blank order or shows a stored one
' read-only. On load, a new order gets its columns from ColumnasGrid, and an existing order is
' read from PEDIDOS_CAB and PEDIDOS_PART and bound to the grid, with its stored totals shown. In
' both cases AjustaGrid then applies column widths kept in PEDIDOS.ini and sets the number
' formats, and Grid_ColumnWidthChanged writes width changes back to that file. Picking a price
' list reprices the grid rows through CambiaPrecios, and cancelling an order takes its quantities
' off PENDXSURTIR and marks the header 'C'.
Partial Public Class frmPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True only while ColumnasGrid sets its fixed default widths, so Grid_ColumnWidthChanged skips
    ''' writing them to PEDIDOS.ini.
    ''' </summary>
    Private FijandoAnchos As Boolean

    ''' <summary>
    ''' Used only for a new order. The column names set here are the keys used everywhere else
    ''' through Columns.Item, and AjustaGrid needs PRECIO, PREC_DESC, SUBTOTAL, DESCUENTO, SUB_DESC,
    ''' IVA, IEPS and TOTAL to exist.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")

            ' Numeric columns use ValueType Double, so typed text is parsed as a number. NullValue
            ' only sets what an empty cell displays.
            Dim CantidadColumn As New DataGridViewTextBoxColumn()
            CantidadColumn.DefaultCellStyle.NullValue = "0"
            CantidadColumn.HeaderText = "CANTIDAD"
            CantidadColumn.Name = "CANTIDAD"
            CantidadColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(CantidadColumn)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("UMED", "UMED")

            Dim PrecioColumn As New DataGridViewTextBoxColumn()
            PrecioColumn.DefaultCellStyle.NullValue = "0.00"
            PrecioColumn.HeaderText = "PRECIO"
            PrecioColumn.Name = "PRECIO"
            PrecioColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(PrecioColumn)

            Dim DesctoColumn As New DataGridViewTextBoxColumn()
            DesctoColumn.DefaultCellStyle.NullValue = "0"
            DesctoColumn.HeaderText = "%DESCTO"
            DesctoColumn.Name = "%DESCTO"
            DesctoColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(DesctoColumn)

            Dim Prec_DescColumn As New DataGridViewTextBoxColumn()
            Prec_DescColumn.DefaultCellStyle.NullValue = "0.00"
            Prec_DescColumn.HeaderText = "PREC_DESC"
            Prec_DescColumn.Name = "PREC_DESC"
            Prec_DescColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Prec_DescColumn)

            Dim IVAColumn As New DataGridViewTextBoxColumn()
            IVAColumn.DefaultCellStyle.NullValue = "0"
            IVAColumn.HeaderText = "%IVA"
            IVAColumn.Name = "%IVA"
            IVAColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IVAColumn)

            Dim IEPSColumn As New DataGridViewTextBoxColumn()
            IEPSColumn.DefaultCellStyle.NullValue = "0"
            IEPSColumn.HeaderText = "%IEPS"
            IEPSColumn.Name = "%IEPS"
            IEPSColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IEPSColumn)

            Dim SubTotalColumn As New DataGridViewTextBoxColumn()
            ' The N2 format on the amount columns is replaced later by the "##,##0.00" pattern
            ' that AjustaGrid sets.
            SubTotalColumn.DefaultCellStyle.Format = "N2"
            SubTotalColumn.DefaultCellStyle.NullValue = "0.00"
            SubTotalColumn.HeaderText = "SUBTOTAL"
            SubTotalColumn.Name = "SUBTOTAL"
            SubTotalColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(SubTotalColumn)

            Dim DescuentoColumn As New DataGridViewTextBoxColumn()
            DescuentoColumn.DefaultCellStyle.Format = "N2"
            DescuentoColumn.DefaultCellStyle.NullValue = "0.00"
            DescuentoColumn.HeaderText = "DESCUENTO"
            DescuentoColumn.Name = "DESCUENTO"
            DescuentoColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(DescuentoColumn)

            Dim Sub_DescColumn As New DataGridViewTextBoxColumn()
            Sub_DescColumn.DefaultCellStyle.Format = "N2"
            Sub_DescColumn.DefaultCellStyle.NullValue = "0.00"
            Sub_DescColumn.HeaderText = "SUB_DESC"
            Sub_DescColumn.Name = "SUB_DESC"
            Sub_DescColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Sub_DescColumn)

            Dim IVACol As New DataGridViewTextBoxColumn()
            IVACol.DefaultCellStyle.Format = "N2"
            IVACol.DefaultCellStyle.NullValue = "0.00"
            IVACol.HeaderText = "IVA"
            IVACol.Name = "IVA"
            IVACol.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IVACol)

            Dim IEPSCol As New DataGridViewTextBoxColumn()
            IEPSCol.DefaultCellStyle.Format = "N2"
            IEPSCol.DefaultCellStyle.NullValue = "0.00"
            IEPSCol.HeaderText = "IEPS"
            IEPSCol.Name = "IEPS"
            IEPSCol.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IEPSCol)

            Dim TotalColumn As New DataGridViewTextBoxColumn()
            TotalColumn.DefaultCellStyle.Format = "N2"
            TotalColumn.DefaultCellStyle.NullValue = "0.00"
            TotalColumn.HeaderText = "TOTAL"
            TotalColumn.Name = "TOTAL"
            TotalColumn.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(TotalColumn)

            .Columns.Add("TIPO", "TIPO")

            ' These default widths are set before AjustaGrid runs, so any width already stored in
            ' PEDIDOS.ini for the same column replaces them.
            FijandoAnchos = True
            .Columns.Item("RENGLON").Width = 20
            .Columns.Item("UMED").Width = 35
            .Columns.Item("%DESCTO").Width = 35
            .Columns.Item("%IVA").Width = 35
            .Columns.Item("%IEPS").Width = 35
            FijandoAnchos = False

            AjustaGrid()

            ' With Programmatic mode a header click does not sort by itself; any sorting has to be
            ' started from code.
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
    ''' <summary>
    ''' Runs after the columns exist in both modes, because it looks up every amount column by name,
    ''' and the name indexer returns Nothing for a missing column. For example, DESCRIPCION=250
    ''' under [DATOS] sets that column to 250, and a missing key returns the default "-1", which
    ''' leaves the width alone.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim Wid As Integer
        Dim Ancho As String
        For a As Integer = 0 To Grid.Columns.Count - 1
            Ancho = Grid.Columns.Item(a).Name

            ' Val reads the leading number of the stored text, and CInt turns it into the width.
            Wid = CInt(Val(ObtenerDatosIni(AppPath() & "\PEDIDOS.ini", "DATOS", Ancho, "-1")))
            If Wid <> -1 Then
                Grid.Columns.Item(a).Width = Wid
            End If
        Next

        With Grid
            ' "#,##0.00" and "##,##0.00" give the same output, so 1234.5 shows as 1,234.50 with
            ' the current culture's separators.
            .Columns.Item("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("PREC_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("SUB_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("SUBTOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("DESCUENTO").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The intermediate amounts are hidden, which leaves TOTAL as the only amount column
            ' that shows.
            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("SUB_DESC").Visible = False
            .Columns.Item("PREC_DESC").Visible = False
            .Columns.Item("DESCUENTO").Visible = False
            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Depends on the name indexer returning Nothing for an unknown column name instead of
    ''' throwing.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub frmPedidos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CBool reads the stored text, and a missing key falls back to CStr(False), which is
        ' "False".
        btnExtras.Visible =
        CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", CStr(False)))


        txtUsuario.Texto = GlobalUsuario

        PrecioPOS = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", CStr(False)))
        imgSync.Visible =
        CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NUBE", CStr(False)))
        ' Entry i stands for price list i+1, matching LISTA_PRECIOS - 1 further down.
        ' CambiaPrecios also uses the selected text as the price field name passed to BuscaCodigo.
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

        With cboPrecio
            ' Setting the index raises cboPrecio_SelectedIndexChanged, so CambiaPrecios runs here
            ' while the grid still has no rows, and its loop does nothing.
            .SelectedIndex = 0
        End With

        If Not Editar Then
            ColumnasGrid()

            txtFecha.Fecha = DameFecha()
            txtUsuario.Texto = GlobalUsuario

            ' Columna and Renglon are set before tmrPosicionar is enabled, the same order
            ' txtCliente_Avanza uses to put the cursor on CANTIDAD in row 0.
            Columna = Grid.Columns.Item("CANTIDAD").Index
            Renglon = 0
            tmrPosicionar.Enabled = True
            Numerar()
            PV = True

            CargarConf()

            ' Raises cboElaboracion_SelectedIndexChanged, which hides and clears the reference
            ' field.
            cboElaboracion.SelectedIndex = 0
            btnImportar.Enabled = True
        Else
            'Si se esta editando un documento en vez de crearlo hemos de cargar el pedido
            Me.CancelButton = btnCerrar
            btnCliente.Enabled = True
            btnAceptar.Enabled = False
            btnImprimir.Enabled = True
            ' Printing also needs permission 1401; without it the button stays disabled.
            If Not Acceso.Acceso(1401, False, "") Then
                btnImprimir.Enabled = False
            End If
            btnNuevo.Visible = False
            cboPrecio.Enabled = False
            txtDoctoReferencia.Visible = False
            cboElaboracion.Enabled = False
            With txtVendedor
                .Enabled = False
            End With


            Dim Conexion As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection

            ' If the connection fails, loading stops here and the grid is left without columns.
            If Not Conexion.Conexion(Cnn) Then
                Exit Sub
            End If

            ' Serie has its quotes doubled, while Folio is concatenated as it is. Only the first
            ' matching header row is used.
            Dim Tablita As DataTable = Conexion.LeerSQL("Select * from PEDIDOS_CAB where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, Cnn)
            Dim FilaCab As DataRow

            FilaCab = Tablita(0)
            ID = FilaCab("ID")

            ' Status 'C' marks a cancelled order: the label is shown and cancelling again is
            ' disabled.
            If FilaCab("STATUS") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
            End If

            txtFecha.Fecha = FilaCab("FECHA")
            txtFecha.Enabled = False
            txtCliente.Texto = FilaCab("CLIENTE")
            txtCliente.Enabled = False
            ' LISTA_PRECIOS runs from 1 to 8; for example, 3 selects index 2, "PRECIO3". This
            ' raises CambiaPrecios too, but the grid is bound only later, so the saved line prices
            ' are not changed.
            cboPrecio.SelectedIndex = FilaCab("LISTA_PRECIOS") - 1
            Dim dt As New DataTable
            ' Only the stored document's concept is added, so the combo holds a single entry.
            dt = Conexion.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & Replace(FilaCab("DOCUMENTO").ToString(), "'", "''") & "'", Cnn)
            cboDocumento.Items.Add(dt(0)(0))
            dt = Nothing
            ' Concepto has to be set before SelectedIndex = 0, because in edit mode
            ' cboDocumento_SelectedIndexChanged passes Concepto to CargaComportamiento instead of
            ' reading Doctos.
            Concepto = FilaCab("DOCUMENTO")
            cboDocumento.SelectedIndex = 0
            cboDocumento.Enabled = False
            ' The list is cut down to the stored price list, for example "PRECIO3". Selecting it
            ' fires CambiaPrecios again, and the grid is still empty at this point.
            cboPrecio.Items.Clear()
            cboPrecio.Items.Add("PRECIO" & FilaCab("LISTA_PRECIOS"))
            cboPrecio.SelectedIndex = 0
            cboPrecio.Enabled = False

            Dim Procedimientos As New clsProcedures.clsProcedures
            With Procedimientos.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
                txtNombreCliente.Texto = .Item("NOMBRE")
            End With
            Procedimientos = Nothing

            txtUsuario.Texto = FilaCab("USUARIO")

            With FilaCab
                txtUsuario.Texto = .Item("USUARIO")
                txtFolio.Texto = .Item("FOLIO")
                txtSerie.Texto = .Item("SERIE")
            End With

            ' The totals come from the stored header; they are not recomputed from the lines.
            txtSubTotal.Valor = FilaCab("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = FilaCab("DESCUENTO_MONTO")
            txtIVA.Valor = FilaCab("IVA")
            txtIEPS.Valor = FilaCab("IEPS")
            txtTotal.Valor = FilaCab("TOTAL")
            txtObservaciones.Text = FilaCab("OBSERVACIONES")
            txtObservaciones.Enabled = False
            txtUsuario.Texto = FilaCab("USUARIO")


            ' The aliases give the bound columns the same names that AjustaGrid formats. The inner
            ' join drops lines whose CODIGO has no INVENTARIO row, and the lines come back in
            ' PEDIDOS_PART.ID order.
            Dim dtMovtos As DataTable = Conexion.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], " & _
                                   "dbo.PEDIDOS_PART.CANTIDAD, dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                                   "  dbo.PEDIDOS_PART.PRECIO_SIVA AS [PRECIO], dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                                   " dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS],  " & _
                                   " dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] " & _
                                   " , dbo.PEDIDOS_PART.IVA, dbo.PEDIDOS_PART.IEPS,  " & _
                                   " dbo.PEDIDOS_PART.TOTAL FROM         " & _
                                   "dbo.PEDIDOS_PART INNER JOIN " & _
                                   " dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                   " WHERE dbo.PEDIDOS_PART.IDDOCTO = " & ID & " ORDER BY dbo.PEDIDOS_PART.ID", Cnn)
            ' The DataTable has already been filled, so it stays usable after the connection is
            ' closed.
            Cnn.Close()

            With Grid
                ' Binding generates columns from the query, so in this mode the grid has
                ' NUM_PARTIDA and no RENGLON or TIPO column.
                .DataSource = dtMovtos
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                ' Together with the two Allow flags, this leaves the stored lines view-only.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With

            ' Called again so the generated columns get the saved widths, the formats and the
            ' hidden amount columns.
            AjustaGrid()

            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

            btnExportar.Enabled = True
            ' The Cancelar flag shows the cancel button, and permission 753 decides whether it can
            ' be clicked.
            If Cancelar Then
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(753, False, "")
            End If
        End If
    End Sub
    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' Index 1 is the only choice that asks for a reference document. Any other choice clears
        ' the reference so no stale value is kept.
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If

    End Sub
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub
    ''' <summary>
    ''' An empty key or an unknown client disables the client button. An unknown client is one whose
    ''' name comes back blank, and it also gets an ErrorProvider message.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                btnCliente.Enabled = False
                Exit Sub
            End If

            Dim Procedimientos As New clsProcedures.clsProcedures
            ' An exception during the lookup clears the name and disables Aceptar through the
            ' Catch block.
            With Procedimientos.BuscaCliente(txtCliente.Texto, "NOMBRE", "DIAS_CREDITO", "CREDITO", "STATUS", "")
                txtNombreCliente.Texto = .Item("NOMBRE")
                btnCliente.Enabled = True
                If Len(txtNombreCliente.Texto) > 0 Then

                    btnCliente.Enabled = True
                    ' Only status "A" enables Aceptar. "S" and "C" show a message first, and any
                    ' other status disables Aceptar without a message. This Exit Sub skips
                    ' ErrorProvider1.Clear.
                    If .Item("STATUS") <> "A" Then
                        If .Item("STATUS") = "S" Then
                            MsgBox("El Status del cliente es Suspendido, y no se le puede levantar pedidos.", MsgBoxStyle.Information)
                        ElseIf .Item("STATUS") = "C" Then
                            MsgBox("El Status del cliente es Cancelado, y no se le puede levantar pedidos.", MsgBoxStyle.Information)
                        End If
                        btnAceptar.Enabled = False
                        Exit Sub
                    Else
                        btnAceptar.Enabled = True
                    End If

                    ErrorProvider1.Clear()
                Else
                    MsgBox("El cliente con la clave " & txtCliente.Texto & " no se encontró.", MsgBoxStyle.Information)
                    ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                    txtNombreCliente.Texto = ""
                    btnCliente.Enabled = False
                End If

            End With
            Procedimientos = Nothing

        Catch ex As Exception
            txtNombreCliente.Texto = ""
            btnAceptar.Enabled = False
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        ' Focus moves to the first available of three places: the general discount field, then the
        ' salesperson field if it is visible and enabled, and otherwise the CANTIDAD cell in row 0
        ' through tmrPosicionar.
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else
            Renglon = 0
            Columna = Grid.Columns.Item("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub
    Private Sub btnCliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCliente.Click

        ' Permission 1102 is checked before the client key and name are validated.
        If Not Acceso.Acceso(1102, True, "") Then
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

        ' Clase is typed as Object, so EditarCliente is resolved at run time on whatever Tardio
        ' returns for that class name.
        Dim Clase As Object = Tardio("clsClientes.clsClientes")
        Clase.EditarCliente(txtCliente.Texto, False)

    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        ' DefaultButton2 makes No the default answer, so pressing Enter does not cancel the order.
        If MsgBox("¿Deseas cancelar el pedido?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection


        If Not Conexion.Conexion(Cnn) Then
            Exit Sub
        End If
        Dim dt As New DataTable
        ' Each line lowers its item's pending quantity. For example, a line of 5 for a code with
        ' PENDXSURTIR 12 leaves 7.
        dt = Conexion.LeerSQL("SELECT CODIGO,CANTIDAD FROM PEDIDOS_PART WHERE IDDOCTO= " & ID, Cnn)
        For Each MyRow As DataRow In dt.Rows
            Conexion.EjecutaSQL("UPDATE INVENTARIO SET PENDXSURTIR = PENDXSURTIR  - " & MyRow("CANTIDAD") & " WHERE CODIGO='" & Replace(MyRow("CODIGO").ToString(), "'", "''") & "'", Cnn)
        Next

        ' The header is found by the Serie and Folio shown on the form, while the lines above were
        ' found by ID; Load fills all three from the same header row.
        Conexion.EjecutaSQL("UPDATE PEDIDOS_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & Val(txtFolio.Texto), Cnn)
        Cnn.Close()
        lblCancelado.Visible = True
        btnCancelar.Enabled = False
    End Sub
    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        CambiaPrecios()
    End Sub
    ''' <summary>
    ''' Goes through the rows in order and stops at the first row whose CANTIDAD is DBNull or whose
    ''' CODIGO is Nothing, so rows after a blank row are not repriced. For each row it writes the
    ''' selected list's price, optionally copies the general discount, and calls Calculos for that
    ''' row.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Try

            If Not Conexion.Conexion(Cnn) Then
                Exit Sub
            End If

            Dim Fila As DataRow
            Dim Codigo As String
            ' This loop variable is local and hides the form's Renglon field, so the cursor row
            ' that tmrPosicionar is given is not changed.
            For Renglon As Integer = 0 To Grid.Rows.Count - 1

                If Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
                    Exit For
                End If

                Codigo = Grid.Item(Grid.Columns.Item("CODIGO").Index, Renglon).Value

                If Codigo Is Nothing Then
                    Exit For
                End If

                ' The field list is the selected list name plus P_IVA, for example "PRECIO2,
                ' P_IVA", and the first field returned is the price.
                Fila = Conexion.BuscaCodigo(Codigo, cboPrecio.Text & ", P_IVA", Cnn)
                Dim Precio As Double = Fila(0)
                Grid.Item(Grid.Columns.Item("PRECIO").Index, Renglon).Value = Precio
                If CambiarDescto Then
                    Grid.Item(Grid.Columns.Item("%DESCTO").Index, Renglon).Value = txtDescuentoGeneral.Valor
                End If
                Calculos(Renglon)
            Next
            Cnn.Close()
        Catch ex As Exception
            ' The connection is closed on the error path as well before the message is shown.
            Cnn.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Width changes are saved under the column name, except the fixed widths set in
        ' ColumnasGrid, and AjustaGrid reads them back. Setting
        ' a width in AjustaGrid also raises this event and writes the same value again.
        If FijandoAnchos Then Exit Sub
        ' The width is stored as text under the column name, which is the same key AjustaGrid
        ' reads.
        EscribirDatosIni(AppPath() & "\PEDIDOS.ini", "DATOS", e.Column.Name, CStr(e.Column.Width))
    End Sub
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        ' For a new order, the selected index is mapped to its entry in Doctos. When editing,
        ' Concepto keeps the code loaded from the header.
        If Not Editar Then
            Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        End If
        CargaComportamiento(Concepto)
    End Sub
End Class
