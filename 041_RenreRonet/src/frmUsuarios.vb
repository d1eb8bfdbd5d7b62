''' <summary>
''' Shows the users in the USUARIOS table as a ListView of login and name, with toolbar actions to
''' add, view or delete a user. Load and each completed deletion call Refresca, which clears and
''' refills the list over a new connection. Ver and Eliminar act only on the first selected item,
''' whose text is the login. Eliminar refuses the login equal to GlobalUsuario and asks for
''' confirmation before deleting.
''' </summary>
Public Class frmUsuarios
    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim Accesos As frmAccesos
        ' The clicked button's Tag string picks the action, and a tag matching none of the three
        ' cases does nothing.
        Select Case e.Button.Tag
            Case "NUEVO"
                Accesos = New frmAccesos()
                Accesos.Show()
                ' Show opens a non-modal window, so the frmAccesos form stays open after this
                ' local reference is cleared.
                Accesos = Nothing
            Case "VER"
                Ver()
            Case "ELIMINAR"
                Eliminar()
        End Select
    End Sub

    Private Sub frmUsuarios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Refresca()
    End Sub

    Private Sub Refresca()
        ListView1.Items.Clear()

        Dim MConexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        ' If the connection fails, the method returns with the list already cleared and left
        ' empty.
        If Not MConexion.Conexion(Cnn) Then : Exit Sub : End If

        Dim dt As New DataTable
        dt = MConexion.LeerSQL("SELECT LOGIN, NOMBRE FROM USUARIOS ORDER BY LOGIN", Cnn)
        Cnn.Close()
        ListView1.Columns.Item(0).Width = 100
        ListView1.Columns.Item(1).Width = 500

        Dim reg As DataRow
        Dim lstItem As New ListViewItem
        For Each reg In dt.Rows
            lstItem = New ListViewItem
            ' The item's text is the login, which Ver and Eliminar later read back to identify the
            ' user.
            lstItem = ListView1.Items.Add(reg("LOGIN"))
            lstItem.ImageIndex = 0
            lstItem.SubItems.Add(reg("NOMBRE"))
        Next
    End Sub

    Private Sub Ver()
        If ListView1.SelectedItems.Count = 0 Then : Exit Sub : End If
        Dim Login As String = ListView1.SelectedItems.Item(0).Text

        Dim frmA As New frmAccesos
        frmA.Editar = True
        frmA.Login = Login
        frmA.Show()
    End Sub

    Private Sub Eliminar()
        If ListView1.SelectedItems.Count = 0 Then : Exit Sub : End If
        Dim Login As String = ListView1.SelectedItems.Item(0).Text
        If Login = GlobalUsuario Then
            MsgBox("No puedes eliminar tu propia cuenta.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' DefaultButton2 makes No the default button, so pressing Enter cancels the deletion.
        If MsgBox("¿Deseas eliminar el usuario " + Login + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then : Exit Sub : End If

        Dim MConexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Not MConexion.Conexion(Cnn) Then : Exit Sub : End If

        ' Doubling single quotes keeps a login inside the SQL literal, so O'Neil becomes
        ' 'O''Neil'.
        MConexion.EjecutaSQL("Delete from Usuarios where Login='" + Login.Replace("'", "''") + "'", Cnn)
        Cnn.Close()

        MsgBox("Usuario eliminado con éxito.", MsgBoxStyle.Information)
        ' Reloading the list removes the deleted login from the display.
        Refresca()

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
