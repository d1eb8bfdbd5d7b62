' Load and Aceptar share only the Editar and Login fields. Each list item's text begins with a
' permission id followed by a space, and both handlers recover the id as the text before the first
' space.
Imports System.Data.SqlClient
''' <summary>
''' A user (table USUARIOS) and the permission numbers it holds (ACCESOS, read by clsAccesos at
''' every menu entry and button). New when Editar is False; with Editar, the one whose LOGIN is
''' Login, whose login stays as it is. The list offers the permissions the signed-in user holds,
''' named by their MENUS rows where one exists.
''' </summary>
Public Class frmAccesos
    ''' <summary>
    ''' Set Editar and Login before the form loads; Load reads them only once.
    ''' </summary>
    Public Editar As Boolean
    Public Login As String

    Private Sub frmAccesos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexion.Conexion(Cnn) Then Exit Sub
        Dim Nombres As DataTable = Conexion.LeerSQL("SELECT ID, COLUMN1 FROM MENUS WHERE ID<>0", Cnn)
        Dim Tengo As String = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "ACCESO", "")
        ' Spaces are removed and the text is split on commas, so "3, 7,,12" gives "3", "7", "" and
        ' "12". The empty piece is skipped.
        For Each Id As String In Tengo.Replace(" ", "").Split(","c)
            If Id = "" Then Continue For
            ' If a MENUS row with ID 7 exists, the item reads "7 " followed by its COLUMN1 text;
            ' otherwise it reads just "7".
            Dim Fila() As DataRow = Nombres.Select("ID=" & CInt(Id))
            lstAccesos.Items.Add(Id & If(Fila.Length > 0, " " & Fila(0)("COLUMN1").ToString, ""))
        Next
        If Editar Then
            Dim Cmd As New SqlCommand("SELECT * FROM USUARIOS WHERE LOGIN=@Login", Cnn)
            Cmd.Parameters.AddWithValue("@Login", Login)
            Dim dt As New DataTable
            dt.Load(Cmd.ExecuteReader())
            If dt.Rows.Count > 0 Then
                txtLogin.Text = Login
                txtLogin.Enabled = False
                txtNombre.Text = dt.Rows(0)("NOMBRE").ToString
                txtPassword.Text = dt.Rows(0)("PASSWORD").ToString
                ' The stored ids are parsed the same way and matched exactly. An id the signed-in
                ' user does not hold has no item in the list, so Aceptar does not write it back.
                Dim Suyos() As String = dt.Rows(0)("ACCESOS").ToString.Replace(" ", "").Split(","c)
                For i As Integer = 0 To lstAccesos.Items.Count - 1
                    lstAccesos.SetItemChecked(i, Array.IndexOf(Suyos, lstAccesos.Items(i).ToString.Split(" "c)(0)) >= 0)
                Next
            End If
        End If
        Cnn.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Trim(txtLogin.Text) = "" Or txtPassword.Text = "" Then
            MsgBox("Escribe el login y el password del usuario.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Accesos As New List(Of String)
        For Each Item As Object In lstAccesos.CheckedItems
            Accesos.Add(Item.ToString.Split(" "c)(0))
        Next
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexion.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("", Cnn)
        ' @Login stays attached to the command when CommandText changes, so it serves both the
        ' duplicate check and the insert or update.
        Cmd.Parameters.AddWithValue("@Login", Trim(txtLogin.Text))
        If Not Editar Then
            Cmd.CommandText = "SELECT COUNT(*) FROM USUARIOS WHERE LOGIN=@Login"
            ' Only new users are checked for duplicates. When editing, the login box is disabled,
            ' so the WHERE clause matches the original row.
            If CInt(Cmd.ExecuteScalar()) > 0 Then
                Cnn.Close()
                MsgBox("El usuario " & Trim(txtLogin.Text) & " ya existe.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Cmd.CommandText = "INSERT INTO USUARIOS (LOGIN, NOMBRE, ACCESOS, PASSWORD, AVATAR) VALUES (@Login, @Nombre, @Accesos, @Password, 0)"
        Else
            Cmd.CommandText = "UPDATE USUARIOS SET NOMBRE=@Nombre, ACCESOS=@Accesos, PASSWORD=@Password WHERE LOGIN=@Login"
        End If
        Cmd.Parameters.AddWithValue("@Nombre", Trim(txtNombre.Text))
        ' Ids are joined without spaces, for example "3,7,12"; if nothing is checked, an empty
        ' string is stored.
        Cmd.Parameters.AddWithValue("@Accesos", String.Join(",", Accesos))
        Cmd.Parameters.AddWithValue("@Password", txtPassword.Text)
        Cmd.ExecuteNonQuery()
        Cnn.Close()
        MsgBox("Usuario registrado con éxito.", MsgBoxStyle.Information)
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
