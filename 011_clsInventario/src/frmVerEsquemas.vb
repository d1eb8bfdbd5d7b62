Imports System.Data.SqlClient

''' <summary>
''' The profit-margin schemes (table ESQ_UTILIDADES). Nuevo opens frmDefinirEsquemas to define one;
''' Aceptar or a double click opens the chosen one to edit it. The list reloads when that form closes.
''' </summary>
Public Class frmVerEsquemas

    Private Sub frmVerEsquemas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cargar()
    End Sub

    Private Sub Cargar()
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        Grid.DataSource = Con.LeerSQL("SELECT ID, ESQUEMA, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8 FROM ESQ_UTILIDADES ORDER BY ESQUEMA", Cnn)
        Cnn.Close()
    End Sub

    Private Sub Abre(ByVal Editar As Boolean)
        Dim Forma As New frmDefinirEsquemas
        Forma.Editar = Editar
        If Editar Then
            If Grid.CurrentRow Is Nothing Then Exit Sub
            Forma.IDEsquema = CLng(Grid.CurrentRow.Cells("ID").Value)
        End If
        Forma.ShowDialog()
        Cargar()
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Abre(False)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Abre(True)
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Abre(True)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
