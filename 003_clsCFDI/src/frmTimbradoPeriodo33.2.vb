' Prints or exports the invoice chosen by series and folio, and handles the smaller controls of
' the stamping form. The print path asks for a format, calls GeneraQR, and reads the invoice
' header with its client and its line items in one batch. It writes both tables as an XML file
' with schema on the application drive, then passes that path, the client's e-mail and the invoice
' data to a report object that builds a PDF. Other handlers set the payment condition, edit a line
' description, open the cancellation and UUID lookup dialogs, and load issuer data and certificate
' settings from an INI file.
Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Data
Imports System.Data.SqlClient
Imports ThoughtWorks.QRCode
Imports clsCFDI.modCFDI
Imports BrataVan
Imports QuasaRo
Imports clsDocto
Imports FenlaTix

Partial Public Class frmTimbradoPeriodo33
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays as declared until a cancellation is confirmed, then shows a red cancellation notice.
    ''' </summary>
    Private WithEvents txtArea As System.Windows.Forms.RichTextBox
    Private WithEvents tabControl As System.Windows.Forms.TabControl

    Private Structure tComplemento
        Public CLAVEPRODSERV As String
        Public CLAVEUNIDAD As String
    End Structure

    Private Structure tDescripcion
        Public DESCRIPCIONCLAVE As String
        Public DESCRIPCIONUNIDAD As String
    End Structure

    ''' <summary>
    ''' Groups subtotals and discounts split into 0 and 16 columns, with IVA and IEPS totals beside
    ''' them.
    ''' </summary>
    Private Structure TicK
        Public SubTotalT0 As Double
        Public SubTotalT16 As Double
        Public DesctoT0 As Double
        Public DesctoT16 As Double
        Public IVA As Double
        Public IEPS As Double
    End Structure


    ''' <summary>
    ''' Shared fields, so the values Label4_Click loads from the INI file are seen by every instance
    ''' of this form.
    ''' </summary>
    Private Shared rutaCertificado As String
    Private Shared rutaKey As String
    Private Shared passwordKey As String


    ''' <summary>
    ''' Steps run in a fixed order: choose a format, generate the QR, open the connection, read the
    ''' data, write the XML, close, look up the e-mail, then build the report. The report must come
    ''' last because it receives the XML path written here.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        Dim frm As New frmRuta
        frm.ShowDialog()

        ' If the format dialog is dismissed, nothing is generated, read or written.
        If frm.Ok = False Then
            frm = Nothing
            Exit Sub
        End If

        Dim Formato As String = frm.Formato
        frm = Nothing

        Dim Ruta As String

        Me.Cursor = Cursors.WaitCursor
        GeneraQR()

        Dim objConex As New clsConexiones.clsConexiones
        Dim CONNECT As New SqlClient.SqlConnection
        Dim DRAux As DataRow
        Dim idcfdi As Long
        ' The cursor is reset here because the Try that restores it further down has not started
        ' yet.
        If objConex.Conexion(CONNECT) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Try
        Dim ds As DataSet

        Dim Comando As String
        ds = New DataSet

        ' Quotes are doubled so the series fits inside the SQL literal. Val turns the folio text
        ' into a number, so "12A" gives 12 and an empty box gives 0.
        Dim sSerie As String = Replace(txtSerie.Texto, "'", "''")
        Dim lFolio As Long = CLng(Val(txtFolio.Texto))

        Comando = "SELECT     dbo.CFDI.*, dbo.CLIENTES.* " & _
                   "FROM   dbo.CFDI INNER JOIN " & _
                                " dbo.CLIENTES ON dbo.CFDI.CLIENTE = dbo.CLIENTES.CLAVE " & _
                   " WHERE CFDI.SERIE='" & sSerie & "' AND CFDI.FOLIO=" & lFolio

        Dim DT2 As New DataTable
        ' Rows(0) needs at least one matching invoice; with none it throws, and the Finally below
        ' still closes the connection.
        DT2 = objConex.LeerSQL("SELECT ID FROM CFDI WHERE SERIE='" & sSerie & "' AND FOLIO=" & lFolio, CONNECT)

        DRAux = DT2.Rows(0)
        idcfdi = CType(DRAux(0), Long)

        ' Appending the second statement after a semicolon makes one Fill return two result sets.
        ' Lines come ordered by their ID, and the inner joins drop any line whose code has no
        ' inventory, product-key or unit match.
        Comando = Comando & ";SELECT     TOP (100) PERCENT dbo.CLAVEPRODSERV.DESCRIPCION AS DESCRIPCIONCLAVESAT, dbo.UNIDADES.NOMBRE AS DESCRIPCIONUNIDADSAT, dbo.CFDI_PART.CANTIDAD, dbo.CFDI_PART.UNIDAD, " & _
                " dbo.CFDI_PART.CODIGO, dbo.CFDI_PART.IMPUESTO, dbo.CFDI_PART.PRECIOUNISD, dbo.CFDI_PART.IMPORTESD, dbo.CFDI_PART.PRECIOUNICD, dbo.CFDI_PART.IMPORTECD, " & _
          " dbo.CFDI_PART.DESCRIPCION, dbo.CFDI_PART.CLAVEPRODSERV, dbo.CFDI_PART.CLAVEUNIDAD, dbo.CFDI_PART.IMPORTEIVA, dbo.CFDI_PART.IMPORTEIEPS, dbo.CFDI_PART.NUMLIBRE1, dbo.CFDI_PART.NUMLIBRE2, dbo.CFDI_PART.TXTLIBRE1,  " & _
          " dbo.CFDI_PART.PORC_IVA, dbo.CFDI_PART.PORC_IEPS, dbo.CFDI_PART.DESCUENTO_PORC, dbo.INVENTARIO.UMEDIDA, dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.P_IEPS, " & _
          " dbo.INVENTARIO.LINEA, dbo.INVENTARIO.MARCA, dbo.INVENTARIO.PROVEEDOR, dbo.INVENTARIO.ROTACION, dbo.INVENTARIO.CLASIFICACION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, dbo.INVENTARIO.PRECIO6, dbo.INVENTARIO.PRECIO7, dbo.INVENTARIO.PRECIO8 " & _
" FROM         dbo.CFDI_PART INNER JOIN " & _
                    " dbo.INVENTARIO ON dbo.CFDI_PART.CODIGO = dbo.INVENTARIO.CODIGO INNER JOIN " & _
                    " dbo.CLAVEPRODSERV ON dbo.INVENTARIO.CLAVEPRODSERV = dbo.CLAVEPRODSERV.CLAVE INNER JOIN " & _
                    " dbo.UNIDADES ON dbo.INVENTARIO.CLAVEUNIDAD = dbo.UNIDADES.CLAVE " & _
                    " WHERE dbo.CFDI_PART.IDCFDI=" & idcfdi & " ORDER BY dbo.CFDI_PART.ID"


        Dim sda As New SqlDataAdapter(Comando, CONNECT)
        sda.Fill(ds)

        ' Tables are renamed in the order the statements ran, and WriteXml uses these names as
        ' element names in the file.
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"

        Ruta = AppPath()

        ' The root of the application path is the drive, e.g. C:\App gives
        ' C:\XML\CFDI.xml.
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\CFDI.xml"

        ' WriteSchema stores the schema in the file, so a reader gets back the column types, not
        ' only text.
        ds.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Finally
        ' Runs whether the queries succeed or throw, so the cursor is restored and the connection
        ' closed either way.
        Me.Cursor = Cursors.Default

        CONNECT.Close()
        End Try
        ''------------EMAIL CTE-----------------------------
        Dim objProcedures As New clsProcedures.clsProcedures
        Dim sEmailTo As String
        ' The e-mail is found by the form's Cliente value and lowercased before it goes to the
        ' report object.
        sEmailTo = objProcedures.BuscaEmail(Cliente)
        sEmailTo = LCase(sEmailTo)
        objProcedures = Nothing
        '/---------------------------------------------

        Dim objRpt As New ReportesImpresiones.clsReportesImpresiones
        ' Exportar and Modo PDF are set before SeleccionFormato, which gets the chosen format and
        ' the XML path.
        objRpt.Exportar = True
        objRpt.EmailCliente = sEmailTo
        objRpt.Serie = txtSerie.Texto
        ' Here the folio is read with Val as above, so it matches the folio used in the queries.
        objRpt.Folio = CLng(Val(txtFolio.Texto))
        objRpt.Monto = txtTotal.Valor
        objRpt.Emisor = txtRFC.Texto
        objRpt.Receptor = txtRFCCliente.Texto
        objRpt.Fecha = FechaEmisionTimbrado
        objRpt.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.PDF

        objRpt.SeleccionFormato(Formato, Ruta)
        objRpt = Nothing
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Disables itself first so the tick acts only once, then selects the fourth tab (index 3).
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Timer1.Enabled = False
        tabControl.SelectTab(3)
    End Sub


    ''' <summary>
    ''' Only the option becoming checked writes the condition; the unchecked event leaves the text
    ''' unchanged.
    ''' </summary>
    Private Sub optUnaSola_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUnaSola.CheckedChanged
        If optUnaSola.Checked = True Then txtCondicionesPago.Texto = "CONTADO"
    End Sub

    Private Sub optParcialidades_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optParcialidades.CheckedChanged
        If optParcialidades.Checked = True Then txtCondicionesPago.Texto = "CREDITO"
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows the loaded settings for checking, with the password always masked.
        MsgBox("RFC: " & RFC & vbCrLf & "RUTA CER: " & rutaCertificado & vbCrLf & "RUTAKEY: " & rutaKey & "RUTAXML: " & RutaXML & "USER: " & USUARIOWS & "PASS: ********")

    End Sub

    ''' <summary>
    ''' The lookup is filtered by the current client; the relation field changes only when the
    ''' dialog is confirmed.
    ''' </summary>
    Private Sub txtUUIDRelacion_btnClick() Handles txtUUIDRelacion.btnClick
        Dim frm As New frmAyudaUUID
        frm.Cliente = Cliente
        frm.NombreCliente = txtNombreCliente.Texto
        frm.ShowDialog()

        If frm.Ok = True Then
            txtUUIDRelacion.Texto = frm.UUID
        End If

    End Sub

    Private Sub txtUUIDRelacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUUIDRelacion.Load

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        AyudaF1("http://ayuda.example/recomendaciones-cfdi-33")
    End Sub

    ''' <summary>
    ''' The string is handed to Process.Start, which opens it with the shell's default handler.
    ''' </summary>
    Public Sub AyudaF1(ByVal Ruta As String)
        Dim strRuta As String
        strRuta = System.IO.Directory.GetCurrentDirectory.ToString
        System.Diagnostics.Process.Start(Ruta)


    End Sub

    Private Sub gridPartidas_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPartidas.CellContentClick

    End Sub



    ''' <summary>
    ''' Descriptions can be edited only while btnAceptar is enabled. The edited text goes back into
    ''' the same grid cell only when the dialog is confirmed.
    ''' </summary>
    Private Sub gridPartidas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPartidas.CellDoubleClick
        If btnAceptar.Enabled = False Then Exit Sub

        Dim frm As New frmDatosRenglon
        Dim row As Integer
        row = e.RowIndex

        frm.Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, row).Value

        frm.ShowDialog()

        If frm.Ok = True Then
            gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, row).Value = frm.Descripcion
        End If

        frm = Nothing

    End Sub

    ''' <summary>
    ''' The cancellation dialog gets the UUID, series and folio; on success only the on-screen
    ''' notice changes here.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        Dim frm As New frmCancelarSAT40
        frm.UUID = txtUUID.Text
        frm.Serie = txtSerie.Texto
        frm.Folio = txtFolio.Texto
        frm.ShowDialog()
        If frm.Ok = True Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"

        End If

    End Sub

    Private Sub chkPrevio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrevio.CheckedChanged
        ' The relation label and field are shown together, and only while chkPrevio is checked.
        lblUUIDRelacion.Visible = chkPrevio.Checked
        txtUUIDRelacion.Visible = chkPrevio.Checked
    End Sub

    Private Sub cboMoneda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Index 0 is treated as the base currency, so any other choice shows the exchange-rate
        ' fields.
        If cboMoneda.SelectedIndex > 0 Then
            lblTipoCambio.Visible = True
            txtTipoCambio.Visible = True
        Else
            lblTipoCambio.Visible = False
            txtTipoCambio.Visible = False
        End If
    End Sub

    Private Sub lblVigencia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Adenda()
    End Sub

    Private Sub Label37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Unlocks every total box so the amounts can be typed by hand.
        txtSubTotalAntes.Enabled = True
        txtDescuento.Enabled = True
        txtSubtotal.Enabled = True
        txtIVA.Enabled = True
        txtIEPS.Enabled = True
        txtTotal.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads Empresa2.ini from the application folder into the globals, the shared certificate
    ''' fields and the header boxes. A missing file changes nothing.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''/-------------LEER INI CON DATOS PARA SABER RUTA CER, KEY Y PASS
        Dim cRutaDeIni = AppPath() & "\Empresa2.ini"
        If File.Exists(cRutaDeIni) Then

            gloEMPRESA = ObtenerDatosIni(cRutaDeIni, "DATOS", "EMPRESA", "")
            gloRFC = ObtenerDatosIni(cRutaDeIni, "DATOS", "RFC", "")
            gloCP = ObtenerDatosIni(cRutaDeIni, "DATOS", "CP", "")
            ' The place of issue is copied from the postal code, not read as a key of its own.
            gloLUGAREXPEDICION = gloCP
            rutaCertificado = ObtenerDatosIni(cRutaDeIni, "DATOS", "RUTACER", "")
            rutaKey = ObtenerDatosIni(cRutaDeIni, "DATOS", "RUTAKEY", "")
            passwordKey = ObtenerDatosIni(cRutaDeIni, "DATOS", "CLAVEPRIVADA", "")
            gloREGIMEN = ObtenerDatosIni(cRutaDeIni, "DATOS", "REGIMEN", "")

            txtRFC.Texto = gloRFC
            RFC = gloRFC
            txtNombreRazon.Texto = gloEMPRESA
            txtCP.Texto = gloCP
            BuscaEnCombo(cboRegimen, gloREGIMEN)
            txtLugarExpedicion.Texto = gloLUGAREXPEDICION

        Else
            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' Enum values match the numbers 1 and 2 explicitly, so code that stores them as integers keeps
    ''' that mapping.
    ''' </summary>
    Public Enum tipoTimbrado As Integer
        ingreso = 1
        egreso = 2
    End Enum

End Class
