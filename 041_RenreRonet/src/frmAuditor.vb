''' <summary>
''' Compares each inventory item's stored stock with the sum of its movement records, and can
''' rewrite the stored figures to match. btnRefresh fills the grid with type 'I' items, showing the
''' stored EXISTENCIA beside the summed EXISTMINV. btnAceptar walks the grid rows and, over the
''' shared form-level connection cnl, updates INVENTARIO where the two figures differ. It then
''' deletes each item's EXISTENCIAS rows and calls CuadraExistencias to rebuild them per origin
''' warehouse. ExportaExcel copies the grid into a DataTable and writes it cell by cell into a new
''' Excel sheet.
''' </summary>
Public Class frmAuditor
    Dim cnl As New SqlClient.SqlConnection
    Dim cls As New clsConexiones.clsConexiones

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim SQL As String
        ' The inner join leaves out items with no MINV rows, so they never reach the grid. TIPO is
        ' grouped only so that HAVING can keep type 'I' items. EXISTMINV adds every movement
        ' quantity of the item across all warehouses.
        SQL = "SELECT     TOP (100) PERCENT dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.EXISTENCIA, SUM(dbo.MINV.CANTIDAD) AS EXISTMINV " & _
              "FROM         dbo.INVENTARIO INNER JOIN " & _
              " dbo.MINV ON dbo.INVENTARIO.CODIGO = dbo.MINV.CODIGO " & _
              " GROUP BY dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.TIPO, dbo.INVENTARIO.EXISTENCIA " & _
              " HAVING      (dbo.INVENTARIO.TIPO = 'I') " & _
              "ORDER BY dbo.INVENTARIO.CODIGO"


        Dim cn As New clsConexiones.clsConexiones
        Dim ccn As New SqlClient.SqlConnection
        cn.Conexion(ccn)
        Dim dt As New DataTable
        dt = cn.LeerSQL(SQL, ccn)
        ccn.Close()

        Grid.DataSource = dt
        Grid.Refresh()
    End Sub
    Private Sub ExportaExcel()
        Dim regs As Integer
        regs = Grid.Rows.Count - 1

        Dim CataTemp As New DataSet
        CataTemp.Tables.Add()

        For i = 0 To Grid.ColumnCount - 1
            CataTemp.Tables(0).Columns.Add(Grid.Columns(i).HeaderText)
        Next

        Dim dr As DataRow

        ' Grid values are copied into a plain table with the grid's header texts as column names,
        ' so the sheet shows the same headings.
        For h = 0 To Grid.RowCount - 1

            dr = CataTemp.Tables(0).NewRow()

            For c = 0 To Grid.Columns.Count - 1
                dr.Item(c) = Grid.Rows(h).Cells(c).Value
            Next
            CataTemp.Tables(0).Rows.Add(dr)
        Next

        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        xlApp = CreateObject("Excel.Application")

        Dim xlBook As Microsoft.Office.Interop.Excel.Workbook
        xlBook = xlApp.Workbooks.Add()


        Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet = CType(xlBook.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)

        xlSheet.Name = "Catálogo"
        With CataTemp.Tables(0)
            Dim cnt As Integer = 0
            Dim fil As Integer = 0
            For Each dc As DataColumn In .Columns
                cnt = cnt + 1
                ' Row 1 holds the headers, so data row fil is written to sheet row fil + 1. For
                ' example, the first data row goes to row 2. Cells on xlApp address the active
                ' sheet, which is xlSheet.
                xlApp.Cells(1, cnt) = dc.ColumnName
            Next
            For Each row As DataRow In .Rows
                fil = fil + 1
                cnt = 0
                For Each dc As DataColumn In .Columns
                    cnt = cnt + 1
                    xlApp.Cells(fil + 1, cnt) = row.Item(dc.ColumnName)
                Next
            Next
        End With
        xlSheet.Columns.AutoFit()

        Dim tBol As Boolean = False
        Try

        Catch ex As Exception
            tBol = False

        End Try

        ' The workbook is only shown, not saved, so saving it is left to the user.
        xlApp.Visible = True

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes one EXISTENCIAS row per origin warehouse with the item's summed movements. Needs cnl
    ''' already open and the item's rows emptied first, or rows repeat.
    ''' </summary>
    Private Sub CuadraExistencias(ByVal Codigo As String)
        Dim dt As New DataTable
        ' Grouping by CODIGO and filtering it in HAVING limits the result to this item, with one
        ' sum per origin warehouse. For example, movements of 5 and -2 in one warehouse give EXIST
        ' 3.
        dt = cls.LeerSQL("SELECT     TOP (100) PERCENT BOD_ORIGEN, SUM(CANTIDAD) AS EXIST FROM MINV " & _
                         "GROUP BY BOD_ORIGEN, CODIGO " & _
                         " HAVING   CODIGO = '" & Replace(Codigo, "'", "''") & "'", cnl)
        Dim strSQL As String

        For Each r As DataRow In dt.Rows
            ' The warehouse value is quoted as text, while the summed quantity is written unquoted
            ' as a number.
            strSQL = "insert into existencias (Codigo, Bodega, Existencia) values ('" & Replace(Codigo, "'", "''") & "','" & r.Item("BOD_ORIGEN") & "'," & r.Item("EXIST") & ")"
            cls.EjecutaSQL(strSQL, cnl)
        Next
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        btnAceptar.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Try

        ' cnl must be open before the loop because CuadraExistencias reads and writes through the
        ' same connection.
        cls.Conexion(cnl)

        ' Each listed item's per-warehouse rows are cleared just before they are rebuilt; items
        ' not in the grid keep theirs.

        Dim Codigo As String
        Dim iExist As Double
        Dim iMinv As Double

        ' If Mostrar was never pressed the grid is empty and nothing is changed.
        For i = 0 To Grid.Rows.Count - 1
            ' Cells are found by column name, so these names must match the aliases in the
            ' btnRefresh query.
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            iMinv = Grid.Item(Grid.Columns("EXISTMINV").Index, i).Value
            iExist = Grid.Item(Grid.Columns("EXISTENCIA").Index, i).Value

            ' Only differing items are updated. For example, EXISTENCIA 10 and EXISTMINV 8 sets
            ' the stored stock to 8.
            If Not iExist = iMinv Then
                cls.EjecutaSQL("UPDATE INVENTARIO SET EXISTENCIA=" & iMinv & " WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cnl)
            End If

            ' The delete and rebuild run for every listed item, even when the totals already
            ' match.
            cls.EjecutaSQL("DELETE FROM EXISTENCIAS WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cnl)
            CuadraExistencias(Codigo)
        Next
        cnl.Close()

        Me.Cursor = Cursors.Default

        MsgBox("Actualización terminada con éxito.")
        Finally
            ' The Finally block closes cnl and restores the cursor and button even when a
            ' statement throws partway through.
            cnl.Close()
            Me.Cursor = Cursors.Default
            btnAceptar.Enabled = True
        End Try

    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        ExportaExcel()
    End Sub
End Class
