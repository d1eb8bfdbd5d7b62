' Loads, shows and saves one customer record, and fills its credit, bank-account and loyalty-point
' grids. On load, Conf.ini flags and Acceso.Acceso results decide which tabs and controls appear;
' CargarValores then fills the fields, but only when Editar is set. From the loaded row it calls
' DatosCredito, CuentasBancarias and Puntos, which filter by Clave, txtRFC and txtClave
' respectively. btnAceptar checks the input and builds a one-row DataTable from the controls. It
' then inserts or updates CLIENTES and may push the row out through SincronizaCliente, which marks
' it SINCRONIZADO when the service answers. The form-level values Editar, Clave, VariosDescuentos
' and CreditoPOS are shared by all these steps.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsProcedures.clsProcedures
Imports clsCrearTablas.clsCrearTablas
Imports clsReportesCLientes.clsReportesCliente
Imports System
Imports System.Net.Mail
Imports clsSyncRenreRo.clsSyncRenreRo

Partial Public Class frmClientes
    Inherits System.Windows.Forms.Form

    Private Sub frmClientes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim loadEtq As Boolean

        ' Every Conf.ini flag in this form is read from section DATOS, with False passed as the
        ' last argument to ObtenerDatosIni.
        CreditoPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)

        ' Each of the three branches hides tabEdoCta, but the Acceso block below may show it
        ' again. For example, with gloAfectarCxC False, CreditoPOS False and access 1103 granted,
        ' tabEdoCta ends up visible.
        If gloAfectarCxC = True Then
            If CreditoPOS = True Then
                'Los clientes crédito son a través de la TPV
                Me.tabControl.HideTabPage(tabEdoCta)
                Me.tabControl.ShowTabPage(tabPOS)
            Else
                'Los clientes crédito se manejan de manera independiente
                Me.tabControl.HideTabPage(tabPOS)
                Me.tabControl.HideTabPage(tabEdoCta)
            End If
        Else
            'Si no se modulo CXD, El tab de POS no es necesario
            Me.tabControl.HideTabPage(tabPOS)
            Me.tabControl.HideTabPage(tabEdoCta)
        End If

        loadEtq = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ETIQUETAS", False)

        btnEtiquetas.Visible = loadEtq

        ' tabContactos is hidden on every load, whatever the flags say.
        Me.tabControl.HideTabPage(tabContactos)

        ' The history range starts on January 1 of the previous year. If the current year is N,
        ' the start string becomes "01/01/" followed by N-1.
        txtFechaI.Fecha = "01/01/" & Year(Date.Now) - 1
        txtFechaF.Fecha = DameFecha()

        ' VariosDescuentos also decides whether DESCTO2 and DESCTO3 are loaded in CargarValores,
        ' whether they are written in btnAceptar, and what is passed to TablaClientes.
        VariosDescuentos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESC", False)

        txtDescto2.Visible = VariosDescuentos
        txtDescto3.Visible = VariosDescuentos

        Dim loadTabPuntos As Boolean
        Dim gloCFDI33 As Boolean

        ' ACUMULA is read again in CargarValores and in Puntos itself, so the points grids load
        ' only when it is True.
        loadTabPuntos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)

        If loadTabPuntos = False Then
            Me.tabControl.HideTabPage(tabPuntos)
        End If

        If Tool = False Then
            Me.toolBarMove.Visible = False
        End If

        ' Access code 1103 controls the commercial tab. tabEdoCta is shown again only when that
        ' access is granted and CreditoPOS is False, which overrides the hide applied above.
        If Acceso.Acceso(1103, False, "") = False Then
            Me.tabControl.HideTabPage(tabComerciales)
            Me.tabControl.HideTabPage(tabEdoCta)
        Else
            Me.tabControl.ShowTabPage(tabComerciales)

            If CreditoPOS = False Then
                Me.tabControl.ShowTabPage(tabEdoCta)
            End If
        End If

        gloCFDI33 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False)

        If gloCFDI33 = False Then
            Me.tabControl.HideTabPage(tabCuentas)
        End If

        ' When editing, the save button stays enabled only if access code 1104 is granted. New
        ' records are not checked here.
        If Editar = True Then
            If Acceso.Acceso(1104, False, "") = False Then btnAceptar.Enabled = False
        End If

        Ok = False

        ' panelCredito is visible when gloAfectarCxC is True, and also whenever CreditoPOS is
        ' True, even if gloAfectarCxC is False.
        panelCredito.Visible = gloAfectarCxC

        If CreditoPOS = True Then panelCredito.Visible = True

        Dim AccesoGen As Boolean

        ' One access result, for code 1109, enables or disables the price list and discount
        ' controls as a group.
        AccesoGen = Acceso.Acceso(1109, False, "")

        lblPrecioVta.Enabled = AccesoGen
        lblDescuentos.Enabled = AccesoGen
        cboPrecios.Enabled = AccesoGen
        txtDesctoContado.Enabled = AccesoGen
        txtDescto2.Enabled = AccesoGen
        txtDescto3.Enabled = AccesoGen

        '----------  PARA CXC
        txtFechaIni.Fecha = "01/01/" & Year(Now)
        txtFechaFin.Fecha = Date.Now

        ' The item order is fixed: index 0 is "Del documento" and indexes 1 to 8 are Precio1 to
        ' Precio8. btnAceptar stores the index as PRECIO and CargarValores restores it, so a
        ' stored 3 selects "Precio3". The items must exist before CargarValores runs.
        cboPrecios.Items.Add("Del documento")
        cboPrecios.Items.Add("Precio1")
        cboPrecios.Items.Add("Precio2")
        cboPrecios.Items.Add("Precio3")
        cboPrecios.Items.Add("Precio4")
        cboPrecios.Items.Add("Precio5")
        cboPrecios.Items.Add("Precio6")
        cboPrecios.Items.Add("Precio7")
        cboPrecios.Items.Add("Precio8")

        ' cboStatus indexes 0, 1 and 2 stand for STATUS A, S and C. Index 0 is the default that
        ' CargarValores keeps for any other stored value.
        cboPrecios.SelectedIndex = 0
        cboTipoMov.SelectedIndex = 0
        cboStatus.SelectedIndex = 0

        ' While editing, pressing Escape triggers btnCerrar.
        If Editar = True Then
            Me.CancelButton = btnCerrar
            btnHelp.Visible = False
        End If

        CargarValores()

        ' The movement history range is set to January 1 of the current year through now, and the
        ' first movement type is chosen. Then btnRefreshCxC is clicked from code, so the grid
        ' loads with these values.
        txtFechaIni.Fecha = "01/01/" & Year(Now)
        txtFechaFin.Fecha = Date.Now
        cboTipoMov.SelectedIndex = 0
        btnRefreshCxC.PerformClick()


    End Sub

    ''' <summary>
    ''' Only in edit mode is the row for Clave read. In new mode only the name is cleared. If the
    ''' connection fails or no row matches, the fields keep their current values and no message is
    ''' shown.
    ''' </summary>
    Private Sub CargarValores()
        Dim dt As DataTable
        Dim dr As DataRow
        Dim Cnn As SqlClient.SqlConnection
        Dim Cnt As clsConexiones.clsConexiones
        Dim Empresa As String
        Dim CFDI33 As Boolean

        If Editar = True Then
            Cnt = New clsConexiones.clsConexiones
            Cnn = New SqlClient.SqlConnection
            If Cnt.Conexion(Cnn) = False Then Exit Sub

            Dim Pro As New clsProcedures.clsProcedures

            dt = Cnt.Leer("Clientes", "Clave", Clave, Cnn, "", "", "", "", "")
            ' The connection is closed right after the read because the returned DataTable is used
            ' without it.
            Cnn.Close()

            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)

                ' Columns assigned here without a DBNull check are expected to hold values. The
                ' optional columns further down are checked first.
                txtClave.Texto = dr("CLAVE")
                txtClave.Enabled = False

                txtNombre.Texto = dr("NOMBRE")
                chkCredito.Checked = dr("CREDITO")
                txtRFC.Texto = dr("RFC")
                txtCalle.Texto = dr("CALLE")
                txtColonia.Texto = dr("COLONIA")
                txtCP.Texto = dr("CP")
                txtNoExt.Texto = dr("NO_EXT")
                txtNoInt.Texto = dr("NO_INT")
                txtLocalidad.Texto = dr("LOCALIDAD")
                txtMunicipio.Texto = dr("MUNICIPIO")
                txtEstado.Texto = dr("ESTADO")
                txtReferencia.Texto = dr("Referencia")
                ' The e-mail is shown in lower case, and btnAceptar saves txtEmail as shown, so
                ' any edit stores the lower-case form.
                txtEmail.Texto = LCase(dr("EMAIL"))
                txtTelefono1.Texto = dr("TELEFONO1")

                If dr("PAIS") IsNot DBNull.Value Then
                    txtPais.Texto = dr("PAIS")
                End If

                If dr("TELEFONO2") IsNot DBNull.Value Then
                    txtTelefono2.Texto = dr("TELEFONO2")
                End If

                If dr("TELEFONO3") IsNot DBNull.Value Then
                    txtTelefono3.Texto = dr("TELEFONO3")
                End If

                txtVendedor.Texto = dr("VENDEDOR")
                txtLimCredito.Valor = dr("LIM_CREDITO")
                txtDiasCredito.Valor = dr("DIAS_CREDITO")

                If dr("OBSERVACIONES") IsNot DBNull.Value Then
                    txtObservaciones.Text = dr("OBSERVACIONES")
                End If

                If dr("CLASIFICACION") IsNot DBNull.Value Then
                    cboClasificacion.Text = dr("CLASIFICACION")
                End If

                ' VTAS_ACUMULADAS shows 0 when null, while SALDO is assigned as stored.
                txtSaldo.Valor = dr("SALDO")

                If dr("VTAS_ACUMULADAS") IsNot DBNull.Value Then
                    txtVtasAcumuladas.Valor = dr("VTAS_ACUMULADAS")
                Else
                    txtVtasAcumuladas.Valor = 0
                End If

                If dr("CC") IsNot DBNull.Value Then
                    txtCC.Texto = dr("CC")
                End If

                If dr("DIA_COBRO") IsNot DBNull.Value Then
                    txtDiaCobro.Texto = dr("DIA_COBRO")
                End If

                If dr("ZONA") IsNot DBNull.Value Then
                    cboZona.Text = dr("ZONA")
                End If

                txtDesctoContado.Valor = dr("DESCTO_CONTADO")
                txtDesctoCredito.Valor = dr("DESCTO_CREDITO")

                ' With no last-sale date the field is left as empty text instead of a date.
                If dr("FECHA_ULT_VTA") IsNot DBNull.Value Then
                    txtUltVta.Fecha = dr("FECHA_ULT_VTA")
                Else
                    txtUltVta.Texto = ""
                End If

                'Seleccinar precio de default
                cboPrecios.SelectedIndex = dr("PRECIO")

                ' S selects index 1 and C selects index 2. Any other value keeps index 0, which
                ' the load set earlier.
                If dr("STATUS") = "S" Then
                    cboStatus.SelectedIndex = 1
                ElseIf dr("STATUS") = "C" Then
                    cboStatus.SelectedIndex = 2
                End If

                Empresa = AppPath() & "\Conf.ini"

                If VariosDescuentos = True Then
                    txtDescto2.Valor = dr("DESCTO2")
                    txtDescto3.Valor = dr("DESCTO3")
                End If

                ' The three helpers run only after txtClave and txtRFC hold the loaded values,
                ' because those are used to filter their queries.
                DatosCredito()
                CFDI33 = ObtenerDatosIni(Empresa, "DATOS", "CFDI33", False)

                If CFDI33 = True Then
                    CuentasBancarias()
                End If

                Dim ACUMULA As Boolean

                ACUMULA = ObtenerDatosIni(Empresa, "DATOS", "ACUMULA", False)
                If ACUMULA = True Then
                    Puntos()
                End If

            End If
        Else

            txtNombre.Texto = ""

        End If
    End Sub
    ''' <summary>
    ''' Three queries share one connection. The first lists sales of this customer that earned
    ''' points (PUNTOS&gt;0). The second reads the point balance from CLIENTES. The third lists
    ''' INGRESOS_EGRESOS entries with concept PUNTOS, joined to their sale by IDVENTA and ordered by
    ''' sale ID. Single quotes in the key are doubled so the literal stays intact.
    ''' </summary>
    Private Sub Puntos()
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False) = False Then Exit Sub

        Dim Cnt As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim Trabajo As DataTable

        Cnt.Conexion(Cnn)

        Trabajo = Cnt.LeerSQL("SELECT FECHA, FOLIO, TOTAL, PUNTOS FROM CABEZAS WHERE  CLIENTE='" & Replace(txtClave.Texto, "'", "''") & "' AND PUNTOS>0", Cnn)
        gridPuntos.DataSource = Trabajo
        gridPuntos.Refresh()

        Trabajo = Cnt.LeerSQL("SELECT PUNTOS FROM CLIENTES WHERE CLAVE='" & Replace(txtClave.Texto, "'", "''") & "'", Cnn)
        ' The balance query is expected to return a row for this key. The format gives, for
        ' example, 1234.5 as "1,234.50".
        lblPuntos.Text = "Saldo en puntos: " & Format(Trabajo.Rows(0)(0), "#,##0.00")

        Trabajo = Cnt.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.INGRESOS_EGRESOS.IMPORTE " & _
            " FROM dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA " & _
            " WHERE dbo.INGRESOS_EGRESOS.CONCEPTO = N'PUNTOS' AND dbo.CABEZAS.CLIENTE='" & Replace(txtClave.Texto, "'", "''") & "' " & _
            "ORDER BY dbo.CABEZAS.ID", Cnn)

        gridAplicados.DataSource = Trabajo
        gridAplicados.Refresh()

        Cnn.Close()

    End Sub
    ''' <summary>
    ''' Bank accounts are matched by RFC, not by customer key, so customers who share an RFC see the
    ''' same accounts. The ID column stays in the data source but is hidden.
    ''' </summary>
    Private Sub CuentasBancarias()
        Dim Cnt As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Datos As DataTable

        Cnt.Conexion(cnn)
        Datos = Cnt.LeerSQL("SELECT ID, RFCBANCO, NOMBREBANCO, CUENTA FROM CUENTAS WHERE RFC='" & Replace(txtRFC.Texto, "'", "''") & "'", cnn)
        cnn.Close()

        gridCuentas.DataSource = Datos
        gridCuentas.Refresh()

        gridCuentas.Columns("ID").Visible = False

    End Sub
    ''' <summary>
    ''' Lists this customer's credit sales that are still open (FORMA_PAGO CRED and PAGO below
    ''' TOTAL) and adds up their outstanding amounts. It filters by the form field Clave, not by
    ''' txtClave.
    ''' </summary>
    Private Sub DatosCredito()
        '----------  PARA CREDITOS

        Dim Cnt As clsConexiones.clsConexiones
        Dim Cnn As SqlClient.SqlConnection
        Dim Trabajo As DataTable
        Dim i As Integer
        Dim Saldo As Double = 0
        '----------- Posiciona datos sobre el grid
        Try

            Cnt = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Cnt.Conexion(Cnn)

            ' SALDO is computed per sale as TOTAL minus PAGO. For example, TOTAL 500 with PAGO 200
            ' gives 300.
            Trabajo = Cnt.LeerSQL("SELECT ID,  FECHA, FOLIO, CAJA, TOTAL, TOTAL - PAGO AS [SALDO] " & _
                                 "FROM CABEZAS WHERE CLIENTE='" & Replace(Clave, "'", "''") & "' AND FORMA_PAGO='CRED' AND PAGO<TOTAL ORDER BY ID", Cnn)

            Grid.DataSource = Trabajo
            Grid.Refresh()

            Cnn.Close()

            With Grid
                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                ' The key and box columns are narrowed relative to their automatic width. For
                ' example, 100 pixels becomes 50 for FOLIO and 30 for CAJA.
                .Columns("FOLIO").Width = Grid.Columns("FOLIO").Width * 0.5
                .Columns("CAJA").Width = Grid.Columns("CAJA").Width * 0.3
                .Columns("ID").Visible = False
            End With

            ' The total adds each visible row's SALDO. Two open sales with balances 300 and 300
            ' give txtSaldoTotal 600.
            For i = 0 To Grid.Rows.Count - 1
                Saldo = Saldo + Val(Grid.Item(Grid.Columns("SALDO").Index, i).Value)
            Next

            Cnn.Close()

        Catch es As Exception
            ' Any failure in the query or in grid setup shows the exception text and leaves the
            ' previous total in place.
            MsgBox(es.Message)
            Exit Sub
        End Try

        ' After any exception the message is shown and the total is not written.
        txtSaldoTotal.Valor = Saldo

    End Sub
    ''' <summary>
    ''' Checks the key, then the name, then the postal code, stopping at the first one that fails.
    ''' ErrorProvider is cleared each time a check passes.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Dim Registros As Integer
        Dim dt As DataTable
        Dim Cnt As clsConexiones.clsConexiones
        Dim dr As DataRow
        Dim Cnn As SqlClient.SqlConnection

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

        ' An empty CP passes. Any other length than 5 characters is rejected.
        If Len(txtCP.Texto) > 0 And Len(txtCP.Texto) <> 5 Then
            MsgBox("El código postal debe ser de 5 digitos.")
            txtCP.Enfoca()
            Exit Sub
        End If

        '--------------- CLOUD --------------
        If Editar = False Then
            If gloCLOUDClientes = True And gloCLOUDCambioCliente = True Then
                Me.Cursor = Cursors.WaitCursor
                If ExisteCliente() = True Then
                    Me.Cursor = Cursors.Default
                    Mensaje.Mensaje("Ya existe un Cliente en la nube con esa clave", "Imposible continuar", True, False, True)
                    txtClave.Enfoca()

                    Exit Sub
                End If
                Me.Cursor = Cursors.Default
            End If
        End If
        '--------------- CLOUD --------------

        Dim CT As New clsCrearTablas.clsCrearTablas

        ' TablaClientes receives Not Editar along with the discount flag. CLAVE is filled only for
        ' inserts, because updates pass the key to Modificar separately.
        dt = CT.TablaClientes(Not (Editar), VariosDescuentos)

        dr = dt.NewRow

        If Editar = False Then
            dr("CLAVE") = txtClave.Texto
        End If

        dr("NOMBRE") = txtNombre.Texto
        dr("RFC") = txtRFC.Texto
        dr("CALLE") = txtCalle.Texto
        dr("COLONIA") = txtColonia.Texto
        dr("CP") = txtCP.Texto
        dr("NO_EXT") = txtNoExt.Texto
        dr("NO_INT") = txtNoInt.Texto
        dr("LOCALIDAD") = txtLocalidad.Texto
        dr("MUNICIPIO") = txtMunicipio.Texto
        dr("ESTADO") = txtEstado.Texto
        dr("PAIS") = txtPais.Texto
        dr("REFERENCIA") = txtReferencia.Texto
        dr("EMAIL") = txtEmail.Texto

        dr("TELEFONO1") = txtTelefono1.Texto
        dr("TELEFONO2") = txtTelefono2.Texto
        dr("TELEFONO3") = txtTelefono3.Texto
        dr("CREDITO") = chkCredito.Checked
        dr("VENDEDOR") = txtVendedor.Texto
        dr("LIM_CREDITO") = txtLimCredito.Valor
        dr("DIAS_CREDITO") = txtDiasCredito.Valor
        dr("OBSERVACIONES") = txtObservaciones.Text
        dr("CLASIFICACION") = cboClasificacion.Text
        dr("CC") = txtCC.Texto
        dr("DESCTO_CONTADO") = txtDesctoContado.Valor
        dr("DESCTO_CREDITO") = txtDesctoCredito.Valor
        dr("DIA_COBRO") = txtDiaCobro.Texto
        dr("ZONA") = cboZona.Text
        ' Every save resets SINCRONIZADO to False. The row counts as unsent until
        ' SincronizaCliente sets it to 1.
        dr("SINCRONIZADO") = False
        dr("PRECIO") = cboPrecios.SelectedIndex

        ' This maps the status index back to the letter that CargarValores reads: 0 is A, 1 is S,
        ' 2 is C.
        If cboStatus.SelectedIndex = 0 Then
            dr("STATUS") = "A"
        ElseIf cboStatus.SelectedIndex = 1 Then
            dr("STATUS") = "S"
        ElseIf cboStatus.SelectedIndex = 2 Then
            dr("STATUS") = "C"

        End If


        If VariosDescuentos = True Then
            dr("DESCTO2") = txtDescto2.Valor
            dr("DESCTO3") = txtDescto3.Valor
        End If
        dt.Rows.Add(dr)

        Cnt = New clsConexiones.clsConexiones
        Cnn = New SqlClient.SqlConnection
        ' If the connection cannot be opened, the save ends without a message.
        If Cnt.Conexion(Cnn) = False Then Exit Sub


        If Editar = False Then
            Registros = Cnt.Grabar("CLIENTES", dt, Cnn)
        Else
            ' The update locates the row by column CLAVE using the value in txtClave.
            Registros = Cnt.Modificar(dt, "CLIENTES", "CLAVE", txtClave.Texto, Cnn, True, False)
        End If

        Cnn.Close()

        ' A count above zero is treated as success. After an insert, the key and save buttons are
        ' disabled so the same key is not inserted twice. btnNuevo is enabled only if access code
        ' 1101 is granted.
        If Registros > 0 Then

            If Editar = False Then
                Mensaje.Mensaje("Cliente registrado con éxito", "", True, False, True)

                txtClave.Enabled = False
                btnAceptar.Enabled = False

                If Acceso.Acceso(1101, False, "") = True Then btnNuevo.Enabled = True
            Else
                Mensaje.Mensaje("Cliente  editado con éxito", "", True, False, True)
                Me.CancelButton = btnCerrar
                ' After an edit the form closes when the navigation toolbar is hidden. Otherwise
                ' it stays open with saving disabled.
                If toolBarMove.Visible = False Then Close()
                btnNuevo.Enabled = True
                btnAceptar.Enabled = False
            End If

            If gloCLOUDClientes = True And gloCLOUDCambioCliente = True Then
                ' The MOSTR key is never offered for sending.
                If txtClave.Texto = "MOSTR" Then
                    Exit Sub
                End If
                If Mensaje.Mensaje("¿Deseas Enviar/Actualizar los datos del cliente en la nube?", txtNombre.Texto, True, True, True) = True Then
                    SincronizaCliente()
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Reads the saved row back from CLIENTES and passes it to RegistraCliente as a table named
    ''' CLIENTES. Each returned row whose MENSAJE is "1" or "2" has its CLAVE marked SINCRONIZADO=1,
    ''' and a success message is shown for it.
    ''' </summary>
    Private Sub SincronizaCliente()
        Dim Cnt As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim dtClientes As DataTable
        Dim Sql As String
        Dim ds As DataSet

        If Cnt.Conexion(Cnn) = False Then
            Exit Sub
        End If


        Sql = "SELECT  CLAVE, NOMBRE, RFC, CALLE, COLONIA, CP, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, TELEFONO1, " & _
            " CREDITO, VENDEDOR, LIM_CREDITO, DIAS_CREDITO, ZONA, DIA_COBRO, PRECIO, STATUS, DESCTO_CONTADO, DESCTO_CREDITO  FROM dbo.CLIENTES WHERE CLAVE ='" & Replace(txtClave.Texto, "'", "''") & "'"

        dtClientes = New DataTable
        dtClientes = Cnt.LeerSQL(Sql, Cnn)

        dtClientes.TableName = "CLIENTES"

        Dim dr As DataRow
        Dim Dt As DataTable

        Me.Cursor = Cursors.WaitCursor

        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BETY", False) = True Then
            Dim SncCliente As New clsSyncRenreRo.clsSyncRenreRo
            ds = SncCliente.RegistraCliente(dtClientes)
        Else
            Dim SncCliente As New clsSyncRenreRo.clsSyncRenreRo
            ds = SncCliente.RegistraCliente(dtClientes)

        End If




        ' The result is expected to hold at least one table with MENSAJE and CLAVE columns.
        Dt = ds.Tables(0)

        For Each dr In Dt.Rows
            If dr("MENSAJE") = "1" Or dr("MENSAJE") = "2" Then
                Cnt.EjecutaSQL("Update CLIENTES set SINCRONIZADO=1 WHERE CLAVE='" & Replace(dr("CLAVE").ToString(), "'", "''") & "'", Cnn)
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Cliente Agregado/Actualizado con éxito.", "", True, False, True)
            End If
        Next

        Cnn.Close()

        ds = Nothing


        ' The cursor is reset here as well, because it is only reset inside the loop when a row
        ' matches.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Refills the classification list either from table CC or from the distinct CLASIFICACION
    ''' values in CLIENTES, depending on the FRESNOS flag. The previous text is kept and handed to
    ''' BuscaEnCombo after the refill.
    ''' </summary>
    Private Sub btnRefreshClasif_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshClasif.Click
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cnt As New clsConexiones.clsConexiones
        Dim Cmd As SqlCommand
        Dim sqlQuery As String
        Dim Rdr As SqlDataReader
        Dim Fresnos As Boolean
        Dim MyActual As String

        If Cnt.Conexion(Cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        ' Only the helper object is released here. The connection stays open for the reader below.
        Cnt = Nothing

        Fresnos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FRESNOS", False)

        If Fresnos = True Then
            sqlQuery = "SELECT CC FROM CC ORDER BY CC"
        Else
            sqlQuery = "SELECT DISTINCT(CLASIFICACION) FROM CLIENTES ORDER BY CLASIFICACION"
        End If

        Cmd = New SqlCommand(sqlQuery, Cnn)
        Rdr = Cmd.ExecuteReader()

        MyActual = cboClasificacion.Text

        cboClasificacion.Items.Clear()
        While Rdr.Read
            ' Null values are skipped. Whenever any item is added, index 0 is selected until
            ' BuscaEnCombo runs.
            If IsDBNull(Rdr(0)) = False Then
                cboClasificacion.Items.Add(Rdr(0))
                cboClasificacion.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboClasificacion, MyActual)

        Rdr.Close()
        Cnn.Close()
        Cnn = Nothing
    End Sub
End Class
