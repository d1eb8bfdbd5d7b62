' Load reads only the view's column names into an editable two-column grid; Aceptar turns each
' filled VALOR into a parameterized LIKE condition, runs the query and hands the table to the
' catalogue in modInventario.frmCatInventario, which must already be set.
Imports System.Data.SqlClient

''' <summary>
''' Filters the catalogue by any column of its view (strVista): one row per column, where the text typed
''' in VALOR must be contained in that column. Aceptar loads the matching rows into the open catalogue.
''' </summary>
Public Class frmSmartView
    Public strVista As String

    Private Sub frmSmartView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        ' WHERE 1 = 0 returns no rows but still carries the view's columns, which is all the grid
        ' needs.
        Dim Columnas As DataTable = Con.LeerSQL("SELECT * FROM " & strVista & " WHERE 1 = 0", Cnn)
        Cnn.Close()
        Dim Tabla As New DataTable
        Tabla.Columns.Add("COLUMNA")
        Tabla.Columns.Add("VALOR")
        For Each Columna As DataColumn In Columnas.Columns
            Tabla.Rows.Add(Columna.ColumnName, "")
        Next
        Grid.ReadOnly = False
        Grid.DataSource = Tabla
        Grid.Columns("COLUMNA").ReadOnly = True
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' EndEdit commits the cell still being edited, so the last value typed counts.
        Grid.EndEdit()
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand
        Dim Condicion As String = ""
        For Each Renglon As DataGridViewRow In Grid.Rows
            Dim Valor As String = Convert.ToString(Renglon.Cells("VALOR").Value)
            If Len(Valor) > 0 Then
                ' Names follow the parameters already added: DESCRIPCION 'tor' and LINEA 'A' give
                ' WHERE [DESCRIPCION] LIKE '%' + @p0 + '%' AND [LINEA] LIKE '%' + @p1 + '%'.
                Dim Parametro As String = "@p" & Cmd.Parameters.Count
                Condicion = Condicion & If(Len(Condicion) = 0, " WHERE ", " AND ") & "[" & Renglon.Cells("COLUMNA").Value.ToString() & "] LIKE '%' + " & Parametro & " + '%'"
                Cmd.Parameters.AddWithValue(Parametro, Valor)
            End If
        Next
        ' With every VALOR empty, Condicion stays empty and the whole view is read.
        Cmd.CommandText = "SELECT * FROM " & strVista & Condicion
        Cmd.Connection = Cnn
        Dim Tabla As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Tabla)
        Cnn.Close()
        modInventario.frmCatInventario.dt = Tabla
        modInventario.frmCatInventario.RefrescaGrid()
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
