Imports clsCompras.modCompras

''' <summary>
''' Splits the purchased Cantidad across size and colour pairs; the caller reads the module array
''' ArregloTC after the dialog closes.
''' </summary>
Public Class frmTallayColor
    Public Codigo, Descripcion As String
    Public Cantidad As Double
    Public Ok As Boolean

    Private Sub frmTallayColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblCodigo.Text = Codigo
        lblDescripcion.Text = Descripcion
        lblCantidad.Text = Cantidad

        Dim Conn As New SqlClient.SqlConnection
        Dim Cls As New clsConexiones.clsConexiones
        If Not Cls.Conexion(Conn) Then Exit Sub
        ' Every size with every colour, one row each.
        grid.DataSource = Cls.LeerSQL("SELECT TALLAS.TALLA, COLORES.COLOR FROM TALLAS CROSS JOIN COLORES ORDER BY TALLAS.TALLA, COLORES.COLOR", Conn)
        Conn.Close()
        grid.Columns.Add("CANT", "CANT")
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Sum As Double = 0
        Dim Captura As New List(Of sTallaYColor)
        For i As Integer = 0 To grid.Rows.Count - 1
            If Val(grid.Item(grid.Columns("CANT").Index, i).Value) > 0 Then
                Dim Renglon As sTallaYColor
                Renglon.Talla = grid.Item(grid.Columns("TALLA").Index, i).Value
                Renglon.Color = grid.Item(grid.Columns("COLOR").Index, i).Value
                Renglon.Cantidad = Val(grid.Item(grid.Columns("CANT").Index, i).Value)
                Sum += Renglon.Cantidad
                Captura.Add(Renglon)
            End If
        Next
        ' The split must add up to the purchased quantity exactly.
        If Sum <> Cantidad Then
            Mensaje.Mensaje("La cantidad del detalle de talla y color no coincide con la cantidad de la compra.", "", True, False, True)
            Exit Sub
        End If
        ArregloTC = Captura.ToArray()
        Ok = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only CANT is editable.
    ''' </summary>
    Private Sub grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
        If grid.Columns.Item(e.ColumnIndex).Name <> "CANT" Then e.Cancel = True
    End Sub
End Class
