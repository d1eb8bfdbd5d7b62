''' <summary>
''' Reads or writes one INI setting per call through a new ClsIni pointed at the given file, and
''' gives the folder of the running library for building file paths.
''' </summary>
Module modProcedimientos


    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim Ini As New ClsIni
        ' Each call builds its own ClsIni, so nothing is kept between calls.
        Ini.FileName = Archivo
        ObtenerDatosIni = Ini.GetString(Seccion, Campo, ValorDeft)
        Ini = Nothing
    End Function
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim Ini As New ClsIni
        Ini.FileName = Archivo
        Ini.WriteString(Seccion, Campo, Valor)
        Ini = Nothing
    End Sub
    Public Function AppPath() As String
        ' GetExecutingAssembly gives this library's assembly, not the host program's executable.
        Dim Ruta As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' The folder of the library, e.g. "folder\lib.dll" gives "folder", with no trailing
        ' separator; callers add "\" themselves.
        Return System.IO.Path.GetDirectoryName(Ruta)
    End Function
End Module
