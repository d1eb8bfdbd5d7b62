''' <summary>
''' The settings and the message box clsMinv uses unqualified. DatosINI (called by New) reads
''' Conf.ini [DATOS] PROMEDIO (cost by average) and PERMITIR_NEGATIVOS (exits below stock).
''' </summary>
Module modGlobal
    Public gloPromedio As Boolean
    Public varPermitirNegativos As Boolean
    Public Mensaje As New clsMensaje.clsMensaje

    Public Function AppPath() As String
        ' The folder of this library, with no trailing separator; callers add "\Conf.ini".
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        Return objIniFile.GetString(Seccion, Campo, ValorDeft)
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        objIniFile.WriteString(Seccion, Campo, Valor)
    End Sub

    Public Sub DatosINI()
        gloPromedio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", False)
        varPermitirNegativos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", False)
    End Sub
End Module
