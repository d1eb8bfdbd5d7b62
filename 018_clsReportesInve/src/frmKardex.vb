' Shows the stock movement history of one item, whose code the caller must place in the public
' Codigo field. Toolbar buttons query VISTA_KARDEX for that code between the form's two dates,
' optionally filtered by movement type, and bind the result to the grid. Entering a grid row
' recomputes running totals from the first row down to that row. The print button writes the
' item's INVENTARIO and MINV rows to an XML file for the report class, and the Excel button copies
' the grid as currently shown into a new worksheet.
Imports ClassLibrary1
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports ReportesImpresiones.clsReportesImpresiones
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop

Public Class frmKardex
    Public Codigo As String

    Private Sub frmKardex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The default range runs from January 1 of the current year to the date DameFecha returns.
        txtFechaI.Fecha = CDate("01/01/" & Year(Date.Now))
        txtFechaF.Fecha = DameFecha()

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim Cnn As New SqlConnection
        Dim Comm As New SqlCommand
        Dim DR As SqlDataReader
        Dim Adp As SqlDataAdapter
        Dim Dt As DataTable
        Dim Cmd As SqlCommand
        Dim cx As New clsConexiones.clsConexiones
        Dim cont As Integer = 0
        Dim valores() As String
        Dim fechaI As Date
        Dim fechaF As Date


        ' If no connection is obtained the click does nothing and the grid keeps its previous
        ' contents.
        If cx.Conexion(Cnn) = False Then
            Exit Sub
        End If

        fechaI = txtFechaI.Fecha
        fechaF = txtFechaF.Fecha


        Dim Sql As String = ""
        ' The button Tag picks the filter: 0 shows every movement type, 2 restricts to four sale
        ' types, and any other positive tag restricts to the single type bound to @TD.
        If e.Button.Tag = 0 Then
            Sql = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod"

        ElseIf e.Button.Tag = 2 Then
            Sql = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD1, @TD2, @TD3, @TD4) "
        ElseIf e.Button.Tag > 0 Then
            Sql = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD) "
        End If

        ' Ascending date order matters because RowEnter sums rows from the top, so each row's
        ' totals cover movements up to that date.
        Sql &= " ORDER BY FECHA ASC"

        Comm = New SqlCommand(Sql, Cnn)

        ' The parameters added here must match the placeholders chosen above: four for tag 2, one
        ' for other positive tags, none for 0.
        If e.Button.Tag = 2 Then
            Comm.Parameters.Add("@TD1", SqlDbType.VarChar)
            Comm.Parameters.Add("@TD2", SqlDbType.VarChar)
            Comm.Parameters.Add("@TD3", SqlDbType.VarChar)
            Comm.Parameters.Add("@TD4", SqlDbType.VarChar)
        ElseIf e.Button.Tag > 0 Then
            Comm.Parameters.Add("@TD", SqlDbType.VarChar)
        End If

        'Recuperar las sentencias de busqueda
        ReDim valores(1)

        valores(0) = "PV"
        valores(1) = "FC"

        ' For example, tag 5 binds @TD to "TR", so the query becomes TD IN('TR') and only
        ' transfers appear.
        Select Case e.Button.Tag
            Case 0
                'Sin valor
            Case 1
                Comm.Parameters("@TD").Value = "CM"   'Compras
            Case 2
                Comm.Parameters("@TD1").Value = "F"    'Factura Cliente Mostrador
                Comm.Parameters("@TD2").Value = "R"    'Factura Cliente por Pedido
                Comm.Parameters("@TD3").Value = "PV"   'Notas de Ventas
                Comm.Parameters("@TD4").Value = "V"    'Ventas
            Case 4
                Comm.Parameters("@TD").Value = "ES"   'Entrasas/salidas
            Case 5
                Comm.Parameters("@TD").Value = "TR"   'Traspasos
        End Select

        Comm.Parameters.Add("@Cod", SqlDbType.VarChar)
        Comm.Parameters("@Cod").Value = Codigo

        ' Both bounds are sent as dates without a time part, and BETWEEN includes both ends.
        Comm.Parameters.Add("@FechaI", SqlDbType.Date)
        Comm.Parameters("@FechaI").Value = fechaI

        Comm.Parameters.Add("@FechaF", SqlDbType.Date)
        Comm.Parameters("@FechaF").Value = fechaF


        Adp = New SqlDataAdapter(Comm)
        Dt = New DataTable
        ' The whole result is loaded into a disconnected table before the connection is closed, so
        ' the grid does not depend on the connection afterwards.
        Adp.Fill(Dt)
        Cnn.Close()

        gridKardex.DataSource = Dt
        gridKardex.Refresh()

        gridKardex.RowsDefaultCellStyle.BackColor = Color.White
        gridKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue


        ' These lookups by name require the view to return COSTO, PRECIO, CANTIDAD and FECHA
        ' columns; a missing one throws here.
        gridKardex.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        Dim frm As New frmRuta
        frm.ShowDialog()

        ' When the format dialog is not confirmed, printing stops before any query runs.
        If frm.Ok = False Then
            frm = Nothing
            Exit Sub
        End If

        Dim Formato As String = frm.Formato
        frm = Nothing

        Dim Cnn As New SqlConnection
        Dim Cx As New clsConexiones.clsConexiones
        Cx.Conexion(Cnn)

        Dim Sql As String = "SELECT * FROM INVENTARIO WHERE CODIGO=@Cod"

        ' One batch with two SELECTs fills two tables in order, item header first and its
        ' movements second, which the renames below depend on.
        Sql &= ";SELECT  *  FROM MINV WHERE CODIGO = @Cod ORDER BY ID"

        Dim Ds As New DataSet

        Dim Adp As New SqlDataAdapter(Sql, Cnn)
        ' When Codigo is Nothing, an empty string is sent instead.
        Adp.SelectCommand.Parameters.Add("@Cod", SqlDbType.VarChar).Value = If(Codigo, "")
        Adp.Fill(Ds)

        Ds.Tables(0).TableName = "INVENTARIO"
        Ds.Tables(1).TableName = "DETALLE"

        Cnn = Nothing

        Dim Archivo As String

        Archivo = AppPath()
        ' The file is written to an XML folder at the root of the drive holding the application
        ' path; WriteSchema keeps column types so the tables can be rebuilt from the file.
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\DevCompra.xml"
        Ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        Dim r As New clsReportesImpresiones

        r.Modo = clsReportesImpresiones.ModoReporte.Inventarios
        r.Titulo = "Impresión de Kardex"
        r.Periodo = ""
        ' The report class receives the chosen format and the XML path; the form closes once it
        ' returns.
        r.SeleccionFormato(Formato, Archivo)
        r = Nothing

        Close()

    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        ExportaExcel()

    End Sub

    Private Sub gridKardex_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.RowEnter

        ' Each entered row triggers a full re-sum over rows 0 through it. Rows with a null
        ' CANTIDAD are skipped; every other quantity adds to the balance and to one bucket: CM to
        ' purchases, F or R to sales, otherwise positive to entries and negative to outputs.
        ' Example: CM 10, F -3, ES 5, TR -2 gives balance 10, purchases 10, sales -3, entries 5,
        ' outputs -2.
        Dim FilaA As Integer = e.RowIndex
        Dim conta As Double
        Dim i As Integer
        Dim contCom As Double
        Dim contVta As Double
        Dim contES As Double
        Dim contTr As Double
        Dim tipoMov As String

        For i = 0 To FilaA

            If Not gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value Is DBNull.Value Then

                conta += Val(gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value)

                tipoMov = gridKardex(gridKardex.Columns("TD").Index, i).Value

                If gridKardex(gridKardex.Columns("TD").Index, i).Value = "CM" Then
                    contCom += Val(gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value)
                ElseIf tipoMov = "F" Or tipoMov = "R" Or tipoMov = "R" Then
                    contVta += Val(gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value)
                ElseIf gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value > 0 Then
                    contES += Val(gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value)
                ElseIf gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value < 0 Then
                    contTr += Val(gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value)
                End If

            End If

        Next
        txtExistenciaKardex.Valor = conta
        txtTotalComp.Valor = contCom
        txtTotalVtas.Valor = contVta
        txtEntradas.Valor = contES
        txtSalidas.Valor = contTr

    End Sub

    ''' <summary>
    ''' Copies the grid into an intermediate table whose columns are named by header text, then
    ''' writes the headers to row 1 and each data row from row 2 on, one cell at a time through
    ''' Excel interop. Any exception ends the export without a message.
    ''' </summary>
    Private Sub ExportaExcel()
        Dim b As Boolean
        Try
            Dim myTable As DataTable, myRow As DataRow, myColum As DataColumn
            Dim myDataSet As New DataSet
            myDataSet.Tables.Add()

            'Exporta columnas para el ejemplo
            For columns As Integer = 0 To Me.gridKardex.ColumnCount - 1 Step 1
                myDataSet.Tables(0).Columns.Add(Me.gridKardex.Columns(columns).HeaderText)  ' Columnas del DataGrid
            Next

            'exporta filas
            For row As Integer = 0 To Me.gridKardex.RowCount - 1 Step 1
                myRow = myDataSet.Tables(0).NewRow()
                For c As Integer = 0 To Me.gridKardex.Columns.Count - 1 Step 1
                    myRow(c) = Me.gridKardex.Rows(row).Cells(c).Value
                Next
                myDataSet.Tables(0).Rows.Add(myRow)
            Next

            Dim x As New Excel.Application
            Dim b2 As Excel.Workbook
            Dim w As Excel.Worksheet
            b2 = x.Workbooks.Add
            w = b2.ActiveSheet
            w.Name = "Listado"

            'Transportacion a Excel
            myTable = myDataSet.Tables(0)
            Dim columnas As Integer = 0
            Dim fila As Integer = 0

            For Each myColum In myTable.Columns
                columnas = columnas + 1
                ' Cells on the application object resolve to the active sheet, which is the new
                ' "Listado" worksheet.
                x.Cells(1, columnas) = myColum.ColumnName 'Columnas
            Next

            For Each myRow In myTable.Rows
                fila = fila + 1 : columnas = 0
                For Each myColum In myTable.Columns
                    columnas = columnas + 1
                    x.Cells(fila + 1, columnas) = myRow(myColum.ColumnName)
                Next
            Next
            w.Columns.AutoFit()
            b = False
            Try
            Catch ex As Exception
                b = False
            End Try
            ' Excel is shown only after all cells are filled, leaving the unsaved workbook open
            ' for the user.
            x.Visible = True

        Catch ex As Exception

        End Try

    End Sub

    Private Sub gridKardex_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellContentClick

    End Sub

    Private Sub Panel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub
End Class
