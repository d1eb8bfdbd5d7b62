' Compares each inventory item's stored stock with its total quantity in the MINV table, and lets
' the user overwrite the stock with that total. Button1 reads every INVENTARIO row, sums MINV per
' code over one shared connection, and binds the combined table to the grid. Double-clicking a row
' writes its MINV total into EXISTENCIA through a new connection, so the grid must be loaded
' first.
Imports System.Data.SqlClient
Public Class frmAuditoria

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim myConn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim DT As New DataTable
        Dim DTT As DataTable
        Dim DTS As New DataTable
        Dim DRW, DRW1 As DataRow
        Dim canti As Double

        If Not myConn.Conexion(Cnn) Then
            Exit Sub
        End If
        DT = myConn.LeerSQL("SELECT CODIGO, DESCRIPCION, EXISTENCIA FROM INVENTARIO ORDER BY CODIGO", Cnn)

        DTT = New DataTable
        DTT.Columns.Add("CODIGO")
        DTT.Columns.Add("DESCRIPCION")
        DTT.Columns.Add("EXISTENCIA")
        DTT.Columns.Add("MINV")
        pbAR.Value = 0
        ' Maximum equals the row count and Value rises once per row, so the bar is full exactly
        ' after the last item.
        pbAR.Maximum = DT.Rows.Count
        For Each DRW In DT.Rows
            pbAR.Value += 1
            pbAR.Refresh()
            ' Doubling quotes keeps a code such as O'B a valid literal ('O''B'), and an aggregate
            ' SUM returns one row even when nothing matches, so DTS(0) always exists.
            DTS = myConn.LeerSQL("SELECT SUM(CANTIDAD) AS CANT FROM MINV WHERE CODIGO='" & Replace(DRW("CODIGO").ToString, "'", "''") & "'", Cnn)
            If DTS(0)("CANT") Is DBNull.Value Then
            Else
                canti = DTS(0)("CANT")
            End If
            DRW1 = DTT.NewRow
            DRW1("CODIGO") = DRW("CODIGO")
            DRW1("DESCRIPCION") = DRW("DESCRIPCION")
            DRW1("EXISTENCIA") = DRW("EXISTENCIA")
            ' MINV holds DBNull for codes with no movements, which the double-click handler checks
            ' so it skips them.
            DRW1("MINV") = DTS(0)("CANT")
            DTT.Rows.Add(DRW1)
        Next
        Cnn.Close()
        grid.DataSource = DTT
        grid.Refresh()

    End Sub

    Private Sub grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub grid_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Dim CANT As Double
        Dim CODIGO As String
        Dim myConn As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        CODIGO = grid(grid.Columns("CODIGO").Index, grid.CurrentRow.Index).Value
        If IsDBNull(grid(grid.Columns("MINV").Index, grid.CurrentRow.Index).Value) Then
            Exit Sub
        End If
        CANT = grid(grid.Columns("MINV").Index, grid.CurrentRow.Index).Value
        myConn = New clsConexiones.clsConexiones
        Cnn = New SqlConnection
        If Not myConn.Conexion(Cnn) Then
            Exit Sub
        End If
        ' InvariantCulture writes 12.5 with a dot whatever the regional settings, so SQL reads the
        ' number correctly.
        myConn.EjecutaSQL("UPDATE INVENTARIO SET EXISTENCIA=" & CANT.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE CODIGO='" & Replace(CODIGO, "'", "''") & "'", Cnn)
        Cnn.Close()
        MsgBox("Codigo Cuadrado")
    End Sub
End Class
