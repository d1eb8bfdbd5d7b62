Module modProcesosAlmacen
    ''' <summary>
    ''' All fields hold amounts, not percentages.
    ''' </summary>
    Public Structure sCosto
        Dim Costo As Double
        Dim IVA As Double
        Dim IEPS As Double
        Dim Descuento As Double
    End Structure

    Public PermitirNegativos As Boolean
    Public CLOUDExist As Boolean
    Public Usuario As String
    Public RutaXML As String
    Public Mensaje As New clsMensaje.clsMensaje
    Public Acceso As New clsAccesos.clsAcceso

    'Variables para controlar acciones en frmListaDocs_Almacen
    Public varEditar As Boolean
    Public varCancelar As Boolean
    Public varDocumento As String
    Public varFolio As Long

    Public gloPromedio As Boolean

    Function PeriodoCargado() As Boolean
        ' The default False arrives as the text "False" and is converted to Boolean; text other
        ' than True, False or a number throws InvalidCastException.
        PeriodoCargado = ObtenerDatosIni(AppPath() + "\Cond.ini", "DATOS", "RESPALDO", False)
    End Function

    'Doble Clic para poder Editar
    Public frmlstAlmacen As frmListadoAlmacen
    Public FormaESAlmacen As frmDoctoNeutro
    Public FormaESAlmacen20 As frmESAlmacen20
    Public FormaESVidrios As frmESVidrios
    Public f As frmSeleccionDocumento

    Function AppPath() As String
        Dim AppPth As String
        AppPth = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' Keeps the folder of the library, e.g. C:\App\x.dll becomes C:\App, so callers
        ' add the "\" themselves.
        AppPth = System.IO.Path.GetDirectoryName(AppPth)
        Return AppPth
    End Function
    Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        ObtenerDatosIni = objIniFile.GetString(Seccion, Campo, ValorDeft)

        objIniFile = Nothing
    End Function
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim objIniFile As New ClsIni
        objIniFile.FileName = Archivo
        objIniFile.WriteString(Seccion, Campo, Valor)

        objIniFile = Nothing
    End Sub
    ''' <summary>
    ''' Returns today, built from its day, month and full year, so the current culture's date
    ''' order plays no part.
    ''' </summary>
    Function DameFecha() As Date
        'Metodo para grabar en DataTime
        '1) Condicional para Buscar Fecha
        Dim f As Date = Date.Today
        Dim fDia As String = f.Day.ToString
        Dim fMes As String = f.Month.ToString
        Dim fA As String = f.Year.ToString
        fA = fA.Substring(2, 2)
        If fDia.Length = 1 Then fDia = "0" & fDia
        If fMes.Length = 1 Then fMes = "0" & fMes


        Return New Date(f.Year, CInt(fMes), CInt(fDia))
    End Function
    Sub DatosINI()
        Usuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        'Permitir registros negativos
        PermitirNegativos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", False)
        CLOUDExist = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINCRONIZARINVE", False)
        ' A missing key leaves the text "False" here.
        RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAXML", False)
        gloPromedio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", False)
    End Sub
    ''' <summary>
    ''' Percentages come as whole numbers. With Costo 100, PDescto 10, PIEPS 8 and PIVA 16:
    ''' Descuento 10, IEPS 90 × 0.08 = 7.2, IVA (100 - 10 + 7.2) × 0.16 = 15.552.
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
