' Handles a payment receipt form for receivables. Choosing a client looks up its name and RFC,
' then Refrescada fills Grid with that client's open income CFDIs. Leaving txtMonto spreads the
' amount over the rows, and Sumas totals the selected ABONO values. Printing first runs GeneraQR
' so the QR image is on disk, then writes the payment's four result sets to an XML file for the
' report class. ClaveCliente, Editar, ArchivoSPEI and the issuer paths set by the radio buttons
' are form state shared across these handlers.
Imports QuasaRo
Imports FenlaTix
Imports clsCFDI.modCFDI
Imports System.Xml
Imports BrataVan


Partial Public Class frmComplementosPagosCxC
    Inherits System.Windows.Forms.Form


    'USADO SI ES EDICION PARA SABER EL CLIENTE A OBTENR LAS CUENTAS BANCARIAS


    Private Sub GeneraQR()

        ' Builds the QR text as a query string with parameters id, re, rr, tt and fe. They carry
        ' the UUID, issuer RFC, receiver RFC, DameTotal(0) and DameSello() in that order.
        Dim Datos As String
        Datos = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" & txtUUID.Text & "&re=" & txtRFC.Texto & "&rr=" & txtRFCCliente.Texto & "&tt=" & DameTotal(0)
        Datos = Datos & "&fe=" & DameSello()
        txtTextoQR.Text = Datos
        ' Index 1 is the second list entry, which the Select Case below maps to an
        ' error-correction level only if its text matches one of the four cases.
        lsNivelCorreccion.SelectedIndex = 1
        txtEscalaPixel.Text = 4

        ' The preview panels and the encoder below use the same two stored ARGB values, so the
        ' preview matches the generated image.
        pColorFondo.BackColor = Color.FromArgb(colorFondoQR)
        pColorQR.BackColor = Color.FromArgb(colorQR)

        If txtEscalaPixel.Text.Trim = "" Then
            MsgBox("Debe indicar la escala de los píxeles del QR que se generará.", vbInformation)
            txtEscalaPixel.Focus()
            Exit Sub
        End If

        If Val(txtEscalaPixel.Text) = 0 Then txtEscalaPixel.Text = 4


        Dim mGeneradorQR As New ThoughtWorks.QRCode.Codec.QRCodeEncoder

        With mGeneradorQR
            .QRCodeEncodeMode = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE
            ' Integer.Parse throws on non-numeric text. Val above only replaces a zero result, so
            ' this line relies on the field holding digits.
            .QRCodeScale = Integer.Parse(txtEscalaPixel.Text)
            Select Case lsNivelCorreccion.Text
                Case "Bajo (7%)"
                    .QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.L
                Case "Medio (15%)"
                    .QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.M
                Case "Alto (25%)"
                    .QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.Q
                Case "Muy alto (30%)"
                    .QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.H
            End Select
            .QRCodeVersion = Nothing 'Versión (0 para permitir autoconfiguración).
            .QRCodeBackgroundColor = Color.FromArgb(colorFondoQR)
            .QRCodeForegroundColor = Color.FromArgb(colorQR)
        End With

        ' On any encode or save failure the image is reset to Nothing. btnImprimir_Click checks
        ' for that value to stop printing.
        Try
            If opForzarUTF.Checked Then
                imgQR.Image = mGeneradorQR.Encode(txtTextoQR.Text, System.Text.Encoding.UTF8)
            Else
                imgQR.Image = mGeneradorQR.Encode(txtTextoQR.Text)
            End If
            ' The file is overwritten on each call, so only the most recent QR is kept at
            ' AppPath()\QR.jpg.
            imgQR.Image.Save(System.IO.Path.Combine(AppPath(), "QR.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            imgQR.Image = Nothing
        End Try

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' frmRuta supplies the report format. With Pagos set it is opened for payment receipts,
        ' and a cancelled dialog (Ok False) ends printing before any database work.
        Dim f As New frmRuta
        Dim Formato As String
        f.Pagos = True
        f.ShowDialog()
        If Not f.Ok Then
            f = Nothing
            Exit Sub
        End If
        Formato = f.Formato
        f = Nothing

        Cursor = Cursors.WaitCursor

        ' The QR image must exist on disk before the report is built. A QR error is shown and
        ' stops the printing.
        imgQR.Image = Nothing
        GeneraQR()
        If imgQR.Image Is Nothing Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim RutaPDF As String

        Dim c As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        If Not c.Conexion(cnn) Then Exit Sub

        Dim ds As New DataSet
        Dim SQL As String

        ' The first of four batched SELECTs: the header row joined to its client. Single quotes in
        ' the series are doubled, and the folio goes through Val, so non-numeric text becomes 0.
        SQL = "SELECT     dbo.CFDI.*, dbo.CLIENTES.*" & _
            " FROM   dbo.CFDI INNER JOIN " & _
             " dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE " & _
            " WHERE CFDI.SERIE='" & Replace(txtSeriePago.Texto, "'", "''") & "' AND CFDI.FOLIO=" & Val(txtFolioPago.Texto)

        Dim Dt As New DataTable

        ' Expects the series and folio to match a saved CFDI. The first row's ID keys the
        ' line-item, payment and payment-detail queries.
        Dt = c.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & Replace(txtSeriePago.Texto, "'", "''") & "' AND FOLIO=" & Val(txtFolioPago.Texto), cnn)
        Dim Id As Long

        Dim Ultima As DataRow
        Ultima = Dt(0)

        Id = Ultima.Item(0)

        SQL = SQL & ";SELECT     dbo.CFDI_PART.* " & _
            " FROM CFDI_PART WHERE dbo.CFDI_PART.IDCFDI=" & Id


        ' The batch returns result sets in statement order, which is why the table names below are
        ' assigned by index 0 to 3.
        SQL = SQL & ";SELECT * FROM PAGOS WHERE IDCFDI = " & Id & "; SELECT * FROM DETALLE_PAGOS WHERE IDCFDI=" & Id

        Dim da As New SqlClient.SqlDataAdapter(SQL, cnn)
        da.Fill(ds)
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"

        ds.Tables(2).TableName = "PAGOS"
        ds.Tables(3).TableName = "DETALLE_PAGOS"

        RutaPDF = AppPath()
        ' The XML goes to an XML folder at the root of the drive holding the program, for example
        ' C:\XML\CFDI.xml. WriteSchema keeps column types so the report side can reload the
        ' DataSet as typed.
        RutaPDF = System.IO.Path.GetPathRoot(AppPath()) & "XML\CFDI.xml"
        ds.WriteXml(RutaPDF, XmlWriteMode.WriteSchema)


        Cursor = Cursors.Default
        cnn.Close()

        Dim eMAIL As New clsProcedures.clsProcedures
        Dim ee As String
        ' The client's email is lower-cased before it is handed to the report class along with the
        ' series, folio, RFCs and stamp date.
        ee = eMAIL.BuscaEmail(txtCliente.Texto)

        ee = LCase(ee)

        eMAIL = Nothing

        'IMPRIME
        Dim Imp As New ReportesImpresiones.clsReportesImpresiones

        Imp.Exportar = True
        Imp.EmailCliente = ee
        Imp.Serie = txtSeriePago.Texto
        Imp.Folio = txtFolioPago.Texto
        Imp.Monto = 0
        Imp.Emisor = txtRFC.Texto
        Imp.Receptor = txtRFCCliente.Texto
        Imp.Fecha = FechaEmisionTimbrado
        Imp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.FormatoPDF
        Imp.SeleccionFormato(Formato, RutaPDF)
        Imp = Nothing
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub cboForma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboForma.SelectedIndexChanged
        If Editar Then
            Exit Sub
        End If

        ' Only indexes 0 and 11 hide the bank fields: origin and destination accounts with their
        ' buttons, plus the operation number. Every other payment form shows them. In edit mode
        ' visibility is left as loaded.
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

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim aaa As New AyudaClientes.clsAyudaClientes
        With aaa
            .Mostrar()
            If .Ok Then
                ' The key is copied only when the help dialog reports Ok. A cancelled search
                ' leaves the existing key and still returns focus to the field.
                txtCliente.Texto = .Clave
            End If
        End With
        aaa = Nothing

        txtCliente.Enfoca()
        aaa = Nothing

    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        Dim c As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim dt As New DataTable

        ' An empty key clears name and RFC but leaves ClaveCliente as it was.
        If Len(txtCliente.Texto) = 0 Then
            txtNombreCliente.Texto = ""
            txtRFCCliente.Texto = ""
            Exit Sub
        End If

        c.Conexion(cnn)

        dt = c.LeerSQL("SELECT NOMBRE, RFC, CLAVE FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", cnn)

        cnn.Close()

        If dt.Rows.Count > 0 Then
            txtNombreCliente.Texto = dt(0).Item("NOMBRE")
            txtRFCCliente.Texto = dt(0).Item("RFC")
            ' ClaveCliente is the key Refrescada filters receivables by. It must be set before the
            ' call two lines down, since Refrescada exits when it is empty.
            ClaveCliente = dt(0).Item(2)

            ' Origin accounts are loaded by the client's RFC, while destination accounts are
            ' loaded by the issuer RFC in the radio handlers.
            CargaCuentasOrigen(txtRFCCliente.Texto)
            Refrescada()

        Else
            txtNombreCliente.Texto = ""
            txtRFCCliente.Texto = ""
            ClaveCliente = ""
        End If
    End Sub

    Private Sub Refrescada()
        If ClaveCliente = "" Then Exit Sub
        Dim c As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        c.Conexion(cnn)

        Dim Dt As New DataTable
        Dim SQL As String

        ' Only receivables with a positive balance are used to decide which invoices appear in the
        ' grid.
        SQL = "SELECT REFERENCIA FROM CXC WHERE CLIENTE='" & Replace(ClaveCliente, "'", "''") & "' AND SALDO>0"

        Dt = c.LeerSQL(SQL, cnn)

        If Dt.Rows.Count = 0 Then
            cnn.Close()
            Exit Sub
        End If

        Dim NumFactura As String
        Dim IN_FACTURA As String

        NumFactura = ""
        IN_FACTURA = "("
        Dim row As DataRow

        For Each row In Dt.Rows
            NumFactura = row.Item("REFERENCIA")
            ' Keeps the text after the first hyphen, so "A-123" gives "123". When there is no
            ' hyphen InStr returns 0 and Mid starts at 1, keeping the whole reference.
            NumFactura = Mid(NumFactura, InStr(NumFactura, "-") + 1)
            IN_FACTURA = IN_FACTURA & Val(NumFactura) & ","
        Next
        ' Overwrites the trailing comma, so rows 123 and 45 give "(123,45)". Since at least one
        ' row exists here, the list is never empty.
        If Len(IN_FACTURA) > 0 Then Mid(IN_FACTURA, Len(IN_FACTURA)) = ")"

        ' Folios are matched across all series of the client's income CFDIs, newest ID first.
        ' REMANENTE is selected twice so ABONO starts as the full remaining balance.
        SQL = "SELECT CFDI.FECHA, CFDI.SERIE, CFDI.FOLIO,CFDI.TOTAL, CFDI.REMANENTE, CFDI.REMANENTE AS ABONO, CFDI.PARCIALIDAD, CFDI.UUID" & _
            " FROM CFDI WHERE TIPOCOMPROBANTE='ingreso' AND CFDI.RECEPRFC='" & Replace(txtRFCCliente.Texto, "'", "''") & "' " & _
             " AND CFDI.FOLIO IN " & IN_FACTURA & " ORDER BY CFDI.ID DESC"

        Dt = c.LeerSQL(SQL, cnn)
        cnn.Close()

        ' Columns are rebuilt on every refresh. The unbound SEL checkbox is added before binding
        ' so it stays the first column, and the named columns styled below come from the bound
        ' table.
        Grid.Columns.Clear()

        Dim colCheck As New DataGridViewCheckBoxColumn()
        Grid.Columns.Add(colCheck)
        colCheck.HeaderText = "SEL"
        colCheck.Name = "SEL"

        Grid.DataSource = Dt

        Grid.Refresh()

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("REMANENTE").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("REMANENTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub Sumas()
        'CUANDO ES MODO EDICION TODO SE HACE EN BASE A LOS PAGOS ANTERIORES, NO A LO NVO

        If Editar Then
            Exit Sub
        End If

        Dim Suma As Double
        Suma = 0
        For I As Integer = 0 To Grid.Rows.Count - 1
            ' A null cell, or one holding False, compares equal to Nothing under late binding.
            ' Only rows checked True add their ABONO.
            If Grid(Grid.Columns("SEL").Index, I).Value = Nothing Then Continue For
            Suma = Suma + Grid(Grid.Columns("ABONO").Index, I).Value
        Next

        ' The same sum goes to the numeric control and to the label formatted with thousands
        ' separators.
        txtMontoTotal.Valor = Suma
        lblMontoTotal.Text = Suma.ToString("#,##0.00")


    End Sub
    Private Sub txtUUIDRelacion_Load(sender As Object, e As EventArgs)


    End Sub
    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        ' Cancelling every edit keeps users from typing into SEL or ABONO. Those cells change only
        ' through txtMonto_txtLostFocus.
        e.Cancel = True
        Exit Sub
    End Sub

    Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Sumas()

    End Sub
    Private Sub chkCargarCEP_CheckedChanged(sender As Object, e As EventArgs) Handles chkCargarCEP.CheckedChanged

        btnCEP.Visible = chkCargarCEP.Checked
    End Sub

    Private Sub btnCEP_Click(sender As Object, e As EventArgs) Handles btnCEP.Click

        Dim o As New OpenFileDialog
        o.Filter = "Archivos de transferencia SPEI (*.xml)|*.xml"
        o.Multiselect = False
        o.CheckFileExists = False
        o.Title = "Selección del archivo"
        o.ShowDialog()
        If o.FileName <> "" Then
            Dim Archivo As String

            Archivo = o.FileName
            ' ArchivoSPEI is assigned before the XML is parsed or checked.
            ArchivoSPEI = Archivo

            picOk.Visible = False

            Dim doc As XElement

            Try
                ' Any load failure is treated as a non-SPEI file, and the handler ends with picOk
                ' hidden.
                doc = XElement.Load(ArchivoSPEI)
            Catch ex As Exception
                Mensaje.Mensaje("El archivo que leíste no es del tipo SPEI", "", True, False, True)
                Exit Sub
            End Try
            ' The certificate, chain, seal and tracking key are read from attributes of the root
            ' element of the transfer file.
            TipoCadPago = "01"
            CertPago = doc.Attribute("numeroCertificado")
            CadPago = doc.Attribute("cadenaCDA")
            SelloPago = doc.Attribute("sello")
            NumOperacion = doc.Attribute("claveRastreo")

            ' Only a missing numeroCertificado rejects the file. The other attributes are not
            ' checked before picOk is shown.
            If CertPago = Nothing Then
                Mensaje.Mensaje("El archivo que leíste no es del tipo SPEI", "", True, False, True)
                Exit Sub
            End If

            picOk.Visible = True

            ' The tracking key becomes the operation number and the field is locked so it matches
            ' the loaded file.
            txtNumOperacion.Enabled = False
            txtNumOperacion.Texto = NumOperacion
        End If

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid.KeyDown
        Dim Serie As String
        Dim Folio As String

        ' F8 marks the current row's invoice as fully paid in the database and drops it from the
        ' grid. Sumas is not rerun, so the total keeps its previous value.
        If e.KeyCode = Keys.F8 Then
            If Grid.CurrentRow Is Nothing OrElse Grid.CurrentRow.Index < 0 Then Exit Sub
            Serie = Grid(Grid.Columns("SERIE").Index, Grid.CurrentRow.Index).Value
            Folio = Grid(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value

            Try
                If MsgBox("¿Deseas marca la factura " & Serie & "-" & Folio & " como ya saldada?", vbQuestion + vbYesNo + vbDefaultButton2) = vbYes Then
                    Dim c As New clsConexiones.clsConexiones
                    Dim Cnn As New SqlClient.SqlConnection
                    c.Conexion(Cnn)
                    ' Only REMANENTE is zeroed. The CXC balance used by Refrescada is not changed
                    ' here.
                    c.EjecutaSQL("UPDATE CFDI SET REMANENTE=0 WHERE SERIE='" & Replace(Serie, "'", "''") & "' AND FOLIO=" & Val(Folio), Cnn)
                    Cnn.Close()

                    Grid.Rows.Remove(Grid.CurrentRow)


                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub radTalvobex_CheckedChanged(sender As Object, e As EventArgs) Handles radTalvobex.CheckedChanged
        ' CheckedChanged also fires for the radio being unchecked, so work runs only for the newly
        ' selected issuer.
        If radTalvobex.Checked Then
            Dim rfcEmpresa As String
            rfcEmpresa = "ASA100309A84"


            CargarDatosEmpresaTalvobex(rfcEmpresa)
            ' Certificate, key, key password and XML output path come from the Conf.ini section
            ' named EMPRESA followed by the RFC. An empty string is used when an entry is absent.
            rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "RUTACER", "")
            rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "RUTAKEY", "")
            passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "CLAVEPRIVADA", "")
            RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "RUTAXML", "")


            ' The issuer fields are filled from globals that CargarDatosEmpresaTalvobex is
            ' expected to have set for this RFC.
            txtRFC.Texto = gloRFC
            txtNombreRazon.Texto = gloEMPRESA

            CargaCuentasDestino(txtRFC.Texto)

            txtCP.Texto = gloCP
            ' txtCP ends up holding gloLUGAREXPEDICION. The gloCP value set just before is
            ' replaced at once.
            txtCP.Texto = gloLUGAREXPEDICION

        End If
    End Sub

    Private Sub radGeyser_CheckedChanged(sender As Object, e As EventArgs) Handles radGeyser.CheckedChanged
        If radGeyser.Checked Then
            Dim rfcEmpresa As String
            rfcEmpresa = "SFG950125RL4"
            ' Both issuers load their data through CargarDatosEmpresaTalvobex. Only the RFC
            ' differs.
            CargarDatosEmpresaTalvobex(rfcEmpresa)
            rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "RUTACER", "")
            rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "RUTAKEY", "")
            passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "CLAVEPRIVADA", "")
            RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & rfcEmpresa, "RUTAXML", "")

            ' As in the other issuer handler, these globals must already hold the selected
            ' issuer's data before the destination accounts load by its RFC.
            txtRFC.Texto = gloRFC
            txtNombreRazon.Texto = gloEMPRESA

            CargaCuentasDestino(txtRFC.Texto)

            txtCP.Texto = gloCP
            txtCP.Texto = gloLUGAREXPEDICION


        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Shows the active RFC, certificate, key and XML paths and the web service user, with the
        ' password masked.
        MsgBox("RFC: " & RFC & vbNewLine & "RUTA CER: " & rutaCertificado & vbNewLine & "RUTAKEY: " & rutaKey & "RUTAXML: " & RutaXML & "USER: " & USUARIOWS & "PASS: ********")
    End Sub


    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click


        Dim res As MsgBoxResult

        res = MsgBox("¿Deseas cancelar el complemento de pago?", vbQuestion + vbYesNo + vbDefaultButton2)
        If res = vbNo Then Exit Sub

        Dim c As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        c.Conexion(cnn)

        Dim Monto As Double
        Dim Folio As String
        Dim Serie As String

        ' Balance restores and the status change share one transaction, so either every update
        ' applies or the rollback undoes them all.
        Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction()
        Try
        For I As Integer = 0 To Grid.Rows.Count - 1

            Serie = Grid("SERIE", I).Value
            Folio = Grid("FOLIO", I).Value
            ' Every grid row is reversed, whether or not SEL is checked.
            Monto = Grid("ABONO", I).Value

            ' Adds the row's ABONO back to REMANENTE and removes one partial payment. For example,
            ' a balance of 50 after a 150 payment returns to 200.
            c.EjecutaSQLAtomico("UPDATE CFDI SET REMANENTE = REMANENTE + " & Monto & ", PARCIALIDAD=PARCIALIDAD-1 WHERE SERIE='" & Replace(Serie, "'", "''") & "' AND FOLIO=" & Val(Folio), cnn, trn)
        Next


        ' Marks the payment CFDI itself with ST 'C' and STATUS 0. This only cancels it locally;
        ' SAT cancellation is a separate button.
        c.EjecutaSQLAtomico("UPDATE CFDI SET ST='C', STATUS=0  WHERE SERIE='" & Replace(txtSeriePago.Texto, "'", "''") & "' AND FOLIO=" & Val(txtFolioPago.Texto), cnn, trn)
        trn.Commit()
        Catch ex As Exception
            trn.Rollback()
            Mensaje.Mensaje("No se pudo cancelar el complemento de pago", ex.Message, True, False, True)
            Exit Sub
        Finally
            cnn.Close()
        End Try

        ' The button is disabled only after a successful commit. A failed attempt leaves it
        ' enabled for a retry.
        btnCancelar.Enabled = False
        lblCancelado.Visible = True


        Mensaje.Mensaje("REP Cancelado en el sistema con éxito", "Ahora deberás cancelarlo ante el SAT", True, False, True)

        Exit Sub

    End Sub
    Private Sub btnCancelarsat_Click(sender As Object, e As EventArgs) Handles btnCancelarsat.Click
        ' frmCancelarSAT40 receives the UUID, series and folio. The form only shows the red notice
        ' when it returns Ok, and it changes no local database rows here.
        Dim c As New frmCancelarSAT40
        c.UUID = txtUUID.Text
        c.Serie = txtSeriePago.Texto
        c.Folio = txtFolioPago.Texto
        c.ShowDialog()
        If c.Ok Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"

        End If


    End Sub
    ''' <summary>
    ''' One bank account entry: account number, bank RFC and bank name.
    ''' </summary>
    Private Structure sCuentas
        Dim Cuenta As String
        Dim RFCBanco As String
        Dim NombreBanco As String
    End Structure

    ''' <summary>
    ''' Holds a product or service key and a unit key.
    ''' </summary>
    Private Structure tComplemento
        Dim CLAVEPRODSERV As String ' Recupera la clave de un producto o servicio de la propiedad de instancia ClaveProdServ Si el objeto está correctamente definido se regresa la cadena con la clave del producto o servicio, en caso contrario, se genera una excepción
        Dim CLAVEUNIDAD As String  'Expresa la cantidad y alguna unidad de cantidad definida por el SAT 
    End Structure

    Private Sub txtMonto_Load(sender As Object, e As EventArgs) Handles txtMonto.Load

    End Sub

    Private Sub txtMonto_txtLostFocus() Handles txtMonto.txtLostFocus
        'ABONA EN OTRAS FACTURAS
        Dim MontoAAbonar As Double
        Dim MontoFactura As Double

        'LIMPIA
        For I As Integer = 0 To Grid.Rows.Count - 1
            ' Clearing first means a new amount always replaces the previous distribution instead
            ' of adding to it.
            Grid(Grid.Columns("SEL").Index, I).Value = Nothing
            Grid("ABONO", I).Value = 0
        Next

        MontoAAbonar = txtMonto.Valor

        'RECORRE HASTA COMPLETAR 
        For I As Integer = 0 To Grid.Rows.Count - 1
            Grid(Grid.Columns("SEL").Index, I).Value = True
            MontoFactura = Grid("REMANENTE", I).Value

            ' With an amount of 0, the first row is still marked SEL with ABONO 0 before the loop
            ' exits.
            If MontoAAbonar >= MontoFactura Then
                Grid("ABONO", I).Value = MontoFactura
                MontoAAbonar = MontoAAbonar - MontoFactura
            ElseIf MontoAAbonar < MontoFactura Then
                Grid("ABONO", I).Value = MontoAAbonar
                MontoAAbonar = 0
            End If

            If MontoAAbonar = 0 Then
                Sumas()
                Exit Sub
            End If
        Next


        Sumas()


    End Sub

    Private Sub txtDocumento_Load(sender As Object, e As EventArgs) Handles txtDocumento.Load

    End Sub

    Private Sub txtDocumento_txtLostFocus() Handles txtDocumento.txtLostFocus
        ' The document number and the operation number mirror each other, so whichever field is
        ' left last sets both.
        txtNumOperacion.Texto = txtDocumento.Texto
    End Sub

    Private Sub txtNumOperacion_txtLostFocus() Handles txtNumOperacion.txtLostFocus
        txtDocumento.Texto = txtNumOperacion.Texto
    End Sub

End Class
