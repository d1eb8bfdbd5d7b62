' Thin wrappers over ClsIni that read or write one key with a new instance for each call, plus the
' folder where the INI files are looked up.
Option Strict Off
Imports System.Reflection.Assembly

Module modProcedimientos
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim miInI As New ClsIni
        miInI.FileName = Archivo
        ObtenerDatosIni = miInI.GetString(Seccion, Campo, ValorDeft)
        miInI = Nothing
    End Function
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim miInI As New ClsIni
        miInI.FileName = Archivo
        miInI.WriteString(Seccion, Campo, Valor)
        miInI = Nothing
    End Sub
    Public Function AppPath() As String
        ' This is the folder of the assembly holding this module, which may differ from the host
        ' program's folder.
        Return System.IO.Path.GetDirectoryName(GetExecutingAssembly.Location)
    End Function
End Module
