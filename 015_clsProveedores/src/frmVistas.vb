''' <summary>
''' The supplier views (database views whose name holds PROV): Enter or double click shows the chosen
''' one in the open catalogue; Establecer also keeps it as the default in Vistas.ini [DATOS] Seccion.
''' </summary>
Public Class frmVistas
    Public VistaDefault As String
    Public Seccion As String

    Private Sub frmVistas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarVistas()
    End Sub

    Private Sub CargarVistas()
        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If Not con.Conexion(cn) Then Exit Sub
        Dim dt As DataTable = con.LeerSQL("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE='VIEW'", cn)
        cn.Close()

        lstVistas.Items.Clear()
        For Each dr As DataRow In dt.Rows
            If InStr(dr("TABLE_NAME"), "PROV") Then
                ' The default view is marked with an asterisk.
                lstVistas.Items.Add(dr("TABLE_NAME") & If(dr("TABLE_NAME") = VistaDefault, " *", ""))
            End If
        Next
    End Sub

    Private Function Vista() As String
        Return Replace(lstVistas.SelectedItem, " *", "")
    End Function

    Private Sub Seleccionar()
        If lstVistas.SelectedIndex < 0 Then Exit Sub
        frmCatProveedores.LlenadoFiltroX(Vista)
    End Sub

    Private Sub lstVistas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVistas.DoubleClick
        Seleccionar()
    End Sub

    Private Sub lstVistas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstVistas.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub btnEstablecer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEstablecer.Click
        If lstVistas.SelectedIndex < 0 Then Exit Sub
        VistaDefault = Vista()
        EscribirDatosIni(AppPath() & "\Vistas.ini", "DATOS", Seccion, VistaDefault)
        Seleccionar()
        CargarVistas()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
