''' <summary>
''' Shows the rows of VISTA_VENDEDORES in a grid and lets the user add, edit and delete them from a
''' toolbar. Load calls Refrescar, which opens a connection through clsConexiones, fills a
''' DataTable, binds it to Grid and then applies column widths saved in CAT_VENDEDORES.ini in the
''' application folder. Each width change is written back to that file under the column's name, so
''' the layout carries over between sessions. Adding and editing open frmUsuarios modally, keyed by
''' the CLAVE value of the current row, and deleting runs a DELETE on vendedores before reloading
''' the grid.
''' </summary>
Public Class frmCatalogoUsuarios

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The button's Tag picks the action: 0 adds, 1 edits the selected row and 2 deletes it.
        ' Tag 3 and any other value do nothing.
        Select Case e.Button.Tag
            Case 0
                Dim f As New frmUsuarios
                f.ShowDialog()
                f = Nothing
                ' The grid is reloaded after the modal dialog closes, so a record saved there
                ' appears in it.
                Call Refrescar()
            Case 1
                Call Ver()
                Call Refrescar()
            Case 2
                Call Eliminar()
            Case 3

        End Select
    End Sub

    Private Sub Eliminar()
        Try
            ' Any exception here, such as having no current row, lands in the empty Catch, so the
            ' action does nothing.
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Dim Clave As String

            Clave = Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value

            ' DefaultButton2 makes No the default button, so pressing Enter cancels.
            If MsgBox("¿Deseas eliminar el vendedor con la clave " & Clave & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub

            Dim Cnn As clsConexiones.clsConexiones
            Dim Conn As SqlClient.SqlConnection

            Cnn = New clsConexiones.clsConexiones
            Conn = New SqlClient.SqlConnection

            If Not Cnn.Conexion(Conn) Then Exit Sub

            ' Single quotes in the key are doubled so the value stays inside the SQL literal; for
            ' example, O'Neil becomes O''Neil.
            Cnn.EjecutaSQL("Delete from vendedores where Clave='" & Replace(Clave, "'", "''") & "'", Conn)
            Conn.Close()
            ' Refrescar opens its own connection, so this one is closed before the reload.
            Call Refrescar()
            Mensaje.Mensaje("Vendedor eliminado con éxito.", "", True, False, True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Ver()
        Try
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Dim Clave As String

            Clave = Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value

            Dim f As New frmUsuarios
            ' Editar and Clave are set before ShowDialog, which tells frmUsuarios which record to
            ' load.
            f.Editar = True
            f.Clave = Clave
            f.ShowDialog()
            f = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Refrescar()

        Cursor = Cursors.WaitCursor

        Dim I, J As Integer
        Dim Columna As String
        Dim Ancho As Integer
        Dim Dt As New DataTable
        Dim Conn As New SqlClient.SqlConnection
        Dim Cm As SqlClient.SqlCommand
        Dim Da As SqlClient.SqlDataAdapter
        Dim Sql As String
        Dim Cnn As clsConexiones.clsConexiones

        Cnn = New clsConexiones.clsConexiones

        If Not Cnn.Conexion(Conn) Then
            Exit Sub
        Else
            Cnn = Nothing
        End If

        Sql = "Select * from VISTA_VENDEDORES"
        Cm = New SqlClient.SqlCommand(Sql, Conn)
        Da = New SqlClient.SqlDataAdapter(Cm)
        Da.Fill(Dt)
        Grid.DataSource = Dt
        Grid.Refresh()
        Conn.Close()

        Cursor = Cursors.Default

        'Ancho de columnas
        For I = 0 To Grid.Columns.Count - 1
            Columna = Grid.Columns(I).Name
            ' Widths are looked up by column name in section DATOS. The default "-1" means no
            ' width was saved, so a column that was never resized keeps its automatic width.
            Ancho = Val(ObtenerDatosIni(AppPath() + "\CAT_VENDEDORES.ini", "DATOS", Columna, "-1"))
            If Ancho <> -1 Then
                Grid.Columns(I).Width = Ancho
            End If
        Next

    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' This also fires while Refrescar applies the stored widths, which rewrites the same
        ' values.
        EscribirDatosIni(AppPath() + "\CAT_VENDEDORES.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub frmCatalogoVendedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Refrescar()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' Unlike the toolbar's edit action, this does not reload the grid afterwards.
        Call Ver()
    End Sub
End Class
