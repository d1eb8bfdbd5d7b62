''' <summary>
''' Moves accounts-receivable movements between the local CXC table and a remote service reached
''' through clsSyncRenreRo. To send, btnMostrar counts pending rows and computes pages, MostrarCxC
''' loads one page into dt, and btnEnviar posts each page, logs the replies and reloads until the
''' pages run out. To receive, btnObtener downloads movements into dt, and btnProcesar (one
''' transaction) or btnProcesar2 (no transaction) creates or cancels each one locally through
''' clsCxC, then reports the successful IDs back. All handlers share dt and address grid cells by
''' dt's row index. Button enabling sets the order: load first, then send or process, then the
''' follow-up actions.
''' </summary>
Public Class frmSincronizarCxCSAPy

    ''' <summary>
    ''' Rows currently bound to the grid. MostrarCxC, btnMostrarAbonos and btnObtener replace it,
    ''' the processing, sending and ID-deletion handlers read it, and btnEnviar sets it to Nothing
    ''' after each sent page.
    ''' </summary>
    Dim dt As DataTable
    Dim TotalRegs As Integer
    ''' <summary>
    ''' Number of the page about to be sent, starting at 1. btnMostrar resets it and btnEnviar
    ''' advances it after every page.
    ''' </summary>
    Dim Pag As Integer
    ''' <summary>
    ''' Total page count, rounded up in btnMostrar and compared with Pag to decide whether btnEnviar
    ''' loads another page.
    ''' </summary>
    Dim Pags As Double
    Dim globalIDCancelacion As Long
    ''' <summary>
    ''' RevisarConceptos leaves the last concept it checked here, so after a failed check it names
    ''' the missing concept for the caller's error message.
    ''' </summary>
    Dim strConcepto As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Sizes the whole send before showing anything: it counts pending rows for the progress bar
    ''' and page total, then loads only the first page through MostrarCxC.
    ''' </summary>
    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrarCxC.Click
        Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnx As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim i As Integer
        Dim strSQL As String

        If Not cnn.Conexion(cnx) Then
            Exit Sub
        End If
        strSQL = "SELECT COUNT(ID)  FROM  dbo.CXC  WHERE SINCRONIZADO = 0 AND dbo.CXC.DESCARGADO=0 "
        ' The count query puts one row with one cell into dt; dt(0)(0) is read three times below
        ' before MostrarCxC replaces dt with the first page of data.
        dt = cnn.LeerSQL(strSQL, cnx)
        cnx.Close()
        lblHoraInicial.Text = Now.ToString("hh:mm:ss")
        lblHoraInicial.Refresh()
        txtRegs.Text = dt(0)(0)
        Pag = 1
        pBar.Maximum = dt(0)(0)
        pBar.Value = 0
        ' Rounds up the page count. For example, 250 pending rows with 100 per page gives 2.5, Int
        ' gives 2, so Pags becomes 3; 200 rows gives exactly 2 and stays at 2.
        Pags = dt(0)(0) / Val(txtMostrar.Texto)
        If Pags > Int(Pags) Then Pags = Int(Pags) + 1
        txtPaginas.Text = Pags.ToString
        MostrarCxC()
        ' This checks dt after MostrarCxC has replaced it, so it tests the loaded first page, not
        ' the count.
        If dt.Rows.Count > 0 Then
            btnEnviar.Enabled = True
            btnMostrarCxC.Enabled = False
        Else
            btnEnviar.Enabled = False
            btnMostrarCxC.Enabled = True
        End If
        ' Sorting is turned off so the grid keeps dt's row order; btnEnviar and the processing
        ' handlers reach grid cells by the same index they use for table rows.
        For i = 0 To grid.Columns.Count - 1
            grid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Takes the TOP txtMostrar pending rows in ID order, with no offset. Each call returns the
    ''' lowest pending IDs at that moment, so a later call gives a different page only if the rows
    ''' already sent no longer meet the WHERE filter.
    ''' </summary>
    Private Sub MostrarCxC()
        Dim strSQL As String
        Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnx As SqlClient.SqlConnection = New SqlClient.SqlConnection

        If Not cnn.Conexion(cnx) Then
            Exit Sub
        End If
        ' The INNER JOINs drop any CXC row whose concept or client is missing from CONCEPTOS_CXC
        ' or CLIENTES, so a page can hold fewer rows than the count in txtRegs suggests.
        strSQL = "SELECT TOP " & txtMostrar.Texto & " dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.VENDEDOR, dbo.CXC.SUCURSAL, dbo.CXC.EMPRESA,  dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                    "dbo.CXC.CONCEPTO, dbo.CXC.REFERENCIA,  dbo.CXC.DOCUMENTO, dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.MOVIMIENTO, " & _
                    "dbo.CXC.USUARIO, dbo.CXC.OBSERVACIONES, dbo.CXC.TCARGO, dbo.CXC.TABONO, dbo.CXC.STATUS, dbo.CXC.IVA, dbo.CONCEPTOS_CXC.REQUIERE_PREVIO  FROM dbo.CXC INNER JOIN  dbo.CONCEPTOS_CXC ON dbo.CXC.CONCEPTO = dbo.CONCEPTOS_CXC.CONCEPTO" & _
                    " INNER JOIN  dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE   " & _
                   "WHERE dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 " & _
                   "ORDER BY dbo.CXC.ID"

        dt = cnn.LeerSQL(strSQL, cnx)
        cnx.Close()
        dt.Columns.Add("MENSAJE")
        ' MENSAJE is added before binding and holds the per-row result shown in the grid and the
        ' log.
        grid.DataSource = dt

        grid.Refresh()
        ' btnEnviar adds this table to the DataSet it sends, and the table carries this name
        ' there.
        dt.TableName = "CXC"

    End Sub

    ''' <summary>
    ''' Lists pending detail credit rows (TABONO=1 and DETALLE=1) all at once, with no paging. Its
    ''' columns differ from MostrarCxC: it adds SALDO and leaves out VENDEDOR, EMPRESA, STATUS,
    ''' TCARGO, MOVIMIENTO and IVA.
    ''' </summary>
    Private Sub btnMostrarAbonos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrarAbonos.Click

        Dim strSQL As String
        Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnx As SqlClient.SqlConnection = New SqlClient.SqlConnection

        If Not cnn.Conexion(cnx) Then
            Exit Sub
        End If
        strSQL = "SELECT dbo.CXC.ID, dbo.CXC.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CXC.SUCURSAL, dbo.CXC.FECHA, dbo.CXC.FECHA_VENC, " & _
                    "dbo.CXC.CONCEPTO, dbo.CXC.REFERENCIA,  dbo.CXC.DOCUMENTO, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CXC.SALDO, " & _
                    "dbo.CXC.USUARIO, dbo.CXC.OBSERVACIONES  FROM dbo.CLIENTES INNER JOIN dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE " & _
                   "WHERE dbo.CXC.SINCRONIZADO=0 AND dbo.CXC.DESCARGADO=0 AND TABONO=1 AND DETALLE=1"

        dt = cnn.LeerSQL(strSQL, cnx)
        cnx.Close()
        grid.DataSource = dt
        dt.Columns.Add("MENSAJE")

        grid.Refresh()
        dt.TableName = "CxC"

    End Sub

    ''' <summary>
    ''' Downloads movements for the branch in txtSucursal, up to the txtCuantos limit, as headers or
    ''' details depending on the radio buttons. When rows arrive, it enables both processing buttons
    ''' and disables the fetch and local-load buttons, so the downloaded set is not replaced before
    ''' it is processed.
    ''' </summary>
    Private Sub btnObtener_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObtener.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim ds As DataSet
            Dim cnnSS As clsSyncRenreRo.clsSyncRenreRo = New clsSyncRenreRo.clsSyncRenreRo
            ds = cnnSS.DescargaMovsCxC(txtSucursal.Text, txtCuantos.Texto, radCabezas.Checked, radDetalles.Checked)
            dt = ds.Tables(0)
            ' MENSAJE receives each row's processing result and is later read by btnEliminarID.
            dt.Columns.Add("MENSAJE")
            grid.DataSource = dt
            grid.Refresh()
            ' If the downloaded table lacks either date column, grid.Columns returns Nothing and
            ' the resulting exception is reported by the Catch below.
            grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
            If grid.Rows.Count > 0 Then
                btnProcesar.Enabled = True
                btnProcesar2.Enabled = True
                btnObtener.Enabled = False
                btnMostrarCxC.Enabled = False
            Else
                btnProcesar.Enabled = False
                btnProcesar2.Enabled = False
                btnObtener.Enabled = True
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False at the first row whose CONCEPTO has no match in conceptos_cxc, running one
    ''' query per row. If dt has no rows, it returns True.
    ''' </summary>
    Private Function RevisarConceptos() As Boolean
        Dim bOK As Boolean = True
        strConcepto = ""
        Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnx As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim dtConcepto As DataTable = New DataTable
        cnn.Conexion(cnx)
        For Each R As Object In dt.Rows
            strConcepto = R("CONCEPTO")
            ' Single quotes are doubled, so a concept such as O'X is sent as 'O''X' and stays a
            ' single literal.
            dtConcepto = cnn.LeerSQL("Select Concepto from conceptos_cxc where concepto='" & Replace(strConcepto, "'", "''") & "'", cnx)
            If dtConcepto.Rows.Count = 0 Then
                bOK = False
                Exit For
            End If
        Next
        cnx.Close()
        Return bOK
    End Function

    ''' <summary>
    ''' Applies the downloaded movements locally inside one transaction. Rows with STATUS "C" are
    ''' cancelled; the others are created with the CARGO or ABONO amount, depending on which of
    ''' TCARGO or TABONO is set. Rows whose result is one of the two success texts are collected and
    ''' reported through SaldaDetallesCxC. Any exception rolls back every row and reports nothing.
    ''' </summary>
    Private Sub btnProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesar.Click
        Dim strMensaje As String
        Dim fecha As Date
        Dim fechavenc As Date
        If Not RevisarConceptos() Then
            MsgBox("Se intenta sincronizar a CxC con conceptos no dados de alta, primeramente deberás dar de alta el concepto " & strConcepto)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim cont As Integer = 0
        Dim dsProcesados As DataSet = New DataSet
        Dim dtProcesado As DataTable = New DataTable
        dtProcesado = New DataTable("PROCESADOS")
        dtProcesado.Columns.Add("ID")
        Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnx As SqlClient.SqlConnection = New SqlClient.SqlConnection

        If Not cnn.Conexion(cnx) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim transs As SqlClient.SqlTransaction
        ' The same transaction is passed to every create and cancel call, so all the rows commit
        ' or roll back together.
        transs = cnx.BeginTransaction("COMPRA")
        Try

        For Each R As Object In dt.Rows
            If R("REFERENCIA") = "R-7173" Then
                Beep()
            End If
            If R("STATUS") = "C" Then
                strMensaje = CancelaMovimientoAtomico(cnx, transs, R("CONCEPTO"), R("FOLIO_CONCEPTO"), R("CLIENTE"), R("REFERENCIA"), R("DOCUMENTO"))
                ' cont walks dt.Rows in step with the grid rows. Writing to the bound cell also
                ' sets MENSAJE in dt, which btnEliminarID reads later.
                grid(grid.Columns("MENSAJE").Index, cont).Value = strMensaje
            Else
                fecha = R("FECHA")
                fechavenc = R("FECHA_VENC")
                ' FormatDateTime returns a date-only string, and assigning it back to a Date sets
                ' the time to midnight; a value at 14:30 becomes the same day at 00:00.
                fecha = FormatDateTime(fecha, DateFormat.ShortDate)
                fechavenc = FormatDateTime(fechavenc, DateFormat.ShortDate)
                ' When neither TCARGO nor TABONO is True, no movement is created and strMensaje is
                ' not reassigned for this row.
                If R("TCARGO") = True Then
                    strMensaje = CreaMovimientoCxCAtomico(cnx, transs, R("CONCEPTO"), R("FOLIO_CONCEPTO"), R("USUARIO"), R("CLIENTE"), R("VENDEDOR"), fecha, fechavenc, R("CARGO"), R("REFERENCIA"), R("DOCUMENTO"), "", 0, False, False, "A", R("IVA"), False, R("EMPRESA"), R("SUCURSAL"), True)
                ElseIf R("TABONO") = True Then
                    strMensaje = CreaMovimientoCxCAtomico(cnx, transs, R("CONCEPTO"), R("FOLIO_CONCEPTO"), R("USUARIO"), R("CLIENTE"), R("VENDEDOR"), fecha, fechavenc, R("ABONO"), R("REFERENCIA"), R("DOCUMENTO"), "", 0, False, False, "A", R("IVA"), False, R("EMPRESA"), R("SUCURSAL"), True)
                End If
                grid(grid.Columns("MENSAJE").Index, cont).Value = strMensaje
            End If
            ' Success is recognised by exact text. The cancel message ends with a period and the
            ' create message does not, so any change in wording in clsCxC stops these IDs from
            ' being collected.
            If strMensaje = "Movimiento creado con éxito" Or strMensaje = "Movimiento cancelado con éxito." Then
                Dim nr As DataRow = dtProcesado.NewRow()
                nr("ID") = R("ID")
                dtProcesado.Rows.Add(nr)
            End If

            cont = cont + 1
        Next
        Catch ex As Exception
            transs.Rollback()
            cnx.Close()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
            Exit Sub
        End Try
        ' The processed IDs are reported to the remote side before the local transaction commits
        ' below.
        dsProcesados.Tables.Add(dtProcesado)
        Dim cnnSS As clsSyncRenreRo.clsSyncRenreRo = New clsSyncRenreRo.clsSyncRenreRo
        cnnSS.SaldaDetallesCxC(dsProcesados)
        cnnSS = Nothing
        grid.Refresh()
        transs.Commit()
        cnx.Close()
        Me.Cursor = Cursors.Default
        ' This message appears even if some rows failed; each row's own outcome is in the MENSAJE
        ' column.
        Mensaje.Mensaje("Creación de movimientos de CxC realizada con éxito.", "", True, False, True)
        btnProcesar.Enabled = False
        btnProcesar2.Enabled = False
        btnExportar.Visible = True
        btnEliminarID.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction. Only Concepto, Usuario, Cliente, Vendedor, the two
    ''' dates, Total, Referencia, Documento, Iva, strEmpresa, strSucursal and EsNube are passed on
    ''' to clsCxC; the other arguments it sends are fixed literals (True, "", 0, False, "A"),
    ''' whatever values this function receives.
    ''' </summary>
    Private Function CreaMovimientoCxCAtomico(ByVal cnl As SqlClient.SqlConnection, ByVal trans As SqlClient.SqlTransaction, ByVal Concepto As String, ByVal Folio_Concepto As String, ByVal Usuario As String, ByVal Cliente As String, ByVal Vendedor As String, ByVal Fecha As Date, ByVal Fecha_Venc As Date, ByVal Total As Double, ByVal Referencia As String, ByVal Documento As String, Optional ByVal Observaciones As String = "", Optional ByVal DiasCredito As Integer = 0, Optional ByVal Sincronizado As Boolean = False, Optional ByVal Descargado As Boolean = False, Optional ByVal Status As String = "A", Optional ByVal Iva As Double = 0, Optional ByVal EsBonificacion As Boolean = False, Optional ByVal strEmpresa As String = "", Optional ByVal strSucursal As String = "", Optional ByVal EsNube As Boolean = False) As String
        Dim cxc As clsCxC.clsCxC = New clsCxC.clsCxC
        Dim strMovimiento As String = Concepto + "-" + Folio_Concepto
        CreaMovimientoCxCAtomico = cxc.CreaMovimientoCxCAtomico(cnl, trans, Concepto, Usuario, Cliente, Vendedor, Fecha, Fecha_Venc, True, Total, Referencia, Documento, "", 0, False, True, "A", Iva, False, strEmpresa, strSucursal, EsNube, "")
        cxc = Nothing
        Return CreaMovimientoCxCAtomico
    End Function

    ''' <summary>
    ''' Same forwarding as CreaMovimientoCxCAtomico, with the same fixed literals, but it takes no
    ''' transaction; btnProcesar2 uses it.
    ''' </summary>
    Private Function CreaMovimientoCxC(ByVal cnl As SqlClient.SqlConnection, ByVal Concepto As String, ByVal Folio_Concepto As String, ByVal Usuario As String, ByVal Cliente As String, ByVal Vendedor As String, ByVal Fecha As Date, ByVal Fecha_Venc As Date, ByVal Total As Double, ByVal Referencia As String, ByVal Documento As String, Optional ByVal Observaciones As String = "", Optional ByVal DiasCredito As Integer = 0, Optional ByVal Sincronizado As Boolean = False, Optional ByVal Descargado As Boolean = False, Optional ByVal Status As String = "A", Optional ByVal Iva As Double = 0, Optional ByVal EsBonificacion As Boolean = False, Optional ByVal strEmpresa As String = "", Optional ByVal strSucursal As String = "", Optional ByVal EsNube As Boolean = False) As String
        Dim cxc As clsCxC.clsCxC = New clsCxC.clsCxC
        Dim strMovimiento As String = Concepto + "-" + Folio_Concepto
        CreaMovimientoCxC = cxc.CreaMovimientoCxC(cnl, Concepto, Usuario, Cliente, Vendedor, Fecha, Fecha_Venc, True, Total, Referencia, Documento, "", 0, False, True, "A", Iva, False, strEmpresa, strSucursal, EsNube, "")
        cxc = Nothing
        Return CreaMovimientoCxC
    End Function

    ''' <summary>
    ''' Looks up the movement ID by client, reference and document inside the transaction. A
    ''' positive ID is cancelled and clsCxC's message is returned; zero returns a not-found message;
    ''' a negative ID returns "", which matches neither success text, so that row is not reported.
    ''' </summary>
    Private Function CancelaMovimientoAtomico(ByVal cnl As SqlClient.SqlConnection, ByVal trans As SqlClient.SqlTransaction, ByVal Concepto As String, ByVal Folio_Concepto As String, ByVal Cliente As String, ByVal Referencia As String, ByVal Documento As String) As String
        Dim cxc As clsCxC.clsCxC
        Dim IdCancelacion As Long
        CancelaMovimientoAtomico = ""
        cxc = New clsCxC.clsCxC
        IdCancelacion = cxc.ValidaMovimientoCxCAtomico(Cliente, cnl, trans, Referencia, Documento, True)
        If IdCancelacion > 0 Then
            CancelaMovimientoAtomico = cxc.CancelaMovimientoCxCAtomico(IdCancelacion, cnl, trans, "")
        ElseIf IdCancelacion = 0 Then
            CancelaMovimientoAtomico = "No se encontro el registro del movimiento en la Base de Datos"
        End If
        Return CancelaMovimientoAtomico
    End Function

    ''' <summary>
    ''' Same lookup and cancel as CancelaMovimientoAtomico, but without a transaction; btnProcesar2
    ''' uses it.
    ''' </summary>
    Private Function CancelaMovimiento(ByVal cnl As SqlClient.SqlConnection, ByVal Concepto As String, ByVal Folio_Concepto As String, ByVal Cliente As String, ByVal Referencia As String, ByVal Documento As String) As String
        Dim cxc As clsCxC.clsCxC
        Dim IdCancelacion As Long
        CancelaMovimiento = ""
        cxc = New clsCxC.clsCxC
        IdCancelacion = cxc.ValidaMovimientoCxC(Cliente, cnl, Referencia, Documento, True)
        If IdCancelacion > 0 Then
            CancelaMovimiento = cxc.CancelaMovimientoCxC(IdCancelacion, cnl, "")
        ElseIf IdCancelacion = 0 Then
            CancelaMovimiento = "No se encontro el registro del movimiento en la Base de Datos"
        End If
        Return CancelaMovimiento
    End Function

    ''' <summary>
    ''' Builds ddMMyy for the log file name: day 5 and month 3 become "05" and "03", followed by the
    ''' last two digits of the year.
    ''' </summary>
    Public Function DameFechaSync() As String
        Dim Fecha As Date = Date.Today
        Dim Dia As String = Fecha.Day.ToString
        Dim Mes As String = Fecha.Month.ToString
        Dim Ano As String = Fecha.Year.ToString
        ' For a four-digit year, Substring(2, 2) keeps the last two digits.
        Ano = Ano.Substring(2, 2)
        If Dia.Length = 1 Then Dia = "0" & Dia
        If Mes.Length = 1 Then Mes = "0" & Mes
        Return Dia & Mes & Ano
    End Function

    ''' <summary>
    ''' Builds HHmm in 24-hour form, since Hour returns 0 to 23; 9:07 gives "0907".
    ''' </summary>
    Public Function DameHoraSync() As String
        Dim Hora As String = CStr(Hour(Date.Now))
        Dim Minuto As String = CStr(Minute(Date.Now))
        If Hora.Length = 1 Then Hora = "0" & Hora
        If Minuto.Length = 1 Then Minuto = "0" & Minuto
        Return Hora & Minuto
    End Function

    ''' <summary>
    ''' Sends one page per loop pass. Each page is wrapped in a new DataSet and passed to
    ''' RecibeDatasetCxC, and reply row i is paired with grid row i, with reply column 1 holding the
    ''' server's message. Every page gets its own log file, numbered by a counter kept in Conf.ini.
    ''' With chkSolo1 checked only one page is sent and btnDesmarcarCxC is enabled; otherwise
    ''' MostrarCxC loads the next page while Pag is at most Pags.
    ''' </summary>
    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        Me.Cursor = Cursors.WaitCursor
        Dim cnnSS As clsSyncRenreRo.clsSyncRenreRo = New clsSyncRenreRo.clsSyncRenreRo
        Dim cnnl As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnl As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim ds As DataSet
        Dim dsr As DataSet
        Dim dtr As DataTable
        Dim strRepetidos As String
        Dim strLugarArchivo As String
        Dim registros As Long
        Dim renglon As Integer
        Dim strLinea As String
        Dim Archivo As System.IO.StreamWriter
        Dim bError As Boolean

        If Not cnnl.Conexion(cnl) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' bError is set once before the first page and kept across pages, so the closing message
        ' reflects every page sent.
        bError = False
        Try
        While True
            renglon = 0
            ds = New DataSet
            dsr = New DataSet

            ' A DataTable can belong to only one DataSet. This works on every pass because dt is a
            ' new table from MostrarCxC each time; adding the same table again while it still
            ' belongs to an earlier DataSet would throw.
            ds.Tables.Add(dt)

            dsr = cnnSS.RecibeDatasetCxC(ds)

            dtr = dsr.Tables(0)

            ' The counter defaults to 1 and is increased before the file is written, so files from
            ' the same minute still get distinct names.
            registros = CLng(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONTFICHERO", 1))
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONTFICHERO", registros + 1)

            ' With counter 12 the log is AppPath\SynCxC12_ddMMyy_HHmm.txt.
            strLugarArchivo = AppPath() & "\SynCxC" & registros & "_" & DameFechaSync() & "_" & DameHoraSync() & ".txt"
            Archivo = New System.IO.StreamWriter(strLugarArchivo)
            For Each R As Object In dtr.Rows
                ' The log line reads the sent values from the grid at renglon, which relies on the
                ' reply rows coming back in the same order as the rows sent.
                strLinea = "ST: " & grid.Item(grid.Columns("STATUS").Index, renglon).Value & "  REFERENCIA: " & grid.Item(grid.Columns("REFERENCIA").Index, renglon).Value & "  DOCUMENTO: " & grid.Item(grid.Columns("DOCUMENTO").Index, renglon).Value
                If grid.Item(grid.Columns("TABONO").Index, renglon).Value = True Then
                    strLinea = strLinea & " [Abono] "

                ElseIf grid.Item(grid.Columns("TCARGO").Index, renglon).Value = True Then
                    strLinea = strLinea & " [Cargo] "

                End If
                strLinea = strLinea & " MOVIMENTO:" & Math.Abs(grid.Item(grid.Columns("MOVIMIENTO").Index, renglon).Value) & " -> " & dtr(renglon)(1)
                Archivo.WriteLine(strLinea)
                ' R is a reply row. On either connection-failure text, logging of this page stops
                ' and the error flag is set, but the outer loop still goes on to the next page.
                If R("MENSAJE") = "No es posible conectar con el servidor remoto" Or R("MENSAJE") = "Se ha terminado la conexión: Error inesperado de recepción." Then
                    grid.Item(grid.Columns("MENSAJE").Index, renglon).Value = dtr(renglon)(1)
                    bError = True
                    Exit For
                Else
                    grid.Item(grid.Columns("MENSAJE").Index, renglon).Value = dtr(renglon)(1)
                End If
                renglon = renglon + 1
            Next
            Archivo.Close()
            ' Closing an already closed SqlConnection does not throw, so the Close in Finally can
            ' run after this one.
            cnl.Close()
            ' If the loop ends here, dt stays Nothing, so RevisarConceptos and btnEliminarID need
            ' a new load before they can run.
            dt = Nothing
            Pag = Pag + 1
            lblPag.Text = Pag.ToString()
            If chkSolo1.Checked = True Then
                btnDesmarcarCxC.Enabled = True
                Exit While
            End If
            ' Pages are sent from 1 up to Pags. With Pags = 3, Pag becomes 4 after the third page
            ' and the loop ends.
            If Pag <= Pags Then
                MostrarCxC()
            Else
                Exit While
            End If
        End While
        Finally
            cnl.Close()
        End Try
        Me.Cursor = Cursors.Default
        lblHoraFInal.Text = Now.ToString("hh:mm:ss")
        If bError = False Then
            Mensaje.Mensaje("Envió de datos al servidor concluido con éxito.", "", True, False, True)
        Else
            Mensaje.Mensaje("Hubo algunos errores al enviar los datos al servidor", "Revisa la columna de mensajes.", True, False, True)
        End If
        btnEnviar.Enabled = False
        btnCerrar.Enabled = True
        btnExportar.Visible = True
    End Sub

    Private Sub btnEnviarAbonos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviarAbonos.Click
    End Sub

    Private Sub btnAutorizadas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutorizadas.Click
    End Sub

    Private Sub btnProcesaAutorizadas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesaAutorizadas.Click
    End Sub

    ''' <summary>
    ''' F8 deletes the selected row's ID from DETALLE_CXC through clsSyncRenreRo, not through the
    ''' local connection, then removes the row from the grid. It acts only when the grid shows more
    ''' than one row.
    ''' </summary>
    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        If e.KeyCode = Keys.F8 Then
            If grid.Rows.Count > 1 Then
                Dim CodigoAuxiliar As String
                Dim lResult As Long
                Dim strSQL As String
                CodigoAuxiliar = grid(grid.Columns("ID").Index, grid.CurrentRow.Index).Value
                ' Runs through clsSyncRenreRo, not the local connection.
                strSQL = "DELETE FROM DETALLE_CXC WHERE ID = " & CodigoAuxiliar
                Dim cnnSS As clsSyncRenreRo.clsSyncRenreRo = New clsSyncRenreRo.clsSyncRenreRo
                lResult = cnnSS.EjecutarSQL(strSQL)
                cnnSS = Nothing
                If lResult > 0 Then
                    MsgBox("ID eliminados con éxito")
                End If
                ' The row is removed from the grid whether or not the server reported any rows
                ' deleted.
                grid.Rows.Remove(grid.CurrentRow)
                ' Removing a bound row marks its DataRow as Deleted; AcceptChanges drops it for
                ' good, so later loops over dt.Rows do not reach a deleted row, whose fields
                ' cannot be read.
                dt.AcceptChanges()
            End If
        End If
    End Sub

    Private Sub btnExportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        ExportaExcel()
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable with one column per header text, then writes it cell by
    ''' cell into a new Excel workbook through Interop and shows Excel without saving. Two grid
    ''' columns with the same header text would make Columns.Add throw.
    ''' </summary>
    Private Sub ExportaExcel()
        Dim registros As Integer = grid.Rows.Count - 1
        Dim ds As DataSet = New DataSet
        ds.Tables.Add()
        For i = 0 To grid.ColumnCount - 1
            ds.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next
        Dim R As DataRow
        For p As Integer = 0 To grid.RowCount - 1
            R = ds.Tables(0).NewRow
            For j = 0 To grid.Columns.Count - 1
                ' Cells are copied by position, so each value lands under the header added for the
                ' same column index.
                R(j) = grid.Rows(p).Cells(j).Value
            Next
            ds.Tables(0).Rows.Add(R)
        Next

        Dim aplicacion As Microsoft.Office.Interop.Excel.Application
        Dim libros_trabajo As Microsoft.Office.Interop.Excel.Workbook
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet

        aplicacion = New Microsoft.Office.Interop.Excel.Application()
        libros_trabajo = aplicacion.Workbooks.Add()
        hoja = libros_trabajo.ActiveSheet()
        hoja.Name = "Catálogo"

        Dim tabla As DataTable
        Dim columna As DataColumn
        Dim fila As DataRow

        tabla = ds.Tables(0)
        Dim x As Integer = 0
        Dim y As Integer = 0

        ' Excel cells start at 1, so x is increased before each write. Data row y goes to sheet
        ' row y + 1, below the headers; the first data row is written to row 2.
        For Each columna In tabla.Columns
            x += 1
            aplicacion.Cells(1, x) = columna.ColumnName
        Next

        For Each fila In tabla.Rows
            y += 1
            x = 0
            For Each columna In tabla.Columns
                x += 1
                aplicacion.Cells(y + 1, x) = fila(columna.ColumnName)
            Next
        Next
        hoja.Columns.AutoFit()

        Dim bGuardado As Boolean = False
        Try
        Catch ex As Exception
            bGuardado = False
        End Try
        ' The workbook is left open and visible for the user to save.
        aplicacion.Visible = True
    End Sub

    ''' <summary>
    ''' Deletes from DETALLE_CXC, through clsSyncRenreRo, every ID in dt whose MENSAJE is one of the
    ''' two success texts. If no row qualifies, strLista is still Nothing, which equals "" in Visual
    ''' Basic, so nothing is sent.
    ''' </summary>
    Private Sub btnEliminarID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarID.Click
        Dim strSQL As String = "DELETE FROM DETALLE_CXC WHERE ID IN("
        Dim strLista As String
        For Each R As Object In dt.Rows
            If R("MENSAJE").ToString() = "Movimiento creado con éxito" Or R("MENSAJE").ToString() = "Movimiento cancelado con éxito." Then
                strLista = strLista & R("ID") & ","
            End If
        Next
        If strLista = "" Then
            Exit Sub
        End If
        strSQL = strSQL & strLista
        ' The Mid statement overwrites the last character, turning the trailing comma into a
        ' closing parenthesis: IDs 4 and 9 give "IN(4,9," and then "IN(4,9)".
        Mid(strSQL, Len(strSQL)) = ")"
        Dim cnnSS As clsSyncRenreRo.clsSyncRenreRo = New clsSyncRenreRo.clsSyncRenreRo
        Dim lResultado As Long = cnnSS.EjecutarSQL(strSQL)
        cnnSS = Nothing
        If lResultado > 0 Then
            MsgBox("ID's eliminados con éxito")
        End If
        btnEliminarID.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets SINCRONIZADO=1 on the local CXC row of every ID shown in the grid, so those rows no
    ''' longer meet the pending filter used by btnMostrar and MostrarCxC. It becomes available after
    ''' a single-page send.
    ''' </summary>
    Private Sub btnDesmarcarCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDesmarcarCxC.Click
        Dim strCadena As String
        Dim cadReal As String
        Dim strSQL As String = "UPDATE CXC SET  SINCRONIZADO=1 WHERE ID IN("
        For i = 0 To grid.Rows.Count - 1
            cadReal = grid.Item(grid.Columns("ID").Index, i).Value
            strCadena = strCadena & cadReal & ","
        Next
        Try
            strSQL = strSQL & strCadena
            ' As in btnEliminarID, the trailing comma after the last ID is replaced with ")".
            Mid(strSQL, Len(strSQL)) = ")"
            Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
            Dim cnl As SqlClient.SqlConnection = New SqlClient.SqlConnection
            cnn.Conexion(cnl)
            cnn.EjecutaSQL(strSQL, cnl)
            cnl.Close()
            MsgBox("Registros eliminados con éxito")
            btnMostrarCxC.Enabled = True
            btnDesmarcarCxC.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Does the same work as btnProcesar but without a transaction, so rows applied before an
    ''' exception stay applied. The exception path exits before SaldaDetallesCxC, so none of those
    ''' IDs are reported.
    ''' </summary>
    Private Sub btnProcesar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesar2.Click
        Dim strMensaje As String
        Dim fecha As Date
        Dim fechavenc As Date
        If Not RevisarConceptos() Then
            MsgBox("Se intenta sincronizar a CxC con conceptos no dados de alta, primeramente deberás dar de alta el concepto " & strConcepto)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim cont As Integer = 0
        Dim dsProcesados As DataSet = New DataSet
        Dim dtProcesado As DataTable = New DataTable
        dtProcesado = New DataTable("PROCESADOS")
        dtProcesado.Columns.Add("ID")
        Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnx As SqlClient.SqlConnection = New SqlClient.SqlConnection

        If Not cnn.Conexion(cnx) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Try
        For Each R As Object In dt.Rows
            If R("REFERENCIA") = "R-7173" Then
                Beep()
            End If
            If R("STATUS") = "C" Then
                strMensaje = CancelaMovimiento(cnx, R("CONCEPTO"), R("FOLIO_CONCEPTO"), R("CLIENTE"), R("REFERENCIA"), R("DOCUMENTO"))
                grid(grid.Columns("MENSAJE").Index, cont).Value = strMensaje
            Else
                fecha = R("FECHA")
                fechavenc = R("FECHA_VENC")
                fecha = FormatDateTime(fecha, DateFormat.ShortDate)
                fechavenc = FormatDateTime(fechavenc, DateFormat.ShortDate)
                If R("TCARGO") = True Then
                    strMensaje = CreaMovimientoCxC(cnx, R("CONCEPTO"), R("FOLIO_CONCEPTO"), R("USUARIO"), R("CLIENTE"), R("VENDEDOR"), fecha, fechavenc, R("CARGO"), R("REFERENCIA"), R("DOCUMENTO"), "", 0, False, False, "A", R("IVA"), False, R("EMPRESA"), R("SUCURSAL"), True)
                ElseIf R("TABONO") = True Then
                    strMensaje = CreaMovimientoCxC(cnx, R("CONCEPTO"), R("FOLIO_CONCEPTO"), R("USUARIO"), R("CLIENTE"), R("VENDEDOR"), fecha, fechavenc, R("ABONO"), R("REFERENCIA"), R("DOCUMENTO"), "", 0, False, False, "A", R("IVA"), False, R("EMPRESA"), R("SUCURSAL"), True)
                End If
                grid(grid.Columns("MENSAJE").Index, cont).Value = strMensaje
            End If
            If strMensaje = "Movimiento creado con éxito" Or strMensaje = "Movimiento cancelado con éxito." Then
                Dim nr As DataRow = dtProcesado.NewRow()
                nr("ID") = R("ID")
                dtProcesado.Rows.Add(nr)
            End If

            cont = cont + 1
        Next
        Catch ex As Exception
            ' An exception exits here, before the processed IDs are reported, even though earlier
            ' rows have already been created or cancelled.
            cnx.Close()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
            Exit Sub
        End Try
        dsProcesados.Tables.Add(dtProcesado)
        Dim cnnSS As clsSyncRenreRo.clsSyncRenreRo = New clsSyncRenreRo.clsSyncRenreRo
        cnnSS.SaldaDetallesCxC(dsProcesados)
        cnnSS = Nothing
        grid.Refresh()
        cnx.Close()
        Me.Cursor = Cursors.Default
        Mensaje.Mensaje("Creación de movimientos de CxC realizada con éxito.", "", True, False, True)
        btnProcesar.Enabled = False
        btnExportar.Visible = True
        btnEliminarID.Enabled = True
        btnProcesar2.Enabled = False

    End Sub

    ''' <summary>
    ''' Uses the global EMPRESA and SUCURSAL when EMPRESA is not empty, and fixed defaults
    ''' otherwise; btnObtener sends whatever txtSucursal holds.
    ''' </summary>
    Private Sub frmSincronizarCxCSAPy_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Len(EMPRESA) > 0 Then
            txtEmpresa.Text = EMPRESA
            txtSucursal.Text = SUCURSAL
        Else
            txtEmpresa.Text = "GPO"
            txtSucursal.Text = "574"
        End If
    End Sub
End Class
