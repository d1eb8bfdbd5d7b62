' Builds a profit-margin report over the INVENTARIO table. The user picks a brand, a supplier,
' product lines, a cost column and a price column, and btnRefresh_Click turns these into a SELECT,
' loads the result into the grid, computes each row's percentage margin and colours the row by
' threshold bands. The WHERE text builds up in the Condicion field through MeteCondicion and is
' then extended by MeteLineas, so Condicion must be reset and filled before MeteLineas runs.
' Thresholds come from Margen.ini on load, stay paired through the lost-focus handlers, and are
' saved after each refresh. The filled grid feeds the Excel export, the printed listing and the
' drill-down to frmInventario.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports clsConexiones
Imports clsConexiones.clsConexiones
Imports Excel = Microsoft.Office.Interop.Excel
Public Class frmUtilidades
    ''' <summary>
    ''' Holds the WHERE clause built so far for the current refresh. It is empty until the first
    ''' MeteCondicion call, and MeteLineas reads it to choose between WHERE and AND.
    ''' </summary>
    Private Condicion As String
    Dim Dubujado As Boolean = False

    ''' <summary>
    ''' Returns an IN filter for the selected lines, or an empty string when nothing is selected, so
    ''' the query then covers every line.
    ''' </summary>
    Private Function MeteLineas() As String
        MeteLineas = ""
        If lstLineas.SelectedIndex = -1 Then 'si esta vacio
            Exit Function
        End If
        Dim arreglo As String
        arreglo = ""
        For Ciclo As Integer = 0 To lstLineas.Items.Count - 1
            If lstLineas.GetSelected(Ciclo) = True Then
                ' Each name is quoted with embedded quotes doubled. For example, selected items A
                ' and B'C give 'A','B''C', with a trailing comma.
                arreglo = arreglo & "'" & Replace(lstLineas.Items(Ciclo).ToString, "'", "''") & "',"
            End If
        Next
        ' Drops the trailing comma. The SelectedIndex check above ensures at least one item was
        ' appended, so the string is never empty here.
        arreglo = Mid(arreglo, 1, Len(arreglo) - 1)
        If Len(Condicion) = 0 Then
            MeteLineas = " WHERE INVENTARIO.LINEA IN(" & arreglo & ")"
        Else
            MeteLineas = " AND INVENTARIO.LINEA IN(" & arreglo & ")"
        End If
    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        Me.Cursor = Cursors.WaitCursor
        Dim Costo, Precio, Porcentaje, Promedio As Double
        Dim Campo_Costo, Sql, SqlEncabezado, Color As String
        Dubujado = False
        ' Condicion is reset on every refresh so that filters from the previous run do not pile
        ' up.
        Condicion = ""
        If Len(cboMarca.Text) > 0 Then
            MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
        End If
        If Len(txtProveedor.Texto) > 0 Then
            MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
        End If
        If radPromedio.Checked Then
            Campo_Costo = "COSTO_PROM"
        ElseIf radUltimo.Checked Then
            Campo_Costo = "ULT_COSTO"
        ElseIf radPivote.Checked Then
            Campo_Costo = "CTO_PIVOTE"
        End If
        Dim Campo_Precio As String
        Campo_Precio = cboPrecio.Text
        ' The cost and price columns are taken from the radio buttons and cboPrecio and aliased to
        ' COSTO and PRECIO, which the grid code below looks up by name.
        SqlEncabezado = "SELECT     INVENTARIO.LINEA, INVENTARIO.MARCA, INVENTARIO.PROVEEDOR, INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION ," & Campo_Costo & " AS COSTO, " & Campo_Precio & " AS PRECIO FROM INVENTARIO " & Condicion & MeteLineas()
        Sql = SqlEncabezado & " ORDER BY " & cboOrdenado.Text
        Promedio = 0
        Dim Conexion As clsConexiones.clsConexiones
        Dim rs As DataTable
        Dim Con As SqlConnection
        Conexion = New clsConexiones.clsConexiones
        rs = New DataTable
        Con = New SqlConnection
        ' The connection is only needed to fill the DataTable. The grid binds to the table after
        ' the connection is closed.
        Conexion.Conexion(Con)
        rs = Conexion.LeerSQL(Sql, Con)
        Con.Close()
        ' These two columns arrive empty from the query. %UTIL is filled by the loop below.
        rs.Columns.Add("%UTIL")
        rs.Columns.Add("ST")
        ' Columns are cleared so that the rebinding recreates them, and the formats are then
        ' applied again on the fresh columns.
        grid.Columns.Clear()
        grid.DataSource = rs
        grid.Refresh()
        grid.Columns.Item("COSTO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns.Item("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns.Item("%UTIL").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns.Item("%UTIL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        For Ren As Integer = 0 To grid.Rows.Count - 1
            Costo = grid(grid.Columns("COSTO").Index, Ren).Value
            Precio = grid(grid.Columns("PRECIO").Index, Ren).Value
            ' The margin is a percentage of cost. For example, cost 80 and price 100 give
            ' (100-80)/80*100 = 25.
            If Costo > 0 Then
                Porcentaje = Precio - Costo
                Porcentaje = ((Precio - Costo) / Costo) * 100
            Else
                ' A zero cost is treated as a 100% margin, whatever the price.
                If Costo = 0 Then
                    Porcentaje = Precio
                    Porcentaje = 100
                End If
            End If
            grid(grid.Columns("%UTIL").Index, Ren).Value = Math.Round(Porcentaje, 2)
            Dim Util As Double
            ' The value is read back from the cell, so the average below sums the rounded margins.
            Util = grid(grid.Columns("%UTIL").Index, Ren).Value
            Promedio = Promedio + Util
            ' With the ini defaults of 10, 20 and 20, a margin of 5 is coloured by picMenor, 15 or
            ' 20 by picEntre, and 25 by picMayor. A value above txtEntreMax but not above txtMayor
            ' keeps the default colour.
            If Util < txtMenor.Valor Then 'menor
                grid.Rows(Ren).DefaultCellStyle.BackColor = picMenor.BackColor
            Else
                If Util >= txtEntreMin.Valor And Util <= txtEntreMax.Valor Then 'entre
                    grid.Rows(Ren).DefaultCellStyle.BackColor = picEntre.BackColor
                Else
                    If Util > txtMayor.Valor Then 'mayor a
                        grid.Rows(Ren).DefaultCellStyle.BackColor = picMayor.BackColor
                    End If
                End If
            End If

        Next
        grid.Refresh()
        Me.Dubujado = True
        btnExpExcel.Enabled = True
        btnImprimir.Enabled = True
        ' The label shows the plain mean of the rounded row margins. A guard avoids dividing by
        ' zero when the query returns no rows.
        If grid.Rows.Count > 0 Then
            Promedio = Promedio / grid.Rows.Count
            lblUtil.Text = Math.Round(Promedio, 2)
        Else
            lblUtil.Text = "0.00"
        End If
        Me.Cursor = Cursors.Default
        ' Only three values are saved. The lower edge of the middle band is not stored, because
        ' loading copies it from MENOR.
        EscribirDatosIni(AppPath() & "\Margen.ini", "DATOS", "MENOR", txtMenor.Valor)
        EscribirDatosIni(AppPath() & "\Margen.ini", "DATOS", "ENTRE", txtEntreMax.Valor)
        EscribirDatosIni(AppPath() & "\Margen.ini", "DATOS", "MAYOR", txtMayor.Valor)
    End Sub

    Private Sub ExportaExcel()
        Me.Cursor = Cursors.WaitCursor
        Dim rs As New DataSet
        rs.Tables.Add()
        ' Columns are named by grid header text, so the sheet headers match what the user sees,
        ' including %UTIL and ST.
        For ren As Integer = 0 To grid.ColumnCount - 1
            rs.Tables(0).Columns.Add(grid.Columns(ren).HeaderText)
        Next
        Dim dr As DataRow
        For ren As Integer = 0 To grid.RowCount - 1
            dr = rs.Tables(0).NewRow
            For col As Integer = 0 To grid.Columns.Count - 1
                dr(col) = grid.Rows(ren).Cells(col).Value
            Next
            rs.Tables(0).Rows.Add(dr)
        Next
        Dim App As Excel.Application = New Excel.Application
        ' Crear libro
        Dim libro As Excel.Workbook = App.Workbooks.Add
        Dim Hoja As Excel.Worksheet = libro.ActiveSheet
        Hoja.Name = "Catálogo"
        Dim tabla As DataTable = rs.Tables(0)
        Dim indice = 0
        Dim indice2 = 0
        ' Excel cells are 1-based, so the index is increased before it is used. Row 1 holds the
        ' headers.
        For Each columna As DataColumn In tabla.Columns
            indice = indice + 1
            App.Cells(1, indice) = columna.ColumnName
        Next
        For Each fila As DataRow In tabla.Rows
            indice2 = indice2 + 1
            indice = 0
            For Each columna As DataColumn In tabla.Columns
                indice = indice + 1
                ' Data starts at sheet row 2, one row below its position in the table.
                App.Cells(indice2 + 1, indice) = fila(columna.ColumnName)
            Next
        Next
        ' The workbook is left open and unsaved. Making Excel visible hands it to the user.
        Hoja.Columns.AutoFit()
        Dim Var As Boolean
        Var = False
        Try
        Catch ex As Exception
            Var = False
        End Try
        ' Hacer visible el libro
        App.Visible = True
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Joins conditions with WHERE for the first one and AND after that. For example, a brand and
    ''' then a supplier give " WHERE  INVENTARIO.MARCA ='X'  AND  INVENTARIO.PROVEEDOR ='P' ".
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        If Len(Condicion) = 0 Then
            Condicion = " WHERE "
        Else
            If Len(Condicion) > 0 Then
                Condicion = Condicion & " AND "
            End If
        End If
        Condicion = Condicion & Texto
    End Sub

    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Con As New SqlConnection
        Dim Conexion As New clsConexiones.clsConexiones
        ' When the connection fails, the brand list is left untouched.
        If Conexion.Conexion(Con) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Conexion = Nothing
        Dim Sql As String
        Sql = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Dim cmd As New SqlCommand(Sql, Con)
        Dim r As SqlDataReader = cmd.ExecuteReader()
        Dim Marca As String
        ' The typed or selected brand is saved before Items.Clear wipes it, then passed to
        ' BuscaEnCombo after the reload.
        Marca = cboMarca.Text
        cboMarca.Items.Clear()
        While r.Read()
            ' NULL brands are skipped, so they never appear as choices.
            If r.Item(0) Is DBNull.Value Then
            Else
                cboMarca.Items.Add(r.Item(0))
                cboMarca.SelectedIndex = 0
            End If
        End While
        BuscaEnCombo(cboMarca, Marca)
        r.Close()
        Con.Close()
    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        ' Opens the supplier help dialog. The supplier key is copied into the filter only when the
        ' dialog reports Ok.
        With New AyudaProveedores.clsAyudaProveedores
            .Mostrar()
            If .Ok Then
                txtProveedor.Texto = .Clave
            End If
        End With
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtProveedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub frmUtilidades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With cboPrecio
            .Items.Add("PRECIO1")
            .Items.Add("PRECIO2")
            .Items.Add("PRECIO3")
            .Items.Add("PRECIO4")
            .Items.Add("PRECIO5")
            .Items.Add("PRECIO6")
            .Items.Add("PRECIO7")
            .Items.Add("PRECIO8")
            .SelectedIndex = 0
        End With
        With cboOrdenado
            .Items.Add("CODIGO")
            .Items.Add("DESCRIPCION")
            ' Index 1 makes DESCRIPCION the default sort.
            .SelectedIndex = 1
        End With

        Dim Con As New SqlConnection
        Dim Conexion As New clsConexiones.clsConexiones
        ' Exiting here also skips the Margen.ini read below, so the thresholds keep the values
        ' they had before.
        If Conexion.Conexion(Con) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Conexion = Nothing
        Dim Sql As String
        Sql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Dim cmd As New SqlCommand(Sql, Con)
        Dim r As SqlDataReader = cmd.ExecuteReader()
        While r.Read()
            If r.Item(0) Is DBNull.Value Then
            Else
                lstLineas.Items.Add(r.Item(0))
            End If
        End While

        r.Close()
        Con.Close()

        'Lee archivo
        txtMenor.Valor = ObtenerDatosIni(AppPath() & "\Margen.ini", "DATOS", "MENOR", 10)
        ' The middle band starts where the low band ends, so the two edges share one value.
        txtEntreMin.Valor = txtMenor.Valor
        ' The defaults match the designer values. txtEntreMin takes the value read for txtMenor.
        txtEntreMax.Valor = ObtenerDatosIni(AppPath() & "\Margen.ini", "DATOS", "ENTRE", 20)
        txtMayor.Valor = ObtenerDatosIni(AppPath() & "\Margen.ini", "DATOS", "MAYOR", 20)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The lost-focus handlers keep the paired edges equal. txtMenor matches txtEntreMin, and
    ''' txtMayor matches txtEntreMax. Editing either box of a pair moves the other.
    ''' </summary>
    Private Sub txtMenor_txtLostFocus() Handles txtMenor.txtLostFocus
        txtEntreMin.Valor = txtMenor.Valor
    End Sub

    Private Sub txtEntreMin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEntreMin.LostFocus
        txtMenor.Valor = txtEntreMin.Valor
    End Sub

    Private Sub txtMayor_txtLostFocus() Handles txtMayor.txtLostFocus
        txtEntreMax.Valor = txtMayor.Valor
    End Sub

    Private Sub txtEntreMax_txtLostFocus() Handles txtEntreMax.txtLostFocus
        txtMayor.Valor = txtEntreMax.Valor
    End Sub

    ' Imp Reporte: the rows of the last Mostrar, with their margin, go to the layout chosen in frmRuta,
    ' as frmExistenciasyCostos prints its listing.
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimeListado(grid, "UTILIDADES", "REPUTILIDADES.xml", "Reporte de Utilidades")
    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        ExportaExcel()
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub txtEntreMin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEntreMin.Load

    End Sub

    ''' <summary>
    ''' Does the same as txtEntreMin_LostFocus, but runs on the control's own txtLostFocus event.
    ''' </summary>
    Private Sub txtEntreMin_txtLostFocus() Handles txtEntreMin.txtLostFocus
        txtMenor.Valor = txtEntreMin.Valor
    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick
        Try
            If grid.CurrentRow.Index < 0 Then
                Exit Sub
            End If
            ' The CODIGO of the clicked row opens frmInventario in edit mode. Any exception raised
            ' while reading the cell or opening the form is caught and ignored.
            Dim CodigoNota As String = grid(grid.Columns("CODIGO").Index, grid.CurrentRow.Index).Value
            Dim Compras As New frmInventario With {.Editar = True, .Codigo = CodigoNota}
            Compras.Show()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblUtil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUtil.Click

    End Sub
End Class
