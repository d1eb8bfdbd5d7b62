''' <summary>
''' What the product forms use unqualified: the INI helpers, the permission check, the message box,
''' the cost-method flag and the open catalogue. frmCatInventario is set by whoever opens
''' frmCatalogoInventario (the main menu), and the product forms move through its grid.
''' </summary>
Public Module modInventario

    Public frmCatInventario As frmCatalogoInventario
    Public Acceso As New clsAccesos.clsAcceso
    Public Mensaje As New clsMensaje.clsMensaje
    Public gloPromedio As Boolean
    Public GloRegistros As Long

    ''' <summary>
    ''' The folder of this library, with no trailing separator; callers add "\Conf.ini".
    ''' </summary>
    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim INI As New ClsIni
        INI.FileName = Archivo
        ObtenerDatosIni = INI.GetString(Seccion, Campo, ValorDeft)
        INI = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim INI As New ClsIni
        INI.FileName = Archivo
        INI.WriteString(Seccion, Campo, Valor)
        INI = Nothing
    End Sub

    ''' <summary>
    ''' Conf.ini [DATOS] CFDI33: the SAT product and unit keys are captured.
    ''' </summary>
    Public Function CFDI33() As Boolean
        CFDI33 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False)
    End Function

    ''' <summary>
    ''' Conf.ini [DATOS] RESPALDO: a closed period is loaded, so nothing new is captured.
    ''' </summary>
    Public Function PeriodoCargado() As Boolean
        PeriodoCargado = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False)
    End Function

    Public Function DameFecha() As Date
        Return DateTime.Today
    End Function

    ''' <summary>
    ''' Opens the help page with the system's default handler.
    ''' </summary>
    Public Sub AyudaF1(ByVal Ruta As String)
        System.Diagnostics.Process.Start(Ruta)
    End Sub

End Module
