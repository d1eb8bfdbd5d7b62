''' <summary>
''' Shows the eight stored prices (Precio1 to Precio8) of the Inventario item whose code the caller
''' puts in Codigo, one per row of a single-column grid. Enter or double-click copies the selected
''' row's value into Precio, sets Ok and closes, so the caller reads Ok and Precio after the form
''' closes.
''' </summary>
Public Class frmOtrosPrecios
    Public Ok As Boolean
    Public Codigo As String
    Public Descripcion As String
    Public Precio As Double

    Private Sub frmOtrosPrecios_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblDescripcion.Text = Descripcion

        Dim tbl As New DataTable
        Dim fila As DataRow
        Dim cnn As New SqlClient.SqlConnection
        Dim consql As New clsConexiones.clsConexiones
        consql.Conexion(cnn)
        ' Doubling single quotes keeps a code such as O'B inside the SQL literal as O''B.
        tbl = consql.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5, Precio6, Precio7, Precio8 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", cnn)
        cnn.Close()
        ' With no matching item the grid stays empty and Ok stays False.
        If tbl.Rows.Count = 0 Then Exit Sub
        fila = tbl.Rows.Item(0)

        With gridPrecios
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("Precio", "Precio")
            ' Rows follow column order, so row 0 holds Precio1 and row 7 holds Precio8.
            .Rows.Add(fila(0))
            .Rows.Add(fila(1))
            .Rows.Add(fila(2))
            .Rows.Add(fila(3))
            .Rows.Add(fila(4))
            .Rows.Add(fila(5))
            .Rows.Add(fila(6))
            .Rows.Add(fila(7))
            .Refresh()
            .Focus()
        End With

    End Sub

    Private Sub gridPrecios_KeyDown(sender As Object, e As KeyEventArgs) Handles gridPrecios.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            RegresaPrecio()
        End If
    End Sub

    Private Sub gridPrecios_DoubleClick(sender As Object, e As EventArgs) Handles gridPrecios.DoubleClick
        RegresaPrecio()
    End Sub

    Private Sub RegresaPrecio()
        ' Grid column lookup by name ignores case, so "PRECIO" finds the "Precio" column; closing
        ' here keeps Ok False and Precio unchanged.
        If gridPrecios.CurrentRow Is Nothing OrElse gridPrecios.Columns("PRECIO") Is Nothing Then Me.Close() : Exit Sub
        Precio = gridPrecios(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
