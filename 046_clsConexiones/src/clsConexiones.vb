' Gives the program one path to SQL Server. A connection method opens a fresh SqlConnection from a
' Conf.ini key and hands it back through the ByRef argument. The read, write and folio members
' then run commands on the connection the caller passes, inside the caller's transaction when one
' is given. Inserts and updates take their column list from a DataTable and send each value as a
' parameter shaped by Valor. Lookups that take no connection open and close one of their own;
' everything else leaves opening, committing and closing to the caller.
Imports System.Data.SqlClient

''' <summary>
''' Database access for every part: opens the company database named by Conf.ini [DATOS]
''' CADENACONEXION (read again on every call) and runs reads, writes and folio increments on the
''' caller's connection, or inside the caller's transaction for the ...Atomico members.
''' </summary>
Public Class clsConexiones

    ''' <summary>
    ''' Chooses the header table that TablaDocto gives IncrementaFolio for its search of taken
    ''' folios; several members lead to the same table.
    ''' </summary>
    Public Enum TipoDoctos
        ALM
        Administrativos
        CodigosInternos
        Compras
        DevsCompras
        Entradas
        Inventarios
        Remision
        Remisiones
        ordeCompra
    End Enum

    ''' <summary>
    ''' Siguiente gives CLIENTES to Cliente and Clientes, PROVEEDORES to Proveedor, and INVENTARIO
    ''' codes to every other member.
    ''' </summary>
    Public Enum eSiguiente
        Cliente
        Clientes
        Inventario
        Inventario_Codigo
        Producto
        Productos
        Proveedor
        SIGINVENTARIO
    End Enum

    Private Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Returns empty text for a missing file, section or key, which Conectar takes as an
    ''' unconfigured connection.
    ''' </summary>
    Private Function LeeConf(ByVal Clave As String, Optional ByVal Seccion As String = "DATOS", Optional ByVal Archivo As String = "Conf.ini") As String
        Dim Ini As New ClsIni
        Ini.FileName = System.IO.Path.Combine(AppPath(), Archivo)
        Return Ini.GetString(Seccion, Clave, "")
    End Function

    ''' <summary>
    ''' Errors reach the user as a message box and come back as False, never as an exception.
    ''' </summary>
    Private Function Conectar(ByRef Cnl As SqlConnection, ByVal Clave As String) As Boolean
        Dim cadena As String = LeeConf(Clave)
        If Len(cadena) = 0 Then
            MsgBox("No se ha especificado la cadena de conexión en el archivo Conf.ini, Seccion [DATOS], " & Clave & " = ?????", MsgBoxStyle.Critical)
            Return False
        End If
        Try
            ' Replaces the object the caller passed, so the caller must keep using its own
            ' variable after the call; another reference to the old object still points at an
            ' unopened connection.
            Cnl = New SqlConnection(cadena)
            Cnl.Open()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Public Function Conexion(ByRef Cnl As SqlConnection) As Boolean
        Return Conectar(Cnl, "CADENACONEXION")
    End Function

    Public Function Conexion2(ByRef Cnl As SqlConnection) As Boolean
        Return Conectar(Cnl, "CADENACONEXION2")
    End Function

    ' The other store's database of one customer variant, named by Conf.ini [DATOS]
    ' CADENACONEXIONPONCHO.
    Public Function ConexionPoncho(ByRef Cnl As SqlConnection) As Boolean
        Return Conectar(Cnl, "CADENACONEXIONPONCHO")
    End Function

    ''' <summary>
    ''' Nothing as the transaction leaves the command outside any transaction. SqlClient refuses
    ''' such a command on a connection with an open transaction, so callers inside one use the
    ''' Atomico member.
    ''' </summary>
    Public Function LeerSQL(ByVal Query As String, ByVal sqlConn As SqlConnection) As DataTable
        Return LeerSQLAtomico(Query, sqlConn, Nothing)
    End Function

    Public Function LeerSQLAtomico(ByVal Query As String, ByVal sqlConn As SqlConnection, ByVal Trans As SqlTransaction) As DataTable
        Dim Comando As New SqlCommand(Query, sqlConn)
        Comando.Transaction = Trans
        Dim DT As New DataTable()
        Dim DA As New SqlDataAdapter(Comando)
        ' Fill opens a closed connection and closes it again; an open one is left open.
        DA.Fill(DT)
        Return DT
    End Function

    Public Function EjecutaSQL(ByVal Query As String, ByVal sqlConn As SqlConnection) As Long
        Return EjecutaSQLAtomico(Query, sqlConn, Nothing)
    End Function

    Public Function EjecutaSQLAtomico(ByVal Query As String, ByVal sqlConn As SqlConnection, ByVal Trans As SqlTransaction) As Long
        Dim Comando As New SqlCommand(Query, sqlConn)
        Comando.Transaction = Trans
        ' Rows affected, or -1 for statements that report no count.
        Return Comando.ExecuteNonQuery()
    End Function

    ' INSERT of one row: strings as text, Boolean as 1/0, a DateTime column the row leaves empty (or at Date.MinValue, an unfilled date box) as the current time.
    Private Function ComandoInsertar(ByVal Tabla As String, ByVal dt As DataTable, ByVal Dr As DataRow, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As SqlCommand
        Dim Comando As New SqlCommand("", Cnl)
        Comando.Transaction = Trans
        Dim Campos As String = "", Valores As String = ""
        ' Parameter names follow the column index, so column n always pairs with @pn. Every column
        ' of dt is inserted, so dt's column names must be the table's: CLAVE and NOMBRE give
        ' "Insert into T (CLAVE,NOMBRE) VALUES (@p0,@p1)".
        For I = 0 To dt.Columns.Count - 1
            Campos = Campos & dt.Columns(I).ColumnName & ","
            Valores = Valores & "@p" & I & ","
            Comando.Parameters.AddWithValue("@p" & I, Valor(dt.Columns(I), Dr(I)))
        Next
        ' Drops the trailing comma; a table with no columns makes Substring throw here.
        Campos = Campos.Substring(0, Campos.Length - 1)
        Valores = Valores.Substring(0, Valores.Length - 1)
        Comando.CommandText = "Insert into " & Tabla & " (" & Campos & ") VALUES (" & Valores & ")"
        Return Comando
    End Function

    Private Function Valor(ByVal Columna As DataColumn, ByVal Dato As Object) As Object
        ' A DBNull cell turns into empty text here, so a string column is stored as "" rather than
        ' NULL.
        If Columna.DataType Is GetType(String) Then Return Dato.ToString
        ' CObj makes both branches Object, so the cell value is returned unchanged when it holds a
        ' real date.
        If Columna.DataType Is GetType(DateTime) Then Return If(IsDBNull(Dato) OrElse Dato Is Nothing OrElse CDate(Dato) = Date.MinValue, CObj(Date.Now), Dato)
        ' Sent as the integer 1 or 0; DBNull counts as 0.
        If Columna.DataType Is GetType(Boolean) Then Return If(Not IsDBNull(Dato) AndAlso CBool(Dato), 1, 0)
        ' Other types go as they are; a DBNull value is sent as a database NULL.
        Return Dato
    End Function

    Public Function Grabar(ByVal Tabla As String, ByVal dt As DataTable, ByVal Cnl As SqlConnection) As Integer
        Return GrabarAtomica(Tabla, dt, Cnl, Nothing)
    End Function

    Public Function GrabarAtomica(ByVal Tabla As String, ByVal dt As DataTable, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As Integer
        ' Only row 0 is inserted; a table with no rows throws at Rows(0).
        Return ComandoInsertar(Tabla, dt, dt.Rows(0), Cnl, Trans).ExecuteNonQuery()
    End Function

    Public Function GrabarVarios(ByVal Tabla As String, ByVal dt As DataTable, ByVal Cnl As SqlConnection) As Integer
        Dim Registros As Integer = 0
        For Each Renglon As DataRow In dt.Rows
            ' Each row runs as its own command with no transaction, so rows inserted before a
            ' failing one stay in the table.
            Registros += ComandoInsertar(Tabla, dt, Renglon, Cnl, Nothing).ExecuteNonQuery()
        Next
        Return Registros
    End Function

    ''' <summary>
    ''' Returns True whenever no insert throws; a failing insert raises its exception to the caller,
    ''' who can roll back Trans.
    ''' </summary>
    Public Function GrabarVariosAtomico(ByVal Tabla As String, ByVal dt As DataTable, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As Boolean
        For Each Renglon As DataRow In dt.Rows
            ComandoInsertar(Tabla, dt, Renglon, Cnl, Trans).ExecuteNonQuery()
        Next
        Return True
    End Function

    Public Function GrabarID(ByVal Tabla As String, ByVal dt As DataTable, ByVal Cnl As SqlConnection) As Long
        Return GrabarIDAtomico(Tabla, dt, Cnl, Nothing)
    End Function

    ' Inserts row 0 and returns the identity the insert made.
    Public Function GrabarIDAtomico(ByVal Tabla As String, ByVal dt As DataTable, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As Long
        Dim Comando As SqlCommand = ComandoInsertar(Tabla, dt, dt.Rows(0), Cnl, Trans)
        ' Scope_Identity in the same batch gives the identity this insert made, not one made by a
        ' trigger. It arrives as a decimal, hence CLng, and a table without identity returns
        ' DBNull, which CLng cannot convert.
        Comando.CommandText &= "; select Scope_Identity();"
        Return CLng(Comando.ExecuteScalar())
    End Function

    Public Function Leer(ByVal Tabla As String, ByVal CampoKey As String, ByVal Valor As String, ByVal Cnl As SqlConnection, Optional ByVal Campo1 As String = "", Optional ByVal Campo2 As String = "", Optional ByVal Campo3 As String = "", Optional ByVal Campo4 As String = "", Optional ByVal Campo5 As String = "") As DataTable
        ' Campo1 to Campo5 are joined with commas up to the first empty one, and each may itself
        ' hold a list. Campo1 "DESCRIPCION" and Campo2 "PRECIO1" give "Select DESCRIPCION, PRECIO1
        ' from INVENTARIO Where CODIGO = @Valor".
        Dim Campos As String = "*"
        If Campo1.Length > 0 Then
            Campos = Campo1
            For Each c As String In New String() {Campo2, Campo3, Campo4, Campo5}
                If c.Length = 0 Then Exit For
                Campos = Campos & ", " & c
            Next
        End If
        Dim Comando As New SqlCommand("Select " & Campos & " from " & Tabla & " Where " & CampoKey & " = @Valor", Cnl)
        ' The key goes as a text parameter; Nothing becomes empty text.
        Comando.Parameters.AddWithValue("@Valor", If(Valor, ""))
        Dim DT As New DataTable()
        Dim DA As New SqlDataAdapter(Comando)
        DA.Fill(DT)
        Return DT
    End Function

    ' UPDATE of the row in dt (row 0) whose CampoKey equals Valor; Comenzar2doCampo leaves the first
    ' column (the key or identity) out of the SET list.
    Public Function Modificar(ByVal dt As DataTable, ByVal Tabla As String, ByVal CampoKey As String, ByVal Valor As String, ByVal Cnl As SqlConnection, Optional ByVal Cadena As Boolean = True, Optional ByVal Comenzar2doCampo As Boolean = False) As Integer
        Dim Dr As DataRow = dt.Rows(0)
        Dim Comando As New SqlCommand("", Cnl)
        Dim Selec As String = "Update " & Tabla & " set "
        ' Parameters keep the column index: with Comenzar2doCampo, columns CLAVE, NOMBRE, RFC give
        ' "Update T set NOMBRE=@p1,RFC=@p2 where CLAVE = @Valor".
        For I = If(Comenzar2doCampo, 1, 0) To dt.Columns.Count - 1
            Selec = Selec & dt.Columns(I).ColumnName & "=@p" & I
            If I < dt.Columns.Count - 1 Then Selec = Selec & ","
            ' Me.Valor reaches the conversion function, since the Valor parameter hides it inside
            ' this method.
            Comando.Parameters.AddWithValue("@p" & I, Me.Valor(dt.Columns(I), Dr(I)))
        Next
        ' Every row whose key matches is updated, and the count of all of them comes back.
        Comando.CommandText = Selec & " where " & CampoKey & " = @Valor"
        Comando.Parameters.AddWithValue("@Valor", If(Valor, ""))
        Dim Registros As Integer
        Try
            Registros = Comando.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return Registros
    End Function

    ' The INVENTARIO row of the code with the listed fields; for an unknown code a row of DBNull.
    Public Function BuscaCodigo(ByVal Codigo As String, ByVal Campos As String, ByVal Cnl As SqlConnection) As DataRow
        ' Campos goes in as Campo1, so a comma list such as "DESCRIPCION, PRECIO1" selects several
        ' fields.
        Dim Datos As DataTable = Leer("INVENTARIO", "CODIGO", Codigo, Cnl, Campos)
        If Datos.Rows.Count > 0 Then Return Datos.Rows(0)
        ' The new row has the columns of the empty result, so the caller's field names still
        ' resolve; it is not added to Datos.
        Return Datos.NewRow()
    End Function

    Public Function BuscaDefault(ByVal Tipo As String, ByVal Familia As String, ByVal Cnl As SqlConnection) As String
        ' DEFAULT is bracketed because it is a reserved word in T-SQL.
        Dim Comando As New SqlCommand("SELECT CLAVE FROM DEF_DOCTOS WHERE TIPO=@Tipo AND FAMILIA=@Familia AND [DEFAULT]=1", Cnl)
        Comando.Parameters.AddWithValue("@Tipo", If(Tipo, ""))
        Comando.Parameters.AddWithValue("@Familia", If(Familia, ""))
        Dim Clave As Object = Comando.ExecuteScalar()
        ' No default row gives empty text; with several, ExecuteScalar returns the first row's
        ' CLAVE.
        Return If(Clave Is Nothing OrElse IsDBNull(Clave), "", Clave.ToString)
    End Function

    ' The next free numeric key of the catalogue: the highest numeric key plus one.
    Public Function Siguiente(ByVal Tipo As eSiguiente) As String
        Dim Consulta As String
        Select Case Tipo
            Case eSiguiente.Cliente, eSiguiente.Clientes
                Consulta = "SELECT CLAVE FROM CLIENTES"
            Case eSiguiente.Proveedor
                Consulta = "SELECT CLAVE FROM PROVEEDORES"
            Case Else
                Consulta = "SELECT CODIGO FROM INVENTARIO"
        End Select
        Dim Cnl As New SqlConnection
        ' Returns empty text when no connection opens.
        If Not Conexion(Cnl) Then Return ""
        Dim Mayor As Long = 0, Numero As Long
        For Each R As DataRow In LeerSQL(Consulta, Cnl).Rows
            ' Keys that are not whole numbers are skipped, and leading zeros are lost: keys "3",
            ' "0010" and "A5" give "11".
            If Long.TryParse(R(0).ToString.Trim, Numero) AndAlso Numero > Mayor Then Mayor = Numero
        Next
        Cnl.Close()
        Return (Mayor + 1).ToString
    End Function

    Private Function TablaDocto(ByVal TipoDocto As TipoDoctos) As String
        ' Compras and Entradas share COMPRAS_CAB, and Remision and Remisiones share
        ' REMISIONES_CAB. ALM, Administrativos, CodigosInternos and Inventarios fall to
        ' DOCTOS_CAB.
        Select Case TipoDocto
            Case TipoDoctos.Compras, TipoDoctos.Entradas
                Return "COMPRAS_CAB"
            Case TipoDoctos.DevsCompras
                Return "DEVOLUCIONESCMPA_CAB"
            Case TipoDoctos.ordeCompra
                Return "ORDENES_CAB"
            Case TipoDoctos.Remision, TipoDoctos.Remisiones
                Return "REMISIONES_CAB"
            Case Else
                Return "DOCTOS_CAB"
        End Select
    End Function

    Public Function IncrementaFolio(ByVal TipoDocto As TipoDoctos, ByVal Documento As String, ByVal Folio As Long, ByVal Cnl As SqlConnection) As Long
        Return IncrementaFolioAtomico(TipoDocto, Documento, Folio, Cnl, Nothing)
    End Function

    ' Moves Folio past every folio the concept already holds, stores the one after it in
    ' DEF_DOCTOS and returns the free folio.
    Public Function IncrementaFolioAtomico(ByVal TipoDocto As TipoDoctos, ByVal Documento As String, ByVal Folio As Long, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As Long
        ' The caller's Folio is the first candidate. With 5 and 6 already taken for the document,
        ' FolioLibre gives 7, DEF_DOCTOS.FOLIO becomes 8 and 7 is returned.
        Folio = FolioLibre("Select Folio from " & TablaDocto(TipoDocto) & " where DOCUMENTO=@Clave and Folio=@Folio", Documento, Folio, Cnl, Trans)
        ' Every DEF_DOCTOS row with this CLAVE gets the new folio.
        Dim Comando As New SqlCommand("Update Def_Doctos set Folio=@Folio Where CLAVE=@Clave", Cnl)
        Comando.Transaction = Trans
        Comando.Parameters.AddWithValue("@Folio", Folio + 1)
        Comando.Parameters.AddWithValue("@Clave", If(Documento, ""))
        Comando.ExecuteNonQuery()
        Return Folio
    End Function

    Public Function IncrementaFolioDocumentoVentas(ByVal Tipo As String, ByVal Serie As String, ByVal Folio As Long, ByVal Cnl As SqlConnection) As Long
        Return IncrementaFolioAtomicoFacturas(Tipo, Serie, Folio, Cnl, Nothing)
    End Function

    ' Same for a sales document (FACTURAS, DEVOLUCIONES): free folio of the series in <Tipo>_CAB,
    ' the one after it stored in SERIES.ACTUAL.
    Public Function IncrementaFolioAtomicoFacturas(ByVal Tipo As String, ByVal Serie As String, ByVal Folio As Long, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As Long
        ' Tipo becomes part of the table name: "FACTURAS" searches FACTURAS_CAB for taken folios
        ' of the series.
        Folio = FolioLibre("Select Folio from " & Tipo & "_CAB where SERIE=@Clave and Folio=@Folio", Serie, Folio, Cnl, Trans)
        Dim Comando As New SqlCommand("Update SERIES set ACTUAL=@Folio Where SERIE=@Clave", Cnl)
        Comando.Transaction = Trans
        Comando.Parameters.AddWithValue("@Folio", Folio + 1)
        Comando.Parameters.AddWithValue("@Clave", If(Serie, ""))
        Comando.ExecuteNonQuery()
        Return Folio
    End Function

    Private Function FolioLibre(ByVal Consulta As String, ByVal Clave As String, ByVal Folio As Long, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As Long
        While True
            Dim Cmd As New SqlCommand(Consulta, Cnl)
            Cmd.Transaction = Trans
            Cmd.Parameters.AddWithValue("@Clave", If(Clave, ""))
            Cmd.Parameters.AddWithValue("@Folio", Folio)
            If Cmd.ExecuteScalar() Is Nothing Then Exit While
            Folio = Folio + 1
        End While
        Return Folio
    End Function

    ' Cost of the product: COSTO_PROM, or CTO_PIVOTE when Conf.ini USARCOSTO=CAPTURADO. Tipo is
    ' not read.
    Public Function DameCosto(ByVal Codigo As String, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction, Optional ByVal Tipo As Integer = 0) As Double
        ' The comparison is exact and case-sensitive, so "capturado" still reads COSTO_PROM;
        ' Conf.ini is read on each call.
        Dim Campo As String = If(LeeConf("USARCOSTO") = "CAPTURADO", "CTO_PIVOTE", "COSTO_PROM")
        Dim Comando As New SqlCommand("Select " & Campo & " from Inventario where Codigo=@Codigo", Cnl)
        Comando.Transaction = Trans
        Comando.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        Dim Costo As Object = Comando.ExecuteScalar()
        ' An unknown code or a NULL cost gives 0.
        Return If(Costo Is Nothing OrElse IsDBNull(Costo), 0, CDbl(Costo))
    End Function

    Public Function SoloDameCosto(ByVal Codigo As String, ByVal Cnl As SqlConnection) As Double
        Return DameCosto(Codigo, Cnl, Nothing)
    End Function

    ' Stock of the product in INVENTARIO, over all warehouses; Bodega is not read.
    Public Function Existencia(ByVal Codigo As String, ByVal Bodega As String) As Double
        Dim Cnl As New SqlConnection
        ' No connection, an unknown code or a NULL stock all give 0.
        If Not Conexion(Cnl) Then Return 0
        Dim Comando As New SqlCommand("Select EXISTENCIA from Inventario where Codigo=@Codigo", Cnl)
        Comando.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        Dim Cantidad As Object = Comando.ExecuteScalar()
        Cnl.Close()
        Return If(Cantidad Is Nothing OrElse IsDBNull(Cantidad), 0, CDbl(Cantidad))
    End Function

    ' Whether the table has the column (asks the table for its columns with an empty read).
    Public Function ExisteColumna(ByVal Columna As String, ByVal Tabla As String) As Boolean
        Dim Cnl As New SqlConnection
        If Not Conexion(Cnl) Then Return False
        Try
            Return LeerSQL("SELECT * FROM " & Tabla & " WHERE 1=0", Cnl).Columns.Contains(Columna)
        Catch ex As SqlException
            ' A missing table raises SqlException and gives False, the same answer as a missing
            ' column.
            Return False
        Finally
            Cnl.Close()
        End Try
    End Function

    Public Function existeTabla(ByVal Tabla As String) As Boolean
        Dim Cnl As New SqlConnection
        If Not Conexion(Cnl) Then Return False
        Try
            LeerSQL("SELECT * FROM " & Tabla & " WHERE 1=0", Cnl)
            Return True
        Catch ex As SqlException
            Return False
        Finally
            Cnl.Close()
        End Try
    End Function

    ' Logs the product's current cost and prices to BITACORA under the signed-in user
    ' (Sesion.ini [SESION] USUARIO). False when there is no BITACORA table or no such product.
    Public Function CrearBitacora(ByVal Codigo As String) As Boolean
        ' existeTabla opens and closes its own connection before this method opens another.
        If Not existeTabla("BITACORA") Then Return False
        Dim Cnl As New SqlConnection
        If Not Conexion(Cnl) Then Return False
        ' Fields are split over Campo1 and Campo2 so the result columns come in the order
        ' COSTO_PROM, PRECIO1 to PRECIO8, which is the order of @p0 to @p8 below.
        Dim Producto As DataTable = Leer("INVENTARIO", "CODIGO", Codigo, Cnl, "COSTO_PROM, PRECIO1, PRECIO2, PRECIO3, PRECIO4", "PRECIO5, PRECIO6, PRECIO7, PRECIO8")
        Dim Registros As Integer = 0
        If Producto.Rows.Count > 0 Then
            Dim Comando As New SqlCommand("INSERT INTO BITACORA (CODIGO, FECHA, USUARIO, COSTO, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8) " &
                "VALUES (@Codigo, @Fecha, @Usuario, @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", Cnl)
            Comando.Parameters.AddWithValue("@Codigo", Codigo)
            Comando.Parameters.AddWithValue("@Fecha", Date.Now)
            ' Sesion.ini is read at each call; a missing user is stored as empty text.
            Comando.Parameters.AddWithValue("@Usuario", LeeConf("USUARIO", "SESION", "Sesion.ini"))
            For I = 0 To 8
                Comando.Parameters.AddWithValue("@p" & I, Producto.Rows(0)(I))
            Next
            Registros = Comando.ExecuteNonQuery()
        End If
        Cnl.Close()
        Return Registros > 0
    End Function

End Class
