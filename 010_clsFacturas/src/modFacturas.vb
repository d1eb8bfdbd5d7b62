' Holds the application-wide state shared by the billing forms: form instances, configuration
' flags, sorting and document-type enums, and a line-item structure. It also provides helpers for
' INI access, dates, colours, tax-inclusive prices and the recording of income rows. DatosINI
' copies keys from Conf.ini, Sesion.ini and Cloud.ini in the assembly folder into the public
' globals, so it must run before any code reads them. GrabaIngresoAtomico depends on this, because
' it stamps each row with GlobalUsuario. It writes the rows inside a connection and transaction
' that the caller opens and commits.
Imports clsInventario.clsArticulos
Imports clsCrearTablas.clsCrear
Imports System.Net.Mail
Imports System.IO
Imports Newtonsoft.Json
Imports System.Drawing.Printing

Module modFacturas
    ''' <summary>
    ''' Filled from the CFDI33 key of Conf.ini by DatosINI, and False until that runs.
    ''' </summary>
    Public CFDI33 As Boolean
    Public Acceso As clsAccesos.clsAcceso = New clsAccesos.clsAcceso()
    Public Mensaje As clsMensaje.clsMensaje = New clsMensaje.clsMensaje()
    ''' <summary>
    ''' FPag and frmLstFacturas stay Nothing until a caller assigns them. The form fields that
    ''' follow are created when the module is first used.
    ''' </summary>
    Public FPag As frmFPago
    Public frmFactura As frmFacturas = New frmFacturas()
    Public frmRemision As frmRemisiones = New frmRemisiones()
    Public frmPedido As frmPedidos = New frmPedidos()
    Public frmDevolucion As frmDevoluciones = New frmDevoluciones()
    Public frmCotizacion As frmCotizaciones = New frmCotizaciones()
    Public OrdenadoX As Orden
    Public frmLstFacturas As frmListadoFacturas
    Public varEditar, varCancelar As Boolean
    Public varSerie, varFolio As String
    'Variables de Globales
    Public strRespaldo, GlobalUsuario As String
    ''' <summary>
    ''' These flags, like strRespaldo, GlobalUsuario, EMPRESA and SUCURSAL, keep their default
    ''' values until DatosINI loads them.
    ''' </summary>
    Public gloAfectarInventario As Boolean
    Public gloPermitirNegativos As Boolean
    Public gloIVAINCLUIDO As Boolean
    Public gloCLOUDCxC As Boolean
    Public gloCLOUDRegistroCxC As Boolean
    Public gloCLOUDCambioExistencias As Boolean
    Public GloActivos As Boolean
    Public GloPagados As Boolean
    Public gloAfectarCxC As Boolean
    Public RutaXML As String
    Public EMPRESA, SUCURSAL As String
    Public Enum Orden
        Codigo = 1
        Descripcion = 2
        LineaCodigo = 3
        LineaDescripcion = 4
        UbicacionCodigo = 5
        UbicacionDescripcion = 6
    End Enum
    Public Enum tipoDocumento
        Facturas = 1
        Remisiones = 2
        Pedidos = 3
        Cotizaciones = 4
        Devoluciones = 5
    End Enum

    Public Structure Arreglo
        Dim Codigo As String
        Dim Descripcion As String
        Dim Linea As String
        Dim Ubicacion As String
        Dim Cantidad As Double
        Dim UMed As String
        Dim PDesc As Double
        Dim Precio As Double
        Dim PrecioLista As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim ID As Int64 'ID de la tabla
        Dim Ref As String 'Identificado del movimiento ya Sea Pedido, devolucion, etc...
        Dim Tipo As String 'Campo que se usa para saber que tipo es PV (Precio de Venta), PED (Precio de Pedido)
    End Structure

    ''' <summary>
    ''' Reads the RESPALDO flag. The default False becomes the string "False", which CBool parses. A
    ''' stored value that is not Boolean-like makes CBool throw.
    ''' </summary>
    Function PeriodoCargado() As Boolean
        Dim cargado As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False))
        PeriodoCargado = cargado
    End Function

    Public Function AppPath() As String
        Dim Ruta As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' The assembly's folder, without a trailing separator.
        Ruta = System.IO.Path.GetDirectoryName(Ruta)
        AppPath = Ruta
    End Function

    ''' <summary>
    ''' Every INI read in this module goes through here, with a fresh clsIni instance for each call,
    ''' so nothing is cached between reads.
    ''' </summary>
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, Optional ByVal ValorDeft As String = "0") As String
        'Esta funcion nos devuelva un elemnto de nuestro archivo INI
        Dim Ini As New clsIni
        Ini.FileName = Archivo
        ObtenerDatosIni = Ini.GetString(Seccion, Campo, ValorDeft)
        Ini = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim Ini As New clsIni
        Ini.FileName = Archivo
        Ini.WriteString(Seccion, Campo, Valor)
        Ini = Nothing
    End Sub

    ''' <summary>
    ''' Returns today's date at midnight. The zero-padded day and month strings are turned back into
    ''' integers, so the padding has no effect on the result.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim FechaConsulta As Date
        Dim Dia, Mes, Ano As String
        FechaConsulta = Date.Today
        Dia = FechaConsulta.Day.ToString()
        Mes = FechaConsulta.Month.ToString()
        Ano = FechaConsulta.Year.ToString()
        Ano = Ano.Substring(2, 2)
        If Dia.Length = 1 Then
            Dia = "0" + Dia
        End If
        If Mes.Length = 1 Then
            Mes = "0" + Mes
        End If
        ' The Date is built from the day, the month and the full year, so the culture's date order
        ' plays no part.
        DameFecha = New Date(FechaConsulta.Year, CInt(Mes), CInt(Dia))
    End Function

    ''' <summary>
    ''' Negative increments move the date backwards, and a fractional increment adds part of a day.
    ''' For example, 1.5 adds one day and twelve hours.
    ''' </summary>
    Public Function IncrementaFecha(ByVal Fecha As Date, ByVal Incremento As Double) As Date
        Dim NuevaFecha As Date = Fecha
        NuevaFecha = Fecha.AddDays(Incremento)
        IncrementaFecha = NuevaFecha
    End Function

    ''' <summary>
    ''' Reads the first three hex pairs as red, green and blue, after removing any "#". For example,
    ''' "#FF8000" gives 255, 128, 0. Val returns numbers that are stored in String variables, and
    ''' FromArgb converts them back to integers.
    ''' </summary>
    Public Function ConvertToRbg(ByVal HexColor As String) As Color
        Dim RR As String
        Dim VV As String
        Dim AA As String

        HexColor = Replace(HexColor, "#", "")
        RR = Val("&H" & Mid(HexColor, 1, 2))
        VV = Val("&H" & Mid(HexColor, 3, 2))
        AA = Val("&H" & Mid(HexColor, 5, 2))
        Return Color.FromArgb(RR, VV, AA)

    End Function

    ''' <summary>
    ''' Every Boolean key defaults to False and every text key defaults to empty. USUARIO comes from
    ''' Sesion.ini, the two CxC sync flags come from Cloud.ini, and the rest come from Conf.ini.
    ''' </summary>
    Sub DatosINI()
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        GloActivos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", False))
        GloPagados = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False))
        strRespaldo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "STRRESPALDO", "")
        gloAfectarInventario = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTA_INV", False))
        gloPermitirNegativos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", False))
        gloIVAINCLUIDO = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IVAINCLUIDO", False))
        gloAfectarCxC = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTARCXC", False))
        gloCLOUDCxC = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXC", False))
        gloCLOUDRegistroCxC = CBool(ObtenerDatosIni(AppPath() & "\Cloud.ini", "DATOS", "REGISTROCXC", False))
        EMPRESA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        SUCURSAL = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", "")
        CFDI33 = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False))
    End Sub

    ''' <summary>
    ''' Appends one line to DebugCxC.txt in the assembly folder. StreamWriter in append mode creates
    ''' the file when it does not exist.
    ''' </summary>
    Public Sub EscribeDebug(ByVal Texto As String)
        Dim nf As String
        Dim wr As StreamWriter
        nf = AppPath() & "\DebugCxC.txt"
        wr = New StreamWriter(nf, True)
        wr.WriteLine(Texto)
        wr.Close()
    End Sub

    ''' <summary>
    ''' Applies IEPS first and then IVA on top of the taxed amount, both as percentages, and rounds
    ''' to 4 decimals. For example, 100 with IEPS 8 and IVA 16 gives 100 × 1.08 × 1.16 = 125.28.
    ''' </summary>
    Public Function PrecioMASIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Dim Aux As Double
        Aux = Precio * (1 + (IEPS / 100)) * (1 + (IVA / 100))
        Aux = Math.Round(Aux, 4)
        PrecioMASIVA = Aux
    End Function

    ''' <summary>
    ''' Reverses PrecioMASIVA by dividing out IEPS and then IVA, without rounding. For example,
    ''' 125.28 / 1.08 = 116, and 116 / 1.16 = 100.
    ''' </summary>
    Public Function PrecioMENOSIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Dim Aux As Double
        Aux = Precio / (1 + (IEPS / 100))
        Aux = Aux / (1 + (IVA / 100))
        PrecioMENOSIVA = Aux
    End Function

    ''' <summary>
    ''' Inserts one INGRESOS_EGRESOS row per DataTable row, using the caller's connection and
    ''' transaction. Every row shares IDVenta, Fecha, Cobrador and the current user.
    ''' </summary>
    Public Function GrabaIngresoAtomico(ByVal Ingresos As DataTable, ByVal Fecha As Date, ByVal cnl As SqlClient.SqlConnection, ByVal trans As SqlClient.SqlTransaction, Optional ByVal IDVenta As Int64 = 0, Optional ByVal Cobrador As Boolean = False) As Integer
        Dim Cmdt As String
        Dim NumRen As Integer
        Dim strSQL, strValues As String
        Dim Cmd As SqlClient.SqlCommand
        Dim Parametros As List(Of SqlClient.SqlParameter)
        Dim CampoDato As System.Data.DataColumn
        Dim Band, Cobradorinsert As System.Data.DataColumn
        Dim CampoFecha As System.Data.DataColumn
        Dim Campos As System.Data.DataColumn
        Dim Fila As DataRow
        Dim DatoCol As String
        Dim Cont, Col As Integer
        GrabaIngresoAtomico = 0
        'Agregamos la columna de IDVENTA
        CampoDato = New System.Data.DataColumn("IDVENTA")
        CampoDato.DataType = System.Type.GetType("System.Int32")
        Ingresos.Columns.Add(CampoDato)
        Band = New System.Data.DataColumn("CAJA")
        Band.DataType = System.Type.GetType("System.Int32")
        Ingresos.Columns.Add(Band)
        'Creamos columna de Fechas
        CampoFecha = New System.Data.DataColumn("FECHA")
        CampoFecha.DataType = System.Type.GetType("System.DateTime")
        Ingresos.Columns.Add(CampoFecha)
        Campos = New System.Data.DataColumn("HORA")
        Campos.DataType = System.Type.GetType("System.DateTime")
        Ingresos.Columns.Add(Campos)
        Cobradorinsert = New System.Data.DataColumn("COBRADOR")
        Cobradorinsert.DataType = System.Type.GetType("System.Boolean")
        Ingresos.Columns.Add(Cobradorinsert)
        ' A column added by name alone is typed String, so USUARIO is sent as a parameter below.
        Ingresos.Columns.Add("USUARIO")
        Cont = 0
        For Each Fila In Ingresos.Rows
            Fila("IDVENTA") = IDVenta
            Fila("FECHA") = Fecha
            Fila("HORA") = TimeOfDay
            Fila("USUARIO") = GlobalUsuario
            ' CAJA is read from Conf.ini again for every row, with 1 as the default.
            Fila("CAJA") = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", 1)
            Fila("COBRADOR") = Cobrador
            strValues = ""
            Parametros = New List(Of SqlClient.SqlParameter)
            For Col = 0 To Ingresos.Columns.Count - 1
                ' The column list is built only while processing the first row and is reused
                ' afterwards, which works because every row has the same columns.
                If Cont = 0 Then
                    Cmdt = Cmdt & Ingresos.Columns(Col).ColumnName & ","
                End If
                ' Only String columns are bound as @p plus the column index. All other types are
                ' written into the SQL text as literals.
                If Ingresos.Columns(Col).DataType = System.Type.GetType("System.String") Then
                    strValues = strValues & "@p" & Col & ","
                    Parametros.Add(New SqlClient.SqlParameter("@p" & Col, Fila(Col).ToString()))
                ElseIf Ingresos.Columns(Col).DataType = System.Type.GetType("System.DateTime") Then
                    If Ingresos.Columns(Col).ColumnName = "FECHA" Then
                        ' The invariant format gives a ten-character day/month/year string, which
                        ' the Mid calls rearrange into yyyyMMdd. For example, day 07 and month 09
                        ' become year followed by 0907.
                        DatoCol = CDate(Fila(Col)).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
                        If Len(DatoCol) > 10 Then
                        Else
                            DatoCol = Mid(DatoCol, 7, 4) & Mid(DatoCol, 4, 2) & Mid(DatoCol, 1, 2)
                        End If
                        strValues = strValues & "'" & DatoCol & "',"
                    Else
                        ' HORA is written from Date.Now at insert time as HH:mm:ss, so the
                        ' TimeOfDay value stored in the row is never used.
                        strValues = strValues & "'" & Date.Now.ToString("HH:mm:ss") & "',"
                    End If
                ElseIf Ingresos.Columns(Col).DataType = System.Type.GetType("System.Boolean") Then
                    ' Booleans become the literals 1 or 0.
                    If Fila(Col) = True Then
                        strValues = strValues & "1 ,"
                    Else
                        strValues = strValues & "0 ,"
                    End If
                Else
                    ' Numeric values are written with ToString, so their text follows the current
                    ' culture's format.
                    strValues = strValues & Fila(Col).ToString() & ","
                End If
            Next
            strValues = strValues.Substring(0, strValues.Length - 1)
            ' The trailing comma is trimmed only once, when the list is first built, so later rows
            ' do not cut another character from it.
            If Cont = 0 Then Cmdt = Cmdt.Substring(0, Cmdt.Length - 1)
            strSQL = "Insert into INGRESOS_EGRESOS (" & Cmdt & ") VALUES (" & strValues & ")"
            Cmd = New SqlClient.SqlCommand
            Cmd = New SqlClient.SqlCommand(strSQL, cnl)
            Cmd.Parameters.AddRange(Parametros.ToArray())
            ' Binding the command to trans lets the caller commit or roll back all rows as one
            ' unit.
            Cmd.Transaction = trans
            NumRen = Cmd.ExecuteNonQuery()
            Cont = Cont + 1
        Next
        ' Returns the affected-row count of the last insert only, or 0 when the table has no rows.
        Return NumRen
    End Function
End Module
