Imports System.Data.SqlClient

Partial Public Class frmTimbradoPeriodo40

    ''' <summary>
    ''' Fills the form with the period's global invoice that clsTimbrado.MostrarPeriodos hands over: the company's CSD
    ''' and XML folder (Conf.ini [EMPRESA&lt;RFC&gt;]), its fiscal data, the customer (the general public, whose fiscal
    ''' address is the place of issue), the lines of dtPartidas (0% and 16% bases, discounts and taxes) and the totals.
    ''' </summary>
    Private Sub frmTimbradoPeriodo40_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim RFC As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")
        rutaCertificado = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTACER", "")
        rutaKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAKEY", "")
        passwordKey = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "CLAVEPRIVADA", "")
        RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" & RFC, "RUTAXML", "")

        CargarDatosEmpresa()
        lblVigencia.Text = "Certificado vigente hasta: " & gloVIGENCIA
        txtRFC.Texto = gloRFC : txtNombreRazon.Texto = gloEMPRESA : txtCalle.Texto = gloCALLE
        txtNoExterior.Texto = gloNO_EXT : txtNoInterior.Texto = gloNO_INT : txtColonia.Texto = gloCOLONIA
        txtLocalidad.Texto = gloLOCALIDAD : txtReferencia.Texto = gloREFERENCIA : txtMunicipio.Texto = gloMUNICIPIO
        txtEstado.Texto = gloESTADO : txtCP.Texto = gloLUGAREXPEDICION

        cboTipoDocto.Items.AddRange({"ingreso", "egreso"})
        cboTipoDocto.SelectedIndex = If(TipoComprobante = tipoTimbrado.egreso, 1, 0)
        cboTipoDocto.Enabled = False
        ' the receiver's use is always S01 (ComprobanteBasico)
        ClaveUSO = {"S01"}
        cboUSOCFDI.Items.Add("S01 Sin efectos fiscales.") : cboUSOCFDI.SelectedIndex = 0
        cboMoneda.SelectedIndex = 0 : txtTipoCambio.Valor = 1
        optUnaSola.Checked = True
        lblMostrador.Visible = FacturaPeriodo
        ' cleared, as frmTimbrado40 does, so the next invoice opened does not inherit it
        varFacturaPeriodo = False
        txtUUIDRelacion.Texto = UUID

        Dim Con As New clsConexiones.clsConexiones
        Dim Cn As New SqlConnection
        If Not Con.Conexion(Cn) Then Exit Sub
        Dim I As Integer = 0
        For Each Fila As DataRow In Con.LeerSQL("SELECT CLAVE, DESCRIPCION FROM METODOS_PAGO ORDER BY CLAVE", Cn).Rows
            cboForma.Items.Add(Fila("CLAVE") & " " & Fila("DESCRIPCION"))
            ReDim Preserve FormaPago(I)
            FormaPago(I) = Fila("CLAVE")
            I += 1
        Next
        ' "[601] General de Ley..." items, as frmTimbrado40 and Datos fiscales (041 frmGenerales33) list them; the
        ' company's regime is stored as the item chosen there, and ComprobanteBasico takes characters 2 to 4
        For Each Fila As DataRow In Con.LeerSQL("SELECT REGIMEN, DESCRIPCION FROM REGIMEN ORDER BY REGIMEN", Cn).Rows
            cboRegimen.Items.Add("[" & Fila("REGIMEN") & "] " & Fila("DESCRIPCION"))
        Next
        cboRegimen.SelectedIndex = cboRegimen.Items.IndexOf(gloREGIMEN)
        Dim Receptor As New DataTable
        Using Cmd As New SqlCommand("SELECT * FROM CLIENTES WHERE CLAVE=@CLAVE", Cn)
            Cmd.Parameters.AddWithValue("@CLAVE", Cliente)
            Receptor.Load(Cmd.ExecuteReader())
        End Using
        Cn.Close()
        If Receptor.Rows.Count > 0 Then
            Dim R As DataRow = Receptor.Rows(0)
            txtNombreCliente.Texto = R("NOMBRE").ToString() : txtRFCCliente.Texto = R("RFC").ToString()
            txtCalleCliente.Texto = R("CALLE").ToString() : txtNoExtCliente.Texto = R("NO_EXT").ToString()
            txtNoIntCliente.Texto = R("NO_INT").ToString() : txtColoniaCliente.Texto = R("COLONIA").ToString()
            txtLocalidadCliente.Texto = R("LOCALIDAD").ToString() : txtMunicipioCliente.Texto = R("MUNICIPIO").ToString()
            txtEstadoCliente.Texto = R("ESTADO").ToString() : txtPaisCliente.Texto = R("PAIS").ToString()
            txtReferenciaCliente.Texto = R("REFERENCIA").ToString() : txtEmailCliente.Texto = R("EMAIL").ToString()
        End If
        txtCPCliente.Texto = gloLUGAREXPEDICION

        txtSerie.Texto = Serie
        txtFolio.Texto = Folio
        txtFecha.Texto = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        gridPartidas.DataSource = dtPartidas
        txtSubTotalAntes.Valor = Val(Subtotal)
        txtDescuento.Valor = Val(Descuento)
        txtSubtotal.Valor = Val(Subtotal) - Val(Descuento)
        txtIVA.Valor = Val(IVA)
        txtIEPS.Valor = Val(IEPS)
        txtTotal.Valor = Val(Total)
    End Sub
End Class
