''' <summary>
''' The shared state of the print and mail forms: the message box, the XML folder of the company (RUTAXML), and
''' the address, subject and body of the mail the preview dialog confirms.
''' </summary>
Module Module1
    Public Mensaje As New clsMensaje.clsMensaje
    Public RutaXML As String = ""
    Public EmailClienteG As String = ""
    Public Asunto As String = ""
    Public Body As String = ""

    Public Function AppPath() As String
        ' The folder of this library, with no trailing separator; callers add "\Conf.ini".
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        Return objIniFile.GetString(Seccion, Campo, ValorDeft)
    End Function
End Module
