' Opens SQL Server connections from the connection string in Conf.ini, which is read from the
' folder of this assembly, and runs reads and writes against that database. LeerSQL opens its own
' connection through Conexion, fills a DataTable and closes the connection.
' GrabaIngresoEgresoAtomico and EjecutaSQLAtomico instead work on a connection and transaction
' that the caller has already opened, so the caller decides whether to commit or roll back.
' GrabaIngresoEgresoAtomico stamps sale, date, time, user, till and collector values onto each row
' and inserts every row into INGRESOS_EGRESOS.
Imports System.Data.SqlClient
Imports clsCxC.modCxC


Public Class clsNotas

    ''' <summary>
    ''' Cnl is ByRef, so the caller gets the opened connection back. On any failure a message box is
    ''' shown and False is returned.
    ''' </summary>
    Public Function Conexion(ByRef Cnl As SqlConnection) As Boolean

        Dim cadena As String
        cadena = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CADENACONEXION", "")

        If Len(cadena) = 0 Then
            MsgBox("DEBES ESPECIFICAR LA CADENA DE CONEXION EN EL ARCHIVO CONF.INI", MsgBoxStyle.Critical)
            Return False
        End If

        If Len(cadena) = 0 Then
            MsgBox("No se ha especificado la cadena de conexión en el archivo Conf.ini, Seccion [DATOS], CADENACONEXION = ?????")
            Return False
        End If

        Try
            Cnl = New SqlConnection(cadena)
            Cnl.Open()
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adds five columns to the caller's table, so the table must not already have them, and it
    ''' must already have a CAJA column. Rows are written one INSERT at a time inside trans.
    ''' </summary>
    Public Function GrabaIngresoEgresoAtomico(ByVal Ingresos As DataTable, ByVal Fecha As DateTime, ByVal cnl As SqlConnection, ByVal trans As SqlTransaction, Optional ByVal IDVenta As Long = 0, Optional ByVal Cobrador As Boolean = False) As Integer
        Dim i As Integer = 0
        Dim resultado As Integer = 0
        Dim Campos As String
        Dim Iterator As Integer

        Dim dc As DataColumn = New DataColumn("IDVENTA")
        dc.DataType = System.Type.GetType("System.Int32")
        Ingresos.Columns.Add(dc)

        dc = New DataColumn("FECHA")
        dc.DataType = System.Type.GetType("System.DateTime")
        Ingresos.Columns.Add(dc)

        dc = New DataColumn("HORA")
        dc.DataType = System.Type.GetType("System.DateTime")
        Ingresos.Columns.Add(dc)

        dc = New DataColumn("COBRADOR")
        dc.DataType = System.Type.GetType("System.Boolean")
        Ingresos.Columns.Add(dc)

        Ingresos.Columns.Add("USUARIO")

        Dim drr As DataRow
        Dim query As String, valores As String
        Dim fech As String
        For Each drr In Ingresos.Rows
            drr.Item("IDVENTA") = IDVenta
            drr.Item("FECHA") = Fecha
            drr.Item("HORA") = TimeOfDay
            drr.Item("USUARIO") = GlobalUsuario
            drr.Item("CAJA") = GlobalCaja
            drr.Item("COBRADOR") = Cobrador

            Dim parametros As New List(Of SqlParameter)
            valores = ""

            ' The column list is built only while i is 0, which is the first row. Later rows reuse
            ' it because every row shares the same columns.
            For Iterator = 0 To Ingresos.Columns.Count - 1
                If i = 0 Then
                    Campos += Ingresos.Columns(Iterator).ColumnName + ","
                End If

                ' Only string columns go through parameters, named by column index (@p0, @p1…).
                ' Dates, booleans and other types are written into the SQL text as literals.
                If Ingresos.Columns(Iterator).DataType = System.Type.GetType("System.String") Then
                    valores += "@p" + Iterator.ToString() + ","
                    parametros.Add(New SqlParameter("@p" + Iterator.ToString(), drr(Iterator).ToString()))
                ElseIf Ingresos.Columns(Iterator).DataType = System.Type.GetType("System.DateTime") Then
                    If Ingresos.Columns(Iterator).ColumnName = "FECHA" Then
                        fech = drr(Iterator)
                        ' Text of 10 characters or fewer is read as dd/MM/yyyy. Mid takes
                        ' characters 7–10 for the year, 4–5 for the month and 1–2 for the day,
                        ' which gives yyyyMMdd. Longer text is inserted as it is.
                        If Len(fech) > 10 Then

                        Else
                            fech = Mid(fech, 7, 4) + Mid(fech, 4, 2) + Mid(fech, 1, 2)
                        End If
                        valores += "'" + fech + "',"
                    Else
                        ' Every DateTime column other than FECHA, such as HORA, gets the current
                        ' clock time instead of the row's own value.
                        valores += "'" + DateTime.Now.ToString("HH:mm:ss") + "',"
                    End If
                ElseIf Ingresos.Columns(Iterator).DataType = System.Type.GetType("System.Boolean") Then
                    If drr(Iterator) = True Then
                        valores += "1 ,"
                    Else
                        valores += "0 ,"
                    End If
                Else
                    valores += drr(Iterator).ToString + ","
                End If


            Next
            ' Drops the trailing comma left by the loop.
            valores = valores.Substring(0, valores.Length - 1)
            If i = 0 Then
                Campos = Campos.Substring(0, Campos.Length - 1)
            End If
            query = "Insert into INGRESOS_EGRESOS (" + Campos + ") VALUES (" + valores + ")"

            Dim cmd = New SqlCommand()

            cmd = New SqlCommand(query, cnl)
            cmd.Transaction = trans
            cmd.Parameters.AddRange(parametros.ToArray())
            ' resultado is overwritten for each row, so the function returns the count from the
            ' last INSERT only. It returns 0 when the table has no rows.
            resultado = cmd.ExecuteNonQuery
            i = i + 1
        Next

        Return resultado
    End Function

    ''' <summary>
    ''' If no connection can be opened, Exit Function returns Nothing instead of a table.
    ''' </summary>
    Public Function LeerSQL(ByVal Query As String) As DataTable

        Dim Cnl As New SqlConnection()
        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If

        Dim Cmd As New SqlCommand(Query, Cnl)
        Dim Da As New SqlDataAdapter(Cmd)
        Dim Dt As New DataTable

        Try
            Da.Fill(Dt)
        Finally
            ' The Finally block closes the connection even when Fill throws.
            Cnl.Close()
        End Try

        Return Dt
    End Function

    ''' <summary>
    ''' The command joins the caller's transaction and returns the number of affected rows. The
    ''' connection is left open.
    ''' </summary>
    Public Function EjecutaSQLAtomico(ByVal Query As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As Long

        Dim Cmd As New SqlCommand(Query, cnl)
        Cmd.Transaction = Trans
        Return Cmd.ExecuteNonQuery

    End Function

    Public Function AppPath() As String
        Dim Ejecutable As String
        ' Location is the path of this assembly, so Conf.ini must sit next to that DLL.
        Ejecutable = System.Reflection.Assembly.GetExecutingAssembly().Location
        Return System.IO.Path.GetDirectoryName(Ejecutable)
    End Function

    Public Function ConexionNotas(ByRef Cnl As SqlConnection) As Boolean

        Dim cadena As String
        cadena = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CADENACONEXION", "")

        If Len(cadena) = 0 Then
            MsgBox("DEBES ESPECIFICAR LA CADENA DE CONEXION EN EL ARCHIVO CONF.INI", MsgBoxStyle.Critical)
            Return False
        End If

        If Len(cadena) = 0 Then
            MsgBox("No se ha especificado la cadena de conexión en el archivo Conf.ini, Seccion [DATOS], CADENACONEXION = ?????")
            Return False
        End If

        Try
            Cnl = New SqlConnection(cadena)
            Cnl.Open()
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try

    End Function

End Class
