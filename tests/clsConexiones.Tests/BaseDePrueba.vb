Imports System.Data.SqlClient
Imports System.IO

' Conf.ini and Sesion.ini live beside the assemblies (AppPath), so the tests of this project share them and
' run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A new company database on the stand-in SQL Server (port from STANDIN_SQL_PORT), made the installer's way
''' by running the shipped Esquema.sql into it statement by statement (GO lines left out), and Conf.ini pointing at it.
''' </summary>
Public Class BaseDePrueba
    Public Shared ReadOnly Carpeta As String = Path.GetDirectoryName(GetType(Global.clsConexiones.clsConexiones).Assembly.Location)
    Public ReadOnly Cadena As String

    Public Sub New()
        Dim Puerto As String = Environment.GetEnvironmentVariable("STANDIN_SQL_PORT")
        If String.IsNullOrEmpty(Puerto) Then Throw New InvalidOperationException("STANDIN_SQL_PORT no está definido: inicie stubs/sqlserver")
        Cadena = "SERVER=127.0.0.1," & Puerto & ";database=Prueba" & Guid.NewGuid().ToString("N").Substring(0, 8) & "; User ID=sa; Password=x;"
        Using Cn As New SqlConnection(Cadena)
            Cn.Open()
            Dim Texto As String = File.ReadAllText(Path.Combine(Carpeta, "Esquema.sql"))
            For Each Sentencia As String In Text.RegularExpressions.Regex.Split(Texto, ";\s*\r?\n")
                Dim Limpia As String = String.Join(vbLf, Sentencia.Split({vbLf}, StringSplitOptions.None).Where(Function(l) Not l.TrimStart().StartsWith("--") AndAlso Not l.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase))).Trim()
                If Limpia.Length > 0 Then
                    Using Cmd As New SqlCommand(Limpia, Cn)
                        Cmd.ExecuteNonQuery()
                    End Using
                End If
            Next
        End Using
        EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Cadena)
    End Sub

    Public Shared Sub EscribeIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Clave As String, ByVal Valor As String)
        Dim Ini As New ClsIni
        Ini.FileName = Path.Combine(Carpeta, Archivo)
        Ini.WriteString(Seccion, Clave, Valor)
    End Sub

    ''' <summary>Runs the action, closing every message box it opens; returns how many it opened.</summary>
    Public Shared Function CerrandoMensajes(ByVal Accion As Action) As Integer
        Dim Cerrados As Integer = 0
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           F.Close()
                                           Cerrados += 1
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
        Return Cerrados
    End Function

    Public Function Escalar(ByVal Sql As String) As Object
        Using Cn As New SqlConnection(Cadena)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Class
