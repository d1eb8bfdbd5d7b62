' Holds settings shared across the program and loads them from INI files in the assembly's folder.
' DatosINI must run before EMPRESA, SUCURSAL or the gloCLOUD flags are read; until then the
' strings are Nothing and the flags are False. Each INI helper builds a new ClsIni per call,
' points it at the given file, and reads or writes one key.
Option Explicit On

Imports Microsoft
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports clsConexiones

Module modSincronizar

    Public EMPRESA As String
    Public SUCURSAL As String
    Public RFC As String
    Public strRespaldo As String
    Public gloCLOUDExist As Boolean
    Public gloCLOUDCxC As Boolean
    Public gloCLOUDCxP As Boolean
    Public gloCLOUDClientes As Boolean
    Public gloCLOUDProveedores As Boolean

    Public Alerta As clsMensaje

    REM ruta de la aplicacion

    Public Function AppPath() As String
        Dim vsFile As String
        ' Location is that of the assembly running this code, so when it is loaded as a library
        ' the folder is the library's, not the host program's.
        vsFile = System.Reflection.Assembly.GetExecutingAssembly().Location

        ' Keeps the folder, so "C:\Apps\Sync.exe" gives "C:\Apps" with no trailing separator.
        ' Callers add "\Cloud.ini" themselves.
        AppPath = System.IO.Path.GetDirectoryName(vsFile)

    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim Ini As New ClsIni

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

    Public Sub DatosINI()
        ' CBool accepts text such as "True", "False", "1" or "0". Any other value throws
        ' InvalidCastException, leaving the flags read before it already set.
        gloCLOUDCxC = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXC", CStr(False)))
        gloCLOUDCxP = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXP", CStr(False)))
        gloCLOUDExist = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARINVE", CStr(False)))
        gloCLOUDClientes = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCLIE", CStr(False)))
        gloCLOUDProveedores = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARPROV", CStr(False)))

        ' These two come from Conf.ini, not Cloud.ini, and default to an empty string.
        EMPRESA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        SUCURSAL = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", "")
    End Sub

End Module
