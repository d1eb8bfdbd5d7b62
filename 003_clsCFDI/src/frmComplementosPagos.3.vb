' Saves a stamped payment document and loads the lists that the payment form's combos need.
' GrabaDatosCFDI reads stamp attributes from the XML file named after the payment series and
' folio. It then builds a one-row header and a single "Pago" line and stores them through
' clsDocto. When a positive id comes back, it writes the payment record, advances the series folio
' and, for each selected grid row, writes a payment detail and lowers that invoice's remaining
' balance. LeerAtributo and Certificado both reload that same file, so it must already exist under
' RutaXML. The loaders fill combos together with parallel arrays whose entry i matches combo item
' i as filled.
Imports <xmlns:s="http://www.sat.gob.mx/esquemas/retencionpago/1">
Imports <xmlns:cfdi="http://www.sat.gob.mx/cfd/3">
Imports System.Data.SqlClient


Partial Public Class frmComplementosPagos
    Inherits System.Windows.Forms.Form

    Private Sub GrabaDatosCFDI()
        ' The path is RutaXML, a backslash, the series and the folio joined directly, then ".xml".
        ' For example, series "P" with folio "15" gives RutaXML\P15.xml. Each LeerAtributo call
        ' below loads and parses this file again.
        Path = RutaXML & "\" & txtSeriePago.Texto & txtFolioPago.Texto & ".xml"
        strSelloSAT = LeerAtributo("SelloSAT", Path)
        strSelloCFD = LeerAtributo("SelloCFD", Path)
        strUUID = LeerAtributo("UUID", Path)
        txtUUID.Text = strUUID
        strCertificadoSAT = LeerAtributo("NoCertificadoSAT", Path)
        fechaTimbrado = LeerAtributo("FechaTimbrado", Path)
        RfcProvCertif = LeerAtributo("RfcProvCertif", Path)
        ' NoCertificado comes from the document's root element, not from the stamp, so it is read
        ' by Certificado instead of LeerAtributo.
        noCertificado = Certificado(Path)

        Dim CrearTabla As New clsCrearTablas.clsCrearTablas
        Dim dtCFDI As DataTable = CrearTabla.CFDI(False, False)
        Dim drCFDI, drCFDIDet As DataRow
        '-- Cabecera
        drCFDI = dtCFDI.NewRow
        ' Address fields are blank and both countries are fixed to "MEXICO". Every amount is zero
        ' except TOTAL, which carries the payment amount.
        With drCFDI
            .Item("ST") = "A"
            .Item("ADUANANOMBRE") = txtCliente.Texto
            .Item("CLIENTE") = txtCliente.Texto
            .Item("TipoComprobante") = cboTipoDocto.Text
            .Item("SERIE") = txtSeriePago.Texto
            .Item("FOLIO") = txtFolioPago.Texto
            .Item("STATUS") = 1
            .Item("FECHAHORA") = txtFecha.Texto
            .Item("CERTIFICADO") = noCertificado
            .Item("CONDICIONESPAGO") = ""
            .Item("FORMAPAGO") = cboForma.Text
            ' The payment method is fixed here rather than taken from any combo.
            .Item("METODOPAGO") = "PUE"
            .Item("CADENAORIGINAL") = CadenaOriginal
            .Item("SELLODIGITAL") = SelloDigital
            .Item("PORCENTDESC") = 0
            .Item("SUBTOTALAD") = 0
            .Item("IMPORTEDESC") = 0
            .Item("SUBTOTALDD") = 0
            .Item("IVA") = 0
            .Item("TOTAL") = txtMontoTotal.Valor
            ' Receptor
            .Item("RECEPRFC") = txtRFCCliente.Texto
            .Item("RECEPNOMBRE") = txtNombreCliente.Texto
            .Item("RECEPCALLE") = ""
            .Item("RECEPNUMEXT") = ""
            .Item("RECEPNUMINT") = ""
            .Item("RECEPCOLONIA") = ""
            .Item("RECEPLOCALIDAD") = ""
            .Item("RECEPREFERENCIA") = ""
            .Item("RECEPMUNICIPIO") = ""
            .Item("RECEPESTADO") = ""
            .Item("RECEPPAIS") = "MEXICO"
            .Item("RECEPCODPOS") = txtCPCliente.Texto
            .Item("REGIMENCLIENTE") = DameRegimen(txtRegimenCliente.Texto)
            ' Emisor
            .Item("EMISORRFC") = txtRFC.Texto
            .Item("EMISORNOMBRE") = txtNombreRazon.Texto
            .Item("EMISORCALLE") = ""
            .Item("EMISORNUMEXT") = ""
            .Item("EMISORNUMINT") = ""
            .Item("EMISORCOLONIA") = ""
            .Item("EMISORLOCALIDAD") = ""
            .Item("EMISORREFERENCIA") = ""
            .Item("EMISORMUNICIPIO") = ""
            .Item("EMISORESTADO") = ""
            .Item("EMISORPAIS") = "MEXICO"
            .Item("EMISORCODPOS") = txtCP.Texto
            .Item("XML") = strXML
            .Item("UUID") = strUUID
            .Item("fechaTimbrado") = fechaTimbrado
            .Item("SELLOCFD") = strSelloCFD
            .Item("CETIFICADOSAT") = strCertificadoSAT
            .Item("SelloSAT") = strSelloSAT

            .Item("FECHA") = Date.Now
            .Item("OBSERVACIONES") = ""
            .Item("FECHA_VENC") = Date.Now
            ' Set as a side effect inside the header block. It is an eight-character
            ' year-month-day string taken at save time, not the stamp's own date.
            FechaEmisionTimbrado = Date.Now.ToString("yyyyMMdd")
            .Item("CTAPAGO") = ""
            .Item("RFCPROVCERTIF") = RfcProvCertif
            .Item("USOCFDI") = "P01"
            .Item("DESCRIPCIONUSOCFDI") = cboUSOCFDI.Text
            ' Regime combo items are built by LlenaUSO as "[code] description". Mid from position
            ' 2 for 3 characters takes the code, and Mid from position 7 takes the description.
            ' For example, "[ABC] General" yields "ABC" and "General". This split only lines up
            ' for three-character codes.
            .Item("REGIMEN") = Mid(cboRegimen.Text, 2, 3)
            .Item("DESCRIPCIONREGIMEN") = Mid(cboRegimen.Text, 7)
            .Item("REFERENCIA") = "OJO"
        End With
        dtCFDI.Rows.Add(drCFDI)

        'Partidas; un solo registro ya que es un pago
        Dim dtCFDIDet As DataTable = CrearTabla.CFDIPart
        ' The payment is recorded as one line: quantity 1, description "Pago", with every price,
        ' amount and tax set to zero.
        drCFDIDet = dtCFDIDet.NewRow
        With drCFDIDet
            .Item("CANTIDAD") = 1
            .Item("UNIDAD") = ""
            .Item("CODIGO") = ""
            .Item("PORC_IVA") = 0
            .Item("PORC_IEPS") = 0
            .Item("DESCRIPCION") = "Pago"
            .Item("PRECIOUNISD") = 0
            .Item("IMPORTESD") = 0
            .Item("PRECIOUNICD") = 0
            .Item("IMPORTECD") = 0
            .Item("CLAVEPRODSERV") = "84111506"
            .Item("CLAVEUNIDAD") = "ACT"
            .Item("IMPORTEIVA") = 0
            .Item("IMPORTEIEPS") = 0
        End With
        dtCFDIDet.Rows.Add(drCFDIDet)

        ' Grabar Documento
        Dim Docto As New clsDocto.clsDocto
        Dim Cnx As New SqlConnection
        Dim Conex As New clsConexiones.clsConexiones
        ' The same connection Cnx is handed to the document save and to every later write and
        ' update, so all of them run through it.
        Conex.Conexion(Cnx)
        Try
        ' Only a positive id leads to the payment, folio and detail writes. Otherwise nothing more
        ' is written, but the buttons below are still switched off.
        Dim IDCFDI As Long = Docto.GrabaDocto(dtCFDI, dtCFDIDet, "CFDI", Cnx)
        ' Termina Grabar documento ------------------------
        Dim Conex2 As New clsConexiones.clsConexiones
        If IDCFDI > 0 Then
            Dim dtPagos As New DataTable
            dtPagos = CrearTabla.Pagos()
            Dim drPagos As DataRow
            drPagos = dtPagos.NewRow
            With drPagos
                .Item("IDCFDI") = IDCFDI
                .Item("MONTO") = txtMontoTotal.Valor
                .Item("NUM_OPERACION") = txtNumOperacion.Texto
                .Item("RFCEMISORCTAORD") = RFCCuentaEmisor
                .Item("NOMBREBANCOCTAORD") = BancoEmisor
                .Item("CTAORDENANTE") = CuentaEmisor
                .Item("RFCEMISORCTABEN") = RFCCuentaReceptor
                .Item("CTABENEFICIARIO") = CuentaReceptor
                .Item("NOMBREBANCOCTABEN") = BancoReceptor
                .Item("FECHAPAGO") = auxFechaPago.ToString("yyyy-MM-ddTHH:mm:ss") '"2014-08-20T12:52:45"
            End With
            dtPagos.Rows.Add(drPagos)
            'A) Grabar Pagos
            Conex2.Grabar("PAGOS", dtPagos, Cnx)
            'B) Incrementar Folio
            Conex2.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO+1 WHERE SERIE='" _
            & Replace(txtSeriePago.Texto, "'", "''") & "' AND TIPO='PAGOS'", Cnx)
            'C) Recorrer grid y grabar partidas que se marcaron
            For i As Integer = 0 To Grid.Rows.Count - 1
                ' A row is taken as selected when its SEL cell holds a value; a cell that was
                ' never set is skipped.
                If Not Grid.Item(Grid.Columns("SEL").Index, i).Value = Nothing Then ' está seleccionado
                    ' A fresh detail table is built for each selected row. Three Double columns
                    ' defaulting to 0 are added to it, and each table is saved on its own.
                    Dim dtPagosDetalle As New DataTable
                    dtPagosDetalle = CrearTabla.DetallePagos
                    Dim ColumnaIVA0 As New DataColumn("BASEIVA0")
                    ColumnaIVA0.DataType = System.Type.GetType("System.Double")
                    ColumnaIVA0.DefaultValue = 0
                    dtPagosDetalle.Columns.Add(ColumnaIVA0)
                    Dim ColumnaIVA16 As New DataColumn("BASEIVA16")
                    ColumnaIVA16.DataType = System.Type.GetType("System.Double")
                    ColumnaIVA16.DefaultValue = 0
                    dtPagosDetalle.Columns.Add(ColumnaIVA16)
                    Dim ColumnaImp16 As New DataColumn("IMPUESTO16")
                    ColumnaImp16.DataType = System.Type.GetType("System.Double")
                    ColumnaImp16.DefaultValue = 0
                    dtPagosDetalle.Columns.Add(ColumnaImp16)
                    Dim drPagosDetalle As DataRow = dtPagosDetalle.NewRow
                    With drPagosDetalle
                        .Item("IDCFDI") = IDCFDI
                        .Item("UUID") = Grid.Item("UUID", i).Value
                        .Item("SERIE") = Grid.Item("SERIE", i).Value
                        .Item("FOLIO") = Grid.Item("FOLIO", i).Value
                        ' The installment number is the grid's count plus one; a row showing 2 is
                        ' saved as 3. The UPDATE below adds 1 to the stored count to match.
                        .Item("PARCIALIDAD") = Grid.Item("PARCIALIDAD", i).Value + 1
                        .Item("IMPSALDOANT") = Grid.Item("REMANENTE", i).Value
                        .Item("IMPPAGADO") = Grid.Item("ABONO", i).Value
                        ' The remaining balance is the prior balance minus this payment, for
                        ' example 1000 − 400 = 600. The UPDATE below subtracts the same ABONO from
                        ' the invoice's REMANENTE.
                        .Item("IMPSALDOINSOLUTO") = Grid.Item("REMANENTE", i).Value - Grid.Item("ABONO", i).Value
                        ' CalculoIVA is given the invoice's series, folio and payment. Its
                        ' AbonoT0, AbonoT16 and AbonoIVA fields fill the three added columns.
                        Dim AbonosPorIva As sIVAS = CalculoIVA(Grid.Item("SERIE", i).Value, Grid.Item("FOLIO", i).Value, Grid.Item("ABONO", i).Value)
                        .Item("BASEIVA0") = AbonosPorIva.AbonoT0
                        .Item("BASEIVA16") = AbonosPorIva.AbonoT16
                        .Item("IMPUESTO16") = AbonosPorIva.AbonoIVA
                    End With
                    dtPagosDetalle.Rows.Add(drPagosDetalle)
                    'B) Grabar detalle del pago
                    Conex2.Grabar("DETALLE_PAGOS", dtPagosDetalle, Cnx)
                    'C) Actualizar cuenta por cobrar de la factura
                    Conex2.EjecutaSQL("UPDATE CFDI SET REMANENTE=REMANENTE - " _
                    & CDbl(Grid.Item("ABONO", i).Value) & ", PARCIALIDAD=PARCIALIDAD + 1 WHERE SERIE='" _
                    & Replace(Convert.ToString(Grid.Item("SERIE", i).Value), "'", "''") & "' AND FOLIO='" _
                    & Replace(Convert.ToString(Grid.Item("FOLIO", i).Value), "'", "''") & "'", Cnx)
                End If
            Next
            ' The connection is closed here and again in the Finally block below on every path.
            Cnx.Close()
        End If
        Finally
            ' Runs whether GrabaDocto or any later write throws or not.
            Cnx.Close()
        End Try
        Docto = Nothing

        ' Reached only when no exception escaped the block above, including when no document id
        ' was returned.
        btnAceptar.Enabled = False      'Se desactiva el boton OK, para que no se duplique el documento
        btnImprimir.Enabled = True      'Activar boton para Imprimir el CFDI
        CType(txtFechaPago, Control).Enabled = False    'Ya no puede modificar la fecha de pago
    End Sub


    ''' <summary>
    ''' Loads the file and takes the first cfdi:Comprobante, then every cfdi:Complemento beneath it,
    ''' matching the prefixed names literally. Each Complemento is expected to hold a
    ''' tfd:TimbreFiscalDigital child. With several, the value from the last one is returned, and a
    ''' missing attribute gives an empty string. An empty path returns vbNullString without reading
    ''' anything.
    ''' </summary>
    Private Function LeerAtributo(ByVal Atributo As String, ByVal Path As String) As String
        LeerAtributo = vbNullString
        If Not String.IsNullOrEmpty(Path) Then
            Dim Doc As New System.Xml.XmlDocument
            Doc.Load(Path)
            Dim Comprobante As System.Xml.XmlNodeList = Doc.GetElementsByTagName("cfdi:Comprobante")
            Dim Complemento As System.Xml.XmlNodeList = CType(Comprobante(0), System.Xml.XmlElement).GetElementsByTagName("cfdi:Complemento")
            If Complemento.Count >= 1 Then
                For Each XmlTimbre As System.Xml.XmlElement In Complemento
                    LeerAtributo = XmlTimbre.Item("tfd:TimbreFiscalDigital").GetAttribute(Atributo)
                Next
            End If

        End If
    End Function

    ''' <summary>
    ''' Reads the NoCertificado attribute of the root element. Unlike LeerAtributo, it has no check
    ''' for an empty path before loading.
    ''' </summary>
    Private Function Certificado(ByVal Path As String) As String
        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(Path)
        Certificado = Doc.DocumentElement.Attributes("NoCertificado").InnerText
    End Function

    ''' <summary>
    ''' Looks up the product code in INVENTARIO and reads the first row returned. Both columns must
    ''' be non-null to be copied; otherwise the structure comes back with its default fields.
    ''' </summary>
    Private Function DameComplemento(ByVal Codigo As String) As tComplemento
        ' Pasamos el codigo del producto y nos regresa los datos SAT que necesita como son la unidad y clave SAT
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        Conexion.Conexion(Cnx)
        Dim Complemento As tComplemento
        Dim dt As New DataTable
        dt = Conexion.LeerSQL("SELECT CLAVEPRODSERV, CLAVEUNIDAD FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", Cnx)
        If dt(0)(0) IsNot DBNull.Value And dt(0)(1) IsNot DBNull.Value Then
            Complemento.CLAVEPRODSERV = dt(0)(0)
            Complemento.CLAVEUNIDAD = dt(0)(1)
        End If
        Cnx.Close()
        Cnx = Nothing
        Conexion = Nothing
        Return Complemento 'regresamos los datos SAT
    End Function

    ''' <summary>
    ''' Selects the first item equal to Buscar. If nothing matches, the current selection is left as
    ''' it was.
    ''' </summary>
    Private Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For i As Integer = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The regime items are built as "[REGIMEN] DESCRIPCION", ordered by REGIMEN, which is the
    ''' layout GrabaDatosCFDI slices with Mid.
    ''' </summary>
    Private Sub LlenaUSO()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        Conexion.Conexion(Cnx)
        Dim dt As New DataTable
        cboUSOCFDI.Items.Add("Por definir")
        ' The usage combo is fixed to a single disabled entry. The header always stores the code
        ' "P01", whatever this shows.
        cboUSOCFDI.SelectedIndex = 0
        cboUSOCFDI.Enabled = False
        dt = Conexion.LeerSQL("SELECT * FROM REGIMEN ORDER BY REGIMEN", Cnx)
        For Each campos In dt.Rows
            cboRegimen.Items.Add("[" & campos("REGIMEN") & "] " & campos("DESCRIPCION"))
        Next
        Cnx.Close()
    End Sub

    ''' <summary>
    ''' Each row adds "CLAVE DESCRIPCION" to cboForma and keeps CLAVE in FormaPago at the same
    ''' index, growing the array by one per row. The combo is not cleared first. The header stores
    ''' cboForma.Text, not the FormaPago key.
    ''' </summary>
    Private Sub LlenaFormas()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        Conexion.Conexion(Cnx)
        Dim dt As New DataTable
        dt = Conexion.LeerSQL("SELECT * FROM METODOS_PAGO ORDER BY CLAVE", Cnx)
        Dim i As Integer = 0
        For Each campos As DataRow In dt.Rows
            cboForma.Items.Add(campos("CLAVE") & " " & campos("DESCRIPCION"))
            ReDim Preserve FormaPago(i)
            FormaPago(i) = campos("CLAVE")
            i = i + 1
        Next
        Cnx.Close()
        Cnx = Nothing
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Clears the combo and rebuilds CuentasDestino row by row, so entry i holds the bank, bank RFC
    ''' and account for combo item i. When no rows come back, the array keeps its earlier contents.
    ''' </summary>
    Private Sub CargaCuentasDestino(RFCDestino As String)
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        Conexion.Conexion(Cnx)
        Dim dtCuentas As New DataTable
        dtCuentas = Conexion.LeerSQL("SELECT * FROM CUENTAS WHERE RFC='" & Replace(RFCDestino, "'", "''") & "'", Cnx)
        Dim i As Integer = 0
        cboCtaDestino.Items.Clear()
        For Each dr As DataRow In dtCuentas.Rows
            ReDim Preserve CuentasDestino(i)
            CuentasDestino(i).NombreBanco = dr("NOMBREBANCO")
            CuentasDestino(i).RFCBanco = dr("RFCBANCO")
            CuentasDestino(i).Cuenta = dr("CUENTA")
            cboCtaDestino.Items.Add("[" & dr("CUENTA") & "] " & dr("NOMBREBANCO"))
            i = i + 1
        Next
        Cnx.Close()
        Cnx = Nothing
        dtCuentas = Nothing
    End Sub


    ''' <summary>
    ''' Works like CargaCuentasDestino for the source accounts, but its labels have no space after
    ''' the closing bracket.
    ''' </summary>
    Private Sub CargaCuentasOrigen(RFCOrigen As String)
        cboCtaOrigen.Items.Clear()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        Conexion.Conexion(Cnx)
        Dim dtCuentas As New DataTable
        dtCuentas = Conexion.LeerSQL("SELECT * FROM CUENTAS WHERE RFC='" & Replace(RFCOrigen, "'", "''") & "'", Cnx)
        Dim i As Integer = 0
        For Each dr As DataRow In dtCuentas.Rows
            ReDim Preserve CuentasOrigen(i)
            CuentasOrigen(i).NombreBanco = dr("NOMBREBANCO")
            CuentasOrigen(i).RFCBanco = dr("RFCBANCO")
            CuentasOrigen(i).Cuenta = dr("CUENTA")
            cboCtaOrigen.Items.Add("[" & dr("CUENTA") & "]" & dr("NOMBREBANCO"))
            i = i + 1
        Next
        Cnx.Close()
        Cnx = Nothing
        dtCuentas = Nothing
    End Sub

    ''' <summary>
    ''' The form receives key presses from its child controls only when KeyPreview is on. Marking
    ''' Enter as handled stops its default action before Tab is sent, moving focus to the next
    ''' control.
    ''' </summary>
    Private Sub frmComplementoPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Esta funcion en este caso convierte el enter en tab y evitar usar la classe usercontrol
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
