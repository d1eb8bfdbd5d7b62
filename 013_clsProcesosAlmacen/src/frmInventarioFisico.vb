' Shows the rows returned by strSQL in a grid and adds three columns for a physical count and its
' positive and negative adjustments. The user may edit only the count column. Each finished edit
' recomputes that row's adjustment against its EXISTENCIA value. The GUARDAR toolbar button copies
' the grid into a new visible Excel workbook, and BUSCAR opens a frmBuscar window. strSQL must be
' set before the form loads.
Imports Microsoft.Office.Interop

Public Class frmInventarioFisico

    ''' <summary>
    ''' Read once in the Load handler, so it must be assigned before the form is shown.
    ''' </summary>
    Public strSQL As String
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)

    End Sub
    Private Sub frmInventarioFisico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cls As New clsConexiones.clsConexiones
        Dim Sqlcon As New SqlClient.SqlConnection
        ' If no connection can be opened, the form stays open with an empty grid.
        If cls.Conexion(Sqlcon) = False Then
            Exit Sub
        End If
        Dim Tabla As New DataTable


        Tabla = cls.LeerSQL(strSQL, Sqlcon)
        Sqlcon.Close()
        ' Columns added by name alone are string columns, so counts and adjustments are stored as
        ' text.
        Tabla.Columns.Add("CONTEO")
        Tabla.Columns.Add("AJUSTE POS")
        Tabla.Columns.Add("AJUSTE NEG")

        Grid.DataSource = Tabla

    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        ' Only CONTEO can be edited; every other column, including the computed adjustments, has
        ' its edit cancelled.
        Select Case Grid.Columns(e.ColumnIndex).Name
            Case "CONTEO"

            Case Else
                e.Cancel = True
        End Select


    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Columna As String = Grid.Columns(e.ColumnIndex).Name
        Dim ExistReal, Conteo, AjustePOS, AjusteNEG As Integer
        Dim Existencia, Cantidad As Double

        ' The query must return a column named EXISTENCIA, since the comparison reads it by name.
        ExistReal = Grid.Columns("EXISTENCIA").Index
        Conteo = Grid.Columns("CONTEO").Index
        AjustePOS = Grid.Columns("AJUSTE POS").Index
        AjusteNEG = Grid.Columns("AJUSTE NEG").Index


        ' Val reads the leading number in the text, so an empty count is taken as 0.
        Existencia = Val(Grid.Item(ExistReal, e.RowIndex).Value)
        Cantidad = Val(Grid.Item(Conteo, e.RowIndex).Value)

        ' For example, with stock 10, a count of 12 puts 2 in AJUSTE POS, a count of 7 puts 3 in
        ' AJUSTE NEG, and a count of 10 blanks both, so only one adjustment column ever holds a
        ' value.
        If Existencia = Cantidad Then
            Grid.Item(AjustePOS, e.RowIndex).Value = ""
            Grid.Item(AjusteNEG, e.RowIndex).Value = ""

        ElseIf Existencia < Cantidad Then
            'entonces se sume la cantidad
            Grid.Item(AjustePOS, e.RowIndex).Value = Cantidad - Existencia
            Grid.Item(AjusteNEG, e.RowIndex).Value = ""

        ElseIf Existencia > Cantidad Then
            'entonces se resta la cantidad
            Grid.Item(AjustePOS, e.RowIndex).Value = ""
            Grid.Item(AjusteNEG, e.RowIndex).Value = Existencia - Cantidad

        End If

    End Sub

    Private Sub ToolBar1_ButtonClick_1(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Tag holds the button's action name and is compared as text.
        Select Case e.Button.Tag
            Case "GUARDAR"
                ExportaExcel()
                'Exportar a excel
            Case "BUSCAR"
                Dim F As New frmBuscar
                F.Show()
        End Select

    End Sub


    Private Sub ExportaExcel()

        Try
            'Creamos un nuevo DataSet para realizar las operaciones en él . . .

            Dim ds As New DataSet
            ds.Tables.Add()



            'Agregamos las columnas que contendrá nuestra tabla de datos . . .

            For i As Integer = 0 To (Grid.ColumnCount - 1)
                ' Grid header texts become the staging table's column names, so two columns with
                ' the same header would raise an error here.
                ds.Tables(0).Columns.Add(Grid.Columns(i).HeaderText)
            Next

            'Agregamos las datos a las columnas correspondientes . . .

            For j As Integer = 0 To (Grid.RowCount - 1)
                Dim row As DataRow = ds.Tables(0).NewRow

                For k As Integer = 0 To (Grid.Columns.Count - 1)
                    row(k) = Grid.Rows(j).Cells(k).Value
                Next
                ds.Tables(0).Rows.Add(row)
            Next

            'Creamos un objeto Excel para comenzar a trabajar con él . . .

            'Creando el libro de trabajo (Instanciación)
            Dim app As New Microsoft.Office.Interop.Excel.Application
            Dim wb As Excel.Workbook = app.Workbooks.Add
            Dim ws As Excel.Worksheet = wb.ActiveSheet


            'Cambiamos el nombre por defect de la hoja de CALCULO ACTIVA . . .
            ws.Name = "INVENTARIO_FISICO"


            Dim Tabla As DataTable = ds.Tables(0)

            'Codigo para exportar columnas del Datagrid

            Dim cellcol As Integer = 0
            Dim cellrow As Integer = 0


            'Agregamos los datos de las columnas al libro de calculo activo . . .

            For Each column As DataColumn In Tabla.Columns
                'Escribimos su encabezado primero . . .
                cellcol = cellcol + 1
                ' Excel cells are 1-based, so headers fill row 1 from column 1.
                app.Cells(1, cellcol) = column.ColumnName
            Next

            'Codigo para exportar filas del Datagrid

            'Agregamos los datos de las filas al libro de calculo activo . . .

            For Each row As DataRow In Tabla.Rows
                cellrow = cellrow + 1
                cellcol = 0

                For Each column As DataColumn In Tabla.Columns
                    cellcol = cellcol + 1
                    ' Data is shifted down one row below the headers; the first grid row lands in
                    ' sheet row 2.
                    app.Cells(cellrow + 1, cellcol) = row(column.ColumnName)
                Next
            Next

            ws.Columns.AutoFit()

            Dim result As Boolean = False
            Try
            Catch ex As Exception
                result = False
            End Try

            ' The workbook is shown to the user rather than saved, so saving is left to them in
            ' Excel.
            app.Visible = True
            If System.Runtime.InteropServices.Marshal.IsComObject(app) Then
                ' COM references are released sheet first, then workbook, then application, and a
                ' collection is forced so these references no longer hold the Excel process.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(ws)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(wb)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(app)
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If

        Catch ex As Exception

            ' Any failure while building or exporting is only reported in a message box.
            MsgBox(ex.Message)

        End Try

    End Sub


End Class
