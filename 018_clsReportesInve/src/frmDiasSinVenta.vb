' Builds an inventory report of how many days have passed since each item's last sale, filtered by
' code range, brand, supplier and product lines and sorted by a chosen column. On load the form
' fills the line list from distinct inventory values, and btnRefreshMarca reloads the brand combo
' on demand. The refresh handler clears the shared Condicion field, adds each filter through
' MeteCondicion, then appends the line filter from MeteLineas. MeteLineas must run last because it
' picks WHERE or AND by checking whether Condicion is still empty. After the grid is filled, a
' DIAS column is computed from the last-sale date, and the export copies whatever the grid holds
' into a new Excel workbook.
Imports System.Data.SqlClient

Imports clsConexiones.clsConexiones
Public Class frmDiasSinVenta

    ''' <summary>
    ''' Filter text built by MeteCondicion; it is empty or starts with " WHERE ", and btnRefresh
    ''' resets it before each query.
    ''' </summary>
    Dim Condicion As String
    ''' <summary>
    ''' Full tail of the query: the filters, the line list and the ORDER BY clause, rebuilt on every
    ''' refresh.
    ''' </summary>
    Dim strCondiciones As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) _
      Handles btnCerrar.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' When two groups of splitter settings are assigned in a row, the later values take effect, so
    ''' the top panel starts at 110 pixels.
    ''' </summary>
    Private Sub frmDiasSinVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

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

        ' These entries are column names of the report query, because btnRefresh puts the selected
        ' text directly after ORDER BY.
        cboOrdenado.Items.Add("CODIGO")
        cboOrdenado.Items.Add("DESCRIPCION")
        cboOrdenado.Items.Add("FECHA_ULT_VTA")
        cboOrdenado.Items.Add("LINEA")
        cboOrdenado.Items.Add("MARCA")
        cboOrdenado.Items.Add("PROVEEDOR")
        cboOrdenado.SelectedIndex = 0

        Dim _cnn As New SqlClient.SqlConnection
        Dim _dr As SqlClient.SqlDataReader
        Dim _cmd As SqlClient.SqlCommand
        Dim _Sql As String

        Dim clsCnn As New clsConexiones.clsConexiones

        ' Conexion reports failure by returning False; the form then shows a message and leaves
        ' the line list empty.
        If clsCnn.Conexion(_cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        clsCnn = Nothing

        _Sql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        _cmd = New SqlClient.SqlCommand(_Sql, _cnn)
        _dr = _cmd.ExecuteReader

        Do While _dr.Read()
            ' Null LINEA values are skipped, so the list holds only real line names that
            ' MeteLineas can quote.
            If _dr(0) IsNot System.DBNull.Value Then
                lstLineas.Items.Add(_dr(0))
            End If
        Loop
        _dr.Close()

        _cnn.Close()

    End Sub

    Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick


        '--------------------------------------------------------------------
        'PROPÓSITO: Realizar la consulta de ayuda de Codigos
        '--------------------------------------------------------------------
        Dim Grid As New AyudaInventario.clsAyudaInventario
        '------------------------------------------------
        'INVOCACION DE LA AYUDA 
        '------------------------------------------------
        Grid.Mostrar("", False)
        '-----------------------------------------------
        If Grid.Ok = True Then
            txtCodigoI.Texto = Grid.Codigo
            txtCodigoI.Enfoca()
        End If
        Grid = Nothing
        '------------------------------------------------
        'FIN DE CODIGO DE AYUDA
        '------------------------------------------------
    End Sub

    Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
        '--------------------------------------------------------------------
        'PROPÓSITO: Realizar la consulta de ayuda de Codigos
        '--------------------------------------------------------------------
        Dim Grid As New AyudaInventario.clsAyudaInventario
        '------------------------------------------------
        'INVOCACION DE LA AYUDA 
        '------------------------------------------------
        Grid.Mostrar("", False)
        '-----------------------------------------------
        If Grid.Ok = True Then
            txtCodigoF.Texto = Grid.Codigo
            txtCodigoF.Enfoca()
        End If
        Grid = Nothing
        '------------------------------------------------
        'FIN DE CODIGO DE AYUDA
        '------------------------------------------------
    End Sub

    ''' <summary>
    ''' Reloads the brand combo from the inventory and tries to keep the brand the user had chosen
    ''' before.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim _cnn As New SqlClient.SqlConnection


        Dim clsCnn As New clsConexiones.clsConexiones

        If clsCnn.Conexion(_cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        clsCnn = Nothing

        Dim _Sql As String = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"

        Dim _cmd As New SqlClient.SqlCommand(_Sql, _cnn)
        Dim _dr As SqlClient.SqlDataReader
        _dr = _cmd.ExecuteReader


        ' The current text is saved before Items.Clear wipes the selection, so it can be
        ' reselected afterwards.
        Dim _MarcaSel As String = cboMarca.Text

        cboMarca.Items.Clear()

        Do While _dr.Read()
            If _dr(0) IsNot System.DBNull.Value Then
                cboMarca.Items.Add(_dr(0))
                ' Running this on every row leaves the first brand selected once at least one
                ' brand was read.
                cboMarca.SelectedIndex = 0
            End If
        Loop

        BuscaEnCombo(cboMarca, _MarcaSel)
        ' With no earlier brand, the selection is cleared so that cboMarca.Text stays empty and
        ' btnRefresh adds no brand filter.
        If Len(_MarcaSel) = 0 Then cboMarca.SelectedIndex = -1

        _dr.Close()

        _cnn.Close()
    End Sub

    ''' <summary>
    ''' Opens the supplier lookup, and only if the user confirms does it copy the chosen key into
    ''' the supplier box.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim [cOBJ] As New AyudaProveedores.clsAyudaProveedores

        With [cOBJ]
            .Mostrar()

            If .Ok = True Then
                txtProveedor.Texto = .Clave
            End If

        End With

        [cOBJ] = Nothing

        txtProveedor.Enfoca()


        [cOBJ] = Nothing
    End Sub

    ''' <summary>
    ''' Appends one filter, starting with " WHERE " the first time and joining with " AND " after
    ''' that; for example, a brand and then a supplier give " WHERE  INVENTARIO.MARCA ='X'  AND
    ''' INVENTARIO.PROVEEDOR ='Y' ".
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
    ''' Returns an IN clause for the selected lines, or an empty string when nothing is selected. It
    ''' does not change Condicion.
    ''' </summary>
    Private Function MeteLineas() As String
        Dim I As Integer
        Dim _LineasSeleccionadas As String
        MeteLineas = ""
        If lstLineas.SelectedIndex = -1 Then
            Exit Function
        End If

        _LineasSeleccionadas = ""
        For I = 0 To lstLineas.Items.Count - 1
            If lstLineas.GetSelected(I) = True Then
                ' Each name is quoted with its single quotes doubled, and a comma follows each
                ' one; lines A and B give 'A','B',.
                _LineasSeleccionadas = _LineasSeleccionadas & "'" & Replace(lstLineas.Items(I).ToString, "'", "''") & "',"
            End If
        Next

        ' Drops the trailing comma. The SelectedIndex check above ensures at least one item was
        ' appended, so the string is never empty here.
        _LineasSeleccionadas = Mid(_LineasSeleccionadas, 1, Len(_LineasSeleccionadas) - 1)

        If Len(Condicion) = 0 Then
            MeteLineas = " WHERE LINEA IN(" & _LineasSeleccionadas & ")"
        Else
            MeteLineas = " AND LINEA IN(" & _LineasSeleccionadas & ")"
        End If


    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' A code range needs both ends. These two checks stop the query when exactly one end is
        ' filled in.
        If Len(txtCodigoI.Texto) > 0 And Len(txtCodigoF.Texto) = 0 Then
            MsgBox("Debes especificar el código final.")
            txtCodigoF.Enfoca()
            Exit Sub
        End If

        If Len(txtCodigoI.Texto) = 0 And Len(txtCodigoF.Texto) > 0 Then
            MsgBox("Debes especificar el código inicial.")
            txtCodigoI.Enfoca()
            Exit Sub
        End If


        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        Me.Cursor = Cursors.WaitCursor

        Dim _Where As String

        ' Filters from the previous run would otherwise build up, because MeteCondicion only
        ' appends.
        Condicion = ""

        If Len(txtCodigoI.Texto) > 0 Then
            ' BETWEEN includes both ends and compares codes as text, so the range follows the
            ' database's string ordering.
            MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(txtCodigoF.Texto, "'", "''") & "' ")
        End If


        If Len(cboMarca.Text) > 0 Then
            MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
        End If

        If Len(txtProveedor.Texto) > 0 Then
            MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
        End If



        _Where = "SELECT CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, EXISTENCIA, PRECIO1, "
        _Where = _Where & "ULT_COSTO, FECHA_ULT_VTA FROM INVENTARIO "

        Me.strCondiciones = ""
        ' MeteLineas is called only after every MeteCondicion call, so its WHERE or AND choice
        ' matches the final Condicion.
        Me.strCondiciones = Me.Condicion & Me.MeteLineas()

        Me.strCondiciones = Me.strCondiciones & " ORDER BY " & cboOrdenado.Text

        _Where = _Where & strCondiciones

        Dim cTabla As New clsConexiones.clsConexiones
        Dim Tabla As New DataTable
        Dim _Cnn As New SqlClient.SqlConnection
        Dim _fi As Date
        Dim _ff As Date
        Dim _Dias As Integer

        If cTabla.Conexion(_Cnn) = False Then
            Me.Cursor = Cursors.Default
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Tabla = cTabla.LeerSQL(_Where, _Cnn)


        _Cnn.Close()

        Grid.DataSource = Tabla
        Grid.Refresh()


        ' DIAS is an unbound grid column. It is added only once, so later refreshes reuse it
        ' instead of adding a duplicate.
        If Grid.Columns.Contains("DIAS") = False Then
            Grid.Columns.Add("DIAS", "DIAS")
        End If

        Grid.Columns("PRECIO1").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("PRECIO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("ULT_COSTO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ULT_COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("EXISTENCIA").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("EXISTENCIA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("FECHA_ULT_VTA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("FECHA_ULT_VTA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        btnExpExcel.Enabled = True

        ' One reference time is taken for the whole loop, so every row is measured from the same
        ' moment.
        _ff = Now()
        For I As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("FECHA_ULT_VTA").Index, I).Value IsNot System.DBNull.Value Then
                _fi = CDate(Grid.Item(Grid.Columns("FECHA_ULT_VTA").Index, I).Value)
                Dim ts As TimeSpan = _ff - _fi
                ' TimeSpan.Days gives whole days and drops the remainder; a sale 10 days and 5
                ' hours ago shows 10. Rows with a null date keep DIAS empty.
                _Dias = ts.Days
                Grid.Item(Grid.Columns("DIAS").Index, I).Value = _Dias

            End If
        Next

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies the grid into a DataSet table, using the header texts as column names, then writes
    ''' that table cell by cell into a new Excel workbook.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim NFilas As Integer = Grid.Rows.Count - 1
        Dim ds As New DataSet

        ds.Tables.Add()

        For Col As Integer = 0 To Grid.ColumnCount - 1
            ds.Tables(0).Columns.Add(Grid.Columns(Col).HeaderText)
        Next

        For f As Integer = 0 To Grid.RowCount - 1
            Dim dr As DataRow
            dr = ds.Tables(0).NewRow
            For c As Integer = 0 To Grid.Columns.Count - 1
                ' Values are copied by column position, so each DataSet column lines up with the
                ' grid column in the same position, including DIAS.
                dr(c) = Grid.Rows(f).Cells(c).Value
            Next
            ds.Tables(0).Rows.Add(dr)
        Next

        Dim Exc As Microsoft.Office.Interop.Excel.Application
        Dim [Lib] As Microsoft.Office.Interop.Excel.Workbook
        Dim Hoja As Microsoft.Office.Interop.Excel.Worksheet

        Exc = New Microsoft.Office.Interop.Excel.Application()
        [Lib] = Exc.Workbooks.Add
        Hoja = [Lib].ActiveSheet
        Hoja.Name = "Catálogo"

        Dim dt As DataTable = ds.Tables(0)
        Dim intcol As Integer = 0
        Dim introw As Integer = 0
        For Each col As DataColumn In dt.Columns
            intcol = intcol + 1
            ' Excel cells start at 1; row 1 holds the headers, so data row n goes to sheet row n +
            ' 1.
            Exc.Cells(1, intcol) = col.ColumnName
        Next
        For Each row As DataRow In dt.Rows
            introw = introw + 1
            intcol = 0
            For Each col As DataColumn In dt.Columns
                intcol = intcol + 1
                Exc.Cells(introw + 1, intcol) = row(col.ColumnName)
            Next
        Next


        Hoja.Columns.AutoFit()
        Dim ro As Boolean = False

        Try
        Catch ex As Exception
            ro = False
        End Try

        ' The workbook is shown to the user unsaved, and Excel stays open after the handler
        ' returns.
        Exc.Visible = True

    End Sub

    Private Sub txtCodigoI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigoI.Load

    End Sub
End Class
