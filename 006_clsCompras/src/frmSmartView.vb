' Load reads the columns of the view strVista and builds one label and one text box per column,
' with each box named after its column and kept in Cajas. Aceptar turns the filled boxes into a
' parameterised WHERE and fills a table from the view. It then stores that table in the
' frmLstCompras field that matches tipoDoctos and asks that form to refresh. strVista and
' tipoDoctos must be set before the form loads.
Imports System.Data.SqlClient

''' <summary>
''' The smart filter of the purchase documents list: one box per column of the view strVista;
''' Aceptar shows in the list of the family tipoDoctos the rows whose columns contain every text
''' typed.
''' </summary>
Public Class frmSmartView
    Public strVista As String
    Public tipoDoctos As frmListadoCompras.famCompras
    Private Cajas As New List(Of TextBox)

    Private Sub frmSmartView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not con.Conexion(cn) Then Exit Sub
        Dim da As New SqlDataAdapter("Select * From " & strVista, cn)
        Dim dt As New DataTable
        ' FillSchema reads only the column definitions and no rows, so the boxes are built without
        ' loading the view's data.
        da.FillSchema(dt, SchemaType.Source)
        cn.Close()

        Dim PosY As Integer = 10
        For Each Columna As DataColumn In dt.Columns
            Dim Etiqueta As New Label With {.Text = Columna.ColumnName, .Location = New Point(10, PosY + 3), .Width = 150}
            Dim Caja As New TextBox With {.Name = Columna.ColumnName, .Location = New Point(170, PosY), .Width = 250}
            panelCampos.Controls.Add(Etiqueta)
            panelCampos.Controls.Add(Caja)
            Cajas.Add(Caja)
            ' Rows are 26 pixels apart, and each label sits 3 pixels lower so it lines up with the
            ' text of its box.
            PosY += 26
        Next
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not con.Conexion(cn) Then Exit Sub
        Dim cmd As New SqlCommand
        Dim Condicion As String = ""
        Dim I As Integer
        ' Each filled box adds "[column] LIKE '%' + @Pn + '%'"; the typed text travels as a parameter.
        For I = 0 To Cajas.Count - 1
            If Len(Cajas(I).Text) > 0 Then
                ' Closing brackets in a column name are doubled so the name stays inside [ ].
                ' Filling boxes 0 and 2 gives WHERE [A] LIKE '%' + @P0 + '%' AND [C] LIKE '%' +
                ' @P2 + '%'.
                Condicion = Condicion & If(Len(Condicion) = 0, " WHERE ", " AND ") & "[" & Replace(Cajas(I).Name, "]", "]]") & "] LIKE '%' + @P" & I & " + '%'"
                cmd.Parameters.AddWithValue("@P" & I, Cajas(I).Text)
            End If
        Next
        ' With every box empty, Condicion stays empty and the whole view is returned.
        cmd.CommandText = "Select * From " & strVista & Condicion
        cmd.Connection = cn
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(dt)
        cn.Close()
        ' A tipoDoctos other than these three still refreshes the list but replaces none of its
        ' tables.
        If tipoDoctos = frmListadoCompras.famCompras.Compras Then
            frmLstCompras.dtComp = dt
        ElseIf tipoDoctos = frmListadoCompras.famCompras.OrdenesCompra Then
            frmLstCompras.dtOrd = dt
        ElseIf tipoDoctos = frmListadoCompras.famCompras.DevCompra Then
            frmLstCompras.dtDev = dt
        End If
        frmLstCompras.RefrescaGrid()
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
