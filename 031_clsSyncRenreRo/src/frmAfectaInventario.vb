' Reads the inventory rows flagged SINCRONIZAREXIST=1 into dtNube when the form loads. It shows
' them in the grid with the company and branch from modSincronizar. Later it passes that same
' table to SyncExist, from either the accept button or Timer1.
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports clsConexiones

Public Class frmAfectaInventario
    ''' <summary>
    ''' Filled once in Load and read by Sincroniza. It is never queried again.
    ''' </summary>
    Dim dtNube As DataTable

    Private Sub frmAfectarInve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cConexion As New clsConexiones.clsConexiones
        Dim sCnn As New SqlConnection

        ' When no connection opens, Load returns before the grid and text boxes are set, so dtNube
        ' stays Nothing.
        If Not cConexion.Conexion(sCnn) Then
            Exit Sub
        End If

        dtNube = cConexion.LeerSQL("SELECT CODIGO, DESCRIPCION, EXISTENCIA FROM INVENTARIO WHERE SINCRONIZAREXIST=1", sCnn)

        sCnn.Close()

        Grid.DataSource = dtNube
        Grid.Refresh()

        txtEmpresa.Text = EMPRESA
        txtSucursal.Text = SUCURSAL
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Call Sincroniza()

        Me.Close()
    End Sub

    Private Sub Sincroniza()
        Dim cSinc As clsSyncRenreRo
        ' The sync runs on the UI thread, so the wait cursor is the only feedback while it runs.
        Me.Cursor = Cursors.WaitCursor

        'Aquí se hace la sincronización con la nube y se envía un DataTable
        cSinc = New clsSyncRenreRo
        cSinc.SyncExist(dtNube)

        cSinc = Nothing

        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub btnAceptar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Resize
    End Sub

    Private Sub frmAfectaInventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so this tick runs the sync only once.
        Timer1.Enabled = False
        Call Sincroniza()
        Me.Close()
    End Sub
End Class
