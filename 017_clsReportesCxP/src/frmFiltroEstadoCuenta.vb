' Collects a supplier key, a date range and a Crystal Reports format path, then produces that
' supplier's account statement. When the supplier box loses focus, the supplier is looked up and
' its name goes into lblNombre, which the accept button treats as proof of a valid key. On accept,
' one batch query fills a DataSet with the supplier row, its active CxP movements in the range and
' two running sums. The DataSet is written as XML with schema and passed with the chosen format to
' the report class. The form then hides, and a timer closes it afterwards.
Imports ClassLibrary1.UserControl1

Public Class frmFiltroEstadoCuenta
    Public Proveedor As String
    ''' <summary>
    ''' Dates kept as yyyyMMdd strings. They are set in btnAceptar_Click and FIni is read by
    ''' DameMonto, so they must be assigned before DameMonto runs.
    ''' </summary>
    Private FIni As String
    Private FFin As String

    ''' <summary>
    ''' Adds active header movements (CABEZA=1) dated before FIni and subtracts active detail
    ''' movements (DETALLE=1) from the same period. A null SUM, meaning no rows, leaves that side at
    ''' zero. For example, a header sum of 1500 and a detail sum of 400 give 1100.
    ''' </summary>
    Private Function DameMonto() As Double
        Dim Monto As Double = 0
        Dim CON As New clsConexiones.clsConexiones
        Dim RS As New DataTable

        Dim ConSQL As New SqlClient.SqlConnection
        CON.Conexion(ConSQL)

        ' Single quotes in the key are doubled so the key stays inside its string literal.
        RS = CON.LeerSQL("Select sum(movimiento) from CxP where PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' AND STATUS='A' AND CABEZA=1 and fecha<'" & FIni & "'", ConSQL)
        If RS(0)(0) IsNot DBNull.Value Then
            Monto += RS(0)(0)
        End If


        RS = CON.LeerSQL("Select sum(movimiento) from CxP where PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' AND STATUS='A' AND DETALLE=1 AND FECHA<'" & FIni & "'", ConSQL)
        ConSQL.Close()
        If RS(0)(0) IsNot DBNull.Value Then
            Monto -= RS(0)(0)
        End If

        Return Monto
    End Function


    Private Sub frmFiltroEstadoCuenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter is swallowed and replayed as Tab, so it moves focus to the next control.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub frmFiltroEstadoCuenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        lblNombre.Text = ""
        ' The default range runs from the first day of the current month to the date from
        ' modCxP.DameFecha.
        txtDesde.Fecha = New Date(Year(Date.Now), Month(Date.Now), 1)
        txtHasta.Fecha = modCxP.DameFecha()

        ' The last format used is remembered in Formatos.ini under section CXP, key EDOCUENTA, and
        ' is written back when the user accepts.
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "CXP", "EDOCUENTA", "")

    End Sub


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click


        If Len(txtProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del Proveedor.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If


        ' An empty lblNombre means DatosProveedor did not find the key, so this check relies on
        ' the lost-focus lookup having run.
        If Len(lblNombre.Text) = 0 Then
            Mensaje.Mensaje("No se ha especificado una clave de Proveedor valido.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If

        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        If Not IO.File.Exists(txtFormato.Texto) Then
            Mensaje.Mensaje("No se encontró la ruta del formato de impresión:", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        EscribirDatosIni(AppPath() & "\Formatos.ini", "CXP", "EDOCUENTA", txtFormato.Texto)

        Cursor = Cursors.WaitCursor

        Dim Conn As New clsConexiones.clsConexiones
        Dim ConnSql As New SqlClient.SqlConnection
        Conn.Conexion(ConnSql)

        Dim Qry As String = "SELECT  * FROM PROVEEDORES " & _
                            "WHERE CLAVE=@Proveedor; "

        ' FIni and FFin must be set here, before DameMonto reads FIni.
        FIni = Format(txtDesde.Fecha, "yyyyMMdd")
        FFin = Format(txtHasta.Fecha, "yyyyMMdd")

        ' The four SELECTs run as one batch and fill four tables in order. They share the
        ' @Proveedor parameter, while the dates are written into the text.
        Qry &= "SELECT  *  " & _
                    "FROM dbo.CXP " & _
                    "WHERE  PROVEEDOR = @Proveedor AND FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' AND STATUS='A' ORDER BY ID, REFERENCIA; "

        ' SALDOANTES sums every active movement before the start date, while SALDOFINAL sums
        ' through the end date inclusive.
        Qry &= "SELECT PROVEEDOR, SUM (MOVIMIENTO) AS SALDOANTES FROM CXP " & _
                "WHERE PROVEEDOR=@Proveedor AND STATUS='A'  AND FECHA < '" & FIni & "' GROUP BY PROVEEDOR "

        Dim Mo As Double = DameMonto()

        Qry &= "SELECT PROVEEDOR, SUM (MOVIMIENTO) AS SALDOFINAL FROM CXP " & _
                "WHERE PROVEEDOR=@Proveedor AND STATUS='A'  AND FECHA <= '" & FFin & "' GROUP BY PROVEEDOR;"


        Dim SQLDA As New SqlClient.SqlDataAdapter(Qry, ConnSql)
        SQLDA.SelectCommand.Parameters.AddWithValue("@Proveedor", txtProveedor.Texto)
        Dim DS As New DataSet
        Try
        SQLDA.Fill(DS)

        ' The tables are renamed so the report format can find them by name.
        DS.Tables(0).TableName = "PROVEDORES"
        DS.Tables(1).TableName = "CXP"
        DS.Tables(2).TableName = "SALDO"
        DS.Tables(3).TableName = "SALDOFIN"
        ' The opening balance goes into the supplier row's SALDO column, or zero when there are no
        ' earlier movements. This requires the supplier query to have returned a row that has a
        ' SALDO column.
        If DS.Tables(2).Rows.Count = 0 Then
            DS.Tables(0)(0)("SALDO") = 0.0#
        Else
            DS.Tables(0)(0)("SALDO") = DS.Tables(2)(0)(1)
        End If
        Catch
            ' The cursor is restored before the error is rethrown to the caller.
            Cursor = Cursors.Default
            Throw
        Finally
            ConnSql.Close()
        End Try

        ConnSql = Nothing

        Dim Ruta As String
        Ruta = AppPath()
        ' The XML goes to an XML folder at the root of the drive holding the application; for
        ' example, C:\XML\EdoCta.xml when AppPath is on C:.
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\EdoCta.xml"
        ' WriteSchema keeps table and column types, so the report reads typed data.
        DS.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Cursor = Cursors.WaitCursor
        Me.Hide()


        Dim Rpt As New ReportesImpresiones.clsReportesImpresiones

        Rpt.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Record
        Rpt.Titulo = txtTitulo.Texto
        Rpt.Periodo = txtDesde.Texto & " al " & txtHasta.Texto

        Rpt.SeleccionFormato(txtFormato.Texto, Ruta)
        Rpt = Nothing

        ' Closing is deferred to tmrClose, so the form closes on a timer tick after the report
        ' call has returned.
        tmrClose.Enabled = True
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim ofd As New OpenFileDialog

        ofd.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        ofd.Multiselect = False
        ' CheckFileExists is off, so a typed path that does not exist is accepted here and caught
        ' only by the existence check on accept.
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo"
        ofd.ShowDialog()
        ' A cancelled dialog leaves FileName empty, which keeps the previous path.
        If ofd.FileName <> "" Then
            Dim Nombre As String = ofd.FileName
            txtFormato.Texto = Nombre
        End If
        ofd = Nothing
    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick

        Dim Ayudas As New AyudaProveedores.clsAyudaProveedores
        With Ayudas
            .Mostrar()
            ' Only a confirmed selection from the help dialog replaces the key.
            If .Ok = True Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Ayudas = Nothing

        txtProveedor.Enfoca()
        Ayudas = Nothing
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        DatosProveedor()
    End Sub

    Private Sub DatosProveedor()
        Try
            ' An empty key skips the lookup and leaves lblNombre unchanged.
            If Len(txtProveedor.Texto) = 0 Then
                txtProveedor.Texto = ""
                Exit Sub
            End If

            Dim Procedimientos As New clsProcedures.clsProcedures
            Dim Rs As DataRow

            ' An empty NOMBRE in the returned row is treated as a key that was not found.
            Rs = Procedimientos.BuscaProveedor(txtProveedor.Texto, "NOMBRE", "", "", "", "")
            If Rs("NOMBRE") = "" Then
                Mensaje.Mensaje("El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")
                lblNombre.Text = ""

            Else
                lblNombre.Text = Rs("NOMBRE")
                ErrorProvider1.Clear()
            End If

            Procedimientos = Nothing

        Catch ex As Exception
            ' Any lookup failure clears the name, so accept will refuse the key, and the error is
            ' shown next to the box.
            lblNombre.Text = ""
            ErrorProvider1.SetError(txtProveedor, ex.Message)
        End Try

    End Sub


    Private Sub txtProveedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub tmrClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' The timer is disabled first so the tick acts only once.
        tmrClose.Enabled = False
        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub
End Class
