' Loads and edits one client record in a tabbed Windows form, reading feature switches from
' Conf.ini and access checks to decide which tabs, panels and controls appear. On load the form
' configures itself and then calls CargarValores, which fills the tax-regime list and, when Editar
' is set, reads the client row for Clave. CargarValores then calls DatosCredito, CuentasBancarias
' and Puntos, which fill the credit, bank account and points grids. Each of these helpers opens
' and closes its own connection, and their queries build literal SQL text from the client key or
' RFC.
Imports System.Data.SqlClient

Partial Public Class frmClientesGartevik
    Inherits System.Windows.Forms.Form

#Region "Controles"
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so the user moves field to field; setting Handled first keeps the Enter
    ''' character from reaching the focused control.
    ''' </summary>
    Private Sub frmClientes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmClientes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.txtFechaEvento.Fecha = DateTime.Now

        ' CreditoPOS is kept as a form field because both the tab logic below and the credit panel
        ' at the end of Load depend on it.
        CreditoPOS = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False))

        ' Here the POS tab shows only when CxC posting and CREDITOPOS are both on; the statement
        ' tab is hidden in all three branches, and only the access check further down can show it
        ' again.
        If modClientes.gloAfectarCxC = True Then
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

        Dim blnEtiquetas As Boolean = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ETIQUETAS", False))
        btnEtiquetas.Visible = blnEtiquetas

        tabControl.HideTabPage(tabContactos)

        ' The subtraction binds tighter than the concatenation, so in year N this parses "01/01/"
        ' followed by N-1, the first day of the previous year; day and month are both 01, so date
        ' order in the culture does not matter.
        txtFechaI.Fecha = CDate("01/01/" & Year(Now) - 1)
        txtFechaF.Fecha = DameFecha()

        ' VariosDescuentos is a field so CargarValores loads DESCTO2 and DESCTO3 only when these
        ' extra discount boxes are shown.
        VariosDescuentos = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESC", False))
        txtDescto2.Visible = VariosDescuentos
        txtDescto3.Visible = VariosDescuentos

        Dim Acumula As Boolean = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False))
        If Acumula = False Then tabControl.HideTabPage(tabPuntos)

        'Si es a traves de otra aplicacion que va cargar esto no lo dejamos modificar la posicion de la ventana
        If Tool = False Then toolBarMove.Visible = False


        ' Access check 1103 decides the commercial and statement tabs last: when granted with
        ' CREDITOPOS off, the statement tab is shown even if gloAfectarCxC is false.
        If modClientes.Acceso.Acceso(1103, False, "") = False Then
            tabControl.HideTabPage(tabComerciales)
            tabControl.HideTabPage(tabEdoCta)
        Else
            tabControl.ShowTabPage(tabComerciales)
            If CreditoPOS = False Then tabControl.ShowTabPage(tabEdoCta)
        End If

        Dim CFDI33 As Boolean
        CFDI33 = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False))

        If CFDI33 = False Then
            tabControl.HideTabPage(tabCuentas)
        End If

        ' When editing, access check 1104 leaves the form viewable but disables Aceptar.
        If Editar = True Then
            If modClientes.Acceso.Acceso(1104, False, "") = False Then
                btnAceptar.Enabled = False
            End If
        End If

        Ok = False
        ' The credit panel is visible when either CxC posting or POS credit is on.
        panelCredito.Visible = modClientes.gloAfectarCxC
        If CreditoPOS = True Then panelCredito.Visible = True

        Dim PrecioEnf As Boolean

        ' Access check 1109 only enables or disables the price and discount controls; they stay
        ' visible either way.
        PrecioEnf = modClientes.Acceso.Acceso(1109, False, "")

        lblPrecioVta.Enabled = PrecioEnf
        lblDescuentos.Enabled = PrecioEnf
        cboPrecios.Enabled = PrecioEnf
        txtDesctoContado.Enabled = PrecioEnf
        txtDescto2.Enabled = PrecioEnf
        txtDescto3.Enabled = PrecioEnf

        txtFechaIni.Fecha = CDate("01/01/" & Year(Now))
        txtFechaFin.Fecha = Now

        ' Item order matters: index 0 is "Del documento" and indexes 1 to 8 are Precio1 to
        ' Precio8, because CargarValores selects the stored PRECIO value directly as the index, so
        ' PRECIO 3 selects "Precio3".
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
        ' When editing, Escape closes the form through btnCerrar; for a new client the next code
        ' is requested only when CLIENTESIGUIENTE is on.
        If Editar = True Then
            CancelButton = btnCerrar
            btnHelp.Visible = False
        Else
            Dim NuevoClienteSiguiente As Boolean

            NuevoClienteSiguiente = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CLIENTESIGUIENTE", False))

            If NuevoClienteSiguiente = True Then
                NuevoCodigo()
            End If
        End If

        ' The date range and movement type are set again after CargarValores, just before the
        ' refresh click, so the CxC refresh runs from the first day of the current year to now.
        CargarValores()
        txtFechaIni.Fecha = CDate("01/01/" & Year(Now))
        txtFechaFin.Fecha = Now
        cboTipoMov.SelectedIndex = 0
        btnRefreshCxC.PerformClick()

    End Sub
#End Region

    ''' <summary>
    ''' If the connection cannot be opened, the method returns before filling the regime list, so
    ''' the combo stays empty and no client data is loaded.
    ''' </summary>
    Private Sub CargarValores()
        Dim tabla As New DataTable
        Dim fila As DataRow
        Dim Leer As New clsConexiones.clsConexiones
        Dim cnxLeer As New SqlConnection
        Dim strFila As String

        If Leer.Conexion(cnxLeer) = False Then
            Exit Sub
        End If

        ' The regime list is built in memory with a fixed set of keys and descriptions; the
        ' database is not read for it.
        tabla.Columns.Add("CLAVE")
        tabla.Columns.Add("DESCRIPCION")

        fila = tabla.NewRow
        fila.Item("CLAVE") = "601"
        fila.Item("DESCRIPCION") = "General de Ley Personas Morales"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "603"
        fila.Item("DESCRIPCION") = "Personas Morales con Fines no Lucrativos"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "605"
        fila.Item("DESCRIPCION") = "Sueldos y Salarios e Ingresos Asimilados a Salarios"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "606"
        fila.Item("DESCRIPCION") = "Arrendamiento"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "607"
        fila.Item("DESCRIPCION") = "Régimen de Enajenación o Adquisición de Bienes"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "608"
        fila.Item("DESCRIPCION") = "Demás ingresos"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "610"
        fila.Item("DESCRIPCION") = "Residentes en el Extranjero sin Establecimiento Permanente en México"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "611"
        fila.Item("DESCRIPCION") = "Ingresos por Dividendos (socios y accionistas)"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "612"
        fila.Item("DESCRIPCION") = "Personas Físicas con Actividades Empresariales y Profesionales"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "614"
        fila.Item("DESCRIPCION") = "Ingresos por intereses"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "615"
        fila.Item("DESCRIPCION") = "Régimen de los ingresos por obtención de premios"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "616"
        fila.Item("DESCRIPCION") = "Sin obligaciones fiscales"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "620"
        fila.Item("DESCRIPCION") = "Sociedades Cooperativas de Producción que optan por diferir sus ingresos"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "621"
        fila.Item("DESCRIPCION") = "Incorporación Fiscal"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "622"
        fila.Item("DESCRIPCION") = "Actividades Agrícolas, Ganaderas, Silvícolas y Pesqueras"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "623"
        fila.Item("DESCRIPCION") = "Opcional para Grupos de Sociedades"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "624"
        fila.Item("DESCRIPCION") = "Coordinados"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "625"
        fila.Item("DESCRIPCION") = "Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas"
        tabla.Rows.Add(fila)

        fila = tabla.NewRow
        fila.Item("CLAVE") = "626"
        fila.Item("DESCRIPCION") = "Régimen Simplificado de Confianza"
        tabla.Rows.Add(fila)


        For Each fila In tabla.Rows
            ' Each entry is formatted as "[key] description", for example "[601] General de Ley
            ' Personas Morales"; BuscaEnComboRegimen depends on the key sitting at positions 2 to
            ' 4.
            strFila = "[" & fila.Item("CLAVE") & "] " & fila.Item("DESCRIPCION")
            Me.cboRegimen.Items.Add(strFila)
        Next

        If Editar = True Then
            Dim pro As New clsProcedures.clsProcedures

            ' The connection is closed right after the client row is read; the helpers called
            ' later open their own.
            tabla = Leer.Leer("Clientes", "Clave", Clave, cnxLeer, "", "", "", "", "")

            cnxLeer.Close()

            If tabla.Rows.Count > 0 Then
                fila = tabla.Rows(0)

                txtClave.Texto = fila.Item("CLAVE")
                txtClave.Enabled = False

                txtNombre.Texto = fila.Item("NOMBRE")
                chkCredito.Checked = fila.Item("CREDITO")
                txtRFC.Texto = fila.Item("RFC")
                txtCalle.Texto = fila.Item("CALLE")

                ' The colony combo gets only the stored value as its single item, so index 0
                ' selects it.
                cboColonia.Items.Add(fila.Item("COLONIA"))
                cboColonia.SelectedIndex = 0


                txtCP.Texto = fila.Item("CP")

                txtNoExt.Texto = fila.Item("NO_EXT")
                txtNoInt.Texto = fila.Item("NO_INT")
                txtLocalidad.Texto = fila.Item("LOCALIDAD")
                txtMunicipio.Texto = fila.Item("MUNICIPIO")
                txtEstado.Texto = fila.Item("ESTADO")
                txtPais.Texto = fila.Item("PAIS")
                txtReferencia.Texto = fila.Item("Referencia")

                ' The e-mail is shown in lower case whatever case is stored.
                txtEmail.Texto = LCase(fila.Item("EMAIL"))
                txtTelefono1.Texto = fila.Item("TELEFONO1")
                ' Only some columns are checked for DBNull before assignment; the rest are
                ' assigned directly.
                If fila.Item("TELEFONO2") IsNot DBNull.Value Then txtTelefono2.Texto = fila.Item("TELEFONO2")
                If fila.Item("TELEFONO3") IsNot DBNull.Value Then txtTelefono3.Texto = fila.Item("TELEFONO3")

                txtFechaEvento.Fecha = fila.Item("FECHA_EVENTO")
                txtVendedor.Texto = fila.Item("VENDEDOR")
                txtLimCredito.Valor = fila.Item("LIM_CREDITO")
                txtDiasCredito.Valor = fila.Item("DIAS_CREDITO")

                If fila.Item("OBSERVACIONES") IsNot DBNull.Value Then txtObservaciones.Text = fila.Item("OBSERVACIONES")
                If fila.Item("CLASIFICACION") IsNot DBNull.Value Then cboClasificacion.Text = fila.Item("CLASIFICACION")

                txtSaldo.Valor = fila.Item("SALDO")

                If fila.Item("VTAS_ACUMULADAS") IsNot DBNull.Value Then
                    txtVtasAcumuladas.Valor = fila.Item("VTAS_ACUMULADAS")
                Else
                    txtVtasAcumuladas.Valor = 0
                End If

                If fila.Item("CC") IsNot DBNull.Value Then txtCC.Texto = fila.Item("CC")

                txtDiaCobro.Texto = fila.Item("DIA_COBRO")
                cboZona.Text = fila.Item("ZONA")

                txtDesctoContado.Valor = fila.Item("DESCTO_CONTADO")
                txtDesctoCredito.Valor = fila.Item("DESCTO_CREDITO")

                If fila.Item("FECHA_ULT_VTA") IsNot DBNull.Value Then
                    txtUltVta.Fecha = CDate(fila.Item("FECHA_ULT_VTA"))
                Else
                    txtUltVta.Texto = ""
                End If

                ' STATUS "S" selects item 1 and "C" selects item 2; any other value keeps item 0,
                ' which Load selected before this call.
                cboPrecios.SelectedIndex = fila.Item("PRECIO")
                If fila.Item("STATUS") = "S" Then
                    cboStatus.SelectedIndex = 1
                ElseIf fila.Item("STATUS") = "C" Then
                    cboStatus.SelectedIndex = 2
                End If

                If VariosDescuentos = True Then
                    txtDescto2.Valor = fila.Item("DESCTO2")
                    txtDescto3.Valor = fila.Item("DESCTO3")
                End If

                Dim Regimen As String = ""
                ' An empty or null REGIMEN leaves the regime combo with nothing selected.
                If fila.Item("Regimen") IsNot DBNull.Value Then Regimen = fila.Item("Regimen")

                If Len(Regimen) > 0 Then BuscaEnComboRegimen(cboRegimen, fila.Item("REGIMEN"))


                If fila.Item("IMAGEN") IsNot DBNull.Value Then
                    txtTxt1.Texto = fila.Item("IMAGEN")
                    ' The image file is Galeria\<IMAGEN>.png under the application path; when
                    ' IMAGEN is null or the file is missing, the placeholder image from imgNot is
                    ' shown.
                    Dim archivo As String = AppPath() & "\Galeria\" & txtTxt1.Texto & ".png"

                    If IO.File.Exists(archivo) = True Then
                        Img1.Image = Image.FromFile(archivo.Replace("\", IO.Path.DirectorySeparatorChar))

                    Else
                        Img1.Image = imgNot.Image
                    End If
                Else
                    Img1.Image = imgNot.Image
                End If

                ' These loaders run only after txtClave and txtRFC have been filled, because
                ' CuentasBancarias and Puntos read those text boxes.
                DatosCredito()
                CuentasBancarias()

                Dim Acumula As Boolean = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False))

                If Acumula = True Then Puntos()

            End If

        Else
            cnxLeer.Close()
            txtNombre.Texto = ""
        End If
    End Sub

    ''' <summary>
    ''' Matches a stored regime key against characters 2 to 4 of each item, so "[601] General…"
    ''' yields "601"; the first match is selected, and with no match the selection is left as it
    ''' was.
    ''' </summary>
    Private Sub BuscaEnComboRegimen(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim i As Integer
        Dim Nombre As String

        For i = 0 To objCombo.Items.Count - 1
            Nombre = Mid$(objCombo.Items(i), 2, 3)
            If Buscar = Nombre Then
                objCombo.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' ACUMULA is checked again here, so calling Puntos when it is off does nothing.
    ''' </summary>
    Private Sub Puntos()
        Dim Acumula As Boolean = CBool(modClientes.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False))

        If Acumula = False Then
            Exit Sub
        End If

        Dim Leer As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Leer.Conexion(Cnn)

        Dim Tabla As DataTable
        ' Doubling each single quote keeps the key inside the SQL literal, so a key like AB'C is
        ' sent as AB''C.
        Tabla = Leer.LeerSQL("SELECT FECHA, FOLIO, TOTAL, PUNTOS FROM CABEZAS WHERE  CLIENTE='" & Replace(txtClave.Texto, "'", "''") & "' AND PUNTOS>0", Cnn)
        gridPuntos.DataSource = Tabla
        gridPuntos.Refresh()

        ' The balance label reads the first cell of the first row, so the client row must exist; a
        ' value of 1234.5 shows as "1,234.50".
        Tabla = Leer.LeerSQL("SELECT PUNTOS FROM CLIENTES WHERE CLAVE='" & Replace(txtClave.Texto, "'", "''") & "'", Cnn)

        lblPuntos.Text = "Saldo en puntos: " + Format(Tabla(0)(0), "#,##0.00")

        ' Applied points come from income/expense rows with concept PUNTOS, joined to the sales
        ' headers through IDVENTA and filtered by client.
        Tabla = Leer.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.INGRESOS_EGRESOS.IMPORTE  FROM dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA  WHERE dbo.INGRESOS_EGRESOS.CONCEPTO = N'PUNTOS' AND dbo.CABEZAS.CLIENTE='" & Replace(txtClave.Texto, "'", "''") & "' ORDER BY dbo.CABEZAS.ID", Cnn)

        gridAplicados.DataSource = Tabla
        gridAplicados.Refresh()

        Cnn.Close()

    End Sub

    ''' <summary>
    ''' Bank accounts are matched by the RFC shown in the form, not by the client key; the ID column
    ''' is loaded but hidden.
    ''' </summary>
    Private Sub CuentasBancarias()
        Dim Leer As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        Dim Tabla As DataTable

        Leer.Conexion(cnx)
        Tabla = Leer.LeerSQL("SELECT ID, RFCBANCO, NOMBREBANCO, CUENTA FROM CUENTAS WHERE RFC='" & Replace(txtRFC.Texto, "'", "''") & "'", cnx)
        cnx.Close()

        gridCuentas.DataSource = Tabla
        gridCuentas.Refresh()
        gridCuentas.Columns("ID").Visible = False
    End Sub

    ''' <summary>
    ''' Lists this client's credit sales that still owe money and sums their balances into the total
    ''' box; this method uses the Clave field, while Puntos uses the txtClave box.
    ''' </summary>
    Private Sub DatosCredito()
        Dim saldo As Double = 0

        Try

            Dim Leer As New clsConexiones.clsConexiones
            Dim cnx As New SqlClient.SqlConnection
            Dim Tabla As DataTable

            Leer.Conexion(cnx)

            'Campo SALDO = Importe total del remision menos el pago a la remision que se sumo en el campo PAGO
            Tabla = Leer.LeerSQL("SELECT ID,  FECHA, FOLIO, CAJA, TOTAL, TOTAL - PAGO AS [SALDO] FROM CABEZAS WHERE CLIENTE='" & Replace(Clave, "'", "''") & "' AND FORMA_PAGO='CRED' AND PAGO<TOTAL ORDER BY ID", cnx)

            Me.Grid.DataSource = Tabla
            Me.Grid.Refresh()

            cnx.Close()

            With Me.Grid
                ' The display formats affect only how cells are drawn; the cell values stay
                ' numeric for the sum below.
                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

                ' The widths are scaled from the current automatic width, so a 100-pixel FOLIO
                ' column becomes 50 pixels and a 100-pixel CAJA column becomes 30.
                .Columns("FOLIO").Width = .Columns("FOLIO").Width * 0.5
                .Columns("CAJA").Width = .Columns("CAJA").Width * 0.3

                .Columns("ID").Visible = False
            End With

            ' The total adds the SALDO cell of each grid row, so balances of 200 and 50.5 give
            ' 250.5.
            For i As Integer = 0 To Grid.Rows.Count - 1
                saldo += Val(Grid.Item(Grid.Columns("SALDO").Index, i).Value)
            Next

            cnx.Close()
        Catch ex As Exception
            ' Any failure while querying or formatting the grid shows only the exception message.
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' After any failure above the message is shown and the total is not written.
        txtSaldoTotal.Valor = saldo

    End Sub
End Class
