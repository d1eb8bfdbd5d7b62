' Dialog that splits a purchase line's quantity across sizes or colors. The caller fills Codigo,
' Descripcion, Cantidad and Talla before showing the form. Load fills the grid from the Tallas or
' Colores table and adds an editable CANT column. Accepting copies each row with a positive CANT
' into Arreglo and sets Ok, which the caller reads after the form closes.
Imports clsCompras.modCompras

Public Class frmTallaColor
    Public Codigo, Descripcion As String
    Public Cantidad As Double
    Public Talla As Boolean
    ''' <summary>
    ''' Key column name ("TALLA" or "COLOR") chosen in Load; btnAceptar_Click reads it back per row.
    ''' </summary>
    Dim Tabla As String
    Public Ok As Boolean

    Private Sub frmTallaColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conn As New SqlClient.SqlConnection
        Dim Cls As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        Dim Sql As String

        lblCodigo.Text = Codigo
        lblDescripcion.Text = Descripcion
        lblCantidad.Text = Cantidad

        If Talla Then
            radTallas.Checked = True
        ElseIf Talla = False Then
            radColores.Checked = True
        End If

        Conn = New SqlClient.SqlConnection
        Cls = New clsConexiones.clsConexiones
        dt = New DataTable
        Cls.Conexion(Conn)

        If radColores.Checked Then
            Sql = "Select COLOR, DESCRIPCION from Colores order by color"
            Tabla = "COLOR"
        Else
            Sql = "Select TALLA, DESCRIPCION from Tallas order by Talla"
            Tabla = "TALLA"
        End If

        dt = Cls.LeerSQL(Sql, Conn)
        Conn.Close()

        grid.DataSource = dt
        grid.Refresh()
        grid.Columns.Add("CANT", "CANT")
        ' The key column stays in the grid for btnAceptar_Click to read, but the user sees only
        ' the description.
        grid.Columns(Tabla).Visible = False

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Nothing assigns 0 to numeric locals, so cont and Sum start at zero.
        Dim cont As Integer = Nothing
        Dim Sum As Double = Nothing
        For i As Integer = 0 To grid.Rows.Count - 1
            ' Val returns 0 for empty or non-numeric cells, so such rows are skipped.
            If Val(grid.Item(grid.Columns("CANT").Index, i).Value) > 0 Then
                cont = cont + 1
                Sum = Sum + Val(grid.Item(grid.Columns("CANT").Index, i).Value)
            End If
        Next

        ' Example: Cantidad 10 with rows 4 and 6 gives Sum 10 and cont 2; any other total keeps
        ' the form open.
        If Sum <> Cantidad Then
            Mensaje.Mensaje("La cantidad del detalle de talla/color no coincide con la cantidad de la compra.", "", True, False, True)
            Exit Sub
        End If

        ' Arreglo gets exactly cont slots, one per counted row, filled in grid order.
        ReDim Preserve Arreglo(cont - 1)
        cont = Nothing
        For i As Integer = 0 To grid.Rows.Count - 1
            If Val(grid.Item(grid.Columns("CANT").Index, i).Value) > 0 Then
                Arreglo(cont).Cantidad = Val(grid.Item(grid.Columns("CANT").Index, i).Value)
                Arreglo(cont).TallaColor = grid.Item(grid.Columns(Tabla).Index, i).Value
                cont = cont + 1
            End If
        Next

        Ok = True

        Me.Close()
    End Sub

    Private Sub grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
        ' Only CANT can be edited; edits to every other column are cancelled.
        Select Case grid.Columns.Item(e.ColumnIndex).Name
            Case "CANT"

            Case Else
                e.Cancel = True
        End Select
    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Ok = False
        Me.Close()
    End Sub
End Class
