''' <summary>
''' Lets the user set the CADAVENTA flag in the parametros table: loading reads the flag and selects
''' optCadaVenta when it is true, and accepting writes 1 for optCadaVenta or 0 for optCorteZ before
''' moving on to the ConfCxC form.
''' </summary>
Public Class frmConfPOS

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim sSQL As String = ""
        Dim ObjConexion As New clsConexiones.clsConexiones
        Dim SqlConn As New SqlClient.SqlConnection
        ObjConexion.Conexion(SqlConn)

        ' The update has no WHERE clause, so it sets the flag on every row of parametros.
        If optCadaVenta.Checked Then
            sSQL = "Update parametros set CADAVENTA=1"
        ElseIf optCorteZ.Checked Then
            sSQL = "Update parametros set CADAVENTA=0"
        End If

        ObjConexion.EjecutaSQL(sSQL, SqlConn)
        SqlConn.Close()
        Me.Hide()
        modFormularios.ConfCxC.Show()
    End Sub

    Private Sub frmConfPOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ObjConexion As New clsConexiones.clsConexiones
        Dim SqlConn As New SqlClient.SqlConnection
        ObjConexion.Conexion(SqlConn)

        Dim SSQL As String = "Select CADAVENTA FROM PARAMETROS"
        Dim mPOS As New DataTable
        mPOS = ObjConexion.LeerSQL(SSQL, SqlConn)

        SqlConn.Close()

        ' Only the first row's value is read, and when it is false no option is changed here.
        If mPOS(0)(0) = True Then
            optCadaVenta.Checked = True
        End If

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
