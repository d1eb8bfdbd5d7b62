''' <summary>
''' The handlers of the quick receipt with price columns (frmRapida20): the folio of the document, the supplier, the
''' payment concepts, cost capture, the save, a new receipt and the reprint.
''' </summary>
Partial Class frmRapida20

    ' The document's series and folio from DEF_DOCTOS (as 007 frmCompra's CargaComportamiento).
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        ' Concepto holds the selected document's key, and btnAceptar reuses it as the folio key,
        ' the DOCUMENTO and the REFERENCIA. SelectedIndex can index Doctos directly because
        ' CargarConf filled Doctos and the combo items in the same order.
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        Dim Con As New clsConexiones.clsConexiones, eConexion As New System.Data.SqlClient.SqlConnection
        ' If the connection fails, the series, folio and concept list keep their previous values.
        If Not Con.Conexion(eConexion) Then Exit Sub
        Dim Cmd As New System.Data.SqlClient.SqlCommand("SELECT SERIE, FOLIO FROM DEF_DOCTOS WHERE CLAVE=@CLAVE", eConexion)
        Cmd.Parameters.AddWithValue("@CLAVE", Concepto)
        Dim Datos As New DataTable
        Datos.Load(Cmd.ExecuteReader())
        eConexion.Close()
        txtUsuario.Texto = GlobalUsuario
        ' Series and folio come from the first row for that key. txtFolio is the folio that
        ' btnAceptar later hands to IncrementaFolioAtomico.
        txtSerie.Texto = Datos.Rows(0)("SERIE")
        txtFolio.Texto = Datos.Rows(0)("FOLIO")
        ' The concept list is rebuilt on each document change, including the forced call from
        ' btnNuevo.
        CargarConceptos()
    End Sub

    ' The payment concepts of a purchase (cash out, as the cash cuts list them); the one saved by btnAceptar
    ' (Conf.in CONCEPTOCOMPRA, or CONCEPTODEVOLUCION for a return) selected.
    Private Sub CargarConceptos()
        cboConcepto.Items.Clear()
        Dim Clase As New clsNotas
        Dim r As Integer = 0
        ' Only TIPO 'E' forms of payment are listed, minus the four excluded keys. Conceptos grows
        ' by one entry per row, in combo order, so btnAceptar can read
        ' Conceptos(cboConcepto.SelectedIndex).Clave.
        For Each dr As DataRow In Clase.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE CLAVE NOT IN ('CREDITO','APERTURA','COMISION','EFECT') AND TIPO='E'").Rows
            ReDim Preserve Conceptos(r)
            Conceptos(r).Clave = dr("CLAVE")
            Conceptos(r).Descripcion = dr("DESCRIPCION")
            Conceptos(r).Tipo = dr("TIPO")
            cboConcepto.Items.Add(dr("DESCRIPCION"))
            r += 1
        Next
        ' The stored value is a position in this list, not a key, and the default is 0. A separate
        ' entry is read for purchases and for returns, so each direction remembers its own choice.
        Dim i As Integer = CInt(ObtenerDatosIni(AppPath() & "\Conf.in", "DATOS", If(EsCompra, "CONCEPTOCOMPRA", "CONCEPTODEVOLUCION"), 0))
        ' A stored index outside the list falls back to the first item. For example, with i = 5
        ' and three concepts, the selection is 0.
        If cboConcepto.Items.Count > 0 Then cboConcepto.SelectedIndex = If(i >= 0 And i < cboConcepto.Items.Count, i, 0)
    End Sub

    ' The supplier's name and credit days (as 007 frmCompra's DatosProveedor); the due date of the payable.
    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        ' The name is cleared first, so an empty or unknown key leaves it empty. btnAceptar
        ' rejects an empty name as a missing supplier.
        txtNombreProveedor.Texto = ""
        If Len(txtProveedor.Texto) = 0 Then Exit Sub
        Dim Con As New clsConexiones.clsConexiones, eConexion As New System.Data.SqlClient.SqlConnection
        If Not Con.Conexion(eConexion) Then Exit Sub
        Dim Cmd As New System.Data.SqlClient.SqlCommand("SELECT NOMBRE, DIAS_CREDITO FROM PROVEEDORES WHERE CLAVE=@CLAVE", eConexion)
        Cmd.Parameters.AddWithValue("@CLAVE", txtProveedor.Texto)
        Dim Datos As New DataTable
        Datos.Load(Cmd.ExecuteReader())
        eConexion.Close()
        ' When the supplier is not found, the error shows on the box, and DiasCredito and FechaV
        ' keep their earlier values.
        If Datos.Rows.Count = 0 Then
            ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")
        Else
            ErrorProvider1.Clear()
            txtNombreProveedor.Texto = Datos.Rows(0)("NOMBRE")
            DiasCredito = Datos.Rows(0)("DIAS_CREDITO")
            ' The due date is the receipt date plus the credit days: 1 March with 30 days gives 31
            ' March. It is computed only here, when the supplier box loses focus, and is passed to
            ' the payable.
            FechaV = txtFecha.Fecha.AddDays(DiasCredito)
        End If
    End Sub

    ' Paying the receipt in cash asks for the concept of the cash movement.
    Private Sub chkAfectar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectar.CheckedChanged
        ' The concept can only be chosen while the cash payment box is checked. btnNuevo applies
        ' the same rule when it reopens the form.
        cboConcepto.Enabled = chkAfectar.Checked
    End Sub

    Private Sub chkCosto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCosto.CheckedChanged
        ' The cost box and its label are shown together, only while chkCosto is checked.
        txtCosto.Visible = chkCosto.Checked
        lblCosto.Visible = chkCosto.Checked
    End Sub

    ' The captured cost ends the line: code, quantity, cost.
    Private Sub txtCosto_Avanza() Handles txtCosto.Avanza
        txtCosto.ActualizaDato()
        ' Code, description, unit, quantity, cost and the current product's IEPS and IVA rates go
        ' to Meter. The last argument is always 0 here.
        Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtCosto.Valor, IEPS_PORC, IVA_PORC, 0)
    End Sub

    ''' <summary>
    ''' Saves the receipt as one transaction, as frmRapida's btnAceptar does: the folio, the purchase document, the
    ''' stock entry, and either the cash movement (Realizar pago) or the payable (Conf.ini AFECTARCXP). The grid cost
    ''' includes taxes; the document and the stock take it before taxes. Afterwards the form is locked until Nuevo.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The name is tested rather than the key, because only a successful lookup fills the name.
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un proveedor valido", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If
        If Grid.Rows.Count = 0 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If
        ' The selected position is written under the key for the current direction, so that
        ' CargarConceptos selects it again next time.
        EscribirDatosIni(AppPath() + "\Conf.in", "DATOS", If(EsCompra, "CONCEPTOCOMPRA", "CONCEPTODEVOLUCION"), cboConcepto.SelectedIndex.ToString)
        If cboConcepto.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debes especificar el concepto del pago", "", True, False, True)
            Exit Sub
        End If
        ' A cash payment and a payable are exclusive; a return to the supplier makes no payable.
        Dim AfectarCXP As Boolean = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "AFECTARCXP", False)) And Not chkAfectar.Checked And EsCompra
        ' The supplier's reference is required only when a payable will be created.
        If AfectarCXP = True And txtRefProv.Texto = "" Then
            Mensaje.Mensaje("Debes especificar la referencia del proveedor", "", True, False, True)
            txtRefProv.Enfoca()
            Exit Sub
        End If

        Dim Con As New clsConexiones.clsConexiones
        Dim eConexion As New System.Data.SqlClient.SqlConnection
        If Con.Conexion(eConexion) = False Then Exit Sub
        ' Every step below runs on eConexion inside Trans. Nothing is committed until all of them
        ' succeed.
        Dim Trans As System.Data.SqlClient.SqlTransaction = eConexion.BeginTransaction("COMPRA")
        ' The shown folio is kept so the user can be told if the save used a different one.
        Dim FolioAnterior As Long = Val(txtFolio.Texto)
        Try
            ' The folio is taken inside the transaction. Its result replaces the shown folio, and
            ' every line, the header and the movements below use the new value.
            txtFolio.Texto = Con.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Entradas, Concepto, CInt(txtFolio.Texto), eConexion, Trans)
            Dim Movimiento As New clsMinv.clsMinv
            ' Movimiento collects one entry per grid line. It is posted later by EntradaAtomica
            ' for a purchase or by SalidaAtomica for a return.
            Movimiento.Inicializa(True, False)
            Movimiento.CostoPromedio = True
            Movimiento.UltimoCosto = True
            Dim Tablas As New clsCrearTablas.clsCrearTablas
            ' The header and detail tables depend on the direction: purchase tables or
            ' supplier-return tables.
            Dim Cabeza As DataTable = If(EsCompra, Tablas.ComprasCabeza(False), Tablas.DevolucionesCompraCabeza())
            Dim Partidas As DataTable = If(EsCompra, Tablas.ComprasPart(False), Tablas.DevolucionesComprasPart())
            Dim Fila As DataRow
            For Line As Integer = 0 To Grid.Rows.Count - 1
                Dim Cantidad As Double = Val(Grid.Item("CANTIDAD", Line).Value)
                ' The grid cost includes taxes. PrecioSINImp splits it by the line's IEPS and IVA
                ' rates into a pre-tax unit price and per-unit taxes.
                Dim Impuestos As DetalleImpuestos = PrecioSINImp(Grid.Item("COSTO", Line).Value, Grid.Item("%IEPS", Line).Value, Grid.Item("%IVA", Line).Value)
                ' The stock entry gets the pre-tax unit price. The two direction flags take
                ' EsCompra and its negation.
                Movimiento.AddPartida("CM", Grid.Item("CODIGO", Line).Value, Cantidad, Impuestos.Precio, 0, txtFecha.Fecha.ToString, "", txtProveedor.Texto, _
                                      txtUsuario.Texto, "", Concepto, txtFolio.Texto, EsCompra, Not EsCompra, "MATRIZ", "", False, "", 0)
                Fila = Partidas.NewRow()
                Fila("IDDOCTO") = 0
                Fila("NUM_PARTIDA") = Line + 1
                Fila("CODIGO") = Grid.Item("CODIGO", Line).Value
                Fila("UMEDIDA") = Grid.Item("UMED", Line).Value
                Fila("CANTIDAD") = Cantidad
                Fila("COSTO") = Impuestos.Precio
                Fila("IVA_PORC") = Val(Grid.Item("%IVA", Line).Value)
                Fila("IEPS_PORC") = Val(Grid.Item("%IEPS", Line).Value)
                Fila("DESCUENTO_PORC") = 0
                ' Line taxes are the per-unit taxes times the quantity: 1.60 of IVA per unit times
                ' 10 units gives 16.00.
                Fila("IVA") = Impuestos.IVA * Cantidad
                Fila("IEPS") = Impuestos.IEPS * Cantidad
                Fila("DESCUENTO") = 0
                ' No discount is applied per line, so the subtotals before and after discount are
                ' equal.
                Fila("SUBTOTAL_ANTES_DESC") = Impuestos.Precio * Cantidad
                Fila("SUBTOTAL_DESP_DESC") = Impuestos.Precio * Cantidad
                ' The line total is copied from the grid, taxes included.
                Fila("TOTAL") = Grid.Item("TOTAL", Line).Value
                ' DEVOLUCIONES is filled only for a purchase line.
                If EsCompra Then Fila("DEVOLUCIONES") = 0
                Partidas.Rows.Add(Fila)
            Next
            Fila = Cabeza.NewRow
            ' Only a purchase header gets the supplier reference, the due date and the balance
            ' fields. SALDADO is set True with a zero balance.
            If EsCompra Then
                Fila("REFERENCIA_PROV") = txtRefProv.Texto
                Fila("FECHAV") = txtFecha.Fecha.ToString
                Fila("CARGOS") = 0
                Fila("ABONOS") = 0
                Fila("SALDO") = 0
                Fila("SALDADO") = True
            End If
            Fila("TIPO") = "D"
            Fila("FECHA") = txtFecha.Fecha.ToString
            Fila("DOCUMENTO") = Concepto
            Fila("SERIE") = txtSerie.Texto
            Fila("FOLIO") = txtFolio.Texto
            Fila("USUARIO") = txtUsuario.Texto
            Fila("STATUS") = "A"
            ' The reference joins the document key and the folio: key CMP with folio 127 gives
            ' CMP-127.
            Fila("REFERENCIA") = Concepto + "-" + txtFolio.Texto
            Fila("AFECTA_CXP") = AfectarCXP
            Fila("PROVEEDOR") = txtProveedor.Texto
            ' The header amounts come from the totals boxes, not from summing the rows built
            ' above.
            Fila("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            Fila("DESCUENTO_PORC") = 0
            Fila("DESCUENTO_MONTO") = txtDescuento.Valor
            Fila("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            Fila("IVA") = txtIVA.Valor
            Fila("IEPS") = txtIEPS.Valor
            Fila("TOTAL") = txtTotal.Valor
            Fila("OBSERVACIONES") = ""
            Cabeza.Rows.Add(Fila)
            Dim Docto As New clsDocto.clsDocto
            If EsCompra Then
                ' ID keeps the saved document's identifier for btnPreciar and btnImprimir.
                ID = Docto.GrabaDoctoAtomico(Cabeza, Partidas, "COMPRAS", eConexion, Trans)
                ' A purchase enters the goods into stock; a return to the supplier takes them out.
                Movimiento.EntradaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, eConexion, Trans, True, False)
            Else
                ID = Docto.GrabaDoctoAtomico(Cabeza, Partidas, "DEVOLUCIONESCMPA", eConexion, Trans)
                Movimiento.SalidaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, eConexion, Trans, True, False, False)
            End If

            If chkAfectar.Checked = True Then
                ' The purchase pays cash out: an E movement, negative; a return brings it in: I, positive.
                Dim Egreso As New DataTable("INGRESOS")
                Egreso.Columns.Add("CAJA", System.Type.GetType("System.Int32"))
                Egreso.Columns.Add("TIPO")
                Egreso.Columns.Add("CONCEPTO")
                Egreso.Columns.Add("REFERENCIA")
                Egreso.Columns.Add("OBSERVACIONES")
                Egreso.Columns.Add("CANTIDAD", System.Type.GetType("System.Double"))
                Egreso.Columns.Add("IMPORTE", System.Type.GetType("System.Double"))
                Egreso.Columns.Add("STATUS")
                ' The amount is signed and then passed through Int, which rounds down. A purchase
                ' totalling 1,250.75 becomes -1251, and the same return becomes 1250.
                Dim Signo As Integer = If(EsCompra, -1, 1)
                ' The concept key is read at the combo's position in Conceptos.
                Egreso.Rows.Add(GlobalCaja, If(EsCompra, "E", "I"), Conceptos(cboConcepto.SelectedIndex).Clave, "", txtObservaciones.Texto, Int(Signo * txtTotal.Valor), Int(Signo * txtTotal.Valor), "A")
                Docto.GrabaIngresoEgresoAtomico(Egreso, txtFecha.Fecha, eConexion, Trans, GlobalUsuario, GlobalCaja, 0, False)
            ElseIf AfectarCXP = True Then
                Dim CxP As New clsCxP.clsCxP()
                ' The payable is dated today, falls due on FechaV, and is referenced by the
                ' supplier's reference and the series-folio.
                Dim Respuesta As String = CxP.CreaMovimientoCXPAtomico(eConexion, Trans, "COMP", GlobalUsuario, txtProveedor.Texto, Format(Date.Now(), "dd/MM/yy"), FechaV, True, txtTotal.Valor, txtRefProv.Texto, txtSerie.Texto + "-" + txtFolio.Texto, "", 0, False, False, "A", 0, False, "", "", False)
                ' Success is recognised only by this exact text. Any other reply undoes the whole
                ' save, including the folio, the document and the stock.
                If Respuesta <> "Movimiento creado con éxito" Then
                    Trans.Rollback()
                    eConexion.Close()
                    Mensaje.Mensaje("Error al registrar el documento." + vbCrLf + Respuesta, "", True, False, True)
                    Exit Sub
                End If
            End If
            Trans.Commit()
        Catch ex As Exception
            ' Any exception rolls back every step taken so far, then reports the message.
            Trans.Rollback()
            eConexion.Close()
            Mensaje.Mensaje("Error al registrar el documento." + vbCrLf + ex.Message, "", True, False, True)
            Exit Sub
        End Try
        eConexion.Close()

        Dim Aviso As String = ""
        ' If the shown folio was 125 and the increment gave 127, the user is told the new folio.
        If FolioAnterior <> Val(txtFolio.Texto) Then Aviso = "Por actualización el Folio a cambiado a " + txtFolio.Texto + "."
        Mensaje.Mensaje("Documento registrado con éxito.", Aviso, True, False, True)
        ' The print question is skipped entirely when NoImprimir is set.
        If NoImprimir = False Then
            If Mensaje.Mensaje("¿Deseas imprimir el registro de la compra?", "", True, True, True) = True Then btnImprimir_Click(btnImprimir, EventArgs.Empty)
        End If
        ' The saved receipt is locked. Only Nuevo, Imprimir and Preciar stay active until btnNuevo
        ' reopens the form.
        btnNuevo.Enabled = True
        btnImprimir.Enabled = True
        btnImprimir.Visible = True
        btnAceptar.Enabled = False
        txtProveedor.Enabled = False
        cboDocumento.Enabled = False
        txtCodigo.Enabled = False
        txtCantidad.Enabled = False
        txtCosto.Enabled = False
        txtObservaciones.Enabled = False
        btnInvertir.Enabled = False
        cboConcepto.Enabled = False
        btnPreciar.Enabled = True
        ' A read-only grid keeps the saved lines from being edited.
        Grid.ReadOnly = True
    End Sub

    ' Opens the form again for the next receipt, as it was before btnAceptar locked it, with the next folio.
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Grid.Rows.Clear()
        ' The grid is made editable again, undoing the lock set by btnAceptar.
        Grid.ReadOnly = False
        ' The totals are recomputed for the now empty grid.
        Totales()
        txtProveedor.Texto = ""
        txtNombreProveedor.Texto = ""
        txtRefProv.Texto = ""
        txtObservaciones.Texto = ""
        txtProveedor.Enabled = True
        cboDocumento.Enabled = True
        txtCodigo.Enabled = True
        txtCantidad.Enabled = True
        txtCosto.Enabled = True
        txtObservaciones.Enabled = True
        btnInvertir.Enabled = True
        cboConcepto.Enabled = chkAfectar.Checked
        btnAceptar.Enabled = True
        btnNuevo.Enabled = False
        btnImprimir.Enabled = False
        btnPreciar.Enabled = False
        ' The handler is called directly because the selection does not change. This reloads the
        ' series, the folio the save moved on, and the concepts.
        cboDocumento_SelectedIndexChanged(cboDocumento, EventArgs.Empty)
        txtProveedor.Enfoca()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' The slip reads COMPRAS; a return to the supplier has none.
        If Not EsCompra Then Exit Sub
        ' The purchase slip is printed by the ID that btnAceptar saved.
        Call New clsTermica80.clsTermica().ImprimeCompra(ID)
    End Sub

End Class
