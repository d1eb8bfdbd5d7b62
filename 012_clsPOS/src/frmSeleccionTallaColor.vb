' Lists the sizes or colors stored for one product code, with their stock, and returns the one the
' user picks. Before showing the form, the caller sets Codigo and Descripcion, and sets Talla to
' choose sizes or colors. On load, one database query fills the grid, and the key column is then
' hidden. Pressing Enter or Aceptar copies the first column of the current row into StrTallaColor
' and closes the form.
Imports System.Data.SqlClient

Public Class frmSeleccionTallaColor
    Public Talla As Boolean
    Public Codigo As String
    Public Descripcion As String
    Public StrTallaColor As String

    Private Tabla As String

    Private Sub frmSeleccionTallaColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblCodigo.Text = Codigo
        lblDescripcion.Text = Descripcion

        If Talla = True Then
            radTallas.Checked = True
            ' These table names are replaced further down by the key column name, which is the
            ' value that later decides which grid column to hide.
            Tabla = "TALLAS"
        ElseIf Talla = False Then
            radColores.Checked = True
            Tabla = "COLORES"
        End If

        Dim cnn As New SqlConnection
        Dim Sql As String
        Dim Cn As New clsConexiones.clsConexiones
        Dim Dt As New DataTable

        Cn.Conexion(cnn)

        If radColores.Checked = True Then
            ' Single quotes in Codigo are doubled so that a code containing an apostrophe does not
            ' end the SQL string literal early.
            Sql = "SELECT     dbo.COLORES.COLOR, dbo.COLORES.DESCRIPCION, dbo.DETALLE_COLORES.EXISTENCIA " & _
                            "FROM         dbo.COLORES INNER JOIN " & _
                            "dbo.DETALLE_COLORES ON dbo.COLORES.COLOR = dbo.DETALLE_COLORES.COLOR " & _
                              " WHERE     (dbo.DETALLE_COLORES.CODIGO = '" & Replace(Codigo, "'", "''") & "')"
            Tabla = "COLOR"
        Else
            Sql = "SELECT     dbo.TALLAS.TALLA,  dbo.TALLAS.DESCRIPCION, dbo.DETALLE_TALLAS.EXISTENCIA " & _
                            "FROM         dbo.TALLAS INNER JOIN " & _
                            "dbo.DETALLE_TALLAS ON dbo.TALLAS.TALLA = dbo.DETALLE_TALLAS.TALLA " & _
                               " WHERE     (dbo.DETALLE_TALLAS.CODIGO = '" & Replace(Codigo, "'", "''") & "')"
            Tabla = "TALLA"
        End If

        ' Finally closes the connection even when the read throws.
        Try
            Dt = Cn.LeerSQL(Sql, cnn)
        Finally
            cnn.Close()
        End Try
        grid.DataSource = Dt
        grid.Refresh()
        ' Only the display is hidden; Regresa still reads this key from column 0.
        grid.Columns(Tabla).Visible = False
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' With no row selected, the form closes and Regresa exits at once, so StrTallaColor keeps
        ' whatever value it had before.
        If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index = -1 Then
            Me.Close()
        End If

        Call Regresa()
    End Sub

    Private Sub Regresa()
        If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 Then Exit Sub

        StrTallaColor = grid.Item(grid.Columns(0).Index, grid.CurrentRow.Index).Value
        Me.Close()
    End Sub

    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key as handled stops the grid from moving down a row on Enter, so the
            ' row read is the one the user was on.
            e.Handled = True
            Call Regresa()
        End If
    End Sub
End Class
