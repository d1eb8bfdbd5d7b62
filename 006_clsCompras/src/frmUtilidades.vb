' Load puts the INVENTARIO row of Codigo in the grid, with the columns renamed to COSTO and %UTIL1
' to %UTIL4, and btnAceptar writes all eight margin and price values back. Editing a margin
' recomputes the price beside it, while editing a price leaves its margin unchanged. Codigo and
' Editar must be set before Load. With Editar False the save button is hidden and every cell edit
' is cancelled.
Imports System.Data.SqlClient

''' <summary>
''' Margins and prices 1-4 of one product over its last cost. With Editar the margins and prices
''' can be changed and saved to INVENTARIO.
''' </summary>
Public Class frmUtilidades
    Public Codigo As String
    Public Editar As Boolean

    Private Sub frmUtilidades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not Con.Conexion(cn) Then Exit Sub
        Dim cmd As New SqlCommand("SELECT CODIGO, DESCRIPCION, ULT_COSTO AS COSTO, UTIL1 AS [%UTIL1], PRECIO1, UTIL2 AS [%UTIL2], PRECIO2, UTIL3 AS [%UTIL3], PRECIO3, UTIL4 AS [%UTIL4], PRECIO4 FROM INVENTARIO WHERE CODIGO = @CODIGO", cn)
        cmd.Parameters.AddWithValue("@CODIGO", Codigo)
        Dim dt As New DataTable
        dt.Load(cmd.ExecuteReader())
        cn.Close()
        grid.DataSource = dt
        btnAceptar.Visible = Editar
        lblCodigo.Text = Codigo
    End Sub

    ''' <summary>
    ''' Only margins and prices are editable, and only with Editar.
    ''' </summary>
    Private Sub grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
        Dim Nombre As String = grid.Columns(e.ColumnIndex).Name
        ' The edit is cancelled unless Editar is True and the column name begins with PRECIO or
        ' %UTIL, so CODIGO, DESCRIPCION and COSTO can never be edited.
        If Not Editar Or Not (Nombre.StartsWith("PRECIO") Or Nombre.StartsWith("%UTIL")) Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' A new margin sets its price: cost 80 with 33% gives 106.4 (rounded to one decimal).
    ''' </summary>
    Private Sub grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellEndEdit
        Dim Nombre As String = grid.Columns(e.ColumnIndex).Name
        If Nombre.StartsWith("%UTIL") Then
            Dim Costo As Double = Val(grid.Item("COSTO", e.RowIndex).Value)
            ' Substring(5) drops the five characters of %UTIL, so %UTIL3 updates PRECIO3. An empty
            ' or non-numeric margin counts as 0 and sets the price equal to the cost.
            grid.Item("PRECIO" & Nombre.Substring(5), e.RowIndex).Value = Math.Round(Costo * (1 + Val(grid.Item(e.ColumnIndex, e.RowIndex).Value) / 100), 1)
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' EndEdit commits a cell that is still being typed, so its value, and the price its
        ' CellEndEdit computes, are included in the save.
        grid.EndEdit()
        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not Con.Conexion(cn) Then Exit Sub
        Dim cmd As New SqlCommand("UPDATE INVENTARIO SET UTIL1 = @U1, PRECIO1 = @P1, UTIL2 = @U2, PRECIO2 = @P2, UTIL3 = @U3, PRECIO3 = @P3, UTIL4 = @U4, PRECIO4 = @P4 WHERE CODIGO = @CODIGO", cn)
        For n As Integer = 1 To 4
            ' Only row 0 is read, which is the row loaded for Codigo. Empty or non-numeric cells
            ' are written as 0.
            cmd.Parameters.AddWithValue("@U" & n, Val(grid.Item("%UTIL" & n, 0).Value))
            cmd.Parameters.AddWithValue("@P" & n, Val(grid.Item("PRECIO" & n, 0).Value))
        Next
        cmd.Parameters.AddWithValue("@CODIGO", Codigo)
        cmd.ExecuteNonQuery()
        cn.Close()
        Mensaje.Mensaje("Precios actualizados.", "", True, False, True)
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
