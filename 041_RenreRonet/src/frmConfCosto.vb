''' <summary>
''' Switches the PROMEDIO flag in the parametros table between 1 (optPromedio) and 0 (optCapturado).
''' On load, it checks the option that matches the stored flag. Aceptar writes the choice back, then
''' hides this form and shows ConfPOS. Each handler opens and closes its own connection through
''' clsConexiones.
''' </summary>
Public Class frmConfCosto

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim strSQL As String = ""
        Dim objConexion As New clsConexiones.clsConexiones ' CLASE CONEXION
        Dim Conn As New SqlClient.SqlConnection

        objConexion.Conexion(Conn)

        If optPromedio.Checked = True Then
            ' There is no WHERE clause, so every row of parametros gets this value, but the load
            ' handler reads back only the first row.
            strSQL = "Update parametros set PROMEDIO=1"
        ElseIf optCapturado.Checked = True Then
            strSQL = "Update parametros set PROMEDIO=0"
        End If


        objConexion.EjecutaSQL(strSQL, Conn) 'EJECUTAR PROCESO INSERT, UPDATE
        Conn.Close()

        Me.Hide()
        ConfPOS.Show()

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub frmConfCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objConexion As New clsConexiones.clsConexiones
        Dim conn As New SqlClient.SqlConnection
        Dim dtTable As DataTable
        Dim Sql As String

        objConexion.Conexion(conn)
        Sql = "Select PROMEDIO FROM PARAMETROS"
        dtTable = New DataTable
        dtTable = objConexion.LeerSQL(Sql, conn)
        conn.Close()

        ' Only the first column of the first returned row counts: a true flag checks optPromedio,
        ' and any other value checks optCapturado.
        If dtTable(0)(0) = True Then
            optPromedio.Checked = True
        Else
            optCapturado.Checked = True
        End If


    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
