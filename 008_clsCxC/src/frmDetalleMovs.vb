''' <summary>
''' Movements of one receivable reference (its head and the movements hung from it), the
''' receivables counterpart of 009's frmDetalleMovs. Modificar and Cancelar open frmModificarCxC on
''' the chosen movement; the list is read again when it closes.
''' </summary>
Public Class frmDetalleMovs
    ''' <summary>
    ''' The reference whose movements are listed; the caller sets it before showing the form.
    ''' </summary>
    Public Referencia As String

    Private Sub frmDetalleMovs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Movimientos de la referencia " & Referencia
        Refrescar()
    End Sub

    Private Sub Refrescar()
        Dim conn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If Not conn.Conexion(cn) Then Exit Sub
        Dim Da As New SqlClient.SqlDataAdapter("SELECT ID, STATUS, TCARGO AS CAR, TABONO AS ABO, CONCEPTO, FOLIO_CONCEPTO, FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, SINCRONIZADO, OBSERVACIONES " & _
            " FROM CXC WHERE REFERENCIA=@Referencia ORDER BY ID", cn)
        ' Concatenating with "" turns a Nothing Referencia into an empty string, so the parameter
        ' always gets a value.
        Da.SelectCommand.Parameters.AddWithValue("@Referencia", "" & Referencia)
        Dim dt As New DataTable
        Da.Fill(dt)
        cn.Close()
        grid.DataSource = dt
        ' The column names below are the aliases used in the query, so renaming a column there
        ' means renaming it here too.
        With grid
            ' ID stays in the grid, only hidden, because Ver reads it to open the movement.
            .Columns("ID").Visible = False
            .Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            .Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
        End With
    End Sub

    ''' <summary>
    ''' Ver passes the current row's ID, STATUS and SINCRONIZADO to frmModificarCxC, and with
    ''' Cancelar True that form opens in cancel mode. ShowDialog blocks until the form closes. The
    ''' list is then read again so that any change or cancellation shows up.
    ''' </summary>
    Private Sub Ver(Optional ByVal Cancelar As Boolean = False)
        If grid.CurrentRow Is Nothing Then Exit Sub
        Dim f As New frmModificarCxC
        f.ID = grid(grid.Columns("ID").Index, grid.CurrentRow.Index).Value
        f.Status = grid(grid.Columns("STATUS").Index, grid.CurrentRow.Index).Value.ToString
        f.Sincronizado = grid(grid.Columns("SINCRONIZADO").Index, grid.CurrentRow.Index).Value
        f.Cancelar = Cancelar
        f.ShowDialog()
        f.Dispose()
        f = Nothing
        ' The list is reread even when the dialog was closed without saving, and the selection
        ' returns to the grid's default.
        Refrescar()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Ver()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ver(True)
    End Sub

    ''' <summary>
    ''' A double click always opens the movement for editing; cancelling is only reached through
    ''' btnCancelar.
    ''' </summary>
    Private Sub grid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Ver()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
