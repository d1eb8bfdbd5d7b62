' Shared helpers that find the folder of the running assembly and read or write single INI values;
' each INI call makes its own ClsIni, sets FileName first, then does one read or write.
Imports System.Reflection

Module modGlobal

    Public Function AppPath() As String
        Dim ruta_exe As String
        With System.Reflection.Assembly.GetExecutingAssembly.Location
            ' The assembly's folder with no trailing separator, so callers add "\".
            ruta_exe = System.IO.Path.GetDirectoryName(.ToString)
        End With
        Return ruta_exe

    End Function

    Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim objIniFile As New ClsIni
        Dim strValor As String
        ' FileName is set before GetString so that the read targets this file.
        objIniFile.FileName = Archivo
        strValor = objIniFile.GetString(Seccion, Campo, ValorDeft)
        objIniFile = Nothing
        Return strValor
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        ' Writes one value and keeps no object between calls.
        objIniFile.WriteString(Seccion, Campo, Valor)
        objIniFile = Nothing
    End Sub

End Module
