' Sends local suppliers that are not yet synchronized to a remote sync service one page at a time,
' and downloads suppliers from that service to insert or update them locally. To send, the count
' button resets paging and loads the first page, then the send button loops: it sends the current
' page, marks accepted rows and loads the next page after the last key sent. To receive, the
' download button fills the grid, then the update button saves each row locally and asks the
' service to drop the updated records. Both flows share the form-level table, so each needs its
' own first button clicked first.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsSyncRenreRo.clsSyncRenreRo
Imports RenreRo.net.modGlobal
Public Class frmSincronizarProveedoresSAPy


    ''' <summary>
    ''' Shared by both flows: it holds the current outgoing page or the downloaded suppliers, and it
    ''' is replaced by MostrarProveedores and by the download handler.
    ''' </summary>
    Dim dt As New DataTable
    Dim TotalRegs As Integer
    Dim Pag As Integer
    Dim Pags As Double
    ''' <summary>
    ''' Paging cursor holding the last CLAVE already sent. The count button resets it and the send
    ''' loop advances it.
    ''' </summary>
    Dim UltimaClave As String

    Private Sub MostrarProveedores()

        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If conn.Conexion(cnn) = False Then
            Exit Sub
        End If

        Dim Sql As String

        ' Page size comes from txtMostrar through Val and CInt. Ordering by CLAVE with the >
        ' @CLAVE filter continues from the last key instead of skipping by offset.
        Sql = "SELECT  TOP " & CInt(Val(txtMostrar.Texto)) & " CLAVE, NOMBRE, RFC, CALLE, COLONIA, CP, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, TELEFONO1,  LIM_CREDITO, DIAS_CREDITO " & _
              "FROM dbo.PROVEEDORES WHERE SINCRONIZADO=0 AND CLAVE > @CLAVE ORDER BY CLAVE"


        Dim da As New SqlDataAdapter(Sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CLAVE", UltimaClave)
        dt = New DataTable
        da.Fill(dt)
        cnn.Close()

        grid.DataSource = dt
        grid.Refresh()

        ' The table travels inside the DataSet sent to the service under this name.
        dt.TableName = "PROVEEDORES"

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnMostrarClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrarClientes.Click
        ' Stops on a zero or negative page size before it is used as a divisor below.
        If Val(txtMostrar.Texto) <= 0 Then Exit Sub

        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If conn.Conexion(cnn) = False Then
            Exit Sub
        End If

        Dim Sql As String

        Sql = "SELECT COUNT(CLAVE)  FROM  dbo.PROVEEDORES  WHERE SINCRONIZADO = 0"

        dt = conn.LeerSQL(Sql, cnn)
        cnn.Close()

        txtRegs.Text = dt(0)(0)

        Pag = 1
        UltimaClave = ""

        ' Rounds the page count up; for example, 25 pending rows with a page size of 10 give 2.5,
        ' which becomes 3 pages.
        Pags = dt(0)(0) / Val(txtMostrar.Texto)

        If Pags > Int(Pags) Then
            Pags = Int(Pags) + 1
        End If

        pBar.Maximum = Pags
        pBar.Value = 0

        txtPaginas.Text = Pags.ToString

        MostrarProveedores()

        btnEnviar.Enabled = True

    End Sub


    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click

        btnMostrarClientes.Enabled = False

        lblHoraInicial.Text = Now.ToString("hh:mm:ss")
        lblHoraInicial.Refresh()

        Cursor = Cursors.WaitCursor

        Dim Sync As New clsSyncRenreRo.clsSyncRenreRo
        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If conn.Conexion(cnn) = False Then
            Cursor = Cursors.Default
            btnMostrarClientes.Enabled = True
            Exit Sub
        End If


        Dim ds As DataSet
        Dim dtProvs As DataTable

        Dim dRow As DataRow
        Dim cConn As clsConexiones.clsConexiones

        Try
        Do
            ds = New DataSet
            ' Each page is the current dt, which MostrarProveedores reloads as the next TOP batch
            ' still at SINCRONIZADO=0 after the last CLAVE sent, so rows not marked below wait
            ' for the next send instead of coming back in the next batch.
            ds.Tables.Add(dt)

            ' The returned DataSet's first table carries a MENSAJE result for each CLAVE that was
            ' sent.
            ds = Sync.RecibeProveedores(txtSucursal.Text, ds)

            dtProvs = ds.Tables(0)

            cConn = New clsConexiones.clsConexiones

            For Each dRow In dtProvs.Rows

                ' Only results "1" and "2" mark the row as synchronized; rows with other results
                ' keep SINCRONIZADO=0.
                If (dRow("MENSAJE") = "1" Or dRow("MENSAJE") = "2") Then


                    ' The key is concatenated into the statement, so embedded quotes are doubled.
                    conn.EjecutaSQL("Update PROVEEDORES set SINCRONIZADO=1 WHERE CLAVE='" & Replace(dRow("CLAVE").ToString, "'", "''") & "'", cnn)

                End If


            Next

            ds = Nothing

            Pag += 1
            lblPag.Text = Pag.ToString

            If pBar.Value < pBar.Maximum Then
                pBar.Value += 1
                pBar.Refresh()
            End If


            ' Pag counts pages already sent plus one; with Pags = 3, pages 1 to 3 are sent and the
            ' loop ends when Pag reaches 4.
            If Pag > Pags Then
                Exit Do
            End If

            ' The last row of the page just sent becomes the lower bound for the next query.
            UltimaClave = dt.Rows(dt.Rows.Count - 1)("CLAVE")
            MostrarProveedores()

        Loop

        Finally
            ' Runs even if the service call throws; the exception then propagates and the success
            ' message is skipped.
            cnn.Close()

            Cursor = Cursors.Default
        End Try


        lblHoraFInal.Text = Now.ToString("hh:mm:ss")
        Mensaje.Mensaje("Sincronización de Proveedores realizada con éxito.", "", True, False, True)

        btnEnviar.Enabled = False
        btnCerrar.Enabled = True

    End Sub

    Private Sub btnObtener_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObtener.Click


        Try
            Cursor = Cursors.WaitCursor

            Dim ds As DataSet
            Dim Sync As New clsSyncRenreRo.clsSyncRenreRo
            ds = Sync.DescargaProveedores(txtSucursal.Text)

            ' This downloaded table is what the update button walks through afterwards.
            dt = ds.Tables(0)

            grid.DataSource = dt
            grid.Refresh()

            Sync = Nothing

            btnObtener.Enabled = False
            btnActualizaProveedores.Enabled = True

            txtRegs.Text = dt.Rows.Count

            Cursor = Cursors.Default

        Catch ex As Exception

            Cursor = Cursors.Default
            MsgBox(Err.Description)

        End Try

    End Sub

    Private Sub btnActualizaProveedores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizaProveedores.Click

        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If conn.Conexion(cnn) = False Then
            Exit Sub
        End If

        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Dim Reg As Integer
        Dim Actualizados As Integer

        Dim Reg2 As Integer


        pBar.Maximum = dt.Rows.Count
        pBar.Value = 0

        Try
        For Each oReg In dt.Rows

            pBar.Value += 1
            pBar.Refresh()

            Dim dtReg As New DataTable

            ' Each downloaded row is copied into a one-row table with the same columns, because
            ' Grabar and Modificar take a table.
            For Columnas As Integer = 0 To dt.Columns.Count - 1

                Dim DtCol As New DataColumn

                DtCol.ColumnName = dt.Columns(Columnas).ColumnName
                DtCol.DataType = dt.Columns(Columnas).DataType

                dtReg.Columns.Add(DtCol)

            Next

            Dim dRow = dtReg.NewRow

            For Columnas As Integer = 0 To dt.Columns.Count - 1

                dRow(Columnas) = oReg(Columnas)

            Next

            ' Requires a SINCRONIZADO column in the download; saved rows are stored as not
            ' synchronized.
            dRow("SINCRONIZADO") = 0

            dtReg.Rows.Add(dRow)

            ' Checks whether the key exists locally to choose between insert and update. The
            ' reader is closed first because the same connection is reused for the write.
            cmd = New SqlClient.SqlCommand("Select CLAVE from PROVEEDORES  where CLAVE=@CLAVE", cnn)
            cmd.Parameters.AddWithValue("@CLAVE", dRow("CLAVE"))
            dr = cmd.ExecuteReader

            If Not dr.HasRows Then

                dr.Close()


                Reg2 = conn.Grabar("PROVEEDORES", dtReg, cnn)


            Else

                dr.Close()

                Reg = conn.Modificar(dtReg, "PROVEEDORES", "CLAVE", dRow("CLAVE"), cnn, True, True)

            End If


        Next

        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            cnn.Close()
        End Try

        Dim Sync As New clsSyncRenreRo.clsSyncRenreRo
        ' Reached only if every row was saved without an exception; it asks the service to remove
        ' this branch's updated suppliers.
        Actualizados = Sync.EliminaProveedoresActualizados(txtSucursal.Text)
        Sync = Nothing

        Mensaje.Mensaje("Proveedores actualizados localmente con éxito.", "", True, False, True)
        btnActualizaProveedores.Enabled = False
        btnObtener.Enabled = False


    End Sub

    ''' <summary>
    ''' The branch placed here is passed to every service call on this form.
    ''' </summary>
    Private Sub frmSincronizarProveedoresSAPy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtEmpresa.Text = EMPRESA
        txtSucursal.Text = SUCURSAL
    End Sub


End Class
