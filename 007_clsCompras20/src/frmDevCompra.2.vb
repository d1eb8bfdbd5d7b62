' Shows a purchase-return document in one of two modes chosen by Editar. When Editar is False the
' grid gets an empty, unbound capture layout, dates are set to DameFecha() and the document types
' the user may use are loaded. Otherwise one saved return is read by Serie and Folio: its header
' fills the fields, its lines are bound to the grid, and the editing controls are locked.
' AjustaGrid runs after either layout, applying column widths from COMPRAS.ini and the decimal
' format from Conf.ini. txtCodigo_Avanza turns a typed code into description, tax percentages and
' unit cost for the line being captured.
Imports clsCompras20.modCompras

Partial Public Class frmDevCompra
    Inherits Form

    ''' <summary>
    ''' Both branches set up the same Grid, so any column added or renamed here must also exist in
    ''' the layout AjustaGrid expects (CANTIDAD, COSTO, %DESCTO, SUBTOTAL, DESCUENTO, IVA, IEPS,
    ''' TOTAL, %IVA, %IEPS, UMED).
    ''' </summary>
    Private Sub frmDevCompra_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Running sum of the CANTIDAD column in view mode; it starts at 0 and is shown as
        ' txtArticulos.
        Dim CantidadTotal As Double
        txtUsuario.Texto = GlobalUsuario
        cboElaboracion.SelectedIndex = 0
        txtCantidad.Valor = 0

        If Editar = False Then 'Para captura
            ColumnasGridEnlazada()
            txtFecha.Fecha = DameFecha()
            txtFechaVencimiento.Fecha = DameFecha()
            txtUsuario.Texto = GlobalUsuario
            ' The starting cell is looked up by column name, so ColumnasGridEnlazada must run
            ' before this line or Columns("CANTIDAD") finds no column.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            PV = True
            CargarConf()
        Else
            ' Permission 1402 controls printing and 803 controls cancelling; the cancel button
            ' only appears when the caller set Cancelar.
            If Acceso.Acceso(1402, False, "") = False Then btnImprimir.Enabled = False
            If Cancelar = True Then
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(803, False, "")
            End If
            lblCodigo.Enabled = False
            txtCodigo.Enabled = False
            lblCantidad.Enabled = False
            txtCantidad.Enabled = False
            lblCosto.Enabled = False
            txtCosto.Enabled = False
            lblPDescto.Enabled = False
            txtPDescto.Enabled = False
            lblPIVA.Enabled = False
            lblPIEPS.Enabled = False
            CancelButton = btnCerrar
            btnAceptar.Enabled = False
            btnImprimir.Enabled = Acceso.Acceso(1402, False, "")
            btnNuevo.Visible = False
            txtDescuentoGeneral.Enabled = False
            btnProveedor.Enabled = True
            cboElaboracion.Enabled = False
            chkIVA.Enabled = False
            chkDescuento.Enabled = False
            Dim Conexion As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection
            ' If no connection opens, the form stays in its locked state with no document data
            ' loaded.
            If Conexion.Conexion(Cnn) = False Then Exit Sub
            Try
            Dim Tabla As DataTable
            Dim TablaDetalle As DataTable
            ' Serie has its single quotes doubled before it is concatenated; Folio is appended as
            ' is. Tabla(0) assumes exactly this header exists, and an empty result raises there,
            ' leaving only the Finally block to run.
            Tabla = Conexion.LeerSQL("Select * from DEVOLUCIONESCMPA_CAB where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, Cnn)
            ' This local Renglon hides the form-level Renglon that capture mode sets to 0.
            Dim Renglon As DataRow = Tabla(0)

            txtSerie.Texto = Serie
            txtFolio.Texto = Folio
            txtDoctoReferencia.Texto = Renglon("REFERENCIA")
            txtDoctoReferencia.Enabled = False
            ' A status of "C" marks the return as cancelled, which disables cancelling even when
            ' permission 803 allowed it.
            If Renglon("STATUS") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
            End If
            strTipo = Renglon("TIPO")
            ' ID is the header key that the detail query below filters on through IDDOCTO.
            ID = Renglon("ID")

            TablaDetalle = New DataTable
            ' In view mode the combo holds only the concept text of the saved document, while
            ' Concepto keeps its DOCUMENTO key.
            TablaDetalle = Conexion.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & Renglon("DOCUMENTO") & "'", Cnn)
            cboDocumento.Items.Clear()
            cboDocumento.Items.Add(TablaDetalle(0)(0))
            TablaDetalle = Nothing
            cboDocumento.SelectedIndex = 0
            cboDocumento.Enabled = False
            Concepto = Renglon("DOCUMENTO")
            txtFecha.Fecha = Renglon("FECHA")
            txtFecha.Enabled = False
            txtProveedor.Texto = Renglon("PROVEEDOR")
            txtProveedor.Enabled = False
            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False
            txtUsuario.Texto = Renglon("USUARIO")
            txtFolio.Texto = Renglon("FOLIO")
            txtSubTotal.Valor = Renglon("SUBTOTAL_ANTES_DESC")

            txtDescuento.Valor = Renglon("DESCUENTO_MONTO")
            txtIVA.Valor = Renglon("IVA")
            txtIEPS.Valor = Renglon("IEPS")
            txtTotal.Valor = Renglon("TOTAL")

            txtObservaciones.Text = Renglon("OBSERVACIONES")
            txtObservaciones.Enabled = False
            txtUsuario.Texto = Renglon("USUARIO")
            AfectaCxP = Renglon("AFECTA_CxP")
            lblAfectoCxP.Visible = AfectaCxP

            ' The column aliases (UMED, %DESCTO, %IVA, %IEPS, SUBTOTAL, DESCUENTO) are given the
            ' same names as the capture layout's columns, so AjustaGrid can style them by name;
            ' this result has no DEVOLUCION column.
            Tabla = Conexion.LeerSQL("SELECT     dbo.DEVOLUCIONESCMPA_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS UMED, dbo.DEVOLUCIONESCMPA_PART.CANTIDAD, dbo.DEVOLUCIONESCMPA_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " _
            & "  dbo.DEVOLUCIONESCMPA_PART.COSTO, dbo.DEVOLUCIONESCMPA_PART.DESCUENTO_PORC AS [%DESCTO], dbo.DEVOLUCIONESCMPA_PART.IEPS_PORC AS [%IEPS], dbo.DEVOLUCIONESCMPA_PART.IVA_PORC [%IVA], " _
            & "  dbo.DEVOLUCIONESCMPA_PART.SUBTOTAL_ANTES_DESC AS SUBTOTAL, dbo.DEVOLUCIONESCMPA_PART.DESCUENTO_TOTAL AS DESCUENTO, dbo.DEVOLUCIONESCMPA_PART.IVA, dbo.DEVOLUCIONESCMPA_PART.IEPS, " _
            & "  dbo.DEVOLUCIONESCMPA_PART.TOTAL" _
            & " FROM         dbo.DEVOLUCIONESCMPA_PART INNER JOIN " _
            & " dbo.INVENTARIO ON dbo.DEVOLUCIONESCMPA_PART.CODIGO = dbo.INVENTARIO.CODIGO " _
            & " WHERE(dbo.DEVOLUCIONESCMPA_PART.IDDOCTO = " & ID & ")", Cnn)
            ' The connection is closed as soon as the data is read; the Finally block closes it
            ' again, and a second Close on a closed SqlConnection does nothing.
            Cnn.Close()
            With Grid
                .DataSource = Tabla
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                ' The grid is read-only in view mode: cells change only from code, and no rows can
                ' be added or deleted.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
            AjustaGrid()
            ' Because AllowUserToAddRows is False, Rows.Count includes no blank new-row entry, so
            ' it equals the number of saved lines.
            txtPartidas.Texto = CStr(Grid.Rows.Count)
            For x As Integer = 0 To Grid.Rows.Count - 1
                ' For example, lines with quantities 2 and 3.5 give CantidadTotal = 5.5.
                CantidadTotal = CantidadTotal + Val(Grid(Grid.Columns("CANTIDAD").Index, x).Value)
            Next
            txtArticulos.Texto = CantidadTotal
            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#D5C8EB")
            Finally
                Cnn.Close()
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Builds the unbound capture layout in this order: RENGLON, UMED, CANTIDAD, DEVOLUCION,
    ''' CODIGO, DESCRIPCION, COSTO, %DESCTO, %IVA, %IEPS, SUBTOTAL, DESCUENTO, IEPS, IVA, TOTAL, ID.
    ''' </summary>
    Private Sub ColumnasGridEnlazada()
        With Grid
            ' Clearing first means a second call rebuilds the columns instead of duplicating them.
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")
            Dim ColumnaCantidad As New DataGridViewTextBoxColumn()
            ColumnaCantidad.DefaultCellStyle.Format = "N2"
            ColumnaCantidad.DefaultCellStyle.NullValue = "0.00"
            ColumnaCantidad.HeaderText = "CANTIDAD"
            ColumnaCantidad.Name = "CANTIDAD"
            ' CANTIDAD and ID are typed String, while the money and percentage columns are typed
            ' Double.
            ColumnaCantidad.ValueType = System.Type.GetType("System.String")
            .Columns.Add(ColumnaCantidad)

            Dim ColumnaDevolucion As New DataGridViewTextBoxColumn()
            ColumnaDevolucion.DefaultCellStyle.Format = "N2"
            ColumnaDevolucion.DefaultCellStyle.NullValue = "0.00"
            ColumnaDevolucion.HeaderText = "DEVOLUCION"
            ColumnaDevolucion.Name = "DEVOLUCION"
            ColumnaDevolucion.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaDevolucion)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim ColumnaCosto As New DataGridViewTextBoxColumn()
            ColumnaCosto.DefaultCellStyle.Format = "#,##0.000"
            ColumnaCosto.DefaultCellStyle.NullValue = "0.00"
            ColumnaCosto.HeaderText = "COSTO"
            ColumnaCosto.Name = "COSTO"
            ColumnaCosto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaCosto)


            Dim ColumnaPDescto As New DataGridViewTextBoxColumn()
            ColumnaPDescto.DefaultCellStyle.Format = "N2"
            ColumnaPDescto.DefaultCellStyle.NullValue = "0"
            ColumnaPDescto.HeaderText = "%DESCTO"
            ColumnaPDescto.Name = "%DESCTO"
            ColumnaPDescto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaPDescto)

            Dim ColumnaPIVA As New DataGridViewTextBoxColumn()
            ColumnaPIVA.DefaultCellStyle.NullValue = "0"
            ColumnaPIVA.HeaderText = "%IVA"
            ColumnaPIVA.Name = "%IVA"
            ColumnaPIVA.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaPIVA)

            Dim ColumnaPIEPS As New DataGridViewTextBoxColumn()
            ColumnaPIEPS.DefaultCellStyle.NullValue = "0"
            ColumnaPIEPS.HeaderText = "%IEPS"
            ColumnaPIEPS.Name = "%IEPS"
            ColumnaPIEPS.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaPIEPS)

            Dim ColumnaSubTotal As New DataGridViewTextBoxColumn()
            ColumnaSubTotal.DefaultCellStyle.Format = "N2"
            ColumnaSubTotal.DefaultCellStyle.NullValue = "0.00"
            ColumnaSubTotal.HeaderText = "SUBTOTAL"
            ColumnaSubTotal.Name = "SUBTOTAL"
            ColumnaSubTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaSubTotal)

            Dim ColumnaDescuento As New DataGridViewTextBoxColumn()
            ColumnaDescuento.DefaultCellStyle.Format = "N2"
            ColumnaDescuento.DefaultCellStyle.NullValue = "0.00"
            ColumnaDescuento.HeaderText = "DESCUENTO"
            ColumnaDescuento.Name = "DESCUENTO"
            ColumnaDescuento.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaDescuento)

            Dim ColumnaIEPS As New DataGridViewTextBoxColumn()
            ColumnaIEPS.DefaultCellStyle.Format = "N2"
            ColumnaIEPS.DefaultCellStyle.NullValue = "0.00"
            ColumnaIEPS.HeaderText = "IEPS"
            ColumnaIEPS.Name = "IEPS"
            ColumnaIEPS.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaIEPS)

            Dim ColumnaIVA As New DataGridViewTextBoxColumn()
            ColumnaIVA.DefaultCellStyle.Format = "N2"
            ColumnaIVA.DefaultCellStyle.NullValue = "0.00"
            ColumnaIVA.HeaderText = "IVA"
            ColumnaIVA.Name = "IVA"
            ColumnaIVA.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaIVA)

            Dim ColumnaTotal As New DataGridViewTextBoxColumn()
            ColumnaTotal.DefaultCellStyle.Format = "N2"
            ColumnaTotal.DefaultCellStyle.NullValue = "0.00"
            ColumnaTotal.HeaderText = "TOTAL"
            ColumnaTotal.Name = "TOTAL"
            ColumnaTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColumnaTotal)

            Dim ColumnaID As New DataGridViewTextBoxColumn()
            ColumnaID.DefaultCellStyle.Format = "N2"
            ColumnaID.DefaultCellStyle.NullValue = "0.00"
            ColumnaID.HeaderText = "ID"
            ColumnaID.Name = "ID"
            ColumnaID.ValueType = System.Type.GetType("System.String")
            .Columns.Add(ColumnaID)


            ' These fixed widths are set before AjustaGrid, so any width configured in COMPRAS.ini
            ' overrides them.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35

            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue


            ' AjustaGrid replaces the formats set above. For example, COSTO's "#,##0.000" becomes
            ' "#,##0.00" when DECIMALES is 2.
            AjustaGrid()

            ' With Programmatic sorting, clicking a header does not reorder rows by itself, so row
            ' order stays as the code builds it.
            For Each columna As DataGridViewColumn In .Columns
                columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Each column's width is read from COMPRAS.ini, section DATOS, keyed by column name. The
    ''' default "-1" means no entry, so the current width is kept. For example, COSTO=90 sets the
    ''' width to 90, and a missing COSTO key leaves it unchanged.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim AnchoColumna As Integer
        Dim NombreColumna As String
        Dim Formato As String
        Dim Decimales As Integer

        For x As Integer = 0 To Grid.Columns.Count - 1
            NombreColumna = Grid.Columns(x).Name
            AnchoColumna = CInt(Val(ObtenerDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", NombreColumna, "-1")))
            If AnchoColumna <> -1 Then Grid.Columns(x).Width = AnchoColumna
        Next
        ' DECIMALES defaults to 2. A value of 3 or 4 selects three or four decimals, and any other
        ' value, such as 0 or 5, falls back to two.
        Decimales = CInt(Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2)))
        If Decimales = 2 Then
            Formato = "#,##0.00"
        ElseIf Decimales = 3 Then
            Formato = "#,##0.000"
        ElseIf Decimales = 4 Then
            Formato = "#,##0.0000"
        Else
            Formato = "#,##0.00"
        End If
        With Grid
            .Columns("CANTIDAD").DefaultCellStyle.Format = Formato
            .Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' DEVOLUCION exists only in the capture layout, so it is checked first; the other
            ' columns named here are assumed to exist in both layouts.
            If ExisteColumna("DEVOLUCION") Then
                .Columns("DEVOLUCION").DefaultCellStyle.Format = Formato
                .Columns("DEVOLUCION").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            .Columns("COSTO").DefaultCellStyle.Format = Formato
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' %DESCTO is only right-aligned and keeps its own format.
            .Columns("%DESCTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUBTOTAL").DefaultCellStyle.Format = Formato
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCUENTO").DefaultCellStyle.Format = Formato
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IVA").DefaultCellStyle.Format = Formato
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS").DefaultCellStyle.Format = Formato
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = Formato
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Hidden columns still hold their values; they are only not displayed.
            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("UMED").Visible = False
        End With



    End Sub

    ''' <summary>
    ''' The name indexer returns Nothing for an unknown column instead of raising, which is what
    ''' this check relies on.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else

            Return True
        End If
    End Function

    ''' <summary>
    ''' Fills cboDocumento with the return document types the user has permission for, then selects
    ''' the default one.
    ''' </summary>
    Private Sub CargarConf()
        Tipo = "COMPRAS"
        Familia = "DEVOLUCION DE COMPRA"
        Dim X As Integer
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Conexion.Conexion(Cnn) = False Then Exit Sub
        Dim Tabla As DataTable
        Dim Renglon As DataRow
        Tabla = New DataTable
        Tabla = Conexion.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='" & Tipo & "' AND FAMILIA='" & Familia & "' ORDER BY CLAVE", Cnn)
        cboDocumento.Items.Clear()
        ' Permission ids are tied to row position in CLAVE order. The counter is incremented
        ' before each check, so the first row checks 807, the second 808, and so on. A new
        ' document type sorting earlier shifts every later id.
        Dim IdAcceso As Integer = 806
        For Each Renglon In Tabla.Rows
            IdAcceso += 1
            If Acceso.Acceso(IdAcceso, False, "") Then
                cboDocumento.Items.Add(Renglon(1))
                ' Doctos is filled at the same index as the combo item just added, so a combo
                ' SelectedIndex maps straight to its Clave.
                Doctos(cboDocumento.Items.Count - 1).Clave = Renglon(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = Renglon(1)
            End If
        Next
        Concepto = ""
        ' BuscaDefault is only called when Editar is False; otherwise Concepto stays empty.
        If Editar = False Then Concepto = Conexion.BuscaDefault(Tipo, Familia, Cnn)
        Cnn.Close()
        ' A match selects the default and leaves immediately, skipping the warnings below.
        For X = 0 To cboDocumento.Items.Count - 1
            If Doctos(X).Clave = Concepto Then
                cboDocumento.SelectedIndex = X
                Exit Sub
            End If
        Next
        ' Reached only when no allowed item matches the default. With no default set, acceptance
        ' is disabled. With a default set but an empty list, capture is blocked. With a default
        ' set but not among the allowed items, the combo is left unselected and nothing is
        ' disabled.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            If cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
                btnAceptar.Enabled = False
                txtFecha.Enabled = False
                txtProveedor.Enabled = False
                cboElaboracion.Enabled = False
                Grid.Enabled = False
                txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the code typed in txtCodigo. Input in the form "quantity*code" also sets the
    ''' quantity.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza

        Avanzo = 0


        Dim Cantidad As Double = 0
        Dim Codigo As String
        ' For "3*ABC", Mid(…, 1, 2) gives "3*", so Val reads 3, and Codigo becomes "ABC". A lone
        ' "*" has length 1 and is treated as a plain code.
        If InStr(txtCodigo.Texto, "*") > 0 And Len(Me.txtCodigo.Texto) > 1 Then
            Cantidad = Val(Mid(txtCodigo.Texto, 1, InStr(txtCodigo.Texto, "*")))
            txtCantidad.Texto = Str(Cantidad)
            Codigo = Mid(txtCodigo.Texto, InStr(txtCodigo.Texto, "*") + 1)
        Else
            Codigo = txtCodigo.Texto
            Cantidad = Val(Me.txtCantidad.Texto)
        End If

        Bool2 = False

        ' The flag resets above happen even for empty input; only the lookup is skipped.
        If Len(txtCodigo.Texto) = 0 Then Exit Sub

        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim Tabla As New DataTable
        Conexion.Conexion(Cnn)


        ' The code is matched on CODIGO or CODIGO2 in INVENTARIO. On a miss, ALTERNOS maps the
        ' alternate code to a real code plus an equivalence quantity, which overwrites any typed
        ' quantity, and the lookup is retried with the mapped code.
        Do
            Tabla = Conexion.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, ULT_COSTO, BOOLLIBRE1, CODIGO,EXISTENCIA, BOOLLIBRE2 " _
                                 & " FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' or CODIGO2='" & Replace(Codigo, "'", "''") & "'", Cnn)
            If Tabla.Rows.Count <> 0 Then Exit Do
            Tabla = Conexion.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", Cnn)
            If Tabla.Rows.Count = 0 Then
                Exit Do
            Else
                Codigo = Tabla(0)(0)
                CodigoMeter = Tabla(0)(0)
                Cantidad = Tabla(0)(1)
                txtCantidad.Valor = Cantidad
            End If
        Loop
        ' An unknown code closes the connection, shows the unknown-item message and returns focus
        ' to the code box.
        If Tabla.Rows.Count = 0 Then
            Cnn.Close()
            Mensaje.Desconocido()
            txtCodigo.Enfoca()
            Exit Sub
        Else
            ' The CODIGO column is taken from the row so that a CODIGO2 match still stores the
            ' primary code.
            Codigo = Tabla(0)("CODIGO")
            CodigoMeter = Tabla(0)("CODIGO")
        End If

        Cnn.Close()


        lblDescripcion.Visible = True
        lblDescripcion.Text = Tabla(0)("DESCRIPCION")
        lblDescripcion.Tag = Codigo

        ' Existence is only filled when its label is already visible.
        If lblExistencia.Visible = True Then
            lblExistencia.Text = Tabla(0)("EXISTENCIA")
        End If


        txtIVAP.Valor = Tabla(0)("P_IVA")
        txtIEPSP.Valor = Tabla(0)("P_IEPS")
        Dim Precio As Double
        'Si la compra no incluye IVA

        If chkIVA.Checked = False Then
            ' When chkIVA is unchecked, ULT_COSTO is treated as including IEPS and IVA, and both
            ' are removed. For example, 125.28 with IEPS 8 and IVA 16 gives 125.28/1.08 = 116,
            ' then 116/1.16 = 100.0000.
            Precio = Math.Round(Tabla(0)("ULT_COSTO") / (1 + Tabla(0)("P_IEPS") / 100) / (1 + Tabla(0)("P_IVA") / 100), 4)

        Else
            Precio = Math.Round(Tabla(0)("ULT_COSTO"), 4)
        End If
        txtCosto.Valor = Precio
        ' With the cost set, focus moves to the quantity box for the next step.
        txtCantidad.Enfoca()

    End Sub


    ''' <summary>
    ''' Opens the inventory search with Buscar as its starting text. It returns the chosen code, or
    ''' "" when the search is closed without confirming (Ayuda.OK False).
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim Ayuda As New clsInventario.clsInventario, Regresa As String
        Regresa = ""

        Ayuda.Mostrar(Buscar)
        If Ayuda.OK Then
            Regresa = Ayuda.Codigo
        End If
        Ayuda = Nothing
        Return Regresa
    End Function
End Class
