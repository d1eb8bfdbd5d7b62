' Drives a form for receivable payment complements. On load it fills the concept list, then takes
' one of two paths. If Editar is set, it shows the stored CFDI identified by IDPago read-only and
' exits early. Otherwise it prepares a new payment: it reads the series and folio, the certificate
' settings from Conf.ini, the catalog combos and the bank accounts of both parties. Each loader
' opens its own connection through clsConexiones and fills a combo together with an array
' (FormaPago, CuentasOrigen, CuentasDestino, Concepto), so a combo index also indexes the array.
' The account dialogs reload their combo only when confirmed.
Partial Public Class frmComplementosPagosCxC
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The usage combo always gets the single fixed, disabled "Por definir" entry. The regime combo
    ''' lists every REGIMEN row as "[code] description".
    ''' </summary>
    Private Sub LlenaUSO()

        Dim clConexion As New clsConexiones.clsConexiones
        Dim cnSQL As New SqlClient.SqlConnection
        Dim dt As New DataTable

        clConexion.Conexion(cnSQL)

        cboUSOCFDI.Items.Add("Por definir")
        cboUSOCFDI.SelectedIndex = 0
        cboUSOCFDI.Enabled = False


        dt = clConexion.LeerSQL("SELECT * FROM REGIMEN ORDER BY REGIMEN", cnSQL)

        For Each r In dt.Rows
            cboRegimen.Items.Add("[" & r("REGIMEN") & "] " & r("DESCRIPCION"))
        Next

    End Sub

    ''' <summary>
    ''' Each METODOS_PAGO row adds a combo item and stores its CLAVE at the same index in FormaPago.
    ''' ReDim Preserve grows the array one slot per row, so it ends with one element per row. With
    ''' no rows, FormaPago keeps whatever it held before.
    ''' </summary>
    Private Sub LlenaFormas()

        Dim clConexion As New clsConexiones.clsConexiones
        Dim cnSQL As New SqlClient.SqlConnection
        clConexion.Conexion(cnSQL)

        Dim dt As New DataTable

        dt = clConexion.LeerSQL("SELECT * FROM METODOS_PAGO ORDER BY CLAVE", cnSQL)

        Dim i As Integer = 0

        For Each r As DataRow In dt.Rows
            cboForma.Items.Add(r("CLAVE") & " " & r("DESCRIPCION"))
            ReDim Preserve FormaPago(i)
            FormaPago(i) = r("CLAVE")
            i += 1
        Next

    End Sub
    ''' <summary>
    ''' Reloads the accounts registered under the given RFC. Single quotes are doubled so the value
    ''' stays inside the SQL string literal.
    ''' </summary>
    Private Sub CargaCuentasDestino(ByVal RFCDestino As String)
        Dim clConexion As New clsConexiones.clsConexiones
        Dim cnSQL As New SqlClient.SqlConnection

        clConexion.Conexion(cnSQL)

        Dim dt As New DataTable
        dt = clConexion.LeerSQL("SELECT * FROM CUENTAS WHERE RFC='" & Replace(RFCDestino, "'", "''") & "'", cnSQL)
        Dim i As Integer = 0

        ' Only the combo is cleared. The array is rewritten from index 0 and resized to the new
        ' row count. If the query returns no rows, CuentasDestino keeps its previous contents.
        cboCtaDestino.Items.Clear()

        For Each r As DataRow In dt.Rows
            ReDim Preserve CuentasDestino(i)
            CuentasDestino(i).NombreBanco = r("NOMBREBANCO")
            CuentasDestino(i).RFCBanco = r("RFCBANCO")
            CuentasDestino(i).Cuenta = r("CUENTA")
            cboCtaDestino.Items.Add("[" & r("CUENTA") & "] " & r("NOMBREBANCO"))
            i += 1
        Next

    End Sub
    ''' <summary>
    ''' Same loading scheme as the destination accounts, but fills CuentasOrigen. The item text has
    ''' no space between "]" and the bank name.
    ''' </summary>
    Private Sub CargaCuentasOrigen(ByVal RFCOrigen As String)
        cboCtaOrigen.Items.Clear()

        Dim clConexion As New clsConexiones.clsConexiones
        Dim cnSQL As New SqlClient.SqlConnection

        clConexion.Conexion(cnSQL)
        Dim dt As New DataTable
        dt = clConexion.LeerSQL("SELECT * FROM CUENTAS WHERE RFC='" & Replace(RFCOrigen, "'", "''") & "'", cnSQL)


        Dim i As Integer = 0

        For Each r As DataRow In dt.Rows
            ReDim Preserve CuentasOrigen(i)
            CuentasOrigen(i).NombreBanco = r("NOMBREBANCO")
            CuentasOrigen(i).RFCBanco = r("RFCBANCO")
            CuentasOrigen(i).Cuenta = r("CUENTA")
            cboCtaOrigen.Items.Add("[" & r("CUENTA") & "]" & r("NOMBREBANCO"))
            i += 1
        Next


    End Sub

    Private Sub frmComplementoPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'Keypress para el enter
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Marking the key handled suppresses the Enter itself, and sending TAB moves focus to
            ' the next control, so Enter acts as Tab.
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmComplementosPagos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The two radio buttons appear only when the TALVOBEX key in the DATOS section of Conf.ini
        ' is true.
        Dim Talvobex As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALVOBEX", False)

        If Talvobex Then
            radTalvobex.Visible = True : radGeyser.Visible = True
        End If

        Dim clConexion As New clsConexiones.clsConexiones

        Dim cnSQL As New SqlClient.SqlConnection

        clConexion.Conexion(cnSQL)

        Dim dt As New DataTable
        ' Concept codes go into Concepto in the same order as the descriptions added to
        ' cboConceptoCxC.
        dt = clConexion.LeerSQL("SELECT CONCEPTO, DESCRIPCION, CARGO, ABONO FROM CONCEPTOS_CXC WHERE REQUIERE_PREVIO=1 AND SE_GENERA=0", cnSQL)
        Dim i As Int32 = 0
        For Each R As DataRow In dt.Rows
            ReDim Preserve Me.Concepto(i)
            Concepto(i) = R("CONCEPTO")
            cboConceptoCxC.Items.Add(R("DESCRIPCION"))
            i = i + 1
        Next


        ' Existing payment: every field is loaded from the database and locked, and the method
        ' exits before any new-payment setup runs.
        If Editar Then
            btnCancelar.Visible = True
            radTalvobex.Enabled = False
            radGeyser.Enabled = False


            txtRFC.Texto = gloRFC
            txtNombreRazon.Texto = gloEMPRESA
            txtCP.Texto = gloLUGAREXPEDICION
            cboTipoDocto.Items.Add("pago")
            cboTipoDocto.SelectedIndex = 0
            cboTipoDocto.Enabled = False


            cboUSOCFDI.Items.Add("Por definir")
            cboUSOCFDI.SelectedIndex = 0
            cboUSOCFDI.Enabled = False


            cboRegimen.Items.Add(gloREGIMEN)
            cboRegimen.SelectedIndex = 0
            cboRegimen.Enabled = False

            ' dtCFDI(0) assumes IDPago matches a row; with no match, the indexing raises an
            ' exception.
            Dim dtCFDI As DataTable = clConexion.LeerSQL("SELECT * FROM CFDI WHERE ID=" & IDPago, cnSQL)

            txtSeriePago.Texto = dtCFDI(0).Item("SERIE")
            txtFolioPago.Texto = dtCFDI(0).Item("FOLIO")
            txtCliente.Texto = dtCFDI(0).Item("CLIENTE") : txtCliente.Enabled = False
            txtNombreCliente.Texto = dtCFDI(0).Item("RECEPNOMBRE")
            txtMontoTotal.Valor = dtCFDI(0).Item("TOTAL")
            Me.lblMontoTotal.Text = txtMontoTotal.Valor.ToString("#,##0.00")


            ' ST = "C" marks the stored CFDI as canceled, which shows the label and disables the
            ' cancel button.
            If dtCFDI(0).Item("ST") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
            End If



            txtUUID.Text = dtCFDI(0).Item("UUID")

            txtFecha.Texto = dtCFDI(0).Item("FechaHora")
            cboForma.Items.Clear()
            cboForma.Items.Add(dtCFDI(0).Item("FormaPago"))
            cboForma.SelectedIndex = 0
            cboForma.Enabled = False

            txtNombreCliente.Texto = dtCFDI(0).Item("RecepNombre")
            txtRFCCliente.Texto = dtCFDI(0).Item("RecepRFC")

            Dim IDCFDI As Long = dtCFDI(0).Item("ID")

            ' dtCFDI is reused for the PAGOS row tied to this CFDI's ID.
            dtCFDI = clConexion.LeerSQL("SELECT * FROM PAGOS WHERE IDCFDI=" & IDCFDI, cnSQL)

            txtFechaPago.TipoCaja = 1
            txtFechaPago.Texto = dtCFDI(0).Item("FECHAPAGO")
            txtFechaPago.Enabled = False


            ' The account and operation-number controls appear only when an ordering account was
            ' stored. Here items read "bank [account]", the reverse of the loaders' "[account]
            ' bank".
            If Len(dtCFDI(0).Item("CTAORDENANTE")) > 0 Then
                lblCtaOrigen.Visible = True
                cboCtaOrigen.Visible = True
                lblNumOperacion.Visible = True
                txtNumOperacion.Visible = True : txtNumOperacion.Enabled = False
                lblCtaDestino.Visible = True
                cboCtaDestino.Visible = True
                Dim cta As String
                cta = dtCFDI(0).Item("NOMBREBANCOCTAORD") & " [" & dtCFDI(0).Item("CTAORDENANTE") & "]"
                cboCtaOrigen.Items.Add(cta)
                cboCtaOrigen.SelectedIndex = 0
                cboCtaOrigen.Enabled = False

                cta = dtCFDI(0).Item("NOMBREBANCOCTABEN") & " [" & dtCFDI(0).Item("CTABENEFICIARIO") & "]"
                cboCtaDestino.Items.Add(cta)
                cboCtaDestino.SelectedIndex = 0
                cboCtaDestino.Enabled = False

                txtNumOperacion.Texto = dtCFDI(0).Item("NUM_OPERACION")

                cta = dtCFDI(0).Item("NOMBREBANCOCTAORD") & " [" & dtCFDI(0).Item("CTAORDENANTE") & "]"
            End If

            ' The aliases SALDO, ABONO and PENDIENTE are the column names formatted just below.
            Dim dtDetallePagos As DataTable = clConexion.LeerSQL("SELECT        SERIE, FOLIO, UUID,  PARCIALIDAD, IMPSALDOANT AS SALDO, IMPPAGADO AS ABONO, IMPSALDOINSOLUTO AS PENDIENTE  FROM dbo.DETALLE_PAGOS WHERE IDCFDI = " & IDCFDI, cnSQL)


            Grid.DataSource = dtDetallePagos
            Grid.Refresh()

            ' Two decimals with thousands separators, right aligned; for example 1234.5 displays
            ' as 1,234.50.
            Grid.Columns.Item("SALDO").DefaultCellStyle.Format() = "#,##0.00"
            Grid.Columns.Item("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Grid.Columns.Item("ABONO").DefaultCellStyle.Format() = "#,##0.00"
            Grid.Columns.Item("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Grid.Columns.Item("PENDIENTE").DefaultCellStyle.Format() = "#,##0.00"
            Grid.Columns.Item("PENDIENTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' A stored payment cannot be accepted again, but it can still be printed.
            btnAceptar.Enabled = False
            btnImprimir.Enabled = True
            btnCancelarsat.Visible = True

            ' The connection is closed here because the early exit skips the close further down.
            cnSQL.Close()
            Exit Sub
        End If

        CargarDatosEmpresa()


        IniciaGrid()


        ' The series and folio come from the DEF_DOCTOS row with key PAGOS. If that row is
        ' missing, loading stops after the message and the form stays only partly filled.
        dt = clConexion.LeerSQL("SELECT SERIE, FOLIO FROM DEF_DOCTOS WHERE CLAVE='PAGOS'", cnSQL)


        If dt.Rows.Count = 0 Then
            cnSQL.Close()
            MsgBox("No se ha configurado el concepto de PAGOS, Imposible continuar")
            Exit Sub
        End If

        txtSeriePago.Texto = dt(0).Item("SERIE")
        txtFolioPago.Texto = dt(0).Item("FOLIO")
        txtFechaPago.Fecha = Date.Now
        cnSQL.Close()

        ' RFC must be read first because it forms the section name "EMPRESA" & RFC that holds the
        ' certificate, key and XML paths.
        RFC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")
        rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
        rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
        passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")
        RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", "")

        Dim Año As String = Date.Now.ToString("yyyy")
        Dim Mes As String = Date.Now.ToString("MM")
        Dim Dia As String = Date.Now.ToString("dd")
        Dim Hora As String = Date.Now.ToString("hh:mm:ss")


        With cboTipoDocto
            .Items.Add("pagos") : .Enabled = False : .SelectedIndex = 0
        End With

        LlenaUSO()
        LlenaFormas()

        txtCP.Texto = gloLUGAREXPEDICION
        ' HH gives a 24-hour clock, so 2:05 pm becomes T14:05:00, unlike the hh used for Hora
        ' above.
        txtFecha.Texto = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        txtRFC.Texto = gloRFC
        txtNombreRazon.Texto = gloEMPRESA

        ' Destination accounts belong to the issuing company's own RFC. Origin accounts are loaded
        ' later from the client's RFC.
        CargaCuentasDestino(txtRFC.Texto)

        txtCP.Texto = gloCP

        BuscaEnCombo(cboRegimen, gloREGIMEN)
        ' This last assignment wins, so the gloCP value set two lines earlier never remains.
        txtCP.Texto = gloLUGAREXPEDICION


        Dim drCliente As DataRow
        ' If no client matches, the client name and RFC stay empty and no origin accounts are
        ' loaded.
        dt = clConexion.LeerSQL("SELECT * FROM Clientes WHERE clave='" & Replace(Cliente, "'", "''") & "'", cnSQL)

        If dt.Rows.Count > 0 Then
            drCliente = dt.Rows(0)
            txtNombreCliente.Texto = drCliente("NOMBRE")
            txtRFCCliente.Texto = drCliente("RFC")

            CargaCuentasOrigen(txtRFCCliente.Texto)
        End If

        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4

        ' Color.FromArgb with one Integer treats the value as packed alpha, red, green and blue
        ' bytes.
        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = Color.FromArgb(colorQR)

        Dim ImpIVA As Double = 0
        Dim ImpRET As Double = 0
        Dim Total As Double = 0

        Total = ImpIVA + ImpRET

    End Sub

    ''' <summary>
    ''' The client's origin accounts are reloaded only when the dialog reports Ok.
    ''' </summary>
    Private Sub btnCuentaOrigen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCuentaOrigen.Click
        Dim REC As New frmCuentas

        REC.RFC = txtRFCCliente.Texto
        REC.Nombre = txtNombreCliente.Texto
        REC.ShowDialog()
        If REC.Ok Then
            CargaCuentasOrigen(txtRFCCliente.Texto)
        End If
    End Sub

    ''' <summary>
    ''' Propia is set for the company's own accounts, and the destination list is reloaded only when
    ''' the dialog reports Ok.
    ''' </summary>
    Private Sub btnCuentaDestino_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCuentaDestino.Click
        Dim REC As New frmCuentas
        REC.Propia = True
        REC.RFC = txtRFC.Texto
        REC.Nombre = txtNombreRazon.Texto

        REC.ShowDialog()

        If REC.Ok Then
            CargaCuentasDestino(txtRFC.Texto)
        End If
    End Sub

    ''' <summary>
    ''' Returns the last eight characters of strSelloCFD: Mid starts at Len - 7 and runs to the end.
    ''' For a length of 20 it starts at 13 and returns characters 13 to 20. With fewer than 8
    ''' characters the start is zero or less, and Mid throws.
    ''' </summary>
    Private Function DameSello()
        Return Mid(strSelloCFD, Len(strSelloCFD) - 7)
    End Function

    ''' <summary>
    ''' Formats Monto with six decimals, then prepends as many zeros as the decimal point's position
    ''' plus one. For example, 12.5 gives "12.500000", the point sits at 3, and four zeros yield
    ''' "000012.500000". Because # placeholders drop a lone leading zero, 0.5 gives ".500000", which
    ''' becomes "00.500000".
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        Dim Horaa As String 'Declara las Variables

        Dim strUnidades As String = Format(Monto, "##########.000000")
        Horaa = InStr(strUnidades, ".") + 1

        For i As Integer = 1 To Horaa
            strUnidades = "0" & strUnidades
        Next
        Return strUnidades
    End Function

End Class
