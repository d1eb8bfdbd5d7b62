''' <summary>
''' The INI helpers and message box the purchase reports use unqualified.
''' </summary>
Module modGlobal

    Public Function Mensaje(ByVal Texto As String, Optional ByVal Texto2 As String = "", Optional ByVal FocoSi As Boolean = False, Optional ByVal SiNo As Boolean = False, Optional ByVal Enter As Boolean = True) As Boolean
        Return Module1.Mensaje.Mensaje(Texto, Texto2, FocoSi, SiNo, Enter)
    End Function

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
End Module
