' Sends the local inventory rows that are not yet synced to a remote sync service, page by page,
' and can also download inventory from that service to insert or update local rows. Counting
' unsynced rows sets the page count and loads the first page into the shared table dt; each send
' passes dt to the service, marks the rows it accepts as synced, then loads the next page after
' the last CODIGO sent. The download path fills dt from the service, and applying it writes each
' row locally as synced before asking the service to delete its copy.
Imports System.Data.SqlClient
Imports clsMensaje
Public Class frmSincronizarInveSAPy
    Dim dt As New DataTable
    Dim TotalRegs, Pag As Integer
    Dim Pags As Double
    Dim UltimoCodigo As String
    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        txtRegs.Enabled = False
        btnMostrarInventario.Enabled = False
        btnEnviar.Enabled = False
        btnObtener.Enabled = False
        lblHoraInicial.Text = Now.ToString("hh:mm:ss")
        lblHoraInicial.Refresh()
        Cursor = Cursors.WaitCursor
        Dim clsSync As New clsSyncRenreRo.clsSyncRenreRo
        Dim El_Control As New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection
        Conexion = New SqlConnection
        If El_Control.Conexion(Conexion) = False Then
            txtRegs.Enabled = True
            btnMostrarInventario.Enabled = True
            btnEnviar.Enabled = True
            btnObtener.Enabled = True
            Cursor = Cursors.Default
            Exit Sub
        End If
        Try
        Do
            Dim ds As New DataSet
            ' A DataTable can belong to only one DataSet, so this works only because
            ' MostrarInventario gives dt a new table before each later pass.
            ds.Tables.Add(dt)
            ' ds is replaced by the service's returned DataSet, so the replies are read from its
            ' first table, not from dt.
            ds = clsSync.RecibeInventario(txtEmpresa.Text, txtSucursal.Text, ds)
            Dim dtRecibido As DataTable = ds.Tables(0)
            Dim El_Control2 As New clsConexiones.clsConexiones
            For Each dr As DataRow In dtRecibido.Rows
                ' Only rows the service returns with MENSAJE 1 or 2 are marked; any other row
                ' stays at SINCRONIZADO=0 and can be sent again. Or evaluates both comparisons.
                If dr("MENSAJE") = "1" Or dr("MENSAJE") = "2" Then
                    ' CODIGO is joined straight into the SQL text, so its single quotes are
                    ' doubled to keep the literal intact.
                    El_Control.EjecutaSQL("Update INVENTARIO set SINCRONIZADO=1 WHERE CODIGO='" & dr("CODIGO").ToString().Replace("'", "''") & "'", Conexion)
                End If
            Next
            ds = Nothing
            Pag += 1
            lblPag.Text = Pag.ToString
            ' The guard stops Value from going past Maximum, which would throw if the last page is
            ' sent more than once.
            If pBar.Value < pBar.Maximum Then
                pBar.Value += 1
                pBar.Refresh()
            End If
            ' Example: 250 unsynced rows with 100 per page give Pags = 3; Pag becomes 2, 3 and
            ' then 4, so the loop leaves after the third send.
            If Pag > Pags Then Exit Do
            ' Paging asks again for TOP n rows still at SINCRONIZADO=0 after the last CODIGO sent,
            ' so a row not marked above waits for the next send instead of filling later pages.
            UltimoCodigo = dt.Rows(dt.Rows.Count - 1)("CODIGO")
            MostrarInventario()
        Loop
        Catch
            txtRegs.Enabled = True
            btnMostrarInventario.Enabled = True
            btnEnviar.Enabled = True
            btnObtener.Enabled = True
            ' Rethrows after turning the buttons back on; Finally still closes the connection, and
            ' the success message below is not shown.
            Throw
        Finally
            Conexion.Close()
            Cursor = Cursors.Default
        End Try
        clsSync = Nothing
        Cursor = Cursors.Default
        lblHoraFInal.Text = Now.ToString("hh:mm:ss")
        Mensaje.Mensaje("Sincronización de Catálogo de Inventario enviada con éxito.", "", True, False, True)
        ' After a full send only Close stays available; sending again needs a new count through
        ' btnMostrarInventario.
        btnEnviar.Enabled = False
        btnCerrar.Enabled = True
    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub btnObtener_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObtener.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim clsSync As New clsSyncRenreRo.clsSyncRenreRo
            ' Downloads the inventory for the company and branch in the text boxes; its first
            ' table becomes the shared dt that btnActualizarInventario applies.
            Dim ds As DataSet = clsSync.DescargaInventario(txtEmpresa.Text, txtSucursal.Text)
            Me.dt = ds.Tables(0)
            grid.DataSource = Me.dt
            grid.Refresh()
            ' Applying is offered only when rows arrived; with no rows, downloading again stays
            ' enabled.
            If grid.Rows.Count > 0 Then
                btnActualizarInventario.Enabled = True
                btnObtener.Enabled = False
            Else
                btnActualizarInventario.Enabled = False
                btnObtener.Enabled = True
            End If
            txtRegs.Text = dt.Rows.Count
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(Err.Description)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub btnActualizarInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizarInventario.Click
        Cursor = Cursors.WaitCursor
        Dim Control As New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection
        Dim comandoSQL As SqlCommand
        Conexion = New SqlConnection
        If Control.Conexion(Conexion) = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        Dim El_Sync As New clsSyncRenreRo.clsSyncRenreRo
        Dim dr As SqlDataReader
        Dim Res As Integer
        ' One progress step is taken for each downloaded row.
        pBar.Maximum = dt.Rows.Count
        pBar.Value = 0
        Try
        For Each row In dt.Rows
            pBar.Value += 1
            pBar.Refresh()
            ' Each row is copied into a one-row table with the same column names and types, so
            ' Grabar and Modificar work on a single row at a time.
            Dim Tabla As New DataTable
            Dim dc As DataColumn
            For i = 0 To dt.Columns.Count - 1
                dc = New DataColumn
                dc.ColumnName = dt.Columns(i).ColumnName
                dc.DataType = dt.Columns(i).DataType
                Tabla.Columns.Add(dc)
            Next
            Dim dr2 As DataRow = Tabla.NewRow
            For i = 0 To dt.Columns.Count - 1
                dr2(i) = row(i)
            Next
            ' The row is stored locally as synced, so the send path, which selects only
            ' SINCRONIZADO = 0, will not send it back. The downloaded table must have this column.
            dr2("SINCRONIZADO") = 1
            Tabla.Rows.Add(dr2)
            comandoSQL = New SqlCommand("Select CODIGO from Inventario  where Codigo=@Codigo", Conexion)
            comandoSQL.Parameters.AddWithValue("@Codigo", dr2("CODIGO"))
            dr = comandoSQL.ExecuteReader()
            ' No local row with this CODIGO means an insert through Grabar; otherwise Modificar
            ' updates the row keyed on CODIGO.
            If dr.HasRows = False Then
                dr.Close()
                Res = Control.Grabar("INVENTARIO", Tabla, Conexion)
            Else
                dr.Close()
                Res = Control.Modificar(Tabla, "INVENTARIO", "CODIGO", dr2("CODIGO"), Conexion, True, True)
            End If
        Next
        Finally
            Conexion.Close()
        End Try
        ' Reached only when every row was written, because an exception in the loop passes through
        ' Finally and leaves the method.
        Res = El_Sync.EliminaInventarioActualizado(txtSucursal.Text)
        El_Sync = Nothing
        btnActualizarInventario.Enabled = False
        Mensaje.Mensaje("Inventario actualizado Localmente.", "", True, False, True)
        Cursor = Cursors.Default
    End Sub

    Private Sub hiloTrabajador_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles hiloTrabajador.DoWork

    End Sub
    Private Sub TareaSecundaria(ByRef hiloTr As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs)

    End Sub

    Private Sub hiloTrabajador_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles hiloTrabajador.ProgressChanged

    End Sub

    Private Sub Desactiva()
        btnActualizarInventario.Enabled = False
        btnEnviar.Enabled = False
        btnMostrarInventario.Enabled = False
        btnObtener.Enabled = False
        btnCerrar.Enabled = False
    End Sub


    ''' <summary>
    ''' Replaces dt with every ALTERNOS row ordered by CODIGO and offers the alternates send when
    ''' any row was found.
    ''' </summary>
    Private Sub MostrarAlternos()
        Dim El_Control As New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection
        Conexion = New SqlConnection
        If El_Control.Conexion(Conexion) = False Then
            Exit Sub
        End If
        Dim sel As String = " SELECT   CODIGO, CODALTERNO, EQUIVALENCIA FROM ALTERNOS ORDER BY CODIGO"
        dt = El_Control.LeerSQL(sel, Conexion)
        Conexion.Close()
        grid.DataSource = dt
        grid.Refresh()
        dt.TableName = "INVENTARIO"
        If grid.Rows.Count > 0 Then
            btnEnviarAlternos.Enabled = True
        Else
            btnMostrarAlternos.Enabled = True
            btnEnviarAlternos.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Loads the next page into a new dt: at most the count in txtMostrar of unsynced rows whose
    ''' CODIGO sorts after UltimoCodigo, in CODIGO order, so paging follows the key and not a row
    ''' offset.
    ''' </summary>
    Private Sub MostrarInventario()
        Dim El_Control As New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection
        Conexion = New SqlConnection
        If El_Control.Conexion(Conexion) = False Then
            Exit Sub
        End If
        Dim sel As String = " SELECT   TOP " & Fix(Val(txtMostrar.Texto)) & " TIPO, CODIGO, CODIGO2, DESCRIPCION, UMEDIDA, P_IVA, P_IEPS, LINEA, MARCA, PROVEEDOR, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8, CTO_PIVOTE, STATUS  FROM  dbo.INVENTARIO  WHERE SINCRONIZADO = 0 AND CODIGO > @CODIGO ORDER BY CODIGO"
        Dim da As New SqlDataAdapter(sel, Conexion)
        da.SelectCommand.Parameters.AddWithValue("@CODIGO", UltimoCodigo)
        dt = New DataTable
        da.Fill(dt)
        Conexion.Close()
        grid.DataSource = dt
        grid.Refresh()
        ' MENSAJE is added as a grid column only; dt itself gets no such column.
        grid.Columns.Add("MENSAJE", "MENSAJE")
        dt.TableName = "INVENTARIO"
        If grid.Rows.Count > 0 Then
            btnEnviar.Enabled = True
        Else
            btnMostrarInventario.Enabled = True
            btnEnviar.Enabled = False
        End If
    End Sub

    Private Sub btnMostrarInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrarInventario.Click
        ' A page size of zero or less is rejected here, which also keeps the division below from
        ' using zero.
        If Fix(Val(txtMostrar.Texto)) <= 0 Then Exit Sub
        Dim El_Control As New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection
        Conexion = New SqlConnection
        If El_Control.Conexion(Conexion) = False Then
            Exit Sub
        End If
        Dim sel As String = "SELECT COUNT(CODIGO)  FROM  dbo.INVENTARIO  WHERE SINCRONIZADO = 0"
        dt = El_Control.LeerSQL(sel, Conexion)
        Conexion.Close()
        txtRegs.Text = dt(0)(0)
        ' Resets the paging state so the first page starts with the lowest CODIGO.
        Pag = 1
        UltimoCodigo = ""
        ' Ceiling division: 250 rows / 100 gives 2.5, which is above Int(2.5) = 2, so Pags becomes
        ' 3.
        Pags = dt(0)(0) / Fix(Val(txtMostrar.Texto))
        If Pags > Int(Pags) Then Pags = Int(Pags) + 1
        pBar.Maximum = Pags
        pBar.Value = 0
        txtPaginas.Text = Pags.ToString()
        MostrarInventario()
    End Sub

    Private Sub frmSincronizarInveSAPy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The company and branch shown here are what the download, send and delete calls send to
        ' the sync service.
        txtEmpresa.Text = EMPRESA
        txtSucursal.Text = SUCURSAL
    End Sub
End Class
