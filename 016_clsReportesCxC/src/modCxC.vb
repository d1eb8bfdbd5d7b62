' Shared state and helpers for the receivables reports: globals read from INI files, a colour
' parser, and two queries that total payments posted against one document. DatosINI must run
' before the globals are used, since nothing else here fills them.
Imports System.Drawing.Color
Module modCxC
	Public EMPRESA As String
	Public SUCURSAL As String
	Public Mensaje As New clsMensaje.clsMensaje
	Public Acceso As New clsAccesos.clsAcceso
    Public gloCLOUDCxC As Boolean
    Public gloCLOUDRegistroCxC As Boolean
    Public RutaXML As String
    Public gloCFDI As Boolean
    Public GlobalUsuario As String
    Public GlobalCaja As String
    ''' <summary>
    ''' Returns today, built from its day, month and full year, so the current culture's date
    ''' order plays no part.
    ''' </summary>
    Public Function DameFecha() As Date
		Dim Fecha As Date
		Dim Dia, Mes, Anio As String
		Fecha = Date.Today
		Dia = Fecha.Day.ToString
		Mes = Fecha.Month.ToString
		Anio = Fecha.Year.ToString
		Anio = Anio.Substring(2, 2)
		If Dia.Length = 1 Then Dia = "0" & Dia
		If Mes.Length = 1 Then Mes = "0" & Mes
		DameFecha = New Date(Fecha.Year, CInt(Mes), CInt(Dia))
	End Function
	''' <summary>
	''' Takes the first three hex pairs after "#" is removed as red, green and blue; "#FF8000" gives
	''' 255, 128 and 0, with full alpha.
	''' </summary>
	Public Function ConvertToRbg(HexColor As String) As Color
		Dim HexString As String
		Dim Red As String
		Dim Blue As String
		HexColor = Replace(HexColor, "#", "")
		HexString = Val("&H" & Mid(HexColor, 1, 2))
		Red = Val("&H" & Mid(HexColor, 3, 2))
		Blue = Val("&H" & Mid(HexColor, 5, 2))
		Return FromArgb(HexString, Red, Blue)
	End Function
	Public Function DameAbonos(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal Cliente As String, ByVal Referencia As String, ByVal Fecha As String) As Double
		Dim d As Double = 0
		Dim dt As New DataTable
		' Totals movimiento for rows with STATUS 'A' and DETALLE 1 for this client and reference,
		' dated up to Fecha inclusive; single quotes are doubled so a name like O'Neil stays
		' inside the literal.
		dt = cls.LeerSQL("Select sum(movimiento) from cxc where cliente='" & Replace(Cliente, "'", "''") & "' AND STATUS='A' AND REFERENCIA='" & Replace(Referencia, "'", "''") & "' AND DETALLE=1 AND FECHA<='" & Replace(Fecha, "'", "''") & "'", cnx)
		' SUM returns NULL when no rows match, so the result then stays 0.
		If dt(0)(0) Is DBNull.Value = False Then d = d + dt(0)(0)
		Return d
	End Function
	Public Function DameAbonosEdo(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal Cliente As String, ByVal Referencia As String, FechaIni As String, ByVal FechaFin As String) As Double
		Dim d As Double = 0
		Dim dt As New DataTable
        ' BETWEEN includes both FechaIni and FechaFin.
        dt = cls.LeerSQL("Select sum(movimiento) from cxc where cliente='" & Replace(Cliente, "'", "''") & "' AND STATUS='A' AND REFERENCIA='" & Replace(Referencia, "'", "''") & "' AND DETALLE=1 AND FECHA BETWEEN '" & Replace(FechaIni, "'", "''") & "' AND '" & Replace(FechaFin, "'", "''") & "'", cnx)
        If dt(0)(0) Is DBNull.Value = False Then d = d + dt(0)(0)
		Return d
	End Function
	Public Sub DatosINI()
        ' The defaults 1 and False reach ObtenerDatosIni as the text "1" and "False". The returned
        ' text is converted implicitly to each global's type, so a non-boolean value for a Boolean
        ' key throws.
        GlobalCaja = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "CAJA", 1)
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        gloCFDI = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI", False)
        EMPRESA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
		SUCURSAL = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", "")
		gloCLOUDCxC = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXC", False)
		gloCLOUDRegistroCxC = ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "REGISTROCXC", False)
	End Sub
End Module
