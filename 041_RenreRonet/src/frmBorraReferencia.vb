''' <summary>
''' Lists every CXC row with one reference and lets the user remove a duplicate payment with F8. The
''' amount of the removed payment is put back on that reference's head record. The caller must set
''' Referencia before the form loads, because Load uses it to fill the grid.
''' </summary>
Public Class frmBorraReferencia
    Public Referencia As String

    

    Private Sub frmBorraReferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String
        strSQL = "SELECT * FROM CXC WHERE REFERENCIA='" & Replace(Referencia, "'", "''") & "'"

        Dim cn As New clsConexiones.clsConexiones
        Dim ccn As New SqlClient.SqlConnection
        Dim dt As New DataTable

        cn.Conexion(ccn)
        dt = cn.LeerSQL(strSQL, ccn)
        ccn.Close()

        gridDuplicados.DataSource = dt
        gridDuplicados.Refresh()
    End Sub

    Private Sub gridDuplicados_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDuplicados.CellContentClick
    End Sub

    ''' <summary>
    ''' F8 deletes the selected row by its ID. It then lowers ABONO and raises SALDO on the CABEZA=1
    ''' row of the same reference by the deleted ABONO. For example, a deleted payment of 500 turns
    ''' a head with ABONO 1200 and SALDO 300 into ABONO 700 and SALDO 800.
    ''' </summary>
    Private Sub gridDuplicados_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridDuplicados.KeyDown
        If e.KeyCode = Keys.F8 Then
            Dim strSQL As String

            Dim _Id As Long
            Dim _Monto As Double
            Dim _Referencia As String

            e.Handled = True
            _Id = gridDuplicados.Item(gridDuplicados.Columns("ID").Index, gridDuplicados.CurrentRow.Index).Value
            _Monto = gridDuplicados.Item(gridDuplicados.Columns("ABONO").Index, gridDuplicados.CurrentRow.Index).Value
            _Referencia = gridDuplicados.Item(gridDuplicados.Columns("REFERENCIA").Index, gridDuplicados.CurrentRow.Index).Value

            Dim cn As New clsConexiones.clsConexiones
            Dim ccn As New SqlClient.SqlConnection
            cn.Conexion(ccn)

            strSQL = "DELETE FROM CXC WHERE ID=" & _Id
            cn.EjecutaSQL(strSQL, ccn)

            ' The amount is formatted with the invariant culture, so a decimal point rather than a
            ' comma reaches the SQL text.
            strSQL = "UPDATE CXC SET ABONO=ABONO - " & _Monto.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", SALDO = SALDO + " & _Monto.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE CABEZA=1 AND REFERENCIA='" & Replace(_Referencia, "'", "''") & "'"
            cn.EjecutaSQL(strSQL, ccn)
            ccn.Close()

            ' The row is removed from the grid directly instead of reloading, so the head row
            ' shown keeps its old ABONO and SALDO until the form is reopened.
            gridDuplicados.Rows.Remove(gridDuplicados.CurrentRow)
            gridDuplicados.Refresh()
        End If
    End Sub
End Class
