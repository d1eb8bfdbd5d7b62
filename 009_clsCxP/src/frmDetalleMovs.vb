''' <summary>
''' Shows the payable movement rows from dbo.CXP for one reference and supplier in a grid, and opens
''' frmModificarCxP on the selected row. The caller must set Referencia and Proveedor before the
''' form loads, because Load runs Refrescar, which builds the query from them. The toolbar and a
''' double-click both copy the current row's ID and flags into form fields and hand them to the
''' dialog.
''' </summary>
Public Class frmDetalleMovs
    Public Referencia As String
    Public Proveedor As String

    Private Sub frmDetalleMovs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refrescar()
    End Sub
    Private Sub Refrescar()
        Dim conn As New clsConexiones.clsConexiones
        Dim cnSIAC As New SqlClient.SqlConnection
        ' If the connection fails, the message from Err is shown and the grid keeps whatever it
        ' held before.
        If Not conn.Conexion(cnSIAC) Then
            MsgBox(Err.Description)
            Exit Sub
        End If

        Dim dt As DataTable
        Dim Sql As String
        ' Single quotes in both values are doubled so they stay inside the SQL string literals.
        ' TCARGO and TABONO are aliased CAR and ABO, the names the column setup below relies on.
        Sql = "SELECT     TOP (100) PERCENT ID, STATUS, TCARGO AS CAR, TABONO AS ABO, CONCEPTO, FOLIO_CONCEPTO, FECHA, " & _
" FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, GENERADO, SINCRONIZADO, DESCARGADO " & _
" FROM dbo.CXP " & _
" WHERE REFERENCIA = '" & Replace(Referencia, "'", "''") & "'" & _
" AND CXP.PROVEEDOR='" & Replace(Proveedor, "'", "''") & "'" & _
" ORDER BY ID"
        dt = conn.LeerSQL(Sql, cnSIAC)
        cnSIAC.Close()
        grid.DataSource = dt
        
        ' Each name here must match a column alias in the query, or Columns returns Nothing and
        ' the property access throws.
        With grid
            .Columns("ID").Visible = False
            .Columns("STATUS").Width = 35
            .Columns("CAR").Width = 60
            .Columns("ABO").Width = 60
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
    ''' These fields hold the selected row's values and are overwritten on every toolbar click and
    ''' every call to Ver.
    ''' </summary>
    Dim ID As String
    Dim Generado, Sincronizado, Descargado As Boolean
    Dim Status As String
    Private Sub InicioBotones()
        ToolBar1.Buttons(2).Enabled = modCxP.Acceso.Acceso(1258, False, "")
    End Sub
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' The row is read before the button is dispatched. With no current row, CurrentRow is
            ' Nothing, the empty Catch swallows the error, and no button acts, including refresh.
            ID = grid.Item(grid.Columns("ID").Index, grid.CurrentRow.Index).Value
            Generado = grid.Item(grid.Columns("GENERADO").Index, grid.CurrentRow.Index).Value
            Sincronizado = grid.Item(grid.Columns("SINCRONIZADO").Index, grid.CurrentRow.Index).Value
            Status = grid.Item(grid.Columns("STATUS").Index, grid.CurrentRow.Index).Value
            Descargado = grid.Item(grid.Columns("DESCARGADO").Index, grid.CurrentRow.Index).Value

            ' A Tag of 1 opens the dialog for editing, 2 opens it in cancel mode, and 3 reloads
            ' the grid.
            Select Case e.Button.Tag
                Case 1 'MODIFICAR
                    Ver()
                Case 2 'CANCELAR
                    Ver(True)
                Case 3
                    Refrescar()

            End Select
            Exit Sub
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Ver rereads the current row itself, so a double-click works without going through the
    ''' toolbar handler.
    ''' </summary>
    Private Sub Ver(Optional ByVal Cancelar As Boolean = False)
        Try
            ID = grid.Item(grid.Columns("ID").Index, grid.CurrentRow.Index).Value
            Generado = grid.Item(grid.Columns("GENERADO").Index, grid.CurrentRow.Index).Value
            Sincronizado = grid.Item(grid.Columns("SINCRONIZADO").Index, grid.CurrentRow.Index).Value
            Status = grid.Item(grid.Columns("STATUS").Index, grid.CurrentRow.Index).Value
            Descargado = grid.Item(grid.Columns("DESCARGADO").Index, grid.CurrentRow.Index).Value

            Dim f As New frmModificarCxP
            f.Status = Status
            f.Generado = Generado
            f.Sincronizado = Sincronizado
            f.Descargado = Descargado
            ' CLng throws on a non-numeric ID, and the empty Catch ends the call silently.
            f.ID = CLng(ID)
            f.Cancelar = Cancelar
            ' The grid is not reloaded after the modal dialog closes, so changes appear only after
            ' the refresh button runs Refrescar.
            f.ShowDialog()
            f.Dispose()
            f = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub grid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Ver()
    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub
End Class
