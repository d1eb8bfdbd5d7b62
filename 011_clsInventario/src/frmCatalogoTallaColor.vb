''' <summary>
''' Shows either the colour catalogue or the size catalogue in a grid, depending on which radio
''' button is checked. The grid is reloaded when the form loads, when either radio button changes,
''' and after a new entry is added. New entries are added through a modal dialog that is told which
''' catalogue to use.
''' </summary>
Public Class frmCatalogoTallaColor

    Private Sub frmCatalogoTallaColor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Llenado()
    End Sub

    Private Sub Llenado()
        Dim Cnx As New SqlClient.SqlConnection
        Dim Fn As New clsConexiones.clsConexiones
        Dim Dt As New DataTable
        Dim Sql As String

        Fn.Conexion(Cnx)

        ' Only radColores selects colours; any other state loads sizes.
        If radColores.Checked Then
            Sql = "SELECT COLOR, DESCRIPCION FROM COLORES ORDER BY COLOR"
        Else
            Sql = "SELECT TALLA, DESCRIPCION FROM TALLAS ORDER BY TALLA"
        End If

        Dt = Fn.LeerSQL(Sql, Cnx)
        ' The connection can be closed before binding because LeerSQL has already returned the
        ' filled table.
        Cnx.Close()

        Me.Grid.DataSource = Dt
        Me.Grid.Refresh()

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub radTallas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radTallas.CheckedChanged
        Llenado()
    End Sub

    Private Sub radColores_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radColores.CheckedChanged
        Llenado()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "NUEVO"
                Dim Frm As New frmAltaTallaColor

                ' Talla True means the dialog adds a size; False means it adds a colour.
                If radTallas.Checked Then
                    Frm.Talla = True
                Else
                    Frm.Talla = False
                End If

                Frm.ShowDialog()

                ' Reload only when the dialog reports success, so a cancelled add leaves the grid
                ' as it was.
                If Frm.Ok Then Llenado()

                Frm.Dispose()
                Frm = Nothing
        End Select
    End Sub
End Class
