' Keeps program-wide state: paths and flags read from Conf.ini beside the executable, plus the
' issuing company's data and web-service credentials copied from the Empresa table into public
' fields. DatosINI reads the ini values and then calls CargarDatosEmpresa, which looks up the
' company by the RFC stored in the same ini. CargarDatosEmpresaTalvobex does the same load for an
' RFC the caller passes. Both loaders overwrite the same glo fields, so whichever runs last wins,
' and DatosINI has to run before code reads these fields. AppPath, ObtenerDatosIni and
' EscribirDatosIni are the helpers that locate and access the ini file.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports QuasaRo.ClsIni
Imports clsMensaje
Imports clsProcedures.clsProcedures

Module modCFDI
    Public strRespaldo As String
    Public varOk As Boolean
    Public varFacturaPeriodo As Boolean
    Public Mensaje As New clsMensaje.clsMensaje
    Public RutaXML As String

    ''' <summary>
    ''' Within this module these are set only by the two loader subs; they stay Nothing if no row
    ''' matches or the connection cannot be opened.
    ''' </summary>
    Public gloRFC, gloEMPRESA, gloCALLE As String
    Public gloNO_EXT, gloNO_INT, gloCOLONIA As String
    Public gloLOCALIDAD, gloREFERENCIA As String
    Public gloMUNICIPIO, gloESTADO, gloCP As String
    Public gloREGIMEN, gloLUGAREXPEDICION As String
    Public gloEXPEDIDO As Boolean
    ''' <summary>
    ''' Set only when EXPEDIDO is true; otherwise they keep whatever an earlier load left in them.
    ''' </summary>
    Public gloCALLEE, gloNO_EXTE, gloNO_INTE, gloCOLONIAE As String
    Public gloLOCALIDADE, gloREFERENCIAE As String
    Public gloMUNICIPIOE, gloESTADOE, gloCPE As String
    Public gloVIGENCIA As String

    Public USUARIOWS, CONTRASEÑAWS As String

    Public CFDI32, CFDI33 As Boolean

    Public RFC As String

    ''' <summary>
    ''' Math.Round rounds rather than cutting digits, and by default sends midpoints to the even
    ''' neighbour, e.g. Trunca(2.5, 0) = 2 and Trunca(1.7, 0) = 2.
    ''' </summary>
    Public Function Trunca(ByVal Valor As Double, Optional ByVal Decimales As Integer = 6) As Double
        Trunca = Math.Round(Valor, Decimales)
    End Function
    Public Sub CargarDatosEmpresa()
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        ' A failed connection returns silently and leaves every global unchanged.
        If Not Conn.Conexion(Cnn) Then Exit Sub
        Dim Row As DataRow
        Dim Tabla As DataTable

        ' This local shadows the module-level RFC field, which is neither read nor written here.
        Dim RFC As String = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "RFC", "")
        ' Doubling each quote keeps the RFC inside the SQL string literal, e.g. O'X is sent as
        ' O''X.
        Tabla = Conn.LeerSQL("Select * from Empresa WHERE RFC='" & Replace(RFC, "'", "''") & "'", Cnn)
        Cnn.Close()
        ' With several matches only the first row is used; with none, nothing is assigned.
        If Tabla.Rows.Count > 0 Then
            Row = Tabla.Rows(0)
            ' Each column is converted implicitly to String, so a DBNull in any of them throws and
            ' leaves the load half done.
            gloRFC = Row.Item("RFC")
            gloEMPRESA = Row.Item("EMPRESA")
            gloCALLE = Row.Item("CALLE")
            gloNO_EXT = Row.Item("NO_EXT")
            gloNO_INT = Row.Item("NO_INT")
            gloCOLONIA = Row.Item("COLONIA")
            gloLOCALIDAD = Row.Item("LOCALIDAD")
            gloREFERENCIA = Row.Item("REFERENCIA")
            gloMUNICIPIO = Row.Item("MUNICIPIO")
            gloESTADO = Row.Item("ESTADO")
            gloCP = Row.Item("CP")
            gloREGIMEN = Row.Item("REGIMEN")
            gloLUGAREXPEDICION = Row.Item("LUGAREXPEDICION")
            gloVIGENCIA = Row.Item("VIGENCIAHASTA")
            gloEXPEDIDO = CBool(Row.Item("EXPEDIDO"))
            If gloEXPEDIDO Then
                gloCALLEE = Row.Item("CALLEE")
                gloNO_EXTE = Row.Item("NO_EXTE")
                gloNO_INTE = Row.Item("NO_INTE")
                gloCOLONIAE = Row.Item("COLONIAE")
                gloLOCALIDADE = Row.Item("LOCALIDADE")
                gloREFERENCIAE = Row.Item("REFERENCIAE")
                gloMUNICIPIOE = Row.Item("MUNICIPIOE")
                gloESTADOE = Row.Item("ESTADOE")
                gloCPE = Row.Item("CPE")
            End If
            USUARIOWS = Row.Item("USUARIOWS")
            CONTRASEÑAWS = Row.Item("CONTRASEÑAWS")
        End If
    End Sub
    ''' <summary>
    ''' Same load as CargarDatosEmpresa, but the caller's RFC replaces the value from Conf.ini.
    ''' </summary>
    Public Sub CargarDatosEmpresaTalvobex(ByVal RFC As String)
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conn.Conexion(Cnn) Then Exit Sub
        Dim Row As DataRow
        Dim Tabla As DataTable


        Tabla = Conn.LeerSQL("Select * from Empresa WHERE RFC='" & Replace(RFC, "'", "''") & "'", Cnn)
        Cnn.Close()
        If Tabla.Rows.Count > 0 Then
            Row = Tabla.Rows(0)
            gloRFC = Row.Item("RFC")
            gloEMPRESA = Row.Item("EMPRESA")
            gloCALLE = Row.Item("CALLE")
            gloNO_EXT = Row.Item("NO_EXT")
            gloNO_INT = Row.Item("NO_INT")
            gloCOLONIA = Row.Item("COLONIA")
            gloLOCALIDAD = Row.Item("LOCALIDAD")
            gloREFERENCIA = Row.Item("REFERENCIA")
            gloMUNICIPIO = Row.Item("MUNICIPIO")
            gloESTADO = Row.Item("ESTADO")
            gloCP = Row.Item("CP")
            gloREGIMEN = Row.Item("REGIMEN")
            gloLUGAREXPEDICION = Row.Item("LUGAREXPEDICION")
            gloVIGENCIA = Row.Item("VIGENCIAHASTA")
            gloEXPEDIDO = CBool(Row.Item("EXPEDIDO"))
            If gloEXPEDIDO Then
                gloCALLEE = Row.Item("CALLEE")
                gloNO_EXTE = Row.Item("NO_EXTE")
                gloNO_INTE = Row.Item("NO_INTE")
                gloCOLONIAE = Row.Item("COLONIAE")
                gloLOCALIDADE = Row.Item("LOCALIDADE")
                gloREFERENCIAE = Row.Item("REFERENCIAE")
                gloMUNICIPIOE = Row.Item("MUNICIPIOE")
                gloESTADOE = Row.Item("ESTADOE")
                gloCPE = Row.Item("CPE")
            End If
            USUARIOWS = Row.Item("USUARIOWS")
            CONTRASEÑAWS = Row.Item("CONTRASEÑAWS")
        End If
    End Sub

    ''' <summary>
    ''' The executing assembly's folder, where Conf.ini is expected.
    ''' </summary>
    Public Function AppPath() As String
        Dim C As String
        C = System.Reflection.Assembly.GetExecutingAssembly.Location
        Return System.IO.Path.GetDirectoryName(C)
    End Function
    ''' <summary>
    ''' Creates a fresh ClsIni for each read, so nothing is cached between calls.
    ''' </summary>
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, Optional ByVal ValorDeft As String = "") As String
        Dim Ini As New ClsIni
        Ini.FileName = Archivo
        Dim Valor As String = Ini.GetString(Seccion, Campo, ValorDeft)
        Ini = Nothing
        Return Valor
    End Function
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim Ini As New ClsIni
        Ini.FileName = Archivo
        Ini.WriteString(Seccion, Campo, Valor)
        Ini = Nothing
    End Sub

    Public Sub DatosINI()
        RutaXML = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "RUTAXML", "")
        strRespaldo = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "STRRESPALDO", "")
        ' The Boolean default becomes the text "False", so a missing key yields False; the
        ' returned text is converted implicitly, and anything other than True/False text or a
        ' number throws.
        CFDI32 = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "CFDI32", False)
        CFDI33 = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "CFDI33", False)
        ' Runs last and reads Conf.ini again to get the RFC.
        CargarDatosEmpresa()
    End Sub

End Module
