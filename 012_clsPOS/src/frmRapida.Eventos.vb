''' <summary>
''' The handlers of the quick receipt (frmRapida): the folio of the document, the supplier, the payment concepts, cost
''' capture, a new receipt and the reprint.
''' </summary>
Partial Class frmRapida

    ' The document's series and folio from DEF_DOCTOS (as 007 frmCompra's CargaComportamiento).
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        Dim cn As New clsConexiones.clsConexiones, cnn As New System.Data.SqlClient.SqlConnection
        If Not cn.Conexion(cnn) Then Exit Sub
        Dim Cmd As New System.Data.SqlClient.SqlCommand("SELECT SERIE, FOLIO FROM DEF_DOCTOS WHERE CLAVE=@CLAVE", cnn)
        Cmd.Parameters.AddWithValue("@CLAVE", Concepto)
        Dim Datos As New DataTable
        Datos.Load(Cmd.ExecuteReader())
        cnn.Close()
        txtUsuario.Texto = GlobalUsuario
        txtSerie.Texto = Datos.Rows(0)("SERIE")
        txtFolio.Texto = Datos.Rows(0)("FOLIO")
        CargarConceptos()
    End Sub

    ' The payment concepts of a purchase (cash out, as the cash cuts list them); the one saved by btnAceptar
    ' (Conf.in CONCEPTOCOMPRA, or CONCEPTODEVOLUCION for a return) selected.
    Private Sub CargarConceptos()
        cboConcepto.Items.Clear()
        Dim Clase As New clsNotas
        Dim r As Integer = 0
        For Each dr As DataRow In Clase.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE CLAVE NOT IN ('CREDITO','APERTURA','COMISION','EFECT') AND TIPO='E'").Rows
            ReDim Preserve Conceptos(r)
            Conceptos(r).Clave = dr("CLAVE")
            Conceptos(r).Descripcion = dr("DESCRIPCION")
            Conceptos(r).Tipo = dr("TIPO")
            cboConcepto.Items.Add(dr("DESCRIPCION"))
            r += 1
        Next
        Dim i As Integer = CInt(ObtenerDatosIni(AppPath() & "\Conf.in", "DATOS", If(EsCompra, "CONCEPTOCOMPRA", "CONCEPTODEVOLUCION"), 0))
        If cboConcepto.Items.Count > 0 Then cboConcepto.SelectedIndex = If(i >= 0 And i < cboConcepto.Items.Count, i, 0)
    End Sub

    ' The supplier's name and credit days (as 007 frmCompra's DatosProveedor); the due date of the payable.
    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        txtNombreProveedor.Texto = ""
        If Len(txtProveedor.Texto) = 0 Then Exit Sub
        Dim cn As New clsConexiones.clsConexiones, cnn As New System.Data.SqlClient.SqlConnection
        If Not cn.Conexion(cnn) Then Exit Sub
        Dim Cmd As New System.Data.SqlClient.SqlCommand("SELECT NOMBRE, DIAS_CREDITO FROM PROVEEDORES WHERE CLAVE=@CLAVE", cnn)
        Cmd.Parameters.AddWithValue("@CLAVE", txtProveedor.Texto)
        Dim Datos As New DataTable
        Datos.Load(Cmd.ExecuteReader())
        cnn.Close()
        If Datos.Rows.Count = 0 Then
            ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")
        Else
            ErrorProvider1.Clear()
            txtNombreProveedor.Texto = Datos.Rows(0)("NOMBRE")
            DiasCredito = Datos.Rows(0)("DIAS_CREDITO")
            FechaV = txtFecha.Fecha.AddDays(DiasCredito)
        End If
    End Sub

    ' Paying the receipt in cash asks for the concept of the cash movement.
    Private Sub chkAfectar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectar.CheckedChanged
        cboConcepto.Enabled = chkAfectar.Checked
    End Sub

    Private Sub chkCosto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCosto.CheckedChanged
        txtCosto.Visible = chkCosto.Checked
        lblCosto.Visible = chkCosto.Checked
    End Sub

    ' The captured cost ends the line: code, quantity, cost.
    Private Sub txtCosto_Avanza() Handles txtCosto.Avanza
        txtCosto.ActualizaDato()
        Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtCosto.Valor, IEPS_PORC, IVA_PORC, 0)
    End Sub

    ' Opens the form again for the next receipt, as it was before btnAceptar locked it, with the next folio.
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Grid.Rows.Clear()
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
        cboDocumento_SelectedIndexChanged(cboDocumento, EventArgs.Empty)
        txtProveedor.Enfoca()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimirCompra()
    End Sub

End Class
