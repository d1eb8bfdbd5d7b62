Imports System.Data.SqlClient

''' <summary>
''' Permissions of the signed-in user. A user's ACCESOS (table USUARIOS, copied to Sesion.ini
''' [SESION] ACCESO at sign-in) lists the permission numbers it holds (the IDs of MENUS rows),
''' separated by commas.
''' </summary>
Public Class clsAcceso

    ' Whether the user holds permission Id: the signed-in one (Sesion.ini), or the Login given,
    ' read from USUARIOS. When not, and Mensaje is set, the user is told so.
    Public Function Acceso(ByVal Id As Integer, Optional ByVal Mensaje As Boolean = False, Optional ByVal Login As String = "") As Boolean
        Dim Accesos As String
        If Len(Login) = 0 Then
            Dim Ini As New ClsIni
            Ini.FileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "Sesion.ini")
            Accesos = Ini.GetString("SESION", "ACCESO", "")
        Else
            Accesos = AccesosDe(Login)
        End If
        Dim Permitido As Boolean = Array.IndexOf(Accesos.Replace(" ", "").Split(","c), CStr(Id)) >= 0
        If Not Permitido AndAlso Mensaje Then
            MsgBox("No tienes acceso a esta opción.", MsgBoxStyle.Exclamation)
        End If
        Return Permitido
    End Function

    Private Function AccesosDe(ByVal Login As String) As String
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Return ""
        Dim Cmd As New SqlCommand("SELECT ACCESOS FROM USUARIOS WHERE LOGIN=@Login", Cnn)
        Cmd.Parameters.AddWithValue("@Login", Login)
        Dim Accesos As Object = Cmd.ExecuteScalar()
        Cnn.Close()
        Return If(Accesos Is Nothing OrElse IsDBNull(Accesos), "", Accesos.ToString)
    End Function

End Class
