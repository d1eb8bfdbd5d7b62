''' <summary>
''' Shows the receivables concepts in a grid and lets the toolbar add, edit, delete or reload them.
''' Add and edit open frmConceptosCxC, and delete asks for confirmation first. Each database action
''' opens its own connection through clsConexiones, runs one statement and closes it. Loading the
''' form only sets row colors, so the grid fills only when Refresca runs.
''' </summary>
Public Class frmVerConceptosCxC

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Tags 0 to 3 pick new, edit, delete and reload; any other tag does nothing.
        Select Case e.Button.Tag
            Case Is = 0
                Dim fNew As New frmConceptosCxC
                fNew.Editar = False
                fNew.ShowDialog()
            Case Is = 1
                Dim Concepto As String
                ' Edit and delete take the key from the current row, so a row must be selected.
                Concepto = Grid.Item(Grid.Columns("CONCEPTO").Index, Grid.CurrentRow.Index).Value
                Dim fNew As New frmConceptosCxC
                fNew.Editar = True
                fNew.Concepto = Concepto
                fNew.ShowDialog()
            Case Is = 2
                Eliminar()
            Case Is = 3
                Refresca()
        End Select
    End Sub

    Private Sub Eliminar()
        Dim Concepto As String = Grid.Item(Grid.Columns("CONCEPTO").Index, Grid.CurrentRow.Index).Value
        Dim Descripcion As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
        ' Answering No stops before any connection is opened.
        If MsgBox("¿Deseas eliminar el concepto [" & Concepto & "] " & Descripcion, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim conn As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If conn.Conexion(Cn) = False Then Exit Sub

        ' Doubling quotes turns a concept like O'X into O''X inside the SQL literal.
        conn.EjecutaSQL("DELETE FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "'", Cn)
        Cn.Close()
        Refresca()
    End Sub

    Private Sub frmVerConceptosCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        ' This second assignment replaces the first, so alternating rows end up salmon.
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSalmon
    End Sub

    Private Sub Refresca()
        Dim dt As New DataTable
        Dim conn As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        ' If the connection fails, the grid keeps its previous data.
        If conn.Conexion(Cn) = False Then Exit Sub

        dt = conn.LeerSQL("Select CONCEPTO, DESCRIPCION, CARGO, ABONO from Conceptos_CxC", Cn)
        Cn.Close()
        ' Rebinding supplies the CONCEPTO and DESCRIPCION columns that edit and delete read by
        ' name.
        Grid.DataSource = dt
        Grid.Refresh()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
