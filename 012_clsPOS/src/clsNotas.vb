' Writes point-of-sale documents to SQL Server: sale, payment and return headers with their item
' rows, income and expense movements, and cut headers, plus general query and execute helpers.
' Each write method turns a DataTable row into an INSERT. The column list comes from the table's
' column names, bracketed by NombreColumna, and the values are @p0, @p1… parameters added by
' AgregaParametro. Booleans become 1/0, a column named FECHA becomes yyyyMMdd text, and other
' dates become the current time. Methods ending in Atomico use a connection and transaction passed
' in by the caller and never open, commit or close them, so a caller can group a header, its items
' and its movements in one transaction. The other methods open their own connection from the
' CADENACONEXION key of Conf.ini in the assembly's folder.
Imports System.Data.SqlClient

Public Class clsNotas

    ''' <summary>
    ''' Opens a connection into the ByRef Cnl, so the caller receives the opened object, and returns
    ''' True. If the ini key is empty or Open fails, it shows a message box and returns False.
    ''' </summary>
    Function Conexion(ByRef Cnl As SqlConnection) As Boolean
        Dim Cnn As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CADENACONEXION", "")
        If Len(Cnn) = 0 Then
            MsgBox("DEBES ESPECIFICAR LA CADENA DE CONEXION EN EL ARCHIVO CONF.INI", MsgBoxStyle.Critical)
            Return False
        End If

        If Len(Cnn) = 0 Then
            MsgBox("No se ha especificado la cadena de conexión en el archivo Conf.ini," _
                   & " Seccion [DATOS], CADENACONEXION = ?????")
            Return False
        End If

        ' When Conexion.udl exists next to the assembly, its text replaces the ini string. It is
        ' cut to start one character before the first "Password", or else before "Integrated",
        ' which drops the text ahead of that point.
        If System.IO.File.Exists(AppPath() & "\Conexion.udl") Then
            Cnn = System.IO.File.ReadAllText(AppPath() & "\Conexion.udl")

            If InStr(Cnn, "Password") > 0 Then
                Cnn = Mid(Cnn, InStr(Cnn, "Password") - 1)
            Else
                Cnn = Mid(Cnn, InStr(Cnn, "Integrated") - 1)
            End If
        End If

        Try
            Cnl = New SqlConnection(Cnn)
            Cnl.Open()
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts the first row of Cabeza into CORTEZ and returns the ID of the new cut (its callers stamp the sales
    ''' with it). It returns 0 when no connection could be opened. The column list comes from the DataTable, so
    ''' its column names must match CORTEZ.
    ''' </summary>
    Function GrabarCorteZ(Cabeza As DataTable) As Long
        Dim Idx As Integer
        Dim Row As DataRow
        Dim Cols As String, ValCols As String
        Dim Param As String
        Dim Cnl As New SqlConnection
        Dim Cmd As SqlCommand
        ' The connection comes from clsConexiones.clsConexiones.Conexion, not from this class's
        ' Conexion, so it may read its settings differently.
        Dim Cx As New clsConexiones.clsConexiones
        Dim CtlCol As String
        Dim Ok As Long
        Dim Fecha As String, idCorte As Long

        Ok = 0
        If Not Cx.Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            ' Leaving here returns the Long default, 0, which is the failure value callers see.
            Exit Function
        End If

        Cmd = New SqlCommand
        ' Only the first row is written. A table with no rows makes this index throw before any
        ' SQL runs.
        Row = Cabeza.Rows(0)
        For Idx = 0 To Cabeza.Columns.Count - 1
            Cols = Cols & NombreColumna(Cabeza.Columns(Idx).ColumnName) & ","
            If Cabeza.Columns(Idx).ColumnName = "TIPO" Then
                CtlCol = Row.Item("TIPO")
            End If
            If Cabeza.Columns(Idx).DataType Is GetType(System.String) Then
                ValCols = ValCols & AgregaParametro(Cmd, Row.Item(Idx).ToString) & ","
            ElseIf Cabeza.Columns(Idx).DataType Is GetType(System.DateTime) Then
                ' Assigning the DateTime to a String uses VB's conversion, which gives only the
                ' date text when the time is midnight. Text of 10 characters or fewer is taken as
                ' dd/MM/yyyy, and characters 7–10, 4–5 and 1–2 are put in order as year, month and
                ' day for yyyyMMdd. Longer text, which includes a time, is sent as it is.
                If Cabeza.Columns(Idx).ColumnName = "FECHA" Then
                    Fecha = Row.Item(Idx)
                    If Len(Fecha) > 10 Then
                    Else
                        Fecha = Mid(Fecha, 7, 4) & Mid(Fecha, 4, 2) & Mid(Fecha, 1, 2)
                    End If

                    ValCols = ValCols & AgregaParametro(Cmd, Fecha) & ","
                Else
                    ' Any DateTime column other than FECHA gets the current clock time as HH:mm:ss
                    ' text, and the row's own value is ignored.
                    ValCols = ValCols & AgregaParametro(Cmd, Date.Now.ToString("HH:mm:ss")) & ","
                End If
            ElseIf Cabeza.Columns(Idx).DataType Is GetType(System.Boolean) Then
                ' Booleans are sent as the integers 1 and 0.
                If Row.Item(Idx) = True Then
                    ValCols = ValCols & AgregaParametro(Cmd, 1) & ","
                Else
                    ValCols = ValCols & AgregaParametro(Cmd, 0) & ","
                End If

            Else
                ValCols = ValCols & AgregaParametro(Cmd, Row.Item(Idx)) & ","
            End If
        Next

        ' Removes the trailing comma left by the loop. Both lists end with one because every
        ' column adds exactly one entry to each.
        ValCols = ValCols.Substring(0, ValCols.Length - 1)
        Cols = Cols.Substring(0, Cols.Length - 1)

        Param = "Insert into CORTEZ (" + Cols + ") VALUES (" + ValCols + ")"

        Cmd.CommandText = Param
        Cmd.Connection = Cnl

        ' ExecuteNonQuery returns the number of rows inserted, 1 for this single-row insert, so 0
        ' means nothing was written and the ID lookup is skipped.
        Ok = Cmd.ExecuteNonQuery
        If Ok <> 0 Then
            ' The new ID is read as the largest id in CORTEZ by a separate statement after the
            ' insert.
            Cmd = New SqlCommand("Select Max(id) from CORTEZ", Cnl)
            idCorte = Cmd.ExecuteScalar
        End If
        Return idCorte
    End Function

    ''' <summary>
    ''' Inserts the first Cabeza row into CABEZAS, CABEZAS_PAGOS or CABEZAS_DEVS and every Partidas
    ''' row into the matching PARTIDAS table, inside the caller's transaction. It returns the new
    ''' header's identity. Errors are not caught, so they reach the caller, which holds the
    ''' transaction.
    ''' </summary>
    Function GrabaDoctoAtomico(Cabeza As DataTable, Partidas As DataTable, cnl As SqlConnection,
                               trans As SqlTransaction, Optional EsCobro As Boolean = False,
                               Optional Devolucion As Boolean = False) As Long

        Dim Row As DataRow
        Dim Cols As String, ValCols As String
        Dim Param As String
        Dim Cmd As SqlCommand
        Dim ValID As Long
        Dim Fecha As String
        Dim Tipo As String
        Dim CajaPagos As String
        Dim Tabla As String = ""

        GrabaDoctoAtomico = 0
        ValID = 0

        If EsCobro Then
            Tabla = "_PAGOS"
        End If

        ' This check runs after the EsCobro one, so when both flags are True the return tables
        ' (_DEVS) are used.
        If Devolucion Then
            Tabla = "_DEVS"
        End If

        Dim ColIdx As Integer, RowIdx As Integer
        'LLENA EL ENCABEZADO

        Row = Cabeza.Rows(0)
        Cmd = New SqlCommand()

        For ColIdx = 0 To Cabeza.Columns.Count - 1
            Cols = Cols & NombreColumna(Cabeza.Columns(ColIdx).ColumnName) & ","
            If Cabeza.Columns(ColIdx).ColumnName = "TIPO" Then
                Tipo = Row.Item("TIPO")
            ElseIf Cabeza.Columns(ColIdx).ColumnName = "CAJA" Then
                CajaPagos = Row.Item("CAJA")
            End If
            If Cabeza.Columns(ColIdx).DataType Is GetType(System.String) Then
                ValCols = ValCols & AgregaParametro(Cmd, Row.Item(ColIdx).ToString) & ","
            ElseIf Cabeza.Columns(ColIdx).DataType Is GetType(System.DateTime) Then
                If Cabeza.Columns(ColIdx).ColumnName = "FECHA" Then
                    Fecha = Row.Item(ColIdx)
                    If Len(Fecha) > 10 Then
                    Else
                        Fecha = Mid(Fecha, 7, 4) & Mid(Fecha, 4, 2) & Mid(Fecha, 1, 2)
                    End If

                    ValCols = ValCols & AgregaParametro(Cmd, Fecha) & ","
                Else
                    ValCols = ValCols & AgregaParametro(Cmd, Date.Now.ToString("HH:mm:ss")) & ","
                End If
            ElseIf Cabeza.Columns(ColIdx).DataType Is GetType(System.Boolean) Then
                If Row.Item(ColIdx) = True Then
                    ValCols = ValCols & AgregaParametro(Cmd, 1) & ","
                Else
                    ValCols = ValCols & AgregaParametro(Cmd, 0) & ","
                End If
            Else
                ValCols = ValCols & AgregaParametro(Cmd, Row.Item(ColIdx)) & ","
            End If
        Next

        ValCols = ValCols.Substring(0, ValCols.Length - 1)
        Cols = Cols.Substring(0, Cols.Length - 1)

        ' The batch ends with select Scope_Identity(), so ExecuteScalar returns the identity made
        ' by this insert in this scope rather than by inserts from other sessions.
        Param = "Insert into CABEZAS" + Tabla + " (" + Cols + ") " _
                   + " VALUES (" + ValCols + "); select Scope_Identity();"

        Cmd.CommandText = Param
        Cmd.Connection = cnl
        ' ADO.NET requires the command's Transaction to match the connection's pending
        ' transaction; without this line the command throws.
        Cmd.Transaction = trans
        ValID = Cmd.ExecuteScalar

        'Actualiza las partidas con el ID

        Cols = ""
        ' Clears the header's value list before it is reused for the items; Cols is cleared just
        ' above.
        ValCols = ""
        For RowIdx = 0 To Partidas.Rows.Count - 1
            Row = Partidas.Rows(RowIdx)
            ' Writes the header ID into the caller's DataTable, so Partidas must have an IDVENTA
            ' column, and it keeps the ID after the call.
            Row("IDVENTA") = ValID
            ' A new command for each item restarts the parameter names at @p0, because
            ' AgregaParametro numbers them from the command's current count.
            Cmd = New SqlCommand()

            For ColIdx = 0 To Partidas.Columns.Count - 1
                ' The column list is built only while the first row is processed and reused for
                ' the later rows, since every row of the table has the same columns.
                If RowIdx = 0 Then
                    Cols = Cols & NombreColumna(Partidas.Columns(ColIdx).ColumnName) & ","
                End If

                ' Resets the value list at the first column of each row, so one row's parameters
                ' never carry into the next.
                If ColIdx = 0 Then
                    ValCols = ""
                End If

                If Partidas.Columns(ColIdx).DataType Is GetType(System.String) Then
                    ValCols = ValCols & AgregaParametro(Cmd, Row.Item(ColIdx).ToString) & ","
                ElseIf Partidas.Columns(ColIdx).DataType Is GetType(System.DateTime) Then
                    ' Every DateTime item column gets the current time as "dd/MMM/yy HH:mm:ss"
                    ' text, ignoring the row value. MMM gives the month abbreviation of the
                    ' current culture.
                    ValCols = ValCols & AgregaParametro(Cmd, Date.Now.ToString("dd/MMM/yy HH:mm:ss")) & ","
                ElseIf Partidas.Columns(ColIdx).DataType Is GetType(System.Boolean) Then
                    If Row.Item(ColIdx) = True Then
                        ValCols = ValCols & AgregaParametro(Cmd, 1) & ","
                    Else
                        ValCols = ValCols & AgregaParametro(Cmd, 0) & ","
                    End If
                Else
                    ValCols = ValCols & AgregaParametro(Cmd, Row.Item(ColIdx)) & ","
                End If
            Next

            ValCols = ValCols.Substring(0, ValCols.Length - 1)
            ' The trailing comma is cut from Cols only once; later rows reuse the already trimmed
            ' list.
            If RowIdx = 0 Then Cols = Cols.Substring(0, Cols.Length - 1)

            Param = "Insert into PARTIDAS" + Tabla + " (" + Cols + ") VALUES " _
                                  & "(" + ValCols + ")"

            Cmd.CommandText = Param
            Cmd.Connection = cnl
            Cmd.Transaction = trans
            ' Each item is a separate INSERT on the same transaction, so a failed item throws and
            ' leaves the rollback decision to the caller.
            Cmd.ExecuteNonQuery()
        Next

        GrabaDoctoAtomico = ValID

    End Function

    Private Function AgregaParametro(Cmd As SqlCommand, Valor As Object) As String
        Dim Nombre As String = "@p" & Cmd.Parameters.Count
        Cmd.Parameters.AddWithValue(Nombre, Valor)
        Return Nombre
    End Function

    ''' <summary>
    ''' Wraps the name in brackets and doubles any closing bracket inside it, so a]b becomes [a]]b],
    ''' and the name cannot end the identifier early.
    ''' </summary>
    Private Function NombreColumna(Nombre As String) As String
        Return "[" & Nombre.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' DataColumnCollection returns Nothing for an unknown name instead of throwing, which this
    ''' relies on.
    ''' </summary>
    Private Function ExisteColumna(Columna As String, dt As DataTable) As Boolean
        If dt.Columns.Item(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Inserts every row of Ingresos into INGRESOS_EGRESOS in the caller's transaction. Before each
    ''' insert it stamps the row with the sale ID, date, time, user, register and collector flag. It
    ''' returns the row count of the last insert only, or 0 when the table is empty.
    ''' </summary>
    Function GrabaIngresoEgresoAtomico(Ingresos As DataTable, Fecha As Date, cnl As SqlConnection, trans As SqlTransaction,
                             Optional IDVenta As Long = 0, Optional Cobrador As Boolean = False, Optional UsrDevolucion As String = "") As Integer
        Dim Row As DataRow
        Dim Cols As String, ValCols As String
        Dim Param As String
        Dim Cmd As SqlCommand
        Dim Ok As Integer
        Dim TmpStr As String
        Ok = 0

        Dim ColID As New DataColumn
        Dim ColFecha As New DataColumn
        Dim ColHora As New DataColumn
        Dim ColCobrador As New DataColumn
        ' The five extra columns are added together only when IDVENTA is missing. A table that
        ' already has IDVENTA must also have FECHA, HORA, COBRADOR and USUARIO. CAJA is never
        ' added here, so Ingresos must already have it.
        If Not ExisteColumna("IDVENTA", Ingresos) Then
            ColID.DataType = GetType(System.Int32)
            ColID.ColumnName = "IDVENTA"
            Ingresos.Columns.Add(ColID)

            ColFecha.DataType = GetType(System.DateTime)
            ColFecha.ColumnName = "FECHA"
            Ingresos.Columns.Add(ColFecha)


            ColHora.DataType = GetType(System.DateTime)
            ColHora.ColumnName = "HORA"
            Ingresos.Columns.Add(ColHora)

            ColCobrador.DataType = GetType(System.Boolean)
            ColCobrador.ColumnName = "COBRADOR"
            Ingresos.Columns.Add(ColCobrador)

            ' Added without a type, so USUARIO is a String column and is sent as text.
            Ingresos.Columns.Add("USUARIO")
        End If

        Dim RowIdx As Integer = 0
        Dim ColIdx As Integer, Fecha2 As String
        For Each Row In Ingresos.Rows

            Row.Item("IDVENTA") = IDVenta
            Row.Item("FECHA") = Fecha
            ' HORA is filled here, but the loop below sends the current time text for every
            ' non-FECHA DateTime column, so this stored value is not what gets inserted.
            Row.Item("HORA") = TimeOfDay()
            ' A non-empty UsrDevolucion is recorded as the user instead of the global user.
            If UsrDevolucion <> "" Then
                Row.Item("USUARIO") = UsrDevolucion
            Else
                Row.Item("USUARIO") = GlobalUsuario
            End If

            Row.Item("CAJA") = GlobalCaja
            Row.Item("COBRADOR") = Cobrador

            TmpStr = ""
            Cmd = New SqlCommand()
            For ColIdx = 0 To Ingresos.Columns.Count - 1
                ' As in GrabaDoctoAtomico, the column list is gathered on the first row and
                ' reused, and RowIdx counts rows only for this purpose.
                If RowIdx = 0 Then
                    Cols = Cols & NombreColumna(Ingresos.Columns(ColIdx).ColumnName) & ","
                End If
                If Ingresos.Columns(ColIdx).DataType Is GetType(System.String) Then
                    TmpStr = TmpStr & AgregaParametro(Cmd, Row.Item(ColIdx).ToString) & ","
                ElseIf Ingresos.Columns(ColIdx).DataType Is GetType(System.DateTime) Then

                    If Ingresos.Columns(ColIdx).ColumnName = "FECHA" Then
                        ' FECHA goes through the same dd/MM/yyyy to yyyyMMdd rearrangement as in
                        ' the header methods.
                        Fecha2 = Row.Item(ColIdx)
                        If Len(Fecha2) > 10 Then
                        Else
                            Fecha2 = Mid(Fecha2, 7, 4) & Mid(Fecha2, 4, 2) & Mid(Fecha2, 1, 2)
                        End If
                        TmpStr = TmpStr & AgregaParametro(Cmd, Fecha2) & ","
                    Else
                        TmpStr = TmpStr & AgregaParametro(Cmd, Date.Now.ToString("HH:mm:ss")) & ","
                    End If
                ElseIf Ingresos.Columns(ColIdx).DataType Is GetType(System.Boolean) Then
                    If Row.Item(ColIdx) = True Then
                        TmpStr = TmpStr & AgregaParametro(Cmd, 1) & ","
                    Else
                        TmpStr = TmpStr & AgregaParametro(Cmd, 0) & ","
                    End If
                Else
                    TmpStr = TmpStr & AgregaParametro(Cmd, Row.Item(ColIdx)) & ","
                End If
            Next
            TmpStr = TmpStr.Substring(0, TmpStr.Length - 1)
            If RowIdx = 0 Then Cols = Cols.Substring(0, Cols.Length - 1)
            Param = "Insert into INGRESOS_EGRESOS (" + Cols + ") VALUES (" + TmpStr + ")"
            Cmd.CommandText = Param
            Cmd.Connection = cnl
            Cmd.Transaction = trans
            ' Ok is overwritten on each row, so the return value reflects only the final insert.
            Ok = Cmd.ExecuteNonQuery
            RowIdx = RowIdx + 1
        Next
        Return Ok
    End Function

    ''' <summary>
    ''' Same insert as GrabaIngresoEgresoAtomico, but it always adds the six extra columns, CAJA
    ''' included. A table that already has any of them, for example one passed here twice, makes
    ''' Columns.Add throw a duplicate name exception.
    ''' </summary>
    Function GrabaIngresoAtomico(Ingresos As DataTable, Fecha As Date, cnl As SqlConnection, trans As SqlTransaction,
                             Optional IDVenta As Long = 0, Optional Cobrador As Boolean = False) As Integer
        Dim Row As DataRow
        Dim Cols As String, ValCols As String
        Dim Param As String
        Dim Cmd As SqlCommand
        Dim Ok As Integer
        Dim TmpStr As String
        Ok = 0

        Dim ColID As New DataColumn
        ColID.DataType = GetType(System.Int32)
        ColID.ColumnName = "IDVENTA"
        Ingresos.Columns.Add(ColID)

        Dim ColCaja As New DataColumn
        ' CAJA is typed Int32 here, so GlobalCaja must convert to an integer when it is assigned
        ' below.
        ColCaja.DataType = GetType(System.Int32)
        ColCaja.ColumnName = "CAJA"
        Ingresos.Columns.Add(ColCaja)

        Dim ColFecha As New DataColumn
        ColFecha.DataType = GetType(System.DateTime)
        ColFecha.ColumnName = "FECHA"
        Ingresos.Columns.Add(ColFecha)

        Dim ColHora As New DataColumn
        ColHora.DataType = GetType(System.DateTime)
        ColHora.ColumnName = "HORA"
        Ingresos.Columns.Add(ColHora)

        Dim ColCobrador As New DataColumn
        ColCobrador.DataType = GetType(System.Boolean)
        ColCobrador.ColumnName = "COBRADOR"
        Ingresos.Columns.Add(ColCobrador)

        Ingresos.Columns.Add("USUARIO")

        Dim RowIdx As Integer = 0
        Dim ColIdx As Integer, Fecha2 As String
        For Each Row In Ingresos.Rows

            Row.Item("IDVENTA") = IDVenta
            Row.Item("FECHA") = Fecha
            Row.Item("HORA") = TimeOfDay()
            ' Always records the global user; this method has no user override.
            Row.Item("USUARIO") = GlobalUsuario
            Row.Item("CAJA") = GlobalCaja
            Row.Item("COBRADOR") = Cobrador

            TmpStr = ""
            Cmd = New SqlCommand()
            For ColIdx = 0 To Ingresos.Columns.Count - 1
                If RowIdx = 0 Then
                    Cols = Cols & NombreColumna(Ingresos.Columns(ColIdx).ColumnName) & ","
                End If
                If Ingresos.Columns(ColIdx).DataType Is GetType(System.String) Then
                    TmpStr = TmpStr & AgregaParametro(Cmd, Row.Item(ColIdx).ToString) & ","
                ElseIf Ingresos.Columns(ColIdx).DataType Is GetType(System.DateTime) Then

                    If Ingresos.Columns(ColIdx).ColumnName = "FECHA" Then
                        Fecha2 = Row.Item(ColIdx)
                        If Len(Fecha2) > 10 Then
                        Else
                            Fecha2 = Mid(Fecha2, 7, 4) & Mid(Fecha2, 4, 2) & Mid(Fecha2, 1, 2)
                        End If
                        TmpStr = TmpStr & AgregaParametro(Cmd, Fecha2) & ","
                    Else
                        TmpStr = TmpStr & AgregaParametro(Cmd, Date.Now.ToString("HH:mm:ss")) & ","
                    End If
                ElseIf Ingresos.Columns(ColIdx).DataType Is GetType(System.Boolean) Then
                    If Row.Item(ColIdx) = True Then
                        TmpStr = TmpStr & AgregaParametro(Cmd, 1) & ","
                    Else
                        TmpStr = TmpStr & AgregaParametro(Cmd, 0) & ","
                    End If
                Else
                    TmpStr = TmpStr & AgregaParametro(Cmd, Row.Item(ColIdx)) & ","
                End If
            Next
            TmpStr = TmpStr.Substring(0, TmpStr.Length - 1)
            If RowIdx = 0 Then Cols = Cols.Substring(0, Cols.Length - 1)
            Param = "Insert into INGRESOS_EGRESOS (" + Cols + ") VALUES (" + TmpStr + ")"
            Cmd.CommandText = Param
            Cmd.Connection = cnl
            Cmd.Transaction = trans
            Ok = Cmd.ExecuteNonQuery
            RowIdx = RowIdx + 1
        Next
        Return Ok
    End Function

    ''' <summary>
    ''' Opens its own connection, fills a DataTable with the query's result and closes the
    ''' connection. It returns Nothing when no connection could be opened. The query text is sent as
    ''' it is.
    ''' </summary>
    Function LeerSQL(Query As String) As DataTable
        Dim Cnl As New SqlConnection
        Dim cmd As SqlCommand
        Dim Adap As SqlDataAdapter
        Dim Rs As DataTable
        LeerSQL = Nothing

        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If

        cmd = New SqlCommand(Query, Cnl)
        Adap = New SqlDataAdapter(cmd)
        Rs = New DataTable
        Adap.Fill(Rs)
        Cnl.Close()
        Return Rs
    End Function

    ''' <summary>
    ''' Runs the statement on the caller's connection and transaction and returns ExecuteNonQuery's
    ''' count. That count is -1 for statements that affect no rows.
    ''' </summary>
    Function EjecutaSQLAtomico(Query As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As Long
        Dim cmd As SqlCommand
        Dim OK As Long = 0

        cmd = New SqlCommand(Query, cnl)
        cmd.Transaction = Trans
        Ok = cmd.ExecuteNonQuery
        Return Ok
    End Function

    ''' <summary>
    ''' Reads one item's cost inside the caller's transaction. The USARCOSTO ini key, PROMEDIO by
    ''' default, chooses the column: PROMEDIO reads COSTO_PROM, and CAPTURADO reads CTO_PIVOTE.
    ''' </summary>
    Function DameCostoPromedio(ByVal Codigo As String, ByVal cnl As SqlConnection, ByVal trans As SqlTransaction) As Double

        Dim CostoProm As Double = 0
        Dim cmd As SqlCommand
        Dim Adap As SqlDataAdapter
        Dim Rs As DataTable
        Dim CostoCampo As String, TipoCosto As String

        TipoCosto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "USARCOSTO", "PROMEDIO")

        Rs = New DataTable

        If TipoCosto = "PROMEDIO" Then
            CostoCampo = "COSTO_PROM"
        ElseIf TipoCosto = "CAPTURADO" Then
            CostoCampo = "CTO_PIVOTE"
        End If

        cmd = New SqlCommand("Select " & CostoCampo & " from Inventario where Codigo=@Codigo", cnl)
        ' A Nothing code is sent as an empty string, so it matches only an item whose code is
        ' empty.
        cmd.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        cmd.Transaction = trans
        Adap = New SqlDataAdapter(cmd)
        Adap.Fill(Rs)

        ' Takes the first column of the first matching row; an unknown code gives a cost of 0.
        If Rs.Rows.Count > 0 Then
            CostoProm = Rs(0).Item(0)
        Else
            CostoProm = 0
        End If
        Return CostoProm
    End Function

    ''' <summary>
    ''' Opens its own connection for one statement and closes it afterwards. It returns 0 when no
    ''' connection could be opened.
    ''' </summary>
    Function EjecutaSQL(Query As String) As Long
        Dim Cnl As SqlConnection
        Dim cmd As SqlCommand
        Dim OK As Long = 0

        Cnl = New SqlConnection
        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If

        cmd = New SqlCommand(Query, Cnl)
        Ok = cmd.ExecuteNonQuery
        Cnl.Close()
        Return Ok
    End Function
    ''' <summary>
    ''' Returns the folder of the assembly that holds this class, which may differ from the running
    ''' program's folder, so Conf.ini and Conexion.udl are looked up next to this assembly.
    ''' </summary>
    Function AppPath() As String
        Dim Cad As String
        Cad = System.Reflection.Assembly.GetExecutingAssembly.Location
        Return System.IO.Path.GetDirectoryName(Cad)
    End Function
    ''' <summary>
    ''' Works like Conexion but does not use Conexion.udl. Its failure paths return Nothing, which
    ''' converts to False for this Boolean function.
    ''' </summary>
    Function ConexionNotas(ByRef Cnl As SqlConnection) As Boolean
        Dim Cnn As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CADENACONEXION", "")

        If Len(Cnn) = 0 Then
            MsgBox("DEBES ESPECIFICAR LA CADENA DE CONEXION EN EL ARCHIVO CONF.INI", MsgBoxStyle.Critical)
            Return Nothing
        End If

        If Len(Cnn) = 0 Then
            MsgBox("No se ha especificado la cadena de conexión en el archivo Conf.ini, Seccion [DATOS], CADENACONEXION = ?????")
            Exit Function
        End If

        Try
            Cnl = New SqlConnection(Cnn)
            Cnl.Open()
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            Return Nothing
        End Try
    End Function
End Class
