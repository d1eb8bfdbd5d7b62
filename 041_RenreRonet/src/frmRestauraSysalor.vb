' Restores up to thirteen SQL Server databases from .bak backup files and keeps every setting in
' Respaldo.ini in the application folder. On load, the form fills its boxes from the ini. The
' DATOS section holds the server, login, password and target data folder. Sections DATOS1 to
' DATOS13 each hold a database name, a backup path and a logical file name for one slot. The
' browse buttons fill a backup path or the data folder through dialogs. Restaurar writes every box
' back to the ini, checks that each non-empty backup path exists, then opens one connection to
' master and runs one RESTORE per filled slot, in order from 1 to 13, showing that slot's image as
' each restore finishes.
Imports System.Data.SqlClient
Imports System.IO

Public Class frmRestauraSysalor

    ''' <summary>
    ''' Fills all 43 boxes from Respaldo.ini so the form reopens with the values saved by the last
    ''' Restaurar click. Each call gets the ini path, a section, a key and an empty string as its
    ''' last argument. The section and key names must match the ones Restaurar writes, or values
    ''' saved there will not come back here.
    ''' </summary>
    Private Sub frmRestauraSysalor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The four DATOS keys are shared by every slot: one server, one login and one data folder
        ' serve all thirteen restores.
        txtServer.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "SERVIDOR", "")
        txtUsername.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "USUARIO", "")
        txtPassword.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "PASSWORD", "")
        txtRutaSQL.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "RUTASQL", "")
        ' Slot n reads section DATOSn with the same three keys: NOMBRE is the database to create
        ' or replace, ARCHIVO is the backup path and LOGICO is the data file's logical name inside
        ' the backup. For example, slot 7 reads DATOS7/NOMBRE into txtDB7.
        txtDB1.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS1", "NOMBRE", "")
        txtArchivo1.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS1", "ARCHIVO", "")
        txtLogico1.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS1", "LOGICO", "")
        txtDB2.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS2", "NOMBRE", "")
        txtArchivo2.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS2", "ARCHIVO", "")
        txtLogico2.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS2", "LOGICO", "")
        txtDB3.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS3", "NOMBRE", "")
        txtArchivo3.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS3", "ARCHIVO", "")
        txtLogico3.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS3", "LOGICO", "")
        txtDB4.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS4", "NOMBRE", "")
        txtArchivo4.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS4", "ARCHIVO", "")
        txtLogico4.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS4", "LOGICO", "")
        txtDB5.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS5", "NOMBRE", "")
        txtArchivo5.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS5", "ARCHIVO", "")
        txtLogico5.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS5", "LOGICO", "")
        txtDB6.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS6", "NOMBRE", "")
        txtArchivo6.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS6", "ARCHIVO", "")
        txtLogico6.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS6", "LOGICO", "")
        txtDB7.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS7", "NOMBRE", "")
        txtArchivo7.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS7", "ARCHIVO", "")
        txtLogico7.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS7", "LOGICO", "")
        txtDB8.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS8", "NOMBRE", "")
        txtArchivo8.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS8", "ARCHIVO", "")
        txtLogico8.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS8", "LOGICO", "")
        txtDB9.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS9", "NOMBRE", "")
        txtArchivo9.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS9", "ARCHIVO", "")
        txtLogico9.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS9", "LOGICO", "")
        txtDB10.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS10", "NOMBRE", "")
        txtArchivo10.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS10", "ARCHIVO", "")
        txtLogico10.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS10", "LOGICO", "")
        txtDB11.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS11", "NOMBRE", "")
        txtArchivo11.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS11", "ARCHIVO", "")
        txtLogico11.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS11", "LOGICO", "")
        txtDB12.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS12", "NOMBRE", "")
        txtArchivo12.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS12", "ARCHIVO", "")
        txtLogico12.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS12", "LOGICO", "")
        txtDB13.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS13", "NOMBRE", "")
        txtArchivo13.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS13", "ARCHIVO", "")
        txtLogico13.Texto = ObtenerDatosIni(AppPath() & "\Respaldo.ini", "DATOS13", "LOGICO", "")
    End Sub

    ''' <summary>
    ''' Browse handler for slot 1. A new OpenFileDialog is built on each click, so no earlier choice
    ''' is preselected. The chosen path goes only into the box; nothing reaches the ini until
    ''' Restaurar is clicked.
    ''' </summary>
    Private Sub txtArchivo1_btnClick() Handles txtArchivo1.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        ' With CheckFileExists off, the dialog accepts a typed name that does not exist. Such a
        ' path is caught later by the File.Exists check in Restaurar, which stops the whole run.
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        ' The DialogResult is ignored. On cancel, a fresh dialog's FileName stays empty, and that
        ' is what the next test relies on.
        lofd.ShowDialog()

        ' An empty FileName means the user cancelled, so the box keeps its previous path instead
        ' of being cleared.
        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo1.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Same picker as slot 1, writing into slot 2's backup box. Slots 3 to 13 repeat this handler,
    ''' changing only the target box.
    ''' </summary>
    Private Sub txtArchivo2_btnClick() Handles txtArchivo2.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo2.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 3 picker; cancelling leaves txtArchivo3 unchanged.
    ''' </summary>
    Private Sub txtArchivo3_btnClick() Handles txtArchivo3.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo3.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 4 picker; the path is not checked for existence until Restaurar runs.
    ''' </summary>
    Private Sub txtArchivo4_btnClick() Handles txtArchivo4.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo4.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 5 picker.
    ''' </summary>
    Private Sub txtArchivo5_btnClick() Handles txtArchivo5.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo5.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 6 picker.
    ''' </summary>
    Private Sub txtArchivo6_btnClick() Handles txtArchivo6.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo6.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 7 picker.
    ''' </summary>
    Private Sub txtArchivo7_btnClick() Handles txtArchivo7.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo7.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 8 picker.
    ''' </summary>
    Private Sub txtArchivo8_btnClick() Handles txtArchivo8.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo8.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 9 picker.
    ''' </summary>
    Private Sub txtArchivo9_btnClick() Handles txtArchivo9.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo9.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 10 picker.
    ''' </summary>
    Private Sub txtArchivo10_btnClick() Handles txtArchivo10.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo10.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 11 picker.
    ''' </summary>
    Private Sub txtArchivo11_btnClick() Handles txtArchivo11.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo11.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 12 picker.
    ''' </summary>
    Private Sub txtArchivo12_btnClick() Handles txtArchivo12.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo12.Texto = sTexto
        End If
    End Sub
    ''' <summary>
    ''' Slot 13 picker, the last of the thirteen per-slot handlers.
    ''' </summary>
    Private Sub txtArchivo13_btnClick() Handles txtArchivo13.btnClick
        Dim lofd As New OpenFileDialog
        lofd.Filter = "Archivos de Texto (*.bak)|*.bak"
        lofd.Multiselect = False
        lofd.CheckFileExists = False
        lofd.Title = "Selección del archivo"
        lofd.ShowDialog()

        If lofd.FileName <> "" Then
            Dim sTexto As String = lofd.FileName
            txtArchivo13.Texto = sTexto
        End If

    End Sub

    ''' <summary>
    ''' Picks the folder where every restored .mdf and .ldf is placed. The restore code adds a
    ''' backslash before each file name, so the path is stored without a trailing separator.
    ''' SelectedPath stays empty on cancel, so the old folder is kept.
    ''' </summary>
    Private Sub txtRutaSQL_btnClick() Handles txtRutaSQL.btnClick
        Dim lofd As New FolderBrowserDialog
        lofd.ShowDialog()

        If lofd.SelectedPath <> "" Then
            Dim sTexto As String = lofd.SelectedPath
            txtRutaSQL.Texto = sTexto
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving. Edits made since the last Restaurar click are lost, because only
    ''' Restaurar writes to Respaldo.ini.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the whole restore in three phases: save every setting, validate every backup path, then
    ''' restore the filled slots one after another on the UI thread. The order matters. Settings are
    ''' saved even when validation then aborts. No database is touched unless all paths pass.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Restaurar.Click
        ' Saving happens before any check, so a rejected or failed run still leaves the ini
        ' matching the form, and the next Load shows what was last tried.
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "SERVIDOR", txtServer.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "USUARIO", txtUsername.Texto)
        ' The password goes into the ini exactly as typed, and Load reads it back into
        ' txtPassword.
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "PASSWORD", txtPassword.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS", "RUTASQL", txtRutaSQL.Texto)
        ' Each slot is written under DATOSn with NOMBRE, ARCHIVO and LOGICO. Empty boxes are
        ' written too, so clearing a slot here also clears it for the next Load.
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS1", "NOMBRE", txtDB1.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS1", "ARCHIVO", txtArchivo1.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS1", "LOGICO", txtLogico1.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS2", "NOMBRE", txtDB2.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS2", "ARCHIVO", txtArchivo2.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS2", "LOGICO", txtLogico2.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS3", "NOMBRE", txtDB3.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS3", "ARCHIVO", txtArchivo3.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS3", "LOGICO", txtLogico3.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS4", "NOMBRE", txtDB4.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS4", "ARCHIVO", txtArchivo4.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS4", "LOGICO", txtLogico4.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS5", "NOMBRE", txtDB5.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS5", "ARCHIVO", txtArchivo5.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS5", "LOGICO", txtLogico5.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS6", "NOMBRE", txtDB6.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS6", "ARCHIVO", txtArchivo6.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS6", "LOGICO", txtLogico6.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS7", "NOMBRE", txtDB7.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS7", "ARCHIVO", txtArchivo7.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS7", "LOGICO", txtLogico7.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS8", "NOMBRE", txtDB8.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS8", "ARCHIVO", txtArchivo8.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS8", "LOGICO", txtLogico8.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS9", "NOMBRE", txtDB9.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS9", "ARCHIVO", txtArchivo9.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS9", "LOGICO", txtLogico9.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS10", "NOMBRE", txtDB10.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS10", "ARCHIVO", txtArchivo10.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS10", "LOGICO", txtLogico10.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS11", "NOMBRE", txtDB11.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS11", "ARCHIVO", txtArchivo11.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS11", "LOGICO", txtLogico11.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS12", "NOMBRE", txtDB12.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS12", "ARCHIVO", txtArchivo12.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS12", "LOGICO", txtLogico12.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS13", "NOMBRE", txtDB13.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS13", "ARCHIVO", txtArchivo13.Texto)
        EscribirDatosIni(AppPath() & "\Respaldo.ini", "DATOS13", "LOGICO", txtLogico13.Texto)

        ' Validation pass. An empty backup path marks an unused slot and is skipped. The first
        ' filled path that does not exist shows its path and ends the handler before the
        ' connection is even built. For example, if slot 2 is empty and slot 3 points to a missing
        ' file, the message names slot 3's path and nothing is restored.
        If txtArchivo1.Texto <> "" Then
            If Not File.Exists(txtArchivo1.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo1.Texto)
                Exit Sub
            End If
        End If

        ' Slot 2 check; reached only if slot 1 was empty or existed.
        If txtArchivo2.Texto <> "" Then
            If Not File.Exists(txtArchivo2.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo2.Texto)
                Exit Sub
            End If
        End If

        ' Slot 3 check.
        If txtArchivo3.Texto <> "" Then
            If Not File.Exists(txtArchivo3.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo3.Texto)
                Exit Sub
            End If
        End If

        ' Slot 4 check.
        If txtArchivo4.Texto <> "" Then
            If Not File.Exists(txtArchivo4.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo4.Texto)
                Exit Sub
            End If
        End If
        ' Slot 5 check.
        If txtArchivo5.Texto <> "" Then
            If Not File.Exists(txtArchivo5.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo5.Texto)
                Exit Sub
            End If
        End If

        ' Slot 6 check.
        If txtArchivo6.Texto <> "" Then
            If Not File.Exists(txtArchivo6.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo6.Texto)
                Exit Sub
            End If
        End If

        ' Slot 7 check.
        If txtArchivo7.Texto <> "" Then
            If Not File.Exists(txtArchivo7.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo7.Texto)
                Exit Sub
            End If
        End If

        ' Slot 8 check.
        If txtArchivo8.Texto <> "" Then
            If Not File.Exists(txtArchivo8.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo8.Texto)
                Exit Sub
            End If
        End If
        ' Slot 9 check.
        If txtArchivo9.Texto <> "" Then
            If Not File.Exists(txtArchivo9.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo9.Texto)
                Exit Sub
            End If
        End If
        ' Slot 10 check.
        If txtArchivo10.Texto <> "" Then
            If Not File.Exists(txtArchivo10.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo10.Texto)
                Exit Sub
            End If
        End If
        ' Slot 11 check.
        If txtArchivo11.Texto <> "" Then
            If Not File.Exists(txtArchivo11.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo11.Texto)
                Exit Sub
            End If
        End If
        ' Slot 12 check.
        If txtArchivo12.Texto <> "" Then
            If Not File.Exists(txtArchivo12.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo12.Texto)
                Exit Sub
            End If
        End If
        ' Slot 13 check, the last gate. Passing it means every filled path existed when checked.
        If txtArchivo13.Texto <> "" Then
            If Not File.Exists(txtArchivo13.Texto) Then
                MsgBox("No existe el archivo especificado en la ruta " & txtArchivo13.Texto)
                Exit Sub
            End If
        End If


        'Comenzar a Restaurar los archivos 
        Me.Cursor = Cursors.WaitCursor
        ' Builds a SQL authentication connection from the shared server, user and password boxes.
        ' The initial catalog is master because RESTORE cannot replace a database that the
        ' connection itself is using.
        Dim csb As New SqlConnectionStringBuilder
        csb.DataSource = txtServer.Texto
        csb.InitialCatalog = "master"
        csb.UserID = txtUsername.Texto
        csb.Password = txtPassword.Texto
        ' The connection is created outside Try so that Finally can always close it. The wait
        ' cursor is set just before this point and is reset in Finally.
        Dim conCrearTablas As New SqlConnection(csb.ConnectionString)
        Try
        ' Opening inside Try means a bad server name or login lands in Catch as a message box, and
        ' no slot is attempted.
        conCrearTablas.Open()
        Dim cmdTablas As New SqlCommand
        ' sArchivo and consulta are reused by every slot and reassigned before each use, so one
        ' slot's value never carries into the next.
        Dim sArchivo, consulta As String
        ' Slot 1 restore. sArchivo is the backup file name without its last four characters, yet
        ' this slot names its .mdf after txtDB1 instead. A file name shorter than four characters
        ' would give Mid a negative length, which raises an exception that Catch reports.
        If txtArchivo1.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo1.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            ' All names and paths go in as parameters, not spliced text. FILE = 1 takes the first
            ' backup set in the file. Each MOVE places one logical file at a new physical path.
            ' STATS = 10 asks the server for progress messages every ten percent.
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            ' A timeout of zero lets ExecuteNonQuery wait without limit, because large restores
            ' can outlast the default command timeout.
            cmdTablas.CommandTimeout = 0
            ' @Base is the database name to create or overwrite. It comes from the slot's name
            ' box, not from the backup file.
            cmdTablas.Parameters.AddWithValue("@Base", txtDB1.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo1.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico1.Texto)
            ' The data file path is built from the folder and the database name. For example,
            ' folder D:\Datos and database Nomina give D:\Datos\Nomina.mdf.
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & txtDB1.Texto & ".mdf")
            ' The log's logical name is taken as the data logical name plus _log. For example,
            ' Nomina_Data gives Nomina_Data_log. A backup whose log uses another logical name
            ' makes RESTORE fail, and Catch reports it.
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico1.Texto & "_log")
            ' The log path follows the database name, giving D:\Datos\Nomina_log.ldf for the
            ' example above.
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB1.Texto & "_log.ldf")
            ' Blocks until the server finishes, so the form does not repaint during the restore.
            ' An error here skips every later slot.
            cmdTablas.ExecuteNonQuery()
            ' The check image appears only after ExecuteNonQuery returns without error, so a
            ' visible image marks a completed restore.
            img1.Visible = True
        End If
        ' Slot 2 restore. Here sArchivo feeds the data path. For example, C:\Resp\Ventas2020.bak
        ' gives Ventas2020.bak, and dropping four characters leaves Ventas2020.
        If txtArchivo2.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo2.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB2.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo2.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico2.Texto)
            ' Unlike slot 1, the .mdf is named after the backup file, giving, for example,
            ' folder\Ventas2020.mdf, while @Base still comes from txtDB2.
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico2.Texto & "_log")
            ' The log file is still named after the database, so the data and log files can end up
            ' with different base names in the same folder.
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB2.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img2.Visible = True
        End If
        ' Slot 3 restore, the same as slot 2: the .mdf is named after the backup file and the .ldf
        ' after txtDB3.
        If txtArchivo3.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo3.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB3.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo3.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico3.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico3.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB3.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img3.Visible = True
        End If
        ' Slot 4 restore; it runs only if slots 1 to 3 raised no error.
        If txtArchivo4.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo4.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB4.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo4.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico4.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico4.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB4.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img4.Visible = True
        End If
        ' Slot 5 restore.
        If txtArchivo5.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo5.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB5.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo5.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico5.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico5.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB5.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img5.Visible = True
        End If
        ' Slot 6 restore.
        If txtArchivo6.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo6.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB6.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo6.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico6.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico6.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB6.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img6.Visible = True
        End If
        ' Slot 7 restore.
        If txtArchivo7.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo7.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB7.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo7.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico7.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico7.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB7.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img7.Visible = True
        End If
        ' Slot 8 restore.
        If txtArchivo8.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo8.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB8.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo8.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico8.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico8.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB8.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img8.Visible = True
        End If
        ' Slot 9 restore.
        If txtArchivo9.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo9.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB9.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo9.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico9.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico9.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB9.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img9.Visible = True
        End If
        ' Slot 10 restore.
        If txtArchivo10.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo10.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB10.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo10.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico10.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico10.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB10.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img10.Visible = True
        End If
        ' Slot 11 restore.
        If txtArchivo11.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo11.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB11.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo11.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico11.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico11.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB11.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img11.Visible = True
        End If
        ' Slot 12 restore.
        If txtArchivo12.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo12.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB12.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo12.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico12.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico12.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB12.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img12.Visible = True
        End If
        ' Slot 13 restore, the last one. Its image showing means every filled slot finished,
        ' because any error would have jumped to Catch first.
        If txtArchivo13.Texto <> "" Then
            'Obtener el nombre de el archivo
            sArchivo = IO.Path.GetFileName(txtArchivo13.Texto)
            'Quitarle la extensión
            sArchivo = Mid(sArchivo, 1, Len(sArchivo) - 4)
            consulta = "RESTORE DATABASE @Base FROM DISK = @Disco WITH FILE = 1,Move @Logico TO @Datos,Move @LogicoLog TO @Log,NOUNLOAD, STATS = 10"
            cmdTablas = New SqlCommand(consulta, conCrearTablas)
            cmdTablas.CommandTimeout = 0
            cmdTablas.Parameters.AddWithValue("@Base", txtDB13.Texto)
            cmdTablas.Parameters.AddWithValue("@Disco", txtArchivo13.Texto)
            cmdTablas.Parameters.AddWithValue("@Logico", txtLogico13.Texto)
            cmdTablas.Parameters.AddWithValue("@Datos", txtRutaSQL.Texto & "\" & sArchivo & ".mdf")
            cmdTablas.Parameters.AddWithValue("@LogicoLog", txtLogico13.Texto & "_log")
            cmdTablas.Parameters.AddWithValue("@Log", txtRutaSQL.Texto & "\" & txtDB13.Texto & "_log.ldf")
            cmdTablas.ExecuteNonQuery()
            img13.Visible = True
        End If

        Catch ex As Exception
            ' Shows only the exception text, without naming the slot. Slots restored before the
            ' failure stay restored with their images shown. Later slots are not attempted.
            MsgBox(ex.Message)
        Finally
            ' Runs on success and on failure, so the connection to master is released even when a
            ' restore or the Open call throws.
            conCrearTablas.Close()
            ' Restores the normal cursor that was set before the connection was built.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
