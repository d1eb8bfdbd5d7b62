Imports System.Data.SqlClient

''' <summary>
''' The product lines (table LINEAS). Nuevo opens frmLinea to add one; Aceptar or a double click opens
''' the chosen one in frmLinea to edit it. The list reloads after each.
''' </summary>
Public Class frmLineas

    Private Sub frmLineas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cargar()
    End Sub

    Private Sub Cargar()
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        Grid.DataSource = Con.LeerSQL("SELECT LINEA, ORDEN FROM LINEAS ORDER BY ORDEN, LINEA", Cnn)
        Cnn.Close()
    End Sub

    Private Sub Abre(ByVal Ver As Boolean)
        Dim Forma As New frmLinea
        Forma.Ver = Ver
        If Ver Then
            If Grid.CurrentRow Is Nothing Then Exit Sub
            Forma.Linea = Grid.CurrentRow.Cells("LINEA").Value.ToString()
        End If
        Forma.ShowDialog()
        If Forma.Ok Then Cargar()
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
