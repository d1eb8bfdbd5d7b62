''' <summary>
''' The message box, INI helpers and date the warehouse reports use unqualified.
''' </summary>
Module modGlobal
    Public Mensaje As New clsMensaje.clsMensaje

    Public Function AppPath() As String
        ' The folder of this library, with no trailing separator; callers add "\Formatos.ini".
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        Return objIniFile.GetString(Seccion, Campo, ValorDeft)
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        objIniFile.WriteString(Seccion, Campo, Valor)
    End Sub

    Function DameFecha() As Date
        Return Date.Today
    End Function
End Module
