' Drives a Windows Forms screen for payment CFDI records, with two modes chosen on load by Editar.
' In view mode it reads an existing CFDI by IDPago, then its PAGOS row and DETALLE_PAGOS lines,
' and locks the inputs it fills. Otherwise it loads the issuer data, the serie and folio from
' DEF_DOCTOS, and the bank-account choices for issuer and client. Printing first builds a
' verification QR image. Only if that succeeds does it export the header, lines, payment and
' payment-detail tables to an XML file that is handed to the report class. Client lookups and the
' account dialogs refresh the origin and destination account lists through CargaCuentasOrigen and
' CargaCuentasDestino.
Imports clsProcedures.clsProcedures
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports ThoughtWorks.QRCode.Codec
Partial Public Class frmComplementosPagos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form opens. With Editar set it shows a saved payment read-only and
    ''' returns early; the code after that If block prepares a new payment instead.
    ''' </summary>
    Private Sub frmComplementosPagos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Dia As String
        Dim Anio As String
        Dim Mes As String
        Dim Hora As String
        Dim rsTemp As DataTable
        Dim Conexion As New clsConexiones.clsConexiones

        Dim oConn As New SqlClient.SqlConnection

        Conexion.Conexion(oConn)

        If Editar = True Then

            ' The cancel button is offered only in view mode, and it is disabled again below when
            ' the stored status marks the record as cancelled.
            btnCancelar.Visible = True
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

            ' IDPago must name an existing CFDI row, because rsTemp(0) is read with no row-count
            ' check and an empty result raises an error here.
            rsTemp = Conexion.LeerSQL("SELECT * FROM CFDI WHERE ID=" & IDPago, oConn)

            txtSeriePago.Texto = rsTemp(0).Item("SERIE")
            txtFolioPago.Texto = rsTemp(0).Item("FOLIO")

            txtCliente.Texto = rsTemp(0).Item("CLIENTE")
            txtCliente.Enabled = False

            txtNombreCliente.Texto = rsTemp(0).Item("RECEPNOMBRE")

            txtMontoTotal.Valor = rsTemp(0).Item("TOTAL")
            lblMontoTotal.Text = txtMontoTotal.Valor.ToString("#,##0.00")

            ' A status of "C" shows the cancelled label and prevents cancelling the same record
            ' again.
            If rsTemp(0).Item("ST") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
            End If

            txtUUID.Text = rsTemp(0).Item("UUID")

            txtFecha.Texto = rsTemp(0).Item("FechaHora")

            ' The list is emptied and given only the stored payment form, so index 0 is the saved
            ' value and the locked combo cannot offer another.
            cboForma.Items.Clear()
            cboForma.Items.Add(rsTemp(0).Item("FormaPago"))
            cboForma.SelectedIndex = 0
            cboForma.Enabled = False

            txtNombreCliente.Texto = rsTemp(0).Item("RecepNombre")
            txtRFCCliente.Texto = rsTemp(0).Item("RecepRFC")

            Dim IDPAGOS As Long

            IDPAGOS = rsTemp(0).Item("ID")

            ' The CFDI key links to PAGOS and DETALLE_PAGOS through their IDCFDI column; only the
            ' first PAGOS row supplies the payment date and bank data.
            rsTemp = Conexion.LeerSQL("SELECT * FROM PAGOS WHERE IDCFDI=" & IDPAGOS, oConn)

            txtFechaPago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ctrFecha
            txtFechaPago.Texto = rsTemp(0).Item("FECHAPAGO")
            txtFechaPago.Enabled = False

            ' Bank fields appear only when the payment stored an ordering account. Each combo then
            ' holds a single "bank [account]" entry, so bank B with account 123 shows as "B
            ' [123]".
            If Len(rsTemp(0).Item("CTAORDENANTE")) > 0 Then

                lblCtaOrigen.Visible = True
                cboCtaOrigen.Visible = True

                lblNumOperacion.Visible = True
                txtNumOperacion.Visible = True
                txtNumOperacion.Enabled = False


                lblCtaDestino.Visible = True
                cboCtaDestino.Visible = True


                Dim strCta As String

                strCta = rsTemp(0).Item("NOMBREBANCOCTAORD") & " [" & rsTemp(0).Item("CTAORDENANTE") & "]"

                cboCtaOrigen.Items.Add(strCta)
                cboCtaOrigen.SelectedIndex = 0
                cboCtaOrigen.Enabled = False

                strCta = rsTemp(0).Item("NOMBREBANCOCTABEN") & " [" & rsTemp(0).Item("CTABENEFICIARIO") & "]"

                cboCtaDestino.Items.Add(strCta)
                cboCtaDestino.SelectedIndex = 0
                cboCtaDestino.Enabled = False

                txtNumOperacion.Texto = rsTemp(0).Item("NUM_OPERACION")

                strCta = rsTemp(0).Item("NOMBREBANCOCTAORD") & " [" & rsTemp(0).Item("CTAORDENANTE") & "]"

            End If

            Dim rsTemp2 As DataTable

            ' The aliases SALDO, ABONO and PENDIENTE are the column names looked up just below, so
            ' renaming an alias without changing those lookups raises an error.
            rsTemp2 = Conexion.LeerSQL("SELECT        SERIE, FOLIO, UUID,  PARCIALIDAD, IMPSALDOANT AS SALDO, IMPPAGADO AS ABONO, IMPSALDOINSOLUTO AS PENDIENTE  FROM dbo.DETALLE_PAGOS WHERE IDCFDI = " & IDPAGOS, oConn)

            Grid.DataSource = rsTemp2
            Grid.Refresh()

            Grid.Columns.Item("SALDO").DefaultCellStyle.Format = "#,##0.00"
            Grid.Columns.Item("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Grid.Columns.Item("ABONO").DefaultCellStyle.Format = "#,##0.00"
            Grid.Columns.Item("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Grid.Columns.Item("PENDIENTE").DefaultCellStyle.Format = "#,##0.00"
            Grid.Columns.Item("PENDIENTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' A stored payment cannot be accepted again; only printing and btnCancelarsat are
            ' offered.
            btnAceptar.Enabled = False
            btnImprimir.Enabled = True
            btnCancelarsat.Visible = True

            oConn.Close()

            Exit Sub

        End If


        CargarDatosEmpresa()

        IniciaGrid()

        Dim rsDefDocto As DataTable

        ' Serie and folio come from the document definition with clave PAGOS. Without that row the
        ' message appears and the form stays open with only the data loaded so far.
        rsDefDocto = Conexion.LeerSQL("SELECT SERIE, FOLIO FROM DEF_DOCTOS WHERE CLAVE='PAGOS'", oConn)

        If rsDefDocto.Rows.Count() = 0 Then
            oConn.Close()
            MsgBox("No se ha configurado el concepto de PAGOS, Imposible continuar")
            Exit Sub
        End If

        txtSeriePago.Texto = rsDefDocto(0).Item("SERIE")
        txtFolioPago.Texto = rsDefDocto(0).Item("FOLIO")


        txtFechaPago.Fecha = Date.Now


        oConn.Close()


        ' RFC is read from the DATOS section and then selects a per-company section named
        ' "EMPRESA" plus that RFC. That section holds the certificate path, key path, key password
        ' and XML path.
        RFC = modCFDI.ObtenerDatosIni(modCFDI.AppPath() & "\Conf.ini", "DATOS", "RFC", "")
        rutaCertificado = modCFDI.ObtenerDatosIni(modCFDI.AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
        rutaKey = modCFDI.ObtenerDatosIni(modCFDI.AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
        passwordKey = modCFDI.ObtenerDatosIni(modCFDI.AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")
        RutaXML = modCFDI.ObtenerDatosIni(modCFDI.AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", "")
        Anio = Date.Now().ToString("yyyy")
        Mes = Date.Now().ToString("MM")
        Dia = Date.Now().ToString("dd")
        Hora = Date.Now().ToString("hh:mm:ss")

        ' The document type is fixed to a single locked entry.
        With cboTipoDocto
            .Items.Add("pagos")
            .Enabled = False
            .SelectedIndex = 0
        End With

        LlenaUSO()

        LlenaFormas()

        txtCP.Texto = gloLUGAREXPEDICION

        ' The timestamp uses 24-hour time with a literal T between date and time, so 3:05:09 PM is
        ' written as 15:05:09 after the T.
        txtFecha.Texto = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")

        txtRFC.Texto = gloRFC
        txtNombreRazon.Texto = gloEMPRESA

        ' Destination accounts belong to the issuer RFC and origin accounts to the client RFC,
        ' loaded below and in txtCliente_txtLostFocus.
        CargaCuentasDestino(txtRFC.Texto)

        txtCP.Texto = gloCP

        BuscaEnCombo(cboRegimen, gloREGIMEN)
        txtCP.Texto = gloLUGAREXPEDICION

        Dim rs As DataTable
        Dim Cte As DataRow

        ' Cliente preselects a client. Single quotes are doubled, so the code O'B becomes 'O''B'
        ' in the SQL literal. When no row matches, the client fields keep their current values.
        rs = Conexion.LeerSQL("SELECT * FROM Clientes WHERE clave='" & Replace(Cliente, "'", "''") & "'", oConn)

        If rs.Rows.Count > 0 Then

            Cte = rs.Rows(0)

            txtNombreCliente.Texto = Cte("NOMBRE")
            txtRFCCliente.Texto = Cte("RFC")

            CargaCuentasOrigen(txtRFCCliente.Texto)

        End If

        ' These are only initial QR settings; GeneraQR assigns the same level and scale again
        ' before encoding.
        lsNivelCorreccion.SelectedIndex = 1

        txtEscalaPixel.Text = 4

        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)

        pColorQR.BackColor() = Color.FromArgb(colorQR)


        Dim Importe As Double = 0

        Dim Impuestos As Double = 0

        Dim Total As Double = 0

        Total = Importe + Impuestos

    End Sub

    ''' <summary>
    ''' Opens the account dialog for the client's RFC and name. After it is accepted, the origin
    ''' list is reloaded so new or edited accounts appear.
    ''' </summary>
    Private Sub btnCuentaOrigen_Click(sender As Object, e As System.EventArgs) Handles btnCuentaOrigen.Click

        Dim Cuentas As New frmCuentas

        Cuentas.RFC = txtRFCCliente.Texto
        Cuentas.Nombre = txtNombreCliente.Texto

        Cuentas.ShowDialog()

        If Cuentas.Ok = True Then

            CargaCuentasOrigen(txtRFCCliente.Texto)

        End If

    End Sub

    ''' <summary>
    ''' Same dialog as btnCuentaOrigen_Click, but with Propia set and the issuer's RFC and name; on
    ''' Ok only the destination list is reloaded.
    ''' </summary>
    Private Sub btnCuentaDestino_Click(sender As Object, e As System.EventArgs) Handles btnCuentaDestino.Click

        Dim Cuentas As New frmCuentas

        Cuentas.Propia = True
        Cuentas.RFC = txtRFC.Texto
        Cuentas.Nombre = txtNombreRazon.Texto

        Cuentas.ShowDialog()

        If Cuentas.Ok = True Then


            CargaCuentasDestino(txtRFC.Texto)

        End If

    End Sub


    ''' <summary>
    ''' Returns the last eight characters of strSelloCFD: for a length of 344, Mid starts at 337 and
    ''' takes 337 to 344. Fewer than eight characters gives a start below 1, which Mid rejects with
    ''' an error.
    ''' </summary>
    Private Function DameSello()
        Return Mid(strSelloCFD, Len(strSelloCFD) - 7)
    End Function

    ''' <summary>
    ''' Formats the amount with six decimals and prefixes zeros. The number of zeros is the
    ''' decimal-point position plus one, so the padding grows with the integer digits.
    ''' </summary>
    Private Function DameTotal(ByVal Monto As Double) As String
        Dim Temp As String
        Dim Total As String
        Dim I As Integer

        Total = Format(Monto, "##########.000000")

        ' Worked with a period separator: 12.5 gives "12.500000", point at 3, four zeros,
        ' "000012.500000"; 0 gives ".000000", point at 1, two zeros, "00.000000".
        Temp = InStr(Total, ".") + 1

        For I = 1 To Temp
            Total = "0" & Total
        Next

        Return Total

    End Function

    ''' <summary>
    ''' Builds the verification text, encodes it as a QR image in imgQR and saves a JPEG copy.
    ''' Failure leaves imgQR.Image as Nothing, which btnImprimir_Click checks.
    ''' </summary>
    Private Sub GeneraQR()
        Dim ec As QRCodeEncoder
        Dim sCadena As String

        ' The query string carries the UUID, issuer RFC, receiver RFC, a total and the seal tail.
        ' The total is always DameTotal(0), i.e. "00.000000" with a period separator.
        sCadena = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" & txtUUID.Text & "&re=" & txtRFC.Texto & "&rr=" _
                    & txtRFCCliente.Texto & "&tt=" & DameTotal(0) & "&fe=" & DameSello()


        txtTextoQR.Text = sCadena
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4

        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor() = Color.FromArgb(colorQR)

        If txtEscalaPixel.Text.Trim = "" Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", MsgBoxStyle.Information)
            txtEscalaPixel.Focus()
            Exit Sub
        End If

        ' Val returns 0 for text that does not start with a number, so that case falls back to
        ' scale 4 before Integer.Parse runs.
        If Val(txtEscalaPixel.Text) = 0 Then txtEscalaPixel.Text = 4

        ec = New QRCodeEncoder

        ' Byte mode encodes the URL characters as raw bytes.
        ec.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        ec.QRCodeScale = Integer.Parse(txtEscalaPixel.Text)

        ' Only these four captions set a level; any other combo text leaves the encoder's default.
        Select Case lsNivelCorreccion.Text
            Case "Bajo (7%)"
                ec.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
            Case "Medio (15%)"
                ec.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M
            Case "Alto (25%)"
                ec.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            Case "Muy alto (30%)"
                ec.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.H
        End Select
        ' Version 0 lets the encoder pick the smallest symbol size that fits the text.
        ec.QRCodeVersion = 0
        ec.QRCodeBackgroundColor = Color.FromArgb(colorFondoQR)
        ec.QRCodeForegroundColor = Color.FromArgb(colorQR)

        Try

            ' With the option checked, the text is converted with UTF-8; otherwise the library's
            ' default encoding is used.
            If opForzarUTF.Checked Then
                imgQR.Image = ec.Encode(txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else

                imgQR.Image = ec.Encode(txtTextoQR.Text)
            End If


            ' Any encoding or save error lands in the Catch block, which shows the message and
            ' clears the image.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch oex As Exception
            MsgBox(oex.Message, MsgBoxStyle.Critical)
            imgQR.Image = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Asks frmRuta for a report format, regenerates the QR and dumps the payment's tables to XML.
    ''' It then passes that file, the format and the client's email to the report class in preview
    ''' mode.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As System.EventArgs) Handles btnImprimir.Click

        Dim frmR As New frmRuta
        frmR.Pagos = True
        frmR.ShowDialog()

        If frmR.Ok = False Then
            frmR = Nothing
            Exit Sub
        End If

        Dim Formato As String

        Formato = frmR.Formato
        frmR = Nothing


        Cursor = Cursors.WaitCursor

        ' Clearing first ensures the Is Nothing check reflects only this run of GeneraQR.
        imgQR.Image = Nothing
        GeneraQR()
        If imgQR.Image Is Nothing Then
            Cursor = Cursors.Default
            Exit Sub
        End If


        Dim Conexion As New clsConexiones.clsConexiones

        Dim oConn As New SqlClient.SqlConnection

        If Conexion.Conexion(oConn) = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim ds As New DataSet

        'Cargar DataSet con cabeza y partidas...


        Dim SQL As String

        ' First statement of the batch: the CFDI header joined to its client row, selected by
        ' serie and folio.
        SQL = "SELECT     dbo.CFDI.*, dbo.CLIENTES.* FROM   dbo.CFDI INNER JOIN  dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE  WHERE CFDI.SERIE='" & Replace(txtSeriePago.Texto, "'", "''") & "' AND CFDI.FOLIO=" & CLng(txtFolioPago.Texto)

        Dim rsCFDI As New DataTable

        ' The ID lookup uses the same serie and folio. rsCFDI(0) needs a matching row, and CLng
        ' raises an error for a non-numeric folio.
        rsCFDI = Conexion.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & Replace(txtSeriePago.Texto, "'", "''") & "' AND FOLIO=" & CLng(txtFolioPago.Texto), oConn)

        Dim rdCFDI As DataRow

        rdCFDI = rsCFDI(0)

        Dim IDCFDI As Long

        IDCFDI = rdCFDI.Item(0)

        SQL = SQL & ";SELECT     dbo.CFDI_PART.*  FROM CFDI_PART WHERE dbo.CFDI_PART.IDCFDI=" & IDCFDI


        SQL = SQL & ";SELECT * FROM PAGOS WHERE IDCFDI = " & IDCFDI & "; SELECT * FROM DETALLE_PAGOS WHERE IDCFDI=" & IDCFDI


        ' The four statements run as one batch, and Fill creates one table per result set in
        ' statement order. That order is why indices 0 to 3 map to CABEZA, PARTIDAS, PAGOS and
        ' DETALLE_PAGOS.
        Dim oData As New SqlClient.SqlDataAdapter(SQL, oConn)
        oData.Fill(ds)

        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"
        ds.Tables(2).TableName = "PAGOS"
        ds.Tables(3).TableName = "DETALLE_PAGOS"

        Dim strRutaTemp As String

        strRutaTemp = AppPath()

        ' The root of the application path is its drive, e.g. "D:\" gives
        ' D:\XML\CFDI.xml.
        strRutaTemp = System.IO.Path.GetPathRoot(AppPath()) & "XML\CFDI.xml"

        ' WriteSchema stores the table structure with the data, so the column types travel in the
        ' file passed to SeleccionFormato.
        Call ds.WriteXml(strRutaTemp, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default

        oConn.Close()

        Dim Manejador As New clsProcedures.clsProcedures
        Dim Email As String

        ' The client's email is lowercased before it is given to the report as EmailCliente.
        Email = Manejador.BuscaEmail(txtCliente.Texto)

        Email = LCase(Email)

        Manejador = Nothing

        Dim Imprime As New ReportesImpresiones.clsReportesImpresiones

        Imprime.Exportar = True
        Imprime.EmailCliente = Email
        Imprime.Serie = txtSeriePago.Texto
        Imprime.Folio = txtFolioPago.Texto
        Imprime.Monto = 0
        Imprime.Emisor = txtRFC.Texto
        Imprime.Receptor = txtRFCCliente.Texto
        Imprime.Fecha = FechaEmisionTimbrado
        Imprime.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.ptPreview

        Imprime.SeleccionFormato(Formato, strRutaTemp)

        Imprime = Nothing

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Shows or hides the bank-account fields for the chosen payment form. In view mode it returns
    ''' at once, so the visibility set by the load code from the stored payment stays as it is.
    ''' </summary>
    Private Sub cboForma_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboForma.SelectedIndexChanged

        If Editar = True Then
            Exit Sub
        End If

        ' Index 0 or 11 hides the origin, operation-number and destination controls and their
        ' buttons; every other index shows them all.
        If cboForma.SelectedIndex = 0 Or cboForma.SelectedIndex = 11 Then
            lblCtaOrigen.Visible = False
            cboCtaOrigen.Visible = False
            btnCuentaOrigen.Visible = False

            lblNumOperacion.Visible = False
            txtNumOperacion.Visible = False

            lblCtaDestino.Visible = False
            cboCtaDestino.Visible = False
            btnCuentaDestino.Visible = False
        Else

            lblCtaOrigen.Visible = True
            cboCtaOrigen.Visible = True
            btnCuentaOrigen.Visible = True

            lblNumOperacion.Visible = True
            txtNumOperacion.Visible = True

            lblCtaDestino.Visible = True
            cboCtaDestino.Visible = True
            btnCuentaDestino.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Shows the client help. When a client is chosen, only its code is written to the box and
    ''' focus returns there; name and RFC are filled by txtCliente_txtLostFocus.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick

        Dim Manejador As New AyudaClientes.clsAyudaClientes

        With Manejador
            .Mostrar()

            If .Ok = True Then
                txtCliente.Texto = .Clave
            End If

        End With

        Manejador = Nothing

        Me.txtCliente.Enfoca()

        Manejador = Nothing

    End Sub

    ''' <summary>
    ''' An empty code clears the client's name and RFC. Otherwise the client is read by code, with
    ''' quotes doubled, and the connection is closed before the fields are filled.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus

        If Len(txtCliente.Texto) = 0 Then
            txtNombreCliente.Texto = ""
            txtRFCCliente.Texto = ""
        Else

            Dim Conexion As New clsConexiones.clsConexiones

            Dim oConn As New SqlClient.SqlConnection

            Dim rsCliente As New DataTable

            'Creando la conexión al servidor
            'y asi evitamos escribir todo el proceso
            'de recuperar los parametros de la liga,
            Conexion.Conexion(oConn)

            'si algo necesitamos ejecutar un query solamente
            rsCliente = Conexion.LeerSQL("SELECT NOMBRE, RFC, CP, REGIMEN FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", oConn)


            oConn.Close()

            If rsCliente.Rows.Count > 0 Then
                txtNombreCliente.Texto = rsCliente(0).Item("NOMBRE")
                txtRFCCliente.Texto = rsCliente(0).Item("RFC")
                txtCPCliente.Texto = rsCliente(0).Item("CP")

                ' The regimen is copied only when not null, because assigning DBNull to the text
                ' raises a cast error.
                If rsCliente(0).Item("REGIMEN") Is DBNull.Value = False Then
                    txtRegimenCliente.Texto = rsCliente(0).Item("REGIMEN")
                End If

                ' With the RFC known, the origin accounts for that client are reloaded before
                ' Refrescada runs. When no client matches, only name and RFC are cleared.
                CargaCuentasOrigen(txtRFCCliente.Texto)

                Refrescada()

            Else
                txtNombreCliente.Texto = ""
                txtRFCCliente.Texto = ""
            End If


        End If

    End Sub

End Class
