' Lists inventory items filtered by code range, brand, supplier and chosen lines, sorted by a
' chosen column, and shows either stock with costs or stock with sales figures, depending on the
' PROMEDIO flag in Conf.ini. Load sets the defaults: the start date comes from the latest
' purchase, and the line list and sort options are filled. btnRefresh builds the filter through
' MeteCondicion and then MeteLineas, binds the result to the grid, and in sales mode runs two MINV
' queries per row over the shared cnx connection. Printing re-queries with the strCondiciones left
' by the last refresh, and export copies whatever the grid shows into Excel.
Imports System.Data.SqlClient
Public Class frmExistenciasyCostosSysalor
    ''' <summary>
    ''' Condicion collects the WHERE clause built by MeteCondicion and is reset at each refresh.
    ''' strCondiciones keeps that clause plus the line filter and ORDER BY, so printing can reuse
    ''' it.
    ''' </summary>
    Dim Condicion, strCondiciones As String
    ''' <summary>
    ''' cls, cnx and dt are shared by btnRefresh and the two sales helpers. cnx is opened in
    ''' btnRefresh before the helpers run, and each helper call replaces the dt field.
    ''' </summary>
    Dim cls As New clsConexiones.clsConexiones
    Dim cnx As SqlConnection
    Dim dt As New DataTable
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads FECHA from the COMPRAS_CAB row with the highest ID and returns the day before it; for
    ''' example, a purchase on the 10th gives the 9th.
    ''' </summary>
    Private Function UltCompra() As Date
        Dim tabla As DataTable
        Dim cnn As SqlConnection
        Dim cnnStr As New clsConexiones.clsConexiones

        Dim Fecha As Date

        cnn = New SqlConnection
        cnnStr.Conexion(cnn) 'La cadena la pone en ConnectionString
        tabla = New DataTable
        tabla = cnnStr.LeerSQL("SELECT TOP 1 FECHA FROM COMPRAS_CAB ORDER BY ID DESC", cnn)
        cnn.Close()

        ' An empty COMPRAS_CAB makes this indexing throw, and a NULL FECHA fails the conversion to
        ' Date; either error reaches the Load handler.
        Fecha = tabla(0).Item(0)
        Fecha = Fecha.AddDays(-1)
        Return Fecha
    End Function
    Private Sub frmExistenciasyCostosSysalor_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        SplitContainer1.Orientation = Orientation.Horizontal
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 250
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        ' The panel settings are applied a second time, so these values, including a
        ' SplitterDistance of 110, are the ones that stay.
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 110
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        txtFechaIni.Fecha = UltCompra()
        txtFechafin.Fecha = DameFecha()
        cboOrdenado.Items.Add("CODIGO")
        cboOrdenado.Items.Add("DESCRIPCION")
        cboOrdenado.Items.Add("LINEA")
        cboOrdenado.Items.Add("MARCA")
        cboOrdenado.Items.Add("PROVEEDOR")
        ' Index 0 selects CODIGO, so the ORDER BY built in btnRefresh has a column from the start;
        ' the combo's text is pasted into the SQL as it stands.
        cboOrdenado.SelectedIndex = 0

        Dim Consulta As String
        Dim cnn As New SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        ' If the connection fails, the dates and sort options are already set, but the line list
        ' stays empty.
        If Not cls.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        cls = Nothing
        Consulta = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Dim Cmd As New SqlCommand(Consulta, cnn)
        Dim rs As SqlDataReader

        rs = Cmd.ExecuteReader()
        While rs.Read
            ' NULL lines are skipped, so every entry can be quoted into the IN list by MeteLineas.
            If rs(0) IsNot System.DBNull.Value Then
                lstLineas.Items.Add(rs(0))
            End If
        End While
        rs.Close()
        cnn.Close()
    End Sub
    Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario

        ' The code is copied back only when the help dialog reports Ok; otherwise the box keeps
        ' its text.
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
    ''' Rebuilds the brand list from the distinct MARCA values, then tries to reselect the brand
    ''' that was shown before.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Consulta, Aux As String
        Dim Cmd As SqlCommand
        Dim cnn As New SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        Dim rs As SqlDataReader

        If Not cls.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        cls = Nothing

        Consulta = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Cmd = New SqlCommand(Consulta, cnn)
        rs = Cmd.ExecuteReader()
        ' The current text is saved before the items are cleared, so BuscaEnCombo can look it up
        ' in the new list.
        Aux = cboMarca.Text
        cboMarca.Items.Clear()
        While rs.Read
            If rs(0) IsNot System.DBNull.Value Then
                cboMarca.Items.Add(rs(0))
                ' Each add selects the first item, so after the loop the first brand is selected
                ' unless BuscaEnCombo finds the saved text.
                cboMarca.SelectedIndex = 0
            End If
        End While
        BuscaEnCombo(cboMarca, Aux)
        ' When no brand was shown before, the selection is cleared so the refresh does not begin
        ' filtering by the first brand.
        If Len(Aux) = 0 Then cboMarca.SelectedIndex = -1

        rs.Close()
        cnn.Close()

    End Sub
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim Ayuda As New AyudaProveedores.clsAyudaProveedores

        With Ayuda
            .Mostrar()
            If .Ok Then
                ' Only an accepted help dialog changes the supplier box; its Clave becomes the
                ' exact-match PROVEEDOR filter in btnRefresh.
                txtProveedor.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        txtProveedor.Enfoca()
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' The first call after Condicion is reset starts the clause with " WHERE ", and every later
    ''' call joins with " AND ". For example, a code range then a brand gives " WHERE
    ''' INVENTARIO.CODIGO BETWEEN 'A' AND 'B'  AND  INVENTARIO.MARCA ='X' ".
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

    ''' <summary>
    ''' Returns "" when no line is selected; otherwise it returns an IN list of the selected lines,
    ''' with apostrophes doubled. It checks Condicion but does not add to it, so it must run after
    ''' every MeteCondicion call. For example, selecting A and O'B with no other filter gives "
    ''' WHERE LINEA IN('A','O''B')".
    ''' </summary>
    Private Function MeteLineas() As String
        Dim Rt As String = ""
        Dim Txt As String
        Dim i As Integer

        If lstLineas.SelectedIndex = -1 Then Return ""
        Txt = ""
        For i = 0 To lstLineas.Items.Count - 1
            If lstLineas.GetSelected(i) Then
                Txt = Txt & "'" & Replace(lstLineas.Items.Item(i).ToString, "'", "''") & "',"
            End If
        Next
        ' Drops the trailing comma; at least one item is selected here, so Txt is never empty.
        Txt = Mid(Txt, 1, Len(Txt) - 1)

        If Len(Condicion) = 0 Then
            Rt = " WHERE LINEA IN(" & Txt & ")"
        Else
            Rt = " AND LINEA IN(" & Txt & ")"
        End If

        Return Rt
    End Function

    ''' <summary>
    ''' Sums CANTIDAD of PUBLICO movements for one code between two yyyyMMdd dates, over the shared
    ''' cnx, which must already be open.
    ''' </summary>
    Private Function VentasxPeriodo(ByVal Codigo As String, ByVal PeriodoIni As String, ByVal PeriodoFin As String) As Double
        Dim SQL As String
        Dim Ventas As Double = 0

        SQL = "SELECT SUM(CANTIDAD) FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND FECHA BETWEEN '" & PeriodoIni & "' and '" & PeriodoFin & "' AND TIPO_DOCTO='PUBLICO'"
        dt = cls.LeerSQL(SQL, cnx)

        ' SUM over no matching rows still returns one row holding NULL, so dt(0) exists and a NULL
        ' sum becomes 0.
        If dt(0)(0) IsNot System.DBNull.Value Then
            Ventas = dt(0)(0)
        Else
            Ventas = 0
        End If
        Return Ventas
    End Function

    ''' <summary>
    ''' Runs the same sum as VentasxPeriodo; the caller passes a 30-day window and does the division
    ''' by 30 itself.
    ''' </summary>
    Private Function VentaPromedioMes(ByVal Codigo As String, ByVal PeriodoIni As String, ByVal PeriodoFin As String) As Double
        Dim SQL As String
        Dim VentaPromedio As Double = 0

        SQL = "SELECT SUM(CANTIDAD) FROM MINV WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND FECHA BETWEEN '" & PeriodoIni & "' and '" & PeriodoFin & "' AND TIPO_DOCTO='PUBLICO'"
        dt = cls.LeerSQL(SQL, cnx)

        If dt(0)(0) IsNot System.DBNull.Value Then
            VentaPromedio = dt(0)(0)
        Else
            VentaPromedio = 0
        End If

        Return VentaPromedio
    End Function

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        Dim FechaIni, FechaFin, FechaVentaPromedio As String
        Dim Formato As String
        Dim Decimales As Integer
        Try
            ' A code range needs both ends or neither; a half-filled range stops the refresh
            ' before any query runs.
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
            ' Resetting Condicion makes the first MeteCondicion call start with WHERE again.
            Condicion = ""
            Me.Cursor = Cursors.WaitCursor

            ' True selects sales mode, with the sales columns and per-row queries; False selects
            ' cost mode, with cost columns and a TOTAL column. True is also the default passed to
            ' ObtenerDatosIni.
            Dim PROMEDIO As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", True)

            If Len(txtCodigoI.Texto) > 0 Then
                ' BETWEEN includes both end codes.
                MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(txtCodigoF.Texto, "'", "''") & "' ")
            End If
            If Len(cboMarca.Text) > 0 Then
                MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
            End If
            If Len(txtProveedor.Texto) > 0 Then
                MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
            End If

            strCondiciones = ""
            ' For example, a brand filter plus line A, sorted by MARCA, gives " WHERE
            ' INVENTARIO.MARCA ='X'  AND LINEA IN('A') ORDER BY MARCA".
            strCondiciones = Condicion & MeteLineas() & " ORDER BY " & cboOrdenado.Text
            Dim SQL As String
            If PROMEDIO = True Then
                ' The two EXISTENCIA aliases only give the grid columns with these names; the loop
                ' below overwrites every row's value. The cost query has neither column, so the
                ' formatting lines and the loop after the bind use them only in this case.
                SQL = "SELECT ROTACION, LINEA, CODIGO, DESCRIPCION, TXTLIBRE1,  EXISTENCIA, EXISTENCIA AS [VTA_PROM_MES], EXISTENCIA AS [VENTA_PERIODO] FROM INVENTARIO " & strCondiciones
            Else
                ' TOTAL is stock times average cost for each row; for example, 10 units at 2.5
                ' gives 25.
                SQL = "SELECT ROTACION, LINEA, CODIGO, DESCRIPCION, TXTLIBRE1,  EXISTENCIA, COSTO_PROM, ULT_COSTO, EXISTENCIA * COSTO_PROM AS [TOTAL] FROM INVENTARIO " & strCondiciones
            End If
            ' The dates are turned into yyyyMMdd strings to fill the BETWEEN of the MINV queries.
            FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
            FechaFin = Format(txtFechafin.Fecha, "yyyyMMdd")

            Dim Fecha As Date
            Fecha = txtFechafin.Fecha
            ' The average window is the 30 days ending at the end date; 90 units sold in it show
            ' as 3.
            Fecha = Fecha.AddDays(-30)


            FechaVentaPromedio = Format(Fecha, "yyyyMMdd")

            ' cnx stays open through the main query and every per-row helper query, and is closed
            ' after the loop.
            cls.Conexion(cnx)
            dt = cls.LeerSQL(SQL, cnx)

            grid.RowsDefaultCellStyle.BackColor = Color.White
            grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

            ' The grid keeps this table; the helpers later assign new tables to the dt field, but
            ' that does not change what the grid is bound to.
            Me.grid.DataSource = dt
            grid.Refresh()

            ' A Decimales value of 2, 3 or 4 picks that many decimals; any other value, including
            ' text that Val reads as 0, falls back to two.
            Decimales = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))

            If Decimales = 2 Then
                Formato = "#,##0.00"
            Else
                If Decimales = 3 Then
                    Formato = "#,##0.000"
                Else
                    If Decimales = 4 Then
                        Formato = "#,##0.0000"
                    Else
                        Formato = "#,##0.00"
                    End If
                End If
            End If
            If PROMEDIO = True Then
                grid.Columns("VTA_PROM_MES").DefaultCellStyle.Format = Formato
                grid.Columns("VTA_PROM_MES").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                grid.Columns("VENTA_PERIODO").DefaultCellStyle.Format = Formato
                grid.Columns("VENTA_PERIODO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            ' EXISTENCIA always shows two decimals, whatever the ini setting says.
            grid.Columns("EXISTENCIA").DefaultCellStyle.Format = "#,##0.00"
            grid.Columns("EXISTENCIA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Pbar.Value = 0
            ' The bar's maximum equals the row count, so it advances one step per row processed
            ' below.
            Pbar.Maximum = grid.Rows.Count
            If PROMEDIO = True Then
            For i As Integer = 0 To grid.Rows.Count - 1
                ' Each row costs two round trips over cnx. Math.Abs makes the shown value positive
                ' whatever sign MINV stores.
                grid(grid.Columns("VENTA_PERIODO").Index, i).Value = Math.Abs(VentasxPeriodo(grid(grid.Columns("CODIGO").Index, i).Value, FechaIni, FechaFin))

                grid(grid.Columns("VTA_PROM_MES").Index, i).Value = Math.Abs(VentaPromedioMes(grid(grid.Columns("CODIGO").Index, i).Value, FechaVentaPromedio, FechaFin) / 30)
                Pbar.Value += 1
                Pbar.Refresh()
            Next
            End If
            cnx.Close()

            btnExpExcel.Enabled = True
            btnImprimir.Enabled = True


            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on success and on error, so the shared connection is closed and the cursor is
            ' restored either way.
            If cnx IsNot Nothing Then cnx.Close()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnExpExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExpExcel.Click
        ' Grid header texts become the DataTable column names, so two columns with the same header
        ' text would make Columns.Add throw.
        Dim ds As New DataSet
        ds.Tables.Add()
        Dim renglon As DataRow
        For i = 0 To grid.ColumnCount - 1
            ds.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next

        For j = 0 To grid.RowCount - 1
            renglon = ds.Tables(0).NewRow
            For k = 0 To grid.Columns.Count - 1
                renglon(k) = grid.Rows(j).Cells(k).Value
            Next
            ds.Tables(0).Rows.Add(renglon)
        Next

        ' Excel is created through the interop Application type.
        Dim excel As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application

        Dim libro As Microsoft.Office.Interop.Excel.Workbook
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet

        With ds.Tables(0)
            libro = excel.Workbooks.Add
            hoja = libro.ActiveSheet
            hoja.Name = "Catálogo"
            Dim j As Integer = 0
            Dim i As Integer = 0

            For Each c As DataColumn In .Columns
                j += 1
                ' Headers go in row 1, so the data rows start at row 2.
                excel.Cells(1, j) = c.ColumnName

                ' Code columns get the text format "@" before any data is written, so codes such
                ' as 007 keep their leading zeros.
                If c.ColumnName = "CODIGO" _
             Or c.ColumnName = "CODIGO2" Or c.ColumnName = "CLAVEPRODSERV" Or c.ColumnName = "CLAVEUNIDAD" Then
                    Dim letra As String
                    ' DameColumna only maps columns 1 to 26, so a code column further right gets
                    ' no letter.
                    letra = DameColumna(j)
                    excel.Columns(letra & ":" & letra).Select()
                    excel.Selection.NumberFormat = "@"
                End If

            Next

            For Each r As DataRow In .Rows
                i = i + 1
                j = 0

                For Each c As DataColumn In .Columns
                    j += 1
                    ' The i + 1 skips the header row; the first DataRow lands in row 2.
                    excel.Cells(i + 1, j) = r(c.ColumnName)
                Next
            Next
        End With

        hoja.Columns.AutoFit()

        ' The workbook is left open and visible, and is never saved here; the user decides what to
        ' do with it.
        excel.Visible = True
    End Sub
    ''' <summary>
    ''' Maps a 1-based column number to its Excel letter, such as 3 to "C"; any number outside 1 to
    ''' 26 matches no case, so Nothing is returned.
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

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        Dim Reportes As New ReportesImpresiones.clsReportesImpresiones
        Reportes.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.xDatosReporteXML
        Reportes.Titulo = "Reporte de Existencias y Costos"
        Reportes.Periodo = ""

        Dim Frm As New frmRuta

        Frm.Reporte = "EXISTCOSTOS"

        Frm.ShowDialog()

        ' Cancelling the route dialog leaves before the cursor changes or anything is queried.
        If Not Frm.Ok Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Dim SQL As String
        Dim cls As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim ds As DataSet
        Dim dt As SqlDataAdapter

        ' Re-queries every INVENTARIO column with the filter and ordering from the last refresh,
        ' not with the columns the grid shows.
        SQL = "SELECT * FROM INVENTARIO " & strCondiciones
        cls = New clsConexiones.clsConexiones
        cnn = New SqlConnection
        cls.Conexion(cnn)
        ds = New DataSet
        dt = New SqlDataAdapter(SQL, cnn)
        dt.Fill(ds)
        ' The table is named INVENTARIO because that name is written into the XML file the report
        ' reads.
        ds.Tables(0).TableName = "INVENTARIO"
        cnn.Close()
        cnn = Nothing

        Dim Ruta As String
        Ruta = AppPath()
        ' The file goes to XML\REPINVENTARIO.xml on the root of the application's drive and is
        ' replaced on each print; the schema is included with the data.
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\REPINVENTARIO.xml"
        ds.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        ' The report gets the format chosen in frmRuta and the path of the XML file just written.
        Reportes.SeleccionFormato(Frm.Formato, Ruta)
        Reportes = Nothing

    End Sub
End Class
