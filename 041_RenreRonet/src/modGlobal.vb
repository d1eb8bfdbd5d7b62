Module modGlobal
    Public MenuP As New frmMenuPrincipal
    Public Acceso As New clsAccesos.clsAcceso
    Public Mensaje As New clsMensaje.clsMensaje

    Public RFC As String
    Public EMPRESA As String
    Public SUCURSAL As String
    Public GlobalUsuario As String
    Public GlobalNombre As String
    Public Avatar As Integer
    Public GlobalPruebasCFDI As Boolean
    Public GloRegistros As Integer

    '-------------------------VARIABLES GLOBALES (PARAMETROS)-------------------------
    Public gloAfectarInventario As Boolean
    Public gloAfectarCxC As Boolean
    Public gloAfectarCxP As Boolean
    Public gloPermitirNegativos As Boolean
    Public gloCadaVenta As Boolean
    Public gloPromedio As Boolean
    Public gloCostoPromedio As Boolean
    Public gloCFD As Boolean
    Public gloCFDI As Boolean

    '-------------------------SINCRONIZACION (CLOUD)-------------------------
    Public gloCLOUDClientes As Boolean
    Public gloCLOUDCambioClientes As Boolean
    Public gloCLOUDProveedores As Boolean
    Public gloCLOUDCambioProveedores As Boolean
    Public gloCLOUDInventario As Boolean
    Public gloCLOUDCambioInventario As Boolean
    Public gloCLOUDExist As Boolean
    Public gloCLOUDCambioExist As Boolean
    Public gloCLOUDCxC As Boolean
    Public gloCLOUDRegistroCXC As Boolean
    Public gloCLOUDCxP As Boolean
    Public gloCLOUDRegistroCxP As Boolean
    Public gloCLOUDCortes As Boolean
    Public gloCLOUDMomentoCortes As Boolean

    '-------------------------INICIO DEL PROGRAMA-------------------------
    <STAThread()> _
    Public Sub Main()
        Application.EnableVisualStyles()

        Dim Empresas As New frmSelecciondeEmpresa
        Empresas.ShowDialog()

        Dim Usuario As New frmCambioUsuario
        Usuario.ShowDialog()
        If Not Usuario.Ok Then Exit Sub

        Application.Run(MenuP)
    End Sub

    '-------------------------RUTA DE LA APLICACION--------------------
    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    '--------------------------------OBTENER DATOS DEL ARCHIVO INI-----------------------------------------------------
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, Optional ByVal ValorDeft As String = "") As String
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ObtenerDatosIni = ini.GetString(Seccion, Campo, ValorDeft)
        ini = Nothing
    End Function

    '----------------------------------ESCRIBIR DATOS EN ARCHIVO INI----------------------------------------------------------
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ini.WriteString(Seccion, Campo, Valor)
        ini = Nothing
    End Sub

    '--------------------------------FUNCION PARA OBTENER FECHA------------------------------------------------------------------------
    Public Function DameFecha() As Date
        Return DateTime.Today
    End Function

End Module
