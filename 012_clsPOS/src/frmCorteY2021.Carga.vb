''' <summary>
''' The Load of the Y cut 2021 (frmPOS2024 opens it for a new cut with CORTE2021), as frmCorteY2020's:
''' the denominations of Montos.ini in GridMontos, the blind cut (Conf.ini CORTECIEGO) keeps the final withdrawal
''' tab, otherwise the cut is shown at once (this form's Mostrar stays disabled); the sales tables follow TIPOCAJA;
''' the withdrawal concepts are the type E FORMAS_PAGO rows, preset to the last one used (DATOSPOS INDICERET).
''' </summary>
Partial Class frmCorteY2021

    Private Sub frmCorteY2021_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "") <> "" Then btnMail.Visible = True
        Dim Archivo As String = AppPath() & "\Montos.ini"
        GridMontos.Columns.Add("NOMINAL", "NOMINAL")
        GridMontos.Columns.Add("BILLETES", "BILLETES")
        GridMontos.Columns.Add("MONTO", "MONTO")
        GridMontos.Columns("MONTO").DefaultCellStyle.Format = "#,##0.00"
        Dim H As Integer = 1
        Dim Monto As String = ObtenerDatosIni(Archivo, "DATOS", "CAMPO1", "")
        While Len(Monto) > 0
            GridMontos.Rows.Add(Monto)
            H += 1
            Monto = ObtenerDatosIni(Archivo, "DATOS", "CAMPO" & CStr(H), "")
        End While

        CorteCiego = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", False)
        If TIPOCAJA = "VENTASCOBRO" Then
            TablaCabezas = "CABEZAS"
            TablaPartidas = "PARTIDAS"
        Else
            TablaCabezas = "CABEZAS_PAGOS"
            TablaPartidas = "PARTIDAS_PAGOS"
        End If
        If CorteCiego Then
            btnRetFinal.Visible = True
            btnRetFinal.Enabled = True
        Else
            tabControl.HideTabPage(tabRetiroFinal)
            btnMostrar.Visible = True
        End If

        chkTotalesLinea.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "TOTALESXLINEA", False)
        chkAgrupar.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "AGRUPARNOTA", False)
        chkFacturas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARFACTURADOS", False)
        chkCanceladas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARCANCELADAS", False)
        txtCaja.Text = GlobalCaja
        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados
        Text = "Elaboración de corte Y"
        txtUsuario.Texto = GlobalUsuario
        txtFecha.Fecha = DameFechaPOS()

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
        Dim i As Integer = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "INDICERET", 0))
        If i < cboConcepto.Items.Count Then cboConcepto.SelectedIndex = i
        If Not CorteCiego Then CorteY()
    End Sub

End Class
