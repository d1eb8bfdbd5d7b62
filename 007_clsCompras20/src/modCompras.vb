''' <summary>
''' The helpers and settings the purchase 2.0 screens call by name (modCompras.X or X alone). The settings
''' load from the INI files the first time any of them is read.
''' </summary>
Module modCompras
    Public Structure sCosto
        Dim Costo As Double
        Dim IVA As Double
        Dim IEPS As Double
        Dim Descuento As Double
    End Structure

    Public GlobalUsuario As String
    Public gloAfectarCxP As Boolean
    Public gloREFERENCIACxP As Boolean
    Public Acceso As New clsAccesos.clsAcceso
    Private Caja As New clsMensaje.clsMensaje

    ''' <summary>The message box, for the screens that call Mensaje.Mensaje(...).</summary>
    Public Function Mensaje() As clsMensaje.clsMensaje
        Return Caja
    End Function

    ''' <summary>For the screens that call Mensaje(...) alone (the purchase order).</summary>
    Public Function Mensaje(ByVal Texto As String, Optional ByVal Texto2 As String = "", Optional ByVal FocoSi As Boolean = False, Optional ByVal SiNo As Boolean = False, Optional ByVal Enter As Boolean = True) As Boolean
        Return Caja.Mensaje(Texto, Texto2, FocoSi, SiNo, Enter)
    End Function

    Sub New()
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        gloAfectarCxP = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTARCXP", False))
        gloREFERENCIACxP = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REFERENCIACXP", False))
    End Sub

    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim ini As New ClsIni
        ini.FileName = Archivo
        Return ini.GetString(Seccion, Campo, ValorDeft)
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ini.WriteString(Seccion, Campo, Valor)
    End Sub

    Public Function DameFecha() As Date
        Return DateTime.Today
    End Function

    Public Function IncrementaFecha(ByVal Fecha As Date, ByVal Incremento As Double) As Date
        Return Fecha.AddDays(Incremento)
    End Function

    Public Function ConvertToRbg(ByVal HexColor As String) As Color
        HexColor = Replace(HexColor, "#", "")
        Return System.Drawing.Color.FromArgb(Val("&H" & Mid(HexColor, 1, 2)), Val("&H" & Mid(HexColor, 3, 2)), Val("&H" & Mid(HexColor, 5, 2)))
    End Function

    ''' <summary>
    ''' The twin of 013's modProcesosAlmacen.DameCostito (a Friend module there). Percentages come as whole
    ''' numbers: Costo 100, PDescto 10, PIEPS 8, PIVA 16 give Descuento 10, IEPS 7.2, IVA 15.552.
    ''' </summary>
    Public Function DameCostito(ByVal Costo As Double, ByVal PIVA As Double, ByVal PIEPS As Double, ByVal PDescto As Double, ByVal IVAIncluido As Boolean) As sCosto
        Dim Costito As sCosto
        Costito.Descuento = Costo * (PDescto / 100)
        Costito.Costo = Costo
        Costito.IEPS = (Costo - Costito.Descuento) * (PIEPS / 100)
        Costito.IVA = (Costito.Costo - Costito.Descuento + Costito.IEPS) * (PIVA / 100)
        Return Costito
    End Function
End Module
