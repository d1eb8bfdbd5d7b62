' Shows an inventory report of pending quantities, either pending to receive or pending to fill,
' depending on the public flags Surtir and Recibir that the caller sets before the form loads. On
' load the form fills the line list. The refresh button builds a WHERE clause from the code range,
' brand, supplier and selected lines, keeps it with the ORDER BY in strCondiciones, and binds the
' query result to the grid. Export copies the grid into a new Excel workbook. Print reuses
' strCondiciones, so it only reflects the filter of the last refresh.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsMensaje.clsMensaje
Imports ReportesImpresiones.clsReportesImpresiones
Imports clsAccesos.clsAccesos

Public Class frmMultiple

    ''' <summary>
    ''' WHERE text built up by MeteCondicion during one refresh; MeteLineas reads it to decide
    ''' between WHERE and AND.
    ''' </summary>
    Private Condicion As String
    ''' <summary>
    ''' Filter plus ORDER BY from the last refresh, read again by printing so the printed rows match
    ''' the grid's filter and order.
    ''' </summary>
    Private strCondiciones As String
    ''' <summary>
    ''' Load and printing check Recibir before Surtir, while refresh checks Surtir first.
    ''' </summary>
    Public Surtir As Boolean
    Public Recibir As Boolean


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub frmMultiple_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim con As SqlConnection
        Dim clsCon As clsConexiones.clsConexiones
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader

        Dim Sql As String

        SplitContainer1.Orientation = Orientation.Horizontal
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50
        SplitContainer1.SplitterDistance = 250
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4


        ' These later assignments override the block above, so the splitter ends at a distance of
        ' 110.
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

        con = New SqlConnection
        clsCon = New clsConexiones.clsConexiones

        ' The reader below runs on con, so a True result is taken to mean the connection is open;
        ' on False the list stays empty and the title is not set.
        If clsCon.Conexion(con) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            clsCon = Nothing
            Sql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
            cmd = New System.Data.SqlClient.SqlCommand(Sql, con)
            dr = cmd.ExecuteReader

            Do While dr.Read
                ' NULL lines are skipped, so the list holds only distinct, sorted, non-null lines.
                If dr.Item(0) Is System.DBNull.Value = False Then
                    lstLineas.Items.Add(dr.Item(0))
                End If
            Loop
            dr.Close()
            con.Close()

            If Recibir = True Then
                Me.Text = "Reporte de pendientes por recibir"
            ElseIf Surtir = True Then
                Me.Text = "Reporte de pendientes por surtir"
            End If

        End If

    End Sub

    Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
        Dim Ayuda As AyudaInventario.clsAyudaInventario
        Ayuda = New AyudaInventario.clsAyudaInventario
        Ayuda.Mostrar("", False)

        If Ayuda.Ok Then
            Me.txtCodigoI.Texto = Ayuda.Codigo
            Me.txtCodigoI.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
        Dim Ayuda As AyudaInventario.clsAyudaInventario
        Ayuda = New AyudaInventario.clsAyudaInventario
        Ayuda.Mostrar("", False)

        If Ayuda.Ok Then
            Me.txtCodigoF.Texto = Ayuda.Codigo
            Me.txtCodigoF.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim con As SqlConnection
        Dim clsCon As clsConexiones.clsConexiones
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader

        Dim Sql As String
        Dim Marca As String

        con = New SqlConnection
        clsCon = New clsConexiones.clsConexiones

        If clsCon.Conexion(con) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            clsCon = Nothing
            Sql = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
            cmd = New System.Data.SqlClient.SqlCommand(Sql, con)
            dr = cmd.ExecuteReader
            ' The typed or selected brand is saved before the list is cleared, so it can be looked
            ' up again after the reload.
            Marca = Me.cboMarca.Text

            cboMarca.Items.Clear()
            Do While dr.Read
                If dr.Item(0) Is System.DBNull.Value = False Then
                    cboMarca.Items.Add(dr.Item(0))
                    ' The first brand is selected while loading; the selection is cleared again
                    ' below when no brand was chosen before the reload.
                    cboMarca.SelectedIndex = 0


                End If
            Loop
            BuscaEnCombo(cboMarca, Marca)
            ' Without this, the first brand selected during loading would stay in the text and
            ' silently become a filter on the next refresh.
            If Len(Marca) = 0 Then cboMarca.SelectedIndex = -1
            dr.Close()
            con.Close()
        End If

    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim Ayuda As AyudaProveedores.clsAyudaProveedores
        Ayuda = New AyudaProveedores.clsAyudaProveedores

        With Ayuda
            .Mostrar()
            If .Ok = True Then
                Me.txtProveedor.Texto = .Clave
            End If
        End With
        Ayuda = Nothing

        Me.txtProveedor.Enfoca()
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' The first call starts the clause with WHERE and later calls join with AND. Len of an empty
    ''' or Nothing Condicion is 0. Example: a code range and then a brand give " WHERE
    ''' INVENTARIO.CODIGO BETWEEN ... AND  INVENTARIO.MARCA ='X' ".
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
    ''' Builds an IN list from every selected line, with single quotes doubled. Selecting ABC and
    ''' D'E gives 'ABC','D''E'. With no selection Sql is left Nothing, which concatenates as an
    ''' empty string, so no line filter is added. It must run after all MeteCondicion calls, because
    ''' it picks WHERE or AND from Condicion.
    ''' </summary>
    Private Function MeteLineas() As String
        Dim Texto, Sql As String

        If Me.lstLineas.SelectedIndex = -1 Then

        Else
            Texto = ""
            For x = 0 To lstLineas.Items.Count - 1
                If lstLineas.GetSelected(x) = True Then
                    Texto = Texto & "'" & Replace(lstLineas.Items.Item(x).ToString, "'", "''") & "',"
                End If
            Next

            ' Drops the trailing comma. At least one item is selected in this branch, so Texto is
            ' never empty here.
            Texto = Mid(Texto, 1, Len(Texto) - 1)

            If Len(Condicion) = 0 Then
                Sql = " WHERE LINEA IN(" & Texto & ")"
            Else
                Sql = " AND LINEA IN(" & Texto & ")"
            End If

        End If

        Return Sql

    End Function


    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Sql, strCampo As String


        ' The code range needs both ends. If only one is filled the user is told which is missing
        ' and the query does not run.
        If Len(txtCodigoI.Texto) > 0 And Len(txtCodigoF.Texto) = 0 Then
            MsgBox("Debes especificar el código final.")
            Me.txtCodigoF.Enfoca()
            Exit Sub

        ElseIf Len(txtCodigoI.Texto) = 0 And Len(txtCodigoF.Texto) > 0 Then
            MsgBox("Debes especificar el código inicial.")
            Me.txtCodigoI.Enfoca()
            Exit Sub
        Else

            ' Reset so filters from a previous refresh do not pile up.
            Condicion = ""

            Cursor = Cursors.WaitCursor
            If Len(Me.txtCodigoI.Texto) > 0 Then
                ' BETWEEN is inclusive at both ends and compares the codes as strings.
                MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(Me.txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(Me.txtCodigoF.Texto, "'", "''") & "' ")
            End If

            If Len(cboMarca.Text) > 0 Then
                MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
            End If

            If Len(txtProveedor.Texto) > 0 Then
                MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
            End If

            strCondiciones = ""
            ' The sort column is the combo's text. Its items are the same names as the selected
            ' columns.
            strCondiciones = Condicion & MeteLineas() & " ORDER BY " & cboOrdenado.Text

            ' strCampo names both the pending column in the SELECT and the grid column that is
            ' formatted below.
            If Surtir = True Then
                strCampo = "PENDXSURTIR"
            ElseIf Recibir = True Then
                strCampo = "PENDXRECIBIR"
            End If


            Sql = "SELECT CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, " & strCampo & " FROM INVENTARIO " & strCondiciones

            Dim clsCon As clsConexiones.clsConexiones
            clsCon = New clsConexiones.clsConexiones

            Dim Tabla As DataTable

            Dim Conexion As SqlConnection
            Tabla = New DataTable
            Conexion = New SqlConnection
            ' The result of Conexion is not checked here, unlike on load.
            clsCon.Conexion(Conexion)
            Tabla = clsCon.LeerSQL(Sql, Conexion)

            Conexion.Close()
            grid.RowsDefaultCellStyle.BackColor = Color.White
            grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            grid.DataSource = Tabla
            grid.Refresh()
            ' Shows the pending quantity with thousands separators and two decimals, for example
            ' 1234.5 as 1,234.50.
            grid.Columns(strCampo).DefaultCellStyle.Format = "#,##0.00"
            grid.Columns(strCampo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.btnExpExcel.Enabled = True
            btnImprimir.Enabled = True
            Cursor = Cursors.Default

        End If

    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim rows As Integer
        rows = grid.Rows.Count - 1

        Dim dtBanderas As DataSet = New DataSet
        dtBanderas.Tables.Add()

        ' Copies header texts as column names, then each cell value by position, into a detached
        ' table that is written to Excel.
        For col As Integer = 0 To grid.ColumnCount - 1
            dtBanderas.Tables(0).Columns.Add(grid.Columns(col).HeaderText)
        Next

        For Row As Integer = 0 To grid.RowCount - 1
            Dim dtRow As DataRow = dtBanderas.Tables(0).NewRow()
            For col As Integer = 0 To grid.Columns.Count - 1
                dtRow(col) = grid.Rows(Row).Cells(col).Value
            Next
            dtBanderas.Tables(0).Rows.Add(dtRow)
        Next


        Dim xlAplicacion As New Microsoft.Office.Interop.Excel.Application
        Dim xlLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim xlHoja1 As Microsoft.Office.Interop.Excel.Worksheet
        xlLibro = xlAplicacion.Workbooks.Add
        xlHoja1 = xlLibro.ActiveSheet
        xlHoja1.Name = "Catálogo"

        Dim dt As DataTable = dtBanderas.Tables(0)
        Dim j As Integer = 0
        Dim i As Integer = 0

        ' Excel cells are 1-based, so headers go in row 1 and data row i goes in row i + 1 (the
        ' third record lands in row 4). Cells on the application addresses the active sheet, which
        ' is xlHoja1.
        For Each c As DataColumn In dt.Columns
            j += 1
            xlAplicacion.Cells(1, j) = c.ColumnName
        Next

        For Each r As DataRow In dt.Rows
            i += 1
            j = 0
            For Each c As DataColumn In dt.Columns
                j += 1
                xlAplicacion.Cells(i + 1, j) = r(c.ColumnName)
            Next

        Next


        xlHoja1.Columns.AutoFit()

        Dim continuar As Boolean = False
        Try

        Catch ex As Exception
            continuar = False
        End Try
        ' The workbook is left open and unsaved for the user once it is made visible.
        xlAplicacion.Visible = True

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        Dim clsCon As clsConexiones.clsConexiones
        Dim conex As SqlConnection
        Dim dsLista As DataSet
        Dim daMaestro As SqlDataAdapter
        Dim Sql As String
        'Var para frmRuta
        Dim fRuta As frmRuta
        Dim frmReporte As New ReportesImpresiones.clsReportesImpresiones
        frmReporte.Modo = ModoReporte.MULTIPLES
        ' frmRuta gets the report name, and after its dialog closes the code reads Ok and Formato
        ' from it.
        fRuta = New frmRuta

        If Recibir = True Then
            frmReporte.Titulo = "Listado de pendientes por recibir"
            fRuta.Reporte = "PENDXRECIBIR"
        ElseIf Surtir = True Then
            frmReporte.Titulo = "Listado de pendietes por surtir"
            fRuta.Reporte = "PENDXSURTIR"
        End If

        frmReporte.Periodo = ""

        fRuta.ShowDialog()

        ' Cancelling the dialog stops the print before any query or file is written.
        If fRuta.Ok = False Then Exit Sub

        Cursor = Cursors.WaitCursor

        ' SELECT * returns every inventory column, but with the same filter and order as the last
        ' refresh.
        Sql = "SELECT * FROM INVENTARIO " & strCondiciones

        clsCon = New clsConexiones.clsConexiones
        conex = New SqlConnection
        clsCon.Conexion(conex)
        dsLista = New DataSet
        daMaestro = New SqlDataAdapter(Sql, conex)
        daMaestro.Fill(dsLista)
        ' WriteXml uses the table name for element names, so the records are written as INVENTARIO
        ' elements.
        dsLista.Tables(0).TableName = "INVENTARIO"
        conex.Close()
        conex = Nothing

        Dim Ruta As String
        Ruta = AppPath()
        ' The file goes to an XML folder at the root of the application's drive, for example an
        ' application in C:\App gives C:\XML\REPINVENTARIO.xml. Each print overwrites it.
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\REPINVENTARIO.xml"
        ' WriteSchema stores the column definitions alongside the data, so a reader of the file
        ' can rebuild the table with its types.
        dsLista.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default

        ' The report class gets the chosen format and the path of the XML file just written.
        frmReporte.SeleccionFormato(fRuta.Formato, Ruta)
        frmReporte = Nothing

    End Sub
End Class
