' Load fills the form with defaults: today for both dates, the lowest and highest customer keys,
' the concept list with its codes kept in a parallel array, and the last format path saved in
' Formatos.ini. Aceptar checks that the format file exists, remembers it, builds a parameterised
' query from the chosen range, company and concepts, and fills a DataSet table named MOVIMIENTOS.
' It writes that DataSet with its schema to an XML file, hides the form, passes format and file to
' the report printer, and lets a timer close the form once the click handler has returned.
Imports clsConexiones.clsConexiones

''' <summary>
''' List of the active receivable movements of a range of customers and dates, optionally of some
''' concepts only (report LIST). Same screen as frmFiltroResumenCxC, one row per movement.
''' </summary>
Public Class frmFiltroMovimientosCxP

    ''' <summary>
    ''' Concepto(x) holds the code of list item x; the two are filled in one loop and must stay in
    ''' step.
    ''' </summary>
    Dim Concepto() As String

    Private Sub frmFiltroMovimientosCxP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFechaI.Fecha = DameFecha()
        txtFechaF.Fecha = DameFecha()
        Dim Rs As DataTable
        Dim clsG As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Not clsG.Conexion(Cn) Then Exit Sub
        ' One query returns both the lowest and highest keys, so by default the range covers every
        ' customer.
        Rs = clsG.LeerSQL("Select MIN(clave), MAX(clave) from CLIENTES", Cn)
        txtClienteIni.Texto = Rs.Rows(0)(0).ToString
        txtClienteFin.Texto = Rs.Rows(0)(1).ToString
        Rs = clsG.LeerSQL("Select Concepto, Descripcion from conceptos_cxc order by Descripcion", Cn)
        Cn.Close()
        ReDim Concepto(Rs.Rows.Count)
        For x As Integer = 0 To Rs.Rows.Count - 1
            Concepto(x) = Rs.Rows(x)(0)
            lstConceptos.Items.Add(Rs.Rows(x)(1))
        Next
        ' With no LISTADOMOVS key the box starts empty and Aceptar will ask for a format.
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "CXC", "LISTADOMOVS", "")
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        ' The file dialog accepts names that do not exist, so this is where the path is first
        ' checked on disk.
        If Not System.IO.File.Exists(txtFormato.Texto) Then
            Mensaje.Mensaje("No se encontró la ruta del formato de impresión:", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        ' The path is saved only after both checks pass, so a missing file is never remembered.
        EscribirDatosIni(AppPath() & "\Formatos.ini", "CXC", "LISTADOMOVS", txtFormato.Texto)

        ' BETWEEN includes both ends, and only movements with STATUS 'A' are listed.
        Dim strSQL As String = "SELECT CXC.FECHA, CXC.FECHA_VENC, CXC.CLIENTE, CLIENTES.NOMBRE, CXC.CONCEPTO, CXC.FOLIO_CONCEPTO, CXC.REFERENCIA, CXC.DOCUMENTO, CXC.CARGO, CXC.ABONO, CXC.OBSERVACIONES " & _
            " FROM CXC INNER JOIN CLIENTES ON CLIENTES.CLAVE = CXC.CLIENTE " & _
            " WHERE CXC.FECHA BETWEEN @FechaI AND @FechaF AND CXC.STATUS='A' AND CXC.CLIENTE BETWEEN @CliIni AND @CliFin "
        If cboEmpresa.Text <> "" Then strSQL = strSQL & " AND CXC.EMPRESA=@Empresa "
        ' The adapter starts with an empty command so parameters can be added while the SQL grows;
        ' its connection is attached only after the query is complete.
        Dim Da As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand)
        Dim Lista As String = ""
        For x As Integer = 0 To lstConceptos.Items.Count - 1
            If lstConceptos.GetSelected(x) Then
                ' Example: items 1 and 3 selected give "@Concepto1,@Concepto3,", and the trim
                ' below drops the last comma to make "IN (@Concepto1,@Concepto3)"; with nothing
                ' selected no concept filter is added.
                Lista = Lista & "@Concepto" & x & ","
                Da.SelectCommand.Parameters.AddWithValue("@Concepto" & x, Concepto(x))
            End If
        Next
        If Lista <> "" Then strSQL = strSQL & " AND CXC.CONCEPTO IN (" & Mid(Lista, 1, Len(Lista) - 1) & ")"
        ' Sorting by customer, then date, then ID keeps each customer's movements together in date
        ' order, with ID ordering those of the same day.
        Da.SelectCommand.CommandText = strSQL & " ORDER BY CXC.CLIENTE, CXC.FECHA, CXC.ID"
        ' Dates go as yyyyMMdd text, not as date values.
        Da.SelectCommand.Parameters.AddWithValue("@FechaI", Format(txtFechaI.Fecha, "yyyyMMdd"))
        Da.SelectCommand.Parameters.AddWithValue("@FechaF", Format(txtFechaF.Fecha, "yyyyMMdd"))
        ' Concatenating with "" turns a Nothing text into an empty string.
        Da.SelectCommand.Parameters.AddWithValue("@CliIni", "" & txtClienteIni.Texto)
        Da.SelectCommand.Parameters.AddWithValue("@CliFin", "" & txtClienteFin.Texto)
        ' Added under the same test as the SQL clause, so @Empresa exists exactly when the query
        ' names it.
        If cboEmpresa.Text <> "" Then Da.SelectCommand.Parameters.AddWithValue("@Empresa", cboEmpresa.Text)

        Dim clsG As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Not clsG.Conexion(Cn) Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Da.SelectCommand.Connection = Cn
        Dim ds As New DataSet
        Da.Fill(ds, "MOVIMIENTOS")
        Cn.Close()

        ' The file sits in an XML folder at the root of the application's drive, e.g.
        ' C:\XML\ListadoMovsCxC.xml for an application under C:\; the folder must already exist,
        ' and each run overwrites the file.
        Dim Archivo As String = System.IO.Path.GetPathRoot(AppPath()) & "XML\ListadoMovsCxC.xml"
        ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default
        ' The form is only hidden here because it is still inside its own click handler; the timer
        ' closes it afterwards.
        Me.Hide()

        Dim Rpt As New ReportesImpresiones.clsReportesImpresiones
        Rpt.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Reporte
        Rpt.Titulo = txtTitulo.Texto
        Rpt.Periodo = txtFechaI.Fecha & " al " & txtFechaF.Fecha
        Rpt.SeleccionFormato(txtFormato.Texto, Archivo)
        Rpt = Nothing
        tmrClose.Enabled = True
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim fd As New System.Windows.Forms.OpenFileDialog
        fd.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        ' Any name is accepted here; Aceptar checks that the file exists.
        fd.CheckFileExists = False
        fd.ShowDialog()
        ' On cancel FileName is empty and the current path is kept.
        If fd.FileName <> "" Then txtFormato.Texto = fd.FileName
    End Sub

    Private Sub txtClienteIni_btnClick() Handles txtClienteIni.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes
        Ayuda.Mostrar()
        ' The key changes only when the lookup ends with Ok, so cancelling keeps the previous key.
        If Ayuda.Ok Then txtClienteIni.Texto = Ayuda.Clave
    End Sub

    Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes
        Ayuda.Mostrar()
        If Ayuda.Ok Then txtClienteFin.Texto = Ayuda.Clave
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs once after Aceptar has enabled the timer, when the click handler has already returned.
    ''' </summary>
    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        tmrClose.Enabled = False
        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub
End Class
