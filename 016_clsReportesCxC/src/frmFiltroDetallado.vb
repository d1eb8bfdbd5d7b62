''' <summary>
''' A form that collects a client key, a cutoff date, a print format and an optional company, then
''' builds a detailed receivables table and prints it. On accept it reads the client's header CXC
''' rows (CABEZA=1) up to the cutoff and recomputes each one's ABONO and SALDO. After each header it
''' appends that reference's detail rows (CABEZA=0) through AñadeExtras. The fields strFecha and cnl
''' must be set in btnAceptar_Click before AñadeExtras reads them, and dtLLena collects the rows.
''' The table is written as XML with its schema, and the form hides, runs the report and closes
''' itself through a timer.
''' </summary>
Public Class frmFiltroDetallado
    Private clsG As New clsConexiones.clsConexiones
    Private cnl As New SqlClient.SqlConnection
    Private strFecha As String
    Private ds As New DataSet
    Private Row As Integer
    Private dtLLena As DataTable

    ''' <summary>
    ''' Appends the active detail rows (CABEZA=0) of one reference and client, dated up to the
    ''' cutoff, to dtLLena. It relies on btnAceptar_Click having already set strFecha, opened cnl
    ''' and created dtLLena. Quotes in the key values are doubled, while strFecha is built by Format
    ''' and goes in as it is.
    ''' </summary>
    Private Sub AñadeExtras(Referencia As String, Cliente As String)
        Dim dtNvo As New DataTable, Row1 As DataRow
        dtNvo = clsG.LeerSQL("SELECT * FROM CXC WHERE REFERENCIA='" & Replace(Referencia, "'", "''") & _
                             "' AND CLIENTE='" & Replace(Cliente, "'", "''") & "' AND CABEZA=0 AND FECHA<='" & strFecha & "' AND STATUS='A'", cnl)
        For Each Row1 In dtNvo.Rows
            dtLLena.ImportRow(Row1)
        Next
    End Sub


    Private Sub frmReporteMovs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter is swallowed and replaced by a Tab keystroke, so it moves to the next field
        ' instead of acting on the current control.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmReporteMovs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dts As DataTable
        Dim clsE As New clsConexiones.clsConexiones, cnnE As New SqlClient.SqlConnection
        ' If no connection can be opened, the handler exits here, leaving the date, the format and
        ' the company controls untouched.
        If clsE.Conexion(cnnE) = False Then Exit Sub
        dts = clsE.LeerSQL("Select MIN(clave) from CLIENTES", cnnE)
        ' MIN returns NULL when CLIENTES is empty, and in that case the client box stays blank.
        If Not dts.Rows(0).IsNull(0) Then txtCliente.Texto = dts.Rows(0)(0)
        cnnE.Close()

        txtFecha.Fecha = DameFecha()
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "CXC", "KARDEXCXC", "")

        ' The DALVENIA setting defaults to the text of False, so the company selector stays hidden
        ' unless Conf.ini turns it on.
        Dim TmpEsDalvenia As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", CStr(False)))

        lblEmpresa.Visible = TmpEsDalvenia
        cboEmpresa.Visible = TmpEsDalvenia

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtCliente.Texto) = 0 Then
            modCxC.Mensaje.Mensaje("Debes especificar la clave del cliente.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        ' lblNombre is empty whenever DatosCliente could not find the key, so this check rejects
        ' keys that were typed but never resolved.
        If Len(lblNombre.Text) = 0 Then
            modCxC.Mensaje.Mensaje("No se ha especificado una clave de cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        If Len(txtFormato.Texto) = 0 Then
            modCxC.Mensaje.Mensaje("Debes especificar el formato de Impresión del documento", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        If Not IO.File.Exists(txtFormato.Texto) Then
            modCxC.Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If


        ' The chosen format is saved only after every check passes, so the next Load offers it
        ' again.
        EscribirDatosIni(AppPath() & "\Formatos.ini", "CXC", "KARDEXCXC", txtFormato.Texto)
        Dim ArchivoSalida As String

        Me.Cursor = Cursors.WaitCursor
        Try
            Dim dtt As New DataTable, drr As DataRow, qry As String

            ' For example, a cutoff of 5 March 2024 becomes "20240305", and the same text is
            ' reused in the detail query.
            strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

            qry = "SELECT  *  FROM dbo.CXC  WHERE CABEZA = 1 AND FECHA<='" & strFecha & "' AND STATUS='A' AND CLIENTE = '" & Replace(txtCliente.Texto, "'", "''") & "'"
            ' An empty selection means no company filter. The combo is shown only when DALVENIA is
            ' set in Conf.ini.
            If cboEmpresa.Text <> "" Then
                qry = qry & " AND CXC.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "'  "
            End If
            qry = qry & " ORDER BY ID ASC"

            Me.Cursor = Cursors.WaitCursor
            clsG.Conexion(cnl)
            ' Row is a field, so it is reset here to stay aligned with the first row of dtt.
            Row = 0
            dtt = clsG.LeerSQL(qry, cnl)
            Dim ClsT As New clsCrearTablas.clsCrearTablas

            dtLLena = ClsT.TablaCxC

            For Each drr In dtt.Rows
                ' ABONO is recalculated as of the cutoff, and SALDO follows from it. For example,
                ' CARGO 1000 and ABONO 250 give SALDO 750.
                drr("ABONO") = modCxC.DameAbonos(clsG, cnl, drr("CLIENTE"), drr("REFERENCIA"), strFecha)
                drr("SALDO") = drr("CARGO") - drr("ABONO")

                dtLLena.ImportRow(drr)
                ' dtt(Row) is the same row as drr, because Row advances once per pass. Each
                ' header's details therefore land directly after it.
                AñadeExtras(dtt(Row).Item("REFERENCIA"), dtt(Row).Item("CLIENTE"))
                Row = Row + 1
            Next
            cnl.Close()
            ' After this line cnl is Nothing, which is why the Catch block tests it before
            ' closing.
            cnl = Nothing

            ds.Tables.Add(dtLLena)
            ArchivoSalida = AppPath()

            ' This overwrites the previous value with a fixed path at the drive root. For example,
            ' an app under C:\App writes C:\XML\Detallado.xml.
            ArchivoSalida = System.IO.Path.GetPathRoot(AppPath()) & "XML\Detallado.xml"

            ' WriteSchema stores the column types together with the data, so the reader gets typed
            ' columns back.
            ds.WriteXml(ArchivoSalida, XmlWriteMode.WriteSchema)

            Me.Cursor = Cursors.Default

            Me.Hide()

            Dim cls As New ReportesImpresiones.clsReportesImpresiones

            cls.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.DATATABLE

            cls.Titulo = txtTitulo.Texto
            cls.Periodo = "[" & txtCliente.Texto & "] " & lblNombre.Text & ",  Fecha de Corte:" & Format(txtFecha.Fecha, "dd/MMM/yy")

            cls.SeleccionFormato(txtFormato.Texto, ArchivoSalida)
            cls = Nothing

            '///////////// Para que el formulario se cierre automaticamente despues de la impresion//////////////////////////
            tmrClose.Enabled = True
            '////////////////////////////////////////////////////////////////////////////////////////////////////////////////

        Catch ex As Exception
            If cnl IsNot Nothing Then cnl.Close()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Upper-cases both the query and the condition, including any quoted values in them, then
    ''' joins them with AND or WHERE. For example, "select * from cxc" with "cliente='a'" gives
    ''' "SELECT * FROM CXC WHERE CLIENTE='A'".
    ''' </summary>
    Private Function CrearQry(ByVal Qry As String, ByVal Condicion As String) As String
        Qry = UCase(Qry)
        Condicion = UCase(Condicion)
        If InStr(Qry, " WHERE ") <> 0 Then
            Qry = Qry & " AND " & Condicion
        Else
            Qry = Qry & " WHERE " & Condicion
        End If
        CrearQry = Qry
    End Function

    Private Sub optClave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dlg As New OpenFileDialog
        With dlg
            .Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
            .Multiselect = False
            ' A name that does not exist can be chosen here. btnAceptar_Click checks that the file
            ' exists before it is used.
            .CheckFileExists = False
            .Title = "Selección del archivo"
            .ShowDialog()
            ' On Cancel FileName stays empty, so the current format is kept.
            If .FileName <> "" Then
                Dim Archivo As String
                Archivo = .FileName
                Me.txtFormato.Texto = Archivo
            End If
        End With
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes
        With Ayuda
            .Mostrar()
            ' The key is copied only when the help window reports Ok.
            If .Ok = True Then
                txtCliente.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        txtCliente.Enfoca()
    End Sub

    Private Sub txtClienteFin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' The timer is disabled first so the close runs only once.
        tmrClose.Enabled = False
        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    ''' <summary>
    ''' Resolves the typed key to a client name. An empty NOMBRE or any exception clears lblNombre,
    ''' and btnAceptar_Click then refuses the key.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                Exit Sub
            End If
            Dim Procedure As New clsProcedures.clsProcedures, dr As DataRow

            dr = Procedure.BuscaCliente(txtCliente.Texto, "NOMBRE", "DIAS_CREDITO", "CREDITO", "DESCTO_CONTADO", "")
            ' An empty NOMBRE is treated as client not found. The message box and the error icon
            ' both name the key.
            If dr("NOMBRE") = "" Then
                Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                lblNombre.Text = ""
            Else
                lblNombre.Text = dr("NOMBRE")
                ErrorProvider1.Clear()
            End If
            Procedure = Nothing
        Catch ex As Exception
            lblNombre.Text = ""
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub
End Class
