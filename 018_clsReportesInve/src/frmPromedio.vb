' Lists inventory items chosen by code range, brand, supplier and product lines, works out each
' item's average daily sales over a date range, and suggests how much to order. The refresh button
' resets the shared Condicion field, then builds the WHERE clause through MeteCondicion and
' MeteLineas and loads the grid. For each row it calls DameVentas, which divides by Dias, and then
' Solicitar, which reads that row's grid cells. Editing a stock cell recomputes it and writes it
' to INVENTARIO. The accept button saves every row's daily sales, and the export sends the rows
' that need ordering to Excel.
Imports System.Drawing.Color

Public Class frmPromedio
    ''' <summary>
    ''' Condicion holds the WHERE clause built during one refresh and is reset to empty at its
    ''' start. MeteLineas checks its length to choose WHERE or AND. strCondiciones adds the lines
    ''' filter and the ORDER BY to it.
    ''' </summary>
    Dim Condicion, strCondiciones As String
    ''' <summary>
    ''' Set in Grid_EditingControlShowing with TryCast, so it is Nothing whenever the editing
    ''' control is not a text box editing control.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Dias holds the days of the last refresh's range, both dates counted, and DameVentas divides by
    ''' it.
    ''' </summary>
    Dim Dias As Integer
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The splitter values are assigned twice, and the later assignments win, so the top panel ends
    ''' at 110. The sort combo items are pasted verbatim into ORDER BY, so they must stay valid
    ''' INVENTARIO column names.
    ''' </summary>
    Private Sub frmExistenciasyCostos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SplitContainer1.Orientation = Orientation.Horizontal
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 250
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 110
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4
        cboOrdenado.Items.Add("CODIGO")
        cboOrdenado.Items.Add("DESCRIPCION")
        cboOrdenado.Items.Add("LINEA")
        cboOrdenado.Items.Add("MARCA")
        cboOrdenado.Items.Add("PROVEEDOR")
        cboOrdenado.SelectedIndex = 0
        txtFechaIni.Fecha = DameFecha()
        txtFechaFin.Fecha = DameFecha()
        Dim cnn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        ' On a failed connection the method returns before the radio buttons are read from
        ' Conf.ini, so they keep their designer state.
        If Not cls.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        cls = Nothing
        Dim Sql As String = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Dim cmd As New SqlClient.SqlCommand(Sql, cnn)
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
        ' Null LINEA values are skipped, so the list holds only real line names for MeteLineas to
        ' quote.
        Do While dr.Read
            If dr.Item(0) Is DBNull.Value Then
            Else
                lstLineas.Items.Add(dr.Item(0))
            End If
        Loop
        dr.Close()
        cnn.Close()

        ' SOLICITARABAJO defaults to True when missing. radMedio is set to its opposite, so
        ' exactly one ordering rule is active.
        radAbajo.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SOLICITARABAJO", True))
        radMedio.Checked = Not radAbajo.Checked

    End Sub


    ''' <summary>
    ''' Opens the inventory help. The chosen code fills the start of the range only when the user
    ''' confirms.
    ''' </summary>
    Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.Mostrar("", False)
        If Ayuda.Ok Then
            txtCodigoI.Texto = Ayuda.Codigo
            txtCodigoI.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.Mostrar("", False)
        If Ayuda.Ok Then
            txtCodigoF.Texto = Ayuda.Codigo
            txtCodigoF.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the brand combo from the distinct non-null MARCA values in INVENTARIO.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Marca As String
        Dim dr As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        If Not cls.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        cls = Nothing
        Dim SQL = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Dim Comando As New SqlClient.SqlCommand(SQL, cnn)
        dr = Comando.ExecuteReader()
        Marca = cboMarca.Text
        ' The list is rebuilt from the database. The old text is kept so BuscaEnCombo can reselect
        ' it; with no brand chosen before, none is selected after.
        cboMarca.Items.Clear()
        Do While dr.Read
            If Not dr.Item(0) Is DBNull.Value Then
                cboMarca.Items.Add(dr.Item(0))
                ' Selecting index 0 on each add leaves the first brand selected if BuscaEnCombo
                ' does not find the old text.
                cboMarca.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboMarca, Marca)
        If Len(Marca) = 0 Then cboMarca.SelectedIndex = -1
        dr.Close()
        cnn.Close()
    End Sub

    ''' <summary>
    ''' The supplier key is filled only on confirmation, but focus returns to the field either way.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        With New AyudaProveedores.clsAyudaProveedores
            .Mostrar()
            If .Ok Then txtProveedor.Texto = .Clave
        End With
        txtProveedor.Enfoca()
    End Sub

    ''' <summary>
    ''' The first call starts the clause with " WHERE " and later calls join with " AND ". For
    ''' example, a code range and then a brand give " WHERE  INVENTARIO.CODIGO BETWEEN ... AND
    ''' INVENTARIO.MARCA =...".
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        If Len(Condicion) = 0 Then
            Condicion = " WHERE "
        ElseIf Len(Condicion) > 0 Then
            Condicion = Condicion & " AND "
        End If
        Condicion = Condicion & Texto
    End Sub

    ''' <summary>
    ''' Returns an empty string when no line is selected. Otherwise it quotes each selected line,
    ''' doubling any single quotes, and trims the trailing comma with Mid. Selecting A and B gives
    ''' "'A','B'", then " AND LINEA IN('A','B')" if Condicion already has text. It does not change
    ''' Condicion, so it must run after the last MeteCondicion call.
    ''' </summary>
    Private Function MeteLineas() As String
        Dim Lineas As String = ""
        Dim Laux As String
        Dim a As Integer
        If lstLineas.SelectedIndex = -1 Then
            Return Lineas
        End If
        Laux = ""
        For a = 0 To lstLineas.Items.Count - 1
            If lstLineas.GetSelected(a) Then
                Laux = Laux & "'" & Replace(lstLineas.Items(a).ToString, "'", "''") & "',"
            End If
        Next
        Laux = Mid(Laux, 1, Len(Laux) - 1)
        If Len(Condicion) = 0 Then
            Lineas = " WHERE LINEA IN(" & Laux & ")"
        Else
            Lineas = " AND LINEA IN(" & Laux & ")"
        End If
        Return Lineas
    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The code range needs both ends or neither. With only one end filled, the user is sent to
        ' the missing field and nothing is queried.
        If Len(txtCodigoI.Texto) > 0 And Len(txtCodigoF.Texto) = 0 Then
            MsgBox("Debes especificar el código final.")
            txtCodigoF.Enfoca()
            Exit Sub
        ElseIf Len(txtCodigoI.Texto) = 0 And Len(txtCodigoF.Texto) > 0 Then
            MsgBox("Debes especificar el código inicial.")
            txtCodigoI.Enfoca()
            Exit Sub
        End If
        ' The chosen rule is saved before querying so the next Load restores it.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SOLICITARABAJO", radAbajo.Checked)
        Condicion = ""
        Me.Cursor = Cursors.WaitCursor
        Dim PROMEDIO As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", True))
        If Len(txtCodigoI.Texto) > 0 Then
            MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(txtCodigoF.Texto, "'", "''") & "' ")
        End If
        If Len(cboMarca.Text) > 0 Then
            MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
        End If
        If Len(txtProveedor.Texto) > 0 Then
            MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
        End If
        strCondiciones = ""
        ' The combo text becomes the ORDER BY column.
        strCondiciones = Condicion & MeteLineas() & " ORDER BY " & cboOrdenado.Text
        Dim Sql As String = "SELECT CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, EXISTENCIA, VENTAS_DIARIAS, DIAS_STOCK_MIN, STOCK_MIN, DIAS_STOCK_MAX, STOCK_MAX "
        Sql = Sql & " FROM INVENTARIO " & strCondiciones
        grid.Columns.Clear()
        Dim cls As New clsConexiones.clsConexiones
        Dim tblTemp As New DataTable
        Dim cnn As New SqlClient.SqlConnection
        cls.Conexion(cnn)
        tblTemp = cls.LeerSQL(Sql, cnn)
        ' The maximum is rows plus one and the loop adds one per grid row, so the bar never
        ' exceeds it. With no rows the bar stays hidden.
        pBar.Maximum = 0
        If tblTemp.Rows.Count > 0 Then
            pBar.Maximum = tblTemp.Rows.Count + 1
            pBar.Visible = True
        End If
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        grid.DataSource = tblTemp
        grid.Refresh()
        grid.Columns("EXISTENCIA").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("EXISTENCIA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("VENTAS_DIARIAS").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("VENTAS_DIARIAS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' SOLICITAR is added after binding, so it is an unbound column that the grid alone holds.
        ' grid_ColumnAdded makes it not sortable, like the bound columns.
        grid.Columns.Add("SOLICITAR", "SOLICITAR")
        ' Dias is set before the loop below because DameVentas divides by it. The end date is
        ' counted as a day, so the 1st to the 31st gives 31.
        Dias = (txtFechaFin.Fecha - txtFechaIni.Fecha).TotalDays + 1
        lblDias.Text = Dias
        Dim a As Integer
        ' VENTAS_DIARIAS is overwritten before Solicitar runs because Solicitar reads that cell.
        ' Every row's sales query reuses the one connection, which is closed after the loop.
        For a = 0 To grid.Rows.Count - 1
            grid(grid.Columns("VENTAS_DIARIAS").Index, a).Value = DameVentas(grid(grid.Columns("CODIGO").Index, a).Value, cls, cnn)
            grid(grid.Columns("SOLICITAR").Index, a).Value = Solicitar(grid(grid.Columns("CODIGO").Index, a).Value, a)
            pBar.Value = pBar.Value + 1
            pBar.Refresh()
        Next
        cnn.Close()
        btnExpExcel.Enabled = True
        btnAceptar.Enabled = True
        Me.Cursor = Cursors.Default
        pBar.Visible = False
    End Sub

    ''' <summary>
    ''' Reads stock and existence from the grid rather than the database, so edited cells count at
    ''' once. In the "below" mode it orders only under the minimum and refills to the maximum: min
    ''' 10, max 30, existence 8 gives 22. In the middle mode the threshold is (30-10)/2+10 = 20, so
    ''' existence 15 gives 15. Otherwise it returns 0.
    ''' </summary>
    Private Function Solicitar(ByVal Codigo As String, ByVal Renglon As Integer) As Double
        Dim Existencia As Double
        Dim StockMax As Double
        Dim StockMin As Double
        Dim Ventas As Double
        Dim Cantidad As Double = 0
        StockMin = grid(grid.Columns("STOCK_MIN").Index, Renglon).Value
        StockMax = grid(grid.Columns("STOCK_MAX").Index, Renglon).Value
        Existencia = grid(grid.Columns("EXISTENCIA").Index, Renglon).Value
        Ventas = grid(grid.Columns("VENTAS_DIARIAS").Index, Renglon).Value
        If radAbajo.Checked Then
            If Existencia < StockMin Then
                Cantidad = StockMax - Existencia
            End If
        ElseIf radMedio.Checked Then
            Dim Medio As Double
            Medio = ((StockMax - StockMin) / 2) + StockMin
            If Existencia < Medio Then
                Cantidad = StockMax - Existencia
            End If
        End If
        Return Cantidad
    End Function

    ''' <summary>
    ''' Sums MINV.CANTIDAD for the code over movement types V, F and R between the two dates, sent
    ''' as yyyyMMdd strings. It takes the absolute value and divides by Dias, so 62 units over 31
    ''' days gives 2.
    ''' </summary>
    Private Function DameVentas(ByVal Codigo As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As Double
        Dim ini As String = Format(txtFechaIni.Fecha, "yyyyMMdd")
        Dim fin As String = Format(txtFechaFin.Fecha, "yyyyMMdd")
        Dim SQL As String
        Dim Condiciones As String = " MINV.TD IN (V,F,R)"
        Dim Tbl As New DataTable
        SQL = "SELECT ABS( SUM(MINV.CANTIDAD)) AS CANTIDAD FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND " & " TD IN ('V','F','R') AND FECHA BETWEEN '" & ini & "' AND '" & fin & "'"
        Tbl = cls.LeerSQL(SQL, cnx)
        Dim Ventas As Double = 0
        ' When the item has no movements in the range, SUM returns null and the function returns
        ' 0.
        If Tbl(0)(0) Is DBNull.Value Then
        Else
            Ventas = Tbl(0)(0) / Dias
        End If
        Return Ventas
    End Function

    ''' <summary>
    ''' Copies the grid into a DataSet table named by column header text. It then writes only the
    ''' rows whose SOLICITAR is positive into a new Excel workbook under a four-column header. The
    ''' workbook is left open and visible, not saved.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Me.Cursor = Cursors.WaitCursor
        Dim I As Integer
        Dim n As Integer
        With Me.grid
            I = .Rows.Count - 1

            Dim ds As New DataSet
            ds.Tables.Add()
            For a As Integer = 0 To .ColumnCount - 1
                ds.Tables(0).Columns.Add(grid.Columns(a).HeaderText)
            Next
            For d As Integer = 0 To grid.RowCount - 1
                Dim r As DataRow
                r = ds.Tables(0).NewRow()
                For c As Integer = 0 To grid.Columns.Count - 1
                    r(c) = grid.Rows(d).Cells(c).Value
                Next
                ds.Tables(0).Rows.Add(r)
            Next
            Dim xlsWeek As Microsoft.Office.Interop.Excel.Workbook
            Dim appweek As Microsoft.Office.Interop.Excel.Application
            Dim xlsheetweek As Microsoft.Office.Interop.Excel.Worksheet
            ' Create an instance of Microsoft Excel
            appweek = New Microsoft.Office.Interop.Excel.Application()
            xlsWeek = appweek.Workbooks.Add()
            xlsheetweek = DirectCast(xlsWeek.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
            xlsheetweek.Name = "Catálogo"
            ' Column A is formatted as text so codes are written as they appear rather than
            ' converted to numbers.
            appweek.Range("A:A").Select()
            appweek.Selection.NumberFormat = "@"
            With ds.Tables(0)
                Dim j As Integer = 0
                Dim K As Integer = 0
                appweek.Cells(1, 1) = "CODIGO"
                appweek.Cells(1, 2) = "DESCRIPCION"
                appweek.Cells(1, 3) = "EXISTENCIA"
                appweek.Cells(1, 4) = "SOLICITAR"
                ' K counts exported rows, and row 1 holds the headers, so the Kth exported row
                ' lands on sheet row K+1.
                For Each itm As DataRow In .Rows
                    If itm("SOLICITAR") > 0 Then
                        K = K + 1
                        For Each Col As DataColumn In .Columns
                            If Col.ColumnName = "CODIGO" Then
                                appweek.Cells(K + 1, 1) = itm("CODIGO")
                            ElseIf Col.ColumnName = "DESCRIPCION" Then
                                appweek.Cells(K + 1, 2) = itm("DESCRIPCION")
                            ElseIf Col.ColumnName = "EXISTENCIA" Then
                                appweek.Cells(K + 1, 3) = itm("EXISTENCIA")
                            ElseIf Col.ColumnName = "SOLICITAR" Then
                                appweek.Cells(K + 1, 4) = itm("SOLICITAR")
                            End If
                        Next
                    End If
                Next
                xlsheetweek.Columns.AutoFit()
            End With
            Dim DemoAplicado As Boolean = False
            Try
            Catch ex As Exception
                DemoAplicado = False
            End Try
            appweek.Visible = True
        End With
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub txtFechaIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFechaIni.Load

    End Sub

    Private Sub grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
        Select Case grid.Columns(e.ColumnIndex).Name
            Case "DIAS_STOCK_MIN", "STOCK_MIN", "DIAS_STOCK_MAX", "STOCK_MAX"

            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Editing a days column recomputes its stock as Int(days × daily sales), so 15 days at 2.4
    ''' gives 36. It then writes both values to INVENTARIO. Editing a stock column writes that value
    ''' alone, and any other column sends no UPDATE. The cells go through Val, so non-numeric text
    ''' becomes 0.
    ''' </summary>
    Private Sub grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellEndEdit
        Dim cls As New clsConexiones.clsConexiones
        Dim CNN As New SqlClient.SqlConnection
        cls.Conexion(CNN)
        Dim SQL As String = "UPDATE INVENTARIO SET "
        If grid.Columns(e.ColumnIndex).Name = "DIAS_STOCK_MIN" Then
            grid.Item(grid.Columns("STOCK_MIN").Index, e.RowIndex).Value = Int(grid.Item(grid.Columns("DIAS_STOCK_MIN").Index, e.RowIndex).Value * grid.Item(grid.Columns("VENTAS_DIARIAS").Index, e.RowIndex).Value)
            SQL = SQL & " DIAS_STOCK_MIN = " & Val(grid.Item(grid.Columns("DIAS_STOCK_MIN").Index, e.RowIndex).Value)
            SQL = SQL & ", STOCK_MIN = " & Val(grid.Item(grid.Columns("STOCK_MIN").Index, e.RowIndex).Value)
        ElseIf grid.Columns(e.ColumnIndex).Name = "STOCK_MIN" Then
            SQL = SQL & " STOCK_MIN = " & Val(grid.Item(grid.Columns("STOCK_MIN").Index, e.RowIndex).Value)
        ElseIf grid.Columns(e.ColumnIndex).Name = "DIAS_STOCK_MAX" Then
            grid.Item(grid.Columns("STOCK_MAX").Index, e.RowIndex).Value = Int(grid.Item(grid.Columns("DIAS_STOCK_MAX").Index, e.RowIndex).Value * grid.Item(grid.Columns("VENTAS_DIARIAS").Index, e.RowIndex).Value)
            SQL = SQL & " DIAS_STOCK_MAX = " & Val(grid.Item(grid.Columns("DIAS_STOCK_MAX").Index, e.RowIndex).Value)
            SQL = SQL & ", STOCK_MAX = " & Val(grid.Item(grid.Columns("STOCK_MAX").Index, e.RowIndex).Value)
        ElseIf grid.Columns(e.ColumnIndex).Name = "STOCK_MAX" Then
            SQL = SQL & " STOCK_MAX = " & Val(grid.Item(grid.Columns("STOCK_MAX").Index, e.RowIndex).Value)
        End If
        If SQL <> "UPDATE INVENTARIO SET " Then
            SQL = SQL & " WHERE CODIGO='" & Replace(Convert.ToString(grid.Item(grid.Columns("CODIGO").Index, e.RowIndex).Value), "'", "''") & "'"
            cls.EjecutaSQL(SQL, CNN)
        End If
        CNN.Close()
        ' SOLICITAR is recomputed after the edit so the suggested quantity follows the new minimum
        ' or maximum.
        grid(grid.Columns("SOLICITAR").Index, e.RowIndex).Value = Solicitar(grid(grid.Columns("CODIGO").Index, e.RowIndex).Value, e.RowIndex)
    End Sub

    ''' <summary>
    ''' The grid can reuse one editing control, so the handler is removed before it is added to stop
    ''' it stacking up. The Static font is created once and shared by later edits.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grid.EditingControlShowing
        Dim edit As TextBox = e.Control
        RemoveHandler edit.KeyPress, AddressOf validar_Keypress
        AddHandler edit.KeyPress, AddressOf validar_Keypress
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        Dim edit2 As TextBox = e.Control
        With e.CellStyle
            Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub
    ''' <summary>
    ''' Lets through digits, backspace and a single decimal point, and blocks every other key. An
    ''' asterisk leaves the method with Handled still false, so it is typed too.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Column As Integer = grid.CurrentCell.ColumnIndex
        Dim Key As Char = e.KeyChar
        Dim cadena As TextBox = sender
        With (cadena)
            If Key = "*" Then
                Exit Sub
            End If
            If Char.IsNumber(Key) Or Key = ChrW(Keys.Back) Or (Key = "." And Not cadena.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End With
    End Sub


    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Writes each row's VENTAS_DIARIAS back to INVENTARIO by code over one connection, then
    ''' reports success.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim SQL As String, Codigo As String
        Dim Ventas As Double
        SQL = "VENTAS_DIARIAS"
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        cls.Conexion(cnx)
        For a As Integer = 0 To grid.Rows.Count - 1
            Codigo = grid.Item(grid.Columns("CODIGO").Index, a).Value
            Ventas = grid.Item(grid.Columns("VENTAS_DIARIAS").Index, a).Value
            SQL = "UPDATE INVENTARIO SET VENTAS_DIARIAS=" & CStr(Ventas) & " WHERE CODIGO ='" & Replace(Codigo, "'", "''") & "'"
            cls.EjecutaSQL(SQL, cnx)
        Next
        cnx.Close()
        MsgBox("Actualización de ventas diarias realizada con éxito")
    End Sub


    ''' <summary>
    ''' Opens the days calculation form without blocking this one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frmCalculo As New frmCalculoDias
        frmCalculo.Show()
    End Sub

    ''' <summary>
    ''' Runs for every column added, bound or unbound, so no header click can reorder the rows.
    ''' </summary>
    Private Sub grid_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles grid.ColumnAdded
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub
End Class
