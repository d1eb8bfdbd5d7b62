''' <summary>
''' Holds state shared across the purchases code, plus small helpers it relies on. DatosINI reads
''' the user, company, branch, and the inventory, accounts-payable and cloud flags from Sesion.ini,
''' Conf.ini and Cloud.ini beside the assembly, so it must run before those globals are read. Until
''' then the globals hold their type defaults. INI access goes through ObtenerDatosIni and
''' EscribirDatosIni, which wrap ClsIni with a path built from AppPath. Form references let forms
''' exchange values, as frmVistas does with frmLstCompras.
''' </summary>
Module modCompras
    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned elsewhere; frmVistas writes the chosen
    ''' view names into it.
    ''' </summary>
    Public frmLstCompras As frmListadoCompras
    Public TallaColor As Boolean
    ''' <summary>
    ''' One code with its total and a list of per-variant quantities, each entry keyed by a single
    ''' TallaColor text.
    ''' </summary>
    Public Structure PrincipalTallaOColor
        Public Codigo As String
        Public Cantidad As Double
        Public Descripcion As String
        Public TallaColor() As sTallaOColor

    End Structure
    Public Structure sTallaOColor
        Dim TallaColor As String
        Dim Cantidad As Double
    End Structure
    ''' <summary>
    ''' Arreglo and ArregloTC start as Nothing and need ReDim before elements are set.
    ''' </summary>
    Public Arreglo() As sTallaOColor

    Public Structure PrincipalTallaYColor
        Public Codigo As String
        Public Cantidad As Double
        Public Descripcion As String
        Public TallaColor() As sTallaYColor

    End Structure

    ''' <summary>
    ''' Unlike sTallaOColor, keeps Talla and Color as separate fields for each quantity.
    ''' </summary>
    Public Structure sTallaYColor
        Dim Talla As String
        Dim Color As String
        Dim Cantidad As Double
    End Structure
    Public ArregloTC() As sTallaYColor
    Public EMPRESA As String
    Public SUCURSAL As String
    Public strRespaldo As String
    Public GlobalUsuario As String
    ''' <summary>
    ''' Uses the same numbers as frmVistas.famCompras, so a cast from one to the other keeps its
    ''' meaning.
    ''' </summary>
    Public Enum tipoDocumento
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum

    '----REFERENCIAS 
    Public frmOrdenes As Object
    ''' <summary>
    ''' These two forms are created when the module initializes, while frmOrdenes and
    ''' frmDevoluciones stay Nothing until assigned.
    ''' </summary>
    Public frmCompras As New frmCompra
    Public frmCompraVidrio As New frmCompraVidrios
    Public frmDevoluciones As Object


    '-------------------------VARIBLES GLOBALES DE COMPRAS-------------------------
    Public gloAfectarInventario As Boolean
    Public gloPermitirNegativos As Boolean
    Public gloCLOUDCxP As Boolean
    Public gloCLOUDRegistroCxP As Boolean
    Public gloCLOUDCambioExistencias As Boolean
    Public gloREFERENCIACxP As Boolean
    Public gloAfectarCxP As Boolean
    '---------------RECEPCION DE DOCUMENTOS--------------
    Public varEditar As Boolean
    Public varSerie As String
    Public varFolio As String
    Public varCancelar As Boolean
    Public Acceso As New clsAccesos.clsAcceso
    Public Mensaje As New clsMensaje.clsMensaje
    Public Enum TipoDato
        Texto = 1
        Fecha = 2
        Hora = 3
        Numerico = 4
        Booleano = 5
    End Enum

    '--------------------------PERIODO--------------------------
    Public Function PeriodoCargado() As Boolean
        ' The default False becomes the text "False", so a missing key yields False. Text that
        ' CBool cannot read throws InvalidCastException.
        Return CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False))
    End Function
    '-------------------------RUTA DE LA APLICACION--------------------
    Public Function AppPath() As String
        Dim s As String
        ' Location is the file holding this module's code, so every INI path resolves beside that
        ' assembly, not beside the working directory.
        s = System.Reflection.Assembly.GetExecutingAssembly.Location
        Return System.IO.Path.GetDirectoryName(s)
    End Function
    '--------------------------------OBTENER DATOS DEL ARCHIVO INI-----------------------------------------------------
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim ini As New ClsIni
        Dim Val As String

        ini.FileName = Archivo
        ' ValorDeft goes to ClsIni.GetString as the fallback for the key.
        Val = ini.GetString(Seccion, Campo, ValorDeft)
        ini = Nothing

        Return Val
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
        ' Builds today's date as "dd/MM/yy" text. For example, day 5 of month 3 gives "05/03/"
        ' plus the last two year digits. The return converts that text to Date reading it as
        ' day, month, year whatever the current culture.
        Dim CadenaFecha As String
        Dim Locfecha As DateTime = DateTime.Today
        Dim Strdia As String
        Dim Strmes As String
        Dim Stranio As String
        Strdia = Locfecha.Day.ToString
        Strmes = Locfecha.Month.ToString
        Stranio = Locfecha.Year.ToString()
        ' Keeps the last two digits of a four-digit year. When parsed back, "yy" gets its century
        ' from the invariant calendar's two-digit-year rule.
        Stranio = Stranio.Substring(2, 2)
        If Strdia.Length() = 1 Then
            Strdia = "0" + Strdia
        End If
        If Strmes.Length() = 1 Then
            Strmes = "0" + Strmes
        End If
        CadenaFecha = Strdia + "/" + Strmes + "/" + Stranio
        Return Date.ParseExact(CadenaFecha, "dd/MM/yy", System.Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Function IncrementaFecha(ByVal Fecha As Date, ByVal Incremento As Double) As Date
        ' Incremento is a Double, so fractions add hours: 1.5 adds one day and twelve hours, and
        ' negative values move back.
        Return Fecha.AddDays(Incremento)

    End Function
    '-------------------------------------FUNCION PARA CONVERTIR UN COLOR HEXADECIMAL A RGB-------------------------------------------------
    Public Function ConvertToRbg(ByVal HexColor As String) As Color

        ' Each channel is two hex digits taken with 1-based Mid. For example, "#FF8000" becomes
        ' "FF8000", giving r = 255, g = 128 and b = 0.
        HexColor = Replace(HexColor, "#", "")
        Dim r, g, b As String

        ' Val with the &H prefix reads the pair as hexadecimal. The number is stored as text in r,
        ' g and b, then converted back to Integer for FromArgb.
        r = Val("&H" & Mid(HexColor, 1, 2))
        g = Val("&H" & Mid(HexColor, 3, 2))
        b = Val("&H" & Mid(HexColor, 5, 2))

        Return System.Drawing.Color.FromArgb(r, g, b)

    End Function
    Public Sub DatosINI()
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        strRespaldo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "STRRESPALDO", "")
        ' Each flag follows PeriodoCargado's pattern: a missing key reads as False, and
        ' non-boolean text throws.
        gloAfectarInventario = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTA_INV", False))
        gloPermitirNegativos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", False))
        gloAfectarCxP = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTARCXP", False))
        gloREFERENCIACxP = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REFERENCIACXP", False))

        ' The cloud flags come from the separate Cloud.ini.
        gloCLOUDCxP = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXP", False))
        gloCLOUDRegistroCxP = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "REGISTROCXP", False))
        gloCLOUDCambioExistencias = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOEXISTENCIAS", False))

        EMPRESA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        SUCURSAL = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", "")
    End Sub

    Public Sub AgregaColumna(ByVal dt As DataTable, ByVal Nombre As String, ByVal Tipo As TipoDato)
        Dim dcBanera As DataColumn
        Dim dcPrecio As DataColumn
        Dim dcFecha As DataColumn
        ' Hora matches no Case, so that type leaves dt unchanged.
        Select Case Tipo
            Case TipoDato.Texto
                ' Add with only a name creates a String column.
                dt.Columns.Add(Nombre)
            Case TipoDato.Booleano
                dcBanera = New DataColumn(Nombre)
                dcBanera.DataType = System.Type.GetType("System.Boolean")
                ' Defaults make new rows hold False or 0 here instead of DBNull. The Fecha column
                ' has no default, so new rows hold DBNull there.
                dcBanera.DefaultValue = False
                dt.Columns.Add(dcBanera)
            Case TipoDato.Numerico
                dcPrecio = New DataColumn(Nombre)
                dcPrecio.DataType = System.Type.GetType("System.Double")
                dcPrecio.DefaultValue = 0
                dt.Columns.Add(dcPrecio)
            Case TipoDato.Fecha
                dcFecha = New DataColumn(Nombre)
                dcFecha.DataType = System.Type.GetType("System.DateTime")
                dt.Columns.Add(dcFecha)
        End Select

    End Sub
End Module
