' Handles the line-entry side of the purchase order form. It sets up the grid, loads the document
' types the user may issue, resolves typed or scanned codes against inventory and alternate codes,
' and adds or merges order lines. Entry runs from txtCodigo_Avanza to txtCantidad to txtCosto,
' whose Avanza calls Meter, and Meter calls Totales to recompute every row and the footer totals.
' CodigoMeter carries the resolved inventory code from the lookup into Meter and is cleared by
' Totales. Doctos mirrors cboDocumento's items by position, so a selected index gives its document
' key, and choosing a document reloads its flags and reprices all lines.
Imports clsCompras20.modCompras

Partial Public Class frmOrdenCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies saved column widths and the display format of the money and percentage columns.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim columnaInd As Integer = 0
        Dim X As Integer
        Dim columnaNombre As String
        Dim I As Integer
        For I = columnaInd To (Grid.Columns.Count - 1)
            columnaNombre = Grid.Columns(I).Name
            ' Each column's width is read from COMPRAS.ini, section DATOS, keyed by the column
            ' name; the "-1" default means no saved width, so the column keeps its designer width.
            X = CInt(Val(ObtenerDatosIni(AppPath & "\COMPRAS.ini", "DATOS", columnaNombre, "-1")))
            If X <> -1 Then Grid.Columns(I).Width = X
        Next
        With Grid
            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            '
            .Columns("%IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            '
            .Columns("%IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            '
            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' These columns are only hidden, not removed: Totales and Meter still read and write
            ' %IVA, %IEPS and UMED by name.
            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("UMED").Visible = False
        End With
    End Sub

    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        ' Looking up a column by a name that is not in the collection gives Nothing instead of
        ' raising an error, so that result means the column is absent.
        If Grid.Columns(Columna) Is Nothing Then
            ExisteColumna = False
        Else
            ExisteColumna = True
        End If
    End Function

    ''' <summary>
    ''' Fills cboDocumento with the purchase-order document types the current user is allowed to
    ''' issue, then selects the default one.
    ''' </summary>
    Private Sub CargarConf()
        Dim I As Integer
        Tipo = "COMPRAS"
        Familia = "ORDEN DE COMPRA"
        '
        Dim clase As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If clase.Conexion(cnn) = False Then
            Exit Sub
        End If
        Dim Rs As DataRow
        Dim Tabla As New DataTable
        Tabla = clase.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='" & Tipo & "' AND FAMILIA='" & Familia & "' ORDER BY CLAVE", cnn)
        cboDocumento.Items.Clear()
        ' The counter goes up once per returned row before the access check, so the first document
        ' is checked against 807, the second against 808, and so on, in CLAVE order.
        Dim II As Integer = 806
        For Each Rs In Tabla.Rows
            II += 1
            If Acceso.Acceso(II) = True Then
                cboDocumento.Items.Add(Rs.Item(1))
                ' Doctos is filled at the same index as the item just added to the combo, so the
                ' two stay aligned even when some rows are skipped for lack of access;
                ' cboDocumento_SelectedIndexChanged relies on this.
                Doctos(cboDocumento.Items.Count - 1).Clave = Rs.Item(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = Rs.Item(1)
            End If
        Next
        Concepto = ""
        ' The default document key is only looked up for a new document, not when editing.
        If Editar = False Then
            Concepto = clase.BuscaDefault(Tipo, Familia, cnn)
        End If
        cnn.Close()
        '
        For I = 0 To cboDocumento.Items.Count - 1
            If Doctos(I).Clave = Concepto Then
                ' Setting SelectedIndex raises cboDocumento_SelectedIndexChanged, which loads the
                ' document's behavior, so the method can return at once.
                cboDocumento.SelectedIndex = I
                Exit Sub
            End If
        Next
        ' Reached only when no permitted document matched the default key. An empty default
        ' disables accepting; a default with an empty list also locks the capture fields.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", , True)
            btnAceptar.Enabled = False
        Else
            If cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
                btnAceptar.Enabled = False
                txtFecha.Enabled = False
                txtProveedor.Enabled = False
                Grid.Enabled = False
                txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves what was typed in txtCodigo into an inventory article and fills the description,
    ''' stock, tax and cost fields before moving on to the quantity.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        Dim Cantidad As Double, CodigoBarras As String
        Avanzo = 0


        ' A "quantity*code" entry splits at the asterisk: for "3*ABC", InStr gives 2, Val("3*")
        ' gives 3 for the quantity and Mid from position 3 gives "ABC" as the code.
        If InStr(txtCodigo.Texto, "*") > 0 And Len(txtCodigo.Texto) > 1 Then
            Cantidad = Val(Mid(txtCodigo.Texto, 1, InStr(txtCodigo.Texto, "*")))
            txtCantidad.Texto = Str(Cantidad)
            CodigoBarras = Mid(txtCodigo.Texto, InStr(txtCodigo.Texto, "*") + 1)
        Else
            CodigoBarras = txtCodigo.Texto
            Cantidad = Val(txtCantidad.Texto)
        End If
        Bool2 = False

        ' This check uses the raw text, so an empty entry leaves after the quantity field may
        ' already have been set.
        If Len(txtCodigo.Texto) = 0 Then
            'No se capturo codigo
            Exit Sub
        End If

        'Buscar el codigo
        Dim cnn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Dim rs As DataTable
        rs = New DataTable
        cnn.Conexion(cn)
Repite:
        ' The code is matched against both CODIGO and CODIGO2; single quotes are doubled so a
        ' quote inside the code stays within the SQL string literal.
        rs = cnn.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, ULT_COSTO AS COSTO, BOOLLIBRE1, CODIGO,EXISTENCIA, BOOLLIBRE2 " & _
                         " FROM INVENTARIO WHERE CODIGO='" & Replace(CodigoBarras, "'", "''") & "' or CODIGO2='" & Replace(CodigoBarras, "'", "''") & "'", cn)
        'Si el codigo fue el alterno, como no lo encontro en inventario
        'ahora lo va a buscar en los alternos
        If rs.Rows.Count = 0 Then
            rs = cnn.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(CodigoBarras, "'", "''") & "'", cn)
            'Aqui es un codigo raro que no existe para nadie
            If rs.Rows.Count = 0 Then
                Mensaje.Desconocido()
                txtCodigo.Enfoca()
                cn.Close()
                Exit Sub
            End If
            ' An alternate code resolves to its main article code, and its EQUIVALENCIA replaces
            ' the quantity, so one scan of a pack code enters the equivalent number of units.
            CodigoBarras = rs(0).Item(0)
            CodigoMeter = rs(0).Item(0)
            Cantidad = rs(0).Item(1)
            txtCantidad.Valor = Cantidad
            '
            GoTo Repite ' Repite al buscar en inventario
        Else
            CodigoBarras = rs(0).Item("CODIGO")
            ' CodigoMeter keeps the resolved main code so Meter stores it even when the user typed
            ' CODIGO2 or an alternate.
            CodigoMeter = rs(0).Item("CODIGO")
        End If
        cn.Close()

        '
        lblDescripcion.Visible = True
        lblDescripcion.Text = rs(0).Item("DESCRIPCION")
        ' Stock is shown only when its label is already visible.
        If lblExistencia.Visible = True Then
            lblExistencia.Text = rs(0).Item("EXISTENCIA")
        End If
        txtIVAP.Valor = rs(0).Item("P_IVA")
        txtIEPSP.Valor = rs(0).Item("P_IEPS")
        txtCosto.Valor = rs(0).Item("COSTO")
        '
        txtCantidad.Enfoca()
    End Sub

    ''' <summary>
    ''' Opens the inventory search, seeded with the current text, and returns the chosen code, or an
    ''' empty string when the search is cancelled.
    ''' </summary>
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim Marca As New clsInventario.clsInventario
        HelpInventario = ""
        Marca.Mostrar(Buscar)
        If Marca.OK = True Then HelpInventario = Marca.Codigo
        Marca = Nothing
        HelpInventario = HelpInventario
    End Function

    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        ' Because a cancelled search returns an empty string, cancelling also clears the code box.
        txtCodigo.Texto = HelpInventario(txtCodigo.Texto)
    End Sub

    ''' <summary>
    ''' Adds an article to the grid, or merges it into an existing row with the same code, then
    ''' refreshes totals and resets the entry fields for the next article.
    ''' </summary>
    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Costo As Double, ByVal PIEPS As Double, ByVal PIVA As Double, _
                        ByVal PDescto As Double)
        Dim IEnc As Integer 'Sirve para encontrar la columna
        Dim I As Integer
        Dim nCodigo As Integer     ' Coumnas del Grid
        Dim nDescripcion As Integer
        Dim nCantidad As Integer
        Dim nCosto As Integer
        Dim nCostoNeto As Integer
        Dim nPIVA As Integer
        Dim nPIeps As Integer
        Dim nTotal As Integer
        Dim nUMEDIDA As Integer
        Dim nPDescto As Integer

        Dim Renglon As Integer
        Dim CostoT As Double  'Temporal
        '
        If Cantidad = 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", , True)
            txtCodigo.Enfoca()
            Exit Sub
        End If
        ' A code resolved by txtCodigo_Avanza takes precedence over the text passed in.
        If CodigoMeter <> "" Then Codigo = CodigoMeter
        ' An empty description means no article was looked up, so nothing is added.
        If Trim(Descripcion) = "" Then
            txtCodigo.Enfoca()
            Exit Sub
        End If


        ' Column positions are looked up by name so the code does not depend on the grid's column
        ' order.
        nCodigo = Grid.Columns("CODIGO").Index
        nDescripcion = Grid.Columns("DESCRIPCION").Index
        nCantidad = Grid.Columns("CANTIDAD").Index
        nCosto = Grid.Columns("COSTO").Index
        nPIVA = Grid.Columns("%IVA").Index
        nPIeps = Grid.Columns("%IEPS").Index
        nTotal = Grid.Columns("TOTAL").Index
        nUMEDIDA = Grid.Columns("UMED").Index
        nPDescto = Grid.Columns("%DESCTO").Index
        'Vamos a ver si el codigo ya existe en el Grid
        For I = 0 To Grid.Rows.Count - 1
            ' Rows are compared by code; the first matching row is reused instead of adding a
            ' duplicate line.
            If Codigo = Grid.Item(nCodigo, I).Value Then
                IEnc = I
                GoTo EncontroArticulo
            End If
        Next
        ' Net unit cost after the line discount: cost 150 with 10% gives (100 - 10) / 100 * 150 =
        ' 135, kept to 4 decimals for a new row.
        CostoT = (100 - PDescto) / 100 * Costo
        CostoT = Math.Round(CostoT, 4)
        'Aun no existe, no se encontro el codigo de producto en rejilla
        Renglon = Grid.Rows.Count
        Grid.Rows.Add()
        Grid.Item(nCodigo, Renglon).Value = Codigo
        Grid.Item(nDescripcion, Renglon).Value = Descripcion
        Grid.Item(nUMEDIDA, Renglon).Value = UMed
        Grid.Item(nCantidad, Renglon).Value = Cantidad
        Grid.Item(nCosto, Renglon).Value = Costo
        Grid.Item(nPIVA, Renglon).Value = PIVA
        Grid.Item(nPIeps, Renglon).Value = PIEPS
        Grid.Item(nCostoNeto, Renglon).Value = CostoT
        Grid.Item(nTotal, Renglon).Value = CostoT * Cantidad
        Grid.Item(nPDescto, Renglon).Value = PDescto
        ' Avanzo records the outcome: 1 when a new row was added, 2 when an existing row was
        ' merged, and it stays 0 when txtCodigo_Avanza reset it and nothing was added.
        Avanzo = 1
        Totales()
        Grid.Rows(Renglon).Selected = True
        Grid.CurrentCell = Grid.Rows(Renglon).Cells(0)
        GoTo LimpiaTodo
EncontroArticulo:
        ' For a merged row the net cost is rounded to 2 decimals, and the row takes the latest
        ' cost for its whole quantity.
        CostoT = (100 - PDescto) / 100 * Costo
        CostoT = Math.Round(CostoT, 2)

        ' The new quantity is added to the quantity already in the row: 4 in the grid plus 2
        ' entered gives 6.
        Cantidad = Grid.Item(nCantidad, IEnc).Value + Cantidad
        Grid.Item(nCosto, IEnc).Value = Costo
        Grid.Item(nCostoNeto, IEnc).Value = CostoT
        Grid.Item(nCantidad, IEnc).Value = Cantidad
        Grid.Item(nTotal, IEnc).Value = CostoT * Cantidad
        Totales()
        '
        Grid.Rows(IEnc).Selected = True
        Grid.CurrentCell = Grid.Rows(IEnc).Cells(0)
        'Mandando mensaje
        Mensajito("Añadido a la venta")
        Avanzo = 2
' Common exit for both branches: clears the entry fields and pre-fills the line discount with the
' header discount.
LimpiaTodo:
        txtCodigo.Texto = ""
        txtCantidad.Valor = 0
        txtCosto.Valor = 0
        lblDescripcion.Text = ""
        lblExistencia.Text = ""
        txtIVAP.Valor = 0
        txtIVAP.Enabled = False
        txtIEPSP.Valor = 0
        txtIEPSP.Enabled = False
        txtPDescto.Valor = txtDescuentoGeneral.Valor
        ' The timer moves focus back to the code box on its next tick, after the current event has
        ' finished.
        tmrCodigo.Enabled = True
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Recomputes every grid row from its cost, taxes, discount and quantity, renumbers the rows
    ''' and writes the footer totals.
    ''' </summary>
    Private Sub Totales()
        Dim Articu As Double
        ' Clearing CodigoMeter here keeps a code resolved for one article from being reused by the
        ' next call to Meter.
        CodigoMeter = ""   'Va es importante resetear esta variable!!!!!!!!!!!!
        Dim P As sCosto
        Dim descuento As Double
        Dim TotalDescuento As Double
        Dim TotalIEPS As Double
        Dim TotalIVA As Double
        Dim SubTotal As Double
        Dim TotalGeneral As Double
        Dim I As Integer
        Dim IEPS As Double
        Dim IVA As Double
        Dim COSTO As Double = 0
        IVA = 0
        descuento = 0
        IEPS = 0
        Dim TOTAL As Double = 0
        SubTotal = 0
        TotalIVA = 0
        TotalDescuento = 0
        TotalIEPS = 0
        TotalGeneral = 0
        For I = 0 To Grid.Rows.Count - 1
            ' DameCostito gives the per-unit amounts for one row, taking whether IVA is included
            ' from chkIVA; each amount is then multiplied by the quantity.
            P = DameCostito(Grid.Item("COSTO", I).Value, Grid.Item("%IVA", I).Value, Grid.Item("%IEPS", I).Value, Grid.Item("%DESCTO", I).Value, chkIVA.Checked)

            descuento = P.Descuento * Grid.Item("CANTIDAD", I).Value
            COSTO = P.Costo * Grid.Item("CANTIDAD", I).Value

            IEPS = P.IEPS * Grid.Item("CANTIDAD", I).Value

            IVA = P.IVA * Grid.Item("CANTIDAD", I).Value
            ' Line total adds taxes to the net amount, e.g. quantity 2 with unit cost 100, IVA 16
            ' and IEPS 0 gives SUBTOTAL 200, IVA 32 and TOTAL 232.
            TOTAL = COSTO + IEPS + IVA
            ' Row numbers are rewritten from 1 on every pass, so they stay in order after rows are
            ' added or removed.
            Grid.Item("RENGLON", I).Value = I + 1
            Grid.Item("SUBTOTAL", I).Value = COSTO
            Grid.Item("IEPS", I).Value = IEPS
            Grid.Item("IVA", I).Value = IVA
            Grid.Item("DESCUENTO", I).Value = descuento
            Grid.Item("TOTAL", I).Value = TOTAL
            '
            TotalDescuento += descuento
            TotalIVA += IVA
            TotalIEPS += IEPS
            SubTotal += COSTO
            TotalGeneral += TOTAL
            ' The article count adds up quantities, while partidas is the number of rows.
            Articu += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value)

        Next
        txtDescuento.Valor = TotalDescuento
        txtIVA.Valor = TotalIVA
        txtIEPS.Valor = TotalIEPS
        txtSubTotal.Valor = SubTotal
        txtTotal.Valor = TotalGeneral
        txtPartidas.Texto = Grid.Rows.Count
        txtArticulos.Texto = Articu.ToString
    End Sub

    ''' <summary>
    ''' Shows a short notice; tmrMensaje hides it again on its next tick.
    ''' </summary>
    Private Sub Mensajito(ByVal Texto As String)
        lblMensaje.Text = Texto
        lblMensaje.Visible = True
        tmrMensaje.Enabled = True
    End Sub

    ''' <summary>
    ''' Each of these timers runs once: it turns itself off and then moves focus, so focus changes
    ''' after the event that started the timer has completed.
    ''' </summary>
    Private Sub tmrCantidad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCantidad.Tick
        tmrCantidad.Enabled = False
        txtCantidad.Enfoca()
    End Sub

    Private Sub tmrPrecio_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPrecio.Tick
        tmrPrecio.Enabled = False
        txtCosto.Enfoca()
    End Sub

    Private Sub tmrCodigo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCodigo.Tick
        tmrCodigo.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    Private Sub tmrMensaje_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMensaje.Tick
        tmrMensaje.Enabled = False
        lblMensaje.Visible = False
    End Sub

    ''' <summary>
    ''' Adds the linked quantity to a line of the source document, within the caller's connection
    ''' and transaction, so it commits or rolls back together with the rest of the save.
    ''' </summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlClient.SqlConnection, ByVal Trans As SqlClient.SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim comando As SqlClient.SqlCommand
        Dim Sql As String
        Dim Tabla As String = Nothing
        ' Ref must be "P", "C" or "R" to choose the source table; the line table name is that name
        ' plus "_part".
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If
        comando = New SqlClient.SqlCommand
        Sql = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  " & Cantidad & " where ID= " & ID
        comando = New SqlClient.SqlCommand(Sql, cnl)
        comando.Transaction = Trans
        comando.ExecuteNonQuery()
        'Ahora, si se trata de un pedido hay que disminuir pendiente por surtir en inventario
        If Ref = "P" Then
            Sql = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - " & Cantidad & " where Codigo= @Codigo"
            comando = New SqlClient.SqlCommand(Sql, cnl)
            comando.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            comando.Transaction = Trans
            comando.ExecuteNonQuery()
        End If
    End Sub

    Private Function CreaCargo(ByVal cnl As SqlClient.SqlConnection, ByVal Trans As SqlClient.SqlTransaction) As String

    End Function

    ''' <summary>
    ''' Moves focus after the supplier field to the first visible header field: the general
    ''' discount, then credit days, otherwise the code box.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtProveedor.Avanza
        If txtDescuentoGeneral.Visible = True Then
            txtDescuentoGeneral.Enfoca()
        Else
            If txtDiasCredito.Visible = True Then
                txtDiasCredito.Focus()
            Else
                txtCodigo.Enfoca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the supplier search and puts the chosen key in the supplier box; focus returns to that
    ''' box whether or not a supplier was chosen.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtProveedor.btnClick
        Dim Mov As New clsProveedores.clsProveedores
        With Mov
            .Mostrar()
            If .OK = True Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Mov = Nothing
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza
        txtCosto.Enfoca()
    End Sub

    Private Sub txtCantidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Load
    End Sub

    Private Sub txtCosto_AutoValidateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCosto.AutoValidateChanged
    End Sub

    ''' <summary>
    ''' When line discounts are not captured, the line is committed at once with the header
    ''' discount; otherwise focus goes to the line discount field first.
    ''' </summary>
    Private Sub txtCosto_Avanza() Handles txtCosto.Avanza
        If txtPDescto.Visible = False Then
            ' Checks the quantity text for "0" before the line goes in; Meter checks the numeric
            ' value again.
            If txtCantidad.Texto = "0" Then
                Mensaje.Mensaje("La cantidad no puede ser 0", , True)
                txtCantidad.Enfoca()
                Exit Sub
            End If
            Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, _
                  txtCantidad.Valor, txtCosto.Valor, txtIEPSP.Valor, txtIVAP.Valor, _
                  txtDescuentoGeneral.Valor)
        Else
            txtPDescto.Enfoca()
        End If
    End Sub

    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        DatosProveedor()
    End Sub

    ''' <summary>
    ''' Loads the supplier's name, base discount and credit days for the key in the supplier box and
    ''' flags an unknown key with both a message box and the error provider.
    ''' </summary>
    Private Sub DatosProveedor()
        Try
            Dim RsClientes As DataRow   'Resultados de clientes
            ' An empty key clears the box and turns off the supplier button without querying the
            ' database.
            If Len(txtProveedor.Texto) = 0 Then
                txtProveedor.Texto = ""
                btnProveedor.Enabled = False
                Exit Sub
            End If
            Dim TablaClientes As New DataTable
            ' Se busca el cliente
            Dim Clase As New clsConexiones.clsConexiones
            Dim cnn As New SqlClient.SqlConnection
            Dim consulta As String
            Clase.Conexion(cnn)
            consulta = "SELECT NOMBRE, DIAS_CREDITO, DESCTO_BASE " & _
                       "FROM PROVEEDORES WHERE CLAVE='" & Replace(txtProveedor.Texto, "'", "''") & "'"
            TablaClientes = Clase.LeerSQL(consulta, cnn)
            cnn.Close()
            If TablaClientes.Rows.Count = 0 Then
                MsgBox("El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.", MsgBoxStyle.Information)
                ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")
                btnProveedor.Enabled = False
                txtNombreProveedor.Texto = ""
                btnProveedor.Enabled = False
                Exit Sub
            End If
            RsClientes = TablaClientes.Rows(0)
            ErrorProvider1.Clear()
            btnProveedor.Enabled = True
            '
            txtNombreProveedor.Texto = RsClientes.Item("NOMBRE")
            ' The supplier's base discount becomes the header discount, which Meter uses as the
            ' default line discount.
            txtDescuentoGeneral.Valor = RsClientes.Item("DESCTO_BASE")
            txtDiasCredito.Texto = RsClientes.Item("DIAS_CREDITO")
            If Len(txtNombreProveedor.Texto) > 0 Then
                btnProveedor.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Reads the flags of the chosen document definition and sets the form to match: title, serie,
    ''' folio, discount capture, payables, cost updates, IVA capture and whether it can be
    ''' cancelled.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then
            Exit Sub
        End If
        '
        Dim Clase As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        If Clase.Conexion(cnn) = False Then Exit Sub


        Dim Consulta As String
        Consulta = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, " & _
            "AFECTA_CXP, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, CAPTURA_IVA, CANCELABLE " & _
            "FROM DEF_DOCTOS WHERE CLAVE='" & Concepto & "'"

        Dim Tabla As DataTable
        Tabla = Clase.LeerSQL(Consulta, cnn)
        'Checar la tabla
        If Tabla.Rows.Count = 0 Then
            MsgBox("No se ha especificado el documento por Default para esta familia.", MsgBoxStyle.Information)
            btnAceptar.Enabled = False
        End If
        txtUsuario.Texto = GlobalUsuario
        Dim Rs As DataRow = Tabla.Rows(0)
        cnn.Close()
        '
        Me.Text = Rs.Item("CONCEPTO")
        txtSerie.Texto = Rs.Item("SERIE")
        txtFolio.Texto = Rs.Item("FOLIO")
        '
        CapturarDesctoCabeza = Rs.Item("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = Rs.Item("CAPTURA_DESC_PART")
        'Que va hacer el concepto, afectar cxp ingresar pagado, uno u otro
        AfectaCxP = Rs.Item("AFECTA_CXP")
        ' The credit-days and due-date fields are shown only for documents that affect accounts
        ' payable.
        lblDiasCredito.Visible = AfectaCxP
        txtDiasCredito.Visible = AfectaCxP
        lblFechaVencimiento.Visible = AfectaCxP
        txtFechaVencimiento.Visible = AfectaCxP
        auxAfectaCxP = AfectaCxP
        'Comportamiento del inventario
        AfectaCtoPromedio = Rs.Item("COSTO_PROMEDIO")
        AfectaUltCosto = Rs.Item("ULTIMO_COSTO")
        CapturaIVA = Rs.Item("CAPTURA_IVA")  'Si el concepto captura el IVA
        ' The payables concept is taken only when the global setting and this document both affect
        ' accounts payable.
        If gloAfectarCxP = True Then
            If AfectaCxP Then ConceptoCxP = Rs.Item("CONCEPTOCXCP")
        End If
        'Cancelabilidad
        btnCancelar.Enabled = Rs.Item("CANCELABLE")
    End Sub

    ''' <summary>
    ''' Optionally copies the header discount into every line's discount, then recomputes all
    ''' totals.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Try
            Dim Desct As String
            Dim I As Integer
            For I = 0 To Grid.Rows.Count - 1
                ' The loop stops at the first row with an empty quantity, so the rows after it are
                ' not changed.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value Is DBNull.Value Then Exit For
                Desct = Grid.Item(Grid.Columns("CODIGO").Index, I).Value
                ' A row without a code ends the method before Totales is called.
                If Desct Is Nothing Then
                    Exit Sub
                End If
                If CambiarDescto = True Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, I).Value = txtDescuentoGeneral.Valor
                End If
            Next
            Totales()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Takes the key of the chosen document from Doctos at the same index as the combo selection,
    ''' loads its behavior, and then reprices the existing lines with the header discount.
    ''' </summary>
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        '
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        NotaActual = Concepto
        CargaComportamiento(Concepto)
        '
        CambiaPrecios(True)
        txtProveedor.Enfoca()
    End Sub

End Class
