' Backs up a SQL Server database from a Windows form, then zips the resulting .bak file beside
' itself and deletes the .bak. The user lists or types a server, tests the login with btnProbar,
' which fills the database list and enables btnAceptar, and picks a target path. btnAceptar clears
' any old .bak and .zip of that name, opens the shared con field, and passes control through
' blank, query and Comprimir. The last server, database, path, credentials and login mode are read
' from Resp.ini in the application folder on load and written back after each backup.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Ionic.Zip
Imports System.Data.Sql

Partial Public Class frmRespaldos
    ''' <summary>
    ''' Shared connection opened by connection() and used by query(); btnAceptar closes it after the
    ''' backup.
    ''' </summary>
    Dim con As SqlConnection
    Dim con1 As SqlConnection
    Dim cmd As SqlCommand
    Dim dread As SqlDataReader
    Dim strSQL As String
    Dim servidores As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
    ''' <summary>
    ''' Caches the network server list, so enumeration runs only while this table has no rows.
    ''' </summary>
    Dim tablaServidores As New DataTable()
    Dim servidor As String
    Public Ok As Boolean
    Dim RutaSQL As String
    Dim cnl As SqlConnection
    Sub server(ByVal str As String)
        con = New SqlConnection("Data Source=" & str & ";Database=Master;integrated security=SSPI;")
        con.Open()
        cmd = New SqlCommand("select *  from sysservers  where srvproduct='SQL Server'", con)
    End Sub
    Sub connection()
        ' Builds a master-database connection from the combo text, using Windows authentication or
        ' the typed user and password according to radIntegrada, and opens it at once, so a bad
        ' server or login throws here.
        con = New SqlConnection("Data Source=" & Trim(cmbserver.Text) & ";Database=Master;" & If(radIntegrada.Checked, "integrated security=SSPI;", "User ID=" & txtUsuario.Texto & ";Password=" & txtPassword.Texto & ";"))
        con.Open()
    End Sub
    Private Sub cmbserver_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        connection()
    End Sub
    ''' <summary>
    ''' Runs the command on con, then zips the file named in TxtRespaldo; an exception from either
    ''' step is shown in a critical box, and the success message appears only if both steps finish.
    ''' </summary>
    Sub query(ByVal que As String)
        Try
            cmd = New SqlCommand(que, con)
            cmd.ExecuteNonQuery()
            Comprimir(TxtRespaldo.Texto)
            MsgBox("Respaldo realizado con éxito.")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Derives the zip name from the backup path, e.g. "C:\Resp\bd.bak": Dir is "C:\Resp" (7
    ''' chars), Mid from position 9 gives "bd.bak", dropping 4 chars gives "bd", so the archive is
    ''' "C:\Resp\bd.zip". The last 4 characters are assumed to be a dot plus a three-letter
    ''' extension.
    ''' </summary>
    Private Sub Comprimir(ByVal Archivo As String)
        Dim Ar As String
        Dim Dir As String

        Ar = Archivo
        Dir = Path.GetDirectoryName(Archivo)
        Archivo = Mid(Archivo, Len(Dir) + 2)
        Archivo = Mid(Archivo, 1, Len(Archivo) - 4)

        Using zip As ZipFile = New ZipFile()
            ' An empty directory name stores the .bak at the root of the archive rather than under
            ' its full path.
            zip.AddFile(Ar, "")
            zip.Save(Dir & "\" & Archivo & ".zip")

        End Using

        ' The .bak is removed only after Save returns, so a failed save raises an exception before
        ' the original is deleted.
        If File.Exists(Ar) Then File.Delete(Ar)

    End Sub
    ''' <summary>
    ''' Advances 5 per tick with no link to the SQL command; starting from 0 it reaches 100 after 20
    ''' ticks, then stops the timer and hides the bar.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ProgressBar1.Value = 100 Then
            Timer1.Enabled = False
            ProgressBar1.Visible = False
            Return
        End If
        ProgressBar1.Value += 5
    End Sub
    Sub blank(ByVal str As String)
        Dim sCopyFrom, sCopyTo As String
        ' The database name is placed inside brackets with any "]" doubled, and the path inside
        ' quotes with any "'" doubled, so those characters cannot close the identifier or literal
        ' early. The disk path is resolved by the SQL Server instance, while Comprimir later reads
        ' the same path on this machine, so both must see that location.
        If str = "backup" Then
            Timer1.Enabled = True
            ProgressBar1.Visible = True
            sCopyTo = TxtRespaldo.Texto

            query("backup database [" & Replace(cmbdatabase.Text, "]", "]]") & "] to disk='" & Replace(sCopyTo, "'", "''") & "'")
        ElseIf str = "restore" Then
            ' The restore source comes from the open dialog; the result of ShowDialog is not
            ' checked before the command is built.
            OpenFileDialog1.ShowDialog()
            Timer1.Enabled = True
            ProgressBar1.Visible = True
            query("RESTORE DATABASE [" & Replace(cmbdatabase.Text, "]", "]]") & "] FROM disk='" & Replace(OpenFileDialog1.FileName, "'", "''") & "'")
        End If
    End Sub
    Private Sub cmdrestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        blank("restore")
    End Sub


    Private Sub TxtRespaldo_btnClick() Handles TxtRespaldo.btnClick
        Dim Archivo As New SaveFileDialog
        Archivo.Filter = "Respaldo de Base de Datos SQL Server (*.bak)|*.bak"
        Archivo.CheckFileExists = False
        Archivo.Title = "Selección del archivo"
        Archivo.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the current path stays as it was.
        If Archivo.FileName <> "" Then
            Dim Respuesta As String
            Respuesta = Archivo.FileName
            TxtRespaldo.Texto = Respuesta
        End If
        Archivo = Nothing

    End Sub
    Private Sub TxtRespaldo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRespaldo.Load

    End Sub
    ''' <summary>
    ''' Selects the first item equal to Buscar; with Option Strict Off the String-to-Object
    ''' comparison is late bound. If nothing matches, the selection is left unchanged.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim i As Integer

        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next i
    End Sub
    Private Sub frmRespaldos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub frmRespaldos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim UltimoServ As String
        Dim UltimaBD As String
        ' Each setting falls back to an empty string when Resp.ini or the key is missing.
        UltimoServ = ObtenerDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "SERVIDOR", "")
        cmbserver.Text = UltimoServ

        UltimaBD = ObtenerDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "BASEDATOS", "")
        ' The database combo is enabled only when a saved name exists; otherwise it waits for a
        ' successful connection test.
        If Len(UltimaBD) > 0 Then
            cmbdatabase.Enabled = True
            cmbdatabase.Text = UltimaBD
        End If
        TxtRespaldo.Texto = ObtenerDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "RUTARESP", "")
        txtUsuario.Texto = ObtenerDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "USUARIO", "")
        txtPassword.Texto = ObtenerDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "PASSWORD", "")
        ' Defaults to the text of True, so a missing key means Windows authentication; CBool
        ' parses the stored "True" or "False".
        radIntegrada.Checked = CBool(ObtenerDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "INTEGRADA", CStr(True)))
    End Sub
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click

        ' Cambiamos el puntero del ratón a modo ocupado (mientras se ejecuta el método)
        Me.Cursor = Cursors.WaitCursor

        ' Asignamos la tabla a un objeto DataTable. Solo la primera vez hay que obtener estos datos.
        If tablaServidores.Rows.Count = 0 Then
            ' GetDataSources queries the network for visible SQL Server instances and can take
            ' several seconds, hence the wait cursor.
            tablaServidores = servidores.GetDataSources()

            ' Armamos el nombre de cada servidor, con su instancia si la tiene.
            Dim instancias As New List(Of String)
            Dim registro As DataRow

            For Each registro In tablaServidores.Rows
                ' A default instance has no instance name and is addressed by server name alone; a
                ' named one becomes "Server\Instance", the form a Data Source accepts.
                If String.IsNullOrEmpty(registro("InstanceName").ToString) Then
                    instancias.Add(registro("ServerName").ToString)
                Else
                    instancias.Add(registro("ServerName") & "\" & registro("InstanceName"))
                End If
            Next

            ' Asigamos la lista de servidores al combo.
            cmbserver.DataSource = instancias

        End If

        ' Cambiamos el puntero a su modo original.
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub Refrescar()

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Checks run in order, so only the first missing value is reported and focused.
        If cmbserver.Text = "" Then
            Mensaje.Mensaje("No se ha especificado el nombre del servidor.", "", True, False, True)
            cmbserver.Focus()
        ElseIf cmbdatabase.Text = "" Then
            Mensaje.Mensaje("No se ha especificado el nombre de la base de datos.", "", True, False, True)
            cmbdatabase.Focus()
        ElseIf Len(TxtRespaldo.Texto) = 0 Then
            Mensaje.Mensaje("No has espeficado la ruta y el nombre del archivo de respaldo.", "", True, False, True)
            TxtRespaldo.Enfoca()
        Else

            Me.Cursor = Cursors.WaitCursor

            Dim Ar As String
            Dim Dir As String

            Ar = TxtRespaldo.Texto

            Dir = Path.GetDirectoryName(Ar)

            ' Same name derivation as Comprimir: strip the directory and separator, then the last
            ' 4 characters, to get the base name shared by the .bak and the .zip.
            Ar = Mid(Ar, Len(Dir) + 2)

            Ar = Mid(Ar, 1, Len(Ar) - 4)


            ' Deleting the old .bak first means BACKUP writes a fresh file instead of appending
            ' another backup set to an existing one, and the old .zip is deleted so the new
            ' archive is not mixed with stale content.
            If File.Exists(Dir & "\" & Ar & ".bak") Then
                File.Delete(Dir & "\" & Ar & ".bak")
            End If

            If File.Exists(Dir & "\" & Ar & ".zip") Then
                File.Delete(Dir & "\" & Ar & ".zip")
            End If

            ' connection() opens outside query's Try, so a connection failure propagates out of
            ' this handler without the error box and with the wait cursor still set.
            connection()
            blank("backup")
            con.Close()

            ' Settings are saved after the backup attempt even when query reported an error,
            ' because query handles its own exceptions. The password is written as typed.
            EscribirDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "SERVIDOR", cmbserver.Text)
            EscribirDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "BASEDATOS", cmbdatabase.Text)
            EscribirDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "RUTARESP", TxtRespaldo.Texto)
            EscribirDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "USUARIO", txtUsuario.Texto)
            EscribirDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "PASSWORD", txtPassword.Texto)
            EscribirDatosIni(AppPath() & "\Resp.ini", "RESPALDO", "INTEGRADA", CStr(radIntegrada.Checked))
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub btnProbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProbar.Click
        If cmbserver.Text = "" Then
            MsgBox("No has especificado el nombre del servidor.")
            cmbserver.Focus()
        Else
            ' User and password are required only when SQL authentication is chosen.
            If radIntegrada.Checked = True Then
                ' No hay que validar nada. Usamos la seguridad integrada.
            ElseIf radUsuario.Checked = True Then
                If txtUsuario.Texto = "" Then
                    MsgBox("No has especificado el nombre de usuario.")
                    txtUsuario.Enfoca()
                    Exit Sub
                ElseIf txtPassword.Texto = "" Then
                    MsgBox("No has especificado el password de usuario.")
                    txtPassword.Enfoca()
                    Exit Sub
                End If
            End If

            Me.Cursor = Cursors.WaitCursor

            strSQL = "SERVER=" & cmbserver.Text & "; " & _
                     "database=master; "
            ' Si el usuario ha especificado la seguridad integrada, añadimos 'integrated security=yes'.
            ' En caso contrario, añadimos el usuario y el password.
            If radIntegrada.Checked Then
                strSQL = strSQL & "integrated security=yes"
            Else
                strSQL = strSQL & "user ID=" & txtUsuario.Texto & "; " & _
                                  "Password=" & txtPassword.Texto
            End If


            ' Creamos la conexión especificando como parámetro en el constructor, nuestra cadena de conexión.
            Dim cnBD As New SqlConnection
            Dim conectado As Boolean

            Try

                cnBD = New SqlConnection(strSQL)
                ' Open is the actual test; the connection is closed at once and LlenaBDs opens its
                ' own.
                cnBD.Open()
                'Si todo ha ido bien, cerramos la conexión y nos olvidamos de ella.
                cnBD.Close()
                conectado = True

                ' Llenamos el combo de bases de datos porque ha pasado la prueba de conexión.
                LlenaBDs()
                cmbdatabase.Enabled = True
                lblDatabase.Enabled = True
            Catch ex As Exception

                Me.Cursor = Cursors.Default
                ' The exception text is discarded; only the generic message below is shown.
                conectado = False

            End Try

            Me.Cursor = Cursors.Default

            If conectado = False Then
                MsgBox("Error en la conexión con el Servidor de Base de Datos.", MsgBoxStyle.Critical)
                btnAceptar.Enabled = False
            Else
                MsgBox("Prueba de conexión realizada con éxito.")
                ' btnAceptar stays disabled until a test succeeds, and a failed test disables it
                ' again.
                btnAceptar.Enabled = True
            End If
        End If
    End Sub
    Private Sub LlenaBDs()
        Dim cadena As String
        Dim Reintento As Integer
        Dim Bds As New List(Of String)
        Dim comando As String
        ' These locals shadow the form's con and cmd fields, so listing databases never touches
        ' the connection used for the backup.
        Dim con As SqlConnection
        Dim cmd As SqlCommand
        Dim lec As SqlDataReader

        If cmbserver.Text = "" Then
            MsgBox("Debe seleccionar un servidor")
            Exit Sub
        Else
            servidor = cmbserver.Text
        End If


        Reintento = 0
        ' Loops at most twice: success leaves through the final Exit While, the first failure runs
        ' the body once more, and the second failure leaves silently with the database list
        ' unchanged.
        While 2 > 1
            cadena = "Data Source=" & servidor & " ;" & If(radIntegrada.Checked, "Integrated Security=True;", "User ID=" & txtUsuario.Texto & ";Password=" & txtPassword.Texto & ";") & "Initial Catalog=master"

            Try
                ' Creamos la conexión indicando en el constructor la cadena de conexión definida más arriba.
                con = New SqlClient.SqlConnection(cadena)
                Using con
                    con.Open()
                    comando = "select name from sys.databases;" 'para obtener los nombres de las BD
                    cmd = New SqlCommand(comando, con)
                    lec = cmd.ExecuteReader()

                    While lec.Read
                        Bds.Add(lec(0).ToString)
                    End While

                    ' Binding the list as DataSource replaces the combo items with the names read
                    ' from sys.databases.
                    cmbdatabase.DataSource = Bds

                End Using

            Catch es As Exception
                If Reintento = 0 Then
                    Reintento = 1
                    servidor = servidor
                    cmbserver.Text = servidor
                Else
                    Exit While
                End If

                Continue While
            End Try

            Exit While
        End While

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()

    End Sub

    Private Sub radIntegrada_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radIntegrada.CheckedChanged

        ' Runs on every Checked change of this button, whether it became checked or unchecked, and
        ' always disables the credential fields.
        lblUsuario.Enabled = False
        lblPassword.Enabled = False
        txtUsuario.Enabled = False
        txtPassword.Enabled = False


    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radUsuario.CheckedChanged
        ' Runs on every Checked change of radUsuario, in either direction, and always enables the
        ' credential fields.
        lblUsuario.Enabled = True
        lblPassword.Enabled = True
        txtUsuario.Enabled = True
        txtPassword.Enabled = True
    End Sub


End Class
