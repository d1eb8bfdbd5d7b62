''' <summary>
''' Shared helpers that locate the folder of the running assembly, read and write INI values through
''' a new ClsIni on each call, and load the register and user into the public globals. INI paths are
''' built by appending a file name such as Conf.ini to AppPath.
''' </summary>
Module modGlobal

    Public GlobalUsuario As String
    Public GlobalCaja As String

    Public Function AppPath() As String
        Dim Path As String
        Path = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' This drops the last separator and the file name, e.g. C:\Pos\app.dll becomes C:\Pos.
        Return System.IO.Path.GetDirectoryName(Path)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, _
                                    ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim MyIni As New ClsIni
        MyIni.FileName = Archivo
        ObtenerDatosIni = MyIni.GetString(Seccion, Campo, ValorDeft)
        MyIni = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, _
                                ByVal Campo As String, ByVal Valor As String)
        Dim MyIni As New ClsIni
        MyIni.FileName = Archivo
        MyIni.WriteString(Seccion, Campo, Valor)
        MyIni = Nothing
    End Sub
    Public Sub DatosINI()
        ' CAJA falls back to 1 and USUARIO to ADMIN when the files or keys lack them.
        GlobalCaja = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", 1)
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "ADMIN")

    End Sub
End Module
