' Handles the customer edit form: it validates the entered fields, builds a one-row table from the
' controls and either inserts it or updates the record whose CLAVE matches the key box, choosing
' by the shared Editar flag. It also reloads the classification and zone combos from the database,
' restoring the previous selection through BuscaEnCombo. The navigation toolbar walks the grid of
' the catalogue form frmCatClientes; each step reloads the form and its receivables movements. The
' next customer key is kept in Conf.ini under CODIGOSIGUIENTECLIE: NuevoCodigo reads and pads it,
' and IncrementaCodigo writes it back after a successful insert.
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports clsClientes.clsClientes
Imports clsClientes.frmClientes40

Partial Public Class frmClientes40
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs its checks in order: key, name, postal code, then the cloud key check. Any failed check
    ''' exits before a connection is opened, so nothing is written. After a save, res greater than 0
    ''' is the only sign of success that is checked.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'Validar Campos
        If Len(txtClave.Texto) = 0 Then
            MsgBox("Debes especificar la clave del Cliente.")
            Me.ErrorProvider1.SetError(txtClave, "Debes especificar la clave del Cliente.")
            txtClave.Focus()
            Exit Sub
        Else
            Me.ErrorProvider1.Clear()
        End If
        If Len(txtNombre.Texto) = 0 Then
            MsgBox("Debes especificar el nombre del Cliente.")
            Me.ErrorProvider1.SetError(txtNombre, "Debes especificar el nombre del Cliente.")
            txtNombre.Focus()
            Exit Sub
        Else
            Me.ErrorProvider1.Clear()
        End If
        ' An empty postal code passes. Any other length than 5 characters is rejected.
        If Len(txtCP.Texto) > 0 And Len(txtCP.Texto) <> 5 Then
            MsgBox("El código postal debe ser de 5 digitos.")
            txtCP.Enfoca()
            Exit Sub
        End If

        'Clientes en la NUBE
        If Editar = False And gloCLOUDClientes = True And gloCLOUDCambioCliente = True Then
            Me.Cursor = Cursors.WaitCursor
            If ExisteCliente() = True Then
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Ya existe un Cliente en la nube con esa clave", "Imposible continuar", True, False, True)
                txtClave.Enfoca()
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
        End If


        Dim clase As clsCrearTablas.clsCrearTablas
        Dim tabla As DataTable
        Dim renglon As DataRow
        clase = New clsCrearTablas.clsCrearTablas
        ' The first argument is True when inserting. The writes below touch CLAVE only when
        ' inserting and DESCTO2/DESCTO3 only when VariosDescuentos is True, so they assume the
        ' returned table has those columns under the same flags.
        tabla = clase.TablaClientes(Not Editar, VariosDescuentos)


        ' REGIMEN is added on top of the table TablaClientes returns. Columns.Add throws a
        ' DuplicateNameException if a column with that name already exists.
        tabla.Columns.Add("REGIMEN")

        renglon = tabla.NewRow()

        ' When editing, CLAVE is left out of the row; Modificar finds the record through the key
        ' value passed to it separately.
        If Editar = False Then
            renglon.Item("CLAVE") = txtClave.Texto
        End If

        renglon.Item("NOMBRE") = txtNombre.Texto
        renglon.Item("RFC") = Me.txtRFC.Texto
        renglon.Item("CALLE") = Me.txtCalle.Texto
        renglon.Item("COLONIA") = cboColonia.Text
        renglon.Item("CP") = Me.txtCP.Texto
        renglon.Item("NO_EXT") = Me.txtNoExt.Texto
        renglon.Item("NO_INT") = Me.txtNoInt.Texto
        renglon.Item("LOCALIDAD") = Me.txtLocalidad.Texto
        renglon.Item("MUNICIPIO") = Me.txtMunicipio.Texto
        renglon.Item("ESTADO") = Me.txtEstado.Texto
        renglon.Item("PAIS") = Me.txtPais.Texto
        renglon.Item("REFERENCIA") = Me.txtReferencia.Texto
        renglon.Item("EMAIL") = Me.txtEmail.Texto
        renglon.Item("TELEFONO1") = Me.txtTelefono1.Texto
        renglon.Item("TELEFONO2") = Me.txtTelefono2.Texto
        renglon.Item("TELEFONO3") = Me.txtTelefono3.Texto
        ' Check boxes are stored as Boolean, numeric boxes through Valor and text boxes through
        ' Texto, so each column gets the type its control gives.
        renglon.Item("CREDITO") = Me.chkCredito.Checked
        renglon.Item("VENDEDOR") = Me.txtVendedor.Texto
        renglon.Item("LIM_CREDITO") = Me.txtLimCredito.Valor
        renglon.Item("DIAS_CREDITO") = Me.txtDiasCredito.Valor
        renglon.Item("OBSERVACIONES") = txtObservaciones.Text
        renglon.Item("CLASIFICACION") = Me.cboClasificacion.Text
        renglon.Item("CC") = Me.txtCC.Texto
        renglon.Item("DESCTO_CONTADO") = Me.txtDesctoContado.Valor
        renglon.Item("DESCTO_CREDITO") = Me.txtDesctoCredito.Valor
        renglon.Item("DIA_COBRO") = Me.txtDiaCobro.Texto
        renglon.Item("ZONA") = Me.cboZona.Text
        renglon.Item("SINCRONIZADO") = False
        ' Stores the position in the price list combo, not its text; SelectedIndex is -1 when
        ' nothing is selected.
        renglon.Item("PRECIO") = cboPrecios.SelectedIndex
        ' Positions 0, 1 and 2 map to "A", "S" and "C". Any other position, such as -1, leaves
        ' STATUS unset in the row, so it keeps the column default or DBNull.
        If cboStatus.SelectedIndex = 0 Then
            renglon.Item("STATUS") = "A"
        ElseIf cboStatus.SelectedIndex = 1 Then
            renglon.Item("STATUS") = "S"
        ElseIf cboStatus.SelectedIndex = 2 Then
            renglon.Item("STATUS") = "C"
        End If


        If VariosDescuentos = True Then
            renglon.Item("DESCTO2") = txtDescto2.Valor
            renglon.Item("DESCTO3") = txtDescto3.Valor
        End If


        ' Mid is 1-based and takes three characters starting at the second, so the first character
        ' of the combo text is skipped; a text "ABCDE" stores "BCD".
        If Len(cboRegimen.Text) > 0 Then
            renglon.Item("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
        Else
            renglon.Item("REGIMEN") = ""
        End If

        ' The row must be in the table before the table is handed to Grabar or Modificar, because
        ' they receive the table, not the row.
        tabla.Rows.Add(renglon)

        Dim objConexion As clsConexiones.clsConexiones
        Dim cnnCLIE As SqlConnection

        objConexion = New clsConexiones.clsConexiones
        cnnCLIE = New SqlConnection
        ' If no connection can be made, the method ends without a message and the form stays
        ' editable as it was.
        If objConexion.Conexion(cnnCLIE) = False Then
            Exit Sub
        End If

        Dim res As Integer
        Dim Incrementa As Boolean

        ' A new record is inserted through Grabar. Only an insert can advance the stored next-code
        ' counter.
        If Editar = False Then
            res = objConexion.Grabar("CLIENTES", tabla, cnnCLIE)
            ' This runs after Grabar. When CLIENTESIGUIENTE is set and the insert succeeded, the
            ' stored next code becomes this key plus one.
            Incrementa = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CLIENTESIGUIENTE", False)
            If Incrementa = True And res > 0 Then
                IncrementaCodigo()
            End If

        Else
            ' Updates the CLIENTES row whose CLAVE equals the key box, using the connection opened
            ' above and the two flags clsConexiones defines.
            res = objConexion.Modificar(tabla, "CLIENTES", "CLAVE", txtClave.Texto, cnnCLIE, True, False)
        End If

        ' The connection is closed before any message box is shown, so it is not held open while
        ' the user reads.
        cnnCLIE.Close()

        ' When res is 0 or less, nothing is shown and the buttons keep their current state.
        If res > 0 Then
            If Editar = True Then
                Mensaje.Mensaje("Cliente  editado con éxito", "", True, False, True)
                ' After an edit, Esc is mapped to btnCerrar. The form closes itself only when the
                ' navigation toolbar is hidden; otherwise it stays open so the user can move to
                ' another record.
                Me.CancelButton = btnCerrar
                If Me.toolBarMove.Visible = False Then
                    Me.Close()
                End If
                Me.btnNuevo.Enabled = True
                btnAceptar.Enabled = False
            Else
                Mensaje.Mensaje("Cliente registrado con éxito", "", True, False, True)
                ' After an insert, the key is locked and saving is disabled. Nuevo is enabled
                ' again only when Acceso(1101, ...) returns True.
                txtClave.Enabled = False
                btnAceptar.Enabled = False
                If Acceso.Acceso(1101, False, "") = True Then
                    Me.btnNuevo.Enabled = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the classification list. When the FRESNOS ini flag is True, the list comes from the
    ''' CC table; otherwise it comes from the distinct CLASIFICACION values already used in
    ''' CLIENTES.
    ''' </summary>
    Private Sub btnRefreshClasif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasif.Click

        Dim cnn As New SqlClient.SqlConnection
        Dim objConn As clsConexiones.clsConexiones
        Dim cmd As SqlCommand
        Dim EsFresnos As Boolean

        objConn = New clsConexiones.clsConexiones

        If objConn.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If


        ' Only the helper object is released; cnn stays open for the reader below.
        objConn = Nothing

        EsFresnos = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FRESNOS", (False))
        Dim strSQL2 As String

        Dim leer As SqlClient.SqlDataReader
        Dim SeleccionAnterior As String
        If EsFresnos = True Then
            strSQL2 = "SELECT CC FROM CC ORDER BY CC"
        Else
            strSQL2 = "SELECT DISTINCT(CLASIFICACION) FROM CLIENTES ORDER BY CLASIFICACION"
        End If

        cmd = New SqlCommand(strSQL2, cnn)
        leer = cmd.ExecuteReader
        ' The current text is captured before Items.Clear, so it can be selected again after the
        ' reload.
        SeleccionAnterior = cboClasificacion.Text
        Me.cboClasificacion.Items.Clear()
        While leer.Read
            If Not leer.Item(0) Is DBNull.Value Then
                Me.cboClasificacion.Items.Add(leer.Item(0))
                ' Setting index 0 on every added item leaves the first item selected whenever at
                ' least one non-null value was read. BuscaEnCombo then moves the selection if the
                ' old text is among the new items. If no rows come back, the list stays empty.
                Me.cboClasificacion.SelectedIndex = 0
            End If
        End While

        Call BuscaEnCombo(Me.cboClasificacion, SeleccionAnterior)

        ' The reader is closed before its connection.
        leer.Close()
        cnn.Close()
        cnn = Nothing


    End Sub

    ''' <summary>
    ''' Scans the items in order and selects the first one equal to Buscar, so with duplicates the
    ''' earliest one wins. When nothing matches, the current selection is left untouched.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim i As Integer
        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>
    ''' On leaving the RFC box, its text is replaced by whatever CorrigeRFC returns for it.
    ''' </summary>
    Private Sub txtRFC_txtLostFocus() Handles txtRFC.txtLostFocus
        Me.txtRFC.Texto = CorrigeRFC(txtRFC.Texto)
    End Sub

    ''' <summary>
    ''' Moves the current row of the catalogue grid on frmCatClientes, then loads that customer. The
    ''' inline labels map button 0 to First, 1 to Previous, 4 to Last and 5 to Next. For example,
    ''' with 3 rows and row 1 current, Next moves to row 2 (= Count - 1), which disables Last and
    ''' Next and enables First and Previous.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick

        Dim lngIndex As Long
        Dim vntOpcionMover As Object
        Dim frmMa As frmCatalogoClientes = frmCatClientes

        vntOpcionMover = e.Button.Tag
        ' A tag other than the four handled ones skips every branch but still reloads the current
        ' row below.
        If vntOpcionMover = "First" Then
            frmMa.Grid.Rows(0).Selected = True
            frmMa.Grid.CurrentCell = frmMa.Grid.Rows(0).Cells(0)
            Me.toolBarMove.Buttons(4).Enabled = True 'Last
            Me.toolBarMove.Buttons(5).Enabled = True 'Next
            Me.toolBarMove.Buttons(0).Enabled = False 'First
            Me.toolBarMove.Buttons(1).Enabled = False 'Previous

        ElseIf vntOpcionMover = "Prev" Then
            ' Prev on row 0 and Next on the last row exit before the reload, so the displayed
            ' customer does not change.
            If (frmMa.Grid.CurrentRow.Index > 0) Then
                lngIndex = frmMa.Grid.CurrentRow.Index

                lngIndex = lngIndex - 1

                frmMa.Grid.Rows(lngIndex).Selected = True
                frmMa.Grid.CurrentCell = frmMa.Grid.Rows(lngIndex).Cells(0)
                Me.toolBarMove.Buttons(4).Enabled = True 'Last
                Me.toolBarMove.Buttons(5).Enabled = True 'Next
                If lngIndex > 0 Then
                    Me.toolBarMove.Buttons(1).Enabled = True 'Previous
                Else
                    Me.toolBarMove.Buttons(0).Enabled = False 'First
                    Me.toolBarMove.Buttons(1).Enabled = False 'Previous
                End If
            Else
                Exit Sub
            End If
        ElseIf vntOpcionMover = "Next" Then
            If (frmMa.Grid.CurrentRow.Index < frmMa.Grid.Rows.Count - 1) Then
                lngIndex = frmMa.Grid.CurrentRow.Index
                lngIndex = lngIndex + 1
                frmMa.Grid.Rows(lngIndex).Selected = True
                frmMa.Grid.CurrentCell = frmMa.Grid.Rows(lngIndex).Cells(0)
                Me.toolBarMove.Buttons(0).Enabled = True 'First
                Me.toolBarMove.Buttons(1).Enabled = True 'Previous
                If lngIndex < frmMa.Grid.Rows.Count - 1 Then
                    Me.toolBarMove.Buttons(4).Enabled = True 'Last
                Else
                    Me.toolBarMove.Buttons(4).Enabled = False 'Last
                    Me.toolBarMove.Buttons(5).Enabled = False 'Next
                End If
            Else
                Exit Sub
            End If
        ElseIf vntOpcionMover = "Last" Then
            frmMa.Grid.Rows(frmMa.Grid.Rows.Count - 1).Selected = True
            frmMa.Grid.CurrentCell = frmMa.Grid.Rows(frmMa.Grid.Rows.Count - 1).Cells(0)
            Me.toolBarMove.Buttons(0).Enabled = True 'First
            Me.toolBarMove.Buttons(1).Enabled = True 'Previous
            Me.toolBarMove.Buttons(4).Enabled = False 'Last
            Me.toolBarMove.Buttons(5).Enabled = False 'Next

        End If
        ' Reads the key from the CLAVE column of the catalogue's current row into Clave before
        ' CargarValores runs. The CxC refresh then queries by txtClave.Texto, so it shows
        ' movements for whatever key that box holds at that point.
        Clave = CStr(frmMa.Grid.Item(frmMa.Grid.Columns("CLAVE").Index, frmMa.Grid.CurrentRow.Index).Value)
        CargarValores()
        btnRefreshCxC.PerformClick()
        frmMa = Nothing

    End Sub

    ''' <summary>
    ''' Fills the shared strFolio from Conf.ini, using "1" when the key is absent. It trims the
    ''' value and left-pads it with zeros to five characters: "42" becomes "00042", and a value
    ''' already five or more characters long is kept as is.
    ''' </summary>
    Private Sub NuevoCodigo()
        strFolio = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CODIGOSIGUIENTECLIE", "1")
        strFolio = Trim(strFolio)
        While Len(strFolio) < 5
            strFolio = "0" + strFolio
        End While
        txtClave.Texto = strFolio
        tmrDes.Enabled = True
    End Sub

    ''' <summary>
    ''' Val reads the leading digits of the key, so "00042" writes 43, which NuevoCodigo pads to
    ''' "00043". A key starting with a letter gives Val 0 and writes 1.
    ''' </summary>
    Private Sub IncrementaCodigo()
        EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "CODIGOSIGUIENTECLIE", Val(txtClave.Texto) + 1)
    End Sub
    ''' <summary>
    ''' Clears only the key, name, address and contact boxes. Credit, discount, classification,
    ''' zone, status and observation controls keep the values of the previous customer.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        txtClave.Texto = ""
        txtNombre.Texto = ""
        txtRFC.Texto = ""
        txtCalle.Texto = ""
        txtNoExt.Texto = ""
        txtNoInt.Texto = ""
        cboColonia.Items.Clear()
        txtCP.Texto = ""
        txtLocalidad.Texto = ""
        txtMunicipio.Texto = ""
        txtEstado.Texto = ""
        txtPais.Texto = ""
        txtReferencia.Texto = ""
        txtEmail.Texto = ""
        txtTelefono1.Texto = ""
        txtTelefono2.Texto = ""
        txtTelefono3.Texto = ""
        btnAceptar.Enabled = True
        btnNuevo.Enabled = False
        txtClave.Enabled = True
        txtClave.Focus()
        ' When imgNext is shown, the key is prefilled from Siguiente for the customers sequence;
        ' otherwise it stays blank for the user to type.
        If imgNext.Visible = True Then
            Dim obj As New clsConexiones.clsConexiones
            txtClave.Texto = obj.Siguiente(clsConexiones.clsConexiones.eSiguiente.Clientes)
        End If
        txtClave.Enfoca()
    End Sub

    ''' <summary>
    ''' Builds the same movement list as btnRefreshCxC_Click, but filters on TCARGO = 1 instead of
    ''' CABEZA = 1 and sets no column widths.
    ''' </summary>
    Private Sub RefreshCxC()

        Dim objConn As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection
        Dim renglon As DataRow
        Dim tabla As DataTable
        Dim FechaFin As String
        Dim FechaIni As String
        Dim strSQL, strTipo As String
        Dim intCargos As Double
        Dim intAbonos As Double
        Dim intSaldoTot As Double

        If cboTipoMov.Text = "PENDIENTES" Then
            strTipo = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            strTipo = " AND SALDO = 0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        ' The yyyyMMdd form gives an eight-digit literal that SQL Server reads as a date the same
        ' way under any language setting. BETWEEN includes both ends.
        FechaIni = txtFechaIni.Fecha.ToString("yyyyMMdd")
        FechaFin = txtFechaFin.Fecha.ToString("yyyyMMdd")

        strSQL = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
                  " FROM CXC " & _
                  " WHERE  TCARGO = 1 AND CLIENTE = @CLIENTE AND FECHA BETWEEN '" & FechaIni & "' and '" & FechaFin & "'"

        If Len(strTipo) > 0 Then strSQL = strSQL & strTipo

        strSQL = strSQL & " ORDER BY ID"

        tabla = New DataTable
        objConn = New clsConexiones.clsConexiones

        cnn = New SqlClient.SqlConnection
        If objConn.Conexion(cnn) = False Then
            Exit Sub
        End If

        Dim cmdCxC As New SqlCommand(strSQL, cnn)
        ' The customer key travels as the @CLIENTE parameter, while the two dates are concatenated
        ' into the text.
        cmdCxC.Parameters.AddWithValue("@CLIENTE", Me.txtClave.Texto)
        Dim adaptador As New SqlDataAdapter(cmdCxC)
        adaptador.Fill(tabla)

        cnn.Close()

        ' Totals are summed row by row; an empty result leaves all three at 0.
        For Each renglon In tabla.Rows
            intCargos = intCargos + renglon.Item("CARGO")
            intAbonos = intAbonos + renglon.Item("ABONO")
            intSaldoTot = intSaldoTot + renglon.Item("SALDO")
        Next


        txtCargos.Valor = intCargos
        txtAbonos.Valor = intAbonos
        txtSaldoTot.Valor = intSaldoTot

        ' The column lookups below need the columns generated from the bound table, so they come
        ' after the DataSource assignment.
        gridCxC.DataSource = tabla
        gridCxC.Refresh()

        ' MMM shows the abbreviated month name of the current culture.
        gridCxC.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCxC.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

        gridCxC.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


    End Sub

    ''' <summary>
    ''' Uses the grid's current row rather than e.RowIndex, and passes that row's REFERENCIA value
    ''' to DetalleMovimientos. The guard exits when no row is current.
    ''' </summary>
    Private Sub gridCxC_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxC.CellDoubleClick
        If Me.gridCxC.CurrentRow Is Nothing OrElse Me.gridCxC.CurrentRow.Index < 0 Then Exit Sub
        Dim objCxC As clsCxC.clsCxC
        Dim strFolio As String = gridCxC.Item(Me.gridCxC.Columns("REFERENCIA").Index, Me.gridCxC.CurrentRow.Index).Value
        objCxC = New clsCxC.clsCxC
        objCxC.DetalleMovimientos(strFolio)
    End Sub

    ''' <summary>
    ''' The chosen vendor key is copied only when the help dialog reports Ok, so cancelling keeps
    ''' the existing vendor.
    ''' </summary>
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim frm As New clsVendedores
        frm.AyudaVendedores()
        If frm.Ok = True Then
            txtVendedor.Texto = frm.Clave
        End If
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Unchecking credit disables the limit, days and collection-day boxes and resets them to 0, 0
    ''' and empty, so a save writes those values for a customer without credit.
    ''' </summary>
    Private Sub chkCredito_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCredito.CheckedChanged
        If chkCredito.Checked = True Then
            txtLimCredito.Enabled = True
            txtDiasCredito.Enabled = True
            txtDiaCobro.Enabled = True
        Else
            txtLimCredito.Enabled = False
            txtLimCredito.Valor = 0
            txtDiasCredito.Enabled = False
            txtDiasCredito.Valor = 0
            txtDiaCobro.Enabled = False
            txtDiaCobro.Texto = ""
        End If
    End Sub

    Private Sub txtClave_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.LostFocus

    End Sub

    ''' <summary>
    ''' An empty key also clears the name. Otherwise the trimmed key is looked up. A non-empty
    ''' NOMBRE means the key is taken: saving is disabled and the owner's name is shown. A free key
    ''' clears the errors and enables saving again.
    ''' </summary>
    Private Sub txtClave_txtLostFocus() Handles txtClave.txtLostFocus
        If Len(txtClave.Texto) = 0 Then
            txtClave.Texto = ""
            txtNombre.Texto = ""
        Else
            txtClave.Texto = Trim(txtClave.Texto)
            Dim consult As New clsProcedures.clsProcedures
            Dim renglon As DataRow
            renglon = consult.BuscaCliente(txtClave.Texto, "NOMBRE", "", "", "", "")
            If Len(renglon.Item("NOMBRE")) > 0 Then
                MsgBox("La clave de cliente " & Me.txtClave.Texto & " ya existe en el catálogo y pertenece a " & renglon.Item("NOMBRE"), MsgBoxStyle.Critical)
                Me.ErrorProvider1.SetError(txtClave, "La clave " & Me.txtClave.Texto & " ya existe en el catálogo y pertenece a " & renglon.Item("NOMBRE"))
                btnAceptar.Enabled = False
            Else
                Me.ErrorProvider1.Clear()
                btnAceptar.Enabled = True
            End If
            consult = Nothing
        End If
    End Sub

    Private Sub frmClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Fires once, because it disables itself first. It focuses the key box when that box is
    ''' editable and the name box otherwise.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        If Me.txtClave.Enabled = True Then
            Me.txtClave.Focus()
        Else
            Me.txtNombre.Focus()
        End If
    End Sub

    Private Sub txtLocalidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLocalidad.Load

    End Sub

    ''' <summary>
    ''' Copies the locality into the municipality only when that box is empty.
    ''' txtMunicipio_txtGotFocus does the same on entry, so the fill happens in either order.
    ''' </summary>
    Private Sub txtLocalidad_txtLostFocus() Handles txtLocalidad.txtLostFocus
        If Len(txtMunicipio.Texto) = 0 Then
            txtMunicipio.Texto = txtLocalidad.Texto
        End If
    End Sub

    Private Sub txtClave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClave.Load

    End Sub

    Private Sub txtRFC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRFC.Load

    End Sub

    ''' <summary>
    ''' Rebuilds the zone list in the same way as the classification list. When the ENLACEPOS ini
    ''' flag is True, it reads the ZONA table instead of the distinct zones used in CLIENTES.
    ''' </summary>
    Private Sub btnZona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZona.Click

        Dim cnn As New SqlClient.SqlConnection
        Dim objConn As clsConexiones.clsConexiones
        Dim cmd As SqlClient.SqlCommand

        objConn = New clsConexiones.clsConexiones

        If objConn.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If


        objConn = Nothing

        Dim strSQL As String
        Dim leer As SqlClient.SqlDataReader
        Dim SeleccionAnterior As String
        Dim EsEnlacePOS As Boolean

        strSQL = "SELECT DISTINCT(ZONA) FROM CLIENTES ORDER BY ZONA"
        EsEnlacePOS = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ENLACEPOS", (False))
        If EsEnlacePOS = True Then
            strSQL = "SELECT ZONA FROM ZONA ORDER BY ZONA"
        End If

        cmd = New SqlClient.SqlCommand(strSQL, cnn)
        leer = cmd.ExecuteReader
        SeleccionAnterior = Me.cboZona.Text
        Me.cboZona.Items.Clear()
        While leer.Read
            If Not leer.Item(0) Is DBNull.Value Then
                Me.cboZona.Items.Add(leer.Item(0))
                Me.cboZona.SelectedIndex = 0
            End If
        End While

        Call BuscaEnCombo(Me.cboZona, SeleccionAnterior)

        leer.Close()
        cnn.Close()
        cnn = Nothing

    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
    End Sub

    Private Sub txtEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.Load

    End Sub

    Private Sub txtVendedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

    End Sub

    ''' <summary>
    ''' Asks clsSyncRenreRo for the next customer key and puts it into the key box, showing the wait
    ''' cursor during the call.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Me.Cursor = Cursors.WaitCursor

        Dim sigCliente As String
        Dim syn As New clsSyncRenreRo.clsSyncRenreRo
        sigCliente = syn.SiguienteCliente()
        syn = Nothing

        Me.txtClave.Texto = sigCliente
        txtClave.Enfoca()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns whatever syn.ExisteCliente reports for the trimmed-or-typed key now in the box;
    ''' btnAceptar_Click treats True as a duplicate and refuses to save.
    ''' </summary>
    Private Function ExisteCliente() As Boolean
        ' Este algoritmo permitirá saber si la clave existe en la NUBE
        ExisteCliente = False
        Me.Cursor = Cursors.WaitCursor


        Dim syn As New clsSyncRenreRo.clsSyncRenreRo
        ExisteCliente = syn.ExisteCliente(txtClave.Texto)

        syn = Nothing
        Me.Cursor = Cursors.Default
    End Function
    ''' <summary>
    ''' Runs when clicked and also through PerformClick after each toolbar move. It lists the CABEZA
    ''' = 1 movements of the current key within the date range, totals charges, payments and
    ''' balance, then formats and sizes the grid columns.
    ''' </summary>
    Private Sub btnRefreshCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCxC.Click

        Dim objConn As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection
        Dim renglon As DataRow
        Dim tabla As DataTable
        Dim FechaFin As String
        Dim FechaIni As String
        Dim strSQL, strTipo As String
        Dim intCargos As Double
        Dim intAbonos As Double
        Dim intSaldoTot As Double

        If cboTipoMov.Text = "PENDIENTES" Then
            strTipo = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            strTipo = " AND SALDO = 0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        FechaIni = txtFechaIni.Fecha.ToString("yyyyMMdd")
        FechaFin = txtFechaFin.Fecha.ToString("yyyyMMdd")

        strSQL = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
                  " FROM CXC " & _
                 " WHERE  CABEZA=1 " & _
                  " AND CLIENTE = @CLIENTE AND FECHA BETWEEN '" & FechaIni & "' and '" & FechaFin & "'"

        If Len(strTipo) > 0 Then strSQL = strSQL & strTipo

        strSQL = strSQL & " ORDER BY ID"

        tabla = New DataTable
        objConn = New clsConexiones.clsConexiones

        cnn = New SqlClient.SqlConnection
        If objConn.Conexion(cnn) = False Then
            Exit Sub
        End If

        Dim cmdCxC As New SqlCommand(strSQL, cnn)
        cmdCxC.Parameters.AddWithValue("@CLIENTE", Me.txtClave.Texto)
        Dim adaptador As New SqlDataAdapter(cmdCxC)
        adaptador.Fill(tabla)

        cnn.Close()

        For Each renglon In tabla.Rows
            intCargos = intCargos + renglon.Item("CARGO")
            intAbonos = intAbonos + renglon.Item("ABONO")
            intSaldoTot = intSaldoTot + renglon.Item("SALDO")
        Next


        txtCargos.Valor = intCargos
        txtAbonos.Valor = intAbonos
        txtSaldoTot.Valor = intSaldoTot

        gridCxC.DataSource = tabla
        gridCxC.Refresh()

        gridCxC.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCxC.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

        gridCxC.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Widths are in pixels and are set again on each refresh, because rebinding regenerates
        ' the columns.
        gridCxC.Columns("FECHA").Width = 70

        gridCxC.Columns("FECHA_VENC").Width = 70

        gridCxC.Columns("CARGO").Width = 80
        gridCxC.Columns("ABONO").Width = 80
        gridCxC.Columns("SALDO").Width = 80
        gridCxC.Columns("STATUS").Width = 70

    End Sub

    ''' <summary>
    ''' Same fill as on leaving the locality box, for when the user reaches the municipality box
    ''' first.
    ''' </summary>
    Private Sub txtMunicipio_txtGotFocus() Handles txtMunicipio.txtGotFocus
        If Len(txtMunicipio.Texto) = 0 Then
            txtMunicipio.Texto = txtLocalidad.Texto
        End If
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub
End Class
