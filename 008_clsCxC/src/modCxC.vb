' Holds shared state and helpers for the module: message and access objects, values loaded from
' INI files, the assembly folder, colour parsing and today's date. Each INI helper uses a new
' ClsIni, so nothing is cached between calls. DatosINI fills the globals from Sesion.ini, Conf.ini
' and Cloud.ini in that folder.
Imports System.Drawing
Imports System.Math
Imports Microsoft.Office.Interop

Module modCxC
    Public Mensaje As New clsMensaje.clsMensaje
    Public Acceso As New clsAccesos.clsAcceso
    Public EMPRESA As String
    Public SUCURSAL As String
    Public gloCLOUDCxC As Boolean
    Public gloCLOUDRegistroCxC As Boolean
    Public RutaXML As String
    Public gloCFDI As Boolean
    Public GlobalUsuario As String
    Public GlobalCaja As String
    Public strRespaldo As String


    Public Function PeriodoCargado() As Boolean
        ' The default False is passed as the text "False", and the returned string is implicitly
        ' converted to Boolean.
        Return ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False)
    End Function

    Public Function ConvertToRbg(ByVal HexColor As String) As System.Drawing.Color
        Dim ColorR As String
        Dim ColorG As String
        Dim ColorB As String

        HexColor = Replace(HexColor, "#", "")

        ' For "#FF8000", "FF" becomes Val("&HFF") = 255, then "80" becomes 128 and "00" becomes 0.
        ' The values are held as strings and converted back to integers for FromArgb.
        ColorR = Val("&H" & Mid(HexColor, 1, 2))
        ColorG = Val("&H" & Mid(HexColor, 3, 2))
        ColorB = Val("&H" & Mid(HexColor, 5, 2))
        Return Color.FromArgb(ColorR, ColorG, ColorB)
    End Function

#Region "Funciones/Sub"
    ''' <summary>
    ''' Returns today, built from its day, month and full year, so the current culture's date
    ''' order plays no part.
    ''' </summary>
    Public Function DameFecha() As DateTime


        Dim fecha As DateTime = DateTime.Today
        Dim dia As String = fecha.Day.ToString()
        Dim mes As String = fecha.Month.ToString()
        Dim anio As String = fecha.Year.ToString()
        Dim acorto As String = anio.Substring(2, 2)


        If dia.Length = 1 Then

            dia = "0" & dia

        End If
        If mes.Length = 1 Then

            mes = "0" & mes

        End If

        Return New DateTime(fecha.Year, CInt(mes), CInt(dia))
    End Function

    Public Function AppPath() As String
        Dim Pth As String ' creamos la variable
        ' Location of the assembly that holds this module, so the INI files are looked for beside
        ' it.
        Pth = System.Reflection.Assembly.GetExecutingAssembly().Location
        Return System.IO.Path.GetDirectoryName(Pth)
    End Function
#End Region

#Region "Archivos INI"
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim ini As New ClsIni
        ini.FileName = Archivo
        Dim valor As String = ini.GetString(Seccion, Campo, ValorDeft)
        ini = Nothing
        Return valor
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ini.WriteString(Seccion, Campo, Valor)
        ini = Nothing
    End Sub

    Public Sub DatosINI()
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        ' The numeric default 1 is passed as the text "1".
        GlobalCaja = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", 1)
        strRespaldo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "STRRESPALDO", "")

        ' The stored text must convert to Boolean, such as "True" or "False".
        gloCFDI = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI", False)

        EMPRESA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        SUCURSAL = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", "")

        ' Both cloud flags come from Cloud.ini and default to False when the key is absent.
        gloCLOUDCxC = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXC", False)
        gloCLOUDRegistroCxC = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "REGISTROCXC", False)
    End Sub
#End Region

    ''' <summary>
    ''' Module-wide form reference; it is Nothing until some code assigns it.
    ''' </summary>
    Public fListadoCxC As frmListadoCxC

End Module
