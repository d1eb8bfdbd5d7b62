' Maintains one client record: it validates the form, saves the client to the CLIENTES table, can
' push the client to the cloud, refreshes lookup combos, steps through clients in the catalog
' form's grid, and lists the client's CxC movements with totals. btnAceptar_Click builds a one-row
' DataTable from the controls. It inserts with Grabar or updates with Modificar depending on the
' Editar flag. After a successful save it can call SincronizaCliente, which reads the row back and
' marks it SINCRONIZADO. Settings are read from the DATOS section of Conf.ini, including the
' next-client counter that NuevoCodigo reads and IncrementaCodigo advances. Each routine that
' queries the database opens its own SqlConnection through clsConexiones.Conexion and closes it
' itself.
Imports System.Data.SqlClient
Partial Public Class frmClientesGartevik
    Inherits System.Windows.Forms.Form

#Region "Botones"
    ''' <summary>
    ''' Validation runs in order: key, then name, then postal code. Each failure shows a message,
    ''' focuses the control and returns before anything is built or saved. ErrorProvider1.Clear
    ''' removes every error marker on the form, so passing the name check also clears any marker
    ''' left on the key.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If Len(txtClave.Texto) = 0 Then
            MsgBox("Debes especificar la clave del Cliente.")
            ErrorProvider1.SetError(txtClave, "Debes especificar la clave del Cliente.")
            txtClave.Focus()
            Exit Sub
        Else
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

        ' An empty postal code passes this check; any other length than five is rejected.
        If Len(txtCP.Texto) > 0 And Len(txtCP.Texto) <> 5 Then
            MsgBox("El código postal debe ser de 5 digitos.")
            txtCP.Enfoca()
            Exit Sub
        End If


        ' The remote key check runs only for new clients and only when both cloud flags are set.
        ' If the key already exists remotely, the save is abandoned and focus returns to the key.
        If Editar = False And gloCLOUDClientes And gloCLOUDCambioCliente Then
            Dim ExisteCliente As Boolean
            Me.Cursor = Cursors.WaitCursor
            ExisteCliente = Me.ExisteCliente()
            If ExisteCliente = True Then
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Ya existe un Cliente en la nube con esa clave", "Imposible continuar", True, False, True)
                txtClave.Enfoca()
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
        End If


        Dim objCliente As New clsCrearTablas.clsCrearTablas

        ' Not Editar is passed to TablaClientes, so the table layout can differ between insert and
        ' update. REGIMEN, IMAGEN and FECHA_EVENTO are added on top of whatever columns it
        ' returns.
        Dim tblClientes As DataTable = objCliente.TablaClientes(Not Editar, VariosDescuentos)
        tblClientes.Columns.Add("REGIMEN")
        tblClientes.Columns.Add("IMAGEN")

        Dim dc As New DataColumn("FECHA_EVENTO")
        ' The column is typed DateTime, so the value assigned to FECHA_EVENTO below must be a
        ' date or the assignment throws.
        dc.DataType = System.Type.GetType("System.DateTime")
        tblClientes.Columns.Add(dc)

        Dim row As DataRow = tblClientes.NewRow()

        ' CLAVE is written into the row only on insert. On update the key goes to Modificar
        ' separately as the match value, so the row never carries a changed key.
        If Not Editar Then
            row("CLAVE") = txtClave.Texto
        Else
        End If

        row("NOMBRE") = txtNombre.Texto
        row("RFC") = txtRFC.Texto
        row("CALLE") = txtCalle.Texto
        row("COLONIA") = cboColonia.Text
        row("CP") = txtCP.Texto
        row("NO_EXT") = txtNoExt.Texto
        row("NO_INT") = txtNoInt.Texto
        row("LOCALIDAD") = txtLocalidad.Texto
        row("MUNICIPIO") = txtMunicipio.Texto
        row("ESTADO") = txtEstado.Texto
        row("PAIS") = txtPais.Texto
        row("REFERENCIA") = txtReferencia.Texto
        row("EMAIL") = txtEmail.Texto
        row("TELEFONO1") = txtTelefono1.Texto
        row("TELEFONO2") = txtTelefono2.Texto
        row("TELEFONO3") = txtTelefono3.Texto
        row("CREDITO") = chkCredito.Checked
        row("VENDEDOR") = txtVendedor.Texto
        row("LIM_CREDITO") = txtLimCredito.Valor
        row("DIAS_CREDITO") = txtDiasCredito.Valor
        row("OBSERVACIONES") = txtObservaciones.Text
        row("CLASIFICACION") = cboClasificacion.Text
        ' Date drops the time of day, so a value taken at 14:35 is stored as midnight of the same
        ' day.
        row("FECHA_EVENTO") = txtFechaEvento.Fecha.Date
        row("CC") = txtCC.Texto
        row("DESCTO_CONTADO") = txtDesctoContado.Valor
        row("DESCTO_CREDITO") = txtDesctoCredito.Valor
        row("DIA_COBRO") = txtDiaCobro.Texto
        row("ZONA") = cboZona.Text
        ' Every save, new or edited, resets the flag to False. Only SincronizaCliente sets it back
        ' to 1 after a positive remote reply.
        row("SINCRONIZADO") = False
        ' PRECIO stores the combo's position, not its text. Reordering the items of cboPrecios
        ' therefore changes the meaning of stored values, and the value is -1 when nothing is
        ' selected.
        row("PRECIO") = cboPrecios.SelectedIndex

        ' Indexes 0, 1 and 2 map to A, S and C. Any other index leaves STATUS unassigned in the
        ' row.
        If cboStatus.SelectedIndex = 0 Then
            row("STATUS") = "A"
        ElseIf cboStatus.SelectedIndex = 1 Then
            row("STATUS") = "S"
        ElseIf cboStatus.SelectedIndex = 2 Then
            row("STATUS") = "C"
        End If

        ' The extra discounts are written only under the same VariosDescuentos flag that was
        ' passed to TablaClientes above.
        If VariosDescuentos Then
            row("DESCTO2") = txtDescto2.Valor
            row("DESCTO3") = txtDescto3.Valor
        End If

        If Len(cboRegimen.Text) > 0 Then
            ' Mid is 1-based and takes characters 2 to 4, so a text such as "[601] General" yields
            ' "601". An empty combo stores an empty string.
            row("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
        Else
            row("REGIMEN") = ""
        End If

        row("IMAGEN") = txtTxt1.Texto
        tblClientes.Rows.Add(row)

        Dim objConexion As New clsConexiones.clsConexiones
        Dim con As New SqlConnection
        Dim resultado As Integer

        ' Without a connection the handler returns silently and the table built above is
        ' discarded.
        If objConexion.Conexion(con) = False Then
            Exit Sub
        End If

        If Editar = False Then
            resultado = objConexion.Grabar("CLIENTES", tblClientes, con)
            ' The next-code counter is advanced only for inserts, after Grabar, when a row was
            ' saved.
            Dim MetodoSiguiente As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CLIENTESIGUIENTE", False)
            If MetodoSiguiente = True And resultado > 0 Then
                Call IncrementaCodigo()
            End If
        Else
            ' The update matches on CLAVE = txtClave.Texto. The two trailing booleans are passed
            ' to Modificar unchanged.
            resultado = objConexion.Modificar(tblClientes, "CLIENTES", "CLAVE", txtClave.Texto, con, True, False)
        End If
        ' The connection is closed before messages and sync. SincronizaCliente opens its own.
        Call con.Close()

        If resultado > 0 Then

            If Editar = True Then
                Mensaje.Mensaje("Cliente  editado con éxito", "", True, False, True)
                Me.CancelButton = btnCerrar

                ' A successful edit closes the form only when the navigation toolbar is hidden.
                ' With the toolbar visible the form stays open so the user can move to other
                ' clients.
                If toolBarMove.Visible = False Then
                    Me.Close()
                End If
                btnNuevo.Enabled = True
                btnAceptar.Enabled = False
            Else
                Mensaje.Mensaje("Cliente registrado con éxito", "", True, False, True)
                txtClave.Enabled = False
                btnAceptar.Enabled = False

                ' After an insert, btnNuevo is re-enabled only when Acceso.Acceso grants code
                ' 1101. Otherwise the form stays locked on the saved client.
                If Acceso.Acceso(1101, False, "") Then
                    btnNuevo.Enabled = True
                End If

            End If

            If gloCLOUDClientes = True And gloCLOUDCambioCliente Then

                ' The key MOSTR is never offered for cloud sync.
                If txtClave.Texto = "MOSTR" Then Exit Sub

                If Mensaje.Mensaje("¿Deseas Enviar/Actualizar los datos del cliente en la nube?", txtNombre.Texto, True, True, True) Then
                    Me.SincronizaCliente()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the saved row back by key, so the data sent is what the database holds rather than the
    ''' form's values. It passes the row as table CLIENTES to RegistraCliente. For each reply row
    ''' whose MENSAJE is "1" or "2", it marks that key SINCRONIZADO=1 over the still-open
    ''' connection. The Finally closes the connection and restores the cursor even when the remote
    ''' call throws.
    ''' </summary>
    Private Sub SincronizaCliente()

        Dim objConexion As New clsConexiones.clsConexiones
        Dim con As New SqlConnection

        If objConexion.Conexion(con) = False Then
            Exit Sub
        End If


        Dim drAux As DataRow
        Dim dsMensaje As DataSet
        Dim dtClientes As DataTable
        Dim dtResult As DataTable

        Dim str As String

        str = "SELECT  CLAVE, NOMBRE, RFC, CALLE, COLONIA, CP, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, " & _
            "ESTADO, PAIS, REFERENCIA, EMAIL, TELEFONO1, " & _
            " CREDITO, VENDEDOR, LIM_CREDITO, DIAS_CREDITO, ZONA, DIA_COBRO, PRECIO, STATUS, DESCTO_CONTADO, DESCTO_CREDITO " & _
            " FROM dbo.CLIENTES WHERE CLAVE = @CLAVE"

        dtClientes = New DataTable
        Dim cmdClientes As New SqlCommand(str, con)
        cmdClientes.Parameters.AddWithValue("@CLAVE", txtClave.Texto)
        Dim daClientes As New SqlDataAdapter(cmdClientes)
        Try
        daClientes.Fill(dtClientes)
        ' The table is named CLIENTES before it is handed to RegistraCliente.
        dtClientes.TableName = "CLIENTES"

        Me.Cursor = Cursors.WaitCursor
        Dim Sincroniza As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "DALVENIA", False)
        If Sincroniza = True Then
            Dim oSync As New clsSyncRenreRo.clsSyncRenreRo
            dsMensaje = oSync.RegistraCliente(dtClientes)
        Else
            Dim oSync As New clsSyncRenreRo.clsSyncRenreRo
            dsMensaje = oSync.RegistraCliente(dtClientes)
        End If


        ' Only the first table of the reply is read. Rows with any other MENSAJE value produce no
        ' update and no message.
        dtResult = dsMensaje.Tables(0)


        For Each drAux In dtResult.Rows

            If drAux("MENSAJE") = "1" Or drAux("MENSAJE") = "2" Then

                Dim cmdSync As New SqlCommand("Update CLIENTES set SINCRONIZADO=1 " & _
                                    "WHERE CLAVE=@CLAVE", con)
                ' The key is taken from the reply row, not from txtClave.
                cmdSync.Parameters.AddWithValue("@CLAVE", drAux("CLAVE"))
                cmdSync.ExecuteNonQuery()

                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Cliente Agregado/Actualizado con éxito.", "", True, False, True)
            End If
        Next
        Finally
        con.Close()
        dsMensaje = Nothing
        Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Refills cboClasificacion from the CC table when the FRESNOS key in Conf.ini is true, and
    ''' otherwise from the distinct CLASIFICACION values in CLIENTES. Null values are skipped. The
    ''' previous text is restored through BuscaEnCombo; if it is no longer listed, the first item
    ''' stays selected because every Add sets SelectedIndex to 0.
    ''' </summary>
    Private Sub btnRefreshClasif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasif.Click
        Dim oConexion As clsConexiones.clsConexiones
        Dim con As New SqlConnection
        oConexion = New clsConexiones.clsConexiones

        If oConexion.Conexion(con) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oConexion = Nothing

        Dim FRESNOS As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FRESNOS", False)
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strSQL As String
        Dim Actual As String

        If FRESNOS = True Then
            strSQL = "SELECT CC FROM CC ORDER BY CC"
        Else
            strSQL = "SELECT DISTINCT(CLASIFICACION) FROM CLIENTES ORDER BY CLASIFICACION"
        End If

        cmd = New SqlCommand(strSQL, con)
        dr = cmd.ExecuteReader()
        ' The current text is captured before Items.Clear so it survives the reload.
        Actual = cboClasificacion.Text
        cboClasificacion.Items.Clear()

        While dr.Read()
            If dr(0) IsNot DBNull.Value Then
                cboClasificacion.Items.Add(dr(0))
                cboClasificacion.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboClasificacion, Actual)
        dr.Close()
        con.Close()
        con = Nothing

    End Sub

    ''' <summary>
    ''' Compares Buscar to each item in turn with VB's = operator, selects the first match and
    ''' returns. When nothing matches or the list is empty, the current selection is left as it was.
    ''' </summary>
    Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim i As Integer
        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    Private Sub txtRFC_txtLostFocus() Handles txtRFC.txtLostFocus
        ' The RFC is normalised through CorrigeRFC every time the field loses focus.
        txtRFC.Texto = CorrigeRFC(txtRFC.Texto)
    End Sub


    ''' <summary>
    ''' Moves the current row of the catalog form's grid to the first, previous, next or last row.
    ''' Buttons 0 and 1 act as the backward pair and 4 and 5 as the forward pair, and they are
    ''' enabled to match the new position. For example, with 10 rows at index 8, Next moves to 9;
    ''' since 9 is not below 9, buttons 4 and 5 are disabled. The form then reloads itself from the
    ''' new row's key.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick
        Dim i As Long
        Dim obfrmCatClientes As frmCatalogoClientes = frmCatClientes


        Select Case e.Button.Tag
            Case "First"
                obfrmCatClientes.Grid.Rows(0).Selected = True
                obfrmCatClientes.Grid.CurrentCell = obfrmCatClientes.Grid.Rows(0).Cells(0)
                toolBarMove.Buttons(4).Enabled = True : toolBarMove.Buttons(5).Enabled = True
                toolBarMove.Buttons(0).Enabled = False : toolBarMove.Buttons(1).Enabled = False
            Case "Prev"
                ' At index 0, Prev returns early, so no reload or CxC refresh happens.
                If obfrmCatClientes.Grid.CurrentRow.Index > 0 Then
                    i = obfrmCatClientes.Grid.CurrentRow.Index
                    i = i - 1
                    obfrmCatClientes.Grid.Rows(i).Selected = True
                    obfrmCatClientes.Grid.CurrentCell = obfrmCatClientes.Grid.Rows(i).Cells(0)
                    toolBarMove.Buttons(4).Enabled = True : toolBarMove.Buttons(5).Enabled = True
                    If i > 0 Then
                        toolBarMove.Buttons(1).Enabled = True
                    Else
                        toolBarMove.Buttons(0).Enabled = False : toolBarMove.Buttons(1).Enabled = False
                    End If
                Else
                    Exit Sub
                End If
            Case "Next"
                ' On the last row, Next returns early in the same way.
                If obfrmCatClientes.Grid.CurrentRow.Index < obfrmCatClientes.Grid.Rows.Count - 1 Then
                    i = obfrmCatClientes.Grid.CurrentRow.Index
                    i = i + 1 : obfrmCatClientes.Grid.Rows(i).Selected = True
                    obfrmCatClientes.Grid.CurrentCell = obfrmCatClientes.Grid.Rows(i).Cells(0)
                    toolBarMove.Buttons(0).Enabled = True : toolBarMove.Buttons(1).Enabled = True
                    If i < obfrmCatClientes.Grid.Rows.Count - 1 Then
                        toolBarMove.Buttons(4).Enabled = True
                    Else
                        toolBarMove.Buttons(4).Enabled = False : toolBarMove.Buttons(5).Enabled = False
                    End If
                Else
                    Exit Sub
                End If
            Case "Last"
                obfrmCatClientes.Grid.Rows(obfrmCatClientes.Grid.Rows.Count - 1).Selected = True
                obfrmCatClientes.Grid.CurrentCell = obfrmCatClientes.Grid.Rows(obfrmCatClientes.Grid.Rows.Count - 1).Cells(0)
                toolBarMove.Buttons(0).Enabled = True : toolBarMove.Buttons(1).Enabled = True
                toolBarMove.Buttons(4).Enabled = False : toolBarMove.Buttons(5).Enabled = False
        End Select

        ' Clave is set from the grid's CLAVE column before CargarValores and the CxC refresh run,
        ' both of which work from the newly selected client.
        Clave = obfrmCatClientes.Grid.Item(obfrmCatClientes.Grid.Columns("CLAVE").Index, obfrmCatClientes.Grid.CurrentRow.Index).Value
        CargarValores()
        Me.btnRefreshCxC.PerformClick()
        obfrmCatClientes = Nothing

    End Sub

    ''' <summary>
    ''' Reads CODIGOSIGUIENTECLIE (default "1"), trims it and left-pads it with zeros to five
    ''' characters, so "42" becomes "00042". Values already five or more characters long are left
    ''' unchanged. tmrDes is then enabled.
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
        ' Val reads the leading digits of the key, so "00042" stores 43 without padding;
        ' NuevoCodigo adds the padding back. A key such as "A12" gives 0 and stores 1.
        EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "CODIGOSIGUIENTECLIE", Val(txtClave.Texto) + 1)
    End Sub

    ''' <summary>
    ''' Clears only the key, address and contact fields. Credit, vendor, classification, discounts
    ''' and observations keep the previous client's values. When imgNext is visible, the key is
    ''' prefilled from clsConexiones.Siguiente.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click

        txtClave.Texto = ""
        txtNombre.Texto = ""
        txtRFC.Texto = ""
        txtCalle.Texto = ""
        txtNoExt.Texto = ""
        txtNoInt.Texto = ""
        ' For the colony, the item list is cleared rather than the text.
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
        Me.txtClave.Enabled = True
        Me.txtClave.Focus()

        If imgNext.Visible = True Then
            Dim con As New clsConexiones.clsConexiones
            txtClave.Texto = con.Siguiente(clsConexiones.clsConexiones.eSiguiente.Cliente)
        End If
        txtClave.Enfoca()

    End Sub

#End Region


    Private Sub RefreshCxC()
        Dim FiltroStatus As String
        Select Case cboTipoMov.Text
            Case "PENDIENTES"
                FiltroStatus = " AND Saldo <> 0 "
            Case "SALDADOS"
                FiltroStatus = " AND SALDO = 0 AND STATUS='A'"
            Case "TODOS"
        End Select
        Dim CargosTotal As Double
        Dim AbonosTotal As Double
        Dim SaldosTotal As Double

        Dim FECHAfini As String = txtFechaIni.Fecha.ToString("yyyyMMdd")
        Dim FechaFIfin As String = txtFechaFin.Fecha.ToString("yyyyMMdd")
        Dim dr As DataRow
        Dim dt As DataTable

        Dim str As String
        str = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, " & _
            "CARGO, ABONO, SALDO, STATUS  " & _
            "FROM CXC  WHERE  TCARGO = 1 AND CLIENTE = @CLIENTE " & _
            "AND FECHA BETWEEN '" & FECHAfini & "' and '" & FechaFIfin & "'"

        If Len(FiltroStatus) > 0 Then
            str &= FiltroStatus
        End If

        str &= " ORDER BY ID"

        dt = New DataTable
        Dim obj As New clsConexiones.clsConexiones
        Dim con As New SqlConnection
        If obj.Conexion(con) = False Then
            Exit Sub
        End If
        Dim cmdCxC As New SqlCommand(str, con)
        cmdCxC.Parameters.AddWithValue("@CLIENTE", txtClave.Texto)
        Dim daCxC As New SqlDataAdapter(cmdCxC)
        daCxC.Fill(dt)
        con.Close()

        For Each dr In dt.Rows
            CargosTotal += dr("CARGO")
            AbonosTotal += dr("ABONO")
            SaldosTotal += dr("SALDO")
        Next

        txtCargos.Valor = CargosTotal
        txtAbonos.Valor = AbonosTotal
        txtSaldoTot.Valor = SaldosTotal

        gridCxC.DataSource = dt
        gridCxC.Refresh()


        ' Formatting is applied after binding because the grid's columns are generated from the
        ' DataTable only once DataSource is set.
        gridCxC.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCxC.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCxC.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub gridCxC_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxC.CellDoubleClick
        ' Returns when there is no current row, for example on an empty grid. Otherwise the row's
        ' REFERENCIA is passed to DetalleMovimientos.
        If gridCxC.CurrentRow Is Nothing OrElse gridCxC.CurrentRow.Index < 0 Then Exit Sub

        Dim strRef As String = gridCxC.Item(gridCxC.Columns("REFERENCIA").Index, gridCxC.CurrentRow.Index).Value
        Dim frm As New clsCxC.clsCxC
        frm.DetalleMovimientos(strRef)
    End Sub

    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim obVendedores As New clsVendedores
        obVendedores.AyudaVendedores()
        ' The vendor key is copied only when the help dialog reports Ok.
        If obVendedores.Ok = True Then
            txtVendedor.Texto = obVendedores.Clave
        End If
        obVendedores = Nothing
    End Sub

    ''' <summary>
    ''' Unchecking credit disables the credit fields and resets the limit and days to 0 and the
    ''' collection day to empty. A client saved without credit therefore stores those values.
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
    ''' An empty key clears the key and name and returns. Otherwise the key is trimmed and looked up
    ''' with BuscaCliente. A non-empty NOMBRE means the key is taken, so btnAceptar is disabled
    ''' until a free key is entered and focus leaves the field again.
    ''' </summary>
    Private Sub txtClave_txtLostFocus() Handles txtClave.txtLostFocus
        If Len(Me.txtClave.Texto) = 0 Then
            txtClave.Texto = ""
            txtNombre.Texto = ""
            Exit Sub
        End If
        txtClave.Texto = Trim(txtClave.Texto)

        Dim Result As DataRow
        Dim obProc As New clsProcedures.clsProcedures
        Result = obProc.BuscaCliente(txtClave.Texto, "NOMBRE", "", "", "", "")

        If Len(Result("NOMBRE")) > 0 Then

            MsgBox("La clave de cliente " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & Result("NOMBRE"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtClave, "La clave " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & Result("NOMBRE"))
            btnAceptar.Enabled = False
        Else
            ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If
        obProc = Nothing

    End Sub

    Private Sub frmClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    ''' <summary>
    ''' Runs once: the timer disables itself first, then focuses the key when it is editable and the
    ''' name otherwise.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        If txtClave.Enabled = True Then
            txtClave.Focus()
        Else
            txtNombre.Focus()
        End If
    End Sub

    Private Sub txtLocalidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLocalidad.Load

    End Sub


    ''' <summary>
    ''' The locality is copied into the municipality only when the municipality is still empty.
    ''' </summary>
    Private Sub txtLocalidad_txtLostFocus() Handles txtLocalidad.txtLostFocus
        If Len(txtMunicipio.Texto) = 0 Then
            txtMunicipio.Texto = txtLocalidad.Texto
        End If
    End Sub



    Private Sub txtClave_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.Load

    End Sub

    Private Sub txtRFC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRFC.Load

    End Sub

    ''' <summary>
    ''' Refills cboZona from the distinct ZONA values in CLIENTES. Nulls are skipped and the
    ''' previous text is restored through BuscaEnCombo.
    ''' </summary>
    Private Sub btnZona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZona.Click
        Dim oConexion As clsConexiones.clsConexiones
        Dim con As New SqlConnection
        oConexion = New clsConexiones.clsConexiones

        If oConexion.Conexion(con) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oConexion = Nothing

        Dim strSQL As String
        Dim Actual As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader

        strSQL = "SELECT DISTINCT(ZONA) FROM CLIENTES ORDER BY ZONA"

        cmd = New SqlCommand(strSQL, con)
        dr = cmd.ExecuteReader()
        Actual = cboZona.Text
        cboZona.Items.Clear()

        While dr.Read()
            If dr(0) IsNot DBNull.Value Then
                cboZona.Items.Add(dr(0))
                cboZona.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboZona, Actual)
        dr.Close()
        con.Close()
        con = Nothing

    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)


    End Sub

    Private Sub txtEmail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Load

    End Sub

    Private Sub txtVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

    End Sub

    ''' <summary>
    ''' Asks the remote service for the next client key and places it in txtClave.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim ClaveCliente As String
        Me.Cursor = Cursors.WaitCursor
        Dim oSYnccli As New clsSyncRenreRo.clsSyncRenreRo
        ClaveCliente = oSYnccli.SiguienteCliente()
        oSYnccli = Nothing
        txtClave.Texto = ClaveCliente
        txtClave.Enfoca()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks the remote service whether the current key exists. The cursor is reset to Default
    ''' before returning, which also ends any wait cursor the caller set.
    ''' </summary>
    Private Function ExisteCliente() As Boolean
        Dim existe As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        Dim oSYnccli As New clsSyncRenreRo.clsSyncRenreRo
        existe = oSYnccli.ExisteCliente(txtClave.Texto)
        oSYnccli = Nothing
        Me.Cursor = Cursors.Default
        Return existe
    End Function

End Class
