' Collects a customer range, a date range, an optional company and optional concepts, plus a
' Crystal Reports layout path. It then runs one parameterized batch of two queries: sums of active
' receivable movements per concept in the ranges, and the customers' balance before the start
' date. Both results go into one DataSet as tables RESUMEN and ANTES, written with its schema to
' an XML file whose path is given to clsReportesImpresiones with the layout. Load fills the
' defaults and the concept list, and btnAceptar depends on Concepto matching that list by index.
Imports clsConexiones.clsConexiones

''' <summary>
''' Summary of receivable movements per concept for a range of customers and dates (report RES), the
''' receivables counterpart of 017's frmFiltroResumenCxP.
''' </summary>
Public Class frmFiltroResumenCxC

    ''' <summary>
    ''' Concepto(i) holds the key of lstConceptos item i; both are filled together in Load.
    ''' </summary>
    Dim Concepto() As String
    Dim clsG As New clsConexiones.clsConexiones
    Dim cnl As New SqlClient.SqlConnection
    Dim ds As New DataSet
    Dim Row As Integer
    Dim strFecha As String
    Private Sub frmFiltroResumen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmFiltroResumen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both dates start as today; leaving the start date copies it into the end date.
        txtFechaI.Fecha = DameFecha()
        txtFechaF.Fecha = DameFecha()
        Dim Rs As DataTable
        Dim strSQL As String
        Dim clsG As New clsConexiones.clsConexiones
        Dim ConeccionSQLCliente As New SqlClient.SqlConnection
        Dim NumConcepto As Integer

        If Not clsG.Conexion(ConeccionSQLCliente) Then Exit Sub


        ' MIN and MAX always return one row, and its value is NULL when CLIENTES is empty, so the
        ' box is then left as it was.
        strSQL = "Select MIN(clave) from CLIENTES"

        Rs = clsG.LeerSQL(strSQL, ConeccionSQLCliente)
        ' By default the range covers every customer, from the lowest key to the highest.
        If Not Rs.Rows(0).IsNull(0) Then txtClienteIni.Texto = Rs.Rows(0)(0)

        strSQL = "Select MAX(Clave) from CLIENTES"

        Rs = clsG.LeerSQL(strSQL, ConeccionSQLCliente)
        If Not Rs.Rows(0).IsNull(0) Then txtClienteFin.Texto = Rs.Rows(0)(0)

        'busca los conceptos del negocio
        strSQL = "Select Concepto, Descripcion from conceptos_cxc order by Descripcion"
        Rs = clsG.LeerSQL(strSQL, ConeccionSQLCliente)
        NumConcepto = 0
        For Each RegistroWrk As DataRow In Rs.Rows
            ' The array grows by one slot per concept row, keeping key and list item at the same
            ' index; with no concepts it stays Nothing, but then nothing can be selected to index
            ' it.
            ReDim Preserve Concepto(NumConcepto)
            Concepto(NumConcepto) = RegistroWrk(0)
            lstConceptos.Items.Add(RegistroWrk(1))
            NumConcepto = NumConcepto + 1
        Next
        ConeccionSQLCliente.Close()

        'Carga el formato
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "CXC", "RESUMENCXC", "")


    End Sub


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim strFecha2 As String
        Dim strFecha1 As String
        Dim strWhere As String
        Dim strConcepto As String

        ' Both customer keys must be given, or neither.
        If Len(txtClienteIni.Texto) > 0 And Len(txtClienteFin.Texto) = 0 Then
            MsgBox("Debes especificar el cliente final.")
            txtClienteFin.Enfoca()
            Exit Sub
        End If

        If Len(txtClienteIni.Texto) = 0 And Len(txtClienteFin.Texto) > 0 Then
            MsgBox("Debes especificar el cliente inicial.")
            txtClienteIni.Enfoca()
            Exit Sub
        End If

        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' The dialog does not require an existing file, so a typed path is checked here.
        If Not System.IO.File.Exists(txtFormato.Texto) Then
            Mensaje.Mensaje("No se encontró la ruta del formato de impresión:", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' Load reads back only the RESUMENCXC key.
        EscribirDatosIni(AppPath() & "\Formatos.ini", "CXC", "RESUMENCXC", txtFormato.Texto)


        strWhere = ""
        ' Eight-digit year, month and day strings, a form SQL Server reads the same under any
        ' language setting.
        strFecha1 = Format(Me.txtFechaI.Fecha, "yyyyMMdd")
        strFecha2 = Format(Me.txtFechaF.Fecha, "yyyyMMdd")

        ' BETWEEN includes both end dates, and only movements with STATUS 'A' count.
        strConcepto = " WHERE CXC.FECHA BETWEEN " & _
                     "@FechaI AND @FechaF " & _
                     " AND STATUS='A' "

        ' The @Empresa parameter is added further down under the same test, so the two must stay
        ' in step.
        If cboEmpresa.Text <> "" Then
            strConcepto = strConcepto & " AND CXC.EMPRESA=@Empresa "
        End If

        Dim x As Integer

        strWhere = ""
        ' With nothing selected, no concept filter is added and every concept is summed.
        If lstConceptos.SelectedIndex <> -1 Then
            strWhere = strWhere & " AND  CXC.CONCEPTO in ("
            For x = 0 To Me.lstConceptos.Items.Count - 1
                If lstConceptos.GetSelected(x) = True Then
                    ' Parameters are named by list index rather than by a running count, so
                    ' @Concepto2 is later bound to Concepto(2).
                    strWhere = strWhere & "@Concepto" & x & ","
                End If
            Next
            ' Drops the trailing comma. With items 0 and 2 selected this gives " AND  CXC.CONCEPTO
            ' in (@Concepto0,@Concepto2)". At least one item is selected here, so the list is
            ' never empty.
            strWhere = Mid(strWhere, 1, Len(strWhere) - 1)
            strWhere = strWhere & ")"
        End If


        Me.Cursor = Cursors.WaitCursor

        EscribirDatosIni(AppPath() & "\Formatos.ini", "CXC", "RESUMENMOVS", txtFormato.Texto)
        clsG.Conexion(cnl)

        Dim strSQL As String
        Dim strSQL3 As String
        ' The earlier balance sums every active movement before the start date. Only the customer
        ' range limits it, not the company or the chosen concepts.
        strSQL3 = "SELECT SUM (MOVIMIENTO) AS SALDOANTES FROM CXC WHERE CLIENTE BETWEEN @CliIni AND @CliFin AND STATUS='A'  AND FECHA < @FechaI "

        ' The inner join drops concepts with no movements in the range; each remaining concept
        ' gives one row with its CARGO and ABONO columns and the summed movement.
        strSQL = "SELECT     CONCEPTOS_CXC.CONCEPTO, CONCEPTOS_CXC.DESCRIPCION, CONCEPTOS_CXC.CARGO, CONCEPTOS_CXC.ABONO, SUM(CXC.MOVIMIENTO) AS SUMA  " & _
                 "FROM         CONCEPTOS_CXC INNER JOIN  CXC ON CONCEPTOS_CXC.CONCEPTO = CXC.CONCEPTO " & strConcepto & strWhere & _
                 " AND CXC.CLIENTE BETWEEN @CliIni AND @CliFin " & _
                 " GROUP BY CONCEPTOS_CXC.CONCEPTO, CONCEPTOS_CXC.DESCRIPCION, CONCEPTOS_CXC.CARGO, CONCEPTOS_CXC.ABONO "

        Dim strSQLc As String
        ' Both statements run in one batch; Fill makes one table per result set in order, so the
        ' summary is Tables(0) and the earlier balance Tables(1).
        strSQLc = strSQL & "; " & strSQL3
        Dim dscr As SqlClient.SqlDataAdapter


        dscr = New SqlClient.SqlDataAdapter(strSQLc, cnl)
        dscr.SelectCommand.Parameters.AddWithValue("@FechaI", strFecha1)
        dscr.SelectCommand.Parameters.AddWithValue("@FechaF", strFecha2)
        ' Prefixing "" turns a Nothing text into an empty string, so the parameter always has a
        ' value.
        dscr.SelectCommand.Parameters.AddWithValue("@CliIni", "" & txtClienteIni.Texto)
        dscr.SelectCommand.Parameters.AddWithValue("@CliFin", "" & txtClienteFin.Texto)
        If cboEmpresa.Text <> "" Then
            dscr.SelectCommand.Parameters.AddWithValue("@Empresa", Me.cboEmpresa.Text)
        End If
        If lstConceptos.SelectedIndex <> -1 Then
            For x = 0 To Me.lstConceptos.Items.Count - 1
                If lstConceptos.GetSelected(x) = True Then
                    dscr.SelectCommand.Parameters.AddWithValue("@Concepto" & x, "" & Concepto(x))
                End If
            Next
        End If

        Dim ds As New DataSet
        dscr.Fill(ds)
        ' These are the names the tables carry in the XML file.
        ds.Tables(0).TableName = "RESUMEN"
        ds.Tables(1).TableName = "ANTES"

        cnl.Close()
        cnl = Nothing

        Dim dirTemp As String
        dirTemp = AppPath()
        ' The XML goes to the XML folder at the root of the application's drive, which must exist.
        dirTemp = System.IO.Path.GetPathRoot(AppPath()) & "XML\ResumenMovsCxC.xml"

        ' WriteSchema stores the column types with the data.
        ds.WriteXml(dirTemp, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default
        ' Hidden rather than closed, since this is still running inside the form's own click
        ' handler.
        Me.Hide()

        Dim Rpt As ReportesImpresiones.clsReportesImpresiones
        Rpt = New ReportesImpresiones.clsReportesImpresiones
        Rpt.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Reporte
        Rpt.Titulo = Me.txtTitulo.Texto
        ' The period text joins the two dates' default string forms with " al ".
        Rpt.Periodo = Me.txtFechaI.Fecha & " al " & Me.txtFechaF.Fecha

        Rpt.SeleccionFormato(txtFormato.Texto, dirTemp)
        Rpt = Nothing


        ' Closing waits for the timer tick, which runs after this handler has returned.
        tmrClose.Enabled = True

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        ' CheckFileExists is off, so a typed name is accepted here and only checked on Aceptar.
        Dim fd_openFile As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Dim strFile As String
        fd_openFile.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        fd_openFile.Multiselect = False
        fd_openFile.CheckFileExists = False
        fd_openFile.Title = "Selección del archivo"
        fd_openFile.ShowDialog()

        ' Cancelling leaves FileName empty, so the box keeps its previous path.
        If fd_openFile.FileName <> "" Then
            strFile = fd_openFile.FileName


            txtFormato.Texto = strFile
        End If

        fd_openFile = Nothing

    End Sub

    Private Sub txtFechaI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaI.Load
    End Sub

    Private Sub txtFechaI_txtLostFocus() Handles txtFechaI.txtLostFocus
        ' The end date follows the start date, giving a one-day range unless the end is changed
        ' afterwards.
        txtFechaF.Fecha = txtFechaI.Fecha
    End Sub

    ''' <summary>
    ''' The customer lookup fills the box only when a customer was accepted; focus returns to the
    ''' box either way.
    ''' </summary>
    Private Sub txtClienteIni_btnClick() Handles txtClienteIni.btnClick
        Dim MyP As New AyudaClientes.clsAyudaClientes
        With MyP
            .Mostrar()
            If .Ok Then txtClienteIni.Texto = .Clave
        End With
        MyP = Nothing
        txtClienteIni.Enfoca()

    End Sub

    Private Sub txtClienteIni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClienteIni.Load

    End Sub

    Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
        Dim MyP As New AyudaClientes.clsAyudaClientes
        With MyP
            .Mostrar()
            If .Ok Then txtClienteFin.Texto = .Clave
        End With
        MyP = Nothing
        txtClienteFin.Enfoca()
    End Sub

    Private Sub txtClienteFin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClienteFin.Load

    End Sub

 
    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' Disabled first so the tick runs only once.
        tmrClose.Enabled = False
        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub
End Class
