''' <summary>
''' Handles a change of user. The two fields are checked, then the login and password pair is looked
''' up in the Usuarios table. On a match, the user's name, access and avatar go into shared globals
''' and into the SESION section of Sesion.ini, Ok is set and the form closes. Load reads the avatar
''' back from that file to show its picture, and the panel is painted with a gradient.
''' </summary>
Public Class frmCambioUsuario
    ''' <summary>
    ''' Stays False unless a matching row was found and the session was written, so a caller can
    ''' check it after the form closes.
    ''' </summary>
    Public Ok As Boolean = False

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If Len(txtUsuario.Texto) = 0 Then
            MsgBox("Debes especificiar el Login del Usuario.", vbInformation)
            txtUsuario.Enfoca()
            Exit Sub
        End If

        If Len(txtPassword.Texto) = 0 Then
            MsgBox("Debes especificar el password de Usuario.", vbInformation)
            txtPassword.Enfoca()
            Exit Sub
        End If

        Try

            Dim cnn As New clsConexiones.clsConexiones
            Dim Conexion As New SqlClient.SqlConnection
            ' When the connection helper returns False, the handler leaves without showing any
            ' message.
            If Not cnn.Conexion(Conexion) Then Exit Sub

            Dim rs As New DataTable
            Dim Acceso As String

            Dim cmd As New SqlClient.SqlCommand("SELECT Nombre, Accesos, Avatar from Usuarios where LOGIN=@Login AND PASSWORD=@Password", Conexion)
            cmd.Parameters.AddWithValue("@Login", txtUsuario.Texto)
            cmd.Parameters.AddWithValue("@Password", txtPassword.Texto)
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            Try
                ' Closing in the Finally releases the connection even if Fill throws.
                da.Fill(rs)
            Finally
                Conexion.Close()
            End Try
            ' No rows means no user has that login and password pair, so focus returns to the
            ' password field for another try.
            If rs.Rows.Count = 0 Then
                Mensaje.Mensaje("Usuario o Password Incorrecto.", "", True, False, True)
                txtPassword.Enfoca()

                Exit Sub
            Else
                GlobalUsuario = txtUsuario.Texto
                ' Columns are read by position in the SELECT order: 0 is Nombre, 1 is Accesos and
                ' 2 is Avatar.
                GlobalNombre = rs(0).Item(0)
                Avatar = rs(0).Item(2)

                Acceso = rs(0).Item(1)
                ' These are the same SESION keys that Load later reads AVATAR from.
                EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", GlobalUsuario)
                EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "NOMBRE", GlobalNombre)
                EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "ACCESO", Acceso)
                EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "AVATAR", Avatar)

                Me.Ok = True
                Me.Close()

            End If
        Catch ex As Exception
            ' Any failure in the query or the ini writes ends up here, and Ok remains False.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmCambioUsuario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    End Sub

    Private Sub frmCambioUsuario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' ChrW(13) is Enter; it is swallowed and replaced by a Tab, so Enter moves focus to the
        ' next control.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmCambioUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Avatar As Integer
        Avatar = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "AVATAR", Avatar)
        ' The stored AVATAR value indexes imgAvatar, so it must fall within that list's range.
        picAvatar.Image = imgAvatar.Images.Item(Avatar)

    End Sub

    Private Shared Sub PintarFondo(ByVal e As PaintEventArgs)
        Dim InitialColor As Color = Color.FromArgb(153, 179, 204)
        Dim InitialColor2 As Color = Color.FromArgb(48, 128, 165)
        Dim FinalColor As Color = Color.Black
        Dim FormRectangle As Rectangle = e.ClipRectangle
        ' Skipping an empty area matters because LinearGradientBrush throws on a zero width or
        ' height.
        If FormRectangle.Width <= 0 OrElse FormRectangle.Height <= 0 Then Exit Sub
        Using GradientFill As New Drawing2D.LinearGradientBrush(FormRectangle, InitialColor2, FinalColor, Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(GradientFill, FormRectangle)
        End Using
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Passing the whole client rectangle instead of e.ClipRectangle spreads one gradient over
        ' the full panel, even when only part of it is being repainted.
        PintarFondo(New PaintEventArgs(e.Graphics, Panel1.ClientRectangle))
    End Sub

End Class
