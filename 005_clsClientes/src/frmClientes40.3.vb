' Sets up and fills a customer form, in create or edit mode. On load it reads switches from
' Conf.ini and permission checks to decide which tabs, panels and price controls are shown or
' enabled, and fills the fixed combo lists. It then calls CargarValores, which builds the
' tax-regime list and, when Editar is set, reads the customer row into the controls. CargarValores
' then calls DatosCredito, CuentasBancarias and Puntos, and each of them opens its own connection
' through clsConexiones. Call order matters: combos must hold their items before CargarValores
' sets their indexes, and two helpers read the key and RFC from text boxes that CargarValores has
' just filled.
Imports ClassLibrary1
Imports clsProcedures
Imports clsConexiones
Imports System.Data.SqlClient

Imports System.IO.StringWriter


Partial Public Class frmClientes40
    Inherits System.Windows.Forms.Form

    Private Sub frmClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NoCuentas As Boolean
        Dim ClientesSiguiente As Boolean
        Dim Etiquetas As Boolean
        Dim CFDI33 As Boolean
        ' CreditoPOS is shared with the tab logic below and with the credit panel. Its value comes
        ' from CREDITOPOS in section DATOS of Conf.ini, with False as the last argument.
        CreditoPOS = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CREDITOPOS", False))
        'Si no afecta cxc entonces se ocultan tabs
        If gloAfectarCxC Then
            ' Tab choice depends on both flags. When accounts receivable apply and CreditoPOS is
            ' set, the POS tab replaces the statement tab. In every other case both are hidden,
            ' but the permission block further down can show the statement tab again.
            If CreditoPOS Then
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

        Etiquetas = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ETIQUETAS", False))
        btnEtiquetas.Visible = Etiquetas

        tabControl.HideTabPage(tabContactos)

        ' The first pair of date boxes starts on January 1 of the previous year and ends on the
        ' date DameFecha returns.
        txtFechaI.Fecha = CDate("01/01/" & Year(Date.Now) - 1)
        txtFechaF.Fecha = DameFecha()

        VariosDescuentos = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "VARIOSDESC", False))
        txtDescto2.Visible = VariosDescuentos
        txtDescto3.Visible = VariosDescuentos

        ' NoCuentas holds the ACUMULA setting. When it is off the points tab is hidden, and
        ' CargarValores and Puntos read the same key again before loading points.
        NoCuentas = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ACUMULA", False))
        If NoCuentas = False Then
            tabControl.HideTabPage(tabPuntos)
        End If

        If Tool = False Then
            toolBarMove.Visible = False
        End If

        ' If check 1103 fails, the commercial and statement tabs are hidden. If it passes, the
        ' commercial tab is shown and the statement tab is shown only when CreditoPOS is off. This
        ' is the last step in Load that sets tabEdoCta.
        If Not Acceso.Acceso(1103, False, "") Then
            tabControl.HideTabPage(tabComerciales)
            tabControl.HideTabPage(tabEdoCta)
        Else
            tabControl.ShowTabPage(tabComerciales)
            If Not CreditoPOS Then
                tabControl.ShowTabPage(tabEdoCta)
            End If

        End If

        CFDI33 = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CFDI33", False))
        If CFDI33 = False Then
            tabControl.HideTabPage(tabCuentas)
        End If

        If Editar Then

            ' In edit mode a failed check 1104 disables Aceptar, so the loaded record can be
            ' viewed but not accepted.
            If Not Acceso.Acceso(1104, False, "") Then btnAceptar.Enabled = False
        End If

        Ok = False

        ' The credit panel is visible when accounts receivable apply or when CreditoPOS is set.
        panelCredito.Visible = gloAfectarCxC

        If CreditoPOS Then
            panelCredito.Visible = True
        End If

        ' A single result from check 1109 enables or disables the whole group of price and
        ' discount controls.
        Dim VerPrecio As Boolean = Acceso.Acceso(1109, False, "")
        lblPrecioVta.Enabled = VerPrecio
        lblDescuentos.Enabled = VerPrecio
        cboPrecios.Enabled = VerPrecio
        txtDesctoContado.Enabled = VerPrecio
        txtDescto2.Enabled = VerPrecio
        txtDescto3.Enabled = VerPrecio

        txtFechaIni.Fecha = CDate("01/01/" & Year(Now))
        txtFechaFin.Fecha = DateTime.Now
        ' The item order fixes the index meaning: 0 is "Del documento" and 1 to 8 are Precio1 to
        ' Precio8. CargarValores writes the stored PRECIO column straight into SelectedIndex, so
        ' PRECIO must be between 0 and 8. A value outside that range makes SelectedIndex throw.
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
        ' Index 0 is the default status. CargarValores only moves it for stored STATUS values "S"
        ' or "C".
        cboStatus.SelectedIndex = 0

        If Editar Then
            ' In edit mode, Esc triggers btnCerrar.
            CancelButton = btnCerrar
            btnHelp.Visible = False
        Else
            ' When creating a customer, NuevoCodigo runs only if CLIENTESIGUIENTE is set.
            ClientesSiguiente = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CLIENTESIGUIENTE", False))
            If ClientesSiguiente Then
                NuevoCodigo()
            End If
        End If
        ' This call must come after the combos are filled, because CargarValores sets indexes on
        ' cboPrecios and cboStatus.
        CargarValores()

        ' The date range and movement type are set again after CargarValores, so they hold these
        ' values no matter what loading did.
        txtFechaIni.Fecha = CDate("01/01/" & Year(Now))
        txtFechaFin.Fecha = DateTime.Now
        cboTipoMov.SelectedIndex = 0

        ' PerformClick raises the Click event of btnRefreshCxC, so its handler runs as the last
        ' step of loading.
        btnRefreshCxC.PerformClick()


    End Sub
    Private Sub CargarValores()
        Dim Conx As New clsConexiones.clsConexiones
        Dim Cone As New SqlConnection
        Dim Dt As New DataTable
        Dim Dr As DataRow


        ' If no connection can be opened, the method returns before the regime combo is filled,
        ' and the form stays blank.
        If Conx.Conexion(Cone) = False Then
            Exit Sub
        End If
        ' This in-memory table only carries the regime codes and descriptions into the combo. Its
        ' text layout is what BuscaEnComboRegimen relies on.
        Dt.Columns.Add("CLAVE")
        Dt.Columns.Add("DESCRIPCION")

        Dr = Dt.NewRow
        Dr("CLAVE") = "601"
        Dr("DESCRIPCION") = "General de Ley Personas Morales"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "603"
        Dr("DESCRIPCION") = "Personas Morales con Fines no Lucrativos"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "605"
        Dr("DESCRIPCION") = "Sueldos y Salarios e Ingresos Asimilados a Salarios"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "606"
        Dr("DESCRIPCION") = "Arrendamiento"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "607"
        Dr("DESCRIPCION") = "Régimen de Enajenación o Adquisición de Bienes"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "608"
        Dr("DESCRIPCION") = "Demás ingresos"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "610"
        Dr("DESCRIPCION") = "Residentes en el Extranjero sin Establecimiento Permanente en México"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "611"
        Dr("DESCRIPCION") = "Ingresos por Dividendos (socios y accionistas)"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "612"
        Dr("DESCRIPCION") = "Personas Físicas con Actividades Empresariales y Profesionales"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "614"
        Dr("DESCRIPCION") = "Ingresos por intereses"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "615"
        Dr("DESCRIPCION") = "Régimen de los ingresos por obtención de premios"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "616"
        Dr("DESCRIPCION") = "Sin obligaciones fiscales"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "620"
        Dr("DESCRIPCION") = "Sociedades Cooperativas de Producción que optan por diferir sus ingresos"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "621"
        Dr("DESCRIPCION") = "Incorporación Fiscal"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "622"
        Dr("DESCRIPCION") = "Actividades Agrícolas, Ganaderas, Silvícolas y Pesqueras"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "623"
        Dr("DESCRIPCION") = "Opcional para Grupos de Sociedades"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "624"
        Dr("DESCRIPCION") = "Coordinados"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "625"
        Dr("DESCRIPCION") = "Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas"
        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr("CLAVE") = "626"
        Dr("DESCRIPCION") = "Régimen Simplificado de Confianza"
        Dt.Rows.Add(Dr)

        For Each Dr In Dt.Rows
            ' Each item reads "[CLAVE] DESCRIPCION", for example "[601] General de Ley Personas
            ' Morales", so the three-digit code always sits at characters 2 to 4.
            cboRegimen.Items.Add("[" & Dr("CLAVE") & "] " & Dr("DESCRIPCION"))
        Next

        If Editar Then
            Dim Pro As New clsProcedures.clsProcedures

            ' The customer row is looked up by the Clave field. The connection is closed right
            ' after this read, and each helper called below opens its own.
            Dt = Conx.Leer("Clientes", "Clave", Clave, Cone, "", "", "", "", "")
            Cone.Close()

            If Dt.Rows.Count > 0 Then
                Dr = Dt.Rows(0)

                txtClave.Texto = Dr!CLAVE

                ' The key is locked in edit mode because Puntos later reads customer data by
                ' txtClave.Texto.
                txtClave.Enabled = False

                txtNombre.Texto = Dr!NOMBRE
                chkCredito.Checked = Dr!CREDITO
                txtRFC.Texto = Dr.Item("RFC")

                txtCalle.Texto = Dr!CALLE
                ' The colonia combo gets only the stored value, which is then selected.
                cboColonia.Items.Add(Dr!COLONIA)
                cboColonia.SelectedIndex = 0
                txtCP.Texto = Dr!CP
                txtNoExt.Texto = Dr!NO_EXT
                txtNoInt.Texto = Dr!NO_INT

                txtLocalidad.Texto = Dr!LOCALIDAD
                txtMunicipio.Texto = Dr!MUNICIPIO
                txtEstado.Texto = Dr!ESTADO
                txtPais.Texto = Dr!PAIS
                txtReferencia.Texto = Dr!Referencia
                txtEmail.Texto = LCase(Dr!EMAIL)
                txtTelefono1.Texto = Dr.Item("TELEFONO1")

                ' Only TELEFONO2, TELEFONO3, OBSERVACIONES, CLASIFICACION, VTAS_ACUMULADAS, CC,
                ' FECHA_ULT_VTA and REGIMEN are tested for DBNull. The other columns are assigned
                ' as read.
                If Dr!TELEFONO2 IsNot DBNull.Value Then
                    txtTelefono2.Texto = Dr.Item("TELEFONO2")
                End If


                If Dr!TELEFONO3 IsNot DBNull.Value Then
                    txtTelefono3.Texto = Dr.Item("TELEFONO3")
                End If

                txtVendedor.Texto = Dr.Item("VENDEDOR")
                txtLimCredito.Valor = Dr.Item("LIM_CREDITO")
                txtDiasCredito.Valor = Dr!DIAS_CREDITO
                If Dr("OBSERVACIONES") IsNot DBNull.Value Then
                    txtObservaciones.Text = Dr("OBSERVACIONES")
                End If

                If Dr!CLASIFICACION IsNot DBNull.Value Then
                    cboClasificacion.Text = Dr!CLASIFICACION
                End If
                txtSaldo.Valor = Dr.Item("SALDO")

                If Not Dr!VTAS_ACUMULADAS Is DBNull.Value Then
                    txtVtasAcumuladas.Valor = Dr.Item("VTAS_ACUMULADAS")
                Else
                    txtVtasAcumuladas.Valor = 0
                End If


                If Dr("CC") IsNot DBNull.Value Then
                    txtCC.Texto = Dr!CC
                End If
                txtDiaCobro.Texto = Dr!DIA_COBRO

                cboZona.Text = Dr!ZONA
                txtDesctoContado.Valor = Dr!DESCTO_CONTADO
                txtDesctoCredito.Valor = Dr!DESCTO_CREDITO
                If Dr!FECHA_ULT_VTA IsNot DBNull.Value Then
                    txtUltVta.Fecha = Dr!FECHA_ULT_VTA
                Else
                    txtUltVta.Texto = ""
                End If
                cboPrecios.SelectedIndex = Dr!PRECIO

                ' STATUS "S" maps to index 1 and "C" to index 2. Any other value leaves the index
                ' at 0, as set in Load.
                If Dr!STATUS = "S" Then
                    cboStatus.SelectedIndex = 1
                ElseIf Dr!STATUS = "C" Then
                    cboStatus.SelectedIndex = 2
                End If

                If VariosDescuentos Then
                    txtDescto2.Valor = Dr!DESCTO2
                    txtDescto3.Valor = Dr!DESCTO3
                End If

                Dim regimen As String = ""
                If Dr!Regimen IsNot DBNull.Value Then
                    regimen = Dr!Regimen
                End If

                ' An empty or null regime leaves the combo with no selection.
                If Len(regimen) > 0 Then
                    BuscaEnComboRegimen(cboRegimen, Dr.Item("REGIMEN"))
                End If

                ' These calls run after txtRFC and txtClave are filled, because CuentasBancarias
                ' and Puntos build their queries from those text boxes.
                DatosCredito()
                CuentasBancarias()

                Dim NoCuentas As Boolean
                NoCuentas = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ACUMULA", False))
                If NoCuentas Then
                    Puntos()
                End If

            End If
        Else
            ' In create mode the connection is only closed, and the name is cleared.
            Cone.Close()
            txtNombre.Texto = ""
        End If

    End Sub
    ''' <summary>
    ''' Finds the item whose characters 2 to 4 equal Buscar and selects the first such match. For
    ''' "[612] Personas Físicas..." Mid returns "612". If nothing matches, the current selection is
    ''' left as it is.
    ''' </summary>
    Private Sub BuscaEnComboRegimen(objCombo As ComboBox, Buscar As String)
        Dim iniPos As Integer = 0
        Dim finPos As Integer = objCombo.Items.Count - 1
        Dim pos As Integer
        Dim Pal As String

        For pos = iniPos To finPos
            Pal = Mid(objCombo.Items.Item(pos), 2, 3)

            If Buscar = Pal Then
                objCombo.SelectedIndex = pos
                Exit Sub
            End If
        Next

    End Sub
    Private Sub Puntos()
        Dim NoCuentas As Boolean
        NoCuentas = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ACUMULA", False))
        ' The ACUMULA switch is checked here as well, so the method does nothing when points are
        ' off, whoever calls it.
        If NoCuentas = False Then Exit Sub
        Dim Conx As New clsConexiones.clsConexiones
        Dim Cone As New SqlConnection
        Dim Dt As DataTable


        Conx.Conexion(Cone)
        ' Doubling single quotes keeps the key inside the SQL string literal. For example, O'Brien
        ' becomes O''Brien. The grid lists only the customer's sales that earned points.
        Dt = Conx.LeerSQL("SELECT FECHA, FOLIO, TOTAL, PUNTOS FROM CABEZAS WHERE  CLIENTE='" & Replace(txtClave.Texto, "'", "''") & "' AND PUNTOS>0", Cone)
        gridPuntos.DataSource = Dt
        gridPuntos.Refresh()

        Dt = Conx.LeerSQL("SELECT PUNTOS FROM CLIENTES WHERE CLAVE='" & Replace(txtClave.Texto, "'", "''") & "'", Cone)
        ' This expects exactly one CLIENTES row for the key. No row makes Dt.Rows(0) throw.
        lblPuntos.Text = "Saldo en puntos: " & Format(Dt.Rows(0)(0), "#,##0.00")

        ' This lists the INGRESOS_EGRESOS entries with concept PUNTOS that are linked to this
        ' customer's sales, ordered by sale ID.
        Dt = Conx.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.INGRESOS_EGRESOS.IMPORTE " & _
                          " FROM dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA " & _
                           " WHERE dbo.CABEZAS.CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND dbo.INGRESOS_EGRESOS.CONCEPTO = N'PUNTOS' ORDER BY dbo.CABEZAS.ID", Cone)
        gridAplicados.DataSource = Dt
        gridAplicados.Refresh()

        Cone.Close()
    End Sub

    Private Sub CuentasBancarias()
        Dim Conx As New clsConexiones.clsConexiones
        Dim Cone As New SqlConnection
        Dim Dt As DataTable

        Conx.Conexion(Cone)
        ' Bank accounts are matched by RFC, not by customer key, so they follow whatever RFC is
        ' currently in the text box.
        Dt = Conx.LeerSQL("SELECT ID, RFCBANCO, NOMBREBANCO, CUENTA FROM CUENTAS WHERE RFC='" & Replace(txtRFC.Texto, "'", "''") & "'", Cone)
        Cone.Close()
        gridCuentas.DataSource = Dt
        gridCuentas.Refresh()
        ' The ID column is loaded but hidden from the user.
        gridCuentas.Columns("ID").Visible = False

    End Sub

    Private Sub DatosCredito()
        Dim Conx As clsConexiones.clsConexiones
        Dim Saldo As Double = 0
        Try
            Conx = New clsConexiones.clsConexiones
            Dim Cone As New SqlConnection
            Dim Dt As DataTable
            Dim Dr As DataRow
            Dim I As Int32

            Conx.Conexion(Cone)
            ' Only open credit sales are listed: FORMA_PAGO 'CRED' with PAGO below TOTAL. SALDO is
            ' computed per row, so TOTAL 1000 with PAGO 400 gives a SALDO of 600. The query
            ' filters on the Clave field, not on the text box.
            Dt = Conx.LeerSQL("SELECT ID,  FECHA, FOLIO, CAJA, TOTAL, TOTAL - PAGO AS [SALDO]" & _
                              " FROM CABEZAS WHERE CLIENTE='" & Replace(Clave, "'", "''") & "' AND FORMA_PAGO='CRED' AND PAGO<TOTAL ORDER BY ID", Cone)

            Grid.DataSource = Dt
            Grid.Refresh()
            Cone.Close()

            With Grid
                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                ' The widths are scaled from the grid's current widths. A FOLIO column 100 pixels
                ' wide becomes 50, and a CAJA column 100 pixels wide becomes 30.
                .Columns("FOLIO").Width = Grid.Columns("FOLIO").Width * 0.5
                .Columns("CAJA").Width = Grid.Columns("CAJA").Width * 0.3
                .Columns("ID").Visible = False

            End With


            ' Adds up the SALDO cells through Val. For example, rows with 600 and 250 give 850.
            For I = 0 To Grid.Rows.Count - 1
                Saldo = Saldo + Val(Grid.Item(Grid.Columns("SALDO").Index, I).Value)
            Next
            Cone.Close()
        Catch ex As Exception
            MsgBox("Error al cargar los datos de crédito: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The catch block reports any error, and the total shows whatever had been summed when it
        ' happened. That is 0 if the failure came before the loop.
        txtSaldoTotal.Valor = Saldo
    End Sub
End Class
