''' <summary>
''' Shared state and helpers: form references, message and access objects, and flags. Settings live
''' in INI files beside the executing assembly, read or written one value per call through ClsIni,
''' with string results converted implicitly where a Boolean is wanted. DatosINI must run before the
''' three glo flags reflect Cloud.ini and Conf.ini, otherwise they stay False. VistaDefaultRejilla
''' walks VISTA1, VISTA2 and so on in a Vistas.ini section until a key is empty, returning the first
''' whose DEFAULTn is true, or an empty string. ConvertToRbg turns "#FF8000" into 255, 128, 0;
''' CorrigeRFC keeps only A–Z, 0–9 and &amp;.
''' </summary>
Module modClientes

    Public frmCatClientes As frmCatalogoClientes
    Public frmAyuda As frmAyudaClientes

    Public Acceso As New clsAccesos.clsAcceso
    Public Mensaje As New clsMensaje.clsMensaje
    Public gloCLOUDClientes As Boolean
    Public gloCLOUDCambioCliente As Boolean
    Public gloAfectarCxC As Boolean


    Public Function PeriodoCargado() As Boolean
        PeriodoCargado = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False)
    End Function

    Public Function ConvertToRbg(ByVal HexColor As String) As Color
        Dim R As String
        Dim G As String
        Dim B As String
        HexColor = Replace(HexColor, "#", "")
        R = Val("&H" & Mid(HexColor, 1, 2))
        G = Val("&H" & Mid(HexColor, 3, 2))
        B = Val("&H" & Mid(HexColor, 5, 2))
        ConvertToRbg = Color.FromArgb(R, G, B)
    End Function

    Public Function AppPath() As String
        Dim s As String
        s = System.Reflection.Assembly.GetExecutingAssembly.Location
        AppPath = System.IO.Path.GetDirectoryName(s)
    End Function

    Public Function VistaDefaultRejilla(ByVal Seccion As String) As String
        Dim Vista As String
        Dim X As Integer
        Dim Default_Renamed As Boolean
        Dim Cadena As String
        VistaDefaultRejilla = ""

        X = 1
        Cadena = ObtenerDatosIni(AppPath() & "\Vistas.ini", Seccion, "VISTA" & X, "")
        Do While Len(Cadena) > 0
            Cadena = ObtenerDatosIni(AppPath() & "\Vistas.ini", Seccion, "VISTA" & X, "")
            Default_Renamed = ObtenerDatosIni(AppPath() & "\Vistas.ini", Seccion, "DEFAULT" & X, False)
            If Len(Cadena) = 0 Then Exit Do
            If Default_Renamed Then VistaDefaultRejilla = Cadena : Exit Do
            X = X + 1
        Loop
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

    Public Function DameFecha() As Date
        Dim s As Date

        s = Date.Today
        Dim Dia, Mes, Anio As String

        Dia = s.Day.ToString
        Mes = s.Month.ToString
        Anio = s.Year.ToString

        Anio = Anio.Substring(2, 2)

        If Dia.Length = 1 Then
            Dia = "0" & Dia
        End If

        If Mes.Length = 1 Then
            Mes = "0" & Mes
        End If

        ' The Date is built from the day, the month and the full year, so the culture's date order
        ' plays no part.
        DameFecha = New Date(s.Year, CInt(Mes), CInt(Dia))
    End Function


    Public Function CorrigeRFC(ByVal RFC As Object) As String
        Dim x As Integer
        Dim Cadena As String
        Dim I As Integer
        CorrigeRFC = ""
        For x = 1 To Len(RFC)
            Cadena = Mid$(RFC, x, 1)
            For I = Asc("A") To Asc("Z")
                If Cadena = Trim$(Chr(I)) Then CorrigeRFC = CorrigeRFC & Mid(RFC, x, 1)
            Next I
            For I = Asc("0") To Asc("9")
                If Cadena = Trim$(Chr(I)) Then CorrigeRFC = CorrigeRFC & Mid(RFC, x, 1)
            Next I
            If Cadena = "&" Then CorrigeRFC = CorrigeRFC & Mid(RFC, x, 1)
        Next x
    End Function

    Public Sub AyudaF1(ByVal Ruta As String)
        Dim sRutaOriginal As String

        sRutaOriginal = System.IO.Directory.GetCurrentDirectory().ToString
        System.Diagnostics.Process.Start(Ruta)

    End Sub

    Public Sub DatosINI()
        gloCLOUDClientes = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCLIE", False)
        gloCLOUDCambioCliente = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOCLIENTE", False)
        gloAfectarCxC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTARCXC", False)
    End Sub

    Public GloRegistros As Long

End Module
