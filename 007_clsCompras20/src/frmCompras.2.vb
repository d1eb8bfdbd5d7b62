' Runs the purchase document form's load logic in one of two modes. For a new document, it builds
' empty grid columns, sets dates and loads the document types the user may create. Given an
' existing Serie and Folio, it locks all inputs and fills header and lines from COMPRAS_CAB and
' COMPRAS_PART. Both modes call AjustaGrid once the grid columns exist, so widths and decimals
' come from the ini files. Entering a code resolves it through INVENTARIO or ALTERNOS to fill
' description, tax rates and cost, and the help button reuses that same lookup after a picker.
Imports System.Data.SqlClient
Imports PuntoVenta
Imports clsConexiones.clsConexiones
Imports clsConexiones
Imports clsInventario
Imports System.Data.Sql
Imports clsReportesCompras
Imports clsCalculos.clsCalculos
Imports ReportesImpresiones.clsReportesPOS
Imports System.Data.OleDb

Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

#Region "Eventos"

    Private Sub frmCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads NOCORTAR from section DATOS of Conf.ini next to the application, with False as the
        ' default when the key is absent.
        NoCortar = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOCORTAR", False))
        txtUsuario.Texto = GlobalUsuario
        cboElaboracion.SelectedIndex = 0
        txtCantidad.Valor = 0
        ' Editar chooses the mode: False starts a new capture, True shows the stored document
        ' identified by the form's Serie and Folio.
        If Not Editar Then
            ColumnasGrid()
            txtFecha.Fecha = DameFecha()
            txtFechaVencimiento.Fecha = DameFecha()
            txtUsuario.Texto = GlobalUsuario
            ' The form-level cursor starts at the CANTIDAD column of row 0; the column is looked
            ' up by name, so ColumnasGrid must run first.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            PV = True
            CargarConf()
            ' The timer is started last, after CargarConf has filled the document list and picked
            ' the default.
            tmrIniciar.Enabled = True
        Else
            If Not Acceso.Acceso(1402, False, "") Then
                btnImprimir.Enabled = False
            End If
            ' In cancel mode the cancel button is shown but enabled only with permission 803, and
            ' repricing is switched off.
            If Cancelar Then
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(803, False, "")
                btnPreciar.Enabled = False
            End If
            btnPreciar.Visible = True

            ' Every control used to add lines is hidden or disabled, so the stored document cannot
            ' be changed here.
            Borde.Visible = False
            lblExistencia.Visible = False
            lblCodigo.Enabled = False
            txtCodigo.Enabled = False
            lblCantidad.Enabled = False
            txtCantidad.Enabled = False

            lblCosto.Enabled = False
            txtCosto.Enabled = False

            lblPDescto.Enabled = False
            txtPDescto.Enabled = False

            lblPIVA.Enabled = False
            lblPIVA.Enabled = False

            Borde.BackColor = Color.DimGray
            chkProveedor.Enabled = False

            CancelButton = btnCerrar
            btnAceptar.Enabled = False
            btnImprimir.Enabled = Acceso.Acceso(1402, False, "")
            btnNuevo.Visible = False
            txtDescuentoGeneral.Enabled = False
            lblF9.Visible = True
            btnProveedor.Enabled = True
            cboElaboracion.Enabled = False
            chkIVA.Enabled = False
            chkDescuento.Enabled = False

            Dim cnn As New clsConexiones.clsConexiones, cn As New SqlClient.SqlConnection
            Dim d, dm As DataTable
            Dim dr As DataRow
            ' If no connection can be opened the sub returns, leaving the form locked and empty.
            If Not cnn.Conexion(cn) Then
                Exit Sub
            End If
            Try

            ' Apostrophes in Serie are doubled to keep the SQL literal valid. d(0) expects one
            ' header row; with none, an exception is raised, the Finally below still closes the
            ' connection, and the exception leaves the sub.
            d = cnn.LeerSQL("Select * from COMPRAS_CAB where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & (Folio), cn)
            dr = d(0)
            txtSerie.Texto = Serie
            txtFolio.Texto = Folio
            txtReferencia.Texto = dr("REFERENCIA_PROV")
            txtReferencia.Enabled = False

            ' Status "C" marks a cancelled document: the label is shown and both cancel and
            ' repricing are disabled, whatever the permissions say.
            If dr("STATUS") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
                btnPreciar.Enabled = False
            End If
            strTipo = dr("TIPO")
            ' ID is the header key used below to fetch this document's lines.
            ID = CLng(dr("ID"))

            dm = New DataTable
            ' The header stores the document key; its concept text becomes the combo's only item,
            ' and the key itself is kept in Concepto.
            dm = cnn.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & dr("DOCUMENTO") & "'", cn)
            cboDocumento.Items.Clear()
            cboDocumento.Items.Add(dm(0)(0))
            dm = Nothing
            cboDocumento.SelectedIndex = 0
            cboDocumento.Enabled = False
            Concepto = dr("DOCUMENTO")

            txtFecha.Fecha = dr("FECHA")
            txtFecha.Enabled = False

            txtFechaVencimiento.Fecha = dr("FECHAV")
            txtFechaVencimiento.Enabled = False

            txtProveedor.Texto = dr("PROVEEDOR")
            txtProveedor.Enabled = False
            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False

            txtUsuario.Texto = dr("USUARIO")
            txtFolio.Texto = dr("FOLIO")

            txtSubTotal.Valor = CDbl(dr("SUBTOTAL_ANTES_DESC"))
            txtDescuento.Valor = CDbl(dr("DESCUENTO_MONTO"))
            txtIVA.Valor = CDbl(dr("IVA"))
            txtIEPS.Valor = CDbl(dr("IEPS"))
            txtTotal.Valor = CDbl(dr("TOTAL"))
            txtObservaciones.Text = dr("OBSERVACIONES")
            txtObservaciones.Enabled = False

            txtUsuario.Texto = dr("USUARIO")

            ' AFECTA_CxP decides whether balance and due date are shown; ABONOS is kept in the
            ' form's Abonos field.
            AfectaCxP = CBool(dr("AFECTA_CxP"))
            lblAfectoCxP.Visible = AfectaCxP
            Abonos = CDbl(dr("ABONOS"))
            txtSaldo.Visible = AfectaCxP
            lblFechaVencimiento.Visible = AfectaCxP
            txtFechaVencimiento.Visible = AfectaCxP

            ' The aliases %DESCTO, SUBTOTAL, DESCUENTO and the rest match the names ColumnasGrid
            ' creates, so AjustaGrid can format the bound columns by name. Renaming an alias makes
            ' that lookup return Nothing and the formatting call fail.
            d = cnn.LeerSQL("SELECT     dbo.COMPRAS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS UMED, dbo.COMPRAS_PART.CANTIDAD, dbo.COMPRAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                            "  dbo.COMPRAS_PART.COSTO, dbo.COMPRAS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COMPRAS_PART.IEPS_PORC AS [%IEPS], dbo.COMPRAS_PART.IVA_PORC [%IVA], " & _
                            "  dbo.COMPRAS_PART.SUBTOTAL_ANTES_DESC AS SUBTOTAL, dbo.COMPRAS_PART.DESCUENTO_TOTAL AS DESCUENTO, dbo.COMPRAS_PART.IVA, dbo.COMPRAS_PART.IEPS, " & _
                            "  dbo.COMPRAS_PART.TOTAL FROM         dbo.COMPRAS_PART INNER JOIN " & _
                            " dbo.INVENTARIO ON dbo.COMPRAS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                            " WHERE(dbo.COMPRAS_PART.IDDOCTO = " & ID & ")", cn)
            Finally
                ' The connection is closed even if either query throws; binding happens only after
                ' it is closed.
                cn.Close()
            End Try

            With Grid
                ' Binding the DataTable replaces the columns with the query's own, which is why
                ' the grid is then made read-only with full-row selection.
                .DataSource = d
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
            ' Must follow the binding, because AjustaGrid finds its columns by name.
            AjustaGrid()
            txtPartidas.Texto = Grid.Rows.Count
            Dim C As Double
            ' Sums the CANTIDAD cells for the article count, e.g. rows of 2 and 3.5 give 5.5.
            For i As Integer = 0 To Grid.Rows.Count - 1
                C += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
            Next
            txtArticulos.Texto = C
            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        End If
    End Sub

    ''' <summary>
    ''' Builds the capture grid's columns in display order. Their names must match what AjustaGrid,
    ''' the load code and the line query aliases refer to.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")
            Dim Cant As New DataGridViewTextBoxColumn
            With Cant
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "CANTIDAD"
                .Name = "CANTIDAD"
                ' CANTIDAD is typed String while the money columns are Double, so the N2 format
                ' only affects numeric values put into it.
                .ValueType = System.Type.GetType("System.String")
            End With
            .Columns.Add(Cant)
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            Dim Costo As New DataGridViewTextBoxColumn

            With Costo
                ' This three-decimal format is provisional; AjustaGrid overwrites COSTO's format
                ' from the DECIMALES setting.
                .DefaultCellStyle.Format = "#,##0.000"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "COSTO"
                .Name = "COSTO"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Costo)
            Dim PDescto As New DataGridViewTextBoxColumn
            With PDescto
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0"
                .HeaderText = "%DESCTO"
                .Name = "%DESCTO"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(PDescto)
            Dim Piva As New DataGridViewTextBoxColumn
            With Piva
                .DefaultCellStyle.NullValue = "0"
                .HeaderText = "%IVA"
                .Name = "%IVA"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Piva)
            Dim PIeps As New DataGridViewTextBoxColumn
            With PIeps
                .DefaultCellStyle.NullValue = "0"
                .HeaderText = "%IEPS"
                .Name = "%IEPS"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(PIeps)
            Dim Subtotal As New DataGridViewTextBoxColumn
            With Subtotal
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "SUBTOTAL"
                .Name = "SUBTOTAL"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Subtotal)
            Dim Descto As New DataGridViewTextBoxColumn
            With Descto
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "DESCUENTO"
                .Name = "DESCUENTO"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Descto)
            Dim Ieps As New DataGridViewTextBoxColumn
            With Ieps
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "IEPS"
                .Name = "IEPS"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Ieps)
            Dim Iva As New DataGridViewTextBoxColumn
            With Iva
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "IVA"
                .Name = "IVA"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Iva)
            Dim Total As New DataGridViewTextBoxColumn
            With Total
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "TOTAL"
                .Name = "TOTAL"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Total)
            ' These fixed widths apply first; AjustaGrid, called right after, replaces any that
            ' COMPRAS.ini sets.
            .Columns.Item("RENGLON").Width = 20
            .Columns.Item("UMED").Width = 35
            .Columns.Item("%DESCTO").Width = 35
            .Columns.Item("%IVA").Width = 35
            .Columns.Item("%IEPS").Width = 35

            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
            AjustaGrid()
            ' This local Columna shadows the form-level cursor field, so the loop leaves the
            ' cursor column untouched.
            Dim Columna As DataGridViewColumn
            For Each Columna In .Columns
                ' Programmatic sort mode stops header clicks from re-sorting, so rows stay in
                ' entry order.
                Columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shared by both modes; every column named below must exist or the call throws.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim i As Integer, c As Integer, Formato As String, Ancho As Integer, NombreColumna As String
        For i = 0 To Grid.Columns.Count - 1
            NombreColumna = Grid.Columns(i).Name
            ' Each column's width is looked up in COMPRAS.ini under its own name; the default "-1"
            ' means keep the current width.
            Ancho = Val(ObtenerDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", NombreColumna, "-1"))
            If Ancho <> -1 Then
                Grid.Columns(i).Width = Ancho
            End If
        Next

        ' DECIMALES picks the decimals for money columns: 3 gives "#,##0.000", 4 gives four, and
        ' any value other than 3 or 4 (including 2) gives two.
        c = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        If c = 2 Then
            Formato = "#,##0.00"
        ElseIf c = 3 Then
            Formato = "#,##0.000"
        ElseIf c = 4 Then
            Formato = "#,##0.0000"
        Else
            Formato = "#,##0.00"
        End If
        With Grid
            .Columns.Item("COSTO").DefaultCellStyle.Format = Formato
            .Columns.Item("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("%DESCTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("SUBTOTAL").DefaultCellStyle.Format = Formato
            .Columns.Item("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("DESCUENTO").DefaultCellStyle.Format = Formato
            .Columns.Item("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("IVA").DefaultCellStyle.Format = Formato
            .Columns.Item("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("IEPS").DefaultCellStyle.Format = Formato
            .Columns.Item("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("TOTAL").DefaultCellStyle.Format = Formato
            .Columns.Item("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The tax rates and unit stay in the grid as data but are hidden from view.
            .Columns.Item("%IVA").Visible = False
            .Columns.Item("%IEPS").Visible = False
            .Columns.Item("UMED").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Relies on the column indexer returning Nothing for an unknown name instead of throwing.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns.Item(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub CargarConf()
        Dim dr As DataRow, d As DataTable, i As Integer, Columna As Integer
        ' Tipo and Familia both "COMPRAS" restrict the list to purchase documents.
        Tipo = "COMPRAS"
        Familia = "COMPRAS"
        Dim cn As New clsConexiones.clsConexiones, cn2 As New SqlConnection
        If Not cn.Conexion(cn2) Then
            Exit Sub
        End If
        '' Se obtienen todos los DOCUMENTOS que pertenecen a Compras
        d = New DataTable
        d = cn.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='" & Tipo & "' AND FAMILIA='" & Familia & "' ORDER BY CLAVE", cn2)
        cboDocumento.Items.Clear()
        ' Each document in CLAVE order is gated by its own permission number counting from 807:
        ' first 807, second 808, and so on. A new document inserted in the order shifts the
        ' numbers of every later one.
        Columna = 806
        For Each dr In d.Rows
            Columna += 1
            If Acceso.Acceso(Columna, False, "") Then
                cboDocumento.Items.Add(dr(1))
                ' Doctos is filled in step with the combo, so combo index i always maps to
                ' Doctos(i).Clave.
                Doctos(cboDocumento.Items.Count - 1).Clave = dr(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = dr(1)
            End If
        Next
        Concepto = ""
        If Not Editar Then
            ' The default document key is fetched only for a new document.
            Concepto = cn.BuscaDefault(Tipo, Familia, cn2)
        End If

        cn2.Close()
        'Buscar el default
        For i = 0 To cboDocumento.Items.Count - 1
            ' When the default is in the permitted list it is selected and the sub returns,
            ' skipping the messages and CargaComportamiento below.
            If Doctos(i).Clave = Concepto Then
                cboDocumento.SelectedIndex = i
                Exit Sub
            End If
        Next

        ' Reached only when the default is not selectable. An empty default just reports and
        ' blocks Aceptar.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            ' With a default set but no permitted documents, the whole capture area is locked.
            If cboDocumento.Items.Count = 0 Then 'No tiene Acceso a nada
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
                btnAceptar.Enabled = False
                txtFecha.Enabled = False
                txtProveedor.Enabled = False
                cboElaboracion.Enabled = False
                Grid.Enabled = False
                txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If

            ' Whether or not the list was empty, focus goes to the provider and the default key's
            ' settings are loaded.
            txtProveedor.Enfoca()
            CargaComportamiento(Concepto)
        End If
    End Sub

    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        Avanzo = 0
        Dim Cnn As New clsConexiones.clsConexiones, CnnOLD As New SqlConnection, Codigo As String, d As DataTable, Cantidad As Double
        ' Accepts "quantity*code": for "3*ABC", Mid up to and including the asterisk gives "3*",
        ' Val reads 3, and the code is "ABC". A lone "*" falls through to the plain case.
        If InStr(txtCodigo.Texto, "*") > 0 And Len(txtCodigo.Texto) > 1 Then
            Cantidad = Val(Mid(txtCodigo.Texto, 1, InStr(txtCodigo.Texto, "*")))
            txtCantidad.Texto = Str(Cantidad)
            Codigo = Mid(txtCodigo.Texto, InStr(txtCodigo.Texto, "*") + 1)
        Else
            Codigo = txtCodigo.Texto
            Cantidad = Val(txtCantidad.Texto)
        End If
        Bool2 = False
        ' Checked after the split, so Bool2 is reset even when the box is empty.
        If Len(txtCodigo.Texto) = 0 Then
            Exit Sub
        End If
        Cnn.Conexion(CnnOLD)
        d = New DataTable
        ' Looks up INVENTARIO by CODIGO or CODIGO2. On a miss, ALTERNOS maps the code to its main
        ' code and an equivalence quantity that overwrites the typed quantity, and the loop
        ' retries. Chains of alternates are followed until a match or a miss.
        Do
            d = Cnn.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, ULT_COSTO, BOOLLIBRE1, CODIGO,EXISTENCIA, BOOLLIBRE2 " & _
                            " FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' or CODIGO2='" & Replace(Codigo, "'", "''") & "'", CnnOLD)
            If d.Rows.Count = 0 Then
                d = Cnn.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", CnnOLD)
                If d.Rows.Count = 0 Then Exit Do
                Codigo = d(0)(0)
                CodigoMeter = d(0)(0) : Cantidad = d(0)(1)
                txtCantidad.Valor = Cantidad
            Else
                Exit Do
            End If
        Loop
        ' No match in either table: report an unknown code and return focus to the code box.
        If d.Rows.Count = 0 Then
            CnnOLD.Close()
            Mensaje.Desconocido()
            txtCodigo.Enfoca()
            Exit Sub
        End If

        ' The inventory row's CODIGO replaces whatever was typed, so secondary or alternate codes
        ' end up as the main code in CodigoMeter and the label's Tag.
        Codigo = d(0)("CODIGO") : CodigoMeter = d(0)("CODIGO")
        CnnOLD.Close()
        lblDescripcion.Visible = True
        lblDescripcion.Text = d(0)("DESCRIPCION")
        lblDescripcion.Tag = Codigo
        If lblExistencia.Visible Then lblExistencia.Text = d(0)("EXISTENCIA")
        txtIVAP.Valor = d(0)("P_IVA")
        txtIEPSP.Valor = d(0)("P_IEPS")
        Dim Costo As Double
        ' Unchecked, ULT_COSTO is treated as tax-inclusive and both taxes are removed: 116 with
        ' IEPS 0 and IVA 16 gives 116 / 1 / 1.16 = 100. Checked, it is used as stored; both cases
        ' round to four decimals.
        If Not chkIVA.Checked Then
            Costo = Math.Round(((d(0)("ULT_COSTO") / (1 + (d(0)("P_IEPS") / 100)) / (1 + (d(0)("P_IVA") / 100)))), 4)
        Else
            Costo = Math.Round(((d(0)("ULT_COSTO"))), 4)
        End If
        txtCosto.Valor = Costo

        ' Focus moves to quantity so the line can be completed.
        txtCantidad.Enfoca()
    End Sub

    ''' <summary>
    ''' Returns an empty string when the picker is closed without a choice.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim Codigo As String = ""
        Dim h As New clsInventario.clsInventario
        h.Mostrar(Buscar)
        If h.OK Then
            Codigo = h.Codigo
        End If
        h = Nothing
        Return Codigo
    End Function

    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick

        txtCodigo.Texto = HelpInventario(txtCodigo.Texto)
        ' An empty result skips the lookup, leaving the code box empty.
        If Len(txtCodigo.Texto) > 0 Then
            txtCodigo_Avanza()
        End If
    End Sub

#End Region

End Class
