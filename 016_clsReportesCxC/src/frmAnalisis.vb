' Builds an accounts-receivable aging analysis. Refresh reads receivable header rows with status
' 'A' dated up to a chosen cut-off date, optionally filtered by salesperson, company, zone and
' client range. It spreads each document's balance across seven past-due and upcoming buckets
' sized by an interval in days. In grid, each client gets one row, with the buckets in columns 2
' to 8 and the total in column 9. gridTotales holds a single row that sums those columns at
' indices 0 to 7. The chart, export, print and detail actions all work from what the last refresh
' left in these two grids.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmAnalisis

  ''' <summary>
  ''' Optional SQL filters for the current refresh. Each piece is prefixed with " AND ", so the
  ''' whole string can be appended directly after the fixed WHERE clause; empty means no extra
  ''' filters.
  ''' </summary>
  Private Condicion As String

  ''' <summary>
  ''' Appends one predicate to Condicion. Callers must pass a complete predicate whose single quotes
  ''' are already doubled; for example, two calls give " AND  CLIENTES.VENDEDOR ='V1'  AND
  ''' CXC.EMPRESA='E'".
  ''' </summary>
  Private Sub MeteCondicion(ByVal Texto As String)
    Condicion += " AND "
    Condicion += Texto
  End Sub

  ''' <summary>
  ''' Rebuilds both grids from the database in order: check the client range, create the bucket
  ''' columns and their date limits, query the documents, add each balance to its bucket, drop
  ''' clients whose total is zero, then sum the totals row.
  ''' </summary>
  Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
    ' The client range is used only as a pair, so giving one end without the other stops the
    ' refresh and focuses the empty field. Leaving both empty means all clients.
    If Len(txtClienteIni.Texto) > 0 And Len(txtClienteFin.Texto) = 0 Then
      MsgBox("Debes especificar la clave del cliente final.")
      txtClienteFin.Enfoca()
      Exit Sub
    End If

    If Len(txtClienteIni.Texto) = 0 And Len(txtClienteFin.Texto) > 0 Then
      MsgBox("Debes especificar la clave del cliente inicial  .")
      txtClienteIni.Enfoca()
      Exit Sub
    End If
    Dim I, J As Integer
    Dim Titulo As String
    Dim FechaHoyP As DateTime, FechaVencP As DateTime, FechaProxP As DateTime
    Dim FechaVencP1 As DateTime, FechaVencP2 As DateTime, FechaProxP1 As DateTime, FechaProxP2 As DateTime
    Dim FechaHoyC As DateTime, FechaVencC As DateTime, FechaProxC As DateTime
    Dim FechaVencC1 As DateTime, FechaVencC2 As DateTime, FechaProxC1 As DateTime, FechaProxC2 As DateTime
    Dim Dias As Integer
    Dim Gr As DataGridView
    Dim Tabla As DataTable
    Dim D As DataRow
    Dim C, Renglon As Integer
    Dim Consulta As String, Condiciones() As String, Saldo As Double
    Dim cn As New clsConexiones.clsConexiones
    Dim sqlconsulta As New SqlClient.SqlConnection

    ' Cut-off date from which every bucket limit below is measured; the due-today column also uses
    ' it as its title.
    FechaHoyC = txtFecha.Fecha.ToString()

    ' The button and cursor are restored on the connection-failure exit and at the end of the
    ' method.
    btnRefresh.Enabled = False
    Me.Cursor = Cursors.WaitCursor

    ' The totals grid gets the same bucket and SALDO columns in the same order but without CLAVE
    ' and NOMBRE, so totals column i matches grid column i + 2.
    gridTotales.Columns.Clear()

    grid.RowsDefaultCellStyle.BackColor = Color.White
    grid.AlternatingRowsDefaultCellStyle.BackColor = modCxC.ConvertToRbg("#EBEBE0")

    Gr = grid
    With Gr
      .DataSource = Nothing
      .Columns.Clear()
      .Rows.Clear()
      .Columns.Add("CLAVE", "CLAVE")

      .Columns.Add("NOMBRE", "NOMBRE")

      ' Val gives 0 for an empty or non-numeric interval. Each bucket re-reads the interval N.
      ' With N = 15, this first bucket is titled "Venc 31 y más" and its limit FechaVencC2 is the
      ' cut-off minus 31 days.
      Dias = Val(txtIntervalo.Texto)
      Titulo = "Venc " & (Dias * 2 + 1) & " y más"
      Dias = Dias * 2 + 1
      FechaVencC = DateAdd(DateInterval.Day, -Dias, FechaHoyC)
      .Columns.Add(Titulo, Titulo)
      .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      FechaVencC2 = FechaVencC

      gridTotales.Columns.Add(Titulo, Titulo)
      gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      Dias = Val(txtIntervalo.Texto)
      ' With N = 15, the title is "Venc 16-30" and FechaVencC1 is the cut-off minus 16 days, the
      ' latest due date this bucket still takes.
      Titulo = "Venc " & (Dias + 1) & "-" & (Dias * 2)
      Dias = Dias + 1
      FechaVencC = DateAdd(DateInterval.Day, -Dias, FechaHoyC)
      .Columns.Add(Titulo, Titulo)
      .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      FechaVencC1 = FechaVencC

      gridTotales.Columns.Add(Titulo, Titulo)
      gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      ' This bucket and the due-today bucket need no stored limit, because the classification
      ' compares them directly with FechaHoyC.
      Dias = Val(txtIntervalo.Texto)
      FechaVencC = DateAdd(DateInterval.Day, -Dias, FechaHoyC)
      Titulo = "Venc 1-" & Dias
      .Columns.Add(Titulo, Titulo)
      .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      gridTotales.Columns.Add(Titulo, Titulo)
      gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      FechaVencC = FechaHoyC
      Titulo = Format(FechaVencC, "dd/MMM/yy")
      .Columns.Add(Titulo, Titulo)
      .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      gridTotales.Columns.Add(Titulo, Titulo)
      gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      ' With N = 15, FechaProxC2 is the cut-off plus 15 days, the upper limit of "Prox 1-15".
      Dias = Val(txtIntervalo.Texto)
      FechaProxC = DateAdd(DateInterval.Day, Dias, FechaHoyC)
      Titulo = "Prox 1-" & Dias
      .Columns.Add(Titulo, Titulo)
      .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      FechaProxC2 = FechaProxC
      gridTotales.Columns.Add(Titulo, Titulo)
      gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      ' With N = 15, FechaProxC1 is the cut-off plus 30 days; documents due after it go to "Prox
      ' 31 y más".
      Dias = Val(txtIntervalo.Texto)
      Titulo = "Prox " & (Dias + 1) & "-" & (Dias * 2)
      Dias = Dias * 2
      FechaProxC = DateAdd(DateInterval.Day, Dias, FechaHoyC)
      .Columns.Add(Titulo, Titulo)
      .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      FechaProxC1 = FechaProxC
      gridTotales.Columns.Add(Titulo, Titulo)
      gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      Dias = Val(txtIntervalo.Texto)
      Titulo = "Prox " & (Dias * 2 + 1) & " y más"
      Dias = Dias * 3
      FechaProxC = DateAdd(DateInterval.Day, Dias, FechaHoyC)
      .Columns.Add(Titulo, Titulo)
      .Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      .Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      gridTotales.Columns.Add(Titulo, Titulo)
      gridTotales.Columns(Titulo).DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns(Titulo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      ' SALDO is grid column index 9 and totals column index 7; later code reaches both by index.
      .Columns.Add("SALDO", "SALDO")
      .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"

      .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      gridTotales.Columns.Add("SALDO", "SALDO")
      gridTotales.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
      gridTotales.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      .Refresh()
      ' The field keeps its value between clicks, so it is cleared before the filters are rebuilt.
      ' Every text filter doubles its single quotes before being placed inside a SQL literal.
      Condicion = ""
      If Len(txtVendedor.Texto) > 0 Then
        MeteCondicion(" CLIENTES.VENDEDOR ='" & Replace(txtVendedor.Texto, "'", "''") & "' ")
      End If

      If cboEmpresa.Text <> "" Then
        MeteCondicion(" CXC.EMPRESA='" & Replace(cboEmpresa.Text, "'", "''") & "'")
      End If

      If Len(txtZona.Texto) > 0 Then
        MeteCondicion(" CLIENTES.ZONA LIKE '%" & Replace(txtZona.Texto, "'", "''") & "%'")
      End If

      ' Reads client key, name, document amount as SALDO, reference and due date for header rows
      ' (CABEZA = 1) dated on or before the cut-off, which is passed as a yyyyMMdd literal.
      ' Because a client's row is created on its first document, ordering by name makes the grid
      ' rows appear in name order.
      Consulta = "SELECT     TOP (100) PERCENT dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, MOVIMIENTO AS SALDO, dbo.CXC.REFERENCIA, " & _
        "dbo.CXC.FECHA_VENC " & _
        " FROM         dbo.CXC INNER JOIN  " & _
                        "        dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE " & _
        "  WHERE dbo.CXC.CABEZA = 1 AND dbo.CXC.STATUS = 'A' " & Condicion & " AND dbo.CXC.FECHA<='" & txtFecha.Fecha.ToString("yyyyMMdd") & "' "
      If Len(txtClienteIni.Texto) > 0 Then
        Consulta &= " AND  CLIENTES.CLAVE BETWEEN '" & Replace(txtClienteIni.Texto, "'", "''") & "' AND '" & Replace(txtClienteFin.Texto, "'", "''") & "'"
      End If

      Consulta &= " ORDER BY dbo.CLIENTES.NOMBRE"

      ' On connection failure, the grids keep their new empty columns and the user can retry.
      If Not cn.Conexion(sqlconsulta) Then
        Me.Cursor = Cursors.Default
        btnRefresh.Enabled = True
        Exit Sub
      End If

      Tabla = New DataTable
      Tabla = cn.LeerSQL(Consulta, sqlconsulta)
      sqlconsulta.Close()

      ' A client can have many documents. Each document is merged into that client's row, which is
      ' found by a linear search on CLAVE.
      For Each D In Tabla.Rows
        For C = 0 To grid.RowCount - 1
          If grid.Item(grid.Columns("CLAVE").Index, C).Value = D.Item("CLAVE") Then
            Renglon = C
            Exit For
          End If
        Next

        ' C equals the row count only when the search ran to the end without Exit For, including
        ' an empty grid where the loop never runs. In that case a row is added and its eight
        ' numeric cells start at 0.
        If C = .Rows.Count Then
          .Rows.Add()
          Renglon = .Rows.Count - 1
          .Item(.Columns("CLAVE").Index, Renglon).Value = D.Item("CLAVE")
          .Item(.Columns("NOMBRE").Index, Renglon).Value = D.Item("NOMBRE")

          .Item(2, Renglon).Value = 0
          .Item(3, Renglon).Value = 0
          .Item(4, Renglon).Value = 0
          .Item(5, Renglon).Value = 0
          .Item(6, Renglon).Value = 0
          .Item(7, Renglon).Value = 0
          .Item(8, Renglon).Value = 0
          .Item(9, Renglon).Value = 0
        End If


        ' The balance is the document's own amount plus whatever DameAbonos returns for this
        ' client, reference and cut-off date.
        Saldo = D.Item("SALDO")
        Saldo += DameAbonos(cn, sqlconsulta, D.Item("CLAVE"), D.Item("REFERENCIA"), txtFecha.Fecha.ToString("yyyyMMdd"))

        FechaVencP = CDate(D.Item("FECHA_VENC"))

        ' With interval N and chosen date F, the chain assigns each document to exactly one column
        ' by FECHA_VENC: column 2 up to F-(2N+1), column 3 up to F-(N+1), column 4 before F, column 5 on
        ' F, column 6 up to F+N, column 7 up to F+2N, column 8 beyond. For N=15 those limits are
        ' F-31, F-16, F-1, F, F+15 and F+30. Branch order matters because each test relies on the
        ' earlier ones having failed.
        If FechaVencP <= FechaVencC2 Then
          .Item(2, Renglon).Value += Saldo
        ElseIf FechaVencP <= FechaVencC1 Then
          .Item(3, Renglon).Value += Saldo
        ElseIf FechaVencP < FechaHoyC Then
          .Item(4, Renglon).Value += Saldo
        ElseIf FechaVencP = FechaHoyC Then
          .Item(5, Renglon).Value += Saldo
        ElseIf FechaVencP <= FechaProxC2 Then
          .Item(6, Renglon).Value += Saldo
        ElseIf FechaVencP <= FechaProxC1 Then
          .Item(7, Renglon).Value += Saldo
        ElseIf FechaVencP > FechaProxC1 Then
          .Item(8, Renglon).Value += Saldo
        End If

        ' Column 9 takes every document regardless of bucket, so it equals the sum of columns 2 to
        ' 8 for the row.
        .Item(9, Renglon).Value += Saldo

      Next

      Gr = Nothing
      ' Clients whose documents net to zero are removed. The loop runs backwards so that each
      ' removal does not shift rows still to be checked.
      For J = grid.RowCount - 1 To 0 Step -1
        If grid.Item(9, J).Value = 0 Then
          grid.Rows.RemoveAt(J)
        End If
      Next

      ' A single totals row: each of its eight cells sums the matching grid column, 2 to 9, over
      ' the clients that remain.
      With gridTotales
        .Rows.Clear()
        .Rows.Add()
        Renglon = gridTotales.Rows.Count - 1

        For K As Integer = 0 To grid.RowCount - 1
          gridTotales.Item(0, Renglon).Value += grid.Item(2, K).Value
          gridTotales.Item(1, Renglon).Value += grid.Item(3, K).Value
          gridTotales.Item(2, Renglon).Value += grid.Item(4, K).Value
          gridTotales.Item(3, Renglon).Value += grid.Item(5, K).Value
          gridTotales.Item(4, Renglon).Value += grid.Item(6, K).Value
          gridTotales.Item(5, Renglon).Value += grid.Item(7, K).Value
          gridTotales.Item(6, Renglon).Value += grid.Item(8, K).Value
          gridTotales.Item(7, Renglon).Value += grid.Item(9, K).Value
        Next
      End With
      Me.Cursor = Cursors.Default
      btnImprimir.Enabled = True
      btnRefresh.Enabled = True
      btnExpExcel.Enabled = True
    End With
  End Sub

  ''' <summary>
  ''' Draws a pie chart of the seven bucket totals at gridTotales indices 0 to 6, leaving out SALDO.
  ''' Buckets that are zero get no slice, and each point is labelled with its column name, which is
  ''' the bucket title. With no totals row, the series stays empty.
  ''' </summary>
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Chart1.Series.Clear()
    Chart1.Series.Add("Cobranza")
    If gridTotales.Rows.Count = 0 Then Exit Sub
    For i As Integer = 0 To 6
      If gridTotales.Item(i, gridTotales.Rows.Count - 1).Value <> 0 Then
        Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(i).Name, _
                                               gridTotales.Item(i, gridTotales.Rows.Count - 1).Value)
      End If
    Next
    Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Pie
    Chart1.Series("Cobranza").Item("PieLabelStyle") = "Outside"
    Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True

  End Sub

  ''' <summary>
  ''' Plots the same points as the pie button, drawn as 3D columns instead.
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    Chart1.Series.Clear()
    Chart1.Series.Add("Cobranza")
    If gridTotales.Rows.Count = 0 Then Exit Sub
    For i As Integer = 0 To 6
      If gridTotales.Item(i, gridTotales.Rows.Count - 1).Value <> 0 Then
        Chart1.Series("Cobranza").Points.AddXY(gridTotales.Columns(i).Name, _
                                               gridTotales.Item(i, gridTotales.Rows.Count - 1).Value)
      End If
    Next
    Chart1.Series("Cobranza").ChartType = DataVisualization.Charting.SeriesChartType.Column
    Chart1.Series("Cobranza").Item("PieLabelStyle") = "Outside"
    Chart1.ChartAreas("ChartArea1").Area3DStyle.Enable3D = True
  End Sub

  ''' <summary>
  ''' Opens the modal detail for one client, passing the current cut-off date and interval fields.
  ''' </summary>
  Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
    Dim C, N As String
    Dim f As frmAnalisisDetalle

    ' The key and name are read from the clicked row (e.RowIndex).
    If e.RowIndex < 0 Then Exit Sub
    C = grid.Item(grid.Columns("CLAVE").Index, e.RowIndex).Value
    N = grid.Item(grid.Columns("NOMBRE").Index, e.RowIndex).Value

    f = New frmAnalisisDetalle
    f.Fecha = txtFecha.Fecha
    f.Cliente = C
    f.NombreCliente = N
    f.Intervalo = Val(txtIntervalo.Texto)
    f.ShowDialog()
    f = Nothing
  End Sub

  ''' <summary>
  ''' Enter is consumed and sent on as Tab, so it moves focus to the next control instead of
  ''' reaching the focused one.
  ''' </summary>
  Private Sub frmAnalisis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    If e.KeyChar = Chr(13) Then
      e.Handled = True
      SendKeys.Send("{TAB}")
    End If
  End Sub

  ''' <summary>
  ''' Sets the date from DameFecha and defaults the client range to the lowest and highest client
  ''' keys. If the connection fails, the method returns early, so the company selector keeps its
  ''' designer visibility and focus is not set.
  ''' </summary>
  Private Sub frmAnalisis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim Mostrar As Boolean

    txtFecha.Fecha = DameFecha()

    Dim cn As New clsConexiones.clsConexiones
    Dim sqlconsulta As New SqlClient.SqlConnection
    Dim tabla As DataTable
    Dim Consulta As String

    If Not cn.Conexion(sqlconsulta) Then
      Exit Sub
    End If

    Consulta = "Select MIN(clave) from clientes"
    tabla = cn.LeerSQL(Consulta, sqlconsulta)
    ' MIN and MAX return a single NULL row when clients is empty, and the field is then left
    ' unchanged.
    If Not tabla.Rows(0).IsNull(0) Then txtClienteIni.Texto = tabla.Rows(0)(0)

    Consulta = "Select MAX(Clave) from clientes"
    tabla = cn.LeerSQL(Consulta, sqlconsulta)
    If Not tabla.Rows(0).IsNull(0) Then txtClienteFin.Texto = tabla.Rows(0)(0)

    sqlconsulta.Close()

    ' A flag read from Conf.ini in the application folder, defaulting to False, decides whether
    ' the company label and selector are shown.
    Mostrar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SOFIA", False)
    lblEmpresa.Visible = Mostrar
    cboEmpresa.Visible = Mostrar

    txtFecha.Enfoca()

  End Sub

  ''' <summary>
  ''' Copies the chosen client key only when the lookup was confirmed; focus returns to the field
  ''' either way.
  ''' </summary>
  Private Sub txtClienteIni_btnClick() Handles txtClienteIni.btnClick
    Dim clientes As New AyudaClientes.clsAyudaClientes
    With clientes
      .Mostrar()
      If .Ok Then
        txtClienteIni.Texto = .Clave
      End If
    End With
    clientes = Nothing

    txtClienteIni.Enfoca()
  End Sub

  Private Sub txtClienteFin_btnClick() Handles txtClienteFin.btnClick
    Dim clientes As New AyudaClientes.clsAyudaClientes
    With clientes
      .Mostrar()
      If .Ok Then
        txtClienteFin.Texto = .Clave
      End If
    End With
    clientes = Nothing

    txtClienteFin.Enfoca()

  End Sub

  Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

    Me.Close()
  End Sub

  ''' <summary>
  ''' Copies the grid into a DataTable and then cell by cell into a new Excel workbook through COM
  ''' interop. The table's column names are the grid headers, so the bucket titles carry over.
  ''' </summary>
  Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
    Me.Cursor = Cursors.WaitCursor

    Dim bGenerado As Boolean
    Dim Reng As DataRow
    Dim Deta As DataSet
    Dim tabla As DataTable
    Dim row As DataRow

    Dim rw As Integer = grid.Rows.Count - 1

    Deta = New DataSet
    Deta.Tables.Add()

    'Creando columnas
    For c As Integer = 0 To grid.ColumnCount - 1
      ' Columns.Add with only a name creates String columns, so the table holds every value in its
      ' string form.
      Deta.Tables(0).Columns.Add(grid.Columns.Item(c).HeaderText)
    Next


    For C As Integer = 0 To grid.RowCount - 1
      Reng = Deta.Tables(0).NewRow()

      For D As Integer = 0 To grid.Columns.Count - 1
        Reng(D) = grid.Rows(C).Cells(D).Value
      Next
      Deta.Tables(0).Rows.Add(Reng)
    Next

    Dim xlApplication As New Microsoft.Office.Interop.Excel.Application
    Dim xLibro As Microsoft.Office.Interop.Excel.Workbook = xlApplication.Workbooks.Add
    Dim xHoja As Microsoft.Office.Interop.Excel.Worksheet = xLibro.ActiveSheet

    xHoja.Name = "Catálogo"

    tabla = Deta.Tables(0)
    Dim colIndex As Integer = 0
    Dim rowIndex As Integer = 0

    ' Excel cells are 1-based: headers go in row 1 and data row n goes in sheet row n + 1.
    For Each column As DataColumn In tabla.Columns
      colIndex = colIndex + 1
      xlApplication.Cells(1, colIndex) = column.ColumnName
    Next

    For Each row In tabla.Rows
      rowIndex = rowIndex + 1
      colIndex = 0

      For Each column As DataColumn In tabla.Columns
        colIndex = colIndex + 1
        xlApplication.Cells(rowIndex + 1, colIndex) = row(column.ColumnName)

      Next

    Next
    xHoja.Columns.AutoFit()

    bGenerado = False
    Try
    Catch ex As Exception
      bGenerado = False
    End Try

    ' Nothing is saved here; making Excel visible hands the workbook to the user.
    xlApplication.Visible = True

    Me.Cursor = Cursors.Default
  End Sub


  ''' <summary>
  ''' Writes the grid to an XML file with schema, lets the user pick a report format, and passes
  ''' both the format and the file to the report printer.
  ''' </summary>
  Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
    If grid.Rows.Count = 0 Then
      MsgBox("No existen registros para generar la prevista del reporte.")
      Exit Sub
    End If

    ' The report table uses fixed column names whatever the interval is; the real bucket titles
    ' reach the report through Var1 to Var8.
    Dim tabla As New DataTable("ANALISIS")

    Dim columna As New DataColumn("CLAVE")
    columna.DataType = Type.GetType("System.String")
    tabla.Columns.Add(columna)

    Dim columnDes As New DataColumn("NOMBRE")
    columnDes.DataType = Type.GetType("System.String")
    tabla.Columns.Add(columnDes)

    Dim columnV3 As New DataColumn("VENC31")
    columnV3.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnV3)

    Dim columnV2 As New DataColumn("VENC30")
    columnV2.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnV2)

    Dim columnV1 As New DataColumn("VENC15")
    columnV1.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnV1)

    Dim columnHoy As New DataColumn("HOY")
    columnHoy.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnHoy)

    Dim columnP1 As New DataColumn("PROX15")
    columnP1.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnP1)

    Dim columnP2 As New DataColumn("PROX30")
    columnP2.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnP2)

    Dim columnP3 As New DataColumn("PROX31")
    columnP3.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnP3)

    Dim columnSal As New DataColumn("SALDO")
    columnSal.DataType = Type.GetType("System.Double")
    tabla.Columns.Add(columnSal)

    Dim Reng As DataGridViewRow
    Dim Dato As DataRow

    ' Values are copied by position, so the grid's column order must match this table's ten
    ' columns. Empty cells become DBNull.
    For Each Reng In grid.Rows
      Dato = tabla.NewRow()
      Dim Columnas As Integer = 0
      For Each cel As DataGridViewColumn In grid.Columns
        Dim texCelda As Object = Reng.Cells(cel.Name).Value
        Dato(Columnas) = If(texCelda Is Nothing, DBNull.Value, texCelda)
        Columnas += 1
      Next
      tabla.Rows.Add(Dato)
    Next

    Dim Deta As DataSet

    Deta = New DataSet
    Deta.Tables.Add(tabla)

    Dim Arch As String

    Arch = AppPath()
    ' The root of the application path's drive, such as "C:\", so the file goes to \XML on that
    ' drive. The schema is written so the reader gets the column types back.
    Arch = System.IO.Path.GetPathRoot(AppPath()) & "XML\AnalisisCxC.xml"
    Deta.WriteXml(Arch, XmlWriteMode.WriteSchema)
    Me.Cursor = Cursors.Default

    Dim oImp As New ReportesImpresiones.clsReportesImpresiones
    oImp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.ModoVertical
    oImp.Titulo = "ANALISIS DE COBRANZA"
    ' The period line uses the client range fields as they are now, which may differ from the last
    ' refresh if they were edited since.
    oImp.Periodo = "De los clientes: " & txtClienteIni.Texto & " al " & txtClienteFin.Texto
    oImp.Var1 = grid.Columns(2).HeaderText
    oImp.Var2 = grid.Columns(3).HeaderText
    oImp.Var3 = grid.Columns(4).HeaderText
    oImp.Var4 = grid.Columns(5).HeaderText
    oImp.Var5 = grid.Columns(6).HeaderText
    oImp.Var6 = grid.Columns(7).HeaderText
    oImp.Var7 = grid.Columns(8).HeaderText
    oImp.Var8 = grid.Columns(9).HeaderText

    ' frmRuta chooses the format file for the ANALISISCXC section. If it is cancelled, the XML has
    ' already been written but nothing is printed.
    Dim Ruta As New frmRuta
    Ruta.Seccion = "ANALISISCXC"
    Ruta.ShowDialog()

    If Not Ruta.Ok Then
      Exit Sub
    End If

    oImp.SeleccionFormato(Ruta.RutaFormato, Arch)
    oImp = Nothing

  End Sub

  Private Sub grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

  End Sub

  ''' <summary>
  ''' Copies the chosen salesperson key only when the lookup was confirmed.
  ''' </summary>
  Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
    Dim adVendendor As New frmAyudaVendedores()
    adVendendor.ShowDialog()
    If adVendendor.Ok Then
      txtVendedor.Texto = adVendendor.Clave
    End If
    adVendendor = Nothing
    txtVendedor.Enfoca()
  End Sub

  Private Sub txtVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

  End Sub
End Class
