' Shared helpers that read INI settings and look up single database rows for clients, vendors,
' suppliers, inventory and receivable or payable entries. They also check a client's RFC and check
' that alternate item codes do not clash with existing ones. The row lookups each open their own
' SqlConnection through clsConexiones.Conexion, run one query, close the connection and return the
' first row. When no row matches, they return a new row built from the result's schema and
' detached from any table, so callers can read the named columns without testing for absence. If
' the connection cannot be opened, those lookups exit early and return Nothing. Validation
' problems are shown to the user in message boxes, and the method returns False.
Imports System.Data.SqlClient
Imports clsMensaje
Imports clsConexiones
Imports clsSyncRenreRo


Public Class clsProcedures

    Private Mensaje As clsMensaje.clsMensaje

    ''' <summary>
    ''' Wraps ClsIni: it points the reader at Archivo and passes ValorDeft through to GetString as
    ''' the fallback for a missing Seccion or Campo. Callers in this class pass False as the
    ''' default, so it arrives here as the string "False".
    ''' </summary>
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, _
                              ByVal Campo As String, ByVal ValorDeft As String) As String

        Dim Ini As New ClsIni

        Ini.FileName = Archivo
        ObtenerDatosIni = Ini.GetString(Seccion, Campo, ValorDeft)
        Ini = Nothing
    End Function
    ''' <summary>
    ''' Returns the folder of the assembly that contains this class. When the class lives in a
    ''' library, that folder is the library's folder, which need not be the host executable's
    ''' folder.
    ''' </summary>
    Public Function AppPath() As String

        Dim ruta As String

        ruta = System.Reflection.Assembly.GetExecutingAssembly.Location
        AppPath = System.IO.Path.GetDirectoryName(ruta)

    End Function


    Public Sub EnviarExistenciasCloud()

        Dim CambioSinc As Boolean
        ' The INI value comes back as a string and is converted to Boolean implicitly. The entry
        ' must therefore read like True or False; any other text throws InvalidCastException here.
        CambioSinc = ObtenerDatosIni(AppPath() & "\" & "Cloud.ini", "DATOS", "CAMBIOEXIST", False)
        If CambioSinc Then
            'Cambió la empresa Enviamos el archivo de existencias a SAP
            Dim Sincroniza As New clsSyncRenreRo.clsSyncRenreRo
            Dim Enviado As Boolean
            Enviado = Sincroniza.EnviaExist
        End If
    End Sub
    ''' <summary>
    ''' A client passes only if its row has a non-empty RFC and NOMBRE and, unless the CFDI33 flag
    ''' in Conf.ini is set, its RFC also passes ValidaRFC. Every early Exit Function, including a
    ''' failed connection, returns the default False.
    ''' </summary>
    Public Function ValidaCliente100(ByVal Cliente As String) As Boolean
        Dim CfdyComp As Boolean

        Dim Valido As Boolean = False
        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosCte As DataRow
        Dim RFCCliente As String
        Dim Mens As clsMensaje.clsMensaje
        Dim Res As Boolean

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        Datos = New DataTable
        ' Single quotes in the key are doubled so they stay inside the SQL literal.
        Datos = Acceso.LeerSQL("Select * from Clientes where Clave='" & Replace(Cliente, "'", "''") & "'", CnTemp)
        CnTemp.Close()
        ' Rows(0) requires that the Clave exist; an unknown client raises an exception here
        ' instead of returning False.
        DatosCte = Datos.Rows(0)

        CfdyComp = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "CFDI33", False)

        Mens = New clsMensaje.clsMensaje
        If Len(DatosCte("RFC")) = 0 Then
            Mens.Mensaje("Debes especificar el RFC del Cliente.", , True, False, True)
            Exit Function
        Else
            RFCCliente = DatosCte("RFC")
        End If

        If Len(DatosCte("NOMBRE")) = 0 Then
            Mens.Mensaje("Debes especificar el Nombre del Cliente.", , True, False, True)
            Exit Function
        End If

        ' With the CFDI33 flag on, only the presence of RFC and NOMBRE is checked and the RFC
        ' format check is skipped.
        If CfdyComp Then
            Valido = True
        Else
            'Validar RFC
            Res = ValidaRFC(RFCCliente)
            If Not Res Then
                Mens.Mensaje("El RFC de Cliente es incorrecto.", , True, False, True)
                Exit Function
            Else
                Valido = True
            End If

        End If

        Return Valido

    End Function

    ''' <summary>
    ''' Checks only the length and the character class of the leading positions; it does not check
    ''' dates or the check digit. For example, "ABCD800101XY1" (13 characters) passes because
    ''' positions 1-4 are letters and positions 5-10 are digits.
    ''' </summary>
    Public Function ValidaRFC(ByVal RFC) As Boolean

        Dim CK, pos As Integer

        Dim Correcto As Boolean = False

        ' The value is upper-cased first so that lowercase letters are caught by the A-Z (65 to
        ' 90) checks below.
        RFC = UCase(RFC)
        If Len(RFC) < 12 Then
            MsgBox("El RFC debe tener por lo menos una longitud de 12 carácteres.", MsgBoxStyle.Information)
            Exit Function
        End If
        If Len(RFC) > 13 Then
            MsgBox("El RFC no debe exceder la longitud de 13 carácteres.", MsgBoxStyle.Information)
            Exit Function
        End If

        If InStr(RFC, "-") <> 0 Then
            MsgBox("El RFC del Cliente tiene carácteres incorrectos.", MsgBoxStyle.Exclamation)
            Exit Function
        End If

        If Not (Len(RFC) = 13 Or Len(RFC) = 12) Then
            MsgBox("El RFC del Cliente debe ser de 12 o 13 carácteres.", MsgBoxStyle.Exclamation)
            Exit Function
        End If

        ' For 13 characters, positions 1-4 must not be digits and positions 5-10 must not be
        ' letters A-Z. Characters outside both sets, such as Ñ or &, are accepted anywhere.
        If Len(RFC) = 13 Then
            For pos = 1 To Len(RFC)
                Select Case pos
                    Case 1, 2, 3, 4
                        For CK = 0 To 9
                            ' Trim is needed because Str puts a leading space before positive
                            ' numbers, so Str(5) is " 5".
                            If Mid(RFC, pos, 1) = Trim(Str(CK)) Then
                                MsgBox("RFC Incorrecto.", MsgBoxStyle.Information)
                                Exit Function
                            End If
                        Next CK
                    Case 5, 6, 7, 8, 9, 10
                        For CK = 65 To 90
                            If Mid(RFC, pos, 1) = Chr(CK) Then
                                MsgBox("RFC Incorrecto.", MsgBoxStyle.Information)
                                Exit Function
                            End If
                        Next
                End Select
            Next pos
        ElseIf Len(RFC) = 12 Then
            For pos = 1 To Len(RFC)
                Select Case pos
                    Case 1, 2, 3
                        For CK = 0 To 9
                            If Mid(RFC, pos, 1) = Trim(Str(CK)) Then
                                MsgBox("RFC Incorrecto.", MsgBoxStyle.Information)
                                Exit Function
                            End If
                        Next CK
                    Case 4, 5, 6, 7, 8, 9
                        For CK = 65 To 90
                            If Mid(RFC, pos, 1) = Chr(CK) Then
                                MsgBox("RFC Incorrecto.", MsgBoxStyle.Information)
                                Exit Function
                            End If
                        Next
                End Select
            Next
        End If

        Correcto = True

        Return Correcto

    End Function

    ''' <summary>
    ''' A missing vendor yields a detached row with NOMBRE "" and COMISION 0, so callers can always
    ''' read both columns.
    ''' </summary>
    Public Function BuscaVendedor(ByVal Clave As String) As DataRow
        Dim Nombre As DataRow

        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosV As DataRow

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        Datos = Acceso.LeerSQL("SELECT NOMBRE, COMISION FROM VENDEDORES WHERE CLAVE='" & Replace(Clave, "'", "''") & "'", CnTemp)
        CnTemp.Close()
        If Datos.Rows.Count > 0 Then
            Nombre = Datos.Rows(0)
        Else
            DatosV = Datos.NewRow
            DatosV("NOMBRE") = ""
            DatosV("COMISION") = 0
            Nombre = DatosV
        End If

        Return Nombre

    End Function

    ''' <summary>
    ''' CxC selects the CXC table filtered by Cliente; otherwise the CXP table is filtered by
    ''' Proveedor. Both queries keep only rows with cabeza=1.
    ''' </summary>
    Public Function BuscaReferencia(ByVal ClieProv As String, ByVal Referencia As String, ByVal CxC As Boolean, ByVal CxP As Boolean) As DataRow
        Dim Ref As DataRow

        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosV As DataRow
        Dim Consulta As String

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        If CxC Then
            Consulta = "Select FECHA, CARGO, ABONO, SALDO, EMPRESA FROM CXC where Referencia='" & Replace(Referencia, "'", "''") & "' and Cliente='" & Replace(ClieProv, "'", "''") & "' and cabeza=1"
        Else
            Consulta = "Select FECHA, CARGO, ABONO, SALDO, EMPRESA FROM CXP where Referencia='" & Replace(Referencia, "'", "''") & "' and Proveedor='" & Replace(ClieProv, "'", "''") & "' and cabeza=1"
        End If

        Datos = Acceso.LeerSQL(Consulta, CnTemp)
        If Datos.Rows.Count > 0 Then
            Ref = Datos.Rows(0)
        Else
            ' This placeholder row has no values set, so every column reads as DBNull.
            DatosV = Datos.NewRow
            Ref = DatosV
        End If
        CnTemp.Close()

        Return Ref

    End Function
    ''' <summary>
    ''' Generic single-row lookup for up to five columns of Tabla; empty optional column names are
    ''' ignored.
    ''' </summary>
    Public Function BuscaCampo(ByVal Tabla As String, ByVal CampoLlave As String, ByVal ValoraBuscar As String, _
                              ByVal Campo1 As String, Optional ByVal Campo2 As String = "", _
                              Optional ByVal Campo3 As String = "", Optional ByVal Campo4 As String = "", _
                              Optional ByVal Campo5 As String = "") As DataRow

        Dim Camp As DataRow
        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosV As DataRow

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        Datos = Acceso.Leer(Tabla, CampoLlave, ValoraBuscar, CnTemp, Campo1, Campo2, Campo3, Campo4, Campo5)

        If Datos.Rows.Count > 0 Then
            Camp = Datos.Rows(0)
        Else
            ' Each requested column in the placeholder row gets an empty string, whatever the
            ' column's type in the result schema.
            DatosV = Datos.NewRow
            DatosV(Campo1) = ""
            If Len(Campo2) > 0 Then DatosV(Campo2) = ""
            If Len(Campo3) > 0 Then DatosV(Campo3) = ""
            If Len(Campo4) > 0 Then DatosV(Campo4) = ""
            If Len(Campo5) > 0 Then DatosV(Campo5) = ""
            Camp = DatosV
        End If

        CnTemp.Close()
        Return Camp

    End Function
    Public Function BuscaEmail(ByVal Cliente As String) As String

        BuscaEmail = ""
        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosV As DataRow

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        ' The lookup runs against Clientes. Both a missing client and a failed connection
        ' return "".
        Datos = Acceso.LeerSQL("Select EMAIL from Clientes where clave='" & Replace(Cliente, "'", "''") & "'", CnTemp)

        If Datos.Rows.Count > 0 Then
            DatosV = Datos.Rows(0)
            ' DBNull.ToString returns an empty string, so a client whose EMAIL is null also yields
            ' "".
            BuscaEmail = DatosV(0).ToString()
        End If

        CnTemp.Close()

        Return BuscaEmail

    End Function
    ''' <summary>
    ''' Same lookup and placeholder rules as BuscaCampo, fixed to the Inventario table keyed by
    ''' Codigo.
    ''' </summary>
    Public Function BuscaCodigo(ByVal Codigo As String, _
                              ByVal Campo1 As String, Optional ByVal Campo2 As String = "", _
                              Optional ByVal Campo3 As String = "", Optional ByVal Campo4 As String = "", _
                              Optional ByVal Campo5 As String = "") As DataRow

        Dim Camp As DataRow
        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosV As DataRow

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        Datos = Acceso.Leer("Inventario", "Codigo", Codigo, CnTemp, Campo1, Campo2, Campo3, Campo4, Campo5)

        If Datos.Rows.Count > 0 Then
            Camp = Datos.Rows(0)
        Else
            DatosV = Datos.NewRow
            DatosV(Campo1) = ""
            If Len(Campo2) > 0 Then DatosV(Campo2) = ""
            If Len(Campo3) > 0 Then DatosV(Campo3) = ""
            If Len(Campo4) > 0 Then DatosV(Campo4) = ""
            If Len(Campo5) > 0 Then DatosV(Campo5) = ""
            Camp = DatosV
        End If

        CnTemp.Close()
        Return Camp

    End Function

    ''' <summary>
    ''' Reads Proveedores by Clave, closing the connection before inspecting the result.
    ''' </summary>
    Public Function BuscaProveedor(ByVal Clave As String, ByVal Campo1 As String, Optional ByVal Campo2 As String = "", _
                                   Optional ByVal Campo3 As String = "", Optional ByVal Campo4 As String = "", _
                                   Optional ByVal Campo5 As String = "") As DataRow

        Dim Prov As DataRow


        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosP As DataRow

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        Datos = Acceso.Leer("Proveedores", "Clave", Clave, CnTemp, Campo1, Campo2, Campo3, Campo4, Campo5)
        CnTemp.Close()
        If Datos.Rows.Count > 0 Then
            Prov = Datos.Rows(0)
        Else
            DatosP = Datos.NewRow
            DatosP(Campo1) = ""
            ' Campo2 receives a value only when it is DIAS_CREDITO, which gets 0; any other Campo2
            ' name stays DBNull in the placeholder row.
            If Campo2 = "DIAS_CREDITO" Then DatosP(Campo2) = 0
            If Len(Campo3) > 0 Then DatosP(Campo3) = ""
            If Len(Campo4) > 0 Then DatosP(Campo4) = ""
            If Len(Campo5) > 0 Then DatosP(Campo5) = ""
            Prov = DatosP
        End If

        Return Prov

    End Function

    ''' <summary>
    ''' Mirrors BuscaProveedor on the Clientes table, including the DIAS_CREDITO rule for Campo2.
    ''' </summary>
    Public Function BuscaCliente(ByVal Clave As String, ByVal Campo1 As String, Optional ByVal Campo2 As String = "", _
                                   Optional ByVal Campo3 As String = "", Optional ByVal Campo4 As String = "", _
                                   Optional ByVal Campo5 As String = "") As DataRow

        Dim Client As DataRow


        Dim Acceso As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlConnection
        Dim Datos As DataTable
        Dim DatosC As DataRow

        If Not Acceso.Conexion(CnTemp) Then Exit Function

        Datos = Acceso.Leer("Clientes", "Clave", Clave, CnTemp, Campo1, Campo2, Campo3, Campo4, Campo5)
        CnTemp.Close()
        If Datos.Rows.Count > 0 Then
            Client = Datos.Rows(0)
        Else
            DatosC = Datos.NewRow
            DatosC(Campo1) = ""
            If Campo2 = "DIAS_CREDITO" Then DatosC(Campo2) = 0
            If Len(Campo3) > 0 Then DatosC(Campo3) = ""
            If Len(Campo4) > 0 Then DatosC(Campo4) = ""
            If Len(Campo5) > 0 Then DatosC(Campo5) = ""
            Client = DatosC
        End If

        Return Client

    End Function

    ''' <summary>
    ''' Checks each proposed alternate code in the first column of dtAlt and stops at the first
    ''' clash. For an active Inventario code, the result is the code itself. For an alternate
    ''' already registered under a different main code, the result is a sentence naming both codes.
    ''' An empty string means no clash or no connection.
    ''' </summary>
    Public Function ChocaCodigo(ByVal Codigo As String, ByVal dtAlt As DataTable) As String
        Dim rw As DataRow

        ChocaCodigo = ""
        Dim Cn As New SqlConnection
        Dim Acceso As New clsConexiones.clsConexiones
        Dim cm As SqlCommand
        Dim sql As String

        If Not Acceso.Conexion(Cn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        ' Only the connection object is still needed; Cn stays open and is closed at Salir.
        Acceso = Nothing

        For Each rw In dtAlt.Rows
            sql = "Select Descripcion from Inventario where codigo=@Codigo AND STATUS='A'"
            cm = New SqlCommand(sql, Cn)
            cm.Parameters.AddWithValue("@Codigo", rw(0).ToString())
            With cm.ExecuteReader
                Do While .Read
                    ChocaCodigo = rw(0)
                    GoTo Salir
                Loop
                ' The reader must be closed before the next ExecuteReader on the same connection,
                ' since SqlConnection allows one open reader at a time unless multiple active
                ' result sets are enabled.
                .Close()
            End With
            sql = "Select Codigo from Alternos where CodAlterno=@Alterno and CODIGO <> @Codigo"
            cm = New SqlCommand(sql, Cn)
            cm.Parameters.AddWithValue("@Alterno", rw(0).ToString())
            ' A Nothing Codigo is sent as an empty string, so any row in Alternos with that
            ' alternate code then counts as belonging to another code.
            cm.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            With cm.ExecuteReader
                Do While .Read
                    ChocaCodigo = "El código alterno " & rw(0) & " pertenece al código " & .Item(0)
                    GoTo Salir
                Loop
                .Close()
            End With
        Next
' Both the clash exits and normal completion of the loop arrive here, so the connection is closed
' on each path that gets past the connection check.
Salir:
        Cn.Close()
    End Function

End Class
