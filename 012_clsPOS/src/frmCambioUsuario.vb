' Checks a login and password against the Usuarios table and, on a match, switches the session by
' writing the user's login, name, access string and avatar index to Sesion.ini in the application
' folder. The caller reads the public Ok flag after the form closes to learn whether the switch
' happened. On load the form shows the avatar of the session already stored in that file, and a
' panel is painted with a horizontal gradient.
Imports System.Data.SqlClient
Public Class frmCambioUsuario
    ''' <summary>
    ''' Ok stays False unless a login succeeds; the close button sets it back to False explicitly.
    ''' </summary>
    Public Ok As Boolean = False

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        'Validaciones
        If Len(txtUsuario.Texto) = 0 Then
            MsgBox("Debes especificiar el Login del Usuario.", MsgBoxStyle.Information)
            txtUsuario.Enfoca()
            Exit Sub
        End If
        If Len(txtPassword.Texto) = 0 Then
            MsgBox("Debes especificar el password de Usuario.", MsgBoxStyle.Information)
            txtPassword.Enfoca()
            Exit Sub
        End If

        Try
            Dim cnn As New clsConexiones.clsConexiones
            Dim Conn As New SqlConnection
            ' If the connection helper reports failure, the sub returns without a message of its
            ' own.
            If Not cnn.Conexion(Conn) Then
                Exit Sub
            End If
            Dim dtDatos As New DataTable
            Dim iAvatar As Integer
            Dim sAcceso As String
            Try
                Dim cmd As New SqlCommand("SELECT Nombre, Accesos, Avatar from Usuarios where LOGIN=@Login AND PASSWORD=@Password", Conn)
                cmd.Parameters.AddWithValue("@Login", txtUsuario.Texto)
                cmd.Parameters.AddWithValue("@Password", txtPassword.Texto)
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(dtDatos)
            Finally
                ' Closing in Finally releases the connection even when Fill throws; the outer
                ' Catch then shows the error text.
                Conn.Close()
            End Try

            ' No row means the login and password pair did not match, so focus goes back to the
            ' password box.
            If dtDatos.Rows.Count = 0 Then
                Mensaje.Mensaje("Usuario o Password Incorrecto.", "", True, False, True)
                txtPassword.Enfoca()
                Exit Sub
            End If

            GlobalUsuario = txtUsuario.Texto
            ' Nombre and Accesos are read by column position (0 and 1) while Avatar is read by
            ' name.
            GlobalNombre = dtDatos(0)(0)
            iAvatar = dtDatos(0)("AVATAR")
            sAcceso = dtDatos(0)(1)
            'Guardar los datos en la sesión
            EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", GlobalUsuario)
            EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "NOMBRE", GlobalNombre)
            EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "ACCESO", sAcceso)
            EscribirDatosIni(AppPath() & "\Sesion.ini", "SESION", "AVATAR", CStr(iAvatar))
            Me.Close()
            Ok = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub frmCambioUsuario_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub frmCambioUsuario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and sent on as Tab, so it moves to the next field.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmCambioUsuario_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim iAvatar As Integer
        ' iAvatar is still 0 here and is passed as the fallback value for the lookup.
        iAvatar = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "AVATAR", iAvatar)
        Try
            ' An index outside the image list throws, and the empty Catch leaves the picture
            ' unchanged.
            picAvatar.Image = imgAvatar.Images(iAvatar)
        Catch ex As Exception
        End Try

    End Sub

    'Dibuja el fondo degradado del panel.
    Private Shared Sub PintarFondo(ByVal e As PaintEventArgs)
        ' Definir el color inicial y el final del gradiente.
        Dim colorInicial As Color = Color.FromArgb(153, 179, 204)
        ' Only this second colour reaches the brush, running from this blue on the left to black
        ' on the right.
        colorInicial = Color.FromArgb(48, 128, 165)
        Dim colorFinal As Color = Color.Black

        ' Dibujar el fondo a partir de los valores anteriores.
        Dim rectForm As Rectangle = e.ClipRectangle
        ' LinearGradientBrush throws for a rectangle with zero width or height, so an empty area
        ' is skipped.
        If rectForm.Width <= 0 OrElse rectForm.Height <= 0 Then Exit Sub
        Using brushForm As New Drawing2D.LinearGradientBrush(rectForm, colorInicial, colorFinal, _
         Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(brushForm, rectForm)
        End Using
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' The panel's whole client rectangle is passed instead of the clip area, so the gradient
        ' always spans the full panel even when only part of it repaints.
        PintarFondo(New PaintEventArgs(e.Graphics, Panel1.ClientRectangle))
    End Sub
End Class
