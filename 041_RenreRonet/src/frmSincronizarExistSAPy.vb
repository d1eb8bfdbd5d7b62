' Sends inventory rows flagged SINCRONIZAREXIST = 1 to an external synchronization call, one page
' at a time. Mostrar counts the flagged rows, works out the page count from the page size in
' txtMostrar, and loads the first page into the shared table dt. Enviar then loops: it passes dt
' to ActualizaExistencias with the company and branch, clears the flag on each code sent, advances
' Pag and the progress bar, and reloads the next page. The loop stops after Pags pages or when a
' send fails. Mostrar must run first, because it fills dt, Pag and Pags.
Imports System.Data.SqlClient

Public Class frmSincronizarExistSAPy
    ''' <summary>
    ''' Holds the current page of rows. Each read replaces it, and the send loop uses it.
    ''' </summary>
    Dim dt As New DataTable
    Dim TotalRegs As Integer
    Dim Pag As Integer
    Dim Pags As Double


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        Me.Close()
    End Sub

    Private Sub Desactiva()
        btnEnviar.Enabled = False
        btnMostrarInventario.Enabled = False
        btnCerrar.Enabled = False
    End Sub

    Private Sub MostrarInventario()
        Dim conn As New clsConexiones.clsConexiones
        Dim ConnComPrime As New SqlConnection
        Dim sql As String
        Dim ok As Boolean

        ok = conn.Conexion(ConnComPrime)
        If Not ok Then
            Exit Sub
        End If

        ' The query needs no offset. Sent rows have their flag set to 0, so the same TOP N query
        ' returns the next batch each time.
        sql = " SELECT   TOP " & CLng(Val(txtMostrar.Texto)).ToString & " CODIGO, EXISTENCIA  " & _
            "FROM  dbo.INVENTARIO  " & _
            "WHERE SINCRONIZAREXIST = 1"
        dt = conn.LeerSQL(sql, ConnComPrime)
        ConnComPrime.Close()

        grid.DataSource = dt
        grid.Refresh()

        dt.TableName = "INVENTARIO"


    End Sub


    Private Sub btnMostrarInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrarInventario.Click
        ' A zero or negative page size stops here, which also prevents a division by zero below.
        If Val(txtMostrar.Texto) <= 0 Then Exit Sub
        Dim conn As New clsConexiones.clsConexiones
        Dim ConnComPrime As New SqlConnection
        Dim sql As String
        Dim ok As Boolean

        ok = conn.Conexion(ConnComPrime)
        If Not ok Then
            Exit Sub
        End If
        sql = "SELECT COUNT(CODIGO)  " & _
            "FROM  dbo.INVENTARIO  " & _
            "WHERE SINCRONIZAREXIST = 1"
        dt = conn.LeerSQL(sql, ConnComPrime)
        ConnComPrime.Close()

        txtRegs.Text = dt(0)(0)
        Pag = 1
        ' The page count rounds up: 250 rows with a page size of 100 gives 2.5, so Pags becomes 3.
        Pags = dt(0)(0) / Val(txtMostrar.Texto)
        If Pags > Int(Pags) Then
            Pags = Int(Pags) + 1
        End If
        pBar.Maximum = Pags
        pBar.Value = 0
        txtPaginas.Text = Pags.ToString

        MostrarInventario()
        btnEnviar.Enabled = True
    End Sub

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click

        btnMostrarInventario.Enabled = False
        lblHoraInicial.Text = Now.ToString("hh:mm:ss")
        lblHoraInicial.Refresh()

        Me.Cursor = Cursors.WaitCursor

        Dim clase As New clsSyncRenreRo.clsSyncRenreRo
        Dim conn As New clsConexiones.clsConexiones
        Dim ConnComPrime As New SqlConnection
        Dim ok As Boolean
        Dim envio As Boolean
        Dim DSt As DataSet

        ok = conn.Conexion(ConnComPrime)
        If Not ok Then
            Me.Cursor = Cursors.Default
            btnMostrarInventario.Enabled = True
            Exit Sub
        End If

        Try
        Do

            DSt = New DataSet
            ' Each pass wraps dt in a new DataSet, so the page just loaded is the one sent.
            DSt.Tables.Add(dt)

            envio = clase.ActualizaExistencias(txtEmpresa.Text, txtSucursal.Text, DSt)
            If envio Then
                Dim dtSinc As DataTable = DSt.Tables(0)
                Dim conn2 As New clsConexiones.clsConexiones
                For Each dr As DataRow In dtSinc.Rows
                    ' Single quotes in the code are doubled so the value stays inside the SQL
                    ' literal.
                    conn.EjecutaSQL("Update INVENTARIO set SINCRONIZAREXIST=0 WHERE CODIGO='" & Replace(dr("CODIGO").ToString, "'", "''") & "'", ConnComPrime)
                Next

                DSt = Nothing
            Else
                ' A rejected page ends the loop with envio False, which leads to the failure
                ' message below.
                Exit Do
            End If

            Pag += 1
            lblPag.Text = Pag.ToString
            ' This check keeps the progress bar from going past its Maximum.
            If pBar.Value < pBar.Maximum Then
                pBar.Value += 1
                pBar.Refresh()
            End If
            ' Pag started at 1, so the loop runs once per page and stops early if a page is
            ' rejected.
            If Pag > Pags Then
                Exit Do
            End If
            MostrarInventario()
        Loop
        Finally
            ' This runs even if the send or an update throws, so the connection is always closed.
            ConnComPrime.Close()
        End Try
        clase = Nothing

        Me.Cursor = Cursors.Default
        lblHoraFInal.Text = Now.ToString("hh:mm:ss")

        If envio Then
            Mensaje.Mensaje("Sincronización de Inventario Enviada con éxito.", "", True, False, True)
        Else
            MsgBox("No se pudo enviar la sincronización de inventario.")
        End If
        btnEnviar.Enabled = False
        btnCerrar.Enabled = True

    End Sub

    Private Sub frmSincronizarExistSAPy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' These are the company and branch values that btnEnviar passes to the synchronization
        ' call.
        txtEmpresa.Text = EMPRESA
        txtSucursal.Text = SUCURSAL
    End Sub
End Class
