''' <summary>
''' Follows the same pattern for the CXC flag in parametros. On load, it checks radSi when the
''' stored flag is true and radNo otherwise. Continuar writes 1 or 0 back, closes the connection,
''' hides this form and shows ConfCxP as the next step.
''' </summary>
Public Class frmConfCxC

    Private Sub btnContinuar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuar.Click
        Dim strSQL As String = ""
        Dim objConexion As New clsConexiones.clsConexiones ' CLASE CONEXION
        Dim Conn As New SqlClient.SqlConnection

        objConexion.Conexion(Conn)

        If radSi.Checked = True Then
            ' There is no WHERE clause, so the value is written to every row of parametros.
            strSQL = "Update parametros set CXC=1"
        ElseIf radNo.Checked = True Then
            strSQL = "Update parametros set CXC=0"
        End If

        objConexion.EjecutaSQL(strSQL, Conn) 'EJECUTAR PROCESO INSERT, UPDATE
        Conn.Close()

        ' Hiding rather than closing keeps this instance loaded while ConfCxP takes over.
        Me.Hide()
        ConfCxP.Show()
    End Sub

    Private Sub frmConfCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objConexion As New clsConexiones.clsConexiones
        Dim conn As New SqlClient.SqlConnection
        Dim dtTable As DataTable
        Dim Sql As String

        objConexion.Conexion(conn)
        Sql = "Select CXC FROM PARAMETROS"
        dtTable = New DataTable
        dtTable = objConexion.LeerSQL(Sql, conn)
        conn.Close()

        ' Only the first row of the result is read; a true flag checks radSi, and anything else
        ' checks radNo.
        If dtTable(0)(0) = True Then
            radSi.Checked = True
        Else
            radNo.Checked = True
        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
