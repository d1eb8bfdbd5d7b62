' Shows an inventory report of stock and cost per item, filtered by code range, brand, supplier,
' selected lines and optionally only items with stock, and always restricted to rows with TIPO
' 'I'. The refresh button builds a WHERE clause in the shared Condicion field through
' MeteCondicion and MeteLineas, saves it with the ORDER BY in strCondiciones, loads the rows, and
' adds computed subtotal, IEPS, IVA and total columns before binding them to the grid. Printing
' reuses strCondiciones, so it follows the filters of the last refresh. The grid can also be
' exported to an Excel workbook, and a double click opens the item for editing.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports System.Runtime.InteropServices
Imports ReportesImpresiones.clsReportesImpresiones
Public Class frmExistenciasyCostos

    ''' <summary>
    ''' WHERE clause under construction; it is reset to empty at the start of each refresh, and
    ''' MeteCondicion and MeteLineas test whether it is empty to choose between WHERE and AND.
    ''' </summary>
    Dim Condicion As String
    ''' <summary>
    ''' WHERE clause plus ORDER BY from the last refresh. It is kept so the print handler can query
    ''' the same rows without rebuilding the filters.
    ''' </summary>
    Dim strCondiciones As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmExistenciasyCostos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        ' These entries are appended as-is after ORDER BY, so each must stay a valid INVENTARIO
        ' column name.
        cboOrdenado.Items.Add("CODIGO")
        cboOrdenado.Items.Add("DESCRIPCION")
        cboOrdenado.Items.Add("LINEA")
        cboOrdenado.Items.Add("MARCA")
        cboOrdenado.Items.Add("PROVEEDOR")
        cboOrdenado.SelectedIndex = 0


        Dim Con As New SqlConnection, Cmd As SqlCommand, Sm As String, Rs As SqlDataReader
        Dim clsCon As New clsConexiones.clsConexiones

        If clsCon.Conexion(Con) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        clsCon = Nothing

        ' Fills the line list with every distinct non-null LINEA value; the user's multi-selection
        ' here later becomes the LINEA IN(...) filter.
        Sm = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Cmd = New SqlCommand(Sm, Con)
        Rs = Cmd.ExecuteReader

        Do While Rs.Read
            If Rs(0) IsNot DBNull.Value Then
                lstLineas.Items.Add(Rs(0))
            End If
        Loop
        Rs.Close()
        Con.Close()
    End Sub

    ''' <summary>
    ''' Opens the inventory lookup and, if the user confirms, puts the chosen code into the start of
    ''' the code range.
    ''' </summary>
    Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.Mostrar("", False)
        If Ayuda.Ok = True Then
            txtCodigoI.Texto = Ayuda.Codigo
            txtCodigoI.Enfoca()
        End If
        Ayuda = Nothing

    End Sub

    ''' <summary>
    ''' Same lookup as the start code, but fills the end of the code range.
    ''' </summary>
    Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.Mostrar("", False)
        If Ayuda.Ok = True Then
            txtCodigoF.Texto = Ayuda.Codigo
            txtCodigoF.Enfoca()
        End If
        Ayuda = Nothing

    End Sub

    ''' <summary>
    ''' Reloads the brand combo from INVENTARIO while trying to keep the user's current text.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Mc As String
        Dim Sm As String
        Dim Rs As SqlDataReader, Cn As New SqlConnection, Cm As SqlCommand
        Dim clsCon As New clsConexiones.clsConexiones

        If clsCon.Conexion(Cn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        clsCon = Nothing

        Sm = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Cm = New SqlCommand(Sm, Cn)
        Rs = Cm.ExecuteReader

        ' The typed text is saved before Items.Clear, which would otherwise lose the current
        ' selection.
        Mc = cboMarca.Text

        cboMarca.Items.Clear()
        Do While Rs.Read
            If Rs(0) IsNot DBNull.Value Then
                cboMarca.Items.Add(Rs(0))
                cboMarca.SelectedIndex = 0
            End If
        Loop
        ' Tries to reselect the saved brand after the reload; when nothing was typed before, the
        ' selection is cleared so no brand filter is applied.
        BuscaEnCombo(cboMarca, Mc)
        If Len(Mc) = 0 Then cboMarca.SelectedIndex = -1
        Rs.Close()
        Cn.Close()
    End Sub

    ''' <summary>
    ''' Fills the supplier box with the key chosen in the supplier lookup, only when the user
    ''' confirms.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim Ayuda As New AyudaProveedores.clsAyudaProveedores

        With Ayuda
            .Mostrar()
            If .Ok = True Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Ayuda = Nothing

        txtProveedor.Enfoca()
        Ayuda = Nothing

    End Sub

    ''' <summary>
    ''' Appends one condition to Condicion, prefixing " WHERE " for the first and " AND " for later
    ''' ones. For example, a code range A to B followed by the type filter gives " WHERE
    ''' INVENTARIO.CODIGO BETWEEN 'A' AND 'B'  AND INVENTARIO.TIPO='I'".
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)

        If Len(Condicion) = 0 Then
            Condicion = " WHERE "
        Else
            If Len(Condicion) > 0 Then
                Condicion = Condicion & " AND "
            End If
        End If
        Condicion = Condicion + Texto
    End Sub

    ''' <summary>
    ''' Returns a LINEA IN(...) fragment for the selected lines, or an empty string when none is
    ''' selected. It reads Condicion to decide between WHERE and AND but does not change it, so the
    ''' caller must concatenate the result after Condicion.
    ''' </summary>
    Private Function MeteLineas() As String
        Dim Titulo As String
        'Determina cuales son las lineas que se van a meter.
        Dim Marca As String

        Titulo = ""
        If lstLineas.SelectedIndex = -1 Then
        Else
            Marca = ""
            For F = 0 To lstLineas.Items.Count - 1
                If lstLineas.GetSelected(F) = True Then
                    ' Each value is quoted with embedded quotes doubled, so selecting A and O'X
                    ' builds 'A','O''X', with a trailing comma.
                    Marca = Marca & "'" & Replace(lstLineas.Items(F).ToString, "'", "''") & "',"
                End If
            Next F

            ' Drops the trailing comma left by the loop; this is safe because at least one item is
            ' selected in this branch.
            Marca = Mid(Marca, 1, Len(Marca) - 1)
            If Len(Condicion) = 0 Then
                Titulo = " WHERE LINEA IN(" & Marca & ")"
            Else
                Titulo = " AND LINEA IN(" & Marca & ")"
            End If
        End If
        Return Titulo
    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Sql As String
        Dim Formato As String
        Dim Col As Integer
        Dim SumaTot As Double
        Dim MuestraPromedio As Boolean

        ' The code range is used only when both ends are given, so exactly one filled end stops
        ' the refresh.
        If Len(txtCodigoI.Texto) > 0 And Len(txtCodigoF.Texto) = 0 Then
            MsgBox("Debes especificar el código final.")
            txtCodigoF.Enfoca()
            Exit Sub
        ElseIf Len(txtCodigoI.Texto) = 0 And Len(txtCodigoF.Texto) > 0 Then
            MsgBox("Debes especificar el código inicial.")
            txtCodigoI.Enfoca()
            Exit Sub
        End If

        Condicion = ""
        Cursor = Cursors.WaitCursor
        ' The PROMEDIO setting read from Conf.ini picks which stored cost feeds the COSTO column
        ' below: COSTO_PROM when true, CTO_PIVOTE otherwise.
        MuestraPromedio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", True)
        If Len(txtCodigoI.Texto) > 0 Then
            ' BETWEEN compares codes as strings, so the range follows the database's text
            ' ordering, not numeric order.
            MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(txtCodigoF.Texto, "'", "''") & "' ")
        End If

        If Len(cboMarca.Text) > 0 Then
            Call MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
        End If

        If Len(txtProveedor.Texto) > 0 Then
            Call MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
        End If
        'Solo mostraremos inventarios y no Mix
        Call MeteCondicion("INVENTARIO.TIPO='I'")

        If Me.chkSoloConExistencias.Checked Then
            Call MeteCondicion("INVENTARIO.EXISTENCIA>0")
        End If
        strCondiciones = ""
        ' ORDER BY takes the combo text directly; strCondiciones now holds everything after FROM
        ' INVENTARIO for both this query and printing.
        strCondiciones = Condicion & MeteLineas() & " ORDER BY " & cboOrdenado.Text

        If MuestraPromedio = True Then
            Sql = "SELECT CODIGO, DESCRIPCION, P_IVA AS [%IVA], P_IEPS AS [%IEPS], LINEA, MARCA, PROVEEDOR, EXISTENCIA, COSTO_PROM AS COSTO, ULT_COSTO FROM INVENTARIO " & strCondiciones
        Else
            Sql = "SELECT CODIGO, DESCRIPCION, P_IVA AS [%IVA], P_IEPS AS [%IEPS], LINEA, MARCA, PROVEEDOR, EXISTENCIA, CTO_PIVOTE AS COSTO, ULT_COSTO FROM INVENTARIO " & strCondiciones
        End If

        Dim clsCon As New clsConexiones.clsConexiones
        Dim mTabla As New DataTable
        Dim Cn As New SqlConnection
        If clsCon.Conexion(Cn) = False Then
            MsgBox("No se pudo establecer conexión")
            Cursor = Cursors.Default
            Exit Sub
        End If
        Dim newColumn As DataColumn
        Dim newColumnIVA As DataColumn
        Dim newColumnIEPS As DataColumn
        Dim newColumnT As DataColumn
        Dim newColumnSUBT As DataColumn

        mTabla = clsCon.LeerSQL(Sql, Cn)

        ' The four computed columns are added as Double with default 0 so each row can be filled
        ' in the loop below.
        newColumnSUBT = New DataColumn("SUBT")
        newColumnSUBT.DataType = System.Type.GetType("System.Double")
        newColumnSUBT.DefaultValue = 0
        mTabla.Columns.Add(newColumnSUBT)

        newColumnIEPS = New DataColumn("IEPS")
        newColumnIEPS.DataType = System.Type.GetType("System.Double")
        newColumnIEPS.DefaultValue = 0
        mTabla.Columns.Add(newColumnIEPS)


        newColumnIVA = New DataColumn("IVA")
        newColumnIVA.DataType = System.Type.GetType("System.Double")
        newColumnIVA.DefaultValue = 0
        mTabla.Columns.Add(newColumnIVA)

        newColumnT = New DataColumn("TOTAL")
        newColumnT.DataType = System.Type.GetType("System.Double")
        newColumnT.DefaultValue = 0
        mTabla.Columns.Add(newColumnT)

        Cn.Close()

        Dim IEPS As Double, IVA As Double, Neto As Double, SUBT As Double, Costo As Double
        Col = 0
        ' For each row, COSTO is treated as tax-inclusive and both taxes are backed out, IEPS
        ' first and then IVA. Example: COSTO 125.28, IEPS 8, IVA 16 gives 125.28/1.08 = 116, then
        ' 116/1.16 = 100. With EXISTENCIA 2: SUBT 200, IEPS 16, IVA (200+16)*0.16 = 34.56, TOTAL
        ' 250.56.
        For Each Col1 As DataRow In mTabla.Rows
            IEPS = CDbl(Col1("%IEPS"))
            IVA = CDbl(Col1("%IVA"))
            Costo = CDbl(Col1("COSTO"))
            Costo = Costo / (1 + (IEPS / 100))
            Costo = Costo / (1 + (IVA / 100))
            ' The untaxed cost replaces the stored cost in the table, so the grid's COSTO column
            ' shows it without taxes.
            Col1("COSTO") = Costo
            'Costo calculado sin impuestos
            SUBT = Costo * Col1("EXISTENCIA") 'Nos muestra el monto sin impuestos
            IEPS = SUBT * (IEPS / 100) 'Saca la tasa del IEPS
            ' IVA is charged on the subtotal plus IEPS, so IEPS is taxed as well.
            IVA = (SUBT + IEPS) * (IVA / 100) 'Saca la tasa del IVA
            Neto = SUBT + IEPS + IVA

            ' Only the four derived amounts are rounded to two places; COSTO keeps full precision.
            Col1("SUBT") = Math.Round(SUBT, 2)
            Col1("IEPS") = Math.Round(IEPS, 2)
            Col1("IVA") = Math.Round(IVA, 2)
            Col1("TOTAL") = Math.Round(Neto, 2)

            Col = Col + 1
        Next

        'Pinta alternamente
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        grid.DataSource = mTabla
        grid.Refresh()

        Dim Decimales As Integer
        ' The DECIMALES setting picks the display format; values 2, 3 and 4 are honored, and any
        ' other value falls back to two decimals. EXISTENCIA always uses two decimals.
        Decimales = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        If Decimales = 2 Then
            Formato = "#,##0.00"
        ElseIf Decimales = 3 Then
            Formato = "#,##0.000"
        ElseIf Decimales = 4 Then
            Formato = "#,##0.0000"
        Else
            Formato = "#,##0.00"
        End If

        grid.Columns("ULT_COSTO").DefaultCellStyle.Format = Formato
        grid.Columns("ULT_COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("SUBT").DefaultCellStyle.Format = Formato
        grid.Columns("SUBT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("IEPS").DefaultCellStyle.Format = Formato
        grid.Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("IVA").DefaultCellStyle.Format = Formato
        grid.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("EXISTENCIA").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("EXISTENCIA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("COSTO").DefaultCellStyle.Format = Formato
        grid.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("TOTAL").DefaultCellStyle.Format = Formato
        grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        btnExpExcel.Enabled = True
        btnImprimir.Enabled = True
        Cursor = Cursors.Default
        ' The footer total adds the TOTAL values already rounded per row, so it can differ
        ' slightly from rounding one unrounded sum.
        SumaTot = 0
        For Each F1 As DataRow In mTabla.Rows
            SumaTot = SumaTot + F1("TOTAL")
        Next
        lblValor.Text = Format(SumaTot, "#,##0.00")
    End Sub

    ''' <summary>
    ''' Copies the grid into a DataTable whose columns are named after the headers, then writes it
    ''' cell by cell into a new Excel workbook and shows Excel to the user.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click

        Cursor = Cursors.WaitCursor
        Dim Filas As Integer = grid.Rows.Count - 1
        Dim DT As New DataSet
        DT.Tables.Add()

        For col As Integer = 0 To grid.ColumnCount - 1
            DT.Tables(0).Columns.Add(grid.Columns(col).HeaderText)
        Next

        For fil As Integer = 0 To grid.RowCount - 1
            Dim Fila As DataRow = DT.Tables(0).NewRow
            For col As Integer = 0 To grid.Columns.Count - 1
                Fila(col) = grid.Rows(fil).Cells(col).Value
            Next
            DT.Tables(0).Rows.Add(Fila)
        Next

        Dim oExcel As Microsoft.Office.Interop.Excel.Application
        Dim oBook As Microsoft.Office.Interop.Excel.Workbook
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet

        Dim vRow As DataRow
        Dim vColumn As DataColumn
        Dim vTable As DataTable
        Dim vCaption As String
        Dim vFilas As Integer
        Dim vColumnas As Integer

        oExcel = New Microsoft.Office.Interop.Excel.Application
        oBook = oExcel.Workbooks.Add

        oSheet = oBook.ActiveSheet
        oSheet.Name = "Catálogo"

        vTable = DT.Tables(0)

        vColumnas = 0
        vFilas = 0
        For Each vColumn In vTable.Columns

            vColumnas = vColumnas + 1
            oExcel.Cells(1, vColumnas) = vColumn.ColumnName
            ' Code-like columns are set to text format before any value is written, so Excel keeps
            ' codes such as 00123 as typed rather than turning them into numbers.
            If vColumn.ColumnName = "CODIGO" Or vColumn.ColumnName = "CODIGO2" Or vColumn.ColumnName = "CLAVEPRODSERV" Or vColumn.ColumnName = "CLAVEUNIDAD" Then
                Dim Letra As String = DameColumna(vColumnas)
                oExcel.Columns(Letra & ":" & Letra).Select
                oExcel.Selection.NumberFormat = "@"
            End If
        Next

        For Each vRow In vTable.Rows
            vFilas = vFilas + 1
            vColumnas = 0

            For Each vColumn In vTable.Columns

                vColumnas = vColumnas + 1
                ' Headers go in row 1, so data row n is written to sheet row n+1.
                oExcel.Cells(vFilas + 1, vColumnas) = vRow(vColumn.ColumnName)

            Next
        Next

        oSheet.Columns.AutoFit()

        Dim vOk As Boolean = False
        Try

        Catch ex As Exception
            vOk = False
        End Try

        Cursor = Cursors.Default
        oExcel.Visible = True

    End Sub

    ''' <summary>
    ''' Maps a 1-based column number to its Excel letter for a range like "A:A". Only 1 to 26 are
    ''' mapped; any other number leaves the result at its default value.
    ''' </summary>
    Private Function DameColumna(ByVal Columna As Integer) As String

        Select Case Columna
            Case 1
                DameColumna = "A"
            Case 2
                DameColumna = "B"
            Case 3
                DameColumna = "C"
            Case 4
                DameColumna = "D"
            Case 5
                DameColumna = "E"
            Case 6
                DameColumna = "F"
            Case 7
                DameColumna = "G"
            Case 8
                DameColumna = "H"
            Case 9
                DameColumna = "I"
            Case 10
                DameColumna = "J"
            Case 11
                DameColumna = "K"
            Case 12
                DameColumna = "L"
            Case 13
                DameColumna = "M"
            Case 14
                DameColumna = "N"
            Case 15
                DameColumna = "O"
            Case 16
                DameColumna = "P"
            Case 17
                DameColumna = "Q"
            Case 18
                DameColumna = "R"
            Case 19
                DameColumna = "S"
            Case 20
                DameColumna = "T"
            Case 21
                DameColumna = "U"
            Case 22
                DameColumna = "V"
            Case 23
                DameColumna = "W"
            Case 24
                DameColumna = "X"
            Case 25
                DameColumna = "Y"
            Case 26
                DameColumna = "Z"
        End Select

    End Function

    ''' <summary>
    ''' The user picks a report format in frmRuta; cancelling ends the print before any query runs.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim rImp As New clsReportesImpresiones
        rImp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Lista
        rImp.Titulo = "Reporte de Existencias y Costos"
        rImp.Periodo = ""

        Dim F As New frmRuta
        F.Reporte = "EXISTCOSTOS"
        F.ShowDialog()
        If F.Ok = False Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim Sql As String, clsCon As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Dim DS As DataSet
        Dim Da As SqlDataAdapter
        ' Uses the filters and order from the last refresh, selecting every INVENTARIO column
        ' instead of the grid's computed columns.
        Sql = "SELECT * FROM INVENTARIO " & strCondiciones

        clsCon = New clsConexiones.clsConexiones()
        Cnn = New SqlConnection
        clsCon.Conexion(Cnn)
        DS = New DataSet
        Da = New SqlDataAdapter(Sql, Cnn)
        Da.Fill(DS)
        ' Renaming the table makes the XML rows appear under INVENTARIO instead of the default
        ' table name.
        DS.Tables(0).TableName = "INVENTARIO"
        Cnn.Close()
        Cnn = Nothing
        Dim A As String
        A = AppPath()

        ' The XML is written, with its schema, to an XML folder at the root of the drive that
        ' holds the application path, and that file path is passed to the report along with the
        ' chosen format.
        A = System.IO.Path.GetPathRoot(AppPath()) & "XML\REPINVENTARIO.xml"
        DS.WriteXml(A, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default
        rImp.SeleccionFormato(F.Formato, A)
        rImp = Nothing
    End Sub

    ''' <summary>
    ''' Double-clicking a data row opens that item's inventory form in edit mode, without blocking
    ''' this form. The code is read from the current row, and any exception is ignored.
    ''' </summary>
    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Try
            If e.RowIndex >= 0 AndAlso Not grid.Rows(e.RowIndex).IsNewRow Then
                Dim Codigo As String = grid(grid.Columns("CODIGO").Index, grid.CurrentRow.Index).Value
                Dim Frm As frmInventario
                Frm = New frmInventario()
                Frm.Editar = True
                Frm.Codigo = Codigo
                Frm.Show()
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
