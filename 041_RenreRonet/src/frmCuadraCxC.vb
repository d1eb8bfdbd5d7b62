' Maintenance form for the CXC accounts-receivable table and the balances in CLIENTES. Most button
' handlers open their own SqlConnection through clsConexiones.Conexion, run SQL through EjecutaSQL
' or LeerSQL, close the connection and confirm with a message box, so the handlers share no state.
' Balance reconciliation must zero every client before writing the per-client sums back. Other
' actions purge old movements, apply payments by concept, mark near-zero documents as settled and
' list duplicate rows, and double-clicking a duplicate opens frmBorraReferencia for its reference.
Imports System.Data.SqlClient
Public Class frmCuadraCxC

    Private Sub btnCuadrarCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCuadrarCxC.Click
        Dim Con As New clsConexiones.clsConexiones
        Dim CON1 As New SqlConnection
        ' Nothing is changed when Conexion returns False.
        If Not Con.Conexion(con1) Then Exit Sub

        ' Clients without any open head document are not returned by the query below, so zeroing
        ' everyone first is what leaves them at 0.
        Con.EjecutaSQL("UPDATE CLIENTES SET SALDO=0", CON1)

        Dim Dt As New DataTable
        ' Sums SALDO per client over head rows (CABEZA=1) with STATUS 'A'. For example, head rows
        ' of 100.5 and 49.5 give SALDOTE 150.
        Dt = Con.LeerSQL("SELECT     TOP (100) PERCENT CLIENTE, SUM(SALDO) AS SALDOTE " & _
                     " FROM dbo.CXC " & _
                     " WHERE CABEZA=1 AND STATUS='A' GROUP BY CLIENTE", con1)
        Dim drr As DataRow
        For Each drr In Dt.Rows
            ' Invariant culture keeps a period as the decimal separator, so 150.5 becomes a valid
            ' SQL number whatever the regional settings are. Doubled quotes keep the client key a
            ' literal.
            Con.EjecutaSQL("Update clientes set saldo= " & Convert.ToString(drr("SALDOTE"), System.Globalization.CultureInfo.InvariantCulture) & " WHERE CLAVE='" & Replace(drr("CLIENTE").ToString, "'", "''") & "'", CON1)

        Next
        CON1.Close()
        MsgBox("Actualización de CxC realizada con éxito.")
    End Sub

    Private Sub frmCuadraCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFecha()
    End Sub

    Private Sub btnElminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnElminar.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBox("¿Estas seguro que deseas eliminar los movimientos anteriores a la fecha " & txtFecha.Fecha & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

        Dim con As New clsConexiones.clsConexiones
        Dim CON1 As New SqlConnection
        con.Conexion(CON1)


        Dim fin As String
        ' The yyyyMMdd form is read unambiguously by SQL Server. Because the comparison is strict,
        ' movements on the chosen date itself are kept.
        fin = Format(txtFecha.Fecha, "yyyyMMdd")

        con.EjecutaSQL("DELETE FROM CXC WHERE FECHA<'" & fin & "'", CON1)
        CON1.Close()

        MsgBox("Movimientos de CxC Eliminados con éxito.")

    End Sub

    Private Sub btnProcesarCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesarCxC.Click
        If Len(txtConcepto.Texto) = 0 Then MsgBox("No has especificado el concepto") : txtConcepto.Enfoca() : Exit Sub
        Dim Referencia As String
        Dim sSQL As String = "select * from cxc where concepto='" & Replace(txtConcepto.Texto, "'", "''") & "'"

        Dim Con As New clsConexiones.clsConexiones
        Dim CON1 As New SqlConnection
        Dim Dt As New DataTable

        Con.Conexion(con1)
        Dt = Con.LeerSQL(sSQL, CON1)
        Dim drr As DataRow
        Dim Abono As Double
        For Each drr In Dt.Rows
            Referencia = drr("REFERENCIA")
            Abono = drr("ABONO")
            ' Each movement with the concept is added to ABONO and taken from SALDO of the head
            ' document with the same REFERENCIA. Two movements of 30 and 20 on one reference raise
            ' its ABONO by 50 and lower its SALDO by 50.
            sSQL = "UPDATE CXC SET ABONO=ABONO + " & Abono & ", SALDO=SALDO - " & Abono & " WHERE CABEZA=1 AND REFERENCIA='" & Replace(Referencia, "'", "''") & "'"

            Con.EjecutaSQL(sSQL, CON1)
        Next
        CON1.Close()
        MsgBox("ya")

    End Sub

    Private Sub btnSaldos0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaldos0.Click
        Dim sSQL As String
        ' The strict bounds treat leftovers such as 0.05 or -0.09 as settled, but a balance of
        ' exactly 0.1 is not marked.
        sSQL = "Update CXC SET saldado=1  where cabeza=1 and saldado=0 and (saldo> -0.1 and saldo <0.1)"
        Dim Con As New clsConexiones.clsConexiones
        Dim CON1 As New SqlConnection
        Con.Conexion(con1)
        Con.EjecutaSQL(sSQL, CON1)
        CON1.Close()
        MsgBox("ya")

    End Sub

    Private Sub btnDuplicados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicados.Click
        ' Rows that match on client, reference, document and amount count as duplicates when the
        ' group holds more than one ID.
        Dim sSQL As String = "SELECT     COUNT(ID) AS CUANTOS, CLIENTE, REFERENCIA, DOCUMENTO, ABONO FROM CXC " & _
                            "GROUP BY CLIENTE, REFERENCIA, DOCUMENTO, ABONO HAVING   COUNT(ID) > 1"
        Dim Con As New clsConexiones.clsConexiones
        Dim CON1 As New SqlConnection
        Dim dt As New DataTable
        Con.Conexion(con1)
        dt = Con.LeerSQL(sSQL, CON1)
        CON1.Close()
        gridDuplicados.DataSource = dt
        gridDuplicados.Refresh()
    End Sub

    Private Sub gridDuplicados_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDuplicados.CellContentClick

    End Sub

    Private Sub gridDuplicados_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDuplicados.CellDoubleClick
        ' Header cells report a row index of -1.
        If e.RowIndex < 0 Then Exit Sub
        Dim Referencia As String = gridDuplicados.Item(Me.gridDuplicados.Columns("REFERENCIA").Index, e.RowIndex).Value
        Dim FBR As New frmBorraReferencia
        FBR.Referencia = Referencia
        FBR.Show()
    End Sub

    Private Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click
        Dim fAA As New frmAplicarAbonosCxC
        ' The form is shown modeless.
        fAA.Show()
    End Sub
End Class
