''' <summary>
''' Loads an update script (new menu rows, columns or tables) into the company database: the
''' instructions of the file, separated by lines that hold only GO, are run in order; it stops at
''' the first one that fails and says which.
''' </summary>
Public Class frmCargarActualizaciones

    Private Sub btnArchivo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArchivo.Click
        Dim Archivo As New OpenFileDialog
        Archivo.Filter = "Actualizaciones (*.sql)|*.sql"
        If Archivo.ShowDialog = Windows.Forms.DialogResult.OK Then txtArchivo.Text = Archivo.FileName
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Not IO.File.Exists(txtArchivo.Text) Then
            MsgBox("Selecciona el archivo de actualización.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Not Conexion.Conexion(Cnn) Then Exit Sub
        Dim Bloques() As String = System.Text.RegularExpressions.Regex.Split(IO.File.ReadAllText(txtArchivo.Text), "^\s*GO\s*$", System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim Hechas As Integer = 0
        For Each Bloque As String In Bloques
            If Trim(Bloque) = "" Then Continue For
            Try
                Dim Cmd As New SqlClient.SqlCommand(Bloque, Cnn)
                Cmd.ExecuteNonQuery()
                Hechas += 1
            Catch ex As Exception
                Cnn.Close()
                MsgBox("Se aplicaron " & Hechas & " instrucciones; falló:" & vbCrLf & Trim(Bloque) & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try
        Next
        Cnn.Close()
        MsgBox("Actualización cargada: " & Hechas & " instrucciones.", MsgBoxStyle.Information)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
