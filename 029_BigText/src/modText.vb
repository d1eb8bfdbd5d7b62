''' <summary>
''' Reads and writes single INI values and finds the program's folder. Each INI helper builds a
''' fresh ClsIni, sets its FileName before making its one call, and then drops it, so no state
''' carries over between calls.
''' </summary>
Module modText

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim V As New ClsIni
        V.FileName = Archivo
        Dim Dato As String = V.GetString(Seccion, Campo, ValorDeft)
        V = Nothing
        ObtenerDatosIni = Dato
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim V As New ClsIni
        V.FileName = Archivo
        V.WriteString(Seccion, Campo, Valor)
        V = Nothing
    End Sub

    Public Function AppPath() As String
        ' Location is the file of the assembly that holds this module, which can differ from the
        ' executable that was started.
        Dim X As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' The folder comes back without a trailing separator, e.g. "C:\App\tool.exe" gives "C:\App".
        AppPath = System.IO.Path.GetDirectoryName(X)
    End Function

End Module
