' Builds a customer receivables report from a filter form: a customer key range, cutoff date, the
' date column to filter on, optional zone, seller and company, and a report layout file. On accept
' it loads the matching customers and head receivable records into one DataSet. For each head
' whose CARGO flag is set, it rebuilds CARGO, ABONO and SALDO from the head amount plus the later
' movements that SumaExtras adds. Rows left within 0.1 of a zero balance are marked deleted, and
' the rest is written with its schema to an XML file that the report object opens with the chosen
' layout. The fields Row, ds, cnl and strFecha are shared, so SumaExtras depends on btnAceptar
' having set them and keeping the connection open.
Imports System.Data.SqlClient
Imports clsMensaje
Public Class frmFiltroCobranzaGeneralBis
    Dim clsG As New clsConexiones.clsConexiones
    Dim cnl As New SqlConnection

    ''' <summary>
    ''' Cutoff date as yyyyMMdd text, set by btnAceptar before any SumaExtras call reads it.
    ''' </summary>
    Dim strFecha As String
    Dim ds As New DataSet
    ''' <summary>
    ''' Index of the CXC row btnAceptar is working on; SumaExtras writes its sums into this row, so
    ''' it must match the loop position.
    ''' </summary>
    Dim Row As Integer
    ''' <summary>
    ''' CXC date column name, FECHA or FECHA_VENC, set by the radio handlers and spliced into the
    ''' query text rather than passed as a parameter.
    ''' </summary>
    Dim CualFecha As String
#Region "Subs Privados"
    ''' <summary>
    ''' Adds a head's later movements to ds.Tables(1) row Row; e.g. head 1000, a charge of 50 and a
    ''' payment of 300 give CARGO 1050, ABONO 300, SALDO 750.
    ''' </summary>
    Private Sub SumaExtras(ByVal Referencia As String, ByVal Cliente As String)
        Dim dt As New DataTable
        Dim Mov As Double
        ' Only non-head rows (CABEZA=0) of the same reference and customer up to the cutoff count;
        ' this always filters on FECHA, whatever column CualFecha names.
        Dim cmd As New SqlCommand("SELECT TCARGO, TABONO, MOVIMIENTO FROM CXC WHERE REFERENCIA=@Referencia AND CLIENTE=@Cliente AND CABEZA=0 AND FECHA<=@Fecha", cnl)
        cmd.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
        cmd.Parameters.AddWithValue("@Cliente", If(Cliente, ""))
        cmd.Parameters.AddWithValue("@Fecha", If(strFecha, ""))
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(dt)
        For Each Row1 As DataRow In dt.Rows
            ' The amount is taken as absolute, so the TCARGO or TABONO flag alone sets the sign; a
            ' row with neither flag adds nothing.
            Mov = Math.Abs(Row1("MOVIMIENTO"))
            If Row1("TCARGO") = True Then
                ds.Tables(1)(Row)("CARGO") += Mov
                ds.Tables(1)(Row)("SALDO") += Mov
            ElseIf Row1("TABONO") = True Then
                ds.Tables(1)(Row)("ABONO") += Mov
                ds.Tables(1)(Row)("SALDO") -= Mov
            End If
        Next
    End Sub
#End Region

#Region "Botones"
    Private Sub frmFiltroGeneral_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter acts like Tab, moving focus onward; Handled stops the Enter character from
        ' reaching the control.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmFiltroGeneral_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These locals shadow the fields, so this connection is opened and closed here and does
        ' not touch the one btnAceptar uses.
        Dim clsG As New clsConexiones.clsConexiones
        Dim cnl As New SqlClient.SqlConnection
        If Not clsG.Conexion(cnl) Then
            Exit Sub
        End If
        Dim Strsql As String
        Dim dt As DataTable
        Strsql = "Select MIN(clave) from CLIENTES"
        dt = clsG.LeerSQL(Strsql, cnl)
        ' MIN and MAX give one NULL row on an empty table, in which case the box keeps its value.
        If Not dt.Rows(0).IsNull(0) Then txtClienteIni.Texto = dt.Rows(0).Item(0)
        Strsql = "Select MAX(Clave) from CLIENTES"
        dt = clsG.LeerSQL(Strsql, cnl)
        If Not dt.Rows(0).IsNull(0) Then txtClienteFin.Texto = dt.Rows(0).Item(0)
        cnl.Close()

        txtFecha.Fecha = modCxC.DameFecha
        ' The last used layout path is read from Formatos.ini in the program folder; btnAceptar
        ' writes it back after it has been checked.
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "CXC", "GENERAL", "")
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' The two keys must be both given or both empty.
        If Len(txtClienteIni.Texto) > 0 And Len(txtClienteFin.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del cliente final.", , True, , True)
            txtClienteFin.Enfoca()
            Exit Sub
        ElseIf Len(txtClienteIni.Texto) = 0 And Len(txtClienteFin.Texto) > 0 Then
            Mensaje.Mensaje("Debes especificar la clave del cliente inicial.", , True, , True)
            txtClienteIni.Enfoca()
            Exit Sub
        End If

        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento", , True, , True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' The file dialog lets a nonexistent name be picked, so existence is checked here.
        If Not System.IO.File.Exists(txtFormato.Texto) Then
            Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, , True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        EscribirDatosIni(AppPath() & "\Formatos.ini", "CXC", "GENERAL", txtFormato.Texto)

        Dim Strsql As String
        Try
            Strsql = "SELECT * FROM CLIENTES  WHERE CLAVE BETWEEN @ClienteIni AND @ClienteFin"
            If Len(txtZona.Texto) > 0 Then
                Strsql = Strsql & " AND CLIENTES.ZONA LIKE @Zona"
            End If


            strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

            ' A second statement in the same batch, so Fill creates a second table, renamed CXC
            ' below; only active head records dated up to the cutoff in the chosen column are
            ' included.
            Strsql = Strsql & ";SELECT  CXC.*, CLIENTES.NOMBRE FROM  CLIENTES" _
                & " INNER JOIN CXC ON CLIENTES.CLAVE = CXC.CLIENTE " _
                & " WHERE CXC.CABEZA = 1" _
                   & " AND CXC." & CualFecha & "<=@Fecha" _
                   & " AND CXC.STATUS='A'" _
                & " AND CXC.CLIENTE BETWEEN @ClienteIni AND @ClienteFin"
            If Len(txtVendedor.Texto) > 0 Then
                Strsql = Strsql & " AND CXC.VENDEDOR=@Vendedor "
            End If
            If cboEmpresa.Text <> "" Then
                Strsql = Strsql & " AND CXC.EMPRESA=@Empresa  "
            End If
            Strsql = Strsql & " ORDER BY CLIENTES.NOMBRE"
            Dim dts As SqlDataAdapter
            Dim Archivo As String
            Me.Cursor = Cursors.WaitCursor
            ' The connection opened here stays open until the first loop ends, because SumaExtras
            ' runs its query through cnl.
            clsG.Conexion(cnl)
            dts = New SqlDataAdapter(Strsql, cnl)
            dts.SelectCommand.Parameters.AddWithValue("@ClienteIni", If(txtClienteIni.Texto, ""))
            dts.SelectCommand.Parameters.AddWithValue("@ClienteFin", If(txtClienteFin.Texto, ""))
            dts.SelectCommand.Parameters.AddWithValue("@Fecha", strFecha)
            If Len(txtZona.Texto) > 0 Then
                dts.SelectCommand.Parameters.AddWithValue("@Zona", "%" & txtZona.Texto & "%")
            End If
            If Len(txtVendedor.Texto) > 0 Then
                dts.SelectCommand.Parameters.AddWithValue("@Vendedor", txtVendedor.Texto)
            End If
            If cboEmpresa.Text <> "" Then
                dts.SelectCommand.Parameters.AddWithValue("@Empresa", cboEmpresa.Text)
            End If
            ' Row is shared with SumaExtras and must restart at zero in step with the For Each.
            Row = 0
            ds = New DataSet
            dts.Fill(ds)
            ds.Tables(0).TableName = "CLIENTES"
            ds.Tables(1).TableName = "CXC"
            Dim dr As DataRow
            For Each dr In ds.Tables(1).Rows
                ' The head row's CARGO column is tested as a flag and then overwritten with the
                ' amount; heads without the flag keep their stored CARGO, ABONO and SALDO.
                If ds.Tables(1)(Row)("CARGO") = True Then

                    ds.Tables(1)(Row)("CARGO") = ds.Tables(1)(Row)("MOVIMIENTO")
                    ds.Tables(1)(Row)("SALDO") = ds.Tables(1)(Row)("MOVIMIENTO")
                    ds.Tables(1)(Row)("ABONO") = 0
                    SumaExtras(ds.Tables(1)(Row)("REFERENCIA"), ds.Tables(1)(Row)("CLIENTE"))
                End If
                Row += 1
            Next
            cnl.Close()
            cnl = Nothing
            Row = 0
            ' Delete only marks a filled row as deleted without removing it, so indexing by Row
            ' stays aligned, and WriteXml leaves the marked rows out.
            For Each dr In ds.Tables(1).Rows
                If ds.Tables(1)(Row)("SALDO") = 0 Then
                    ds.Tables(1)(Row).Delete()
                ElseIf ds.Tables(1)(Row)("SALDO") > -0.1 And ds.Tables(1)(Row)("SALDO") < 0.1 Then
                    ds.Tables(1)(Row).Delete()
                End If
                Row += 1
            Next
            Archivo = AppPath()
            ' The root of AppPath's drive is kept. For example, "C:\App" gives
            ' "C:\XML\General.xml".
            Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\General.xml"
            ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)
            Me.Cursor = Cursors.Default
            ' The form is hidden while the report is shown, and the timer closes it afterwards.
            Me.Hide()

            Dim Imp As New ReportesImpresiones.clsReportesImpresiones
            Imp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Vistas
            Imp.Titulo = txtTitulo.Texto
            Imp.Periodo = "De los clientes: " & txtClienteIni.Texto & " al " & txtClienteFin.Texto

            Imp.SeleccionFormato(txtFormato.Texto, Archivo)
            Imp = Nothing
            Me.tmrClose.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If cnl IsNot Nothing Then cnl.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Funciones Privadas"
    ''' <summary>
    ''' Adds Condicion with WHERE or AND depending on whether the query already has " WHERE "; both
    ''' are uppercased, literals included, e.g. "select * from cxc" and "status='a'" give "SELECT *
    ''' FROM CXC WHERE STATUS='A'".
    ''' </summary>
    Private Function CrearQry(ByVal Qry As String, ByVal Condicion As String) As String
        Qry = UCase(Qry)
        Condicion = UCase(Condicion)
        If InStr(Qry, " WHERE ") <> 0 Then
            Qry = Qry & " AND " & Condicion
        Else
            Qry = Qry & " WHERE " & Condicion
        End If
        Return Qry
    End Function
#End Region

    Private Sub optClave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves FileName empty, so the current path is kept.
    ''' </summary>
    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dlgAbrir As New OpenFileDialog
        dlgAbrir.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        dlgAbrir.Multiselect = False
        dlgAbrir.CheckFileExists = False
        dlgAbrir.Title = "Selección del archivo"
        dlgAbrir.ShowDialog()
        If dlgAbrir.FileName <> "" Then
            Dim Archivo As String = dlgAbrir.FileName
            txtFormato.Texto = Archivo
        End If
        dlgAbrir = Nothing

    End Sub

    ''' <summary>
    ''' The help window sets the key only when its Ok is true; focus returns to the box either way.
    ''' </summary>
    Private Sub txtClienteIni_btnClick() Handles txtClienteIni.btnClick
        Dim fe As New AyudaClientes.clsAyudaClientes
        With fe
            .Mostrar()
            If .Ok Then txtClienteIni.Texto = .Clave
        End With
        fe = Nothing
        txtClienteIni.Enfoca()
    End Sub

    Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
        Dim fe As New AyudaClientes.clsAyudaClientes
        With fe
            .Mostrar()
            If .Ok Then txtClienteFin.Texto = .Clave
        End With
        fe = Nothing
        txtClienteFin.Enfoca()
    End Sub

    Private Sub txtClienteFin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        Me.tmrClose.Enabled = False
        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub

    Private Sub txtClienteIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClienteIni.Load

    End Sub

    ''' <summary>
    ''' Same pattern as the customer help, through a modal seller list.
    ''' </summary>
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim aydVend As New frmAyudaVendedores
        aydVend.ShowDialog()
        If aydVend.Ok Then
            txtVendedor.Texto = aydVend.Clave
        End If
        aydVend = Nothing
        txtVendedor.Enfoca()
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on unchecking, so only the newly checked option moves the date box
    ''' next to itself and sets the column.
    ''' </summary>
    Private Sub radFechaElabora_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFechaElabora.CheckedChanged
        If radFechaElabora.Checked = True Then
            txtFecha.Top = radFechaElabora.Top
            CualFecha = "FECHA"
        End If
    End Sub

    Private Sub radFechaVenc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFechaVenc.CheckedChanged
        If radFechaVenc.Checked = True Then
            txtFecha.Top = radFechaVenc.Top
            CualFecha = "FECHA_VENC"
        End If
    End Sub

    Private Sub frmFiltroCobranzaGeneralBis_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A resize checks radFechaElabora only when the due-date option is not chosen, which sets CualFecha through its handler.
        If Not radFechaVenc.Checked Then radFechaElabora.Checked = True
    End Sub
End Class
