' Module-wide state for the point-of-sale program: the shared form instances, the settings read
' from Conf.ini and Sesion.ini beside the executable, and the company's fiscal address loaded from
' the Empresa table. DatosINI fills the configuration flags and CargarDatosEmpresa fills the glo*
' fields, so each must run before code reads those globals; the module never refreshes them by
' itself. Every INI read and write goes through ObtenerDatosIni or EscribirDatosIni, which build
' the path from AppPath and use a new ClsIni per call. The remaining helpers are independent:
' ExisteCorte looks up a CorteZ row, EnLetras spells an amount in Spanish words, ConvertToRbg
' parses a hex colour and LiberaPanel frees a panel's tiles.
Imports System.Data.SqlClient
Imports System.Drawing

Module modPOS

    Public ArregloID() As Long
    Public CuantosArr As Integer
    Public TotalEfectivo As Double
    ''' <summary>
    ''' Fields declared As New are created when the module is first touched, so this form exists
    ''' before any other member of the module is used.
    ''' </summary>
    Public FT As New frmTouch
    ''' <summary>
    ''' NoImprimir and Siempre are overwritten by DatosINI each time it runs.
    ''' </summary>
    Public HayCredito, NoImprimir, Siempre As Boolean
    Public MontoCredito As Double
    Public ClienteCredito As String
    Public FEl As frmClaveEliminar

    Public gloRFC As String
    Public gloEMPRESA As String
    Public gloCALLE As String
    Public gloNO_EXT As String
    Public gloNO_INT As String
    Public gloCOLONIA As String
    Public gloLOCALIDAD As String
    Public gloREFERENCIA As String
    Public gloMUNICIPIO As String
    Public gloESTADO As String
    Public gloCP As String
    Public gloREGIMEN As String
    Public gloLUGAREXPEDICION As String
    ''' <summary>
    ''' CargarDatosEmpresa only ever sets this to True and never back to False, so once one load
    ''' sees EXPEDIDO set, later loads keep filling the *E fields.
    ''' </summary>
    Public gloEXPEDIDO As Boolean
    Public gloCALLEE As String
    Public gloNO_EXTE As String
    Public gloNO_INTE As String
    Public gloCOLONIAE As String
    Public gloLOCALIDADE As String
    Public gloREFERENCIAE As String
    Public gloMUNICIPIOE As String
    Public gloESTADOE As String
    Public gloCPE As String
    Public gloVIGENCIA As String
    'Datos para sacar PDF
    Public GlobalUsuario As String
    Public GlobalCaja As String
    Public GlobalNombre As String
    '--Datos ini
    Public GloActivos, GloPagados, PreguntarImprimir As Boolean
    Public GloFormasPago, GlobalFechaPOS As Boolean

    Public varCancelar As Boolean
    Public varEditar As Boolean
    Public varID As Long

    Public GloCorteCiego, GloCorteZTodas, GloCortexCajero, GloCortexDia, GloCadaVenta As Boolean
    Public gloAfectarInventario, gloPermitirNegativos As Boolean
    Public Mensaje As New clsMensaje.clsMensaje
    Public TIPOCAJA As String



    Public frmlstPOS As frmListadoNotas
    Public formPos As frmPOS
    Public formPos2024 As frmPOS2024
    Public formPosTouch As frmPosTouch
    Public formPosTouch2 As frmSysalor2
    Public formPosTouch1366 As frmPosTouch1366
    Public formPosTouch2018 As frmPosTouch2
    Public formMesas As frmMesas
    Public formMesas2 As frmMesas2

    Public formEvento As frmEvento
    Public formSelrolin As frmPOSSelrolin
    Public formPedidos As frmPedidos2
    Public form19Hnos As frm19Hnos
    Public formZalnovik As frmZalnovik
    Public Acceso As New clsAccesos.clsAcceso

    Public FP As frmFPago
    Public FPP As frmDatosPedido
    Public FAP As frmApartado
    Public FCredito As frmCreditazo
    Public f As New frmPedidos
    Public f19 As New frmPedidos19Hnos
    Public clsT40 As New clsTermica40
    Public txt40() As clsTermica40.Texto
    Public GloRegistros As Long

    ''' <summary>
    ''' Returns the RESPALDO key of the DATOS section as a Boolean, False when the key is absent;
    ''' CBool accepts "True"/"False" and numeric text such as "1" or "0", and throws
    ''' InvalidCastException on any other text.
    ''' </summary>
    Public Function PeriodoCargado() As Boolean
        Dim Respaldo As Boolean


        ' The False default is passed to a String parameter, so it travels as the text "False" and
        ' CBool turns it back into a Boolean.
        Respaldo = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESPALDO", False))

        Return Respaldo


    End Function
    ''' <summary>
    ''' Loads the user and till identity from Sesion.ini and Conf.ini and every Boolean POS switch
    ''' from Conf.ini; a missing key takes the default shown on its line, and a key holding
    ''' non-Boolean, non-numeric text makes CBool throw and stops the rest of the load.
    ''' </summary>
    Public Sub DatosINI()
        GlobalUsuario = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "ADMIN")

        GlobalNombre = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "NOMBRE", "ADMIN")
        ' The till number is kept as text; the default is "1" when CAJA is absent.
        GlobalCaja = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", CStr(1))
        GloActivos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True))

        GloPagados = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False))

        GloFormasPago = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMASPAGO", False))


        GloCorteZTodas = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTETODAS", False))

        GloCorteCiego = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", False))
        GloCortexDia = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXDIA", False))
        GloCortexCajero = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTEXCAJERO", False))
        ' Unlike the switches around it, TIPOCAJA stays a string, "VENTASCOBRO" when the key is
        ' missing.
        TIPOCAJA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")

        gloAfectarInventario = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTA_INV", False))
        gloPermitirNegativos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", False))

        GloCadaVenta = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CADAVENTA", False))

        PreguntarImprimir = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PREGUNTAR", False))
        NoImprimir = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOIMPRIMIR", False))
        ' SIEMPRE is the only printing switch whose default is True.
        Siempre = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SIEMPRE", True))
    End Sub


    ''' <summary>
    ''' Returns the working date stored under FECHA in Conf.ini with the time of day removed, or
    ''' today's date when the key is missing.
    ''' </summary>
    Public Function DameFechaPOS() As Date
        Dim Fecha, FechaPos As Date
        Dim dia, mes, year As String

        ' Both the stored text and the fallback CStr(Date.Now) are parsed by CDate with the
        ' current culture, so a value written under another culture's date order can be read with
        ' day and month swapped or make CDate throw.
        FechaPos = CDate(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FECHA", CStr(Date.Now)))
        Fecha = FechaPos
        dia = Fecha.Day.ToString
        mes = Fecha.Month.ToString
        year = Fecha.Year.ToString

        ' Substring(2, 2) needs a year of four digits; a year below 1000 gives a shorter string
        ' and this line throws.
        year = year.Substring(2, 2)

        If dia.Length = 1 Then dia = "0" & dia
        If mes.Length = 1 Then mes = "0" & mes

        ' The date is rebuilt from its day, month and full year, which drops the time of day.
        Return New Date(Fecha.Year, CInt(mes), CInt(dia))


    End Function

    ''' <summary>
    ''' Reads the first row of Empresa into the glo* globals; if the connection cannot be opened,
    ''' the sub returns and the globals keep whatever they held before.
    ''' </summary>
    Public Sub CargarDatosEmpresa()
        '--- Empresa
        Dim conexion As New clsConexiones.clsConexiones
        Dim cnnAdmon As New SqlConnection
        Dim dt As DataTable
        Dim r As DataRow

        If conexion.Conexion(cnnAdmon) = False Then
            Exit Sub
        End If

        ' The connection is closed straight after this call and the rows are read from dt
        ' afterwards, so the table is already filled when LeerSQL returns.
        dt = conexion.LeerSQL("Select * from Empresa", cnnAdmon)
        cnnAdmon.Close()

        If dt.Rows.Count > 0 Then
            r = dt.Rows(0)

            ' Each column is assigned to a String with implicit conversion, so a NULL in any of
            ' these columns raises InvalidCastException and leaves the remaining fields unset.
            gloRFC = r("RFC")
            gloEMPRESA = r("EMPRESA")
            gloCALLE = r("CALLE")
            gloNO_EXT = r("NO_EXT")
            gloNO_INT = r("NO_INT")
            gloCOLONIA = r("COLONIA")
            gloLOCALIDAD = r("LOCALIDAD")
            gloREFERENCIA = r("REFERENCIA")
            gloMUNICIPIO = r("MUNICIPIO")
            gloESTADO = r("ESTADO")
            gloCP = r("CP")
            gloREGIMEN = r("REGIMEN")
            gloLUGAREXPEDICION = r("LUGAREXPEDICION")
            gloVIGENCIA = r("VIGENCIAHASTA")

            If r("EXPEDIDO") = True Then
                gloEXPEDIDO = True
            End If
            ' This tests the global rather than the row, so the issuing-address fields are also
            ' read when an earlier call set gloEXPEDIDO.
            If gloEXPEDIDO = True Then
                gloCALLEE = r("CALLEE")
                gloNO_EXTE = r("NO_EXTE")
                gloNO_INTE = r("NO_INTE")
                gloCOLONIAE = r("COLONIAE")
                gloLOCALIDADE = r("LOCALIDADE")
                gloREFERENCIAE = r("REFERENCIAE")
                gloMUNICIPIOE = r("MUNICIPIOE")
                gloESTADOE = r("ESTADOE")
                gloCPE = r("CPE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the ID of the first CorteZ row matching till, day, type and, when given, user;
    ''' returns 0 (the Long default) when there is no match or no connection.
    ''' </summary>
    Public Function ExisteCorte(ByVal Fecha As Date, ByVal Caja As String, ByVal Tipo As String, Optional ByVal Usuario As String = "") As Long
        Dim sfecha As String
        ' The time of day is dropped here, so any moment on a day finds that day's row as an
        ' eight-digit yyyyMMdd text.
        sfecha = Format(Fecha, "yyyyMMdd")
        Dim cnn As New clsConexiones.clsConexiones
        Dim cmn As New SqlConnection
        Dim dt As New DataTable
        Dim Sql As String
        If cnn.Conexion(cmn) = False Then
            Exit Function
        End If

        ' Val keeps only the leading number of Caja ("3" gives 3, "12A" gives 12, "A" gives 0),
        ' and single quotes in Tipo are doubled so they stay inside the SQL literal.
        Sql = "Select * from CorteZ where caja=" & Val(Caja) & " and fecha='" & sfecha & "' and TIPO='" & Replace(Tipo, "'", "''") & "'"
        ' An empty Usuario means any user's row for that till, day and type can match.
        If Usuario <> "" Then
            Sql = Sql & " AND USUARIO='" & Replace(Usuario, "'", "''") & "'"
        End If
        dt = cnn.LeerSQL(Sql, cmn)
        cmn.Close()

        If dt.Rows.Count > 0 Then
            ' The ID column must convert to Long; only the first row is used when several match.
            ExisteCorte = dt.Rows(0).Item("ID")
        End If

    End Function


    ''' <summary>
    ''' Returns the folder of the running assembly with no trailing backslash, which is why every
    ''' caller appends "\Conf.ini" or "\Sesion.ini" itself.
    ''' </summary>
    Public Function AppPath() As String
        Dim DirApp As String


        DirApp = System.Reflection.Assembly.GetExecutingAssembly.Location
        Return System.IO.Path.GetDirectoryName(DirApp)

    End Function

    'Lee un dato en un archivo.ini
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, Optional ValorDeft As String = "0") As String
        ' A new ClsIni is made for each read, so no file name or state carries over between calls;
        ' ValorDeft is "0" when the caller gives none.
        Dim mClsIni As New ClsIni
        With mClsIni
            'Indicamos donde queremos que se realice la operación
            .FileName = Archivo

            'Primer parámetro: identificador de la sección
            'Segundo parámetrso: identificador de la clave
            'Tercer parámetro: valor por defecto
            ObtenerDatosIni = .GetString(Seccion, Campo, ValorDeft)

        End With
        mClsIni = Nothing
    End Function

    ''' <summary>
    ''' Writes one key with a fresh ClsIni, mirroring ObtenerDatosIni, so a later read of the same
    ''' key through ObtenerDatosIni sees the written value.
    ''' </summary>
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim mClsIni As New ClsIni
        With mClsIni
            'Indicamos donde queremos que se realice la operación
            .FileName = Archivo


            'Primer parámetro: identificador de la sección
            'Segundo parámetrso: identificador de la clave
            'Tercer parámetro: valor a escribir
            .WriteString(Seccion, Campo, Valor)

        End With
        mClsIni = Nothing

    End Sub

    ''' <summary>
    ''' Spells an amount in Spanish words followed by its cents as "NN/100 M.N"; amounts outside
    ''' ±999,999,999 give an empty string.
    ''' </summary>
    Public Function EnLetras(ByVal Monto As Double) As String
        Dim Num_Letra As String, sMonto As String, Ld_Valor As String
        Dim Wtemp_1 As String, Wtemp_2 As String
        Dim Li_I As Integer, Lb_Previa As Boolean

        ' The format gives two decimals and no thousands separator; the split below looks for a
        ' literal "." so it relies on the current culture printing "." as the decimal separator.
        sMonto = Monto.ToString("####0.00")

        ' Ld_Valor first marks whether the loop has passed the decimal point: digits before it go
        ' to Wtemp_1 (with a leading "-" for negatives), digits after it to Wtemp_2.
        Ld_Valor = "N"

        For Li_I = 1 To Len(sMonto)
            If Mid(sMonto, Li_I, 1) = "." Then
                Ld_Valor = "S"
            Else
                If Ld_Valor = "N" Then
                    Wtemp_1 = Wtemp_1 & Mid(sMonto, Li_I, 1)
                Else
                    Wtemp_2 = Wtemp_2 & Mid(sMonto, Li_I, 1)
                End If
            End If
        Next Li_I

        If Len(Wtemp_2) = 1 Then
            Wtemp_2 = Wtemp_2 & "0"
        End If
        ' From here Ld_Valor is reused with another meaning: "S" says the tens digit already spoke
        ' the units word (diez to quince, veinte, treinta...), so the units case that follows adds
        ' nothing.
        Ld_Valor = "N"

        If Val(sMonto) >= -999999999 And Val(sMonto) <= 999999999 Then
            ' Li_I is a place counted from the right (1 units, 2 tens, 3 hundreds, 4
            ' thousands...), and Mid(Wtemp_1, Len - (Li_I - 1), 1) picks the character at that
            ' place, so the number is read from its leftmost digit down.
            For Li_I = Len(Wtemp_1) To 1 Step -1
                Select Case Li_I
                    ' Places 3, 6 and 9 are the hundreds of each group; a leading "-" falls
                    ' through every case and adds nothing.
                    Case 3, 6, 9
                        Select Case Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)), 1)
                            Case "1"
                                ' "cien" is used only when the two digits to its right are both
                                ' "0", so 100 gives "cien" and 123 gives "ciento veinte y..."
                                ' style wording via the tens case.
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" And Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 2, 1) = "0" Then
                                    Num_Letra = Num_Letra & "cien "
                                Else
                                    Num_Letra = Num_Letra & "ciento "
                                End If
                            Case "2"
                                Num_Letra = Num_Letra & "doscientos "
                            Case "3"
                                Num_Letra = Num_Letra & "trescientos "
                            Case "4"
                                Num_Letra = Num_Letra & "cuatrocientos "
                            Case "5"
                                Num_Letra = Num_Letra & "quinientos "
                            Case "6"
                                Num_Letra = Num_Letra & "seiscientos "
                            Case "7"
                                Num_Letra = Num_Letra & "setecientos "
                            Case "8"
                                Num_Letra = Num_Letra & "ochocientos "
                            Case "9"
                                Num_Letra = Num_Letra & "novecientos "
                        End Select
                    ' Tens places; for a 1 in the tens, the units digit picks the word: 0 to 5
                    ' give diez to quince and block the units word, while 6 to 9 give "dieci" so
                    ' the units word is appended directly, making 17 read "diecisiete ".
                    Case 2, 5, 8
                        Select Case Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)), 1)
                            Case "1"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Ld_Valor = "S"
                                    Num_Letra = Num_Letra & "diez "
                                End If
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "1" Then
                                    Ld_Valor = "S"
                                    Num_Letra = Num_Letra & "once "
                                End If
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "2" Then
                                    Ld_Valor = "S"
                                    Num_Letra = Num_Letra & "doce "
                                End If
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "3" Then
                                    Ld_Valor = "S"
                                    Num_Letra = Num_Letra & "trece "
                                End If
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "4" Then
                                    Ld_Valor = "S"
                                    Num_Letra = Num_Letra & "catorce "
                                End If
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "5" Then
                                    Ld_Valor = "S"
                                    Num_Letra = Num_Letra & "quince "
                                End If
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) > "5" Then
                                    Ld_Valor = "N"
                                    Num_Letra = Num_Letra & "dieci"
                                End If
                            ' A tens digit of 2 followed by a non-zero unit gives "veinti" joined
                            ' to the units word, as in 23 reading "veintitres "; 3 to 9 instead
                            ' add the tens word and "y ".
                            Case "2"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "veinte "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "veinti"
                                    Ld_Valor = "N"
                                End If
                            Case "3"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "treinta "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "treinta y "
                                    Ld_Valor = "N"
                                End If
                            Case "4"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "cuarenta "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "cuarenta y "
                                    Ld_Valor = "N"
                                End If
                            Case "5"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "cincuenta "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "cincuenta y "
                                    Ld_Valor = "N"
                                End If
                            Case "6"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "sesenta "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "sesenta y "
                                    Ld_Valor = "N"
                                End If
                            Case "7"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "setenta "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "setenta y "
                                    Ld_Valor = "N"
                                End If
                            Case "8"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "ochenta "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "ochenta y "
                                    Ld_Valor = "N"
                                End If
                            Case "9"
                                If Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)) + 1, 1) = "0" Then
                                    Num_Letra = Num_Letra & "noventa "
                                    Ld_Valor = "S"
                                Else
                                    Num_Letra = Num_Letra & "noventa y "
                                    Ld_Valor = "N"
                                End If
                            ' A zero tens digit clears the flag so the units word of the same
                            ' group is still spoken.
                            Case "0"
                                Ld_Valor = "N"
                        End Select
                    ' Units places of each group; the word is added only when the tens case left
                    ' Ld_Valor at "N".
                    Case 1, 4, 7
                        Select Case Mid(Wtemp_1, (Len(Wtemp_1) - (Li_I - 1)), 1)

                            Case "1"
                                ' A 1 in the lowest place reads "uno", elsewhere "un", so 1234.5
                                ' traces as "un " (place 4), "mil ", "doscientos ", "treinta y ",
                                ' "cuatro ".
                                If Ld_Valor = "N" Then
                                    If Li_I = 1 Then
                                        Num_Letra = Num_Letra & "uno "
                                    Else
                                        Num_Letra = Num_Letra & "un "
                                    End If
                                End If
                            Case "2"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "dos "
                                End If
                            Case "3"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "tres "
                                End If
                            Case "4"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "cuatro "
                                End If
                            Case "5"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "cinco "
                                End If
                            Case "6"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "seis "
                                End If
                            Case "7"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "siete "
                                End If
                            Case "8"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "ocho "
                                End If
                            Case "9"
                                If Ld_Valor = "N" Then
                                    Num_Letra = Num_Letra & "nueve "
                                End If
                        End Select
                End Select

                If Li_I = 4 Then
                    ' This tests positions 4 to 6 counted from the right, the thousands group.
                    ' "mil" is always added when the integer part has at most six characters.
                    If Len(Wtemp_1) <= 6 OrElse Mid(Wtemp_1, Len(Wtemp_1) - 5, 1) <> "0" OrElse Mid(Wtemp_1, Len(Wtemp_1) - 4, 1) <> "0" OrElse Mid(Wtemp_1, Len(Wtemp_1) - 3, 1) <> "0" Then
                        Num_Letra = Num_Letra & "mil "
                    End If
                End If

                ' "millón" is chosen only when the integer part is exactly seven characters
                ' beginning with 1; 1500000 traces as "un millón quinientos mil", since place 6
                ' gives "quinientos" and the thousands group is not all zero.
                If Li_I = 7 Then
                    If Len(Wtemp_1) = 7 And Mid(Wtemp_1, 1, 1) = "1" Then
                        Num_Letra = Num_Letra & "millón "
                    Else
                        Num_Letra = Num_Letra & "millones "
                    End If
                End If

            Next Li_I
            ' An integer part of 0 adds no word in the loop, so "cero" is supplied; 0.75 ends as
            ' "Cero  pesos 75/100 M.N ".
            If Num_Letra = "" Then Num_Letra = "cero "
            ' Num_Letra already ends in a space, so the result holds two spaces before "pesos", as
            ' in "Un mil doscientos treinta y cuatro  pesos 50/100 M.N ".
            Num_Letra = Num_Letra & " pesos "
            If Wtemp_2 <> "" Then
                ' A negative amount is worded "menos ... con NN" without the "/100 M.N" suffix.
                If Mid(Wtemp_1, 1, 1) = "-" Then
                    EnLetras = "menos " & Num_Letra & "con " & Wtemp_2
                Else
                    EnLetras = Num_Letra & Wtemp_2 & "/100 M.N "
                End If
            Else
                If Mid(Wtemp_1, 1, 1) = "-" Then
                    EnLetras = "menos " & Num_Letra
                Else
                    EnLetras = Num_Letra
                End If
            End If
        Else
            EnLetras = ""
        End If

        ' The empty out-of-range result is skipped here; otherwise the Mid$ statement overwrites
        ' the first character with its upper-case form in place.
        If Len(EnLetras) > 0 Then
            Mid$(EnLetras, 1, 1) = UCase(Mid$(EnLetras, 1, 1))
        End If
    End Function
    ''' <summary>
    ''' Reads the first six characters after removing "#" as RRGGBB pairs, so "#FF8000" gives 255,
    ''' 128, 0; alpha is always opaque.
    ''' </summary>
    Public Function ConvertToRbg(ByVal HexColor As String) As Color
        Dim r As String
        Dim g As String
        Dim b As String

        HexColor = Replace(HexColor, "#", "")
        ' Val stops at the first non-hex character and yields 0 for an empty pair, so a short or
        ' malformed string gives 0 for the missing parts rather than an error; an eight-character
        ' string puts its first pair into red.
        r = Val("&H" + Mid(HexColor, 1, 2))
        g = Val("&H" + Mid(HexColor, 3, 2))
        b = Val("&H" + Mid(HexColor, 5, 2))

        ConvertToRbg = Color.FromArgb(CInt(r), CInt(g), CInt(b))
    End Function

    ''' <summary>
    ''' Takes every tile off a touch screen's product panel and disposes it, with the picture of the
    ''' tile's button or of the buttons inside it.
    ''' </summary>
    Public Sub LiberaPanel(ByVal Panel As Control)
        ' Count - 1 sizes the array to exactly the number of tiles; an empty panel gives a
        ' zero-length array and the loop does nothing.
        Dim Controles(Panel.Controls.Count - 1) As Control
        ' The tiles are copied out before clearing because disposing a control removes it from its
        ' parent's collection, which would shift items while looping over the live collection.
        Panel.Controls.CopyTo(Controles, 0)
        Panel.Controls.Clear()
        For Each C As Control In Controles
            ' Disposing a Button does not release an Image assigned to it, so the picture is
            ' disposed here before the control itself.
            If TypeOf C Is Button AndAlso CType(C, Button).Image IsNot Nothing Then CType(C, Button).Image.Dispose()
            ' Only direct children of each tile are checked for pictures; C.Dispose below also
            ' disposes those children, but not images held deeper inside them.
            For Each B As Control In C.Controls
                If TypeOf B Is Button AndAlso CType(B, Button).Image IsNot Nothing Then CType(B, Button).Image.Dispose()
            Next
            C.Dispose()
        Next
    End Sub

End Module
