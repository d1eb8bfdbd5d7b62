' Lists the pending orders in the upper grid when the form loads. Whenever the selected row
' changes, it refills the lower grid with that order's lines. Both reads go through Leer, which
' opens its own connection for each query and binds a single named parameter. The only value
' handed back to the caller is Ok.
Imports System.Data.SqlClient

''' <summary>
''' The orders still pending (PEDIDOS STATUS 'X', as the order screens save them), newest first, and the lines
''' (DETALLE_PEDIDOS) of the chosen one. Aceptar sets Ok.
''' </summary>
Public Class frmCargarPedidos2

    Public Ok As Boolean

    ''' <summary>
    ''' When Conexion fails it returns an empty table with no columns, so the bound grid is emptied
    ''' and no error is raised.
    ''' </summary>
    Private Function Leer(ByVal Sql As String, ByVal Nombre As String, ByVal Valor As Object) As DataTable
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Dt As New DataTable
        If Not Conexiones.Conexion(Cnn) Then Return Dt
        Dim Da As New SqlDataAdapter(Sql, Cnn)
        Da.SelectCommand.Parameters.AddWithValue(Nombre, Valor)
        Da.Fill(Dt)
        Cnn.Close()
        Return Dt
    End Function

    Private Sub frmCargarPedidos2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Grid.DataSource = Leer("SELECT ID, FOLIO, FECHA, USUARIO, REFERENCIA, OBSERVACIONES, TOTAL FROM PEDIDOS WHERE STATUS=@Status ORDER BY ID DESC", "@Status", "X")
    End Sub

    Private Sub Grid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.SelectionChanged
        ' SelectionChanged also fires while the grid is bound or emptied, when there is no current
        ' row; without this check the Cells lookup would throw.
        If Grid.CurrentRow Is Nothing Then Exit Sub
        ' The LEFT JOIN keeps lines whose CODIGO has no INVENTARIO row; their DESCRIPCION comes
        ' back as null.
        GridDetalle.DataSource = Leer("SELECT D.CODIGO, I.DESCRIPCION, D.CANTIDAD, D.UMED FROM DETALLE_PEDIDOS D LEFT JOIN INVENTARIO I ON I.CODIGO=D.CODIGO " &
                                      "WHERE D.IDPEDIDO=@ID ORDER BY D.ID", "@ID", Grid.CurrentRow.Cells("ID").Value)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
