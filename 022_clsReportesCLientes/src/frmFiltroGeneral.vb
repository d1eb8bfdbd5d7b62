' Lets the user choose a client key range, a classification and a zone, then runs a parameterized
' SELECT on CLIENTES and passes the result to a report. On load, the key range is prefilled with
' the lowest and highest CLAVE, and the format path is read from Formatos.ini. The two refresh
' buttons fill the combos with the distinct non-null values in the table. On accept, the filters
' are checked, CrearQry chains each active condition into one WHERE clause, and the rows are saved
' as an XML file with its schema, whose path goes to clsReportesImpresiones with the chosen .rpt
' format.
Imports System.Data.SqlClient
Imports System.IO
Public Class frmFiltroGeneral
    Private Sub frmFiltroGeneral_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character 13 is Enter; it is marked handled and a Tab is sent instead, so Enter moves
        ' focus to the next control the way Tab does.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub frmFiltroGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim qry As String
        Dim dt As DataTable
        ' If no connection can be made, the key fields stay blank and the format path is not read
        ' from the ini file either, because that step comes after this exit.
        If Conexiones.Conexion(cnn) = False Then
            Exit Sub
        End If
        ' MIN and MAX always return one row, so Rows(0) exists even when CLIENTES is empty; the
        ' value is then DBNull, and ToString gives an empty string that leaves the range blank.
        qry = "Select MIN(clave) from CLIENTES"
        dt = Conexiones.LeerSQL(qry, cnn)
        txtClienteIni.Texto = dt.Rows(0).Item(0).ToString()
        qry = "Select MAX(Clave) from CLIENTES"
        dt = Conexiones.LeerSQL(qry, cnn)
        txtClienteFin.Texto = dt.Rows(0).Item(0).ToString()
        cnn.Close()
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "CLIENTES", "GENERAL", txtFormato.Texto)
    End Sub

    Private Sub btnRefreshClasif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasif.Click
        Dim cnn As New SqlConnection
        Dim Conexiones As New clsConexiones.clsConexiones
        If Conexiones.Conexion(cnn) = False Then
            Mensaje.Mensaje("No se pudo establecer conexión", "", True, False, True)
            Exit Sub
        Else
            Conexiones = Nothing
        End If
        Dim dtr As SqlDataReader
        Dim qry = "SELECT DISTINCT(CLASIFICACION) FROM CLIENTES ORDER BY CLASIFICACION"
        Dim cmd As New SqlCommand(qry, cnn)
        dtr = cmd.ExecuteReader
        Dim strTemp As String
        ' The current text is kept before the list is cleared and is passed to BuscaEnCombo after
        ' reloading; null classifications are skipped, and SelectedIndex is set to 0 on every
        ' added item.
        strTemp = cboClasificacion.Text
        cboClasificacion.Items.Clear()
        While dtr.Read
            If dtr.Item(0) Is DBNull.Value = False Then
                cboClasificacion.Items.Add(dtr.Item(0))
                cboClasificacion.SelectedIndex = 0
            End If
        End While
        BuscaEnCombo(cboClasificacion, (strTemp))
        dtr.Close()
        cnn.Close()
        cnn = Nothing
    End Sub
    Private Sub btnZona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZona.Click
        Dim cnn As New SqlConnection
        Dim Conexiones As New clsConexiones.clsConexiones
        If Conexiones.Conexion(cnn) = False Then
            Mensaje.Mensaje("No se pudo establecer conexión", "", True, False, True)
            Exit Sub
        Else
            Conexiones = Nothing
        End If
        Dim dtr As SqlDataReader
        Dim qry = "SELECT DISTINCT(ZONA) FROM CLIENTES ORDER BY ZONA"
        Dim cmd As New SqlCommand(qry, cnn)
        dtr = cmd.ExecuteReader
        Dim strTemp As String
        ' Same pattern as the classification refresh, over the ZONA column.
        strTemp = cboZona.Text
        cboZona.Items.Clear()
        While dtr.Read
            If dtr.Item(0) Is DBNull.Value = False Then
                cboZona.Items.Add(dtr.Item(0))
                cboZona.SelectedIndex = 0
            End If
        End While
        BuscaEnCombo(cboZona, (strTemp))
        dtr.Close()
        cnn.Close()
        cnn = Nothing
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' The key range must be given in full or not at all; with exactly one key filled,
        ' execution stops here, which is why the query below tests only the initial key before
        ' using both.
        If Len(txtClienteIni.Texto) > 0 And Len(txtClienteFin.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del cliente final.", vbInformation, True, False, True)
            txtClienteFin.Enfoca()
            Exit Sub
        End If
        If Len(txtClienteIni.Texto) = 0 And Len(txtClienteFin.Texto) > 0 Then
            Mensaje.Mensaje("Debes especificar la clave del cliente inicial.", vbInformation, True, False, True)
            txtClienteIni.Enfoca()
            Exit Sub
        End If

        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        ' The picker lets non-existent names through, so the format file's existence is checked
        ' here.
        If File.Exists(txtFormato.Texto) = False Then
            Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        ' The format path is saved before any querying, so it is remembered for the next load even
        ' if the query or the report later fails.
        EscribirDatosIni(AppPath() & "\Formatos.ini", "CLIENTES", "GENERAL", txtFormato.Texto)

        'ABRIR DEFINICION DEL QUERY
        Dim qryGlobal As String
        qryGlobal = ""

        ' Each clause is added under the same test used below to add its parameter; if the two
        ' tests drift apart, the SQL refers to an undeclared @ variable and Fill fails.
        If Len(txtClienteIni.Texto) > 0 Then
            qryGlobal = CrearQry(qryGlobal, " CLAVE BETWEEN @CLAVEINI AND @CLAVEFIN ")
        End If

        If Len(cboClasificacion.Text) > 0 Then
            qryGlobal = CrearQry(qryGlobal, " CLASIFICACION  =@CLASIFICACION ")
        End If
        If Len(cboZona.Text) > 0 Then
            qryGlobal = CrearQry(qryGlobal, " ZONA  =@ZONA ")
        End If

        Dim strQry As String
        'INICIO DEFINICION DE MI QRYGLOBAL'
        strQry = "SELECT * FROM dbo.CLIENTES " & qryGlobal

        ''FIN DEFINICION DEL QUERY'
        'EMPIEZA LA BUSQUEDA
        Me.Cursor = Cursors.WaitCursor
        'ABRIMOS NUESTRA CONEXION
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim ConBd As New SqlConnection
        If Conexiones.Conexion(ConBd) = False Then
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("No se pudo establecer conexión", "", True, False, True)
            Exit Sub
        End If
        Dim Dt As New DataSet
        Dim da As New SqlClient.SqlDataAdapter(strQry, ConBd)
        If Len(txtClienteIni.Texto) > 0 Then
            da.SelectCommand.Parameters.AddWithValue("@CLAVEINI", UCase(txtClienteIni.Texto))
            da.SelectCommand.Parameters.AddWithValue("@CLAVEFIN", UCase(txtClienteFin.Texto))
        End If
        If Len(cboClasificacion.Text) > 0 Then
            da.SelectCommand.Parameters.AddWithValue("@CLASIFICACION", UCase(cboClasificacion.Text))
        End If
        If Len(cboZona.Text) > 0 Then
            da.SelectCommand.Parameters.AddWithValue("@ZONA", UCase(cboZona.Text))
        End If
        ' On failure, the connection is closed and the wait cursor restored before the exception
        ' is rethrown to the caller.
        Try
            da.Fill(Dt)
        Catch ex As Exception
            ConBd.Close()
            Me.Cursor = Cursors.Default
            Throw
        End Try
        ' Fill names the first table Table; renaming it sets the element name under which each row
        ' is written in the XML.
        Dt.Tables(0).TableName = "CLIENTES"
        ConBd.Close()
        ConBd = Nothing

        Dim strRuta As String
        strRuta = AppPath()
        ' The XML goes to an XML folder at the root of the drive holding AppPath; for example,
        ' C:\App gives C:\XML\GeneralClientes.xml. WriteSchema stores the column types along with
        ' the data.
        strRuta = System.IO.Path.GetPathRoot(AppPath()) & "XML\GeneralClientes.xml"
        Dt.WriteXml(strRuta, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default
        Dim Rp As New ReportesImpresiones.clsReportesImpresiones
        Rp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Rep_Imp
        Rp.Titulo = txtTitulo.Texto
        Rp.Periodo = ""
        ' The report object receives the format file and the XML path, with the title from the
        ' form and an empty Periodo.
        Rp.SeleccionFormato(txtFormato.Texto, strRuta)
        Rp = Nothing

    End Sub
    Private Function CrearQry(ByVal Qry As String, ByVal Condicion As String) As String
        Qry = UCase(Qry)
        Condicion = UCase(Condicion)
        If InStr(Qry, " WHERE ") Then
            'Ya tiene WHERE
            Qry = Qry & " AND " & Condicion
        Else
            'No esta el Where
            Qry = Qry & " WHERE " & Condicion
        End If
        CrearQry = Qry
    End Function

    Private Sub optClave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNombre.CheckedChanged, optClave.CheckedChanged

    End Sub
    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dlgArchivo As OpenFileDialog
        dlgArchivo = New OpenFileDialog
        dlgArchivo.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        dlgArchivo.Multiselect = False
        ' With CheckFileExists off, any name can be typed, and existence is checked on accept. A
        ' cancelled dialog leaves FileName empty and the current path untouched.
        dlgArchivo.CheckFileExists = False
        dlgArchivo.Title = "Selección del archivo"
        Call dlgArchivo.ShowDialog()
        If dlgArchivo.FileName = "" Then
            Exit Sub
        Else
            Dim strTmp As String
            strTmp = dlgArchivo.FileName
            txtFormato.Texto = strTmp
        End If
        dlgArchivo = Nothing
    End Sub

    Private Sub txtClienteni_btnClick() Handles txtClienteIni.btnClick
        Dim Ayuda As AyudaClientes.clsAyudaClientes
        Ayuda = New AyudaClientes.clsAyudaClientes
        With Ayuda
            ' Only when the help dialog reports Ok is its Clave copied into the initial key; focus
            ' returns to that field in either case.
            Call .Mostrar()
            If .Ok = True Then
                txtClienteIni.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        txtClienteIni.Enfoca()
    End Sub
    Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
        Dim Ayuda As AyudaClientes.clsAyudaClientes
        Ayuda = New AyudaClientes.clsAyudaClientes
        With Ayuda
            ' Same lookup as for the initial key, filling the final key instead.
            Call .Mostrar()
            If .Ok = True Then
                txtClienteFin.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        txtClienteFin.Enfoca()
    End Sub

    Private Sub txtClienteFin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClienteFin.Load

    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub
End Class
