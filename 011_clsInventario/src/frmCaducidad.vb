' Lists inventory items whose description carries a lot marker and an expiry marker, splitting
' each description into a lot and an expiry date, and exports either result grid to a new Excel
' workbook. Button1_Click rebuilds both grids, queries INVENTARIO and passes each row to MeteLote.
' MeteLote appends a parsed row to grid or, when parsing throws, a raw row to gridError.
' btnAceptar_Click (through ExportaExcel) and Button2_Click copy grid and gridError into a
' DataTable and write it cell by cell to an Excel sheet. Export only shows what the last search
' left in the grids, so a search must come first.
Imports System.Data.SqlClient

Public Class frmCaducidad


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' Columns are rebuilt on every search; their names are the keys MeteLote writes cells by,
        ' and their order fixes which Excel columns ExportaExcel formats as text (A is CODIGO, D
        ' is LOTE).
        grid.Columns.Clear()
        grid.Columns.Add("CODIGO", "CODIGO")
        grid.Columns.Add("DESCRIPCION", "DESCRIPCION")
        grid.Columns.Add("EXIST", "EXIST")
        grid.Columns.Add("LOTE", "LOTE")
        grid.Columns.Add("CADUCIDAD", "CADUCIDAD")


        gridError.Columns.Clear()
        gridError.Columns.Add("CODIGO", "CODIGO")
        gridError.Columns.Add("DESCRIPCION", "DESCRIPCION")
        gridError.Columns.Add("EXIST", "EXIST")

        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        oConexion.Conexion(Cnn)
        Try
        Dim Aux As String = ""
        ' When chkExist is ticked, rows with zero stock are dropped; the clause is appended after
        ' the LIKE filters, so it must begin with AND.
        If chkExist.Checked = True Then
            Aux = " AND EXISTENCIA<>0 "
        End If

        Dim tmptable As New DataTable
        ' The LIKE filters keep only descriptions containing both "C-" and "L-", the markers
        ' MeteLote splits on.
        tmptable = oConexion.LeerSQL("SELECT CODIGO, DESCRIPCION, EXISTENCIA FROM INVENTARIO WHERE DESCRIPCION LIKE '%C-%' AND DESCRIPCION LIKE '%L-%' " & Aux, Cnn)

        Dim dr As DataRow


        ' The progress bar is reset only when rows came back; its maximum is one above the row
        ' count, so after the loop the value stands at the row count.
        If tmptable.Rows.Count <> 0 Then
            PBar.Value = 0
            PBar.Maximum = tmptable.Rows.Count + 1
        End If

        For Each dr In tmptable.Rows

            ' EXISTENCIA is converted to Double here, at the call, so a value that cannot convert
            ' fails before MeteLote's own Catch can route it to gridError.
            MeteLote(dr.Item("DESCRIPCION").ToString, dr.Item("CODIGO").ToString, dr.Item("EXISTENCIA"))

            PBar.Value += 1
            PBar.Refresh()
        Next


        Finally
            ' The connection is closed whether the query or the row loop throws; the exception
            ' still leaves the handler.
            Cnn.Close()
        End Try


    End Sub

    ''' <summary>
    ''' The lot is the text between the first "L-" and the last "C-"; the expiry is the text after
    ''' the last "C-", read as month/year. Example "TABLETAS L-A123 C-05/2025": "L-" is at 10 so
    ''' Pos1=12, and the last "C-" is at 17 so Pos2=5. Mid gives "A123 ", trimmed to "A123". CV
    ''' becomes "01/05/2025", which under a day-first culture is 1 May 2025.
    ''' </summary>
    Private Sub MeteLote(ByVal Aux As String, ByVal Codigo As String, ByVal Existencia As Double)

        Dim Pos As Integer
        Try


            If InStr(Aux, "L-") > 0 Then
                Dim Pos1 As Integer = InStr(Aux, "L-") + 2

                ' If the last "C-" comes before "L-", Pos2 is negative and Mid throws, so the row
                ' lands in gridError.
                Dim Pos2 As Integer = InStrRev(Aux, "C-") - Pos1
                Dim LV As String = Trim(Mid(Aux, Pos1, Pos2))

                Pos1 = InStrRev(Aux, "C-") + 2
                Dim CV As String = Mid(Aux, Pos1)
                CV = "01/" & CV

                ' The implicit String-to-Date conversion follows the current culture; text that
                ' does not parse throws and sends the row to gridError.
                Dim FechaTmp As Date = CV
                Dim FechaOp As String = FechaTmp.ToString("yyyyMMdd")

                grid.Rows.Add()

                ' The newly added row is taken to be the last row in the grid.
                Pos = grid.Rows.Count - 1

                grid.Item("CODIGO", Pos).Value = Codigo
                grid.Item("DESCRIPCION", Pos).Value = Aux
                grid.Item("EXIST", Pos).Value = Existencia
                grid.Item("LOTE", Pos).Value = LV
                grid.Item("CADUCIDAD", Pos).Value = FechaTmp.ToString("dd/MMM/yy")
                Pos += 1

            End If

        Catch ex As Exception
            ' Parsing finishes before grid.Rows.Add, so a failure never leaves a half-filled row
            ' in grid; the unparsed description, code and stock are listed here instead.
            gridError.Rows.Add()
            Pos = gridError.Rows.Count - 1
            gridError.Item("CODIGO", Pos).Value = Codigo
            gridError.Item("DESCRIPCION", Pos).Value = Aux
            gridError.Item("EXIST", Pos).Value = Existencia


        End Try


    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()

    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click

        ExportaExcel()

    End Sub
    ''' <summary>
    ''' Copies grid into a DataTable whose columns take the grid header texts, then writes it to a
    ''' new Excel instance. Headers go in row 1 and data starts at row 2, since Excel cells are
    ''' 1-based.
    ''' </summary>
    Private Sub ExportaExcel()
        Me.Cursor = Cursors.WaitCursor
        Dim nFilas As Integer = grid.Rows.Count - 1
        Dim nColumnas As Integer = grid.ColumnCount - 1 ' ** el resto de las columnas
        Dim datSet As New DataSet()

        datSet.Tables.Add()
        ' Las cabeceras de las columnas
        For c As Integer = 0 To nColumnas
            datSet.Tables(0).Columns.Add(grid.Columns(c).HeaderText)

        Next
        ' Las filas
        For f As Integer = 0 To grid.RowCount - 1
            Dim rowNueva As DataRow = datSet.Tables(0).NewRow()
            For c As Integer = 0 To grid.Columns.Count - 1
                rowNueva(c) = grid.Rows(f).Cells(c).Value
            Next
            datSet.Tables(0).Rows.Add(rowNueva)
        Next

        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim xlHoja As Microsoft.Office.Interop.Excel.Worksheet

        ' Una instancia a la aplicacion Excel.
        xlApp = New Microsoft.Office.Interop.Excel.Application

        ' Añadir un libro con una hoja.
        xlLibro = xlApp.Workbooks.Add
        xlHoja = xlLibro.ActiveSheet

        ' Poner un nombre a cada hoja de trabajo.
        xlHoja.Name = "Hoja1"


        ' Rellenar una hoja.
        Dim wsTable As DataTable = datSet.Tables(0)
        Dim iCol As Integer = 0 ' Excel indexada a 1! ** Insertamos la 1ª fila con los nombres de columna
        Dim columna As DataColumn
        For Each columna In wsTable.Columns
            iCol = iCol + 1
            xlApp.Cells(1, iCol) = columna.ColumnName
        Next

        ' Insertamos los valores de Datatable en la hoja de cálculo y damos formato a las columnas necesarias
        Dim j As Integer = 0
        Dim strColumnName As String
        While wsTable.Columns(j).ColumnName <> "CODIGO" And wsTable.Columns(j).ColumnName <> "LOTE"
            j = j + 1
        End While

        ' Chr(65) is "A" and Chr(68) is "D", which are CODIGO and LOTE in the grid's column order.
        ' They get text format "@" before any value is written, so Excel keeps codes and lots as
        ' typed instead of turning them into numbers or dates.
        strColumnName = (Chr(65) & ":" & Chr(65))
        xlApp.Range(strColumnName).Select()
        xlApp.Selection.NumberFormat = "@"

        strColumnName = (Chr(68) & ":" & Chr(68))
        xlApp.Range(strColumnName).Select()
        xlApp.Selection.NumberFormat = "@"


        Dim iRow As Integer = 0
        Dim row As DataRow
        For Each row In wsTable.Rows
            iRow = iRow + 1
            iCol = 0
            For Each columna In wsTable.Columns
                iCol = iCol + 1
                ' Each cell is written through a separate interop call, so export time grows with
                ' rows times columns.
                xlApp.Cells(iRow + 1, iCol) = row(columna.ColumnName)
            Next
        Next


        xlHoja.Columns.AutoFit()

        Dim exito As Boolean = False
        Try
        Catch ex As Exception
            exito = False
        End Try

        ' Y mostramos la aplicacion Excel.
        xlApp.Visible = True
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs the same export as ExportaExcel on gridError; only column A (CODIGO) gets text format,
    ''' since this grid has no lot column.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Cursor = Cursors.WaitCursor
        Dim nFilas As Integer = gridError.Rows.Count - 1
        Dim nColumnas As Integer = gridError.ColumnCount - 1 ' ** el resto de las columnas
        Dim datSet As New DataSet()

        datSet.Tables.Add()
        ' Las cabeceras de las columnas
        For c As Integer = 0 To nColumnas
            datSet.Tables(0).Columns.Add(gridError.Columns(c).HeaderText)

        Next
        ' Las filas
        For f As Integer = 0 To gridError.RowCount - 1
            Dim rowNueva As DataRow = datSet.Tables(0).NewRow()
            For c As Integer = 0 To gridError.Columns.Count - 1
                rowNueva(c) = gridError.Rows(f).Cells(c).Value
            Next
            datSet.Tables(0).Rows.Add(rowNueva)
        Next

        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim xlHoja As Microsoft.Office.Interop.Excel.Worksheet

        ' Una instancia a la aplicacion Excel.
        xlApp = New Microsoft.Office.Interop.Excel.Application

        ' Añadir un libro con una hoja.
        xlLibro = xlApp.Workbooks.Add
        xlHoja = xlLibro.ActiveSheet

        ' Poner un nombre a cada hoja de trabajo.
        xlHoja.Name = "Hoja1"


        ' Rellenar una hoja.
        Dim wsTable As DataTable = datSet.Tables(0)
        Dim iCol As Integer = 0 ' Excel indexada a 1! ** Insertamos la 1ª fila con los nombres de columna
        Dim columna As DataColumn
        For Each columna In wsTable.Columns
            iCol = iCol + 1
            xlApp.Cells(1, iCol) = columna.ColumnName
        Next

        ' Insertamos los valores de Datatable en la hoja de cálculo y damos formato a las columnas necesarias
        Dim j As Integer = 0
        Dim strColumnName As String
        While wsTable.Columns(j).ColumnName <> "CODIGO" And wsTable.Columns(j).ColumnName <> "LOTE"
            j = j + 1
        End While

        strColumnName = (Chr(65) & ":" & Chr(65))
        xlApp.Range(strColumnName).Select()
        xlApp.Selection.NumberFormat = "@"


        Dim iRow As Integer = 0
        Dim row As DataRow
        For Each row In wsTable.Rows
            iRow = iRow + 1
            iCol = 0
            For Each columna In wsTable.Columns
                iCol = iCol + 1
                xlApp.Cells(iRow + 1, iCol) = row(columna.ColumnName)
            Next
        Next


        xlHoja.Columns.AutoFit()

        Dim exito As Boolean = False
        Try
        Catch ex As Exception
            exito = False
        End Try

        ' Y mostramos la aplicacion Excel.
        xlApp.Visible = True
        Me.Cursor = Cursors.Default

    End Sub
End Class
