' Windows Forms handlers for an invoice-stamping screen, plus builders for a retail-style
' requestForPayment addenda that is appended to an already stamped CFDI XML file. The handlers
' edit grid descriptions, open the cancellation dialog, toggle fields, correct and persist the
' client RFC, and reload issuer data from an ini file. Adenda calls each small builder in a fixed
' sequence, then loads the stamped file into the shared doc, appends the addenda and saves over
' the same path. Every builder creates its nodes through the shared doc, so doc must already exist
' before Adenda runs.
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient

Partial Public Class frmTimbrado40
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared across all instances of the form; the builders use it as the node factory and Adenda
    ''' later reloads it from disk.
    ''' </summary>
    Private Shared doc As XmlDocument 'xml

    'Variables para la adenda

#Region "TIMBRADO"

    ''' <summary>
    ''' Acts as a one-shot delayed refresh: the first tick refreshes the form and then stops the
    ''' timer, so later ticks only happen if something re-enables it.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Refrescar()
        Timer2.Enabled = False
    End Sub


    Private Sub gridPartidas_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellContentClick
    End Sub

    Private Sub gridPartidas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellDoubleClick
        ' When the accept button is disabled, the invoice is treated as locked and descriptions
        ' cannot be edited.
        If btnAceptar.Enabled = False Then
            Exit Sub
        End If
        ' Double-clicking the column header gives row index -1, which would make the grid lookup
        ' fail.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim frm As New frmDatosRenglon
        Dim indice As Integer = e.RowIndex
        frm.Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, indice).Value
        frm.ShowDialog()
        ' The grid cell is only overwritten when the dialog reports Ok; cancelling keeps the old
        ' description.
        If frm.Ok Then
            gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, indice).Value = frm.Descripcion
        End If
        frm = Nothing
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btnCancelarsat.Click
        ' Passes the invoice UUID, serie and folio to the cancellation dialog; the red message is
        ' shown only if that dialog reports success.
        Dim f As New frmCancelarSAT40
        f.UUID = txtUUID.Text
        f.Serie = txtSerie.Texto
        f.Folio = txtFolio.Texto
        f.ShowDialog()
        If f.Ok Then
            txtMensaje.Visible = True
            txtMensaje.ForeColor = Color.Red
            txtMensaje.Text = "CANCELADO ANTE EL SAT"
        End If
    End Sub

    Private Sub chkPrevio_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrevio.CheckedChanged
        ' The related-UUID fields are only shown while the previous-document option is checked.
        lblUUIDRelacion.Visible = chkPrevio.Checked
        txtUUIDRelacion.Visible = chkPrevio.Checked
    End Sub

    Private Sub cboMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMoneda.SelectedIndexChanged
        ' Any currency other than the first list entry shows the exchange-rate fields; index 0 and
        ' no selection (-1) hide them.
        If cboMoneda.SelectedIndex > 0 Then
            lblTipoCambio.Visible = True
            txtTipoCambio.Visible = True
        Else
            lblTipoCambio.Visible = False
            txtTipoCambio.Visible = False
        End If
    End Sub

    Private Sub lblObservaciones_Click(sender As Object, e As EventArgs) Handles lblObservaciones.Click
        Dim s As String = InputBox("Observaciones", "Observaciones", Observaciones)
        ' InputBox returns an empty string both on Cancel and on blank input, so the previous
        ' observations are kept and cannot be cleared here.
        If s = "" Then Exit Sub
        Observaciones = s
        ' The label text is what OrderId and LineItem later write as the "ON" reference, so this
        ' edit feeds the addenda.
        lblObservaciones.Text = s
    End Sub

    Private Sub Panel5_Paint(sender As Object, e As PaintEventArgs) Handles Panel5.Paint

    End Sub

    Private Sub btnCostoProm_Click(sender As Object, e As EventArgs) Handles btnCostoProm.Click
        Dim s As String = InputBox("RFC Correcto", "RFC Correcto", txtRFCCliente.Texto)
        ' Cancel or blank input leaves both the field and the database untouched.
        If s = "" Then Exit Sub
        txtRFCCliente.Texto = s
        'Cuando occeda esto grabarlo en Cliente
        Dim cnn2 As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        Try
            cnn2.Conexion(Conn)
            ' Persists the corrected RFC on the client record whose key is Cliente; single quotes
            ' in both values are doubled so they stay inside the SQL literals.
            cnn2.EjecutaSQL("UPDATE CLIENTES SET RFC='" + Replace(s, "'", "''") + "' WHERE CLAVE='" + Replace(Cliente, "'", "''") + "'", Conn)
        Finally
            ' Finally closes the connection even if the update throws; the exception itself still
            ' propagates to the caller.
            Conn.Close()
        End Try
    End Sub

    Private Sub Label37_Click(sender As Object, e As EventArgs) Handles Label37.Click
        'Permitir Modificar los Datos --- 
        txtSubTotalAntes.Enabled = True
        txtDescuento.Enabled = True
        txtSubtotal.Enabled = True
        txtIVA.Enabled = True
        txtIEPS.Enabled = True
        txtTotal.Enabled = True

    End Sub


    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        ' Issuer data is reloaded from Empresa2.ini in the application folder; if the file is
        ' missing nothing changes.
        Dim Arch As String = AppPath() + "\" + "Empresa2.ini"
        If Not (IO.File.Exists(Arch)) Then
            Exit Sub
        End If
        ' Every key defaults to an empty string when absent, so a partial ini file blanks the
        ' missing values rather than keeping the old ones.
        gloEMPRESA = ObtenerDatosIni(Arch, "DATOS", "EMPRESA", "")
        gloRFC = ObtenerDatosIni(Arch, "DATOS", "RFC", "")
        gloCP = ObtenerDatosIni(Arch, "DATOS", "CP", "")
        ' The place of issue is always set equal to the issuer postal code read just above.
        gloLUGAREXPEDICION = gloCP
        rutaCertificado = ObtenerDatosIni(Arch, "DATOS", "RUTACER", "")
        rutaKey = ObtenerDatosIni(Arch, "DATOS", "RUTAKEY", "")
        ' Certificate, key path and key password are refreshed together with the displayed issuer
        ' data.
        passwordKey = ObtenerDatosIni(Arch, "DATOS", "CLAVEPRIVADA", "")

        gloREGIMEN = ObtenerDatosIni(Arch, "DATOS", "REGIMEN", "")
        txtRFC.Texto = gloRFC
        RFC = gloRFC
        txtNombreRazon.Texto = gloEMPRESA
        txtCP.Texto = gloCP
        BuscaEnCombo(cboRegimen, gloREGIMEN)
        txtLugarExpedicion.Texto = gloLUGAREXPEDICION

    End Sub

#End Region
#Region "ADENDAS"

#Region "GENERAR ADENDA"

    Private Function Request() As XmlElement
        Dim requestForPaymentIdentification = doc.CreateElement("requestForPaymentIdentification")
        'entityType
        Dim entityType = doc.CreateElement("entityType")
        entityType.InnerText = "INVOICE"
        requestForPaymentIdentification.AppendChild(entityType)

        'uniqueCreatorIdentification --- FACTURA (SERIE+FOLIO)
        Dim uniqueCreatorIdentification = doc.CreateElement("uniqueCreatorIdentification")
        ' Serie and folio are concatenated with no separator, e.g. serie "A" and folio "15" give
        ' "A15".
        uniqueCreatorIdentification.InnerText = txtSerie.Texto + txtFolio.Texto
        requestForPaymentIdentification.AppendChild(uniqueCreatorIdentification)

        Return requestForPaymentIdentification
    End Function

    Private Function Special() As XmlElement
        Dim specialInstruction = doc.CreateElement("specialInstruction")
        specialInstruction.SetAttribute("code", "ZZZ")

        'text
        Dim text = doc.CreateElement("text")
        ' The invoice total is written as text in words through EnLetras.
        text.InnerText = EnLetras(txtTotal.Valor) 'TotalenLetras
        specialInstruction.AppendChild(text)

        Return specialInstruction
    End Function


    Private Function OrderId() As XmlElement
        Dim orderIdentification = doc.CreateElement("orderIdentification")
        'referenceIdentification
        Dim referenceIdentification = doc.CreateElement("referenceIdentification")
        referenceIdentification.SetAttribute("type", "ON")
        ' The reference comes from the observations label, so it carries whatever was last set
        ' through lblObservaciones_Click.
        referenceIdentification.InnerText = lblObservaciones.Text
        orderIdentification.AppendChild(referenceIdentification)

        'referenceDate
        Dim ReferenceDate = doc.CreateElement("ReferenceDate")
        Dim fechaReference As String = FechaVenc
        ' Rearranges a dd/mm/yyyy string into yyyy-mm-dd by character position: characters 7-10
        ' give the year, 4-5 the month, 1-2 the day; any other layout of FechaVenc yields a
        ' scrambled value.
        fechaReference = Mid(fechaReference, 7, 4) + "-" + Mid(fechaReference, 4, 2) + "-" + Mid(fechaReference, 1, 2)
        ReferenceDate.InnerText = fechaReference
        orderIdentification.AppendChild(ReferenceDate)

        Return orderIdentification
    End Function

    Private Function Additional() As XmlElement
        Dim AdditionalInformation = doc.CreateElement("AdditionalInformation")
        'referenceIdentification
        Dim referenceIdentification = doc.CreateElement("referenceIdentification")
        referenceIdentification.SetAttribute("type", "ATZ")
        ' Unlike Request, serie and folio are emitted here as two separate references, typed ATZ
        ' and IV.
        referenceIdentification.InnerText = txtSerie.Texto
        AdditionalInformation.AppendChild(referenceIdentification)

        Dim referenceIdentification2 = doc.CreateElement("referenceIdentification")
        referenceIdentification2.SetAttribute("type", "IV")
        referenceIdentification2.InnerText = txtFolio.Texto
        AdditionalInformation.AppendChild(referenceIdentification2)

        Return AdditionalInformation
    End Function

    Private Function buyer() As XmlElement
        ' The function name doubles as the result variable; Return buyer hands back this element.
        buyer = doc.CreateElement("buyer")

        Dim gln = doc.CreateElement("gln")
        ' The client RFC is used as the buyer gln value.
        gln.InnerText = txtRFCCliente.Texto
        buyer.AppendChild(gln)

        Dim streetAddressOne = doc.CreateElement("streetAddressOne")
        ' Street, exterior number and neighbourhood are joined into a single address line with
        ' fixed separators.
        streetAddressOne.InnerText = (txtCalleCliente.Texto + " INT " + txtNoExtCliente.Texto + " " + txtColoniaCliente.Texto)
        buyer.AppendChild(streetAddressOne)

        Dim city = doc.CreateElement("city")
        city.InnerText = txtLocalidadCliente.Texto
        buyer.AppendChild(city)

        Dim postalCode = doc.CreateElement("postalCode")
        postalCode.InnerText = txtCPCliente.Texto
        buyer.AppendChild(postalCode)

        Return buyer
    End Function

    Private Function seller() As XmlElement
        seller = doc.CreateElement("seller")
        Dim gln = doc.CreateElement("gln")
        ' The issuer RFC from txtRFC (which Label4_Click can reload) is used as the seller gln.
        gln.InnerText = txtRFC.Texto
        seller.AppendChild(gln)

        Dim alternatePartyIdentification = doc.CreateElement("alternatePartyIdentification")
        alternatePartyIdentification.SetAttribute("type", "SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY")
        ' The seller identifier is a fixed value, not read from any field.
        alternatePartyIdentification.InnerText = "102284"
        seller.AppendChild(alternatePartyIdentification)

        Dim streetAddressOne = doc.CreateElement("streetAddressOne")
        streetAddressOne.InnerText = txtCalle.Texto + ", #" + txtNoExterior.Texto
        seller.AppendChild(streetAddressOne)

        Dim city = doc.CreateElement("city")
        city.InnerText = txtLocalidad.Texto + ", " + txtEstado.Texto
        seller.AppendChild(city)

        Dim postalCode = doc.CreateElement("postalCode")
        postalCode.InnerText = txtCP.Texto
        seller.AppendChild(postalCode)

        Return seller
    End Function

    Private Function ClaveCliente() As String
        Dim s As String
        ' Takes up to three characters starting at the second character of Cliente and prefixes
        ' ten zeros, e.g. "C123" gives "0000000000123"; a one-character key gives just the ten
        ' zeros because Mid returns an empty string.
        s = Mid(Cliente, 2, 3)
        s = "0000000000" + s
        Return s
    End Function

    Private Function shipTo() As XmlElement
        shipTo = doc.CreateElement("shipTo")
        Dim gln = doc.CreateElement("gln")
        gln.InnerText = ClaveCliente()
        shipTo.AppendChild(gln)

        Dim nameAndAddress = doc.CreateElement("nameAndAddress")
        Dim name = doc.CreateElement("name")
        ' Branch name, address, city and postal code come from form-level values rather than from
        ' controls.
        name.InnerText = NombreSucursal
        nameAndAddress.AppendChild(name)

        Dim streetAddressOne = doc.CreateElement("streetAddressOne")
        streetAddressOne.InnerText = DireccionSucursal
        nameAndAddress.AppendChild(streetAddressOne)

        Dim city = doc.CreateElement("city")
        city.InnerText = CiudadSucursal
        nameAndAddress.AppendChild(city)

        Dim postalCode = doc.CreateElement("postalCode")
        postalCode.InnerText = CPSucursal
        nameAndAddress.AppendChild(postalCode)

        shipTo.AppendChild(nameAndAddress)

        Return shipTo
    End Function

    Private Function currency() As XmlElement
        currency = doc.CreateElement("currency")
        ' Currency and rate are fixed to MXN and 1.00 regardless of the currency selected in
        ' cboMoneda.
        currency.SetAttribute("currencyISOCode", "MXN")

        'currencyFunction
        Dim currencyFunction = doc.CreateElement("currencyFunction")
        currencyFunction.InnerText = "BILLING_CURRENCY"
        currency.AppendChild(currencyFunction)

        'rateOfChange
        Dim rateOfChange = doc.CreateElement("rateOfChange")
        rateOfChange.InnerText = "1.00"
        currency.AppendChild(rateOfChange)

        Return currency
    End Function

    Private Function AplicaFormato(ByVal Numero As Double) As String
        ' Always two decimals with at least one integer digit, e.g. 1234.5 gives "1234.50" and 0.5
        ' gives "0.50"; the decimal separator follows the current culture.
        Return Format(Numero, "##0.00")
    End Function

    Private Function LineItem() As XmlElement
        ' Only one line item is produced, numbered 1, and every value below is read from grid row
        ' 0; the grid must have at least one row or the lookups throw.
        lineItem = doc.CreateElement("lineItem")
        lineItem.SetAttribute("type", "SimpleInvoiceLineItemType")
        lineItem.SetAttribute("number", "1")

        Dim tradeItemIdentification = doc.CreateElement("tradeItemIdentification")
        Dim gtin = doc.CreateElement("gtin")
        gtin.InnerText = gridPartidas.Item("CODIGO", 0).Value
        tradeItemIdentification.AppendChild(gtin)
        lineItem.AppendChild(tradeItemIdentification)

        'alternateTradeItemIdentification
        Dim alternateTradeItemIdentification = doc.CreateElement("alternateTradeItemIdentification")
        alternateTradeItemIdentification.SetAttribute("type", "BUYER_ASSIGNED")
        ' The buyer-assigned identifier is a fixed "1", not taken from the grid.
        alternateTradeItemIdentification.InnerText = "1"
        lineItem.AppendChild(alternateTradeItemIdentification)

        'tradeItemDescriptionInformation
        Dim tradeItemDescriptionInformation = doc.CreateElement("tradeItemDescriptionInformation")
        tradeItemDescriptionInformation.SetAttribute("language", "ES")
        Dim longText = doc.CreateElement("longText")
        longText.InnerText = gridPartidas.Item("DESCRIPCION", 0).Value
        tradeItemDescriptionInformation.AppendChild(longText)
        lineItem.AppendChild(tradeItemDescriptionInformation)

        'invoicedQuantity
        Dim invoicedQuantity = doc.CreateElement("invoicedQuantity")
        invoicedQuantity.SetAttribute("unitOfMeasure", "PZA")
        invoicedQuantity.InnerText = gridPartidas.Item("CANTIDAD", 0).Value
        lineItem.AppendChild(invoicedQuantity)

        'aditionalQuantity
        Dim aditionalQuantity = doc.CreateElement("aditionalQuantity")
        aditionalQuantity.SetAttribute("QuantityType", "NUM_CONSUMER_UNITS")
        aditionalQuantity.InnerText = "1"
        lineItem.AppendChild(aditionalQuantity)

        'grossPrice
        Dim grossPrice = doc.CreateElement("grossPrice")
        Dim Amount1 = doc.CreateElement("Amount")
        ' Gross and net price both come from the same PRECIONETO cell, so the two amounts are
        ' always equal.
        Amount1.InnerText = AplicaFormato(gridPartidas.Item("PRECIONETO", 0).Value)
        grossPrice.AppendChild(Amount1)
        lineItem.AppendChild(grossPrice)


        'netPrice
        Dim netPrice = doc.CreateElement("netPrice")
        Dim Amount1_2 = doc.CreateElement("Amount")
        Amount1_2.InnerText = AplicaFormato(gridPartidas.Item("PRECIONETO", 0).Value)
        netPrice.AppendChild(Amount1_2)
        lineItem.AppendChild(netPrice)

        'AdditionalInformation
        Dim AdditionalInformation = doc.CreateElement("AdditionalInformation")
        Dim referenceIdentification = doc.CreateElement("referenceIdentification")
        referenceIdentification.SetAttribute("type", "ON")
        referenceIdentification.InnerText = lblObservaciones.Text
        AdditionalInformation.AppendChild(referenceIdentification)
        lineItem.AppendChild(AdditionalInformation)


        Dim tradeItemTaxInformation = doc.CreateElement("tradeItemTaxInformation")
        Dim taxTypeDescription = doc.CreateElement("taxTypeDescription")
        taxTypeDescription.InnerText = "VAT"
        tradeItemTaxInformation.AppendChild(taxTypeDescription)

        Dim tradeItemTaxAmount = doc.CreateElement("tradeItemTaxAmount")
        Dim taxPercentage = doc.CreateElement("taxPercentage")
        ' Tax percentage and amount are fixed at zero, independent of the IVA and IEPS fields on
        ' the form.
        taxPercentage.InnerText = "0.00"
        tradeItemTaxAmount.AppendChild(taxPercentage)

        Dim taxAmount = doc.CreateElement("taxAmount")
        taxAmount.InnerText = "0.00"
        tradeItemTaxAmount.AppendChild(taxAmount)

        tradeItemTaxInformation.AppendChild(tradeItemTaxAmount)

        Dim taxCategory = doc.CreateElement("taxCategory")
        taxCategory.InnerText = "TRANSFERIDO"
        tradeItemTaxInformation.AppendChild(taxCategory)

        lineItem.AppendChild(tradeItemTaxInformation)

        Dim totalLineAmount = doc.CreateElement("totalLineAmount")
        'grossAmount (SIN IMPUESTOS ) TOTAL ....
        Dim grossAmount = doc.CreateElement("grossAmount")
        Dim Amount2 = doc.CreateElement("Amount")
        ' Gross and net line amounts both take the row's TOTAL cell, so they are always identical.
        Amount2.InnerText = AplicaFormato(gridPartidas.Item("TOTAL", 0).Value)
        grossAmount.AppendChild(Amount2)
        totalLineAmount.AppendChild(grossAmount)

        'netAmount (SI IMPUESTOS ) TOTAL ....
        Dim netAmount = doc.CreateElement("netAmount")
        Dim Amount3 = doc.CreateElement("Amount")
        Amount3.InnerText = AplicaFormato(gridPartidas.Item("TOTAL", 0).Value)
        netAmount.AppendChild(Amount3)
        totalLineAmount.AppendChild(netAmount)


        lineItem.AppendChild(totalLineAmount)

        Return lineItem
    End Function

    ''' <summary>
    ''' Taken from txtTotal, the invoice total.
    ''' </summary>
    Private Function totalAmount() As XmlElement
        totalAmount = doc.CreateElement("totalAmount")
        Dim Amount = doc.CreateElement("Amount")
        ' Formatted to two decimals, so manual edits to txtTotal after Label37_Click appear here.
        Amount.InnerText = AplicaFormato(txtTotal.Valor)
        totalAmount.AppendChild(Amount)
        Return totalAmount
    End Function

    Private Function baseAmount() As XmlElement
        baseAmount = doc.CreateElement("baseAmount")
        Dim Amount = doc.CreateElement("Amount")
        ' The base amount is always emitted as zero.
        Amount.InnerText = "0.00" 'CERO 
        baseAmount.AppendChild(Amount)
        Return baseAmount
    End Function

    Private Function payableAmount() As XmlElement
        payableAmount = doc.CreateElement("payableAmount")
        Dim Amount = doc.CreateElement("Amount")
        ' Uses the same source and formatting as totalAmount, so the payable and total amounts
        ' always match.
        Amount.InnerText = AplicaFormato(txtTotal.Valor)
        payableAmount.AppendChild(Amount)
        Return payableAmount
    End Function

    Private Sub Adenda()

        Dim Addenda As XmlElement
        'Crear Addenda
        Addenda = doc.CreateElement("cfdi:Addenda")

        'RequestForPayment
        Dim requestForPayment = doc.CreateElement("requestForPayment")

        'DeliveryDate
        requestForPayment.SetAttribute("DeliveryDate", Mid(txtFecha.Texto, 1, 10))
        requestForPayment.SetAttribute("documentStatus", "ORIGINAL")
        requestForPayment.SetAttribute("documentStructureVersion", "AMC7.1")
        requestForPayment.SetAttribute("contentVersion", "1.3.1")
        requestForPayment.SetAttribute("type", "SimpleInvoiceType")
        ' The append order here fixes the element order inside requestForPayment in the saved
        ' file.
        requestForPayment.AppendChild(Request())
        requestForPayment.AppendChild(Special())
        requestForPayment.AppendChild(OrderId())
        requestForPayment.AppendChild(Additional())
        requestForPayment.AppendChild(buyer())
        requestForPayment.AppendChild(seller())
        requestForPayment.AppendChild(shipTo())
        requestForPayment.AppendChild(currency())
        requestForPayment.AppendChild(LineItem())
        requestForPayment.AppendChild(totalAmount())
        requestForPayment.AppendChild(baseAmount())
        requestForPayment.AppendChild(payableAmount())
        Addenda.AppendChild(requestForPayment)

        ' The addenda is written into the already stamped file, which is overwritten in place.
        Dim rutaDelXML As String = nombreDelArchivoXMLTimbrado

        'Añadirle la adenda ya armada al xml
        doc.Load(rutaDelXML)
        ' The addenda becomes the last child of the document root.
        doc.DocumentElement.AppendChild(Addenda)
        ' Reassigning InnerXml reparses the whole document after a plain text replace, which
        ' affects every occurrence of the substring "Addenda" anywhere in the XML, not only the
        ' element tag.
        doc.InnerXml = doc.InnerXml.Replace("Addenda", "cfdi:Addenda").ToString()
        doc.Save(rutaDelXML)
        ' The success message only appears when load, append and save all finish without an
        ' exception.
        MsgBox("Adenda añadida con éxito")


    End Sub

#End Region

#End Region

End Class
