' Builds a detailed accounts-receivable statement for a range of client keys and dates, then hands
' it to a Crystal Reports format file for printing. The accept handler reads the active head rows
' (CABEZA=1), fills in each one's payments and balance, and copies it into a work table. After
' each head row, AñadeExtras appends that reference's detail rows (CABEZA=0), so every document is
' followed by its movements. The date fields, the connection and the work table are form fields
' that the accept handler must set before AñadeExtras runs. The filled table is written to an XML
' file with its schema, and the report reads it from that path.
Imports ClassLibrary1
Imports clsConexiones
Imports System.Data.SqlClient
Imports clsCrearTablas
Imports ReportesImpresiones
Imports AyudaClientes

Public Class frmEstadoCuentaDetallado2
    Dim clsG As New clsConexiones.clsConexiones
    Dim cnl As New SqlConnection
    Dim strFechaIni As String
    Dim strFechaFin As String
    Dim ds As New DataSet
    Dim Row As Integer
    Dim dtLLena As DataTable

    ''' <summary>
    ''' Copies into dtLLena the detail rows (CABEZA=0) of one reference and client that are active
    ''' and dated inside the chosen period. It depends on strFechaIni, strFechaFin, cnl and dtLLena
    ''' having already been set by btnAceptar_Click. Single quotes are doubled so a key containing
    ''' one stays inside its SQL literal.
    ''' </summary>
    Private Sub AñadeExtras(ByVal Referencia As String, ByVal Cliente As String)
        Dim dt As New DataTable
        dt = clsG.LeerSQL("SELECT CXC.*, CLIENTES.NOMBRE FROM dbo.CLIENTES INNER JOIN CXC ON CLIENTES.CLAVE = CXC.CLIENTE WHERE CXC.REFERENCIA='" & Replace(Referencia, "'", "''") & "'" &
                    "AND CXC.CLIENTE='" & Replace(Cliente, "'", "''") & "' AND CXC.CABEZA=0 AND CXC.FECHA BETWEEN '" & strFechaIni & "' AND '" & strFechaFin & "' AND CXC.STATUS='A'", cnl)
        For Each Fila As DataRow In dt.Rows
            dtLLena.ImportRow(Fila)
        Next
    End Sub
    Private Sub frmEstadoCuentaDetallado2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The Enter key's character code is 13, which equals Keys.Return, so Enter moves focus to
        ' the next control the way Tab does.
        If Asc(e.KeyChar) = Keys.Return Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmEstadoCuentaDetallado2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim swPerfil As Boolean
        ' These locals hide the form's fields of the same names, so this connection is used only
        ' here and is closed before the method ends.
        Dim clsG As New clsConexiones.clsConexiones
        Dim cnl As New SqlConnection
        Dim ultrec As String
        Dim dt As DataTable
        If clsG.Conexion(cnl) = False Then Exit Sub
        ultrec = "Select MIN(clave) from CLIENTES"
        dt = clsG.LeerSQL(ultrec, cnl)
        ' Defaulting the range to the smallest and largest client key makes the report cover every
        ' client unless the user narrows it. An empty table gives a null, and the field then keeps
        ' its value.
        If Not dt.Rows(0).IsNull(0) Then txtClienteIni.Texto = CStr(dt.Rows(0).Item(0))
        ultrec = "Select MAX(clave) from CLIENTES"
        dt = clsG.LeerSQL(ultrec, cnl)
        If Not dt.Rows(0).IsNull(0) Then txtClienteFin.Texto = CStr(dt.Rows(0).Item(0))
        cnl.Close()
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()

        ' Restores the last format path used, which the accept handler saves under the same
        ' section and key.
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "CXC", "KARDEXCXC", "")

        swPerfil = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERFIL1", CStr(False)))
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The ElseIf chain stops at the first failed check, so the report is built only when all
        ' four checks pass.
        If Len(txtClienteIni.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del cliente inicial.", "", True, False, True)
            txtClienteIni.Enfoca()
        ElseIf Len(txtClienteFin.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del cliente final.", "", True, False, True)
            txtClienteFin.Enfoca()
        ElseIf Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        ElseIf System.IO.File.Exists(txtFormato.Texto) = False Then
            Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        Else
            EscribirDatosIni(AppPath() & "\Formatos.ini", "CXC", "KARDEXCXC", txtFormato.Texto)
            Me.Cursor = Cursors.WaitCursor
            Try

                Dim dtCxC As New DataTable
                Dim Qry As String

                ' The unseparated yyyyMMdd form, for example "20240305", is read the same way by
                ' SQL Server whatever its language settings are.
                strFechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
                strFechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")

                Qry = "SELECT  CXC.*, CLIENTES.NOMBRE " &
                      " FROM dbo.CLIENTES INNER JOIN CXC ON CLIENTES.CLAVE = CXC.CLIENTE" &
                      " WHERE CXC.CABEZA = 1 AND CXC.FECHA BETWEEN '" & strFechaIni & "' AND '" & strFechaFin & "' AND CXC.STATUS='A' AND CXC.CLIENTE BETWEEN '" & Replace(txtClienteIni.Texto, "'", "''") & "' AND '" & Replace(txtClienteFin.Texto, "'", "''") & "'" &
                      " ORDER BY CLIENTES.NOMBRE, CXC.FECHA"

                Me.Cursor = Cursors.WaitCursor

                clsG.Conexion(cnl)
                ' Row advances together with the For Each, so dtCxC(Row) is the same row as Reg.
                Row = 0
                dtCxC = clsG.LeerSQL(Qry, cnl)

                Dim CLS As New clsCrearTablas.clsCrearTablas
                dtLLena = CLS.TablaCxC
                dtLLena.Columns.Add("NOMBRE")

                For Each Reg As DataRow In dtCxC.Rows
                    ' Payments are computed per client and reference over the same period and
                    ' replace the stored ABONO before the balance is derived.
                    Reg.Item("ABONO") = DameAbonosEdo(clsG, cnl, CStr(Reg.Item("CLIENTE")), CStr(Reg.Item("REFERENCIA")), strFechaIni, strFechaFin)
                    ' This works out to CARGO plus ABONO. For example, CARGO 1000 with ABONO -300
                    ' gives 1000 - 300 = 700.
                    Reg.Item("SALDO") = Reg.Item("CARGO") - (Reg.Item("ABONO") * -1)
                    dtLLena.ImportRow(Reg)
                    ' Calling this right after importing the head row keeps each document's detail
                    ' rows directly beneath it in the output.
                    AñadeExtras(CStr(dtCxC(Row).Item("REFERENCIA")), CStr(dtCxC(Row).Item("CLIENTE")))
                    Row += 1
                Next

                cnl.Close()
                cnl = Nothing
                ds.Tables.Add(dtLLena)
                Dim strPath As String
                strPath = AppPath()
                ' The file goes to an XML folder at the root of the application's drive. An
                ' application under C:\Apps, for example, writes C:\XML\Detallado.xml.
                strPath = System.IO.Path.GetPathRoot(AppPath()) & "XML\Detallado.xml"
                ' WriteSchema stores the column definitions with the data, so the report can read
                ' the file back with its types.
                ds.WriteXml(strPath, XmlWriteMode.WriteSchema)
                Me.Cursor = Cursors.Default
                Me.Hide()

                Dim Report As New clsReportesImpresiones

                Report.Modo = clsReportesImpresiones.ModoReporte.Detallado
                Report.Titulo = txtTitulo.Texto
                Report.Periodo = "Periodo: " & Format(txtFechaIni.Fecha, "dd/MMM/yy") & " al " & Format(txtFechaFin.Fecha, "dd/MMM/yy")
                Report.SeleccionFormato(txtFormato.Texto, strPath)
                Report = Nothing

                ' The form is already hidden. The timer closes it once the report call has
                ' returned.
                tmrClose.Enabled = True
            Catch ex As Exception
                If cnl IsNot Nothing Then cnl.Close()
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases both parts, literals included, and joins them with AND when the query already
    ''' contains " WHERE ", otherwise with WHERE. For example, "select * from cxc" with "status='a'"
    ''' gives "SELECT * FROM CXC WHERE STATUS='A'".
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

    Private Sub optClave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dlgArchivo As New OpenFileDialog
        dlgArchivo.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        dlgArchivo.Multiselect = False
        ' A name that does not exist is still accepted here. Its existence is checked only when
        ' the user accepts the form.
        dlgArchivo.CheckFileExists = False
        dlgArchivo.Title = "Selección del archivo"
        dlgArchivo.ShowDialog()

        If dlgArchivo.FileName <> "" Then
            Dim Archivo As String = dlgArchivo.FileName
            txtFormato.Texto = Archivo
        End If
        dlgArchivo = Nothing
    End Sub

    Private Sub txtCliente_btnClick() Handles txtClienteIni.btnClick
        Dim ayuda As New clsAyudaClientes
        With ayuda
            .Mostrar()
            ' The chosen key is copied only when the lookup was confirmed, so a cancelled lookup
            ' keeps the previous value.
            If .Ok Then
                txtClienteIni.Texto = .Clave
            End If
        End With
        ayuda = Nothing
        txtClienteIni.Enfoca()
    End Sub

    Private Sub txtClienteFin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' Disabling the timer first makes it fire only once.
        tmrClose.Enabled = False
        ' Mono ends the modal loop of a hidden form only when it is closed while shown: shown again, then closed.
        Me.Show() : Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtClienteIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClienteIni.Load

    End Sub

    Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
        Dim ayuda As New clsAyudaClientes
        With ayuda
            .Mostrar()
            If .Ok Then
                txtClienteFin.Texto = .Clave
            End If
        End With
        ayuda = Nothing
        txtClienteFin.Enfoca()
    End Sub

    Private Sub txtClienteFin_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClienteFin.Load

    End Sub
End Class
