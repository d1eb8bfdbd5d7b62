''' <summary>
''' Lets the user define a company's RFC, two folders and a SQL Server name, and saves them as keys
''' of a numbered EMPRESA section in Empresas.ini in the application folder. When Editar is set
''' before the form loads, Cont picks the section that is read into the fields and later
''' overwritten. Otherwise, accepting searches upward from section 1 for the first section with no
''' RFC and writes there. Ok tells the caller that a save happened.
''' </summary>
Public Class frmEmpresa

    Public Ok As Boolean
    Public Editar As Boolean
    ''' <summary>
    ''' Section number used in the INI keys. The caller must set it before loading when Editar is
    ''' True.
    ''' </summary>
    Public Cont As Integer

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim Valor As String
        If Len(Me.txtRFC.Texto) = 0 Then
            MsgBox("Debes especificar el RFC")
            Me.txtRFC.Enfoca()
            Exit Sub
        End If

        If Len(Me.txtNombre.Texto) = 0 Then
            MsgBox("Debes especificar la ruta donde se almacenarán los datos")
            Me.txtNombre.Enfoca()
            Exit Sub
        End If

        If Me.cmbserver.Text = "" Then
            MsgBox("No has especificado el nombre del servidor")
            Me.cmbserver.Focus()
            Exit Sub
        End If

        If Len(Me.txtBaseDatos.Texto) = 0 Then
            MsgBox("Debes especificar la ruta donde se generarán los CFDI")
            Me.txtBaseDatos.Enfoca()
            Exit Sub
        End If

        ' Example: if EMPRESA1 and EMPRESA2 have an RFC and EMPRESA3 does not, the loop ends with
        ' Cont = 3.
        If Me.Editar = False Then
            Cont = 1
            Valor = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "RFC", "")
            Do
                Valor = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "RFC", "")
                If Len(Valor) > 0 Then
                    Cont = Cont + 1
                End If
            Loop While Len(Valor) > 0
        End If

        ' Writing into an existing section replaces its four keys, which is how edit mode updates
        ' a company.
        EscribirDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "RFC", Me.txtRFC.Texto)
        EscribirDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "NOMBRE", Me.txtNombre.Texto)
        EscribirDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "SERVIDOR", Me.cmbserver.Text)
        EscribirDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "BDS", Me.txtBaseDatos.Texto)

        Me.Ok = True
        MsgBox("Empresa creáda con éxito.")
        ' Disabling the button stops a second click from adding another new section.
        Me.btnAceptar.Enabled = False
    End Sub

    Private Sub txtNombre_btnClick() Handles txtNombre.btnClick
        Dim frm As New FolderBrowserDialog
        frm.ShowDialog()
        ' Cancelling returns an empty path, so the current text is kept.
        If frm.SelectedPath = "" Then Exit Sub
        Me.txtNombre.Texto = frm.SelectedPath
    End Sub

    Private Sub txtBaseDatos_btnClick() Handles txtBaseDatos.btnClick
        Dim frm As New FolderBrowserDialog
        frm.ShowDialog()
        If frm.SelectedPath = "" Then Exit Sub
        Me.txtBaseDatos.Texto = frm.SelectedPath
    End Sub

    Private Sub frmEmpresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter is swallowed and turned into Tab, moving focus to the next field.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmEmpresa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Editar = True Then
            Me.txtRFC.Texto = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "RFC", "")

            Me.txtNombre.Texto = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "NOMBRE", "")
            ' The saved server becomes the only list item and is selected so that cmbserver.Text
            ' holds it for saving.
            Me.cmbserver.Items.Add(ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "SERVIDOR", ""))
            Me.cmbserver.SelectedIndex = 0
            Me.txtBaseDatos.Texto = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" + Trim(Cont), "BDS", "")

        End If
    End Sub


    'declaramos nuestras variables para obtener la instacia del localizador de servidores
    'y la tabla que la almacenara
    Dim servidores As System.Data.Sql.SqlDataSourceEnumerator
    Dim tablaServidores As DataTable
    Private servidor As String

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Inicializar datos
        'creamos una instancia de nuestro localizador de servidores
        servidores = System.Data.Sql.SqlDataSourceEnumerator.Instance
        ' Starting with an empty table makes the first btnShow click run the network enumeration.
        tablaServidores = New DataTable
    End Sub


    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShow.Click
        'aqui solo validamos que la tabla no tenga datos, a fin de llenarla
        'y limpiamos lista de servidores finalmente llenamos la lista con datos de la tabla
        Me.Cursor = Cursors.WaitCursor
        ' Enumeration runs only while the table is empty. Later clicks reuse the list unless no
        ' servers were found.
        If tablaServidores.Rows.Count = 0 Then
            tablaServidores = servidores.GetDataSources()
            Dim lista As New List(Of String)
            For Each row As DataRow In tablaServidores.Rows
                ' Named instances are listed as Server\Instance, and default instances as the bare
                ' server name.
                If String.IsNullOrEmpty(row("InstanceName").ToString) Then
                    lista.Add(row("ServerName").ToString)
                Else
                    lista.Add(row("ServerName") & "\" & row("InstanceName"))
                End If
            Next
            Me.cmbserver.DataSource = lista
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
