' Windows form for capturing a new supplier or editing an existing one in the PROVEEDORES table,
' plus its contacts and an accounts-payable view. The caller sets Editar and Clave before showing
' it. Load applies permissions and calls CargarValores to fill the controls from the stored row.
' btnAceptar validates the form, builds one row shaped by clsCrearTablas, inserts or modifies it,
' rewrites the contacts, and can then push the saved row to the cloud through SincronizaProveedor.
' The toolbar moves through the grid of frmCatProveedores and reloads the form from the selected
' row's key.
Imports System.Data.SqlClient

Public Class frmProveedores

    ''' <summary>
    ''' When True, the form loads the supplier named by Clave, locks the key field, and saves
    ''' through Modificar instead of Grabar.
    ''' </summary>
    Public Editar As Boolean
    Public Ok As Boolean 'bandera para controlar que se haya escogido OK. Para saber si se desea refrescar la venta
    ''' <summary>
    ''' Key of the supplier to load in edit mode; toolbar navigation overwrites it with the grid's
    ''' current CLAVE before reloading.
    ''' </summary>
    Public Clave As String
    ''' <summary>
    ''' When False at load time, the record navigation toolbar is hidden.
    ''' </summary>
    Public Tool As Boolean
    ''' <summary>
    ''' Zero-padded folio read by NuevoCodigo; IncrementaCodigo writes its numeric value plus one
    ''' back, so NuevoCodigo must run first.
    ''' </summary>
    Dim strFolio As String

    ''' <summary>
    ''' The previous text is captured before clearing, because Clear loses it. Each added item also
    ''' resets the selection to index 0. If the previous text is not in the new list, the first
    ''' classification stays selected.
    ''' </summary>
    Private Sub btnRefreshClasif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasif.Click 'boton que carga las clasificaciones en el combo

        Dim Conn As New SqlClient.SqlConnection
        Dim conEx As New clsConexiones.clsConexiones

        ' Without a connection the user is told and nothing in the combo changes.
        If Not conEx.Conexion(Conn) Then : MsgBox("No se pudo establecer conexión") : Exit Sub : End If
        conEx = Nothing

        Dim Cmd As SqlClient.SqlCommand
        Dim strSQL, PosicionAnt As String
        Dim dr As SqlClient.SqlDataReader
        strSQL = "SELECT DISTINCT(CLASIFICACION) FROM PROVEEDORES ORDER BY CLASIFICACION"
        Cmd = New SqlCommand(strSQL, Conn)
        dr = Cmd.ExecuteReader

        PosicionAnt = cboClasificacion.Text
        cboClasificacion.Items.Clear()

        While dr.Read
            ' NULL classifications are skipped so they don't appear as blank entries.
            If Not dr(0) Is DBNull.Value Then
                cboClasificacion.Items.Add(dr(0))
                cboClasificacion.SelectedIndex = 0
            End If
        End While
        'DEJA EN SELECTED EL ANTERIOR O SI NO SE ENCUENTRA, EN NINGUNO
        BuscaEnCombo(cboClasificacion, PosicionAnt)

        dr.Close()
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Linear scan comparing the text with each item. Example: items {"A","B"} with Buscar "B"
    ''' selects index 1. With no match the current selection is left as it was.
    ''' </summary>
    Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim intPos As Integer
        For intPos = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items.Item(intPos) Then
                objCombo.SelectedIndex = intPos
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so that Enter moves focus to the next field, like a data-entry form.
    ''' </summary>
    Private Sub frmProveedoress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Order matters: permissions decide which tabs show and whether saving is allowed before
    ''' CargarValores fills the fields. The contacts tab is always hidden here.
    ''' </summary>
    Private Sub frmProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Ok = False

        TabControl.HideTabPage(tabContactos)
        If Not Tool Then toolBarMove.Visible = False

        ' Without permission 1213 the commercial and account-statement tabs stay hidden.
        If Not Acceso.Acceso(1213, False, "") Then
            TabControl.HideTabPage(tabComerciales)
            TabControl.HideTabPage(tabEdoCta)
        Else
            TabControl.ShowTabPage(tabComerciales)
            TabControl.ShowTabPage(tabEdoCta)
        End If

        If Editar Then
            ' In edit mode, without permission 1214 the record can be viewed but not saved.
            If Not Acceso.Acceso(1214, False, "") Then btnAceptar.Enabled = False
        End If

        panelCxP.Visible = gloAfectarCxP 'la opcion de afectacion de cxp depende del config. princip

        CargarValores()

        ' The default statement range runs from January 1 of the current year to today. Day and
        ' month are both 01, so the string reads the same under either date order.
        txtFechaIni.Fecha = "01/01/" & Year(Date.Now)
        txtFechaFin.Fecha = Date.Now
        cboTipoMov.SelectedIndex = 0


        ' Only in edit mode does Escape close the form through btnCerrar.
        If Editar Then
            Me.CancelButton = btnCerrar
        ElseIf Not Editar Then
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless Editar is set. Uses the first row matching Clave, and if none matches
    ''' the controls keep their previous values. The connection is closed before the controls are
    ''' filled because the data is already in the DataTable. Only FECHA_ULT_CMPA is checked for
    ''' DBNull.
    ''' </summary>
    Private Sub CargarValores()
        If Editar Then
            Dim conEx As New clsConexiones.clsConexiones
            Dim Conn As New SqlClient.SqlConnection
            If Not conEx.Conexion(Conn) Then : Exit Sub : End If
            Dim pro As New clsProcedures.clsProcedures
            Dim Tabla As DataTable
            Dim Registro As DataRow

            Tabla = conEx.Leer("Proveedores", "Clave", Clave, Conn, "", "", "", "", "")
            Conn.Close()
            If Tabla.Rows.Count > 0 Then
                Registro = Tabla.Rows(0)
                txtClave.Texto = Registro("CLAVE")
                ' The key is locked because the save in edit mode uses it as the WHERE value.
                txtClave.Enabled = False
                txtNombre.Texto = Registro("NOMBRE")
                txtRFC.Texto = Registro("RFC")
                txtCalle.Texto = Registro("CALLE")
                txtColonia.Texto = Registro("COLONIA")
                txtCP.Texto = Registro("CP")
                txtNoExt.Texto = Registro("NO_EXT")
                txtNoInt.Texto = Registro("NO_INT")
                txtLocalidad.Texto = Registro("LOCALIDAD")
                txtMunicipio.Texto = Registro("MUNICIPIO")
                txtEstado.Texto = Registro("ESTADO")
                txtPais.Texto = Registro("PAIS")
                txtReferencia.Texto = Registro("REFERENCIA")
                txtEmail.Texto = Registro("EMAIL")
                txtTelefono1.Texto = Registro("TELEFONO1")
                txtTelefono2.Texto = Registro("TELEFONO2")
                txtTelefono3.Texto = Registro("TELEFONO3")
                txtLimCredito.Valor = Registro("LIM_CREDITO")
                txtDiasCredito.Valor = Registro("DIAS_CREDITO")
                txtObservaciones.Text = Registro("OBSERVACIONES")
                cboClasificacion.Text = Registro("CLASIFICACION")
                txtSaldo.Valor = Registro("SALDO")
                txtVtasAcumuladas.Valor = Registro("CPAS_ACUMULADAS")
                txtCC.Texto = Registro("CC")
                txtDesctobase.Valor = Registro("DESCTO_BASE")

                If Not Registro("FECHA_ULT_CMPA") Is DBNull.Value Then
                    txtFechaUltCmpa.Fecha = Registro("FECHA_ULT_CMPA")
                Else
                    txtFechaUltCmpa.Texto = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving the key field the key is trimmed and looked up. A non-empty NOMBRE means the key
    ''' already belongs to a supplier, so saving is blocked until the key changes.
    ''' </summary>
    Private Sub txtClave_txtLostFocus() Handles txtClave.txtLostFocus
        ' An empty key skips the lookup and leaves btnAceptar enabled or disabled as it was.
        If Len(txtClave.Texto) = 0 Then txtClave.Texto = "" : Exit Sub
        txtClave.Texto = Trim(txtClave.Texto)
        Dim pro As New clsProcedures.clsProcedures
        Dim rTabla As DataRow
        rTabla = pro.BuscaProveedor(txtClave.Texto, "NOMBRE", "", "", "", "")
        If Len(rTabla("NOMBRE")) > 0 Then
            MsgBox(String.Concat("La clave de proveedor " & txtClave.Texto, " ya existe en el catálogo y pertenece a ") & rTabla("NOMBRE"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtClave, String.Concat("La clave del proveedor " & txtClave.Texto, " ya existe en el catálogo y pertenece a ") & rTabla("NOMBRE"))
            btnAceptar.Enabled = False
        Else
            ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If
        pro = Nothing
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Validation runs in this order: key, name, then the cloud duplicate check. The cloud check
    ''' applies only to new suppliers and only when both cloud flags are on. Any failure exits
    ''' before touching the database.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtClave.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del Proveedor.", "", True, False, True)
            ErrorProvider1.SetError(txtClave, "Debes especificar la clave del Proveedor.")
            txtClave.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        If Len(txtNombre.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el nombre del Proveedor.", "", True, False, True)
            ErrorProvider1.SetError(txtNombre, "Debes especificar el nombre del Proveedor.")
            txtNombre.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        If Not Editar And gloCLOUDProveedores And gloCLOUDCambioProveedor = True Then

            Me.Cursor = Cursors.WaitCursor

            If ExisteProveedor() Then
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Ya existe un Proveedor en la nube con esa clave", "Imposible continuar", True, False, True)
                txtClave.Enfoca()
                Exit Sub
            End If

            Me.Cursor = Cursors.Default
        End If

        Dim conEx As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        If Not conEx.Conexion(Conn) Then : Exit Sub : End If
        Dim crear As New clsCrearTablas.clsCrearTablas
        Dim Tabla, rTablaC As DataTable
        Dim Registro As DataRow
        Dim resp, i As Integer
        Dim rTablaContactos As DataTable
        ' The table comes from TablaProveedores(True) to get the PROVEEDORES column layout;
        ' exactly one new row is filled and saved.
        Tabla = crear.TablaProveedores(True)
        Registro = Tabla.NewRow

        ' CLAVE is set only when inserting; in edit mode the key is passed to Modificar
        ' separately.
        If Not Editar Then
            Registro("CLAVE") = txtClave.Texto
        End If

        Registro("NOMBRE") = txtNombre.Texto
        Registro("RFC") = txtRFC.Texto
        Registro("CALLE") = txtCalle.Texto
        Registro("COLONIA") = txtColonia.Texto
        Registro("CP") = txtCP.Texto
        Registro("NO_EXT") = txtNoExt.Texto
        Registro("NO_INT") = txtNoInt.Texto
        Registro("LOCALIDAD") = txtLocalidad.Texto
        Registro("MUNICIPIO") = txtMunicipio.Texto
        Registro("ESTADO") = txtEstado.Texto
        Registro("PAIS") = txtPais.Texto
        Registro("REFERENCIA") = txtReferencia.Texto
        Registro("EMAIL") = txtEmail.Texto
        Registro("TELEFONO1") = txtTelefono1.Texto
        Registro("TELEFONO2") = txtTelefono2.Texto
        Registro("TELEFONO3") = txtTelefono3.Texto
        Registro("DESCTO_BASE") = txtDesctobase.Valor
        Registro("LIM_CREDITO") = txtLimCredito.Valor
        Registro("DIAS_CREDITO") = txtDiasCredito.Valor
        Registro("OBSERVACIONES") = txtObservaciones.Text
        Registro("CLASIFICACION") = cboClasificacion.Text
        Registro("CC") = txtCC.Texto
        ' Every save marks the record as not synchronized; only SincronizaProveedor sets it back
        ' to 1 after the cloud confirms.
        Registro("SINCRONIZADO") = False

        Tabla.Rows.Add(Registro)

        ' resp receives the result of Grabar or Modificar, and the success message only appears
        ' when it is greater than zero.
        If Not Editar Then
            resp = conEx.Grabar("PROVEEDORES", Tabla, Conn)
        Else
            resp = conEx.Modificar(Tabla, "PROVEEDORES", "CLAVE", txtClave.Texto, Conn, True, True)
        End If


        ' Contacts are replaced wholesale: all existing rows for this key are deleted, then the
        ' grid rows are reinserted. The loop stops at the first row whose NOMBRE is DBNull, so
        ' later rows are not saved.
        If gridContactos.Rows.Count > 0 Then
            rTablaContactos = New DataTable
            rTablaContactos = crear.TablaContactosProv

            ' Single quotes are doubled to stay inside the SQL literal, e.g. O'Brien becomes
            ' O''Brien.
            conEx.EjecutaSQL("DELETE FROM CONTACTOS_PROV WHERE CLAVE_PROV='" & Replace(txtClave.Texto, "'", "''") & "'", Conn)

            For i = 0 To gridContactos.Rows.Count - 1
                If gridContactos.Item(gridContactos.Columns("NOMBRE").Index, i).Value Is System.DBNull.Value Then Exit For
                Registro = rTablaContactos.NewRow

                Registro("CLAVE_PROV") = txtClave.Texto
                Registro("PUESTO") = gridContactos.Item(gridContactos.Columns("PUESTO").Index, i).Value
                Registro("NOMBRE") = gridContactos.Item(gridContactos.Columns("NOMBRE").Index, i).Value
                Registro("TELEFONO") = gridContactos.Item(gridContactos.Columns("TELEFONO").Index, i).Value
                Registro("EMAIL") = gridContactos.Item(gridContactos.Columns("EMAIL").Index, i).Value

                rTablaContactos.Rows.Add(Registro)

            Next
            conEx.GrabarVarios("CONTACTOS_PROV", rTablaContactos, Conn)
        End If
        Conn.Close()


        ' After a successful insert the key and the accept button are locked and Nuevo is enabled,
        ' so the same key cannot be inserted twice.
        If resp > 0 Then
            If Editar Then
                Mensaje.Mensaje("Proveedor editado con éxito.", "", True, False, True)
            Else
                Mensaje.Mensaje("Proveedor registrado con éxito.", "", True, False, True)

                txtClave.Enabled = False
                btnAceptar.Enabled = False
                btnNuevo.Enabled = True
            End If
        End If

        'AQUI GRABO EN SINCRONIA
        If gloCLOUDProveedores And gloCLOUDCambioProveedor = True Then
            ' resp is reused for the user's answer. The question appears after every save while
            ' both cloud flags are on, whether inserting or editing.
            resp = Mensaje.Mensaje("¿Deseas Enviar/Actualizar los datos del Proveedor en la nube?", txtNombre.Texto, True, True, True)
            If resp Then
                SincronizaProveedor()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Reads the next code from Conf.ini, defaulting to "1", and left-pads it with zeros to five
    ''' characters. Example: "42" becomes "00042"; codes of five or more characters are left as is.
    ''' </summary>
    Private Sub NuevoCodigo()
        strFolio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTEPROV", "1")
        strFolio = Trim(strFolio)
        While Len(strFolio) < 5
            strFolio = "0" & strFolio
        End While
        txtClave.Texto = strFolio
        ' The timer moves focus to the name field after the current event finishes instead of
        ' during it.
        tmrDes.Enabled = True
    End Sub

    ''' <summary>
    ''' Val reads the padded folio numerically, so "00042" writes 43 back to the ini file.
    ''' </summary>
    Private Sub IncrementaCodigo()
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTEPROV", (Val(strFolio) + 1))
    End Sub

    ''' <summary>
    ''' Clears the identity, address and phone fields only; credit values, discount, classification,
    ''' CC and observations keep their previous contents. Saving stays disabled until the key passes
    ''' the duplicate check on losing focus.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click

        txtClave.Texto = ""
        txtNombre.Texto = ""
        txtRFC.Texto = ""
        txtCalle.Texto = ""
        txtNoExt.Texto = ""
        txtNoInt.Texto = ""
        txtColonia.Texto = ""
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
        btnAceptar.Enabled = False
        txtClave.Enabled = True
        ' While imgNext is visible, the key is prefilled with the next value from Siguiente.
        If imgNext.Visible Then
            Dim Sig As New clsConexiones.clsConexiones
            txtClave.Texto = Sig.Siguiente(clsConexiones.clsConexiones.eSiguiente.Proveedor)
        End If
        txtClave.Enfoca()
    End Sub

    ''' <summary>
    ''' Moves the selection in the supplier catalog grid, then reloads this form from that row's
    ''' CLAVE. Buttons 0 and 1 are enabled or disabled together for moving back and 4 and 5 for
    ''' moving forward, so at each end of the grid the direction that can't move is disabled.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick
        Dim RepPos, Renglon As Long

        With frmCatProveedores
            Select Case e.Button.Tag
                Case "First"
                    .Grid.Rows(0).Selected = True
                    .Grid.CurrentCell = .Grid.Rows(0).Cells(0)

                    toolBarMove.Buttons(4).Enabled = True
                    toolBarMove.Buttons(5).Enabled = True
                    toolBarMove.Buttons(0).Enabled = False
                    toolBarMove.Buttons(1).Enabled = False
                Case "Prev"
                    ' At the first row Prev exits without reloading.
                    If .Grid.CurrentRow.Index > 0 Then
                        RepPos = .Grid.CurrentRow.Index()
                        RepPos = RepPos - 1
                        .Grid.Rows(RepPos).Selected = True

                        .Grid.CurrentCell = .Grid.Rows(RepPos).Cells(0)

                        toolBarMove.Buttons(4).Enabled = True
                        toolBarMove.Buttons(5).Enabled = True
                        ' Reaching row 0 disables both backward buttons.
                        If RepPos > 0 Then
                            toolBarMove.Buttons(1).Enabled = True
                        Else
                            toolBarMove.Buttons(0).Enabled = False
                            toolBarMove.Buttons(1).Enabled = False
                        End If
                    Else
                        Exit Sub
                    End If
                Case "Next"
                    ' At the last row Next exits without reloading.
                    If .Grid.CurrentRow.Index < (.Grid.Rows.Count - 1) Then
                        RepPos = .Grid.CurrentRow.Index()
                        RepPos = RepPos + 1
                        .Grid.Rows(RepPos).Selected = True

                        .Grid.CurrentCell = .Grid.Rows(RepPos).Cells(0)

                        toolBarMove.Buttons(0).Enabled = True
                        toolBarMove.Buttons(1).Enabled = True
                        If RepPos < (.Grid.Rows.Count - 1) Then
                            toolBarMove.Buttons(4).Enabled = True
                        Else
                            toolBarMove.Buttons(4).Enabled = False
                            toolBarMove.Buttons(5).Enabled = False
                        End If
                    Else
                        Exit Sub
                    End If
                Case "Last"
                    .Grid.Rows(.Grid.Rows.Count - 1).Selected = True

                    .Grid.CurrentCell = .Grid.Rows(.Grid.Rows.Count - 1).Cells(0)

                    toolBarMove.Buttons(0).Enabled = True
                    toolBarMove.Buttons(1).Enabled = True
                    toolBarMove.Buttons(4).Enabled = False
                    toolBarMove.Buttons(5).Enabled = False

            End Select
            ' The key is read from the grid's current row whichever button was pressed, then
            ' CargarValores refills every field.
            Clave = .Grid.Item(.Grid.Columns("CLAVE").Index, .Grid.CurrentRow.Index).Value()
            CargarValores()
        End With
    End Sub

    Private Sub txtRFC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRFC.Load

    End Sub

    Private Sub txtRFC_txtLostFocus() Handles txtRFC.txtLostFocus
        ' The RFC is normalized by CorrigeRFC each time the field loses focus.
        txtRFC.Texto = CorrigeRFC(txtRFC.Texto)
    End Sub

#Region " Sincronizar Proveedor "

    ''' <summary>
    ''' Asks the cloud sync component whether the typed key is already registered, showing a wait
    ''' cursor during the call.
    ''' </summary>
    Private Function ExisteProveedor() As Boolean

        Dim resp As Boolean = False

        Me.Cursor = Cursors.WaitCursor
        Dim fachada As New clsSyncRenreRo.clsSyncRenreRo
        resp = fachada.ExisteProveedor(txtClave.Texto)
        fachada = Nothing
        Me.Cursor = Cursors.Default

        ExisteProveedor = resp

    End Function

    ''' <summary>
    ''' Reads the supplier back from the local database by key, not from the form, so it must run
    ''' after the save. Only the listed columns are sent, and the table is named PROVEEDORES for the
    ''' sync call. Each returned row with MENSAJE "1" or "2" marks that CLAVE as synchronized
    ''' locally.
    ''' </summary>
    Private Sub SincronizaProveedor()

        Dim cnxUI As New clsConexiones.clsConexiones
        Dim cnMEs As New SqlConnection
        If Not cnxUI.Conexion(cnMEs) Then
            Exit Sub
        End If
        Dim sSQL As String
        Dim tblProducto As DataTable

        sSQL = "SELECT  CLAVE, NOMBRE, RFC, CALLE, COLONIA, CP, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, TELEFONO1, " & _
               " LIM_CREDITO, DIAS_CREDITO FROM dbo.PROVEEDORES WHERE CLAVE ='" & Replace(txtClave.Texto, "'", "''") & "'"

        tblProducto = New DataTable
        tblProducto = cnxUI.LeerSQL(sSQL, cnMEs)
        tblProducto.TableName = "PROVEEDORES"

        Dim Registro, tblresp As DataRow
        Dim dstResp As DataSet
        Dim tblSincro As DataTable

        Me.Cursor = Cursors.WaitCursor
        Dim fachada As New clsSyncRenreRo.clsSyncRenreRo
        dstResp = fachada.RegistraProveedor(tblProducto)
        ' Only the first table of the response is inspected.
        tblSincro = dstResp.Tables(0)

        For Each tblresp In tblSincro.Rows

            If tblresp("MENSAJE") = "1" Or tblresp("MENSAJE") = "2" Then
                cnxUI.EjecutaSQL("Update PROVEEDORES set SINCRONIZADO=1 WHERE CLAVE='" & Replace(CStr(tblresp("CLAVE")), "'", "''") & "'", cnMEs)
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Proveedor Agregado/Actualizado con éxito.", "", True, False, True)
            End If
        Next
        cnMEs.Close()
        Me.Cursor = Cursors.Default


    End Sub

#End Region

    Private Sub btnRefreshCxP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCxP.Click
        Dim fechaOrigen, fechaFinal, sSQL As String
        Dim strSaldoMov As String
        Dim imp1, imp2, tot1, tot2, tot3 As Double
        If cboTipoMov.Text = "PENDIENTES" Then
            strSaldoMov = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            strSaldoMov = " AND SALDO = 0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        fechaOrigen = Me.txtFechaIni.Fecha.ToString("yyyyMMdd")
        fechaFinal = Me.txtFechaFin.Fecha.ToString("yyyyMMdd")

        sSQL = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
               " FROM CXP " & _
               " WHERE  TCARGO = 1 AND PROVEEDOR = '" & Replace(Me.txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & fechaOrigen & "' and '" & fechaFinal & "'"
        If Len(strSaldoMov) > 0 Then sSQL = sSQL & strSaldoMov

        sSQL = sSQL & " ORDER BY ID"

        'GRID
        Dim tblDetalle As DataTable
        tblDetalle = New DataTable
        Dim cnxP As New clsConexiones.clsConexiones
        Dim cnParamP As New SqlClient.SqlConnection
        If Not cnxP.Conexion(cnParamP) Then
            Exit Sub
        End If
        tblDetalle = cnxP.LeerSQL(sSQL, cnParamP)
        cnParamP.Close()

        ' Totals are summed over the returned rows. Example: (cargo 100, abono 40, saldo 60) and
        ' (50, 50, 0) give 150, 90 and 60.
        For Each elemento As DataRow In tblDetalle.Rows
            imp1 = imp1 + elemento.Item("CARGO")
            imp2 = imp2 + elemento.Item("ABONO")
            tot1 = tot1 + elemento.Item("SALDO")
        Next
        Me.txtCargos.Valor = imp1
        Me.txtAbonos.Valor = imp2
        Me.txtSaldoTot.Valor = tot1


        ' Column formats are set after binding because the columns are created by the binding.
        Me.gridCxP.DataSource = tblDetalle
        Me.gridCxP.Refresh()
        Me.gridCxP.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Me.gridCxP.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
        Me.gridCxP.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        Me.gridCxP.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.gridCxP.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        Me.gridCxP.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.gridCxP.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        Me.gridCxP.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub gridCxP_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxP.CellContentClick

    End Sub

    ''' <summary>
    ''' Opens the movement detail for the double-clicked row's REFERENCIA and this supplier's key.
    ''' </summary>
    Private Sub gridCxP_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxP.CellDoubleClick
        If Me.gridCxP.CurrentRow.Index < 0 Then
            Exit Sub
        End If
        Dim folio As String
        folio = Me.gridCxP.Item(Me.gridCxP.Columns("REFERENCIA").Index, Me.gridCxP.CurrentRow.Index).Value
        Dim oCXP As New clsCxP.clsCxP
        oCXP.DetalleMovimientos(folio, txtClave.Texto)
    End Sub

    Private Sub txtNombre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.Load

    End Sub


    Private Sub tmrDes_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDes.Tick
        ' The timer is disabled first so the focus change happens only once per NuevoCodigo call.
        tmrDes.Enabled = False
        txtNombre.Enfoca()
    End Sub

    Private Sub txtClave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClave.Load

    End Sub

    Private Sub imgNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNext.Click
        ' Replaces the typed key with the next supplier key from Siguiente.
        Dim Sig As New clsConexiones.clsConexiones
        txtClave.Texto = Sig.Siguiente(clsConexiones.clsConexiones.eSiguiente.Proveedor)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Clicking the label toggles imgNext, which also decides whether Nuevo prefills the key.
        If imgNext.Visible Then imgNext.Visible = False Else imgNext.Visible = True
    End Sub
End Class
