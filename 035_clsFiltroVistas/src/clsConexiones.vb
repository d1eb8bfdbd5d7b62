' Wraps SQL Server access for the program. Each public method other than Conexion opens a fresh
' connection through Conexion, runs one or more commands, and closes that connection before a
' normal return, so no connection is shared between calls and the methods can be called in any
' order. Grabar, GrabarVarios and Modificar turn the columns of a DataTable into INSERT or UPDATE
' text, choosing a parameter or a literal by each column's type. Leer, LeerSQL and BuscaDefault
' read data back, while EjecutaSQL and AfectaSaldoCliente change it. IncrementaFolio picks a
' header table from TipoDoctos, finds the first unused folio and stores the one after it in
' Def_Doctos.
Imports System.Data.SqlClient
Public Class clsConexiones

    ''' <summary>
    ''' Connection string used by every call to Conexion; integrated security makes the login use
    ''' the Windows account of the running process.
    ''' </summary>
    Private strConexion As String = "Server=dbserver.example; database=renrero.net; integrated security=yes"

    ''' <summary>
    ''' Chooses which header table IncrementaFolio searches; its Select Case maps each member to one
    ''' *_CAB table.
    ''' </summary>
    Public Enum TipoDoctos
        dAlmacen
        dCompras
        dDevCompras
        dOrdenCompra
        dFacturas
        dRemisiones
        dPedidos
        dCotizaciones
        dDevoluciones
    End Enum
    ''' <summary>
    ''' Creates and opens a new connection into Cnl, which is ByRef so the caller's variable
    ''' receives it; any exception is caught and reported only as a False result.
    ''' </summary>
    Public Function Conexion(ByRef Cnl As SqlConnection) As Boolean
        Try

            Cnl = New SqlConnection(strConexion)
            Cnl.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
       
    End Function
    ''' <summary>
    ''' Inserts only the first row of dt into Tabla as one INSERT, using each column name as the
    ''' target field, so dt's column names must match the table's and dt needs at least one row.
    ''' Returns the count from ExecuteNonQuery, or 0 when no connection opens.
    ''' </summary>
    Public Function Grabar(ByVal Tabla As String, ByVal dt As DataTable) As Integer

        Dim Registros As Integer = 0
        Dim Cnl As New SqlClient.SqlConnection
        Dim Campos As String
        Dim Valores As String
        Dim Comando As SqlCommand

        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        Comando = New SqlClient.SqlCommand("", Cnl)
        Dim Dr As DataRow
        Dr = dt.Rows(0)

        ' Builds the field list and the VALUES list in step, naming parameters by column index:
        ' columns Nombre (String), Fecha (DateTime) and Activo (Boolean, True) give
        ' (Nombre,Fecha,Activo) VALUES (@p0,@p1,1 ).
        For I = 0 To dt.Columns.Count - 1
            If I = 22 Then Beep()

            Campos = Campos & dt.Columns(I).ColumnName & ","
            ' Strings are sent through ToString, so a DBNull becomes an empty string rather than
            ' NULL.
            If dt.Columns(I).DataType Is System.Type.GetType("System.String") Then
                Valores = Valores & "@p" & I & ","
                Comando.Parameters.AddWithValue("@p" & I, Dr(I).ToString)
            Else
                If dt.Columns(I).DataType Is System.Type.GetType("System.DateTime") Then
                    Valores = Valores & "@p" & I & ","
                    ' A null date is replaced by the current time; CObj gives both branches of If
                    ' the type Object.
                    Comando.Parameters.AddWithValue("@p" & I, If(IsDBNull(Dr(I)), CObj(Date.Now), Dr(I)))
                Else
                    ' Booleans go into the text as a literal 1 or 0 with no parameter, and DBNull
                    ' counts as 0.
                    If dt.Columns(I).DataType Is System.Type.GetType("System.Boolean") Then
                        If Not IsDBNull(Dr(I)) AndAlso Dr(I) = True Then
                            Valores = Valores & "1 ,"
                        Else
                            Valores = Valores & "0 ,"
                        End If
                    Else
                        Valores = Valores & "@p" & I & ","
                        Comando.Parameters.AddWithValue("@p" & I, Dr(I))
                    End If
                End If
            End If


        Next
        ' Removes the trailing comma that each loop pass leaves.
        Valores = Valores.Substring(0, Valores.Length - 1)
        Campos = Campos.Substring(0, Campos.Length - 1)
        Dim Consulta As String = "Insert into " & Tabla & "(" & Campos & ") VALUES (" & Valores & ")"

        Comando.CommandText = Consulta

        ' Finally closes the connection even when the insert throws, and the exception still
        ' reaches the caller.
        Try
            Registros = Comando.ExecuteNonQuery()
        Finally
            Cnl.Close()
        End Try
        Return Registros
    End Function

    ''' <summary>
    ''' Selects rows of Tabla whose CampoKey equals Valor. Optional field names are joined in order
    ''' only while each is non-empty, so a blank Campo2 means Campo3 to Campo5 are ignored; with no
    ''' Campo1, every column is returned.
    ''' </summary>
    Public Function Leer(ByVal Tabla As String, ByVal CampoKey As String, ByVal Valor As String, Optional ByVal Campo1 As String = "", Optional ByVal Campo2 As String = "", Optional ByVal Campo3 As String = "", Optional ByVal Campo4 As String = "", Optional ByVal Campo5 As String = "") As DataTable
        Dim Cnl As New SqlClient.SqlConnection
        Dim DA As SqlDataAdapter
        Dim Campos As String


        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        If Campo1.Length = 0 Then
            Campos = "*"
        Else
            Campos = Campo1
            If Campo2.Length > 0 Then
                Campos = Campos & ", " & Campo2
                If Campo3.Length > 0 Then
                    Campos = Campos & ", " & Campo3
                    If Campo4.Length > 0 Then
                        Campos = Campos & ", " & Campo4
                        If Campo5.Length > 0 Then
                            Campos = Campos & ", " & Campo5
                        End If
                    End If
                End If
            End If
        End If

        ' Table, key and field names go into the text as given; only the compared value is a
        ' parameter.
        Dim Consulta As String = "Select " & Campos & " from " & Tabla & " Where " & CampoKey & " = @Valor"
        Dim Comando As New SqlCommand(Consulta, Cnl)
        ' A Nothing Valor is sent as an empty string.
        Comando.Parameters.AddWithValue("@Valor", If(Valor, ""))
        DA = New SqlDataAdapter(Comando)
        Dim DT As New DataTable()
        Try
            DA.Fill(DT)
        Finally
            Cnl.Close()
        End Try
        Return DT

    End Function

    ''' <summary>
    ''' Adds Monto to the Saldo of the client whose Clave equals Cliente, so a negative Monto lowers
    ''' the balance. Errors are shown in a message box and the method then returns 0.
    ''' </summary>
    Public Function AfectaSaldoCliente(ByVal Cliente As String, ByVal Monto As Double) As Integer
        Dim Cnl As New SqlClient.SqlConnection
        Dim Comando As SqlCommand
        Dim Registros As Integer

        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        Dim Consulta As String = "Update Clientes set Saldo=Saldo + @Monto where Clave=@Cliente"
        Comando = New SqlClient.SqlCommand(Consulta, Cnl)
        Comando.Parameters.AddWithValue("@Monto", Monto)
        Comando.Parameters.AddWithValue("@Cliente", If(Cliente, ""))
        Try
            Registros = Comando.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Cnl.Close()
        Return Registros

    End Function

    ''' <summary>
    ''' Runs the query text unchanged and returns its result set as a DataTable, closing the
    ''' connection even if filling fails.
    ''' </summary>
    Public Function LeerSQL(ByVal Query As String) As DataTable
        Dim Cnl As New SqlClient.SqlConnection
        Dim Comando As SqlCommand
        Dim DA As SqlDataAdapter

        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        Comando = New SqlClient.SqlCommand(Query, Cnl)
        DA = New SqlDataAdapter(Comando)
        Dim DT As New DataTable()
        Try
            DA.Fill(DT)
        Finally
            Cnl.Close()
        End Try
        Return DT
    End Function

    ''' <summary>
    ''' Runs a statement that returns no rows and gives back the affected count as a Long;
    ''' exceptions propagate after the connection is closed.
    ''' </summary>
    Public Function EjecutaSQL(ByVal Query As String) As Long
        Dim Cnl As New SqlClient.SqlConnection
        Dim Comando As SqlCommand
        Dim Registros As Long = 0
        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        Comando = New SqlClient.SqlCommand(Query, Cnl)
        Try
            Registros = Comando.ExecuteNonQuery()
        Finally
            Cnl.Close()
        End Try
        Return Registros
    End Function
    ''' <summary>
    ''' Updates the rows of Tabla where CampoKey equals Valor with the values of dt's first row, one
    ''' SET item per column. With Comenzar2doCampo set to True, column 0 is left out of the SET
    ''' list.
    ''' </summary>
    Public Function Modificar(ByVal dt As DataTable, ByVal Tabla As String, ByVal CampoKey As String, ByVal Valor As String, Optional ByVal Cadena As Boolean = True, Optional ByVal Comenzar2doCampo As Boolean = False) As Integer
        Dim Cnl As New SqlClient.SqlConnection
        Dim Comando As SqlCommand
        Dim Campo As String
        Dim Registros As Integer
        Dim nCampo As Integer
        Dim Selec As String


        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión.")
            Exit Function
        End If
        Dim Dr As DataRow = dt.Rows(0)
        Comando = New SqlClient.SqlCommand("", Cnl)
        If Comenzar2doCampo = False Then
            nCampo = 0
        Else
            nCampo = 1
        End If
        Selec = "Update " & Tabla & " set "
        For I = nCampo To dt.Columns.Count - 1
            If dt.Columns(I).DataType Is System.Type.GetType("System.String") Then
                Campo = dt.Columns(I).ColumnName & "=@p" & I
                Comando.Parameters.AddWithValue("@p" & I, Dr(I).ToString)
            Else
                If dt.Columns(I).DataType Is System.Type.GetType("System.DateTime") Then
                    Campo = dt.Columns(I).ColumnName & "=@p" & I
                    Comando.Parameters.AddWithValue("@p" & I, If(IsDBNull(Dr(I)), CObj(Date.Now), Dr(I)))

                Else
                    If dt.Columns(I).DataType Is System.Type.GetType("System.Boolean") Then
                        If Not IsDBNull(Dr(I)) AndAlso Dr(I) = True Then
                            Campo = dt.Columns(I).ColumnName & "= 1"
                        Else
                            Campo = dt.Columns(I).ColumnName & "= 0"
                        End If
                    Else
                        Campo = dt.Columns(I).ColumnName & "=@p" & I
                        ' Unlike Grabar, columns of other types are sent here as text through
                        ' ToString.
                        Comando.Parameters.AddWithValue("@p" & I, Dr(I).ToString)
                    End If
                End If

            End If

            ' A comma follows every item except the last column's, so the SET list needs no
            ' trimming.
            If I < dt.Columns.Count - 1 Then Campo = Campo + ","

            Selec = Selec & Campo

        Next
        Selec = Selec & " where " & CampoKey & " = @Valor"
        Comando.Parameters.AddWithValue("@Valor", If(Valor, ""))
        Comando.CommandText = Selec
        Try
            ' Errors are shown in a message box, and 0 is returned in that case.
            Registros = Comando.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Cnl.Close()
        Return Registros
    End Function
    Public Function GrabarVarios(ByVal Tabla As String, ByVal dt As DataTable) As Integer
        Dim Registros As Integer = 0
        Dim Cnl As New SqlClient.SqlConnection
        Dim Campos As String
        Dim Valores As String
        Dim Comando As SqlCommand

        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If

        For I = 0 To dt.Columns.Count - 1
            Campos = Campos & dt.Columns(I).ColumnName & ","
        Next
        Campos = Campos.Substring(0, Campos.Length - 1)

        Try
        For Each Renglon As DataRow In dt.Rows
            Valores = ""
            Comando = New SqlClient.SqlCommand("", Cnl)
            For I = 0 To dt.Columns.Count - 1
                If dt.Columns(I).DataType Is System.Type.GetType("System.String") Then
                    Valores = Valores & "@p" & I & ","
                    Comando.Parameters.AddWithValue("@p" & I, Renglon(I).ToString)
                Else
                    If dt.Columns(I).DataType Is System.Type.GetType("System.DateTime") Then
                        Valores = Valores & "@p" & I & ","
                        Comando.Parameters.AddWithValue("@p" & I, If(IsDBNull(Renglon(I)), CObj(Date.Now), Renglon(I)))
                    Else
                        If dt.Columns(I).DataType Is System.Type.GetType("System.Boolean") Then
                            ' As in Grabar, DBNull and False both become the literal 0.
                            If Not IsDBNull(Renglon(I)) AndAlso Renglon(I) = True Then
                                Valores = Valores + "1 ,"
                            Else
                                Valores += "0 ,"
                            End If
                        Else
                            Valores = Valores & "@p" & I & ","
                            Comando.Parameters.AddWithValue("@p" & I, Renglon(I))
                        End If
                    End If
                End If


            Next
            Valores = Valores.Substring(0, Valores.Length - 1)

            Dim Consulta As String = "Insert into " & Tabla & " (" & Campos & ") VALUES (" & Valores & ")"
            Comando.CommandText = Consulta
            ' Rows inserted before a failing row are kept, since each INSERT runs on its own; the
            ' exception leaves through Finally.
            Registros += Comando.ExecuteNonQuery()

        Next
        Finally
            Cnl.Close()
        End Try

        Return Registros
    End Function
    ''' <summary>
    ''' Returns the CLAVE of the DEF_DOCTOS row marked as default for the given type and family. If
    ''' several rows match, the loop keeps the last one read; if none match, Nothing is returned.
    ''' </summary>
    Public Function BuscaDefault(ByVal Tipo As String, ByVal Familia As String) As String
        Dim Clave As String
        Dim Cnl As New SqlClient.SqlConnection
        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        ' DEFAULT is bracketed because it is a reserved word in SQL Server.
        Dim Consulta As String = "SELECT CLAVE FROM DEF_DOCTOS WHERE TIPO=@Tipo AND FAMILIA=@Familia AND [DEFAULT]=1"
        Dim Comando As New SqlCommand(Consulta, Cnl)
        Comando.Parameters.AddWithValue("@Tipo", If(Tipo, ""))
        Comando.Parameters.AddWithValue("@Familia", If(Familia, ""))
        Dim DR As SqlDataReader

        DR = Comando.ExecuteReader

        While DR.Read
            Clave = DR(0)
        End While

        Cnl.Close()
        Return Clave
    End Function

    ''' <summary>
    ''' Starting at Folio, probes the header table for TipoDocto until no row has that folio for
    ''' Documento, returns that free folio and stores the next one in Def_Doctos. Example: Folio 10
    ''' with 10 and 11 already used returns 12 and saves 13.
    ''' </summary>
    Public Function IncrementaFolio(ByVal TipoDocto As TipoDoctos, ByVal Documento As String, ByVal Folio As Long) As Long
        Dim Cnl As New SqlClient.SqlConnection
        Dim Comando As SqlCommand
        Dim Cmd As SqlCommand
        Dim Registros As Long
        Dim DR As SqlDataReader
        Dim Consulta As String
        If Not Conexion(Cnl) Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        ' Each pass reruns the lookup for the next folio. The reader is closed before the next
        ' command because, without multiple active result sets, a connection carries only one open
        ' reader.
        While True
            Select Case TipoDocto
                Case TipoDoctos.dAlmacen
                    Consulta = "Select Folio from DOCTOS_CAB where DOCUMENTO=@Documento and Folio =@Folio"

                Case TipoDoctos.dCompras
                    Consulta = "Select Folio from COMPRAS_CAB where DOCUMENTO=@Documento and Folio =@Folio"
                Case TipoDoctos.dDevCompras
                    Consulta = "Select Folio from DEVOLUCIONESCMPA_CAB where DOCUMENTO=@Documento and Folio =@Folio"
                Case TipoDoctos.dOrdenCompra
                    Consulta = "Select Folio from ORDENES_CAB where DOCUMENTO=@Documento and Folio =@Folio"
                Case TipoDoctos.dFacturas
                    Consulta = "Select Folio from FACTURAS_CAB where DOCUMENTO=@Documento and Folio =@Folio"
                Case TipoDoctos.dRemisiones
                    Consulta = "Select Folio from REMISIONES_CAB where DOCUMENTO=@Documento and Folio =@Folio"
                Case TipoDoctos.dPedidos
                    Consulta = "Select Folio from PEDIDOS_CAB where DOCUMENTO=@Documento and Folio =@Folio"
                Case TipoDoctos.dCotizaciones
                    Consulta = "Select Folio from COTIZACIONES_CAB where DOCUMENTO=@Documento and Folio =@Folio"
                Case TipoDoctos.dDevoluciones
                    Consulta = "Select Folio from DEVOLUCIONES_CAB where DOCUMENTO=@Documento and Folio =@Folio"
            End Select
            Cmd = New SqlCommand(Consulta, Cnl)
            Cmd.Parameters.AddWithValue("@Documento", If(Documento, ""))
            Cmd.Parameters.AddWithValue("@Folio", Folio)
            DR = Cmd.ExecuteReader
            If DR.HasRows = False Then
                Exit While
            End If
            Folio = Folio + 1
            DR.Close()
        End While
        ' Closes the reader that was still open when the loop exited.
        DR.Close()
        Consulta = "Update Def_Doctos set Folio=@Folio Where CLAVE =@Documento"
        Comando = New SqlCommand(Consulta, Cnl)
        ' Stores the folio after the one returned, so Def_Doctos holds the next candidate.
        Comando.Parameters.AddWithValue("@Folio", Folio + 1)
        Comando.Parameters.AddWithValue("@Documento", If(Documento, ""))
        Comando.ExecuteNonQuery()
        Registros = Folio
        Cnl.Close()
        Return Registros
    End Function

End Class
