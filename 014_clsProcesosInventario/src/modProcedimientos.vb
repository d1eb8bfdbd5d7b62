' Wraps ClsIni for single-value INI reads and writes, with each call using a new ClsIni for the
' given file, and locates the folder the INI files live in.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Transactions
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Reflection

Module modProcedimientos


    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, _
   ByVal Campo As String, ByVal ValorDeft As String) As String
        ' A Boolean default such as DatosINI's False reaches this method as the text False.
        Dim ArchivoIni As New ClsIni
        ArchivoIni.FileName = Archivo
        ObtenerDatosIni = ArchivoIni.GetString(Seccion, Campo, ValorDeft)
        ArchivoIni = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, _
      ByVal Campo As String, ByVal Valor As String)
        Dim ArchivoIni As New ClsIni
        ArchivoIni.FileName = Archivo
        ArchivoIni.WriteString(Seccion, Campo, Valor)
        ArchivoIni = Nothing
    End Sub


    Public Function AppPath() As String
        ' GetExecutingAssembly gives the assembly holding this module, which may not be the
        ' program that loaded it, so the INI files are looked for beside this module's assembly.
        Dim path As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Keeps the assembly's folder with no trailing backslash; dir\lib.dll gives dir.
        Return System.IO.Path.GetDirectoryName(path)
    End Function

End Module
