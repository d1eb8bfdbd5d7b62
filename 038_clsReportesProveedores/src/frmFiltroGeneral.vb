' Runs a filter screen for a general supplier report, reading and writing the Proveedores table
' and the Formatos.ini file. On load it fills the start and end key boxes with the lowest and
' highest supplier keys, and it restores the last report format path from Formatos.ini. Two
' buttons rebuild the classification and zone lists from the distinct values in the same table.
' Accept checks the key range and the format file and saves the format path back to the ini file.
' It then builds a parameterized SELECT from whichever filters are filled, writes the rows to an
' XML file with its schema, and passes that file and the format to the report class.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System.Data.Common
Public Class frmFiltroGeneral
    Private Sub frmFiltroGeneral_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter moves focus to the next control, as Tab does; marking the key handled keeps the
        ' Enter character from reaching the focused control.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmFiltroGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Obj As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        Dim Dta As DataTable
        Dim Qry As String

        ' If the connection fails, the form opens silently, with empty key boxes and without
        ' reading the format from the ini file.
        If Not Obj.Conexion(Cnx) Then
            Exit Sub
        End If

        Qry = "Select MIN(clave) from Proveedores"
        Dta = Obj.LeerSQL(Qry, Cnx)
        ' An aggregate with no GROUP BY always returns one row, so Rows(0) exists even on an empty
        ' table; the NULL then becomes an empty string and leaves the key range unused.
        txtProveedorIni.Texto = Dta.Rows(0).Item(0).ToString()

        Qry = "Select MAX(Clave) from Proveedores"
        Dta = Obj.LeerSQL(Qry, Cnx)
        txtProveedorFin.Texto = Dta.Rows(0).Item(0).ToString()
        Cnx.Close()

        ' btnAceptar_Click writes this same file, section and key after its checks pass, so the
        ' form reopens showing the last format that was used.
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "PROVEEDORES", "GENERAL", txtFormato.Texto)
    End Sub

    Private Sub btnRefreshClasif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasif.Click
        Dim Cnx As New SqlClient.SqlConnection
        Dim Obj As New clsConexiones.clsConexiones
        If Not Obj.Conexion(Cnx) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Obj = Nothing

        Dim qry As String

        ' NULL classifications are skipped in the loop below, so the list never holds a blank
        ' entry.
        qry = "SELECT DISTINCT(CLASIFICACION) FROM PROVEEDORES ORDER BY CLASIFICACION"
        Dim Command As New SqlClient.SqlCommand(qry, Cnx)
        Dim Reader As SqlClient.SqlDataReader = Command.ExecuteReader()

        Dim RespaldoCbo As String

        ' The typed or selected text is saved before Clear wipes it and is passed to BuscaEnCombo
        ' once the list is rebuilt.
        RespaldoCbo = cboClasificacion.Text
        cboClasificacion.Items.Clear()
        While Reader.Read()
            If Reader.Item(0) IsNot DBNull.Value Then
                cboClasificacion.Items.Add(Reader.Item(0))
                ' This runs on every add, so the first item is selected whenever at least one
                ' non-null value exists, before BuscaEnCombo looks for the saved text.
                cboClasificacion.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboClasificacion, RespaldoCbo)

        Reader.Close()
        Cnx.Close()
        Cnx = Nothing
    End Sub

    Private Sub btnZona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZona.Click
        Dim Cnx As New SqlClient.SqlConnection
        Dim Obj As New clsConexiones.clsConexiones
        If Not Obj.Conexion(Cnx) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Obj = Nothing

        Dim qry As String

        ' Same rebuild as the classification list, applied to the zone column and combo.
        qry = "SELECT DISTINCT(ZONA) FROM PROVEEDORES ORDER BY ZONA"
        Dim Command As New SqlClient.SqlCommand(qry, Cnx)
        Dim Reader As SqlClient.SqlDataReader = Command.ExecuteReader()

        Dim RespaldoCbo As String

        RespaldoCbo = cboZona.Text
        cboZona.Items.Clear()
        While Reader.Read()
            If Reader.Item(0) IsNot DBNull.Value Then
                cboZona.Items.Add(Reader.Item(0))
                cboZona.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboZona, RespaldoCbo)

        Reader.Close()
        Cnx.Close()
        Cnx = Nothing
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The key range needs both ends or neither, because only the start box decides whether the
        ' BETWEEN clause and both of its parameters are added.
        If Len(txtProveedorIni.Texto) > 0 And Len(txtProveedorFin.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del Proveedor final.", "", True, False, True)
            txtProveedorFin.Enfoca()
            Exit Sub
        End If

        If Len(txtProveedorIni.Texto) = 0 And Len(txtProveedorFin.Texto) > 0 Then
            Mensaje.Mensaje("Debes especificar la clave del Proveedor inicial.", "", True, False, True)
            txtProveedorIni.Enfoca()
            Exit Sub
        End If


        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' This check comes before the ini write, so a path that does not exist is never saved as
        ' the default format.
        If Not IO.File.Exists(txtFormato.Texto) Then
            Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        EscribirDatosIni(AppPath() & "\Formatos.ini", "PROVEEDORES", "GENERAL", txtFormato.Texto)

        Dim Qry As String

        Qry = ""

        ' Example trace: keys A1 to Z9 and zone NORTE, with no classification. The first call adds
        ' WHERE before the key clause, and the second finds WHERE and appends AND ZONA =@ZONA.
        If Len(Me.txtProveedorIni.Texto) > 0 Then
            Qry = CrearQry(Qry, " CLAVE BETWEEN @CLAVEINI AND @CLAVEFIN ")
        End If

        If Len(cboClasificacion.Text) > 0 Then
            Qry = CrearQry(Qry, " CLASIFICACION  =@CLASIFICACION ")
        End If

        If Len(cboZona.Text) > 0 Then
            Qry = CrearQry(Qry, " ZONA  =@ZONA ")
        End If

        ' With no filter filled, Qry stays empty and every supplier row is selected.
        Qry = "SELECT * FROM dbo.PROVEEDORES " & Qry

        Me.Cursor = Cursors.WaitCursor

        Dim Obj As New clsConexiones.clsConexiones

        Dim Cnx As New SqlClient.SqlConnection
        If Not Obj.Conexion(Cnx) Then
            Me.Cursor = Cursors.Default
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If

        Dim Dts As New DataSet
        Dim Da As New SqlClient.SqlDataAdapter(Qry, Cnx)
        ' Parameters are added under the same conditions as their clauses, so each placeholder in
        ' the text gets exactly one value; all values are upper-cased.
        If Len(Me.txtProveedorIni.Texto) > 0 Then
            Da.SelectCommand.Parameters.AddWithValue("@CLAVEINI", UCase(txtProveedorIni.Texto))
            Da.SelectCommand.Parameters.AddWithValue("@CLAVEFIN", UCase(txtProveedorFin.Texto))
        End If
        If Len(cboClasificacion.Text) > 0 Then
            Da.SelectCommand.Parameters.AddWithValue("@CLASIFICACION", UCase(cboClasificacion.Text))
        End If
        If Len(cboZona.Text) > 0 Then
            Da.SelectCommand.Parameters.AddWithValue("@ZONA", UCase(cboZona.Text))
        End If
        ' On failure the cursor is reset and the exception is rethrown, while Finally closes the
        ' connection in both cases.
        Try
            Da.Fill(Dts)
        Catch
            Me.Cursor = Cursors.Default
            Throw
        Finally
            Cnx.Close()
        End Try
        ' Fill names its first table "Table"; renaming it sets the table element name written into
        ' the XML.
        Dts.Tables(0).TableName = "PROVEEDORES"

        Cnx = Nothing

        Dim Arch As String
        Arch = AppPath()
        ' Keeps only the drive of AppPath: "C:\Sistema\Bin" gives "C:\XML\GeneralProveedores.xml".
        Arch = System.IO.Path.GetPathRoot(AppPath()) & "XML\GeneralProveedores.xml"
        ' WriteSchema embeds the column definitions in the file alongside the rows.
        Dts.WriteXml(Arch, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default

        Dim Reportes As New ReportesImpresiones.clsReportesImpresiones
        Reportes.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Reporte
        Reportes.Titulo = Me.txtTitulo.Texto
        Reportes.Periodo = ""
        ' The format path and the XML data path are handed over together; the title comes from the
        ' form, and the period is left blank.
        Reportes.SeleccionFormato(txtFormato.Texto, Arch)
        Reportes = Nothing
    End Sub

    ''' <summary>
    ''' Upper-cases the accumulated text and the new condition, then joins the condition with WHERE
    ''' if none is present yet, or with AND otherwise. InStr returns a position, and any nonzero
    ''' value counts as True.
    ''' </summary>
    Private Function CrearQry(ByVal Qry As String, ByVal Condicion As String) As String
        Qry = UCase(Qry)
        Condicion = UCase(Condicion)

        If InStr(Qry, " WHERE ") Then
            Qry = Qry & " AND " & Condicion
        Else
            Qry = Qry & " WHERE " & Condicion
        End If

        Return Qry
    End Function

    Private Sub optClave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optClave.CheckedChanged, optNombre.CheckedChanged

    End Sub

    ''' <summary>
    ''' The chosen key is copied only when the help dialog reports Ok; focus returns to the box
    ''' either way.
    ''' </summary>
    Private Sub txtProveedorIni_btnClick() Handles txtProveedorIni.btnClick
        Dim Ayuda As New AyudaProveedores.clsAyudaProveedores
        With Ayuda
            .Mostrar()
            If .Ok Then
                Me.txtProveedorIni.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        Me.txtProveedorIni.Enfoca()
    End Sub

    Private Sub txtProveedorIni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedorIni.Load

    End Sub

    Private Sub txtProveedorFin_btnClick() Handles txtProveedorFin.btnClick
        Dim Ayuda As New AyudaProveedores.clsAyudaProveedores
        With Ayuda
            .Mostrar()
            If .Ok Then
                Me.txtProveedorFin.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        Me.txtProveedorFin.Enfoca()
    End Sub

    Private Sub txtProveedorFin_ContextMenuStripChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedorFin.ContextMenuStripChanged

    End Sub

    Private Sub txtProveedorFin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedorFin.Load

    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim Dialogo As New OpenFileDialog
        Dialogo.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        Dialogo.Multiselect = False
        ' Any name is accepted here; btnAceptar_Click checks later that the file exists. If the
        ' dialog is cancelled, FileName stays empty and the current text is kept.
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Dialogo.ShowDialog()

        If Dialogo.FileName <> "" Then
            Dim Arch As String
            Arch = Dialogo.FileName
            txtFormato.Texto = Arch
        End If
        Dialogo = Nothing
    End Sub


    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub
End Class
