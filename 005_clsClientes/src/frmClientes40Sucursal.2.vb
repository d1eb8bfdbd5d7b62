' Sets up and fills the customer card chosen by clsClientes when Conf.ini [DATOS] has CFDI40 and
' FACTURARA on. The Load handler first decides which tabs, discount fields and buttons show, from
' Conf.ini flags, gloAfectarCxC and Acceso checks. It then calls CargarValores, which in edit mode
' reads the Clientes row for Clave and chains to DatosCredito, CuentasBancarias and Puntos.
' clsClientes sets Editar, Clave and Tool before ShowDialog and reads Ok and Clave afterwards, so
' Load relies on those fields already being set.
Imports System.Data.SqlClient
Imports ClassLibrary1

Partial Public Class frmClientes40Sucursal
    Inherits System.Windows.Forms.Form

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pressing Enter moves focus to the next control as Tab would. Handled stops the Enter key
    ''' from also reaching the focused control.
    ''' </summary>
    Private Sub frmClientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The order matters: VariosDescuentos and the cboPrecios items must be set before
    ''' CargarValores reads DESCTO2/DESCTO3 and selects a price index.
    ''' </summary>
    Private Sub frmClientes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Acumula As Boolean
        Dim Etiquetas As Boolean
        Dim CFDI33 As Boolean
        Dim Result As Boolean
        Dim Siguente As Boolean

        CreditoPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)

        ' Combined with the Acceso 1103 block below, tabPOS ends up visible only when
        ' gloAfectarCxC and CREDITOPOS are both on. tabEdoCta ends up visible only when the 1103
        ' check passes and CREDITOPOS is off.
        If gloAfectarCxC = True Then
            If CreditoPOS = True Then
                tabControl.HideTabPage(tabEdoCta)
                tabControl.ShowTabPage(tabPOS)
            Else
                tabControl.HideTabPage(tabPOS)
                tabControl.HideTabPage(tabEdoCta)
            End If
        Else
            tabControl.HideTabPage(tabPOS)
            tabControl.HideTabPage(tabEdoCta)
        End If

        Etiquetas = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ETIQUETAS", False)
        Me.btnEtiquetas.Visible = Etiquetas

        tabControl.HideTabPage(tabContactos)

        ' The & operator binds more loosely than -, so the year is reduced by one before it is
        ' joined. For year Y, the start date is 01/01/(Y-1).
        txtFechaI.Fecha = "01/01/" & Year(Date.Now) - 1
        txtFechaF.Fecha = DameFecha()
        VariosDescuentos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESC", False)

        Me.txtDescto2.Visible = VariosDescuentos
        Me.txtDescto3.Visible = VariosDescuentos

        Acumula = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)
        If Acumula = False Then tabControl.HideTabPage(Me.tabPuntos)

        ' Tool comes from clsClientes, and the move bar stays visible only when the caller asks
        ' for it.
        If Tool = False Then Me.toolBarMove.Visible = False

        ' A failed 1103 check hides tabEdoCta even if it was shown above. A passing check reopens
        ' tabEdoCta unless CREDITOPOS is on.
        If Acceso.Acceso(1103, False, "") = False Then
            tabControl.HideTabPage(Me.tabComerciales)
            tabControl.HideTabPage(Me.tabEdoCta)
        Else
            tabControl.ShowTabPage(Me.tabComerciales)
            If CreditoPOS = False Then tabControl.ShowTabPage(Me.tabEdoCta)
        End If

        CFDI33 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False)
        If CFDI33 = False Then Me.tabControl.HideTabPage(Me.tabCuentas)

        If Editar = True Then
            ' When editing, a failed 1104 check disables Aceptar, so the card can be viewed but
            ' not accepted.
            If Acceso.Acceso(1104, False, "") = False Then Me.btnAceptar.Enabled = False
        End If

        ' Starting at False means that closing the card any other way reports Ok = False to
        ' clsClientes.
        Ok = False

        ' The credit panel shows when either gloAfectarCxC or CREDITOPOS is on.
        Me.panelCredito.Visible = gloAfectarCxC
        If CreditoPOS = True Then panelCredito.Visible = True

        ' One 1109 check enables or disables all price and discount controls together.
        Result = Acceso.Acceso(1109, False, "")
        lblPrecioVta.Enabled = Result
        lblDescuentos.Enabled = Result
        cboPrecios.Enabled = Result
        txtDesctoContado.Enabled = Result
        txtDescto2.Enabled = Result
        txtDescto3.Enabled = Result

        txtFechaIni.Fecha = "01/01/" & Year(Date.Now)
        txtFechaFin.Fecha = Date.Now

        ' Index 0 is "Del documento" and indexes 1 to 8 are Precio1 to Precio8. CargarValores
        ' later sets SelectedIndex straight from the stored PRECIO value, so PRECIO 3 selects
        ' "Precio3".
        cboPrecios.Items.Add("Del documento")
        cboPrecios.Items.Add("Precio1")
        cboPrecios.Items.Add("Precio2")
        cboPrecios.Items.Add("Precio3")
        cboPrecios.Items.Add("Precio4")
        cboPrecios.Items.Add("Precio5")
        cboPrecios.Items.Add("Precio6")
        cboPrecios.Items.Add("Precio7")
        cboPrecios.Items.Add("Precio8")

        cboPrecios.SelectedIndex = 0
        cboTipoMov.SelectedIndex = 0

        cboStatus.SelectedIndex = 0

        ' In edit mode, Esc closes the card through btnCerrar. For a new customer with
        ' CLIENTESIGUIENTE on, NuevoCodigo runs before any values are loaded.
        If Editar = True Then
            CancelButton = btnCerrar
            btnHelp.Visible = False
        Else
            Siguente = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CLIENTESIGUIENTE", False)
            If Siguente = True Then NuevoCodigo()
        End If

        CargarValores()

        ' The date range and movement type are set again after CargarValores, so the refresh below
        ' always starts from 01/01 of the current year through today.
        txtFechaIni.Fecha = "01/01/" & Year(Date.Now)
        txtFechaFin.Fecha = Date.Now
        cboTipoMov.SelectedIndex = 0

        ' PerformClick runs the btnRefreshCxC Click handler with the range just set.
        btnRefreshCxC.PerformClick()

    End Sub

    ''' <summary>
    ''' If no connection is made, the method returns before the regime list is filled, so cboRegimen
    ''' stays empty.
    ''' </summary>
    Private Sub CargarValores()
        Dim cnn As New clsConexiones.clsConexiones, con As New System.Data.SqlClient.SqlConnection
        Dim Tabla As New DataTable, Row As DataRow
        Dim Sincroniza As Boolean

        Dim gloClave As String

        If cnn.Conexion(con) = False Then Return

        Tabla.Columns.Add("CLAVE")
        Tabla.Columns.Add("DESCRIPCION")

        Row = Tabla.NewRow
        Row("CLAVE") = "601"
        Row("DESCRIPCION") = "General de Ley Personas Morales"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "603"
        Row("DESCRIPCION") = "Personas Morales con Fines no Lucrativos"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "605"
        Row("DESCRIPCION") = "Sueldos y Salarios e Ingresos Asimilados a Salarios"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "606"
        Row("DESCRIPCION") = "Arrendamiento"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "607"
        Row("DESCRIPCION") = "Régimen de Enajenación o Adquisición de Bienes"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "608"
        Row("DESCRIPCION") = "Demás ingresos"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "610"
        Row("DESCRIPCION") = "Residentes en el Extranjero sin Establecimiento Permanente en México"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "611"
        Row("DESCRIPCION") = "Ingresos por Dividendos (socios y accionistas)"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "612"
        Row("DESCRIPCION") = "Personas Físicas con Actividades Empresariales y Profesionales"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "614"
        Row("DESCRIPCION") = "Ingresos por intereses"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "615"
        Row("DESCRIPCION") = "Régimen de los ingresos por obtención de premios"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "616"
        Row("DESCRIPCION") = "Sin obligaciones fiscales"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "620"
        Row("DESCRIPCION") = "Sociedades Cooperativas de Producción que optan por diferir sus ingresos"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "621"
        Row("DESCRIPCION") = "Incorporación Fiscal"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "622"
        Row("DESCRIPCION") = "Actividades Agrícolas, Ganaderas, Silvícolas y Pesqueras"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "623"
        Row("DESCRIPCION") = "Opcional para Grupos de Sociedades"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "624"
        Row("DESCRIPCION") = "Coordinados"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "625"
        Row("DESCRIPCION") = "Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas"
        Tabla.Rows.Add(Row)

        Row = Tabla.NewRow
        Row("CLAVE") = "626"
        Row("DESCRIPCION") = "Régimen Simplificado de Confianza"
        Tabla.Rows.Add(Row)

        ' Each item reads "[code] description", for example "[626] Régimen Simplificado de
        ' Confianza". BuscaEnComboRegimen depends on this layout.
        For Each Row In Tabla.Rows
            cboRegimen.Items.Add("[" & Row("CLAVE") & "] " & Row("DESCRIPCION"))
        Next

        ' Editing loads the single row keyed by Clave, the key clsClientes passed in. A new
        ' customer only gets an empty name.
        If Editar = True Then
            Dim ProcedureClientes As New clsProcedures.clsProcedures
            Tabla = cnn.Leer("Clientes", "Clave", Clave, con, "", "", "", "", "")
            con.Close()

            If Tabla.Rows.Count > 0 Then
                Row = Tabla.Rows(0)

                txtClave.Texto = Row("CLAVE")
                txtClave.Enabled = False
                txtNombre.Texto = Row("NOMBRE")

                If Row("FACTURARA") Is DBNull.Value = False Then
                    txtFacturarA.Texto = Row("FACTURARA")
                End If

                chkCredito.Checked = Row("CREDITO")
                txtRFC.Texto = Row("RFC")
                txtCalle.Texto = Row("CALLE")

                ' The stored colonia becomes the only item in the combo and is selected.
                cboColonia.Items.Add(Row("COLONIA"))
                cboColonia.SelectedIndex = 0

                txtCP.Texto = Row("CP")
                txtNoExt.Texto = Row("NO_EXT")
                txtNoInt.Texto = Row("NO_INT")
                txtLocalidad.Texto = Row("LOCALIDAD")
                txtMunicipio.Texto = Row("MUNICIPIO")
                txtEstado.Texto = Row("ESTADO")
                txtPais.Texto = Row("PAIS")
                txtReferencia.Texto = Row("Referencia")
                txtEmail.Texto = LCase(Row("EMAIL"))
                txtTelefono1.Texto = Row("TELEFONO1")

                If Row("TELEFONO2") Is DBNull.Value = False Then txtTelefono2.Texto = Row("TELEFONO2")
                If Row("TELEFONO3") Is DBNull.Value = False Then txtTelefono3.Texto = Row("TELEFONO3")

                txtVendedor.Texto = Row("VENDEDOR")
                txtLimCredito.Valor = Row("LIM_CREDITO")
                txtDiasCredito.Valor = Row("DIAS_CREDITO")

                If Row("OBSERVACIONES") Is DBNull.Value = False Then txtObservaciones.Text = Row("OBSERVACIONES")
                If Row("CLASIFICACION") Is DBNull.Value = False Then cboClasificacion.Text = Row("CLASIFICACION")

                txtSaldo.Valor = Row("SALDO")
                ' A null VTAS_ACUMULADAS shows as 0, and a null FECHA_ULT_VTA leaves the date
                ' field empty.
                If Row("VTAS_ACUMULADAS") Is DBNull.Value = False Then
                    txtVtasAcumuladas.Valor = Row("VTAS_ACUMULADAS")
                Else
                    txtVtasAcumuladas.Valor = 0
                End If
                If Row("CC") Is DBNull.Value = False Then txtCC.Texto = Row("CC")

                txtDiaCobro.Texto = Row("DIA_COBRO")
                cboZona.Text = Row("ZONA")
                txtDesctoContado.Valor = Row("DESCTO_CONTADO")
                txtDesctoCredito.Valor = Row("DESCTO_CREDITO")

                If Row("FECHA_ULT_VTA") Is DBNull.Value = False Then
                    txtUltVta.Fecha = Row("FECHA_ULT_VTA")
                Else
                    txtUltVta.Texto = ""
                End If

                cboPrecios.SelectedIndex = Row("PRECIO")
                ' "S" maps to index 1 and "C" to index 2. Any other status keeps index 0, set
                ' during Load.
                If Row("STATUS") = "S" Then
                    cboStatus.SelectedIndex = 1
                ElseIf Row("STATUS") = "C" Then
                    cboStatus.SelectedIndex = 2
                End If

                ' DESCTO2 and DESCTO3 are read only when VARIOSDESC is on, matching the visibility
                ' of those fields.
                If VariosDescuentos = True Then
                    txtDescto2.Valor = Row("DESCTO2")
                    txtDescto3.Valor = Row("DESCTO3")
                End If

                gloClave = ""
                If Row("Regimen") Is DBNull.Value = False Then gloClave = Row("Regimen")
                If Len(gloClave) > 0 Then BuscaEnComboRegimen(cboRegimen, Row("REGIMEN"))

                ' These calls come after txtRFC and txtClave are filled, because CuentasBancarias
                ' filters by txtRFC and Puntos by txtClave.
                DatosCredito()
                CuentasBancarias()

                Sincroniza = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)
                If Sincroniza = True Then Puntos()
            End If
        Else
            con.Close()
            txtNombre.Texto = ""
        End If
    End Sub

    ''' <summary>
    ''' Mid(item, 2, 3) takes the three characters after "[". "[626] ..." yields "626", which
    ''' matches index 18 of the 19 regime items. With no match, the selection is left unchanged.
    ''' </summary>
    Private Sub BuscaEnComboRegimen(ByVal objCombo As System.Windows.Forms.ComboBox, ByVal Buscar As String)
        Dim I As Integer, K As Integer
        Dim Clave As String

        K = objCombo.Items.Count - 1

        For I = 0 To K
            Clave = Mid(objCombo.Items.Item(I), 2, 3)

            If Buscar = Clave Then
                objCombo.SelectedIndex = I
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' ACUMULA is checked again here, so the method does nothing when points are off, whoever calls
    ''' it.
    ''' </summary>
    Private Sub Puntos()
        Dim Sincroniza As Boolean

        Sincroniza = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)
        If Sincroniza = False Then Return

        Dim cnn As New clsConexiones.clsConexiones, Cmm As New SqlClient.SqlConnection, Tabla As DataTable


        cnn.Conexion(Cmm)

        ' Replace doubles each single quote so the key stays inside the SQL literal; O'NEIL
        ' becomes O''NEIL. This grid lists the customer's sales that earned points.
        Tabla = cnn.LeerSQL("SELECT FECHA, FOLIO, TOTAL, PUNTOS FROM CABEZAS WHERE  CLIENTE='" & Replace(txtClave.Texto, "'", "''") & "' AND PUNTOS>0", Cmm)
        Me.gridPuntos.DataSource = Tabla
        Me.gridPuntos.Refresh()

        Tabla = cnn.LeerSQL("SELECT PUNTOS FROM CLIENTES WHERE CLAVE='" & Replace(txtClave.Texto, "'", "''") & "'", Cmm)
        ' Tabla.Rows(0)(0) needs the client row to exist. The format shows 1234.5 as "1,234.50".
        Me.lblPuntos.Text = "Saldo en puntos: " & Format(Tabla.Rows(0)(0), "#,##0.00")

        ' This lists points spent as payments: INGRESOS_EGRESOS rows with concept PUNTOS, joined
        ' to their sale by IDVENTA and ordered by sale ID.
        Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.INGRESOS_EGRESOS.IMPORTE " & _
                            " FROM dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA " & _
                            " WHERE dbo.INGRESOS_EGRESOS.CONCEPTO = N'PUNTOS' AND dbo.CABEZAS.CLIENTE='" & Replace(txtClave.Texto, "'", "''") & "' ORDER BY dbo.CABEZAS.ID", Cmm)

        Me.gridAplicados.DataSource = Tabla
        Me.gridAplicados.Refresh()

        Cmm.Close()
    End Sub

    Private Sub CuentasBancarias()
        Dim cnn As New clsConexiones.clsConexiones, Cmm As New SqlClient.SqlConnection, Tabla As DataTable
        Dim Sql As String

        cnn.Conexion(Cmm)

        ' Accounts are matched by the RFC shown in txtRFC, not by the customer key.
        Sql = "SELECT ID, RFCBANCO, NOMBREBANCO, CUENTA FROM CUENTAS WHERE RFC='" & Replace(Me.txtRFC.Texto, "'", "''") & "'"

        Tabla = cnn.LeerSQL(Sql, Cmm)
        Cmm.Close()

        gridCuentas.DataSource = Tabla
        gridCuentas.Refresh()

        ' The ID column is bound but hidden.
        gridCuentas.Columns("ID").Visible = False

    End Sub

    Private Sub DatosCredito()
        Dim Total As Double = 0
        Dim I As Integer

        ' Any failure in this block, such as no connection or a missing column, is reported to the
        ' user and the method returns without setting the total.
        Try
            Dim cnn As New clsConexiones.clsConexiones, con As New System.Data.SqlClient.SqlConnection
            Dim Tabla As DataTable

            cnn.Conexion(con)

            ' Only credit sales (FORMA_PAGO 'CRED') with PAGO below TOTAL are listed, and SALDO is
            ' their unpaid part. A sale of 500 with 350 paid shows SALDO 150. The filter uses the
            ' Clave field, not txtClave.
            Tabla = cnn.LeerSQL("SELECT ID,  FECHA, FOLIO, CAJA, TOTAL, TOTAL - PAGO AS [SALDO] FROM CABEZAS WHERE CLIENTE='" & Replace(Clave, "'", "''") & "' AND FORMA_PAGO='CRED' AND PAGO<TOTAL ORDER BY ID", con)
            Grid.DataSource = Tabla
            Grid.Refresh()

            con.Close()

            With Grid
                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' The date shows as day/abbreviated month/two-digit year. FOLIO is shrunk to half
                ' its width and CAJA to 30%, so a FOLIO width of 100 becomes 50.
                .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                .Columns("FOLIO").Width = CInt(Grid.Columns("FOLIO").Width * 0.5)
                .Columns("CAJA").Width = CInt(Grid.Columns("CAJA").Width * 0.3)

                .Columns("ID").Visible = False
            End With


            ' Total adds up the SALDO column of the grid rows. Saldos of 150 and 49.5 give 199.5.
            For I = 0 To Grid.Rows.Count - 1
                Total = Total + Val(Grid.Item(Grid.Columns("SALDO").Index, I).Value)
            Next

            con.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return
        End Try


        ' This is set only when the block above completed, so the field shows the computed
        ' total.
        txtSaldoTotal.Valor = Total
    End Sub

End Class
