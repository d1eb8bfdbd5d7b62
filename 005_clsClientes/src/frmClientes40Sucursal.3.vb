' Saves one client record from this form into the CLIENTES table and can push it to the cloud
' through clsSyncRenreRo. It also steps through the client catalog grid on another form and shows
' that client's receivables from CXC. On save, the form fields become one DataTable row, which
' Grabar inserts or Modificar updates, chosen by the Editar flag. After a successful save,
' SincronizaCliente reads the stored row back by key and sends it. Navigation sets Clave from the
' chosen grid row first, then calls CargarValores and refreshes CxC, so that order matters.
Imports ClassLibrary1.Mensaje
Imports ClassLibrary1.Funciones
Imports clsConexiones.clsConexiones
Imports clsAccesos.clsAccesos
Imports clsMensaje.Mensaje

Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports clsCrearTablas.clsCrearTablas
Imports clsCxC.clsCxC

Partial Public Class frmClientes40Sucursal
    Inherits System.Windows.Forms.Form

#Region " Botones "

    ''' <summary>
    ''' Checks each required field in turn and stops at the first failure, so the user sees only one
    ''' error at a time. Then it builds the row, saves it, sets the buttons and may offer a cloud
    ''' sync.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtClave.Texto) = 0 Then
            MsgBox("Debes especificar la clave del Cliente.")
            ErrorProvider1.SetError(txtClave, "Debes especificar la clave del Cliente.")
            txtClave.Focus()
            Exit Sub
        Else
            ' ErrorProvider1.Clear removes every marker on the form, so an old key error
            ' disappears once the key is filled in.
            ErrorProvider1.Clear()
        End If

        If Len(txtNombre.Texto) = 0 Then
            MsgBox("Debes especificar el nombre del Cliente.")
            ErrorProvider1.SetError(txtNombre, "Debes especificar el nombre del Cliente.")
            txtNombre.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        ' An empty postal code passes. Any other length than 5 characters is rejected.
        If Len(txtCP.Texto) > 0 And Len(txtCP.Texto) <> 5 Then
            MsgBox("El código postal debe ser de 5 digitos.")
            txtCP.Enfoca()
            Exit Sub
        End If

        ' The cloud duplicate check runs only for new clients and only when both cloud flags are
        ' on. Edits skip it because they create no new key.
        If Editar = False And gloCLOUDClientes And gloCLOUDCambioCliente Then
            Me.Cursor = Cursors.WaitCursor

            If ExisteCliente() Then
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Ya existe un Cliente en la nube con esa clave", "Imposible continuar", True, False, True)
                txtClave.Enfoca()
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
        End If

        Dim Crear As New clsCrearTablas.clsCrearTablas
        ' Editar = False is passed as a Boolean, so the schema returned depends on insert versus
        ' edit. REGIMEN and FACTURARA are added here so the row can carry those values too.
        Dim DT As DataTable = Crear.TablaClientes(Editar = False, VariosDescuentos)

        DT.Columns.Add("REGIMEN")
        DT.Columns.Add("FACTURARA")

        Dim DR As DataRow = DT.NewRow

        ' CLAVE is set only on insert. On edit the key reaches Modificar as a separate argument
        ' and is used to find the row.
        If Editar = False Then DR("CLAVE") = txtClave.Texto

        DR("NOMBRE") = txtNombre.Texto
        DR("FACTURARA") = txtFacturarA.Texto
        DR("RFC") = txtRFC.Texto
        DR("CALLE") = txtCalle.Texto
        DR("COLONIA") = cboColonia.Text
        DR("CP") = txtCP.Texto
        DR("NO_EXT") = txtNoExt.Texto
        DR("NO_INT") = txtNoInt.Texto
        DR("LOCALIDAD") = txtLocalidad.Texto
        DR("MUNICIPIO") = txtMunicipio.Texto
        DR("ESTADO") = txtEstado.Texto
        DR("PAIS") = txtPais.Texto
        DR("REFERENCIA") = txtReferencia.Texto
        DR("EMAIL") = txtEmail.Texto
        DR("TELEFONO1") = txtTelefono1.Texto
        DR("TELEFONO2") = txtTelefono2.Texto
        DR("TELEFONO3") = txtTelefono3.Texto
        DR("CREDITO") = chkCredito.Checked
        DR("VENDEDOR") = txtVendedor.Texto
        DR("LIM_CREDITO") = txtLimCredito.Valor
        DR("DIAS_CREDITO") = txtDiasCredito.Valor
        DR("OBSERVACIONES") = txtObservaciones.Text
        DR("CLASIFICACION") = cboClasificacion.Text
        DR("CC") = txtCC.Texto
        DR("DESCTO_CONTADO") = txtDesctoContado.Valor
        DR("DESCTO_CREDITO") = txtDesctoCredito.Valor
        DR("DIA_COBRO") = txtDiaCobro.Texto
        DR("ZONA") = cboZona.Text
        ' Every save resets SINCRONIZADO to False. The record stays unsent until SincronizaCliente
        ' sets it to 1.
        DR("SINCRONIZADO") = False
        ' PRECIO stores the combo's index, not its text.
        DR("PRECIO") = cboPrecios.SelectedIndex

        ' Status indexes 0, 1 and 2 map to A, S and C. Any other index leaves STATUS unassigned in
        ' the row.
        If cboStatus.SelectedIndex = 0 Then
            DR("STATUS") = "A"
        ElseIf cboStatus.SelectedIndex = 1 Then
            DR("STATUS") = "S"
        ElseIf cboStatus.SelectedIndex = 2 Then
            DR("STATUS") = "C"
        End If

        ' DESCTO2 and DESCTO3 are filled only when VariosDescuentos is set, the same flag passed
        ' to TablaClientes when the schema was built.
        If VariosDescuentos Then
            DR("DESCTO2") = txtDescto2.Valor
            DR("DESCTO3") = txtDescto3.Valor
        End If

        ' Mid is 1-based, so this keeps characters 2 to 4 of the combo text. For example, "[ABC]
        ' text" gives "ABC". An empty combo stores an empty string.
        If Len(cboRegimen.Text) > 0 Then DR("REGIMEN") = Mid(cboRegimen.Text, 2, 3) Else DR("REGIMEN") = ""

        DT.Rows.Add(DR)

        Dim Cnn As New clsConexiones.clsConexiones
        Dim CnnWork As New SqlConnection

        ' If no connection can be made, the method returns without a message and nothing is
        ' written.
        If Cnn.Conexion(CnnWork) = False Then Exit Sub

        Dim Grabar As Integer
        Dim intOpcion As Boolean

        If Editar = False Then
            ' The result is compared with zero below, and a value above zero counts as a
            ' successful save.
            Grabar = Cnn.Grabar("CLIENTES", DT, CnnWork)

            ' CLIENTESIGUIENTE in Conf.ini defaults to False. The key counter advances only when
            ' this option is on and the insert succeeded.
            intOpcion = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CLIENTESIGUIENTE", False)

            If intOpcion And Grabar > 0 Then
                'Incrementar Código del Cliente
                IncrementaCodigo()
            End If
        Else
            ' The update finds its row by CLAVE equal to the current key text.
            Grabar = Cnn.Modificar(DT, "CLIENTES", "CLAVE", txtClave.Texto, CnnWork, True, False)
        End If

        ' The connection is closed before any message box appears. SincronizaCliente opens its own
        ' connection.
        CnnWork.Close()

        If Grabar > 0 Then

            If Editar Then
                Mensaje.Mensaje("Cliente  editado con éxito", "", True, False, True)
                ' In edit mode the form closes itself when the navigation toolbar is hidden. When
                ' the toolbar shows, the form stays open so the user can move to another record.
                Me.CancelButton = btnCerrar
                If toolBarMove.Visible = False Then Me.Close()

                btnNuevo.Enabled = True
                btnAceptar.Enabled = False

            Else
                Mensaje.Mensaje("Cliente registrado con éxito", "", True, False, True)

                txtClave.Enabled = False
                btnAceptar.Enabled = False

                ' Nuevo is enabled again after an insert only if the access check with code 1101
                ' passes.
                If Acceso.Acceso(1101, False, "") Then
                    btnNuevo.Enabled = True
                End If

            End If

            If gloCLOUDClientes And gloCLOUDCambioCliente Then
                ' The MOSTR key is never offered for sync. This exit comes after the local save
                ' has already succeeded.
                If txtClave.Texto = "MOSTR" Then Exit Sub 'Si se graba un cliente en Modo Lectura

                If Mensaje.Mensaje("¿Deseas Enviar/Actualizar los datos del cliente en la nube?", txtNombre.Texto, True, True, True) Then SincronizaCliente()

            End If

        End If 'grabar>0

    End Sub

    ''' <summary>
    ''' Reads the saved client back by key and sends it with RegistraCliente. For each returned row
    ''' whose MENSAJE is "1" or "2", it sets SINCRONIZADO=1 locally. Only the columns in the SELECT
    ''' are sent, so fields such as FACTURARA, REGIMEN, TELEFONO2 and TELEFONO3 are not included.
    ''' </summary>
    Private Sub SincronizaCliente()
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnWork As New SqlConnection
        If cnn.Conexion(cnnWork) = False Then Exit Sub

        Dim dr As DataRow
        Dim ds As DataSet

        Dim strSQL As String
        ' Single quotes in the key are doubled for the SQL literal, so O'NEIL becomes O''NEIL.
        strSQL = "SELECT  CLAVE, NOMBRE, RFC, CALLE, COLONIA, CP, NO_EXT, NO_INT, " & _
           "LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, TELEFONO1, " & _
           " CREDITO, VENDEDOR, LIM_CREDITO, DIAS_CREDITO, ZONA, DIA_COBRO, PRECIO, " & _
           "STATUS, DESCTO_CONTADO, DESCTO_CREDITO  " & _
           "FROM dbo.CLIENTES WHERE CLAVE ='" & Replace(txtClave.Texto, "'", "''") & "'"

        Dim dtCliente As New DataTable
        Try
        dtCliente = cnn.LeerSQL(strSQL, cnnWork)
        ' The table is named CLIENTES before it is passed to the sync class.
        dtCliente.TableName = "CLIENTES"
        Me.Cursor = Cursors.WaitCursor

        Dim Dalvenia As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)

        If Dalvenia = True Then
            Dim clsSync As New clsSyncRenreRo.clsSyncRenreRo
            ds = clsSync.RegistraCliente(dtCliente)
        Else
            Dim clsSync As New clsSyncRenreRo.clsSyncRenreRo
            ds = clsSync.RegistraCliente(dtCliente)
        End If

        ' A returned row with any other MENSAJE value updates nothing and shows no message. The
        ' cursor is still reset after the Finally block.
        For Each dr In ds.Tables(0).Rows
            If dr.Item("MENSAJE") = "1" Or dr.Item("MENSAJE") = "2" Then
                cnn.EjecutaSQL("Update CLIENTES set SINCRONIZADO=1 WHERE CLAVE='" & Replace(dr.Item("CLAVE").ToString(), "'", "''") & "'", cnnWork)
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Cliente Agregado/Actualizado con éxito.", "", True, False, True)
            End If
        Next
        Finally
            ' The connection closes even if reading or syncing throws. The exception then goes on
            ' to the caller, btnAceptar_Click.
            cnnWork.Close()
        End Try

        ds = Nothing

        Me.Cursor = Cursors.Default
    End Sub


#End Region

#Region " Funciones "

    ''' <summary>
    ''' Rebuilds the classification list from either the CC table or the distinct CLASIFICACION
    ''' values in CLIENTES, chosen by the FRESNOS key in Conf.ini. Afterwards it reselects the
    ''' previous text if that text is still in the list.
    ''' </summary>
    Private Sub btnRefreshClasif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasif.Click
        Dim cnn As New SqlConnection
        Dim cls As New clsConexiones.clsConexiones

        If cls.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            ' Only the helper object is released. The SqlConnection it opened stays open for the
            ' reader below.
            cls = Nothing
        End If

        Dim Fresnos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FRESNOS", False)
        Dim strSQL As String

        If Fresnos = True Then
            strSQL = "SELECT CC FROM CC ORDER BY CC"
        Else
            strSQL = "SELECT DISTINCT(CLASIFICACION) FROM CLIENTES ORDER BY CLASIFICACION"
        End If


        Dim cmd As New SqlCommand(strSQL, cnn)
        Dim rdr As SqlDataReader = cmd.ExecuteReader()

        ' The current text is saved before the list is cleared so it can be reselected afterwards.
        Dim Clas As String = Me.cboClasificacion.Text

        Me.cboClasificacion.Items.Clear()

        Do While rdr.Read
            ' NULL values are skipped. Setting SelectedIndex to 0 after each add leaves the first
            ' entry selected whenever the old text is not found.
            If rdr.Item(0) IsNot DBNull.Value Then
                Me.cboClasificacion.Items.Add(rdr.Item(0))
                cboClasificacion.SelectedIndex = 0
            End If
        Loop

        BuscaEnCombo(cboClasificacion, Clas)

        rdr.Close()
        cnn.Close()

        cnn = Nothing

    End Sub
#End Region

    ''' <summary>
    ''' Compares Buscar with each item in list order and selects the first match. If nothing
    ''' matches, the current selection stays as it is, and an empty list does nothing.
    ''' </summary>
    Sub BuscaEnCombo(objCombo As System.Windows.Forms.ComboBox, Buscar As String)
        Dim i As Integer = 0

        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    Private Sub txtRFC_txtLostFocus() Handles txtRFC.txtLostFocus
        ' The RFC is normalised by CorrigeRFC every time the field loses focus.
        txtRFC.Texto = CorrigeRFC(txtRFC.Texto)
    End Sub

    ''' <summary>
    ''' Moves the current row of the catalog grid on the form held in modClientes. Buttons 0 and 1
    ''' move toward the start and buttons 4 and 5 toward the end; each case enables or disables them
    ''' to match the new position. Prev at row 0 and Next at the last row exit without reloading.
    ''' First and Last index row 0 and the last row directly.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick
        Dim frmCatClientes As frmCatalogoClientes = modClientes.frmCatClientes
        Dim intIndex As Long

        Select Case e.Button.Tag
            Case "First"
                frmCatClientes.Grid.Rows(0).Selected = True
                frmCatClientes.Grid.CurrentCell = frmCatClientes.Grid.Rows(0).Cells(0)
                Me.toolBarMove.Buttons(4).Enabled = True
                Me.toolBarMove.Buttons(5).Enabled = True
                Me.toolBarMove.Buttons(0).Enabled = False
                Me.toolBarMove.Buttons(1).Enabled = False

            Case "Prev"
                If frmCatClientes.Grid.CurrentRow.Index > 0 Then
                    intIndex = frmCatClientes.Grid.CurrentRow.Index
                    intIndex -= 1

                    frmCatClientes.Grid.Rows(intIndex).Selected = True
                    frmCatClientes.Grid.CurrentCell = frmCatClientes.Grid.Rows(intIndex).Cells(0)
                    Me.toolBarMove.Buttons(4).Enabled = True
                    Me.toolBarMove.Buttons(5).Enabled = True
                    If intIndex > 0 Then
                        Me.toolBarMove.Buttons(1).Enabled = True
                    Else
                        Me.toolBarMove.Buttons(0).Enabled = False
                        Me.toolBarMove.Buttons(1).Enabled = False
                    End If
                Else
                    Exit Sub
                End If

            Case "Next"
                If frmCatClientes.Grid.CurrentRow.Index < frmCatClientes.Grid.Rows.Count - 1 Then
                    intIndex = frmCatClientes.Grid.CurrentRow.Index
                    intIndex += 1

                    frmCatClientes.Grid.Rows(intIndex).Selected = True
                    frmCatClientes.Grid.CurrentCell = frmCatClientes.Grid.Rows(intIndex).Cells(0)
                    Me.toolBarMove.Buttons(0).Enabled = True
                    Me.toolBarMove.Buttons(1).Enabled = True
                    If intIndex < frmCatClientes.Grid.Rows.Count - 1 Then
                        Me.toolBarMove.Buttons(4).Enabled = True
                    Else
                        Me.toolBarMove.Buttons(4).Enabled = False
                        Me.toolBarMove.Buttons(5).Enabled = False
                    End If

                Else
                    Exit Sub
                End If

            Case "Last"
                frmCatClientes.Grid.Rows(frmCatClientes.Grid.Rows.Count - 1).Selected = True
                frmCatClientes.Grid.CurrentCell = frmCatClientes.Grid.Rows(frmCatClientes.Grid.Rows.Count - 1).Cells(0)
                Me.toolBarMove.Buttons(0).Enabled = True
                Me.toolBarMove.Buttons(1).Enabled = True
                Me.toolBarMove.Buttons(4).Enabled = False
                Me.toolBarMove.Buttons(5).Enabled = False

        End Select

        ' Clave is set from the new current row before CargarValores and the CxC refresh run, so
        ' both of those work on the newly selected client.
        Clave = frmCatClientes.Grid.Item(frmCatClientes.Grid.Columns("CLAVE").Index, frmCatClientes.Grid.CurrentRow.Index).Value

        CargarValores()
        btnRefreshCxC.PerformClick()

        frmCatClientes = Nothing
    End Sub

    ''' <summary>
    ''' Reads CODIGOSIGUIENTECLIE from Conf.ini, defaulting to "1", and pads it with leading zeros
    ''' to five characters. For example, "42" becomes "00042". A value already five or more
    ''' characters long is left unchanged.
    ''' </summary>
    Private Sub NuevoCodigo()
        strFolio = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CODIGOSIGUIENTECLIE", "1")
        strFolio = Trim(strFolio)
        While Len(strFolio) < 5
            strFolio = "0" & strFolio
        End While
        txtClave.Texto = strFolio
        tmrDes.Enabled = True
    End Sub

    Private Sub IncrementaCodigo()
        ' Val reads the leading digits of the key and this adds one. For example, "00042" writes
        ' 43 without padding, and NuevoCodigo pads it again. "12A" writes 13, and a key with no
        ' leading digits writes 1.
        EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "CODIGOSIGUIENTECLIE", Val(txtClave.Texto) + 1)
    End Sub

    ''' <summary>
    ''' Clears only the key, name, RFC, address, email and phone fields. Credit, discount, vendor,
    ''' classification and status controls keep their previous values. When imgNext is visible, the
    ''' key is filled from clsConexiones.Siguiente.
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

        If imgNext.Visible = True Then
            Dim cls As New clsConexiones.clsConexiones
            txtClave.Texto = cls.Siguiente(clsConexiones.clsConexiones.eSiguiente.Clientes)
        End If

        txtClave.Enfoca()

    End Sub

#Region " CxC "

    ''' <summary>
    ''' Lists this client's CXC movements with TCARGO = 1 inside the date range, filtered by the
    ''' option chosen in cboTipoMov. It totals CARGO, ABONO and SALDO into the summary boxes, then
    ''' binds and formats the grid.
    ''' </summary>
    Private Sub RefreshCxC()
        Dim strTipoMov As String

        If cboTipoMov.Text = "PENDIENTES" Then
            strTipoMov = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            strTipoMov = " AND SALDO = 0 AND STATUS='A'" 'Que hayan sido saldados y no cancelados
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        ' Dates are sent as eight-digit yyyyMMdd strings, which SQL Server reads the same way
        ' whatever the session language.
        Dim strFechaIni As String = txtFechaIni.Fecha.ToString("yyyyMMdd")
        Dim strFechaFin As String = txtFechaFin.Fecha.ToString("yyyyMMdd")

        Dim strSQL As String

        strSQL = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS  " & _
            "FROM CXC  " & _
            "WHERE  TCARGO = 1 AND CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & strFechaIni & "' and '" & strFechaFin & "'"

        If Len(strTipoMov) > 0 Then strSQL &= strTipoMov
        strSQL &= " ORDER BY ID"

        Dim dt As New DataTable
        Dim dr As DataRow

        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnx As New SqlConnection

        If cnn.Conexion(cnnx) = False Then
            Exit Sub
        End If

        dt = cnn.LeerSQL(strSQL, cnnx)

        Dim Cargos As Double
        Dim Abonos As Double
        Dim Saldos As Double

        ' The connection is closed right after reading because the DataTable holds its rows
        ' without it.
        cnnx.Close()

        ' The totals run over the same filtered rows the grid shows, so they change with the date
        ' range and movement type.
        For Each dr In dt.Rows
            Cargos += dr.Item("CARGO")
            Abonos += dr.Item("ABONO")
            Saldos += dr.Item("SALDO")
        Next

        Me.txtCargos.Valor = Cargos
        Me.txtAbonos.Valor = Abonos
        Me.txtSaldoTot.Valor = Saldos

        gridCxC.DataSource = dt

        gridCxC.Refresh()

        ' Formats are set after binding because the grid creates these columns from the DataTable
        ' only when DataSource is assigned.
        gridCxC.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCxC.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

        gridCxC.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub gridCxC_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxC.CellDoubleClick
        If gridCxC.CurrentRow.Index < 0 Then Exit Sub

        ' The detail lookup uses REFERENCIA from the clicked row, not DOCUMENTO.
        Dim strDoc As String = gridCxC.Item(gridCxC.Columns("REFERENCIA").Index, gridCxC.CurrentRow.Index).Value
        Dim c As New clsCxC.clsCxC
        c.DetalleMovimientos(strDoc)
    End Sub

#End Region

    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim v As New clsVendedores
        v.AyudaVendedores()
        ' The key is copied only when the help dialog reports Ok, so a cancelled search leaves the
        ' field unchanged.
        If v.Ok Then txtVendedor.Texto = v.Clave
        v = Nothing
    End Sub

    ''' <summary>
    ''' Unchecking credit disables the credit fields and also sets limit and days to 0 and clears
    ''' the collection day. A non-credit client is therefore saved with those neutral values.
    ''' </summary>
    Private Sub chkCredito_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCredito.CheckedChanged
        If chkCredito.Checked Then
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
    ''' An empty key also clears the name and skips the lookup. Otherwise the key is trimmed and
    ''' looked up with BuscaCliente. A non-empty NOMBRE means the key is taken, so Aceptar is
    ''' disabled until a free key is entered.
    ''' </summary>
    Private Sub txtClave_txtLostFocus() Handles txtClave.txtLostFocus
        If Len(txtClave.Texto) = 0 Then
            txtClave.Texto = ""
            txtNombre.Texto = ""
            Exit Sub
        End If

        txtClave.Texto = Trim(txtClave.Texto)

        Dim db As New clsProcedures.clsProcedures
        Dim dr As DataRow = db.BuscaCliente(txtClave.Texto, "NOMBRE", "", "", "", "")

        If Len(dr.Item("NOMBRE")) > 0 Then
            MsgBox("La clave de cliente " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & dr.Item("NOMBRE"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtClave, "La clave " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & dr.Item("NOMBRE"))
            btnAceptar.Enabled = False
        Else
            ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If

        db = Nothing
    End Sub

    ''' <summary>
    ''' The timer turns itself off at its first tick, so focus is set once: to the key when it is
    ''' editable, otherwise to the name.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        If txtClave.Enabled Then
            txtClave.Focus()
        Else
            txtNombre.Focus()
        End If
    End Sub

    Private Sub txtLocalidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLocalidad.Load

    End Sub

    Private Sub txtLocalidad_txtLostFocus() Handles txtLocalidad.txtLostFocus
        ' Locality is copied into municipality only when municipality is still empty, so a typed
        ' municipality is never overwritten.
        If Len(txtMunicipio.Texto) = 0 Then txtMunicipio.Texto = txtLocalidad.Texto

    End Sub

    Private Sub txtClave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClave.Load

    End Sub

    Private Sub txtRFC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRFC.Load

    End Sub

    ''' <summary>
    ''' Rebuilds the zone list from the distinct ZONA values in CLIENTES. It uses the same
    ''' reselect-previous-text steps as the classification refresh.
    ''' </summary>
    Private Sub btnZona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZona.Click
        Dim cnn As New SqlConnection
        Dim cls As New clsConexiones.clsConexiones

        If cls.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            cls = Nothing
        End If

        Dim strSQL As String

        strSQL = "SELECT DISTINCT(ZONA) FROM CLIENTES ORDER BY ZONA"

        Dim cmd As New SqlCommand(strSQL, cnn)
        Dim rdr As SqlDataReader = cmd.ExecuteReader()

        Dim Clase As String = Me.cboZona.Text

        Me.cboZona.Items.Clear()

        Do While rdr.Read
            If rdr.Item(0) IsNot DBNull.Value Then
                Me.cboZona.Items.Add(rdr.Item(0))
                cboZona.SelectedIndex = 0
            End If
        Loop

        BuscaEnCombo(cboZona, Clase)

        rdr.Close()
        cnn.Close()

        cnn = Nothing
    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
    End Sub

    Private Sub txtEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.Load

    End Sub


    Private Sub txtVendedor_Load(sender As Object, e As EventArgs) Handles txtVendedor.Load

    End Sub


    ''' <summary>
    ''' Fills the key with the next client key from SiguienteCliente. If that call throws, the wait
    ''' cursor is not restored.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click

        Me.Cursor = Cursors.WaitCursor
        Dim strClave As String
        Dim clsSync As New clsSyncRenreRo.clsSyncRenreRo
        strClave = clsSync.SiguienteCliente()
        clsSync = Nothing

        txtClave.Texto = strClave
        txtClave.Enfoca()

        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Asks the sync class whether the current key already exists in the cloud. btnAceptar_Click
    ''' calls it only for new clients with both cloud flags on.
    ''' </summary>
    Private Function ExisteCliente() As Boolean
        Dim Existe As Boolean = False
        Me.Cursor = Cursors.WaitCursor

        Dim ClsSync As New clsSyncRenreRo.clsSyncRenreRo
        Existe = ClsSync.ExisteCliente(txtClave.Texto)
        ClsSync = Nothing

        Me.Cursor = Cursors.Default

        Return Existe
    End Function

End Class
