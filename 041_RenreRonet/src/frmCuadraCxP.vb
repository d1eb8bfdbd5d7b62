''' <summary>
''' Maintenance tools for the payables table CXP and the supplier balances kept in PROVEEDORES. Each
''' button handler opens its own connection through clsConexiones, runs one or more SQL statements
''' on it and closes it, so the handlers share no state and can be run in any order. Rebuilding
''' balances first zeroes every supplier and then writes per-supplier sums of open head rows. The
''' duplicates grid passes a double-clicked REFERENCIA to frmBorraReferencia, and a separate button
''' opens frmAplicarAbonosCxP.
''' </summary>
Public Class frmCuadraCxP
    Private Sub btnCuadrarCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCuadrarCxC.Click
        Dim cnn As New clsConexiones.clsConexiones, cnnAd As New SqlClient.SqlConnection, Tabla As New DataTable, rw As DataRow
        If cnn.Conexion(cnnAd) = False Then Exit Sub
        ' Zeroing first means a supplier with no qualifying CXP rows ends with SALDO 0 instead of
        ' keeping an old value.
        cnn.EjecutaSQL("UPDATE PROVEEDORES SET SALDO=0", cnnAd)
        Tabla = New DataTable
        ' Only head rows (CABEZA=1) with STATUS 'A' are summed; for example, two such rows for one
        ' supplier with SALDO 100 and 50 give SALDOTE 150.
        Tabla = cnn.LeerSQL("SELECT     TOP (100) PERCENT PROVEEDOR, SUM(SALDO) AS SALDOTE " & _
                 " FROM dbo.CXP " & _
                 " WHERE CABEZA=1 AND STATUS='A' " & _
                 "GROUP BY PROVEEDOR", cnnAd)
        For Each rw In Tabla.Rows
            ' Invariant culture keeps '.' as the decimal separator in the SQL text whatever the
            ' machine locale, and single quotes in the supplier key are doubled.
            cnn.EjecutaSQL("Update Proveedores set saldo= " & Convert.ToString(rw("SALDOTE"), System.Globalization.CultureInfo.InvariantCulture) & " WHERE CLAVE='" & rw("PROVEEDOR").ToString.Replace("'", "''") & "'", cnnAd)
        Next
        cnnAd.Close()
        MsgBox("Actualización de CxP realizada con éxito.")
    End Sub

    Private Sub frmCuadraCxP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The date shown here is the cutoff used by the delete button.
        txtFecha.Fecha = DameFecha()
    End Sub

    Private Sub btnElminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnElminar.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the deletion.
        If MsgBox("¿Estas seguro que deseas eliminar los movimientos anteriores a la fecha " & txtFecha.Fecha & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
        Dim cnn As New clsConexiones.clsConexiones, cnnAd As New SqlClient.SqlConnection
        If cnn.Conexion(cnnAd) = False Then Exit Sub
        Dim sfecha As String
        ' The yyyyMMdd form is read by SQL Server as a date regardless of language settings; with
        ' the strict less-than, rows dated on the chosen day itself are kept.
        sfecha = Format(txtFecha.Fecha, "yyyyMMdd")
        cnn.EjecutaSQL("DELETE FROM CXP WHERE FECHA<'" & sfecha & "'", cnnAd)
        cnnAd.Close()
        MsgBox("Movimientos de CXP Eliminados con éxito.")
    End Sub

    Private Sub btnProcesarCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesarCxC.Click
        If Len(txtConcepto.Texto) = 0 Then MsgBox("No has especificado el concepto") : txtConcepto.Enfoca() : Exit Sub
        Dim sSQL As String = "select * from CXP where concepto='" & Replace(txtConcepto.Texto, "'", "''") & "'"
        Dim cnn As New clsConexiones.clsConexiones, cnnAd As New SqlClient.SqlConnection, Tabla As New DataTable, r As DataRow, sRef As String, mabono As Double
        cnn.Conexion(cnnAd)
        Tabla = cnn.LeerSQL(sSQL, cnnAd)
        For Each r In Tabla.Rows
            sRef = r("REFERENCIA")
            mabono = r("ABONO")
            ' Each matching row's ABONO is added to the head row with the same REFERENCIA and
            ' subtracted from its SALDO; a payment of 30 on a head with ABONO 0 and SALDO 100
            ' leaves 30 and 70. Several matching rows for one reference each apply in turn.
            sSQL = "UPDATE CXP SET ABONO=ABONO + " & mabono & ", SALDO=SALDO - " & mabono & " WHERE CABEZA=1 AND REFERENCIA='" & Replace(sRef, "'", "''") & "'"
            cnn.EjecutaSQL(sSQL, cnnAd)
        Next
        cnnAd.Close()
        MsgBox("ya")
    End Sub

    Private Sub btnSaldos0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaldos0.Click
        ' Unsettled head rows whose balance lies strictly between -0.1 and 0.1 are marked settled;
        ' a saldo of 0.05 qualifies, 0.1 does not.
        Dim sSQL As String = "Update CXP SET saldado=1  where cabeza=1 and saldado=0 and (saldo> -0.1 and saldo <0.1)"
        Dim cnn As New clsConexiones.clsConexiones, cnnAd As New SqlClient.SqlConnection
        cnn.Conexion(cnnAd)
        cnn.EjecutaSQL(sSQL, cnnAd)
        cnnAd.Close()
        MsgBox("ya")
    End Sub


    Private Sub btnDuplicados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicados.Click
        ' Rows count as duplicates when supplier, reference, document and payment amount all
        ' match; each such group appears once, with its row count in CUANTOS.
        Dim sSQL As String = "SELECT     COUNT(ID) AS CUANTOS, PROVEEDOR, REFERENCIA, DOCUMENTO, ABONO FROM CXP" & _
        " GROUP BY PROVEEDOR, REFERENCIA, DOCUMENTO, ABONO HAVING   COUNT(ID) > 1"

        Dim cnn As New clsConexiones.clsConexiones, cnnAd As New SqlClient.SqlConnection, Tabla As New DataTable
        cnn.Conexion(cnnAd)
        Tabla = cnn.LeerSQL(sSQL, cnnAd)
        cnnAd.Close()
        gridDuplicados.DataSource = Tabla
        gridDuplicados.Refresh()
    End Sub

    Private Sub gridDuplicados_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDuplicados.CellContentClick

    End Sub

    Private Sub gridDuplicados_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDuplicados.CellDoubleClick
        ' A click on the column header gives RowIndex -1, which has no cell to read.
        If e.RowIndex < 0 Then Exit Sub
        Dim sRef As String = gridDuplicados.Item(gridDuplicados.Columns("REFERENCIA").Index, e.RowIndex).Value
        Dim frm As New frmBorraReferencia
        frm.Referencia = sRef
        frm.Show()
    End Sub

    Private Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click
        Dim frm As New frmAplicarAbonosCxP
        frm.Show()
    End Sub
End Class
