''' <summary>
''' Lets the user pick one presentation of the product whose code the caller puts in Codigo before
''' the form loads. On load it reads the matching presentations, each joined to its inventory
''' description, and shows them in the grid. A double-click, Enter or the accept button copies the
''' current row into Codigo, Descripcion and Contenido, sets Ok and closes. The cancel button sets
''' Ok to False.
''' </summary>
Public Class frmEligePresentacion

  ''' <summary>
  ''' Holds the input code on load; after a choice it holds the chosen row's CODIGOCOMP instead.
  ''' </summary>
  Public Codigo As String
  Public Ok As Boolean
  Public Contenido As Double
  Public Descripcion As String

  Private Sub frmEligePresentacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim clsD As New clsConexiones.clsConexiones
    Dim tbl As New DataTable
    Dim cnn As New SqlClient.SqlConnection
    Try
    clsD.Conexion(cnn)
    ' Doubling single quotes keeps the value inside the SQL literal, so O'X is sent as O''X.
    tbl = clsD.LeerSQL("SELECT     dbo.PRESENTACIONES.CODIGOCOMP AS CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PRESENTACIONES.CONTENIDO " & _
                       "  FROM   dbo.PRESENTACIONES INNER JOIN " & _
                       "  dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = dbo.INVENTARIO.CODIGO" & _
                       "  WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(Codigo, "'", "''") & "'", cnn)
    Finally
      cnn.Close()
      cnn.Dispose()
    End Try
    Grid.DataSource = tbl
    Grid.Refresh()
  End Sub

  Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
    ' Ok set to False tells the caller nothing was chosen.
    Ok = False
  End Sub

  Private Sub Regresa()
    Try
      ' Any error while reading the selection is caught, leaving Ok and the fields unchanged.
      If Grid.CurrentRow.Index < 0 Then
        Exit Sub
      End If
      Codigo = Grid.Item(Grid.Columns.Item("CODIGO").Index, Grid.CurrentRow.Index).Value
      Descripcion = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
      Contenido = Grid.Item(Grid.Columns.Item("CONTENIDO").Index, Grid.CurrentRow.Index).Value
      Ok = True
      Me.Close()
    Catch ex As Exception

    End Try
  End Sub

  Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

  End Sub

  Private Sub Grid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentDoubleClick
    Regresa()
  End Sub

  Private Sub Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
    If e.KeyCode = Keys.Enter Then
      ' Marking the key handled stops the grid's own Enter handling before the current row is
      ' read.
      e.Handled = True
      Regresa()
    End If
  End Sub

  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    Regresa()
  End Sub
End Class
