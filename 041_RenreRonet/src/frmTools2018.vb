' Maintenance form whose buttons either open other forms or run batch repairs over sales data. The
' receivables audit reads credit invoices inside one transaction and creates a receivable charge
' for each invoice with no CXC row of the same reference. The other repairs fill blank salesperson
' values in remittances, invoices, receivables and inventory movements, copying them from the
' customer or the document header. Each repair opens its own connection through
' clsConexiones.Conexion and closes it when done. String values are placed into SQL text through
' TextoSQL.
Imports System.Data
Imports System.Data.SqlClient

Imports clsConexiones.clsConexiones

Public Class frmTools2018

    Private Sub ClienteDefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClienteDefaultToolStripMenuItem.Click
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Opened with Show rather than ShowDialog, so this handler returns at once and the updates
    ''' form stays open beside this one.
    ''' </summary>
    Private Sub btnActualizaciones_Click(sender As Object, e As EventArgs) Handles btnActualizaciones.Click
        Dim cargarActualizaciones As New frmCargarActualizaciones

        cargarActualizaciones.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnAuditor.Click
        Dim Forma As New frmAuditor
        Forma.ShowDialog()
    End Sub

    Private Sub btnProveedores_Click(sender As Object, e As EventArgs) Handles btnProveedores.Click
        Dim fProveedores As New frmProveedores
        fProveedores.ShowDialog()
        fProveedores = Nothing

    End Sub

    Private Sub btnClientes_Click(sender As Object, e As EventArgs) Handles btnClientes.Click
        Dim fClientes As New frmClientes
        fClientes.ShowDialog()
        fClientes = Nothing
    End Sub

    Private Sub btnConsultasSQL_Click(sender As Object, e As EventArgs) Handles btnConsultasSQL.Click
        Dim consultasSQL As New frmConsultasSQL

        consultasSQL.ShowDialog()
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing or DBNull into an empty string, and each quote is doubled so
    ''' the value can sit inside a quoted SQL literal, e.g. O'Brien becomes O''Brien.
    ''' </summary>
    Private Function TextoSQL(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    Private Sub frmAuditoriaCxC_Click(sender As Object, e As EventArgs) Handles frmAuditoriaCxC.Click
        Dim con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim consult As String
        Dim dtFacturas, dtCXC As New DataTable
        Dim TransFacturas As SqlTransaction

        con.Conexion(cnn)
        ' Every read and every charge below goes through this one transaction, so the whole audit
        ' is committed or rolled back as a unit.
        TransFacturas = cnn.BeginTransaction("COMPRA")

        consult = "SELECT * FROM FACTURAS_CAB WHERE FORMA_PAGO='CREDITO'"
        dtFacturas = con.LeerSQLAtomico(consult, cnn, TransFacturas)

        For Each facturas As DataRow In dtFacturas.Rows
            ' An invoice counts as already charged when any CXC row has its REFERENCIA; only
            ' invoices with zero matches get a new charge.
            consult = "SELECT * FROM CXC WHERE REFERENCIA='" & TextoSQL(facturas!REFERENCIA) & "'"
            dtCXC = con.LeerSQLAtomico(consult, cnn, TransFacturas)

            If dtCXC.Rows.Count = 0 Then
                ' The document is built from the folio, e.g. folio 120 gives "FACT-120".
                CreaCargo(cnn, TransFacturas, facturas!USUARIO, facturas!REFERENCIA, "FACT-" & facturas!FOLIO, facturas!CLIENTE, facturas!VENDEDOR, facturas!FECHA, facturas!FECHA_VENC, facturas!TOTAL)
            End If
        Next


        ' If the commit throws, the transaction is rolled back and the error goes to the console
        ' instead of the user.
        Try
            TransFacturas.Commit()
            cnn.Close()

            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            Console.WriteLine("Rollback Exception Type: {0}", ex.GetType())
            Console.WriteLine("  Message: {0}", ex.Message)
            TransFacturas.Rollback()
            Exit Try
        End Try

        ' Runs after both branches; calling Close on a connection already closed by the commit
        ' path has no effect.
        cnn.Close()
    End Sub
    ''' <summary>
    ''' When gloAfectarCxC is off, nothing is written and the function returns Nothing. Otherwise
    ''' the charge is posted under run "FACT" on the caller's connection and transaction, and the
    ''' result of CreaMovimientoCxCAtomico is returned.
    ''' </summary>
    Private Function CreaCargo(ByVal cnl As SqlClient.SqlConnection, ByVal Trans As SqlClient.SqlTransaction, ByVal Usuario As String, ByVal Referencia As String, ByVal Documento As String, ByVal Cliente As String, ByVal Vendedor As String, ByVal Fecha As Date, ByVal FechaV As Date, ByVal Total As Double) As String
        Dim Corrida As String
        If Not gloAfectarCxC Then


        Else

            Corrida = "FACT"
            Dim Cargo As New clsCxC.clsCxC
            CreaCargo = Cargo.CreaMovimientoCxCAtomico(cnl, Trans, Corrida, Usuario, Cliente, Vendedor, Fecha, FechaV, True, Total, Referencia, Documento, "", 0, False, False, "A", 0, False, "", "", False, "F")
            Cargo = Nothing
        End If
    End Function

    ''' <summary>
    ''' Three independent passes with no transaction: each update commits on its own, so a failure
    ''' midway leaves earlier rows already fixed.
    ''' </summary>
    Private Sub btnResolverVendedores_Click(sender As Object, e As EventArgs) Handles btnResolverVendedores.Click
        Dim con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim dtRemisiones, dtReader As New DataTable
        Dim consult As String
        con.Conexion(cnn)

        'DTREMISIONES
        dtRemisiones = con.LeerSQL("SELECT * FROM REMISIONES_cAB WHERE VENDEDOR=''", cnn)
        For Each Remisiones As DataRow In dtRemisiones.Rows
            dtReader = con.LeerSQL("SELECT VENDEDOR FROM CLIENTES WHERE CLAVE='" & TextoSQL(Remisiones!CLIENTE) & "'", cnn)
            ' A customer key with no CLIENTES row leaves that document's salesperson blank.
            If dtReader.Rows.Count > 0 Then
                ' Headers are identified by SERIE plus FOLIO.
                consult = "UPDATE REMISIONES_CAB SET VENDEDOR='" & TextoSQL(dtReader(0)(0)) & "' WHERE SERIE='" & TextoSQL(Remisiones!SERIE) & "' AND FOLIO=" & Remisiones!FOLIO
                con.EjecutaSQL(consult, cnn)
            End If

        Next

        'DTFACTURAS
        dtRemisiones = con.LeerSQL("SELECT * FROM FACTURAS_CAB WHERE VENDEDOR=''", cnn)
        For Each Remisiones As DataRow In dtRemisiones.Rows
            dtReader = con.LeerSQL("SELECT VENDEDOR FROM CLIENTES WHERE CLAVE='" & TextoSQL(Remisiones!CLIENTE) & "'", cnn)
            If dtReader.Rows.Count > 0 Then
                consult = "UPDATE FACTURAS_CAB SET VENDEDOR='" & TextoSQL(dtReader(0)(0)) & "' WHERE SERIE='" & TextoSQL(Remisiones!SERIE) & "' AND FOLIO=" & Remisiones!FOLIO
                con.EjecutaSQL(consult, cnn)
            End If

        Next

        'DTCXC
        dtRemisiones = con.LeerSQL("SELECT * FROM CXC WHERE VENDEDOR=''", cnn)
        For Each Remisiones As DataRow In dtRemisiones.Rows
            dtReader = con.LeerSQL("SELECT VENDEDOR FROM CLIENTES WHERE CLAVE='" & TextoSQL(Remisiones!CLIENTE) & "'", cnn)
            If dtReader.Rows.Count > 0 Then
                ' Receivable rows are identified by their ID.
                consult = "UPDATE CXC SET VENDEDOR='" & TextoSQL(dtReader(0)(0)) & "' WHERE ID=" & Remisiones!ID
                con.EjecutaSQL(consult, cnn)
            End If

        Next

        cnn.Close()

    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click

    End Sub

    ''' <summary>
    ''' Two passes over MINV, first remittance movements, then invoice movements, each copying the
    ''' salesperson from the matching header.
    ''' </summary>
    Private Sub btnLaLoma_Click(sender As Object, e As EventArgs) Handles btnLaLoma.Click
        Dim con As New clsConexiones.clsConexiones
        Dim dtReader, dtNIF As New DataTable
        Dim cnn As New SqlConnection

        pBAR.Value = 0
        con.Conexion(cnn)
        Try
        dtReader = con.LeerSQL("SELECT FOLIO_DOCTO, ID FROM MINV WHERE TIPO_DOCTO IN ('REM', 'C_REM') ORDER BY ID", cnn)
        pBAR.Maximum = dtReader.Rows.Count
        For Each Reader As DataRow In dtReader.Rows
            ' The header is matched by FOLIO alone; if several series share a folio, the first row
            ' returned is used.
            dtNIF = con.LeerSQL("SELECT VENDEDOR FROM REMISIONES_CAB WHERE FOLIO = " & Reader(0), cnn)

            If dtNIF.Rows.Count > 0 Then
                con.EjecutaSQL("UPDATE MINV SET VENDEDOR='" & TextoSQL(dtNIF(0)(0)) & "' WHERE ID=" & Reader(1), cnn)
            End If
            ' The bar advances once per row, so it reaches Maximum exactly at the end of the pass.
            ' Refresh repaints it because the loop blocks the UI thread.
            pBAR.Value += 1
            pBAR.Refresh()
        Next
        ' Reset so the second pass starts its own count from zero.
        pBAR.Value = 0
        dtReader = con.LeerSQL("SELECT FOLIO_DOCTO, ID FROM MINV WHERE TIPO_DOCTO IN ('FACT', 'C_FACT') ORDER BY ID", cnn)
        pBAR.Maximum = dtReader.Rows.Count
        For Each Reader As DataRow In dtReader.Rows
            dtNIF = con.LeerSQL("SELECT VENDEDOR FROM FACTURAS_CAB WHERE FOLIO = " & Reader(0), cnn)

            If dtNIF.Rows.Count > 0 Then
                con.EjecutaSQL("UPDATE MINV SET VENDEDOR='" & TextoSQL(dtNIF(0)(0)) & "' WHERE ID=" & Reader(1), cnn)
            End If
            pBAR.Value += 1
            pBAR.Refresh()
        Next
        Finally
            ' Closes the connection even if a query throws partway through.
            cnn.Close()
        End Try

    End Sub


End Class
