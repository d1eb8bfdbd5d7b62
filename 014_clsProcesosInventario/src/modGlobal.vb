' Holds settings shared across the process as module globals, and DatosINI fills them from
' Conf.ini and Sesion.ini in the folder AppPath returns. DatosINI must run before the flags or
' Usuario are read, since until then they keep their defaults of False and Nothing.
Imports Microsoft.VisualBasic 
Imports System.Data.Sql
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Transactions
Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports clsTermica80.Termica80
Imports System.Drawing.Text

Module modGlobal
    Public gs As frmGridSelectivo 

    Public gloPromedio As Boolean

    Public Usuario As String
    Public Mensaje As New clsMensaje.clsMensaje
    Public PermitirNegativos As Boolean
    Public CLOUDExist As Boolean

    ''' <summary>
    ''' Rebuilds today's date from its day, month and year, so the result is midnight of the current
    ''' day.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim FECHA_ As Date
        FECHA_ = Date.Today
        Dim D, M, a As String
        D = FECHA_.Day.ToString
        M = FECHA_.Month.ToString
        a = FECHA_.Year.ToString
        a = a.Substring(2, 2)
        If D.Length = 1 Then
            D = "0" & D
        End If
        If M.Length = 1 Then
            M = "0" & M
        End If
        ' The Date is built from the day, the month and the full year, so the culture's date order
        ' plays no part.
        DameFecha = New Date(FECHA_.Year, CInt(M), CInt(D))
    End Function
    Public Sub DatosINI()
        ' Each INI text is converted to Boolean on assignment, so a key must hold convertible text
        ' such as True.
        PermitirNegativos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", False)
        CLOUDExist = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCRONIZARINVE", False)
        gloPromedio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", False)
        Usuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
    End Sub
End Module
