' Shows orders with status 'A' in a grid and returns the user's pick through public fields. Each
' price button copies the current row's ID and a price level of 1, 2 or 3 into ID and Precio, sets
' Ok and closes the form. btnClose closes with Ok False, so the caller checks Ok before reading ID
' and Precio.
Imports System.Data.DataTable
Public Class frmListadoApp
    Public ID As Long
    Public Ok As Boolean = False
    Public Precio As Integer
    Private Sub frmListadoApp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim oConx As New clsConexiones.clsConexiones
        Me.Cursor = Cursors.WaitCursor
        With Grid
            .DefaultCellStyle.Font = New Drawing.Font("Arial", 15)
            .RowTemplate.Height = 40
        End With
        Dim Conx As New SqlClient.SqlConnection
        oConx.Conexion(Conx)
        Dim dt As New DataTable
        dt = oConx.LeerSQL("SELECT ID, REFERENCIA, USUARIO  FROM PEDIDOS WHERE STATUS='A' ORDER BY ID", Conx)
        ' Closed right after the read; the grid then binds to the already filled DataTable.
        Conx.Close()
        Grid.DataSource = dt
        Grid.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnPrecio1_Click(sender As Object, e As EventArgs) Handles btnPrecio1.Click
        Try
            ' With no current row this throws, and the empty Catch leaves the form open with its
            ' fields unchanged.
            ID = Grid.Item("ID", Grid.CurrentRow.Index).Value
            Precio = 1
            Ok = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnPrecio2_Click(sender As Object, e As EventArgs) Handles btnPrecio2.Click
        Try
            ID = Grid.Item("ID", Grid.CurrentRow.Index).Value
            Precio = 2
            Ok = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnPrecio3_Click(sender As Object, e As EventArgs) Handles btnPrecio3.Click
        Try
            ID = Grid.Item("ID", Grid.CurrentRow.Index).Value
            Precio = 3
            Ok = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Ok = False
        Me.Close()
    End Sub
End Class
