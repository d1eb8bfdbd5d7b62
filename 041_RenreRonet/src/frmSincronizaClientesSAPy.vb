' Synchronises client records between the local CLIENTES table and the clsSyncRenreRo service in
' both directions. For upload, btnMostrarClientes counts pending rows and works out the page
' count, and MostrarClientes loads one page into the shared dt. btnEnviar then sends each page,
' marks accepted keys as synchronised and loads the next page after the last CLAVE sent. For
' download, btnObtener fills dt from the service, and btnActualizaClientes inserts or updates each
' row locally before asking the service to drop the delivered clients. The fields dt, Pag, Pags
' and UltimaClave carry state between these handlers, so the count step must run before sending.
Imports clsConexiones
Imports System
Imports System.Data
Imports System.Data.SqlClient
Public Class frmSincronizaClientesSAPy
    ''' <summary>
    ''' Holds whichever table was loaded last, either a page of pending clients or the downloaded
    ''' clients, and the send and update handlers act on it.
    ''' </summary>
    Dim dt As New DataTable
    Dim TotalRegs As Integer
    Dim Pag As Integer
    Dim Pags As Double
    ''' <summary>
    ''' Last CLAVE of the page already sent. It is empty before the first page.
    ''' </summary>
    Dim UltimaClave As String
    Private Sub MostrarClientes()
        Dim conexiones As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        If Not conexiones.Conexion(Conn) Then Exit Sub
        ' Page size comes from txtMostrar and passes through Val and CInt, so only a number
        ' reaches the SQL text. Rows are read in CLAVE order so the key filter yields consecutive
        ' pages.
        Dim sSQL As String = "SELECT  TOP " & CInt(Val(txtMostrar.Texto)).ToString & " CLAVE, NOMBRE, RFC, CALLE, COLONIA, CP, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, TELEFONO1, "
        sSQL &= " CREDITO, VENDEDOR, LIM_CREDITO, DIAS_CREDITO, ZONA, DIA_COBRO, PRECIO, STATUS, DESCTO_CONTADO, DESCTO_CREDITO "
        sSQL &= " FROM dbo.CLIENTES WHERE SINCRONIZADO=0 AND NOT CLAVE IN('MOSTR','EVENT') AND CLAVE > @CLAVE ORDER BY CLAVE"
        Dim da As New SqlDataAdapter(sSQL, Conn)
        ' With UltimaClave empty, the first page starts at the lowest key. Later pages start after
        ' the previous page's last key.
        da.SelectCommand.Parameters.AddWithValue("@CLAVE", UltimaClave)
        dt = New DataTable
        da.Fill(dt)
        Conn.Close()
        grid.DataSource = dt
        grid.Refresh()
        dt.TableName = "CLIENTES"
        ' Sending becomes possible only once a page holds rows. With no rows, the count button is
        ' re-enabled instead.
        If grid.Rows.Count > 0 Then
            btnEnviar.Enabled = True
            btnMostrarClientes.Enabled = False
        Else
            btnEnviar.Enabled = False
            btnMostrarClientes.Enabled = True
        End If
    End Sub

    Private Sub btnMostrarClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrarClientes.Click
        If Val(txtMostrar.Texto) <= 0 Then Exit Sub
        Dim conexiones As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        If Not conexiones.Conexion(Conn) Then Exit Sub
        Dim sSQL As String = "SELECT COUNT(CLAVE) " & _
         " FROM  dbo.CLIENTES " & _
         " WHERE SINCRONIZADO = 0 AND NOT CLAVE IN('MOSTR','EVENT')"
        dt = conexiones.LeerSQL(sSQL, Conn)
        Conn.Close()
        txtRegs.Text = dt(0)(0)
        Pag = 1
        UltimaClave = ""
        ' Rounds the page count up. With 100 per page, 250 pending rows gives 2.5, which is raised
        ' to 3, while 200 rows gives exactly 2.
        Pags = (dt(0)(0) / Val(txtMostrar.Texto))
        If Pags > Int(Pags) Then Pags = Int(Pags) + 1
        pBar.Maximum = Pags
        pBar.Value = 0
        txtPaginas.Text = Pags.ToString
        MostrarClientes()
    End Sub

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        btnMostrarClientes.Enabled = False
        lblHoraInicial.Text = Now.ToString("hh:mm:ss")
        lblHoraInicial.Refresh()
        Cursor = Cursors.WaitCursor
        Dim conexiones As clsConexiones.clsConexiones
        Dim Cargos As New clsSyncRenreRo.clsSyncRenreRo
        ' Each pass sends the page in dt, records the answers, then loads the next page until Pag
        ' passes Pags.
        Do
            Dim ds As New System.Data.DataSet

            ds.Tables.Add(dt)
            ' The service answers with a table of CLAVE and MENSAJE per client. The field dt still
            ' holds the page that was sent.
            ds = Cargos.RecibeClientes(txtSucursal.Text, ds)

            Dim dtPoll As DataTable = ds.Tables(0)
            conexiones = New clsConexiones.clsConexiones
            Dim Conn As New SqlConnection
            If Not conexiones.Conexion(Conn) Then
                Cursor = Cursors.Default
                btnMostrarClientes.Enabled = True
                Exit Sub
            End If
            Try
            For Each drPoll As DataRow In dtPoll.Rows

                ' Only answers 1 or 2 mark a client as synchronised. Any other value leaves
                ' SINCRONIZADO at 0.
                If (drPoll("MENSAJE") = "1" Or drPoll("MENSAJE") = "2") Then
                    ' Single quotes in the key are doubled so they stay inside the SQL literal.
                    conexiones.EjecutaSQL("Update CLIENTES set SINCRONIZADO=1 WHERE CLAVE='" & Replace(drPoll("CLAVE") & "", "'", "''") & "'", Conn)
                End If
            Next
            Finally
                Conn.Close()
            End Try

            ' Pag counts the pages already sent plus one. With Pags 3, Pag becomes 4 after the
            ' third page and the loop ends.
            Pag = Pag + 1
            lblPag.Text = Pag.ToString

            ' Keeps the progress value within Maximum, since a larger value raises an error.
            If pBar.Value < pBar.Maximum Then
                pBar.Value += 1
                pBar.Refresh()
            End If

            ' Each page starts after the last CLAVE sent. A row the service does not accept stays
            ' unsynchronised and waits for the next send instead of coming back on the next page.
            If Pag <= Pags Then
                UltimaClave = dt.Rows(dt.Rows.Count - 1)("CLAVE")
                MostrarClientes()
            Else
                Exit Do
            End If
        Loop
        Cargos = Nothing
        Cursor = Cursors.Default

        lblHoraFInal.Text = Now.ToString("hh:mm:ss")
        Mensaje.Mensaje("Sincronización de Clientes realizada con éxito.", "", True, False, True)

        ' MostrarClientes stays disabled from the start of the send, so after a run only closing
        ' the form is left.
        btnEnviar.Enabled = False
        btnCerrar.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds a RECIBECLIENTE table with the CLAVE and MENSAJE columns that btnEnviar reads from
    ''' the service answer, holding one row for each accepted code.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dt As New System.Data.DataTable()
        dt.TableName = "RECIBECLIENTE"
        dt.Columns.Add("CLAVE")
        dt.Columns.Add("MENSAJE")

        Dim dr As DataRow

        dr = dt.NewRow
        dr("CLAVE") = "CLAVE"
        dr("MENSAJE") = "1"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("CLAVE") = "CLAVE"
        dr("MENSAJE") = "2"
        dt.Rows.Add(dr)

        Dim ds As DataSet
        ds = New DataSet
        ds.Tables.Add(dt)
    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub btnObtener_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObtener.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim ds As DataSet
            Dim Cargos As New clsSyncRenreRo.clsSyncRenreRo

            ' Fetches the clients the service holds for this branch. Any error is shown and the
            ' cursor is reset.
            ds = Cargos.DescargaClientes(txtSucursal.Text)
            dt = ds.Tables(0)
            grid.DataSource = dt
            grid.Refresh()
            Cargos = Nothing

            If grid.Rows.Count > 0 Then
                btnActualizaClientes.Enabled = True
                btnObtener.Enabled = False
            Else
                btnActualizaClientes.Enabled = False
                btnObtener.Enabled = True
            End If

            txtRegs.Text = dt.Rows.Count
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(Err.Description)
            Exit Sub
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub btnActualizarClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizaClientes.Click
        Dim conexiones As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        Dim Cmd As SqlCommand
        Dim RsAux As SqlDataReader
        Dim res As Integer

        If Not conexiones.Conexion(Conn) Then Exit Sub

        Cursor = Cursors.WaitCursor

        pBar.Maximum = dt.Rows.Count
        pBar.Value = 0

        Try
        For Each rowSel In dt.Rows
            pBar.Value += 1
            pBar.Refresh()
            Dim dtNew As New DataTable
            ' Each downloaded row is copied into its own one-row table with the same columns, so
            ' Grabar or Modificar receive exactly one client.
            For i = 0 To dt.Columns.Count - 1
                Dim dc As New Data.DataColumn
                dc.ColumnName = dt.Columns(i).ColumnName
                dc.DataType = dt.Columns(i).DataType
                dtNew.Columns.Add(dc)
            Next
            Dim drNew As DataRow = dtNew.NewRow()
            For i = 0 To dt.Columns.Count - 1
                drNew(i) = rowSel(i)
            Next
            ' The downloaded table must have a SINCRONIZADO column. Setting it to 1 keeps the row
            ' out of the next upload.
            drNew("SINCRONIZADO") = 1

            dtNew.Rows.Add(drNew)

            Cmd = New SqlCommand("Select CLAVE from CLIENTES  where CLAVE=@CLAVE", Conn)
            Cmd.Parameters.AddWithValue("@CLAVE", drNew("CLAVE"))
            ' The reader is closed on every branch before another command runs on Conn, since
            ' SqlClient allows one open reader per connection by default.
            RsAux = Cmd.ExecuteReader()

            ' The MOSTR client is never written locally. Other keys are inserted when absent and
            ' updated by CLAVE when present.
            If drNew("CLAVE") <> "MOSTR" Then
                If Not RsAux.HasRows Then
                    RsAux.Close()

                    res = conexiones.Grabar("CLIENTES", dtNew, Conn)

                Else
                    RsAux.Close()

                    res = conexiones.Modificar(dtNew, "CLIENTES", "CLAVE", drNew("CLAVE"), Conn, True, True)

                End If
            Else
                RsAux.Close()
            End If


        Next
        Finally
            Conn.Close()
        End Try

        Dim Pedidos As New clsSyncRenreRo.clsSyncRenreRo
        ' Runs only after the whole loop finishes. An exception closes the connection in Finally
        ' and skips this call, so the service keeps the clients.
        res = Pedidos.EliminaClientesActualizados(txtSucursal.Text)
        Pedidos = Nothing

        Cursor = Cursors.Default

        Mensaje.Mensaje("Clientes actualizados localmente con éxito.", "", True, False, True)

        btnActualizaClientes.Enabled = False
        btnObtener.Enabled = False


    End Sub

    Private Sub frmSincronizaClientesSAPy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' txtSucursal holds the branch passed to every service call on this form.
        txtEmpresa.Text = EMPRESA
        txtSucursal.Text = SUCURSAL
    End Sub

End Class
