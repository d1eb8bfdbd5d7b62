' Collects a provider key range, a cutoff date and a Crystal Reports format path, then builds the
' open-balance report for payables. On accept, one batch reads the providers and the header CXP
' documents. Each header starts from its own MOVIMIENTO, and SumaExtras adds in its detail
' movements. Headers whose balance rounds to zero are removed, and the DataSet is written to an
' XML file that the report class reads. The shared fields ds, Row, strFecha and cnl must be set by
' btnAceptar_Click before SumaExtras runs, because SumaExtras writes into the header row at index
' Row.
Imports clsReportesCxP.modCxP
Imports clsReportesCxP.modBancos
Imports clsReportesCxP.modProcedimientos
Imports ReportesImpresiones.clsReportesImpresiones
Imports clsReportesCxP.modConstantes
Imports clsConexiones.clsConexiones

Public Class frmFiltroPagosGeneral
    ''' <summary>
    ''' Form-level connection, opened in btnAceptar_Click and used by SumaExtras for every header;
    ''' it is closed and released once all headers are processed.
    ''' </summary>
    Private clsG As New clsConexiones.clsConexiones
    Private cnl As New SqlClient.SqlConnection
    ''' <summary>
    ''' Cutoff date as a yyyyMMdd string, set before SumaExtras reads it so the details use the same
    ''' cutoff as the headers.
    ''' </summary>
    Dim strFecha As String
    ''' <summary>
    ''' Table 0 holds providers and table 1 holds CXP headers once the accept batch has filled them.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Index into ds.Tables(1) of the header being processed; SumaExtras writes into this row.
    ''' </summary>
    Dim Row As Integer
    ''' <summary>
    ''' Sums the detail rows (CABEZA=0) that share the header's reference and provider, up to the
    ''' cutoff date. Example: a header with MOVIMIENTO 1000 and one abono of -300 ends with CARGO
    ''' 1000, ABONO 300 and SALDO 700.
    ''' </summary>
    Private Sub SumaExtras(ByVal Referencia As String, ByVal Proveedor As String)
        Dim dtCargoAbono As New DataTable
        Dim cmdCargoAbono As New SqlClient.SqlCommand("SELECT TCARGO, TABONO, MOVIMIENTO FROM CXP WHERE REFERENCIA=@REFERENCIA AND PROVEEDOR=@PROVEEDOR AND CABEZA=0 AND FECHA<=@FECHA", cnl)
        cmdCargoAbono.Parameters.AddWithValue("@REFERENCIA", If(Referencia, ""))
        cmdCargoAbono.Parameters.AddWithValue("@PROVEEDOR", If(Proveedor, ""))
        cmdCargoAbono.Parameters.AddWithValue("@FECHA", If(strFecha, ""))
        Dim datCargoAbono As New SqlClient.SqlDataAdapter(cmdCargoAbono)
        datCargoAbono.Fill(dtCargoAbono)
        Dim Movtos As Double

        For Each Registro As DataRow In dtCargoAbono.Rows()
            ' The absolute value is used so the stored sign does not matter; the TCARGO/TABONO
            ' flags decide the direction.
            Movtos = Math.Abs(Registro("MOVIMIENTO"))
            If Registro("TCARGO") = True Then
                ds.Tables(1)(Row)("CARGO") += Movtos
                ds.Tables(1)(Row)("SALDO") += Movtos
            Else
                ' A detail with neither flag set changes nothing.
                If Registro("TABONO") = True Then
                    ds.Tables(1)(Row)("ABONO") += Movtos
                    ds.Tables(1)(Row)("SALDO") -= Movtos
                End If
            End If
        Next
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Both provider keys must be given together, or both left empty.
        If Len(txtProveedorIni.Texto) > 0 And Len(txtProveedorFin.Texto) = 0 Then
            MsgBox("Debes especificar la clave del proveedor Final.")
            txtProveedorFin.Enfoca()
            Exit Sub
        End If
        If Len(txtProveedorIni.Texto) = 0 And Len(txtProveedorFin.Texto) > 0 Then
            MsgBox("Debes especificar la clave del proveedor Inicial.")
            txtProveedorIni.Enfoca()
            Exit Sub
        End If
        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        ' The format path must exist before it is saved or handed to the report.
        If Not System.IO.File.Exists(txtFormato.Texto) Then

            Mensaje.Mensaje("No se encontró la ruta del formato de impresión:", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' Stores the format path so that the Load handler restores it next time.
        EscribirDatosIni(AppPath() + "\Formatos.ini", "CXP", "GENERAL", txtFormato.Texto)

        ' Two SELECTs run in one batch; Fill creates one table per result in order, and they are
        ' renamed below.
        Dim strCadena As String = "SELECT * FROM PROVEEDORES  WHERE CLAVE BETWEEN @PROVEEDORINI AND @PROVEEDORFIN"

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        strCadena += ";SELECT  *  FROM dbo.CXP  WHERE CABEZA = 1 AND FECHA<=@FECHA AND STATUS='A' AND PROVEEDOR BETWEEN @PROVEEDORINI AND @PROVEEDORFIN"

        ' The ORDER BY applies only to the second SELECT, the CXP headers.
        strCadena += " ORDER BY ID"
        Me.Cursor = Cursors.WaitCursor
        clsG.Conexion(cnl)

        Dim dat As New SqlClient.SqlDataAdapter(strCadena, cnl)
        dat.SelectCommand.Parameters.AddWithValue("@PROVEEDORINI", If(txtProveedorIni.Texto, ""))
        dat.SelectCommand.Parameters.AddWithValue("@PROVEEDORFIN", If(txtProveedorFin.Texto, ""))
        dat.SelectCommand.Parameters.AddWithValue("@FECHA", strFecha)
        dat.Fill(ds)
        ds.Tables(0).TableName = "PROVEEDORES"
        ds.Tables(1).TableName = "CXP"


        ' Each header starts with CARGO and SALDO equal to MOVIMIENTO and ABONO at 0, then takes
        ' in its details; Row advances with the loop so both point to the same row.
        For Each Registro As DataRow In ds.Tables(1).Rows()
            ds.Tables(1)(Row)("CARGO") = ds.Tables(1)(Row)("MOVIMIENTO")
            ds.Tables(1)(Row)("SALDO") = ds.Tables(1)(Row)("MOVIMIENTO")
            ds.Tables(1)(Row)("ABONO") = 0
            SumaExtras(ds.Tables(1)(Row)("REFERENCIA"), ds.Tables(1)(Row)("PROVEEDOR"))
            Row += 1
        Next

        ' Closed only after the loop, because every SumaExtras call uses this connection.
        cnl.Close()
        cnl = Nothing
        Row = 0

        ' Delete only marks a row, so it stays in Rows and the indices stay aligned with Row;
        ' marked rows are left out of the written XML.
        For Each Registro As DataRow In ds.Tables(1).Rows()
            If ds.Tables(1)(Row)("SALDO") = 0 Then
                ds.Tables(1)(Row).Delete()
            Else
                ' Balances within ±0.1 count as settled: 0.05 is dropped, 0.1 is kept.
                If ds.Tables(1)(Row)("SALDO") > -0.1 And ds.Tables(1)(Row)("SALDO") < 0.1 Then
                    ds.Tables(1)(Row).Delete()
                End If
            End If
            Row += 1
        Next

        Dim xmlPath As String = AppPath()
        ' The file goes under the root of the application's drive, for example C:\XML\General.xml.
        xmlPath = System.IO.Path.GetPathRoot(AppPath()) + "XML\General.xml"

        ' The schema is embedded so the report reads typed columns.
        ds.WriteXml(xmlPath, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default
        ' The form is hidden, not closed, while the report runs; tmrClose closes it later.
        Me.Hide()
        'Llamamos a la clase del reporte de Crystal
        Dim clsR As New ReportesImpresiones.clsReportesImpresiones

        ' The report reads its data from the XML file written above.
        clsR.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.SobreArchivos
        clsR.Titulo = txtTitulo.Texto
        clsR.Periodo = "De los Proveedores : " + txtProveedorIni.Texto + " al " + txtProveedorFin.Texto
        clsR.SeleccionFormato(txtFormato.Texto, xmlPath)

        clsR = Nothing

        tmrClose.Enabled = True
    End Sub

    ''' <summary>
    ''' The chosen key is applied only when the help dialog is confirmed.
    ''' </summary>
    Private Sub txtProveedorIni_btnClick() Handles txtProveedorIni.btnClick
        Dim c As New AyudaProveedores.clsAyudaProveedores
        With c
            .Mostrar()
            If .Ok Then
                txtProveedorIni.Texto = .Clave
            End If
        End With
        txtProveedorIni.Enfoca()
    End Sub

    Private Sub txtProveedorFin_btnClick() Handles txtProveedorFin.btnClick
        Dim c As New AyudaProveedores.clsAyudaProveedores
        With c
            .Mostrar()
            If .Ok Then
                txtProveedorFin.Texto = .Clave
            End If
        End With
        txtProveedorFin.Enfoca()
    End Sub

    ''' <summary>
    ''' Enter is consumed and turned into Tab, so it moves to the next control.
    ''' </summary>
    Private Sub frmFiltroCobranzaGeneral_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Defaults the range to the smallest and largest provider keys, or empty when the table has no
    ''' rows and MIN/MAX return NULL. If the connection fails, the date and format defaults are
    ''' skipped as well.
    ''' </summary>
    Private Sub frmFiltroPagosGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim clsG As New clsConexiones.clsConexiones
        Dim cnl As New SqlClient.SqlConnection
        If Not clsG.Conexion(cnl) Then
            Exit Sub
        End If
        Dim strCadena As String
        Dim dtDatos As DataTable
        strCadena = "Select MIN(clave) from Proveedores"
        dtDatos = clsG.LeerSQL(strCadena, cnl)
        txtProveedorIni.Texto = If(IsDBNull(dtDatos.Rows(0).Item(0)), "", dtDatos.Rows(0).Item(0))
        strCadena = "Select MAX(Clave) from Proveedores"
        dtDatos = clsG.LeerSQL(strCadena, cnl)
        txtProveedorFin.Texto = If(IsDBNull(dtDatos.Rows(0).Item(0)), "", dtDatos.Rows(0).Item(0))
        cnl.Close()
        txtFecha.Fecha = DameFecha()

        txtFormato.Texto = ObtenerDatosIni(AppPath() + "\Formatos.ini", "CXP", "GENERAL", "")

    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        dlg.Multiselect = False
        ' A non-existent path is allowed here; btnAceptar_Click checks that it exists.
        dlg.CheckFileExists = False
        dlg.Title = "Selección del archivo"
        dlg.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the field keeps its value.
        If dlg.FileName <> "" Then
            Dim strDato As String = dlg.FileName
            txtFormato.Texto = strDato
        End If
        dlg = Nothing
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtProveedorIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedorIni.Load

    End Sub

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' Disabled first so the tick fires only once.
        tmrClose.Enabled = False

        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub
End Class
