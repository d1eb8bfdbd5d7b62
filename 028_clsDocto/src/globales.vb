''' <summary>
''' The settings helpers clsDocto calls as globales.AppPath and globales.ObtenerDatosIni.
''' </summary>
Module globales

    Public Function AppPath() As String
        ' The folder of this library, with no trailing separator; callers add "\Conf.ini".
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        Return objIniFile.GetString(Seccion, Campo, ValorDeft)
    End Function

End Module
