''' <summary>
''' Collects a customer key, a date range, an optional company and a Crystal Reports layout path,
''' then builds an account-statement dataset and passes it to the report printer. On accept, the
''' inputs are checked and the layout path is saved to Formatos.ini. One batch of four queries then
''' fills customer data, the period's active movements, the opening balance and the closing balance
''' into named tables. The dataset is written with its schema to an XML file, the form hides, the
''' report class reads that file, and a timer closes the form afterwards. Leaving the customer field
''' looks up the name shown in lblNombre, which the accept check depends on.
''' </summary>
Public Class frmFiltroEstadoCuentaCxC

    Public Cliente As String
    Private FIni, FFin As String

    ''' <summary>
    ''' Adds active header movements (CABEZA=1) dated before FIni and subtracts detail movements
    ''' (DETALLE=1) from the same range; e.g. headers totalling 1500 and details 400 give 1100. FIni
    ''' must already hold the start date, which btnAceptar sets just before calling, and a NULL sum
    ''' (no rows) changes nothing.
    ''' </summary>
    Private Function DameMonto() As Double
        DameMonto = 0
        Dim Con As New clsConexiones.clsConexiones
        Dim Data2 As New DataTable
        Dim CnLocal As New SqlClient.SqlConnection


        Con.Conexion(CnLocal)
        ' Doubling single quotes keeps the key inside its SQL string literal.
        Data2 = Con.LeerSQL("Select sum(movimiento) from cxc where cliente='" & Replace(txtCliente.Texto, "'", "''") & "' AND STATUS='A' AND CABEZA=1 and fecha<'" & FIni & "'", CnLocal)
        If Data2(0)(0) IsNot DBNull.Value Then DameMonto += Data2(0)(0)
        Data2 = Con.LeerSQL("Select sum(movimiento) from cxc where cliente='" & Replace(txtCliente.Texto, "'", "''") & "' AND STATUS='A' AND DETALLE=1 AND FECHA<'" & FIni & "'", CnLocal)

        CnLocal.Close()
        ' The result is already held in Data2, so reading it after closing the connection is fine.
        If Data2(0)(0) IsNot DBNull.Value Then DameMonto -= Data2(0)(0)

    End Function
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Dim Ds As DataSet
        Dim Reporte As ReportesImpresiones.clsReportesImpresiones
        Dim Sql, StrArchivo As String
        Dim Saldo As Double

        If Len(txtCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del cliente.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        ' lblNombre is filled only when DatosCliente finds the customer, so an empty label means
        ' the key matched no customer.
        If Len(lblNombre.Text) = 0 Then
            Mensaje.Mensaje("No se ha especificado una clave de cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        If Not System.IO.File.Exists(txtFormato.Texto) Then
            Mensaje.Mensaje("No se encontró la ruta del formato de impresión:", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' Saved under the same section and key that the Load handler reads, so the next opening
        ' prefills this path.
        EscribirDatosIni(AppPath & "\Formatos.ini", "CXC", "EDOCUENTA", txtFormato.Texto)

        'SACAMOS LOS DATOS
        Sql = "SELECT  * FROM CLIENTES WHERE CLAVE=@CLIENTE; "
        ' yyyyMMdd text is an unambiguous date literal for SQL Server, and BETWEEN includes both
        ' the start and end days.
        FIni = Format(txtDesde.Fecha, "yyyyMMdd")
        FFin = Format(txtHasta.Fecha, "yyyyMMdd")
        Sql += "SELECT  *  FROM dbo.CXC  WHERE  CLIENTE = @CLIENTE AND FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' AND STATUS='A' "
        ' The company filter is added only when a company is chosen; @EMPRESA is still supplied
        ' below either way.
        If cboEmpresa.Text <> "" Then Sql += " AND CXC.EMPRESA=@EMPRESA "
        Sql += " ORDER BY ID, REFERENCIA; "
        ' Yields no row when the customer has no active movement before the start date, which the
        ' SALDO check below handles.
        Sql += "SELECT CLIENTE, SUM (MOVIMIENTO) AS SALDOANTES FROM CXC WHERE CLIENTE=@CLIENTE AND STATUS='A'  AND FECHA < '" & FIni & "' GROUP BY CLIENTE;"
        Saldo = DameMonto()
        Sql += "SELECT CLIENTE, SUM (MOVIMIENTO) AS SALDOFINAL FROM CXC WHERE CLIENTE=@CLIENTE AND STATUS='A'  AND FECHA <= '" & FFin & "' GROUP BY CLIENTE;"
        Me.Cursor = Cursors.WaitCursor

        Dim Cn As New clsConexiones.clsConexiones
        Dim Da As SqlClient.SqlDataAdapter
        Dim CnExterno As New SqlClient.SqlConnection

        Try
        Cn.Conexion(CnExterno)
        Da = New SqlClient.SqlDataAdapter(Sql, CnExterno)
        Da.SelectCommand.Parameters.AddWithValue("@CLIENTE", txtCliente.Texto)
        Da.SelectCommand.Parameters.AddWithValue("@EMPRESA", cboEmpresa.Text)
        Ds = New DataSet
        ' Fill creates one table per SELECT in order, so indexes 0 to 3 follow the query order,
        ' and the renames give the report fixed table names.
        Da.Fill(Ds)
        Ds.Tables(0).TableName = "CLIENTES"
        Ds.Tables(1).TableName = "CXC"
        Ds.Tables(2).TableName = "SALDO"
        Ds.Tables(3).TableName = "SALDOFIN"
        If Ds.Tables(2).Rows.Count = 0 Then
            ' Puts the opening balance on the first customer row; it is 0 when there were no
            ' earlier movements.
            Ds.Tables(0)(0)("SALDO") = 0.0
        Else
            Ds.Tables(0)(0)("SALDO") = Ds.Tables(2)(0)(1)
        End If


        StrArchivo = AppPath()
        ' Uses only the drive root of AppPath, e.g. C:\Sistema gives C:\XML\EdoCta.xml; the
        ' previous assignment is replaced.
        StrArchivo = System.IO.Path.GetPathRoot(AppPath) & "XML\EdoCta.xml"
        Ds.WriteXml(StrArchivo, XmlWriteMode.WriteSchema)

        Finally
        ' Runs even when the fill or the write throws; the exception still propagates, so the
        ' report steps below are skipped.
        CnExterno.Close()
        CnExterno = Nothing

        Me.Cursor = Cursors.Default
        End Try

        ' The form is hidden before printing and closed later by the timer tick.
        Me.Hide()
        Reporte = New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Querystring
        Reporte.Titulo = txtTitulo.Texto
        Reporte.Periodo = txtDesde.Texto & " al " & txtHasta.Texto
        Reporte.SeleccionFormato(txtFormato.Texto, StrArchivo)
        Reporte = Nothing
        tmrClose.Enabled = True

    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub



    ''' <summary>
    ''' CheckFileExists is off, so any typed name is accepted here; the file's existence is checked
    ''' on accept.
    ''' </summary>
    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dlg1 As New OpenFileDialog

        dlg1.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        dlg1.Multiselect = False
        dlg1.CheckFileExists = False
        dlg1.Title = "Selección del archivo"
        dlg1.ShowDialog()
        If dlg1.FileName <> "" Then
            Dim StrNombre As String
            StrNombre = dlg1.FileName
            txtFormato.Texto = StrNombre
        End If

        dlg1 = Nothing
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim B As New AyudaClientes.clsAyudaClientes
        With B
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
            End If
        End With
        B = Nothing

        ' Returning focus to the field means the later focus loss runs the DatosCliente lookup for
        ' the picked key.
        txtCliente.Enfoca()
        B = Nothing
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    ''' <summary>
    ''' An empty key just returns, and any exception is caught and ignored, leaving lblNombre as it
    ''' was.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                Exit Sub
            Else
                Dim aux As New clsProcedures.clsProcedures
                Dim rwCliente As DataRow
                rwCliente = aux.BuscaCliente(txtCliente.Texto, "NOMBRE", "DIAS_CREDITO", "CREDITO", "DESCTO_CONTADO", "")

                Me.ErrorProvider1.Clear()
                ' A missing customer shows up as an empty NOMBRE; clearing the label makes the
                ' accept check reject the key.
                If rwCliente("NOMBRE") = "" Then
                    Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                    Me.ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                    lblNombre.Text = ""
                Else
                    lblNombre.Text = rwCliente("NOMBRE")
                End If

                aux = Nothing
            End If

        Catch ex As Exception

        End Try
    End Sub


    Private Sub txtFormato_Load(sender As System.Object, e As System.EventArgs) Handles txtFormato.Load

    End Sub

    Private Sub tmrClose_Tick(sender As System.Object, e As System.EventArgs) Handles tmrClose.Tick
        tmrClose.Enabled = False
        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub

    Private Sub frmFiltroEstadoCuentaBis_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter acts like Tab, moving to the next control.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub frmFiltroEstadoCuentaBis_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim VEmp As Boolean
        lblNombre.Text = ""
        txtCliente.Texto = Cliente
        ' The range defaults from the first day of the current month up to DameFecha.
        txtDesde.Fecha = New Date(Year(Date.Now), Month(Date.Now), 1)
        txtHasta.Fecha = DameFecha()
        txtFormato.Texto = ObtenerDatosIni(AppPath & "\Formatos.ini", "CXC", "EDOCUENTA", "")
        'Si la configuración lo indica, la empresa está habilitada.
        VEmp = ObtenerDatosIni(AppPath & "\Conf.ini", "DATOS", "BETY", False)
        lblEmpresa.Visible = VEmp
        cboEmpresa.Visible = VEmp
    End Sub

    Private Sub txtCliente_Load(sender As System.Object, e As System.EventArgs) Handles txtCliente.Load

    End Sub

End Class
