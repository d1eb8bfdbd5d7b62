''' <summary>
''' Dialog that adds one row to either the TALLAS or COLORES table. The caller sets Talla before
''' showing it. Load picks the table from that flag. Aceptar checks both text boxes, inserts the key
''' and description, and sets Ok so the caller can tell a row was saved.
''' </summary>
Public Class frmAltaTallaColor
    Public Talla As Boolean
    Public Ok As Boolean = False
    Private Tabla As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmAltaTallaColor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and sent on as Tab, so it moves focus to the next field.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Talla must be set before the form loads; left False, the dialog writes to COLORES.
    ''' </summary>
    Private Sub frmDefinirTallaColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Talla = True Then
            radTallas.Checked = True
            Tabla = "TALLAS"
        Else
            radColores.Checked = True
            Tabla = "COLORES"
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If txtTallaColor.Texto = "" Then
            Mensaje.Mensaje("No has especificado la clave Talla/Color", "", True, False, True)
            txtTallaColor.Enfoca()
            Exit Sub
        End If

        If txtDescripcion.Texto = "" Then
            Mensaje.Mensaje("No has especificado la descripción de Talla/Color", "", True, False, True)
            txtDescripcion.Enfoca()
            Exit Sub
        End If

        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New Data.SqlClient.SqlConnection

        Try

            Con.Conexion(cnn)
            With Con
                ' Quotes are doubled, so D'OR becomes 'D''OR' inside the SQL literal.
                .EjecutaSQL("INSERT INTO " & Tabla & " VALUES ('" & Replace(txtTallaColor.Texto, "'", "''") & "','" & Replace(txtDescripcion.Texto, "'", "''") & "')", cnn)
                ' Reached only if EjecutaSQL did not throw.
                Ok = True
            End With

        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try

        cnn.Close()
        ' After a successful insert the button is disabled, so the same row cannot be sent twice;
        ' after a failure it stays enabled for a retry.
        btnAceptar.Enabled = Not Ok
    End Sub

End Class
