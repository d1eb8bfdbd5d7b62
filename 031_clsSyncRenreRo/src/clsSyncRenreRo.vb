' Moves data between the local SQL Server database and remote web-service proxies for inventory,
' suppliers, customers and receivable and payable movements (CxC and CxP). Download methods fetch
' service data, upload methods read local rows through clsConexiones and send them, and local rows
' are flagged SINCRONIZADO=1 once the service's reply says they were accepted. Inventory calls
' pass Newtonsoft JSON strings, while the other proxies take and return DataSets directly. Every
' CxC and CxP send or cancel method funnels through RecibeDatasetCxC or RecibeDatasetCxP and then
' reads the reply table's ID and MENSAJE columns. The constructor must run before any download,
' because it loads RFC, which the download calls send to the service.
Imports clsConexiones.clsConexiones
Imports Newtonsoft.Json


Public Class clsSyncRenreRo


    ''' <summary>
    ''' Progress form that Wait and NoWait share. The initializer creates one instance at
    ''' construction, Wait replaces it with a new shown form, and NoWait closes it and sets it to
    ''' Nothing. Each NoWait therefore needs a Wait before it, or it calls Close on Nothing.
    ''' </summary>
    Dim Fnube As New frmMovCloud

    ''' <summary>
    ''' Sends the shared SUCURSAL and EMPRESA values to the authentication service and returns its
    ''' integer unchanged. The meaning of each value is decided by the service, not here.
    ''' </summary>
    Public Function Autenticar() As Integer
        Dim Res As Integer = 0
        Dim ws As New wsAutenticar.wsAutenticar
        Res = ws.Autenticar(SUCURSAL, EMPRESA)
        Autenticar = Res
    End Function

#Region "INVENTARIO"

    ''' <summary>
    ''' Serializes the whole DataSet to JSON, sends it as a string with Empresa and Sucursal, and
    ''' parses the JSON reply back into a DataSet. If the reply is not DataSet-shaped JSON,
    ''' DeserializeObject throws to the caller.
    ''' </summary>
    Public Function RecibeInventario(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As DataSet) As DataSet
        Dim ws As New wsInventario.wsInventario
        Dim res As DataSet
        Dim Resp As String
        Dim StrJson As String

        ' Newtonsoft writes a DataSet as an object with one property per table name, each holding
        ' an array of row objects. Indented formatting only adds whitespace.
        StrJson = JsonConvert.SerializeObject(ds, Newtonsoft.Json.Formatting.Indented)
        Resp = ws.RecibeInventario(Empresa, Sucursal, StrJson)
        res = JsonConvert.DeserializeObject(Of DataSet)(Resp)
        ws = Nothing
        Return res
    End Function

    ''' <summary>
    ''' Sends Sucursal together with the RFC that the constructor read from Conf.ini, then parses
    ''' the JSON reply into a DataSet.
    ''' </summary>
    Public Function DescargaInventario(ByVal Empresa As String, ByVal Sucursal As String) As DataSet
        Dim ws As New wsInventario.wsInventario
        Dim Res As String
        Dim ds As DataSet
        'Personalizar cada WS para cada Cliente
        Res = ws.DescargaInventario(Sucursal, RFC)
        ds = JsonConvert.DeserializeObject(Of DataSet)(Res)
        ws = Nothing
        DescargaInventario = ds
    End Function

    ''' <summary>
    ''' Passes the service's Long result straight through. No local rows are touched here.
    ''' </summary>
    Public Function EliminaInventarioActualizado(ByVal Sucursal As String) As Long
        Dim ws As New wsInventario.wsInventario
        Dim Res As Long
        Res = ws.EliminaInventarioActualizado(Sucursal)
        ws = Nothing
        EliminaInventarioActualizado = Res
    End Function

    ''' <summary>
    ''' Uses the same JSON path as RecibeInventario but returns the service's Boolean. SyncExist
    ''' makes this same service call itself rather than going through this method.
    ''' </summary>
    Public Function ActualizaExistencias(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As DataSet) As Boolean
        Dim strJson As String
        strJson = JsonConvert.SerializeObject(ds, Newtonsoft.Json.Formatting.Indented)
        Dim ws As New wsInventario.wsInventario
        Dim res As Boolean
        res = ws.ActualizaExistencias(Empresa, Sucursal, strJson)
        ActualizaExistencias = res
    End Function

#End Region

#Region "PROVEEDORES"

    ''' <summary>
    ''' Unlike the inventory calls, this proxy method takes the DataSet object itself, so the
    ''' proxy's own serialization carries it.
    ''' </summary>
    Public Function RecibeProveedores(ByVal Sucursal As String, ByVal ds As DataSet) As DataSet
        Dim ws As New wsProveedores.wsProveedores
        Dim res As DataSet
        Dim StrJson As String

        StrJson = JsonConvert.SerializeObject(ds, Newtonsoft.Json.Formatting.Indented)
        ' The reply DataSet is returned exactly as the proxy produced it.
        res = ws.RecibeProveedores(Sucursal, ds)
        ws = Nothing
        Return res
    End Function
    ''' <summary>
    ''' Same pattern as DescargaInventario: Sucursal plus the constructor-loaded RFC go out, and a
    ''' JSON string comes back and is parsed into a DataSet.
    ''' </summary>
    Public Function DescargaProveedores(ByVal Sucursal As String) As DataSet
        Dim ws As New wsProveedores.wsProveedores
        Dim Res As String
        Dim ds As DataSet
        'Personalizar cada WS para cada Cliente
        Res = ws.DescargaProveedores(Sucursal, RFC)
        ds = JsonConvert.DeserializeObject(Of DataSet)(Res)
        ws = Nothing
        DescargaProveedores = ds
    End Function
    ''' <summary>
    ''' Returns the service's Long result unchanged.
    ''' </summary>
    Public Function EliminaProveedoresActualizados(ByVal Sucursal As String) As Long
        Dim ws As New wsProveedores.wsProveedores
        Dim Res As Long
        Res = ws.EliminaProveedoresActualizados(Sucursal)
        ws = Nothing
        EliminaProveedoresActualizados = Res
    End Function


#End Region

#Region "CLIENTES"

    ''' <summary>
    ''' Passes the DataSet object directly to the proxy. RegistraCliente and EnviaCliente call the
    ''' same proxy method themselves instead of going through here.
    ''' </summary>
    Public Function RecibeClientes(ByVal Sucursal As String, ByVal ds As DataSet) As DataSet
        Dim ws As New wsClientes.wsClientes
        Dim res As DataSet
        Dim StrJson As String

        StrJson = JsonConvert.SerializeObject(ds, Newtonsoft.Json.Formatting.Indented)
        res = ws.RecibeClientes(Sucursal, ds)
        ws = Nothing
        Return res
    End Function

    ''' <summary>
    ''' Sends Sucursal and RFC and parses the JSON reply into a DataSet.
    ''' </summary>
    Public Function DescargaClientes(ByVal Sucursal As String) As DataSet
        Dim ws As New wsClientes.wsClientes
        Dim Res As String
        Dim ds As DataSet
        'Personalizar cada WS para cada Cliente
        Res = ws.DescargaClientes(Sucursal, RFC)
        ds = JsonConvert.DeserializeObject(Of DataSet)(Res)
        ws = Nothing
        DescargaClientes = ds
    End Function
    ''' <summary>
    ''' Returns the service's Long result unchanged.
    ''' </summary>
    Public Function EliminaClientesActualizados(ByVal Sucursal As String) As Long
        Dim ws As New wsClientes.wsClientes
        Dim Res As Long
        Res = ws.EliminaClientesActualizados(Sucursal)
        ws = Nothing
        EliminaClientesActualizados = Res
    End Function

    ''' <summary>
    ''' Receives a DataSet directly from the CxP proxy, with no JSON step.
    ''' </summary>
    Public Function DescargaMovsCxP(ByVal Sucursal As String) As DataSet
        Dim ws As New wsCxP.wsCxP
        Dim ds As DataSet
        'Personalizar cada WS para cada Cliente
        ds = ws.DescargaMovsCxP(Sucursal)
        ws = Nothing
        DescargaMovsCxP = ds
    End Function

    ''' <summary>
    ''' Sends the DataSet to the CxP service. Callers get no meaningful return value, so only the
    ''' effect on the service matters.
    ''' </summary>
    Public Function SaldaDetallesCxP(ByVal ds As DataSet)
        Dim ws As New wsCxP.wsCxP
        ws.SaldaDetallesCxP(ds)
        ws = Nothing
    End Function


    ''' <summary>
    ''' Cuantos, Cabeza and Detalle are forwarded untouched, so their meaning is set by the CxC
    ''' service. The DataSet comes back directly, with no JSON step.
    ''' </summary>
    Public Function DescargaMovsCxC(ByVal Sucursal As String, ByVal Cuantos As Integer, ByVal Cabeza As Boolean, ByVal Detalle As Boolean) As DataSet
        Dim ws As New wsCxC.wsCxC
        Dim ds As DataSet
        'Personalizar cada WS para cada Cliente
        ds = ws.DescargaMovsCxC(Sucursal, Cuantos, Cabeza, Detalle)
        ws = Nothing
        DescargaMovsCxC = ds
    End Function


    ''' <summary>
    ''' Sends the DataSet to the CxC service and returns no meaningful value.
    ''' </summary>
    Public Function SaldaDetallesCxC(ByVal ds As DataSet)
        Dim ws As New wsCxC.wsCxC
        ws.SaldaDetallesCxC(ds)
        ws = Nothing
    End Function

    ''' <summary>
    ''' Forwards the raw query text to the CxC service's EjecutaSQL and returns its Long. Nothing
    ''' runs on a local connection here.
    ''' </summary>
    Public Function EjecutarSQL(ByVal Query As String) As Long
        Dim ws As New wsCxC.wsCxC
        Return ws.EjecutaSQL(Query)
    End Function

#End Region 'CLIENTES

#Region "PROVEEDORES"

    ''' <summary>
    ''' Wraps a single DataTable in a new DataSet and sends it under the shared SUCURSAL, showing
    ''' the wait form around the call. A DataTable can belong to only one DataSet, so a dt that is
    ''' already in another DataSet makes Tables.Add throw.
    ''' </summary>
    Public Function RegistraProveedor(ByVal dt As DataTable) As DataSet
        Wait()
        Dim ws As New wsProveedores.wsProveedores
        Dim ds As New DataSet
        Dim res As DataSet
        ds.Tables.Add(dt)
        res = ws.RecibeProveedores(SUCURSAL, ds)
        NoWait()
        Return res
    End Function

#End Region

#Region "CLIENTES"

    ''' <summary>
    ''' Customer counterpart of RegistraProveedor. The same rule holds: dt must not already belong
    ''' to another DataSet.
    ''' </summary>
    Public Function RegistraCliente(ByVal dt As DataTable) As DataSet
        Wait()
        Dim ws As New wsClientes.wsClientes
        Dim ds As New DataSet
        Dim res As DataSet
        ds.Tables.Add(dt)
        res = ws.RecibeClientes(SUCURSAL, ds)
        NoWait()
        Return res
    End Function

    ''' <summary>
    ''' Returns the balance reported by the CxC service. If the call throws, the error is shown in a
    ''' message box and 0 is returned, so a zero result can mean either a zero balance or a failed
    ''' call.
    ''' </summary>
    Public Function SaldoCliente(ByVal Clave As String) As Double
        Dim ws As New wsCxC.wsCxC
        SaldoCliente = 0
        Try
            SaldoCliente = ws.DameSaldo(Clave)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Return SaldoCliente
    End Function

    ''' <summary>
    ''' Asks the customer service whether Clave exists and returns its Boolean unchanged.
    ''' </summary>
    Public Function ExisteCliente(ByVal Clave As String) As Boolean
        Dim existe As Boolean = False
        Dim ws As New wsClientes.wsClientes
        existe = ws.ExisteCliente(Clave)
        ws = Nothing
        Return existe
    End Function

    ''' <summary>
    ''' Asks the supplier service whether Clave exists and returns its Boolean unchanged.
    ''' </summary>
    Public Function ExisteProveedor(ByVal Clave As String) As Boolean
        Dim existe As Boolean = False
        Dim ws As New wsProveedores.wsProveedores
        existe = ws.ExisteProveedor(Clave)
        ws = Nothing
        Return existe
    End Function


    ''' <summary>
    ''' Returns whatever DameLastCliente reports, unchanged. No increment or formatting is applied
    ''' locally.
    ''' </summary>
    Public Function SiguienteCliente() As String
        Dim Siguente As String
        Dim ws As New wsClientes.wsClientes
        Siguente = ws.DameLastCliente
        ws = Nothing
        Return Siguente
    End Function

    ''' <summary>
    ''' Reads one local customer by CLAVE, sends it to the customer service, and flags it
    ''' SINCRONIZADO=1 when a reply row carries MENSAJE "1" or "2". The result is the success text,
    ''' or Nothing if the connection fails or no reply row matches. xConx only opens Conn, while
    ''' conx both reads and writes over it.
    ''' </summary>
    Public Function EnviaCliente(ByVal Clave As String) As String
        Dim res As String
        Dim dtAux As DataTable
        Dim conx As New clsConexiones.clsConexiones
        ' Single quotes in Clave are doubled before concatenation, so AB'C becomes 'AB''C' in the
        ' WHERE clause.
        Dim sqlQuery As String = "SELECT  CLAVE, NOMBRE, RFC, CALLE, COLONIA, CP, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, " & _
        "TELEFONO1,  CREDITO, VENDEDOR, LIM_CREDITO, DIAS_CREDITO, ZONA, DIA_COBRO  FROM dbo.CLIENTES WHERE CLAVE ='" & Replace(Clave, "'", "''") & "'"
        Dim xConx As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        ' Exit Function leaves the String result at Nothing.
        If Not xConx.Conexion(Conn) Then
            Exit Function
        End If

        'Ejecutar la consulta
        dtAux = New DataTable
        dtAux = conx.LeerSQL(sqlQuery, Conn)
        ' The table is renamed CLIENTES so the service receives it under that name, whatever name
        ' LeerSQL gave it.
        dtAux.TableName = "CLIENTES"


        Dim ws As New wsClientes.wsClientes
        Dim ds As New DataSet
        Dim dsRes As DataSet
        Dim Rs As DataRow
        Dim dtMsg As DataTable
        ds.Tables.Add(dtAux)
        dsRes = ws.RecibeClientes(SUCURSAL, ds)
        ' Only the first reply table is read, and it must have MENSAJE and CLAVE columns.
        dtMsg = dsRes.Tables(0)
        For Each Rs In dtMsg.Rows
            ' Compares the reply codes as text. Any other code leaves the local row unsynchronized
            ' and res unchanged.
            If Rs("MENSAJE") = "1" Or Rs("MENSAJE") = "2" Then
                conx.EjecutaSQL("Update CLIENTES set SINCRONIZADO=1 WHERE CLAVE='" & Replace(Rs("CLAVE").ToString, "'", "''") & "'", Conn)
                conx = Nothing
                res = "Cliente dado de alta con éxito."
            End If
        Next
        ' Conn stays open through the flag updates and is closed only after the whole reply has
        ' been processed.
        Conn.Close()
        dsRes = Nothing
        Return res
    End Function

#End Region 'CLIENTES

#Region "CREDITOS CXC"

    ''' <summary>
    ''' Sends the local abono rows (TABONO=1) that match Referencia and Documento and are neither
    ''' synchronized nor downloaded. With the default Documento, only rows whose DOCUMENTO is ''
    ''' match. The rows go through RecibeDatasetCxC, and rows whose reply shows a success text are
    ''' flagged. Res carries the last reply row's message and ID, and any exception becomes
    ''' Res.Mensaje with ID 0.
    ''' </summary>
    Public Function EnviaAbonoCxC(ByVal Referencia As String, Optional ByVal Documento As String = "") As clsMensaje
        ' The progress form stays up for the whole send. It is closed at the end on both the
        ' success and exception paths, and early when the connection fails.
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim Res As clsMensaje
        Dim SqlQuery As String
        Dim Rs As DataRow
        Try
            Res = New clsMensaje
            'Cargar Tabla De Movimientos
            Dim dtRepl As DataTable
            Dim ws As New wsCxC.wsCxC

            ' The inner joins drop any CXC row whose client or concept has no match, so such
            ' movements are never sent.
            SqlQuery = "SELECT     dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.SUCURSAL, dbo.CXC.EMPRESA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                    "dbo.CXC.CONCEPTO, " & _
                    " dbo.CXC.REFERENCIA, dbo.CXC.DOCUMENTO, dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.MOVIMIENTO, dbo.CXC.USUARIO, " & _
                    "dbo.CXC.OBSERVACIONES, dbo.CXC.VENDEDOR, dbo.CXC.TCARGO, dbo.CXC.TABONO, dbo.CXC.STATUS, dbo.CONCEPTOS_CXC.REQUIERE_PREVIO, dbo.CXC.IVA " & _
                    " FROM         dbo.CLIENTES INNER JOIN " & _
                    " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE INNER JOIN " & _
                    " dbo.CONCEPTOS_CXC ON dbo.CXC.CONCEPTO = dbo.CONCEPTOS_CXC.CONCEPTO " & _
                    " WHERE dbo.CXC.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXC.DOCUMENTO='" & Replace(Documento, "'", "''") & "' AND dbo.CXC.TABONO = 1 AND dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 "

            DatAux = New clsConexiones.clsConexiones
            ConAux = New SqlClient.SqlConnection
            ' When the connection fails, the fresh clsMensaje is returned with no message or ID
            ' set.
            If Not DatAux.Conexion(ConAux) Then
                frmEnviando.Close()
                Return Res
            End If

            'Rellenar DataTable



            dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
            Dim ds As New DataSet
            Dim dsRecibe As New DataSet
            Dim dtRecibe As DataTable
            ' The table keeps the name LeerSQL gave it, and that is the name the service receives.
            ds.Tables.Add(dtRepl)
            ' RecibeDatasetCxC already flags rows by its bracketed codes. The loop below flags
            ' again by success text, and both set the same column, so a row matched twice is
            ' simply set twice.
            dsRecibe = RecibeDatasetCxC(ds)
            ' The Mensaje column is added only after the send, so the service never receives it.
            dtRepl.Columns.Add("Mensaje")
            dtRecibe = dsRecibe.Tables(0)

            For Each Rs In dtRecibe.Rows
                ' Exact text match: the creation text has no trailing period, while the
                ' cancellation text has one. Any change in the service's wording stops the local
                ' flagging here.
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                    DatAux.EjecutaSQL("Update CxC set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
                ' Res is overwritten on each row. If reply rows are ID 5 with a success text and
                ' then ID 6 with an error, Res ends as ID 6 with its error. An empty reply leaves
                ' Res at its defaults.
                Res.Mensaje = Rs("MENSAJE")
                Res.ID = Rs("ID")
            Next
            'Sincronizado
            ConAux.Close()
            ws = Nothing
            dtRepl = Nothing
        Catch ex As Exception
            ' ConAux is Nothing if the exception happened before the connection object was
            ' created.
            If ConAux IsNot Nothing Then ConAux.Close()
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Supplier-side twin of EnviaAbonoCxC: it joins PROVEEDORES and CONCEPTOS_CXP, selects no
    ''' VENDEDOR or IVA, and sends through RecibeDatasetCxP. The same empty-Documento rule applies.
    ''' </summary>
    Public Function EnviaAbonoCxP(ByVal Referencia As String, Optional ByVal Documento As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim Res As clsMensaje
        Dim SqlQuery As String
        Dim Rs As DataRow

        Try
            Res = New clsMensaje
            'Cargar Tabla De Movimientos
            Dim dtRepl As DataTable
            Dim ws As New wsCxP.wsCxP

            SqlQuery = "SELECT     dbo.CXP.ID, dbo.CXP.PROVEEDOR, dbo.PROVEEDORES.NOMBRE, dbo.CXP.SUCURSAL, dbo.CXP.EMPRESA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, " & _
                    "dbo.CXP.CONCEPTO, " & _
                    " dbo.CXP.REFERENCIA, dbo.CXP.DOCUMENTO, dbo.CXP.FOLIO_CONCEPTO, dbo.CXP.CARGO, dbo.CXP.ABONO, dbo.CXP.MOVIMIENTO, dbo.CXP.USUARIO, " & _
                    "dbo.CXP.OBSERVACIONES, dbo.CXP.TCARGO, dbo.CXP.TABONO, dbo.CXP.STATUS, dbo.CONCEPTOS_CXP.REQUIERE_PREVIO " & _
                    " FROM         dbo.PROVEEDORES INNER JOIN " & _
                    " dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR INNER JOIN " & _
                    " dbo.CONCEPTOS_CXP ON dbo.CXP.CONCEPTO = dbo.CONCEPTOS_CXP.CONCEPTO " & _
                    " WHERE dbo.CXP.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXP.DOCUMENTO='" & Replace(Documento, "'", "''") & "' AND dbo.CXP.TABONO = 1 AND dbo.CXP.SINCRONIZADO=0 AND dbo.CXP.DESCARGADO=0 "

            DatAux = New clsConexiones.clsConexiones
            ConAux = New SqlClient.SqlConnection
            ' When the connection fails, Res is returned empty after the form closes.
            If Not DatAux.Conexion(ConAux) Then
                frmEnviando.Close()
                Return Res
            End If

            'Rellenar DataTable



            dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
            Dim ds As New DataSet
            Dim dsRecibe As New DataSet
            Dim dtRecibe As DataTable
            ds.Tables.Add(dtRepl)
            ' RecibeDatasetCxP already flags rows on three success texts, one more than this loop
            ' checks.
            dsRecibe = RecibeDatasetCxP(ds)
            dtRepl.Columns.Add("Mensaje")
            dtRecibe = dsRecibe.Tables(0)

            For Each Rs In dtRecibe.Rows
                ' Exact text match, with the same period difference between the creation and
                ' cancellation texts as on the CxC side.
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                    DatAux.EjecutaSQL("Update CxP set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
                ' Only the last reply row survives in Res.
                Res.Mensaje = Rs("MENSAJE")
                Res.ID = Rs("ID")
            Next
            'Sincronizado
            ConAux.Close()
            ws = Nothing
            dtRepl = Nothing
        Catch ex As Exception
            If ConAux IsNot Nothing Then ConAux.Close()
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Same pipeline as EnviaAbonoCxP, but the filter depends on which arguments are given. With
    ''' both, it filters on both. With one, it filters only on that one. The selection otherwise
    ''' matches EnviaAbonoCxP, and nothing here marks the rows as a cancellation.
    ''' </summary>
    Public Function CancelaAbonoCxP(Optional ByVal Referencia As String = "", Optional ByVal Documento As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim Res As clsMensaje
        Dim SqlQuery As String
        Dim Rs As DataRow

        Try
            Res = New clsMensaje
            'Cargar Tabla De Movimientos
            Dim dtRepl As DataTable
            Dim ws As New wsCxP.wsCxP
            ' With Referencia "R1" and Documento "", this test fails and the ElseIf branch filters
            ' on REFERENCIA only. If both arguments are empty, neither branch runs and SqlQuery is
            ' still Nothing when it reaches LeerSQL.
            If Len(Referencia) > 0 And Len(Documento) > 0 Then
                SqlQuery = "SELECT     dbo.CXP.ID, dbo.CXP.PROVEEDOR, dbo.PROVEEDORES.NOMBRE, dbo.CXP.SUCURSAL, dbo.CXP.EMPRESA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, " & _
                    "dbo.CXP.CONCEPTO, " & _
                    " dbo.CXP.REFERENCIA, dbo.CXP.DOCUMENTO, dbo.CXP.FOLIO_CONCEPTO, dbo.CXP.CARGO, dbo.CXP.ABONO, dbo.CXP.MOVIMIENTO, dbo.CXP.USUARIO, " & _
                    "dbo.CXP.OBSERVACIONES,  " & _
                    " dbo.CXP.TCARGO, dbo.CXP.TABONO, dbo.CXP.STATUS, dbo.CONCEPTOS_CXP.REQUIERE_PREVIO " & _
                    " FROM         dbo.PROVEEDORES INNER JOIN " & _
                    " dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR INNER JOIN " & _
                    " dbo.CONCEPTOS_CXP ON dbo.CXP.CONCEPTO = dbo.CONCEPTOS_CXP.CONCEPTO " & _
                    " WHERE dbo.CXP.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXP.DOCUMENTO='" & Replace(Documento, "'", "''") & "' AND dbo.CXP.TABONO = 1 AND dbo.CXP.SINCRONIZADO=0 AND dbo.CXP.DESCARGADO=0 "
            ElseIf Len(Documento) > 0 Or Len(Referencia) > 0 Then
                ' IIf evaluates both strings and picks DOCUMENTO whenever Documento is non-empty.
                ' The closing quote is appended after the IIf, so Documento "D7" yields
                ' DOCUMENTO='D7' AND ....
                SqlQuery = "SELECT     dbo.CXP.ID, dbo.CXP.PROVEEDOR, dbo.PROVEEDORES.NOMBRE, dbo.CXP.SUCURSAL, dbo.CXP.EMPRESA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, " & _
                       "dbo.CXP.CONCEPTO, " & _
                       " dbo.CXP.REFERENCIA, dbo.CXP.DOCUMENTO, dbo.CXP.FOLIO_CONCEPTO, dbo.CXP.CARGO, dbo.CXP.ABONO, dbo.CXP.MOVIMIENTO, dbo.CXP.USUARIO, " & _
                       "dbo.CXP.OBSERVACIONES, " & _
                       " dbo.CXP.TCARGO, dbo.CXP.TABONO, dbo.CXP.STATUS, dbo.CONCEPTOS_CXP.REQUIERE_PREVIO " & _
                       " FROM         dbo.PROVEEDORES INNER JOIN " & _
                       " dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR INNER JOIN " & _
                       " dbo.CONCEPTOS_CXP ON dbo.CXP.CONCEPTO = dbo.CONCEPTOS_CXP.CONCEPTO " & _
                       " WHERE dbo.CXP." & IIf(Len(Documento) > 0, "DOCUMENTO='" & Replace(Documento, "'", "''"), "REFERENCIA='" & Replace(Referencia, "'", "''")) & "' AND dbo.CXP.TABONO = 1 AND dbo.CXP.SINCRONIZADO=0 AND dbo.CXP.DESCARGADO=0 "
            End If
            DatAux = New clsConexiones.clsConexiones
            ConAux = New SqlClient.SqlConnection
            If Not DatAux.Conexion(ConAux) Then
                frmEnviando.Close()
                Return Res
            End If

            'Rellenar DataTable

            dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
            Dim ds As New DataSet
            Dim dsRecibe As New DataSet
            Dim dtRecibe As DataTable
            ds.Tables.Add(dtRepl)
            ' The sent rows go through the same CxP registration path as the send methods.
            dsRecibe = RecibeDatasetCxP(ds)
            dtRepl.Columns.Add("Mensaje")
            dtRecibe = dsRecibe.Tables(0)

            For Each Rs In dtRecibe.Rows
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                    ' Rows whose reply text shows success are flagged on the same connection.
                    DatAux.EjecutaSQL("Update Cxp set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
                Res.Mensaje = Rs("MENSAJE")
                Res.ID = Rs("ID")
            Next
            'Sincronizado
            ConAux.Close()
            ws = Nothing
            dtRepl = Nothing
        Catch ex As Exception
            If ConAux IsNot Nothing Then ConAux.Close()
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Customer-side twin of CancelaAbonoCxP, with the same argument-driven filter. If both
    ''' arguments are empty, no query text is built.
    ''' </summary>
    Public Function CancelaAbonoCxC(Optional ByVal Referencia As String = "", Optional ByVal Documento As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim Res As clsMensaje
        Dim SqlQuery As String
        Dim Rs As DataRow

        Try
            Res = New clsMensaje
            'Cargar Tabla De Movimientos
            Dim dtRepl As DataTable
            Dim ws As New wsCxC.wsCxC
            ' When both arguments are present, both are matched. Otherwise the ElseIf below picks
            ' DOCUMENTO over REFERENCIA.
            If Len(Referencia) > 0 And Len(Documento) > 0 Then
                SqlQuery = "SELECT     dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.SUCURSAL, dbo.CXC.EMPRESA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                    "dbo.CXC.CONCEPTO, " & _
                    " dbo.CXC.REFERENCIA, dbo.CXC.DOCUMENTO, dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.MOVIMIENTO, dbo.CXC.USUARIO, " & _
                    "dbo.CXC.OBSERVACIONES, dbo.CXC.VENDEDOR, " & _
                    " dbo.CXC.TCARGO, dbo.CXC.TABONO, dbo.CXC.STATUS, dbo.CONCEPTOS_CXC.REQUIERE_PREVIO, dbo.CXC.IVA  " & _
                    " FROM         dbo.CLIENTES INNER JOIN " & _
                    " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE INNER JOIN " & _
                    " dbo.CONCEPTOS_CXC ON dbo.CXC.CONCEPTO = dbo.CONCEPTOS_CXC.CONCEPTO " & _
                    " WHERE dbo.CXC.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXC.DOCUMENTO='" & Replace(Documento, "'", "''") & "' AND dbo.CXC.TABONO = 1 AND dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 "
            ElseIf Len(Documento) > 0 Or Len(Referencia) > 0 Then
                ' The closing quote comes after the IIf result, so each branch yields a complete
                ' quoted literal.
                SqlQuery = "SELECT     dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.SUCURSAL, dbo.CXC.EMPRESA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                   "dbo.CXC.CONCEPTO, " & _
                   " dbo.CXC.REFERENCIA, dbo.CXC.DOCUMENTO, dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.MOVIMIENTO, dbo.CXC.USUARIO, " & _
                   "dbo.CXC.OBSERVACIONES, dbo.CXC.VENDEDOR, dbo.CXC.TCARGO, dbo.CXC.TABONO, dbo.CXC.STATUS, dbo.CONCEPTOS_CXC.REQUIERE_PREVIO, dbo.CXC.IVA  " & _
                   " FROM         dbo.CLIENTES INNER JOIN " & _
                   " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE INNER JOIN " & _
                   " dbo.CONCEPTOS_CXC ON dbo.CXC.CONCEPTO = dbo.CONCEPTOS_CXC.CONCEPTO " & _
                   " WHERE dbo.CXC." & IIf(Len(Documento) > 0, "DOCUMENTO='" & Replace(Documento, "'", "''"), "REFERENCIA='" & Replace(Referencia, "'", "''")) & "' AND dbo.CXC.TABONO = 1 AND dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 "
            End If
            DatAux = New clsConexiones.clsConexiones
            ConAux = New SqlClient.SqlConnection
            If Not DatAux.Conexion(ConAux) Then
                frmEnviando.Close()
                Return Res
            End If

            'Rellenar DataTable

            dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
            Dim ds As New DataSet
            Dim dsRecibe As New DataSet
            Dim dtRecibe As DataTable
            ds.Tables.Add(dtRepl)
            ' RecibeDatasetCxC applies its own code-based flagging before this loop runs.
            dsRecibe = RecibeDatasetCxC(ds)
            dtRepl.Columns.Add("Mensaje")
            dtRecibe = dsRecibe.Tables(0)

            For Each Rs In dtRecibe.Rows
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                    DatAux.EjecutaSQL("Update CxC set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
                ' Only the last reply row's message and ID are returned.
                Res.Mensaje = Rs("MENSAJE")
                Res.ID = Rs("ID")
            Next
            'Sincronizado
            ConAux.Close()
            ws = Nothing
            dtRepl = Nothing
        Catch ex As Exception
            If ConAux IsNot Nothing Then ConAux.Close()
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Sends the cargo rows (TCARGO=1) matching Referencia that are neither synchronized nor
    ''' downloaded. Unlike the abono methods, the filter uses Referencia alone. The connection is
    ''' opened before the Try.
    ''' </summary>
    Public Function EnviaCargoCxC(ByVal Referencia As String, Optional ByVal Documento As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim DatAux2 As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim SqlQuery As String
        Dim Rs As DataRow
        Dim Res As New clsMensaje

        'Cargar Tabla De Movimientos
        Dim dtRepl As DataTable
        Dim ws As New wsCxC.wsCxC

        ' DatAux2 is created here and released at the end, and nothing in between uses it.
        DatAux2 = New clsConexiones.clsConexiones
        SqlQuery = "SELECT     dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.SUCURSAL, dbo.CXC.EMPRESA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                    "dbo.CXC.CONCEPTO, " & _
                    " dbo.CXC.REFERENCIA, dbo.CXC.DOCUMENTO, dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.MOVIMIENTO, dbo.CXC.USUARIO, dbo.CXC.VENDEDOR, " & _
                    "dbo.CXC.OBSERVACIONES, dbo.CXC.TCARGO, dbo.CXC.TABONO, dbo.CXC.STATUS, dbo.CONCEPTOS_CXC.REQUIERE_PREVIO, dbo.CXC.IVA " & _
                    " FROM         dbo.CLIENTES INNER JOIN " & _
                    " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE INNER JOIN " & _
                    " dbo.CONCEPTOS_CXC ON dbo.CXC.CONCEPTO = dbo.CONCEPTOS_CXC.CONCEPTO " & _
                    " WHERE dbo.CXC.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXC.TCARGO = 1 AND dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 "

        DatAux = New clsConexiones.clsConexiones
        ConAux = New SqlClient.SqlConnection
        ' On connection failure, Res has been created with New but has nothing set.
        If Not DatAux.Conexion(ConAux) Then
            frmEnviando.Close()
            Return Res
        End If

        ' Only the read, send and flag steps are guarded. An exception there is stored in Res and
        ' execution continues below.
        Try
        'Rellenar DataTable
        dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
        Dim ds As New DataSet
        Dim dsRecibe As New DataSet
        Dim dtRecibe As DataTable
        ds.Tables.Add(dtRepl)
        dsRecibe = RecibeDatasetCxC(ds)
        dtRepl.Columns.Add("Mensaje")
        dtRecibe = dsRecibe.Tables(0)

        For Each Rs In dtRecibe.Rows
            If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                DatAux.EjecutaSQL("Update CxC set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
            End If
            Res.Mensaje = Rs("MENSAJE")
            Res.ID = Rs("ID")
        Next
        Catch ex As Exception
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try

        ' Runs after both normal completion and a caught exception, so the connection is closed
        ' either way.
        ConAux.Close()
        ws = Nothing
        dtRepl = Nothing
        DatAux2 = Nothing
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Supplier-side twin of EnviaCargoCxP's customer counterpart. Everything is inside the Try, so
    ''' a failure at any step becomes Res.Mensaje with ID 0.
    ''' </summary>
    Public Function EnviaCargoCxP(ByVal Referencia As String, Optional ByVal Documento As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim DatAux2 As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim SqlQuery As String
        Dim Rs As DataRow
        Dim Res As clsMensaje

        Try
            Res = New clsMensaje

            'Cargar Tabla De Movimientos
            Dim dtRepl As DataTable
            Dim ws As New wsCxP.wsCxP

            DatAux2 = New clsConexiones.clsConexiones
            SqlQuery = "SELECT     dbo.CXP.ID, dbo.CXP.PROVEEDOR, dbo.PROVEEDORES.NOMBRE, dbo.CXP.SUCURSAL, dbo.CXP.EMPRESA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, " & _
                        "dbo.CXP.CONCEPTO, " & _
                        " dbo.CXP.REFERENCIA, dbo.CXP.DOCUMENTO, dbo.CXP.FOLIO_CONCEPTO, dbo.CXP.CARGO, dbo.CXP.ABONO, dbo.CXP.MOVIMIENTO, dbo.CXP.USUARIO, " & _
                        " dbo.CXP.OBSERVACIONES, dbo.CXP.TCARGO, dbo.CXP.TABONO, dbo.CXP.STATUS, dbo.CONCEPTOS_CXP.REQUIERE_PREVIO " & _
                       " FROM         dbo.PROVEEDORES INNER JOIN " & _
                       " dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR INNER JOIN " & _
                       " dbo.CONCEPTOS_CXP ON dbo.CXP.CONCEPTO = dbo.CONCEPTOS_CXP.CONCEPTO " & _
                       " WHERE dbo.CXP.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXP.TCARGO = 1 AND dbo.CXP.SINCRONIZADO=0 AND dbo.CXP.DESCARGADO=0 "

            DatAux = New clsConexiones.clsConexiones
            ConAux = New SqlClient.SqlConnection
            If Not DatAux.Conexion(ConAux) Then
                frmEnviando.Close()
                Return Res
            End If

            'Rellenar DataTable
            dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
            Dim ds As New DataSet
            Dim dsRecibe As New DataSet
            Dim dtRecibe As DataTable
            ds.Tables.Add(dtRepl)
            ' The sent rows go through RecibeDatasetCxP and its success-text flagging.
            dsRecibe = RecibeDatasetCxP(ds)
            dtRepl.Columns.Add("Mensaje")
            dtRecibe = dsRecibe.Tables(0)

            For Each Rs In dtRecibe.Rows
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                    ' The flag is set again here on the two success texts.
                    DatAux.EjecutaSQL("Update CXP set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
                Res.Mensaje = Rs("MENSAJE")
                Res.ID = Rs("ID")
            Next

            ConAux.Close()
            ws = Nothing
            dtRepl = Nothing
            DatAux2 = Nothing
        Catch ex As Exception
            If ConAux IsNot Nothing Then ConAux.Close()
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Uses the same query as EnviaCargoCxC (TCARGO=1, filtered on Referencia only) and the same
    ''' send-and-flag steps.
    ''' </summary>
    Public Function CancelaCargoCxC(ByVal Referencia As String, Optional ByVal Documento As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim DatAux2 As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim SqlQuery As String
        Dim Rs As DataRow
        Dim Res As clsMensaje

        Try
            Res = New clsMensaje
            'Cargar Tabla De Movimientos
            Dim dtRepl As DataTable
            Dim ws As New wsCxC.wsCxC

            DatAux2 = New clsConexiones.clsConexiones
            SqlQuery = "SELECT     dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.SUCURSAL, dbo.CXC.EMPRESA, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                        "dbo.CXC.CONCEPTO, " & _
                        " dbo.CXC.REFERENCIA, dbo.CXC.DOCUMENTO, dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.MOVIMIENTO, dbo.CXC.USUARIO, dbo.CXC.OBSERVACIONES, dbo.CXC.VENDEDOR, " & _
                        "dbo.CXC.TCARGO, dbo.CXC.TABONO, dbo.CXC.STATUS, dbo.CONCEPTOS_CXC.REQUIERE_PREVIO, dbo.CXC.IVA " & _
                        " FROM         dbo.CLIENTES INNER JOIN " & _
                        " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE INNER JOIN " & _
                        " dbo.CONCEPTOS_CXC ON dbo.CXC.CONCEPTO = dbo.CONCEPTOS_CXC.CONCEPTO " & _
                        " WHERE dbo.CXC.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXC.TCARGO = 1 AND dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 "

            DatAux = New clsConexiones.clsConexiones
            ConAux = New SqlClient.SqlConnection
            If Not DatAux.Conexion(ConAux) Then
                frmEnviando.Close()
                Return Res
            End If

            'Rellenar DataTable
            dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
            Dim ds As New DataSet
            Dim dsRecibe As New DataSet
            Dim dtRecibe As DataTable
            ds.Tables.Add(dtRepl)
            ' The sent rows go through RecibeDatasetCxC's code-based flagging.
            dsRecibe = RecibeDatasetCxC(ds)
            dtRepl.Columns.Add("Mensaje")
            dtRecibe = dsRecibe.Tables(0)

            For Each Rs In dtRecibe.Rows
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                    DatAux.EjecutaSQL("Update CxC set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
                ' Res keeps only the final reply row.
                Res.Mensaje = Rs("MENSAJE")
                Res.ID = Rs("ID")
            Next

            ConAux.Close()
            ws = Nothing
            dtRepl = Nothing
            DatAux2 = Nothing
        Catch ex As Exception
            If ConAux IsNot Nothing Then ConAux.Close()
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Supplier counterpart of CancelaCargoCxC: TCARGO=1 rows filtered on Referencia, sent through
    ''' RecibeDatasetCxP.
    ''' </summary>
    Public Function CancelaCargoCxP(ByVal Referencia As String, Optional ByVal Documento As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim DatAux As clsConexiones.clsConexiones
        Dim DatAux2 As clsConexiones.clsConexiones
        Dim ConAux As SqlClient.SqlConnection
        Dim SqlQuery As String
        Dim Rs As DataRow
        Dim Res As clsMensaje

        Try
            Res = New clsMensaje

            'Cargar Tabla De Movimientos
            Dim dtRepl As DataTable
            Dim ws As New wsCxP.wsCxP

            DatAux2 = New clsConexiones.clsConexiones
            SqlQuery = "SELECT     dbo.CXP.ID, dbo.CXP.PROVEEDOR, dbo.PROVEEDORES.NOMBRE, dbo.CXP.SUCURSAL, dbo.CXP.EMPRESA, dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, " & _
                        "dbo.CXP.CONCEPTO, " & _
                        " dbo.CXP.REFERENCIA, dbo.CXP.DOCUMENTO, dbo.CXP.FOLIO_CONCEPTO, dbo.CXP.CARGO, dbo.CXP.ABONO, dbo.CXP.MOVIMIENTO, dbo.CXP.USUARIO, " & _
                         "dbo.CXP.OBSERVACIONES, " & _
                        "dbo.CXP.TCARGO, dbo.CXP.TABONO, dbo.CXP.STATUS, dbo.CONCEPTOS_CXP.REQUIERE_PREVIO " & _
 " FROM         dbo.PROVEEDORES INNER JOIN " & _
 " dbo.CXP ON dbo.PROVEEDORES.CLAVE = dbo.CXP.PROVEEDOR INNER JOIN " & _
 " dbo.CONCEPTOS_CXP ON dbo.CXP.CONCEPTO = dbo.CONCEPTOS_CXP.CONCEPTO " & _
 " WHERE dbo.CXP.REFERENCIA = '" & Replace(Referencia, "'", "''") & "' AND dbo.CXP.TCARGO = 1 AND dbo.CXP.SINCRONIZADO=0 AND dbo.CXP.DESCARGADO=0 "

            DatAux = New clsConexiones.clsConexiones
            ConAux = New SqlClient.SqlConnection
            If Not DatAux.Conexion(ConAux) Then
                frmEnviando.Close()
                Return Res
            End If

            'Rellenar DataTable
            dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
            Dim ds As New DataSet
            Dim dsRecibe As New DataSet
            Dim dtRecibe As DataTable
            ds.Tables.Add(dtRepl)
            dsRecibe = RecibeDatasetCxP(ds)
            dtRepl.Columns.Add("Mensaje")
            dtRecibe = dsRecibe.Tables(0)

            For Each Rs In dtRecibe.Rows
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Then
                    ' Rows whose reply shows a success text are flagged here.
                    DatAux.EjecutaSQL("Update CXP set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
                Res.Mensaje = Rs("MENSAJE")
                Res.ID = Rs("ID")


            Next

            ConAux.Close()
            ws = Nothing
            dtRepl = Nothing
            DatAux2 = Nothing
        Catch ex As Exception
            If ConAux IsNot Nothing Then ConAux.Close()
            Res.Mensaje = ex.Message
            Res.ID = 0
        End Try
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Sends every unsynchronized, undownloaded CXC row, optionally for one client, in ascending ID
    ''' order. No local flagging happens in this method, so rows are marked only by
    ''' RecibeDatasetCxC's code check. Res holds the last reply row, in whatever order the service
    ''' returns rows.
    ''' </summary>
    Public Function EnviaCxCPendientes(Optional ByVal Cliente As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim SqlQuery As String
        Dim Filtro As String
        Dim DatAux As New clsConexiones.clsConexiones
        Dim ConAux As New SqlClient.SqlConnection
        If Not DatAux.Conexion(ConAux) Then
            frmEnviando.Close()
            ' A fresh, empty clsMensaje signals the connection failure.
            Return New clsMensaje
        End If
        Dim Rs As DataRow
        Dim Res As New clsMensaje
        Filtro = ""
        If Len(Cliente) > 0 Then
            ' With Cliente "C01" the filter is " AND CXC.CLIENTE='C01'". With an empty Cliente all
            ' clients are included.
            Filtro = " AND CXC.CLIENTE='" & Replace(Cliente, "'", "''") & "'"
        End If
        SqlQuery = "SELECT dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.SUCURSAL, dbo.CXC.EMPRESA, " & _
                " dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, dbo.CXC.CONCEPTO, " & _
                "dbo.CXC.REFERENCIA, " & _
                " dbo.CXC.DOCUMENTO, dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.MOVIMIENTO, dbo.CXC.USUARIO, dbo.CXC.OBSERVACIONES, dbo.CXC.VENDEDOR, " & _
                "dbo.CXC.TCARGO, dbo.CXC.TABONO, dbo.CXC.STATUS, dbo.CXC.IVA, " & _
                " dbo.CONCEPTOS_CXC.REQUIERE_PREVIO " & _
                " FROM dbo.CXC INNER JOIN " & _
                " dbo.CONCEPTOS_CXC ON dbo.CXC.CONCEPTO = dbo.CONCEPTOS_CXC.CONCEPTO INNER JOIN " & _
                " dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE " & _
                "  WHERE dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 " & Filtro
        SqlQuery += "  ORDER BY ID"

        ' The named table created here is replaced by LeerSQL's result, so the table's name is
        ' whatever LeerSQL sets.
        Dim dtRepl As New DataTable("CXC")
        dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
        ' The connection is closed before the web call because RecibeDatasetCxC opens its own
        ' connection for the flag updates.
        ConAux.Close()
        Dim ds As New DataSet
        Dim dsRecibe As New DataSet
        Dim dtRecibe As DataTable
        ds.Tables.Add(dtRepl)

        dsRecibe = RecibeDatasetCxC(ds)
        dtRecibe = dsRecibe.Tables(0)
        ' The reply is only read here. Whether a row was marked depends on RecibeDatasetCxC.
        For Each Rs In dtRecibe.Rows
            Res.Mensaje = Rs("MENSAJE")
            Res.ID = Rs("ID")
        Next
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function

    ''' <summary>
    ''' Supplier counterpart of EnviaCxCPendientes. Local marking happens only inside
    ''' RecibeDatasetCxP, which accepts the created, cancelled and edited texts.
    ''' </summary>
    Public Function EnviaCxPPendientes(Optional ByVal Proveedor As String = "") As clsMensaje
        Dim frmEnviando As New frmMovCloud
        frmEnviando.Refresh()
        frmEnviando.Show()
        Dim SqlQuery As String
        Dim Filtro As String
        Dim DatAux As New clsConexiones.clsConexiones
        Dim ConAux As New SqlClient.SqlConnection
        If Not DatAux.Conexion(ConAux) Then
            frmEnviando.Close()
            Return New clsMensaje
        End If
        Dim Rs As DataRow
        Dim Res As New clsMensaje
        Filtro = ""
        If Len(Proveedor) > 0 Then
            ' With an empty Proveedor, no filter is added and all suppliers are included.
            Filtro = " AND CXP.PROVEEDOR='" & Replace(Proveedor, "'", "''") & "'"
        End If
        SqlQuery = "SELECT dbo.CXP.ID, dbo.CXP.PROVEEDOR, dbo.PROVEEDORES.NOMBRE, dbo.CXP.SUCURSAL, dbo.CXP.EMPRESA, " & _
                " dbo.CXP.FECHA, dbo.CXP.FECHA_VENC, dbo.CXP.CONCEPTO, " & _
                "dbo.CXP.REFERENCIA, " & _
                " dbo.CXP.DOCUMENTO, dbo.CXP.FOLIO_CONCEPTO, dbo.CXP.CARGO, dbo.CXP.ABONO, dbo.CXP.MOVIMIENTO, dbo.CXP.USUARIO, dbo.CXP.OBSERVACIONES, " & _
                " dbo.CXP.TCARGO, dbo.CXP.TABONO, dbo.CXP.STATUS," & _
                " dbo.CONCEPTOS_CXP.REQUIERE_PREVIO " & _
                " FROM dbo.CXP INNER JOIN " & _
                " dbo.CONCEPTOS_CXP ON dbo.CXP.CONCEPTO = dbo.CONCEPTOS_CXP.CONCEPTO INNER JOIN " & _
                " dbo.PROVEEDORES ON dbo.CXP.PROVEEDOR = dbo.PROVEEDORES.CLAVE " & _
                "  WHERE dbo.CXP.SINCRONIZADO=0 AND dbo.CXP.DESCARGADO=0 " & Filtro
        SqlQuery += "  ORDER BY ID"

        Dim dtRepl As New DataTable("CXP")
        dtRepl = DatAux.LeerSQL(SqlQuery, ConAux)
        ' This connection is closed before the send, and RecibeDatasetCxP opens its own.
        ConAux.Close()
        Dim ds As New DataSet
        Dim dsRecibe As New DataSet
        Dim dtRecibe As DataTable
        ds.Tables.Add(dtRepl)
        dsRecibe = RecibeDatasetCxP(ds)
        dtRecibe = dsRecibe.Tables(0)
        ' Res ends with the last reply row.
        For Each Rs In dtRecibe.Rows
            Res.Mensaje = Rs("MENSAJE")
            Res.ID = Rs("ID")
        Next
        frmEnviando.Close()
        frmEnviando = Nothing
        Return Res
    End Function


    ''' <summary>
    ''' Central CxC sender. It opens its own connection, ignoring whether Conexion succeeded, and
    ''' registers the DataSet with the service. It then flags SINCRONIZADO=1 for reply rows whose
    ''' message starts with one of the listed bracketed codes, and returns the reply unchanged. On
    ''' any exception it returns a one-table set named RECIBECXC with a single row (ID 0, MENSAJE =
    ''' error text), which matches the ID and MENSAJE columns that callers read.
    ''' </summary>
    Public Function RecibeDatasetCxC(ByVal ds As DataSet) As DataSet
        Dim dsRecibe As New DataSet
        Dim dtRecibe As New DataTable("MENSAJES")
        Dim DatAux As New clsConexiones.clsConexiones
        Dim ConAux As New SqlClient.SqlConnection
        DatAux.Conexion(ConAux)

        Dim Rs As DataRow
        Dim Roll As DataRow
        Dim Mensaje As String
        Dim dtMsg As DataTable
        Dim dtMsgErr As DataTable
        Try
            Dim ws As New wsCxC.wsCxC
            'Conectar Base Del Cliente
            'Ya existe la conexion arriba
            If Not EMPRESA = "OFI" Then
                dsRecibe = ws.RegistraMovsCxC(EMPRESA, SUCURSAL, ds, True)
            ElseIf EMPRESA = "OFI" Then
                dsRecibe = ws.RegistraMovsOficinaCxC(ds)
            End If

            dtRecibe.Columns.Add("Mensaje")

            'Cargar registros a dt
            dtMsg = dsRecibe.Tables(0)
            For Each Rs In dtMsg.Rows
                Mensaje = Rs("MENSAJE")
                ' Only messages longer than four characters are examined. For "[01] ..." the
                ' prefix "[01]" matches and the row is flagged. A bare "[01]" has length 4, so it
                ' is skipped and the row stays unsynchronized.
                If Len(Mensaje) > 4 Then
                    Mensaje = Mid(Mensaje, 1, 4)
                    Select Case Mensaje
                        Case "[01]", "[03]", "[20]", "[10]", "[21]", "[22]", "[23]"
                            ' Rows whose code is not in this list stay SINCRONIZADO=0, so they are
                            ' picked up again by the next pending send.
                            DatAux.EjecutaSQL("Update CxC set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                    End Select
                End If
            Next
            'Sincronizado
            ConAux.Close()
            ws = Nothing
            dtRecibe = Nothing
        Catch ex As Exception
            ' ConAux was created at its declaration, so it is never Nothing here.
            ConAux.Close()
            dtMsgErr = New DataTable("RECIBECXC")
            dtMsgErr.Columns.Add("ID")
            dtMsgErr.Columns.Add("MENSAJE")
            Roll = dtMsgErr.NewRow
            Roll("ID") = 0
            Roll("MENSAJE") = ex.Message
            dtMsgErr.Rows.Add(Roll)
            dsRecibe = New DataSet
            dsRecibe.Tables.Add(dtMsgErr)
        End Try
        Return dsRecibe
    End Function

    ''' <summary>
    ''' Central CxP sender. A single service method is called, with the oficina flag True only when
    ''' EMPRESA is "OFI" and left False otherwise. Reply rows carrying the created, cancelled or
    ''' edited success text are flagged locally. Errors come back as a one-row RECIBECXP table with
    ''' ID 0 and the exception text.
    ''' </summary>
    Public Function RecibeDatasetCxP(ByVal ds As DataSet) As DataSet
        Dim dsRecibe As New DataSet
        Dim dtRecibe As New DataTable("MENSAJES")
        Dim DatAux As New clsConexiones.clsConexiones
        Dim ConAux As New SqlClient.SqlConnection
        DatAux.Conexion(ConAux)

        Dim Rs As DataRow
        Dim Roll As DataRow
        Try
            Dim oficina As Boolean
            Dim ws As New wsCxP.wsCxP
            'Conectar Base Del Cliente
            'Ya existe la conexion arriba
            If EMPRESA = "OFI" Then
                oficina = True
            End If
            dsRecibe = ws.RegistraMovsCxP(EMPRESA, SUCURSAL, ds, oficina)

            dtRecibe.Columns.Add("Mensaje")

            'Cargar registros a dt
            For Each Rs In dsRecibe.Tables(0).Rows
                ' Exact text matching, with three accepted texts. This is one more than the
                ' calling loops check, so edited rows are flagged only here.
                If Rs("MENSAJE") = "Movimiento creado con éxito" Or Rs("MENSAJE") = "Movimiento cancelado con éxito." Or Rs("MENSAJE") = "Movimiento editado con éxito." Then
                    DatAux.EjecutaSQL("Update CxP set SINCRONIZADO=1 WHERE ID=" & Rs("ID"), ConAux)
                End If
            Next
            'Sincronizado
            ConAux.Close()
            ws = Nothing
            dtRecibe = Nothing
        Catch ex As Exception
            ' The connection is closed before the error table is built, and the original reply is
            ' discarded.
            ConAux.Close()
            Dim dtex As New DataTable("RECIBECXP")
            dtex.Columns.Add("ID")
            dtex.Columns.Add("MENSAJE")
            Roll = dtex.NewRow
            Roll("ID") = 0
            Roll("MENSAJE") = ex.Message
            dtex.Rows.Add(Roll)
            dsRecibe = New DataSet
            dsRecibe.Tables.Add(dtex)
        End Try
        Return dsRecibe
    End Function

#End Region

#Region "EXISTENCIAS"
    ''' <summary>
    ''' Pushes current stock for the given codes and clears their local SINCRONIZAREXIST flag when
    ''' the service accepts. The result counts the update statements issued. For three input rows
    ''' with an accepted send, the result is 3. A rejected send, an unreachable service or a
    ''' connection failure returns 0. An exception shows a message box and returns the count reached
    ''' so far.
    ''' </summary>
    Public Function SyncExist(ByVal dtAux As DataTable) As Long
        Dim Roll As DataRow 'dtAux
        Dim Rs As DataRow 'dtExist
        Dim dtExist As DataTable
        Dim Total As Long = 0
        ' This check runs before Wait, so no progress form is shown when the service cannot be
        ' reached.
        If Not IsConnectionAvailable() Then Exit Function
        Wait()
        ' Columns added by name only are String-typed, so EXISTENCIA values are stored and
        ' serialized as text.
        dtExist = New DataTable("INVENTARIO")
        dtExist.Columns.Add("CODIGO")
        dtExist.Columns.Add("EXISTENCIA")
        Dim Inventario As New clsConexiones.clsConexiones
        For Each Roll In dtAux.Rows
            Rs = dtExist.NewRow
            Rs("CODIGO") = Roll("CODIGO")
            ' Stock is read locally through clsConexiones.Existencia, with an empty second
            ' argument, for each incoming CODIGO.
            Rs("EXISTENCIA") = Inventario.Existencia(Roll("CODIGO"), "")
            dtExist.Rows.Add(Rs)
        Next
        Try

            Dim wsInv As New wsInventario.wsInventario
            Dim ds As New DataSet
            Dim StrJson As String
            Dim Envio As Boolean
            ds.Tables.Add(dtExist)
            StrJson = JsonConvert.SerializeObject(ds, Newtonsoft.Json.Formatting.Indented)
            ' The whole batch succeeds or fails as one, because the service returns a single
            ' Boolean.
            Envio = wsInv.ActualizaExistencias(EMPRESA, SUCURSAL, StrJson)
            If Envio Then
                Dim DatAux As New clsConexiones.clsConexiones
                Dim xConx As New clsConexiones.clsConexiones
                Dim Conn As New SqlClient.SqlConnection
                ' NoWait is called before leaving, so the progress form closes even when this
                ' local connection fails.
                If Not xConx.Conexion(Conn) Then
                    NoWait()
                    Exit Function

                End If
                For Each Roll In dtAux.Rows
                    ' Codes are quoted with single quotes doubled. The flag is cleared only after
                    ' the service confirms the send.
                    DatAux.EjecutaSQL("Update INVENTARIO set SINCRONIZAREXIST=0 WHERE CODIGO='" & Replace(Roll("CODIGO").ToString, "'", "''") & "'", Conn)
                    Total = Total + 1
                Next

                Conn.Close()
            End If
            wsInv = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        ' This is reached after both success and a caught exception, so the form is always closed
        ' on these paths.
        NoWait()
        Return Total
    End Function

    ''' <summary>
    ''' Probes reachability by requesting the URL stored in settings for the inventory proxy. Any
    ''' response counts as available. Any exception counts as unavailable, including HTTP error
    ''' statuses, which GetResponse raises as WebException. Only that one endpoint is checked. The
    ''' request blocks the calling thread until it completes or times out.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        'From Microsoft Knowledgebase at http://support.microsoft.com/default.aspx?scid=KB;EN-US;Q242168
        'Returns True if connection is available 
        Dim objUrl As New System.Uri(My.Settings.clsSyncRenreRo_wsInventario_wsInventario)
        ' Setup WebRequest

        Dim objWebReq As System.Net.WebRequest
        ' WebRequest.Create picks the request type from the URI scheme of the configured setting.
        objWebReq = System.Net.WebRequest.Create(objUrl)
        Dim objResp As System.Net.WebResponse
        Try
            'Attempt to get response and return True 
            objResp = objWebReq.GetResponse
            ' Closing the response releases its connection before True is returned.
            objResp.Close()
            objWebReq = Nothing
            Return True
        Catch ex As Exception
            'Error, exit and return False 
            objWebReq = Nothing
            Return False
        End Try
    End Function

#End Region
    ''' <summary>
    ''' DatosINI runs first, then RFC is read from Conf.ini in the application folder, section
    ''' DATOS, key RFC, using the literal fallback when the key is absent. RFC is not a member of
    ''' this class, so each construction rewrites that outer value.
    ''' </summary>
    Public Sub New()
        DatosINI()
        RFC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "XAXX010101000")
    End Sub

    ''' <summary>
    ''' Each call creates and shows a new form. Calling Wait twice without NoWait loses the first
    ''' form's reference while it stays open.
    ''' </summary>
    Private Sub Wait()
        Fnube = New frmMovCloud
        Fnube.Show()
        ' Refresh after Show paints the form before the blocking web call that follows on the same
        ' thread.
        Fnube.Refresh()
    End Sub

    ''' <summary>
    ''' Closes and drops the current progress form, so the next use must be preceded by Wait.
    ''' </summary>
    Private Sub NoWait()
        Fnube.Close()
        Fnube = Nothing
    End Sub

    ''' <summary>
    ''' Opens frmAfectaInventario modelessly and returns immediately. The result is always False
    ''' because Res is never changed.
    ''' </summary>
    Public Function EnviaExist() As Boolean
        Dim Res As Boolean = False
        Dim FVentas As frmAfectaInventario
        FVentas = New frmAfectaInventario
        FVentas.Show()
        ' Only the local reference is cleared. The shown form stays open until the user or the
        ' form closes it.
        FVentas = Nothing
        Return (Res)
    End Function

End Class
