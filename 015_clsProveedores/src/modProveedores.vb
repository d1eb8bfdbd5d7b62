''' <summary>
''' The settings, INI helpers, permissions and message box the supplier forms use unqualified.
''' </summary>
Module modProveedores

    Public Acceso As New clsAccesos.clsAcceso
    Public Mensaje As New clsMensaje.clsMensaje
    ' Payables (Conf.ini) and cloud sync (Cloud.ini) switches, read when the module is first used.
    Public gloAfectarCxP As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTARCXP", False)
    Public gloCLOUDProveedores As Boolean = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARPROV", False)
    Public gloCLOUDCambioProveedor As Boolean = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOPROVEEDOR", False)

    ''' <summary>
    ''' The open supplier catalogue: the card's move bar walks its grid.
    ''' </summary>
    Public ReadOnly Property frmCatProveedores As frmCatalogoProveedores
        Get
            Return Application.OpenForms.OfType(Of frmCatalogoProveedores)().FirstOrDefault()
        End Get
    End Property

    Public Function PeriodoCargado() As Boolean
        ' A restored backup period is open when Conf.ini [DATOS] RESPALDO is true.
        PeriodoCargado = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False)
    End Function

    ''' <summary>
    ''' "#C5D4CA" gives 197, 212, 202: two hex digits per channel after any # is dropped.
    ''' </summary>
    Public Function ConvertToRbg(ByVal HexColor As String) As Color
        HexColor = Replace(HexColor, "#", "")
        ConvertToRbg = Color.FromArgb(Val("&H" & Mid(HexColor, 1, 2)), Val("&H" & Mid(HexColor, 3, 2)), Val("&H" & Mid(HexColor, 5, 2)))
    End Function

    ''' <summary>
    ''' Keeps only A to Z, 0 to 9 and &amp; in their order, so "AB-12 C&amp;" gives "AB12C&amp;".
    ''' </summary>
    Public Function CorrigeRFC(ByVal RFC As Object) As String
        Dim x As Integer
        Dim Cadena As String
        CorrigeRFC = ""
        For x = 1 To Len(RFC)
            Cadena = Mid$(RFC, x, 1)
            If (Cadena >= "A" And Cadena <= "Z") Or (Cadena >= "0" And Cadena <= "9") Or Cadena = "&" Then CorrigeRFC = CorrigeRFC & Cadena
        Next x
    End Function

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
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim INI As New ClsIni
        INI.FileName = Archivo
        INI.WriteString(Seccion, Campo, Valor)
    End Sub

End Module
