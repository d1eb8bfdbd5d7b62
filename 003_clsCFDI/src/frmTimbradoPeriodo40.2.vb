' Builds a signed CFDI invoice from the rows of gridPartidas, sends it to a stamping web service
' and saves the stamped result. btnAceptar_Click validates the form and then calls
' ComprobanteBasico, which drives the factura object through its P00 to P10 steps and writes
' RutaXML\temp.xml. After that it calls Timbrado, which reads temp.xml through GetXmlString,
' authenticates, stamps and saves the answer through escribirResultado. The methods pass data
' through form-level state (Path, nombreDelArchivoXMLTimbrado, strXML, factura), so they must run
' in that order: GetXmlString sets the file name that escribirResultado and the UUID lookup rely
' on.
Imports System.IO ' libreria para el manejo de los archivos
Imports System.IO.Directory
Imports System.Security.Cryptography
Imports System.Xml ' libreria para el acceso a archivos xml
Imports clsCFDI.mx.facturacfdi.v33
Imports System.Xml.Linq ' libreria para el acceso a archivos xml usando xdocument
Imports System.Data.SqlClient
Imports FenlaTix

Partial Public Class frmTimbradoPeriodo40
    Inherits System.Windows.Forms.Form

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
    Private Shared rutaCertificado As String
    ''' <summary>
    ''' Together with rutaCertificado, these are handed to P00Setup before any other factura call;
    ''' being Shared, they hold one value across all instances of the form.
    ''' </summary>
    Private Shared rutaKey As String
    Private Shared passwordKey As String
    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

    Private WithEvents txtArea As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Returns True only after temp.xml has been written. Each early Exit Function leaves the
    ''' default False, and btnAceptar_Click then stops without stamping.
    ''' </summary>
    Private Function ComprobanteBasico() As Boolean
        Dim fc As FenlaTix.Utilerias.CadenaOriginalGenerador
        Dim Cantidad As String = ""
        Dim ClaveProdServ As String
        Dim ClaveUnidad As String
        Dim ID As String = ""
        Dim DESCRIPCION As String = ""
        Dim ValorUnitario As String
        Dim Importe As String
        Dim IEPSImporte As String
        Dim IVAImporte As String
        Dim UnProductoConIEPSTasa As Boolean = False
        Dim UnProductoConIVATasa As Boolean = False
        Dim MontoDescuento As String
        Dim DescuentoTEO As String
        Dim TipoCambio As String
        Dim Moneda As String
        ' Index of the last grid row; with an empty grid it is -1, so neither loop runs.
        Dim i2 As Long = gridPartidas.Rows.Count - 1
        Dim seLiberoIVA As Boolean = False
        Dim totalIEPS8 As Double = 0.0# 'suma el IEPS de las partidas a tasa 8%
        Dim totalIEPS6 As Double = 0.0# 'suma el IEPS de las partidas a tasa 6%
        Dim DESCUENTOARRIBA As String
        Dim TotalIVA As Double = 0.0#

        Dim i3 As Integer
        Dim ts1, ts2 As String
        Dim deciva, decieps As String
        Dim iss, iss1, iss2 As String
        Dim IVAU8, IVAU6 As String ' bases de impuestos para tasas unitarias

        ' This pass adds up TotalIVA as 16% of each row's T16 less DESCTOT16. For example, T16 100
        ' and DESCTOT16 10 give 90, and 90 × 0.16 = 14.4 goes through Trunca with 2.
        For i3 = 0 To i2
            MontoDescuento = Trunca(Val(gridPartidas(gridPartidas.Columns("DESCTOT0").Index, i3).Value) + Val(gridPartidas(gridPartidas.Columns("DESCTOT16").Index, i3).Value), 2)
            If Val(MontoDescuento) = 0 Then
                MontoDescuento = vbNullString
            End If

            deciva = Trunca(Val(gridPartidas(gridPartidas.Columns("T0").Index, i3).Value), 2) - Trunca(Val(gridPartidas(gridPartidas.Columns("DESCTOT0").Index, i3).Value), 2)
            decieps = Trunca(Val(gridPartidas(gridPartidas.Columns("T16").Index, i3).Value), 2) - Trunca(Val(gridPartidas(gridPartidas.Columns("DESCTOT16").Index, i3).Value), 2)
            TotalIVA = TotalIVA + Trunca(Val(decieps) * 0.16, 2)
        Next

        ts1 = ""
        ts2 = ""
        ' Any text other than "ingreso" or "egreso" leaves ts2 empty, and neither option button
        ' checked leaves ts1 empty; both are still passed to P01DatosGenerales.
        If cboTipoDocto.Text = "ingreso" Then
            ts2 = "I"
        ElseIf cboTipoDocto.Text = "egreso" Then
            ts2 = "E"
        End If
        If optUnaSola.Checked = True Then
            ts1 = "PUE"
        ElseIf optParcialidades.Checked = True Then
            ts1 = "PPD"
        End If
        ' Moneda takes characters 2 to 4 of the combo text, but P01DatosGenerales below receives
        ' the literal "MXN" and Decimal.One instead of Moneda and TipoCambio.
        Moneda = Mid(cboMoneda.Text, 2, 3)
        TipoCambio = Format(txtTipoCambio.Valor, "##.0000")

        ' A header discount is sent only when positive; otherwise vbNullString is passed.
        If txtDescuento.Valor > 0 Then
            DESCUENTOARRIBA = FormaTEO(txtDescuento.Valor)
        Else
            DESCUENTOARRIBA = vbNullString
        End If
        factura = New FachadaCfdiV4()
        factura.P00Setup(rutaCertificado, rutaKey, passwordKey)
        ' The payment form is the first two characters of cboForma, and the subtotal goes through
        ' Trunca with 6.
        factura.P01DatosGenerales(txtSerie.Texto, txtFolio.Texto, txtFecha.Texto, Mid(cboForma.Text, 1, 2), txtCondicionesPago.Texto, Trunca(txtSubTotalAntes.Valor, 6), DESCUENTOARRIBA, "MXN", Decimal.One, txtTotal.Valor, ts2, "01", ts1, txtCP.Texto, "")
        ' Indexes below 5 take the month from characters 6 and 7 and the year from characters 1 to
        ' 4 of txtFecha, so the date text must start in yyyy-MM form. Index 5 takes the month from
        ' cboPeriodo instead. Any higher index adds no InformacionGlobal.
        If cboPeriodicidad.SelectedIndex < 5 Then
            factura.P02InformacionGlobal(Mid(cboPeriodicidad.Text, 1, 2), Mid(txtFecha.Texto, 6, 2), Mid(txtFecha.Texto, 1, 4))
            '<cfdi:InformacionGlobal Periodicidad="01" Meses="11" Año="2018"/>
        ElseIf cboPeriodicidad.SelectedIndex = 5 Then
            factura.P02InformacionGlobal(Mid(cboPeriodicidad.Text, 1, 2), Mid(cboPeriodo.Text, 1, 2), Mid(txtFecha.Texto, 1, 4))
        End If

        'Incluir cfdi:CfdiRelacionados
        If Len(txtUUIDRelacion.Texto) = 36 Then
            If TipoComprobante = tipoTimbrado.egreso Then
                factura.P03CfdiRelacionadoAgregar(Mid(cboRelacion.Text, 1, 2), txtUUIDRelacion.Texto)
            ElseIf TipoComprobante = tipoTimbrado.ingreso Then
                'solicitado por el Lic. 3 sept 2019
                factura.P03CfdiRelacionadoAgregar("04", txtUUIDRelacion.Texto)
            End If
        End If
        ' The regime is characters 2 to 4 of cboRegimen; the receiver's regime and use are the
        ' fixed values "616" and "S01".
        factura.P04Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(cboRegimen.Text, 2, 3), "")
        factura.P05Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, txtCPCliente.Texto, "", "", "616", "S01")

        ' Reset because the loop below adds each row's IVAImporte to it.
        txtIVA.Valor = 0.0# 'se va a cargar con el IVA de cada partida mas abajo

        ' Each row becomes one concept with its tax transfers. A row missing CLAVEPRODSERV or
        ' CLAVEUNIDAD aborts the whole invoice before anything is signed.
        For i3 = 0 To i2

            ID = gridPartidas(gridPartidas.Columns("CODIGO").Index, i3).Value
            DESCRIPCION = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, i3).Value

            If ID = "120053" Then
                Beep()
            End If
            If gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, i3).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEPRODSERV para el código " + ID + ", " + DESCRIPCION + vbCrLf + "No es posible continuar")
                Me.Cursor = Cursors.Default
                Exit Function
            End If
            If gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, i3).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEUNIDAD para el código " + ID + ", " + DESCRIPCION + vbCrLf + "No es posible continuar")
                Me.Cursor = Cursors.Default
                Exit Function
            End If
            ClaveProdServ = gridPartidas(gridPartidas.Columns("CLAVEPRODSERV").Index, i3).Value
            ClaveUnidad = gridPartidas(gridPartidas.Columns("CLAVEUNIDAD").Index, i3).Value
            'genera el ajuste de dos decimales para la cantidad
            Cantidad = Trunca(CDbl(gridPartidas(gridPartidas.Columns("CANTIDAD").Index, i3).Value), 2)
            DESCRIPCION = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, i3).Value
            ' The unit value is the sum of the T0 and T16 amounts after Trunca. Importe equals it,
            ' so Cantidad does not scale the amount.
            ValorUnitario = Trunca(Val(gridPartidas(gridPartidas.Columns("T0").Index, i3).Value), 2) + Trunca(Val(gridPartidas(gridPartidas.Columns("T16").Index, i3).Value), 2)
            Importe = ValorUnitario
            IEPSImporte = Trunca(CDbl(gridPartidas(gridPartidas.Columns("IEPS").Index, i3).Value), 2)
            IVAImporte = Trunca(CDbl(gridPartidas(gridPartidas.Columns("IVA").Index, i3).Value), 2)
            MontoDescuento = Trunca(Val(gridPartidas(gridPartidas.Columns("DESCTOT0").Index, i3).Value) + Val(gridPartidas(gridPartidas.Columns("DESCTOT16").Index, i3).Value), 2)
            ' Every concept is described as "Venta"; the grid description is only used in the
            ' error messages above.
            DESCRIPCION = "Venta"

            DescuentoTEO = Nothing
            If Val(MontoDescuento) = 0 Then
                MontoDescuento = vbNullString
            End If
            '--------------------------------------------------------------------
            iss1 = gridPartidas("IEPS8", i3).Value
            ' iss1 and iss2 are the row's 8% and 6% IEPS amounts. They are added to the bases
            ' below, so IVA is charged on the amount that already includes IEPS.
            iss2 = gridPartidas("IEPS6", i3).Value
            ' The 0% IVA base is T0 less DESCTOT0 plus IEPS8, and the 16% base (decieps) is T16
            ' less DESCTOT16 plus IEPS6. For example, T16 100, DESCTOT16 10 and IEPS6 5 give a
            ' base of 95.
            deciva = gridPartidas("T0", i3).Value - gridPartidas("DESCTOT0", i3).Value + Val(iss1)

            IVAU8 = Trunca(Val(gridPartidas("BASE8", i3).Value), 2)
            IVAU6 = Trunca(Val(gridPartidas("BASE6", i3).Value), 2)

            decieps = gridPartidas("T16", i3).Value - gridPartidas("DESCTOT16", i3).Value + Val(iss2)
            '--------------------------------------------------------------------

            If Val(Importe) > 0 Then
                ' The value returned in iss identifies this concept, and each
                ' P06ConceptoImpuestosTraslados call below receives it so the tax attaches to this
                ' concept. Rows whose Importe is not positive add no concept and no IVA to txtIVA.
                iss = factura.P06Concepto(ClaveProdServ, ID,
                        Cantidad, ClaveUnidad, DescuentoTEO, DESCRIPCION, ValorUnitario, Importe, MontoDescuento, "02"
                        )
                ' "003" is the IEPS tax code. A transfer is added for each of the 8% and 6% bases
                ' that is positive, using the grid's IEPS8 or IEPS6 amount rather than a computed
                ' one.
                If Val(IEPSImporte) > 0 Then
                    UnProductoConIEPSTasa = True
                    If gridPartidas(gridPartidas.Columns("BASE8").Index, i3).Value > 0 Then
                        factura.P06ConceptoImpuestosTraslados(IVAU8, "003", "Tasa", "0.080000", iss1, iss)
                        totalIEPS8 = totalIEPS8 + Val(iss1)
                    End If
                    If gridPartidas(gridPartidas.Columns("BASE6").Index, i3).Value > 0 Then
                        factura.P06ConceptoImpuestosTraslados(IVAU6, "003", "Tasa", "0.060000", iss2, iss)
                        totalIEPS6 = totalIEPS6 + Val(iss2)
                    End If
                    ' Writes the row's IEPS total back into the grid column named "003".
                    gridPartidas(gridPartidas.Columns("003").Index, i3).Value = IEPSImporte

                End If

                ' The 16% IVA transfer ("002") uses the grid's IVA column as its amount; it is not
                ' recomputed from decieps.
                If Val(decieps) > 0 Then
                    UnProductoConIVATasa = True
                    factura.P06ConceptoImpuestosTraslados(decieps, "002", "Tasa", "0.160000", IVAImporte, iss)
                End If
                ' IVAImporte is written back to the grid and added to txtIVA even when no 16%
                ' transfer was added for the row.
                gridPartidas(gridPartidas.Columns("002").Index, i3).Value = IVAImporte
                txtIVA.Valor = txtIVA.Valor + IVAImporte
                ' A 0% IVA transfer with a zero amount is added for any positive 0% base.
                If Val(deciva) > 0 Then
                    seLiberoIVA = True
                    factura.P06ConceptoImpuestosTraslados(deciva, "002", "Tasa", "0.000000", 0.0D, iss)
                End If

            End If
        Next
        ' The summary must be built after all concepts, and the cadena original before the seal. A
        ' missing SelloDigital is treated as a certificate, key or password failure.
        factura.P07ImpuestosCrearResumenPorConceptos()
        fc = factura.P08GenerarCadenaOriginal()
        factura.P09GenearSelloDigital()
        If factura.SelloDigital Is Nothing Then  'Error
            ComprobanteBasico = False
            txtArea.Text = "Error en los archivos de certificado, no existen en la ruta expecificada en la configuración, incongruencia entre el .key y el .cer o contraseña de certificado incorrecta"
            txtArea.ForeColor = Color.Red
            txtArea.BackColor = Color.Black
            Beep()
        Else
            ' The file is written as temp.xml, which Timbrado reads.
            Dim xml As String = factura.P10GenerarCfdi(RutaXML + "\temp.xml")
            ComprobanteBasico = True
        End If
    End Function


    Private Function DameIEPS(ByVal ID As String) As Double
    End Function


    ''' <summary>
    ''' Validations run in order, and the first one that fails shows a message, focuses its control
    ''' and stops. Only then are the last-used settings saved and the invoice either just recorded
    ''' or built and stamped.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If cboPeriodicidad.Text = "" Then
            Mensaje.Mensaje("Debes seleccionar la perioricidad", "", True, False, True)
            cboPeriodicidad.Focus()
            Exit Sub
        ElseIf cboForma.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debe seleccionar el método de pago.", "", True, False, True)
            cboForma.Focus()
            Exit Sub
        ElseIf cboUSOCFDI.SelectedIndex = -1 Then
            Mensaje.Mensaje("No has especificado el uso que se le dará al CFDI", "", True, False, True)
            cboUSOCFDI.Focus()
            Exit Sub
        ElseIf cboRelacion.Visible = True AndAlso cboRelacion.Text = "" Then
            Mensaje.Mensaje("No has especificado el tipo de Relación del egreso", "", True, False, True)
            cboRelacion.Focus()
            Exit Sub
        ElseIf TipoComprobante = tipoTimbrado.egreso Then
            If txtUUIDRelacion.Visible = True Then
                If txtUUIDRelacion.Texto = "" Then
                    Mensaje.Mensaje("No has especificado el UUID", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                ElseIf Len(txtUUIDRelacion.Texto) <> 36 Then
                    Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                ElseIf cboRelacion.SelectedIndex = -1 Then
                    Mensaje.Mensaje("Debes especificar el tipo de relación del comprobante de egreso", "", True, False, True)
                    cboRelacion.Focus()
                    Exit Sub
                End If
            End If
        ElseIf TipoComprobante = tipoTimbrado.ingreso Then
            If txtUUIDRelacion.Visible = True Then
                If txtUUIDRelacion.Texto = "" Then
                    Mensaje.Mensaje("No has especificado el UUID", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                ElseIf Len(txtUUIDRelacion.Texto) <> 36 Then
                    Mensaje.Mensaje("La longitud del UUID relacionado debe ser de 36 digitos", "", True, False, True)
                    txtUUIDRelacion.Enfoca()
                    Exit Sub
                End If
            End If
        End If

        ' The last CFDI use is remembered only when lblMostrador is hidden; the payment form index
        ' is always saved.
        If lblMostrador.Visible = False Then EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "ULTIMOUSO", cboUSOCFDI.SelectedIndex)

        EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "ULITMAFORMA", cboForma.SelectedIndex)

        ' This is the same RutaXML\serie+folio.xml name that Timbrado saves to, so an existing
        ' file means this serie and folio was already stamped. Adenda also works on whatever Path
        ' holds.
        Path = RutaXML + "\" + txtSerie.Texto + txtFolio.Texto + ".xml"
        If File.Exists(Path) Then
            ' Declining exits. Accepting skips stamping and only records the CFDI data through
            ' GrabaDatosCFDI.
            If Mensaje.Mensaje("Ya existe el archivo " + Path + vbCrLf + "No debes sobre escribir un CFDI", "¿Deseas continuar?", True, True, True) = False Then
                Exit Sub
            End If
            Mensaje.Mensaje("No se timbrará nuevamente, solo se registrarán los datos del CFDI en la base de datos.", "", True, False, True)
            GrabaDatosCFDI()
            Mensaje.Mensaje("Datos de CFDI Registrados con éxito.", "", True, False, True)
            Ok = True
        Else

            Me.Cursor = Cursors.WaitCursor
            If ComprobanteBasico() = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If Timbrado() Then
                Ok = True
                Mensaje.Mensaje("CFDI generado con éxito", "", True, False, True)
                Me.Cursor = Cursors.Default
            Else
                Mensaje.Mensaje("Error al timbrar", "Intenta más tarde.", True, False, True)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reopens the file at Path, appends a cfdi:Addenda holding a cfdi:Folios element with
    ''' Observaciones as its text, and saves it over the same file. Path must already point at an
    ''' existing CFDI.
    ''' </summary>
    Private Sub Adenda()
        ' Load the XML file you will be saving.

        Dim mallPath As String
        ' Ruta del archivo
        mallPath = Path
        ' Carga el archivo XML
        Dim myXmlDoc As New XmlDocument
        ' With no resolver, Load does not fetch external resources referenced by the file.
        myXmlDoc.XmlResolver = Nothing
        myXmlDoc.Load(mallPath)
        ' Crea el elemento Addenda
        Dim tienda As XmlElement = myXmlDoc.CreateElement("cfdi:Addenda", _Namespaceuri)
        ' Crea el elemento parte
        Dim parte As XmlElement = myXmlDoc.CreateElement("cfdi:Folios", _Namespaceuri)
        parte.InnerText = Observaciones

        tienda.AppendChild(parte)
        myXmlDoc.DocumentElement.AppendChild(tienda)

        ' Guarda el archivo XML
        myXmlDoc.Save(mallPath)

    End Sub

    ''' <summary>
    ''' Returns True only when the service returns a non-empty cfdi. On failure, temp.xml is kept
    ''' and the reason is left in txtArea or shown in a message box.
    ''' </summary>
    Private Function Timbrado() As Boolean
        Timbrado = False
        txtArea.Text = ""
        Dim rutaArchivo As String = ""
        rutaArchivo = rutaArchivo + RutaXML + "\temp.xml"
        Dim strXML As String = GetXmlString(rutaArchivo)
        ' An empty string means GetXmlString already put its error in txtArea.
        If strXML.Trim().Length = 0 Then
            Exit Function
        End If
        Dim wsTimbrado As WSForcogsaService = New WSForcogsaService()
        Dim resp As wsAutenticarResponse = Nothing
        Dim tres As wsTimbradoResponse = Nothing
        ' Timbrar needs the token from Autenticar. If either call fails, its message is left
        ' in txtArea and the result is False.
        Try
            resp = wsTimbrado.Autenticar(USUARIOWS, CONTRASEÑAWS)
            tres = wsTimbrado.Timbrar(strXML, resp.token)
        Catch ex As Exception
            txtArea.Text = ex.Message
            Exit Function
        End Try
        ' The raw response is shown and stored before it is checked; the branches below overwrite
        ' txtArea.
        Console.Write(tres.cfdi)
        txtArea.Text = tres.cfdi   'resultado del timbrado del documento
        Me.strXML = tres.cfdi           'resultado del timbrado del documento

        If Not tres.cfdi Is Nothing AndAlso tres.cfdi.Trim().Length > 0 Then
            txtArea.Text = ">>> TIMBRADO CORRECTO :" & nombreDelArchivoXMLTimbrado & vbLf
            txtArea.Text += tres.cfdi
            Me.strXML = tres.cfdi
            Dim document_Renamed As XDocument = XDocument.Parse(tres.cfdi)
            ' crear el archivo xml
            escribirResultado(document_Renamed)
            ' ruta completa del archivo timbrado serie-folio
            nombreDelArchivoXMLTimbrado = RutaXML + "\" + nombreDelArchivoXMLTimbrado + ".xml"
            txtUUID.Text = LeerAtributo("UUID", nombreDelArchivoXMLTimbrado)
            ' temp.xml is deleted only after the stamped file is saved and its UUID read, and the
            ' database is updated last.
            File.Delete(rutaArchivo)
            Timbrado = True
            GrabaDatosCFDI()

        Else
            ' The service message is shown twice, in txtArea and in a message box; nothing is
            ' written to disk.
            txtArea.Text = tres.mensaje 'mensaje
            Dim document_Renamed As XDocument = New XDocument(New XDeclaration("1.0", "utf-8", "yes"),
                    New XElement("Error", New XElement("Mensaje", tres.mensaje)))
            MsgBox(tres.mensaje)
        End If
    End Function

    ''' <summary>
    ''' Loads the file and returns it re-serialized as one string; it also sets
    ''' nombreDelArchivoXMLTimbrado to Serie plus Folio. Malformed XML or a missing file returns an
    ''' empty string with the error in txtArea.
    ''' </summary>
    Private Function GetXmlString(ByVal strFile As String) As String
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        Try
            doc.Load(strFile)
        Catch myException As XmlException
            Console.WriteLine(myException.Message)
            txtArea.Text = "El archivo temp.xml no es valido: " & myException.Message
            Return ""
        Catch myException As FileNotFoundException
            txtArea.Text = myException.Message
            Return ""
        End Try
        ' Reading Serie and Folio from the root element requires both attributes; a missing one
        ' yields Nothing here, and the resulting exception is not caught by the Try above.
        Dim serie As String = doc.DocumentElement.Attributes("Serie").InnerText
        Dim folio As String = doc.DocumentElement.Attributes("Folio").InnerText
        nombreDelArchivoXMLTimbrado = serie + folio

        Dim sw As New StringWriter
        Dim xw As New XmlTextWriter(sw)
        doc.WriteTo(xw)
        Dim strXml As String = sw.ToString()
        GetXmlString = strXml

    End Function


    Private Sub escribirResultado(ByVal document As XDocument)
        ' Saves the stamped document as RutaXML plus the bare serie+folio name, replacing any
        ' existing file. It must run before Timbrado turns that name into a full path.
        Path = RutaXML + "\\" & nombreDelArchivoXMLTimbrado & ".xml"
        document.Save(Path)
    End Sub

End Class
