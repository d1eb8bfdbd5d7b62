''' <summary>
''' Starts the program and holds the values every screen reads. Main shows the company dialog and
''' then the user dialog. Only when that dialog reports Ok does it load the settings and hand
''' control to the main menu form. CargarParametros fills the public globals from Conf.ini, then the
''' first PARAMETROS row, then Cloud.ini, so a later source decides wherever two of them set the
''' same flag. The ini helpers build a new ClsIni against files in AppPath on each call, so every
''' read goes back to disk.
''' </summary>
Module modGlobal
    ''' <summary>
    ''' Built once with the module; Main passes this same instance to Application.Run, so closing it
    ''' ends the message loop and the program.
    ''' </summary>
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
        ' A cancelled sign-in returns from Main before any settings load or the menu opens, which
        ' ends the program.
        If Not Usuario.Ok Then Exit Sub

        CargarParametros()
        Application.Run(MenuP)
    End Sub

    '-------------------------PARAMETROS AL INICIO-------------------------
    ' The globals Parámetros (PARAMETROS, Conf.ini) and the sync options (Cloud.ini) set, read back once at the start
    ' with the keys those screens write, so each screen has them after a restart. A Cloud.ini key, where written,
    ' stands over PARAMETROS' flag of the same area.
    Public Sub CargarParametros()
        ' The default False reaches ObtenerDatosIni as the text "False". The text returned is
        ' converted to Boolean on assignment, so a value that is neither a Boolean word nor a
        ' number, an empty one included, throws here.
        GlobalPruebasCFDI = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRUEBACFDI", False)
        GloRegistros = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REGISTROS", "500"))
        ' Val reads only the leading number: "REGISTROS=1200x" gives 1200 and a missing key gives
        ' "500". "abc" or "-5" gives 0 or less and falls back to 500.
        If GloRegistros <= 0 Then GloRegistros = 500

        Dim clsConexion As New clsConexiones.clsConexiones
        Dim cnRenreRo As New SqlClient.SqlConnection
        ' On failure Conexion shows its own message and returns False. EMPRESA, SUCURSAL and the
        ' PARAMETROS flags then keep their prior values, and only the ini reads below run.
        If clsConexion.Conexion(cnRenreRo) Then
            Dim dtParametros As DataTable = clsConexion.LeerSQL("SELECT * FROM PARAMETROS", cnRenreRo)
            cnRenreRo.Close()
            If dtParametros.Rows.Count > 0 Then
                Dim drParametros As DataRow = dtParametros.Rows(0)
                EMPRESA = drParametros("EMPRESA").ToString
                SUCURSAL = drParametros("SUCURSAL").ToString
                ' Each flag takes the column object as it is; a DBNull in one of these columns
                ' fails the conversion to Boolean.
                gloAfectarInventario = drParametros("AFECTA_INV")
                gloPermitirNegativos = drParametros("PERMITIR_NEGATIVOS")
                gloCadaVenta = drParametros("CADAVENTA")
                gloCFD = drParametros("CFD")
                gloCFDI = drParametros("CFDI")
                gloAfectarCxC = drParametros("CXC")
                gloAfectarCxP = drParametros("CXP")
                gloPromedio = drParametros("PROMEDIO")
                ' The PARAMETROS column SINCRONIZARINVE feeds gloCLOUDExist. In Cloud.ini that
                ' same key name feeds gloCLOUDInventario, and SINCRONIZAREXIST feeds
                ' gloCLOUDExist.
                gloCLOUDExist = drParametros("SINCRONIZARINVE")
                gloCLOUDCxC = drParametros("SINCRONIZARCXC")
                gloCLOUDCxP = drParametros("SINCRONIZARCXP")
                gloCLOUDClientes = drParametros("SINCRONIZARCLIE")
                gloCLOUDProveedores = drParametros("SINCRONIZARPROV")
            End If
        End If

        Dim Cloud As String = AppPath() & "\Cloud.ini"
        ' With the database flag True and no key in Cloud.ini, the default goes in as "True" and
        ' comes back True; SINCRONIZARCLIE=False in the file gives False.
        gloCLOUDClientes = ObtenerDatosIni(Cloud, "DATOS", "SINCRONIZARCLIE", gloCLOUDClientes)
        gloCLOUDCambioClientes = ObtenerDatosIni(Cloud, "DATOS", "CAMBIOCLIENTE", False)
        gloCLOUDProveedores = ObtenerDatosIni(Cloud, "DATOS", "SINCRONIZARPROV", gloCLOUDProveedores)
        gloCLOUDCambioProveedores = ObtenerDatosIni(Cloud, "DATOS", "CAMBIOPROVEEDOR", False)
        ' No PARAMETROS column feeds this flag or the other CAMBIO, REGISTRO and CORTES ones, so
        ' without their keys they are False.
        gloCLOUDInventario = ObtenerDatosIni(Cloud, "DATOS", "SINCRONIZARINVE", False)
        gloCLOUDCambioInventario = ObtenerDatosIni(Cloud, "DATOS", "CAMBIOINVENTARIO", False)
        gloCLOUDExist = ObtenerDatosIni(Cloud, "DATOS", "SINCRONIZAREXIST", gloCLOUDExist)
        gloCLOUDCambioExist = ObtenerDatosIni(Cloud, "DATOS", "CAMBIOEXIST", False)
        gloCLOUDCxC = ObtenerDatosIni(Cloud, "DATOS", "SINCRONIZARCXC", gloCLOUDCxC)
        gloCLOUDRegistroCXC = ObtenerDatosIni(Cloud, "DATOS", "REGISTROCXC", False)
        gloCLOUDCxP = ObtenerDatosIni(Cloud, "DATOS", "SINCRONIZARCXP", gloCLOUDCxP)
        gloCLOUDRegistroCxP = ObtenerDatosIni(Cloud, "DATOS", "REGISTROCXP", False)
        gloCLOUDCortes = ObtenerDatosIni(Cloud, "DATOS", "CORTESZ", False)
        gloCLOUDMomentoCortes = ObtenerDatosIni(Cloud, "DATOS", "CADACORTEZ", False)
    End Sub

    '-------------------------RUTA DE LA APLICACION--------------------
    Public Function AppPath() As String
        ' The folder of the running assembly rather than the working directory, so Conf.ini and
        ' Cloud.ini are found beside the program however it is started.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    '--------------------------------OBTENER DATOS DEL ARCHIVO INI-----------------------------------------------------
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, Optional ByVal ValorDeft As String = "") As String
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ' Each call reads the whole file again, so a value just written with EscribirDatosIni is
        ' seen at once.
        ObtenerDatosIni = ini.GetString(Seccion, Campo, ValorDeft)
        ini = Nothing
    End Function

    '----------------------------------ESCRIBIR DATOS EN ARCHIVO INI----------------------------------------------------------
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ' WriteString rewrites the whole file and creates it, with the section, when it does not
        ' exist yet.
        ini.WriteString(Seccion, Campo, Valor)
        ini = Nothing
    End Sub

    '--------------------------------FUNCION PARA OBTENER FECHA------------------------------------------------------------------------
    Public Function DameFecha() As Date
        Return DateTime.Today
    End Function

End Module
