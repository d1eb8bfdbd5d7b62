''' <summary>
''' Globals of the payables part: the permission check, the session and company data read from the
''' INI files beside the program (DatosINI, run by every new clsCxP), and the INI helpers.
''' </summary>
Module modCxP
    Public Mensaje As New clsMensaje.clsMensaje
    Public Acceso As New clsAccesos.clsAcceso
    Public EMPRESA As String
    Public SUCURSAL As String
    Public GlobalUsuario As String

    ''' <summary>
    ''' True while a backup period is loaded (Conf.ini DATOS RESPALDO); new movements are then not
    ''' allowed from the list.
    ''' </summary>
    Public Function PeriodoCargado() As Boolean
        Return ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False)
    End Function

    ''' <summary>
    ''' Today, without the time.
    ''' </summary>
    Public Function DameFecha() As DateTime
        Return DateTime.Today
    End Function

    ''' <summary>
    ''' Folder of this assembly, without a trailing separator.
    ''' </summary>
    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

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

    ''' <summary>
    ''' Loads the user of the session and the company and branch the movements are stamped with.
    ''' </summary>
    Public Sub DatosINI()
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        EMPRESA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        SUCURSAL = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", "")
    End Sub
End Module
