' Rebuilds ABONO and SALDO on the active TCARGO=1 header rows of CXC from the summed TABONO detail
' movements sharing each REFERENCIA and CLIENTE. btnMostrar fills the shared dt and the grid.
' btnAceptar needs that data, resets all matching headers, and then updates each one with its own
' total.
Imports clsConexiones

Public Class frmAplicarAbonosCxP

    ''' <summary>
    ''' Filled by btnMostrar; btnAceptar exits without touching the database while it has no rows.
    ''' </summary>
    Dim dt As New DataTable
    Dim strAux As String = ""


    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click

        Dim conn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones()
        cls.Conexion(conn)



        dt = cls.LeerSQL("SELECT CLIENTE, REFERENCIA, CARGO, ABONO, SALDO FROM CXC WHERE CABEZA=1 AND STATUS='A' AND TCARGO=1" & strAux, conn)

        conn.close()

        gridDuplicados.datasource = dt

        PBar.Maximum = gridDuplicados.Rows.Count
        PBar.Value = 0

        MsgBox(PBar.Value)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim cls As New clsConexiones.clsConexiones()
        Dim conn As SqlClient.SqlConnection
        Dim dtAbonos As New DataTable

        Dim strRefe As String
        Dim strClie As String
        Dim dblAbonos As Double
        Dim dr As DataRow

        If dt.Rows.Count = 0 Then Exit Sub

        conn = New SqlClient.SqlConnection
        cls.Conexion(conn)
        Try

        cls.EjecutaSQL("UPDATE CXC SET ABONO=0, SALDO=CARGO WHERE CABEZA=1 AND STATUS='A' AND TCARGO=1 " & strAux, conn)

        ' Only Value is reset here; Maximum comes from the grid row count set in btnMostrar.
        PBar.Value = 0
        For Each dr In dt.Rows
            strRefe = CStr(dr("REFERENCIA")).Replace("'", "''")
            strClie = CStr(dr("CLIENTE")).Replace("'", "''")
            dblAbonos = 0


            ' SUM over no matching movements yields DBNull, so such headers keep ABONO 0 from the
            ' reset.
            dtAbonos = cls.LeerSQL("SELECT SUM(MOVIMIENTO) FROM CXC WHERE REFERENCIA='" & strRefe & "' AND CLIENTE='" & strClie & "'  AND DETALLE=1 AND TABONO=1", conn)
            If Not dtAbonos(0)(0) Is DBNull.Value Then

                dblAbonos = dtAbonos(0)(0)
                ' A sum of -150 gives ABONO 150 and SALDO equal to CARGO minus 150.
                dblAbonos = Math.Abs(dblAbonos)
            End If

            cls.EjecutaSQL("UPDATE CXC SET ABONO = " & dblAbonos & ", SALDO=CARGO - " & dblAbonos & " WHERE REFERENCIA='" & strRefe & "' AND CLIENTE='" & strClie & "'  AND CABEZA=1 AND STATUS='A' AND TCARGO=1", conn)

            PBar.Value = PBar.Value + 1
            PBar.Refresh()
        Next

        Finally
            ' Runs even if a statement throws, closing the connection opened above.
            conn.Close()
        End Try

    End Sub
End Class
