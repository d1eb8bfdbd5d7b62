' Lets the user pick a product or service key from CLAVEPRODSERV. The grid is reloaded on load and
' on every change of the search text. Aceptar or a double-click copies the current row's key into
' Clave, sets Ok and closes the form. Cerrar closes it with Ok still False, so the caller reads Ok
' and Clave once the form is closed.
Imports System.Data.SqlClient

''' <summary>
''' Look-up of the SAT product or service keys (table CLAVEPRODSERV), filtered by what is typed. Ok tells whether one was
''' chosen and Clave holds it.
''' </summary>
Public Class frmAyudaIdentificacion
    ''' <summary>
    ''' Stays False unless a row was returned, so a cancelled look-up can be told apart.
    ''' </summary>
    Public Ok As Boolean
    Public Clave As String = ""

    Private Sub frmAyudaIdentificacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Buscar()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Buscar()
    End Sub

    Private Sub Buscar()
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        ' The trimmed text is matched anywhere in key or description. An empty box gives LIKE
        ' '%%', which lists every row.
        Dim Cmd As New SqlCommand("SELECT CLAVE, DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE LIKE '%' + @Texto + '%' OR DESCRIPCION LIKE '%' + @Texto + '%' ORDER BY CLAVE", Cnn)
        Cmd.Parameters.AddWithValue("@Texto", txtBuscar.Text.Trim())
        Dim Tabla As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Tabla)
        Cnn.Close()
        Grid.DataSource = Tabla
    End Sub

    Private Sub Regresa()
        ' When there is no current row, for example after a search with no results, nothing is
        ' returned and the form stays open.
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Clave = Grid.CurrentRow.Cells("CLAVE").Value.ToString()
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Regresa()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Regresa()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
