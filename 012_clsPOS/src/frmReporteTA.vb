' Lists the rows of a database view between two dates, optionally limited to the cash register,
' and shows them a page at a time in a grid. The view name comes from Vistas.ini. Mostrar fills
' the shared table dt, then RefrescaGrid works out the page count, fills the page combo, shows
' page one through paginar and formats the columns. Picking another page runs cambiar_pagina to
' reset the ini and fin row bounds before paginar. PFiltro keeps that handler quiet while the
' combo is being rebuilt. Toolbar buttons open the current row in frmPOS, open the view selector,
' or copy dt into a new Excel workbook.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports ClassLibrary1
Imports System.Data.SqlClient
Public Class frmReporteTA
    Dim ini, fin, VistaDefault, TotalPaginas As Integer
    Public dt As DataTable
    Private BindingSource1 As New BindingSource
    Dim PFiltro As Boolean
    Dim strVista As String

    ''' <summary>
    ''' Buttons are told apart by their Tag text. NUEVO and SMART do nothing. VER and CANCELAR open
    ''' the same record, and CANCELAR also sets the cancel flag.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "NUEVO"
                Exit Sub
            Case "VER"
                Ver()
            Case "CANCELAR"
                Ver(True)
            Case "VISTAS"
                Dim p As New frmVistas
                ' The view selector gets the register section and the view name now in use.
                p.Seccion = modPOS.TIPOCAJA
                p.VistaDefault = strVista
                p.Show()
                p = Nothing
            Case "SMART"
                Exit Sub
            Case "EXCEL"
                ExportaExcel()
        End Select
    End Sub

    Private Sub Ver(Optional ByVal Cancelar As Boolean = False)
        Try
            ' Takes the ID from the grid's current row. If there is no current row or no ID
            ' column, the exception is swallowed and no form opens.
            Dim ID As String = Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value

            Dim p As New frmPOS
            p.Editar = True
            p.Cancelar = Cancelar
            p.ID = ID
            p.Show()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub ExportaExcel()
        Dim ErrorLog As Boolean
        Dim renglon As DataRow

        Dim limite As Integer = dt.Rows.Count - 1

        ' The whole of dt is bound to the hidden gridAux, not just the page on screen. Its header
        ' texts become the export column names.
        gridAux.DataSource = dt
        gridAux.Refresh()
        Dim X1 As New DataSet
        With X1

            .Tables.Add()

            For col = 0 To gridAux.ColumnCount - 1
                .Tables(0).Columns.Add(gridAux.Columns(col).HeaderText)
            Next
            For ren = 0 To gridAux.RowCount - 1
                renglon = .Tables(0).NewRow
                For col = 0 To gridAux.Columns.Count - 1
                    renglon(col) = gridAux.Rows(ren).Cells(col).Value
                Next
                .Tables(0).Rows.Add(renglon)
            Next
        End With

        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        'Instanciamos las variables

        xlApp = New Microsoft.Office.Interop.Excel.Application
        xlWorkBook = xlApp.Workbooks.Add()
        xlWorkSheet = xlWorkBook.ActiveSheet
        'Agregamos los valores en las celdas

        xlWorkSheet.Name = "Listado"

        With X1.Tables(0)

            Dim col As DataColumn
            Dim row As DataRow
            Dim i As Integer = 0
            Dim j As Integer = 0

            ' Excel cells are 1-based, so the counter is raised before each write. Headers go on
            ' row 1.
            For Each col In .Columns
                i += 1
                xlApp.Cells(1, i) = col.ColumnName
            Next


            For Each row In .Rows
                j += 1
                i = 0
                For Each col In .Columns
                    i += 1
                    ' Data row j lands on sheet row j + 1, below the headers. The first data row
                    ' goes to row 2.
                    xlApp.Cells(j + 1, i) = row(col.ColumnName)
                Next
            Next
        End With


        xlWorkSheet.Columns.AutoFit()

        ErrorLog = False
        Try
        Catch ex As Exception
            ErrorLog = False
        End Try

        ' Hacemos visible el libro
        xlApp.Visible = True
    End Sub

    Private Sub frmReporteTA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This view name is joined straight into the SELECT in Mostrar, so it must name a real
        ' view that has FECHA and CAJA columns.
        strVista = modPOS.ObtenerDatosIni(modPOS.AppPath() & "\Vistas.ini", "DATOS", "POS", "VISTA_TA")

        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList
        txtFechaI.Fecha = DameFechaPOS()
        txtFechaF.Fecha = DameFechaPOS()
        txtCaja.Texto = GlobalCaja
        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = modPOS.ConvertToRbg("#FFF380")
        End With
        ' A cashier cut keeps the user field. A day cut, when not a cashier cut, hides the user
        ' field and clears it.
        If GloCortexCajero = True Then
        Else
            If GloCortexDia = True Then
                lblUsuario.Visible = False
                txtUsuario.Visible = False
                txtUsuario.Texto = ""
            End If
        End If
        Mostrar()

    End Sub

    Private Sub cbxPaginas_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        ' Skips the changes that RefrescaGrid causes while it clears and refills the combo.
        If PFiltro = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        cambiar_pagina()
        paginar()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Mostrar()
    End Sub

    Private Sub Mostrar()
        Me.Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True
        dt = New DataTable
        Dim CnGlobal As New SqlClient.SqlConnection, Sql As String
        Dim cnn As New clsConexiones.clsConexiones

        ' If no connection is made, nothing is queried and the grid keeps its old rows.
        If cnn.Conexion(CnGlobal) = False Then

        Else
            Sql = "Select * from " & strVista & " where FECHA BETWEEN @FechaI and @FechaF "
            ' The CAJA filter is added only when the register box has text, and its value is
            ' GlobalCaja.
            If Len(txtCaja.Texto) > 0 Then Sql = Sql & " AND CAJA=@CAJA"
            Dim Cm As New SqlClient.SqlCommand(Sql, CnGlobal)
            If Len(txtCaja.Texto) > 0 Then
                Cm.Parameters.Add("@Caja", SqlDbType.Int)
                Cm.Parameters("@Caja").Value = GlobalCaja
            End If
            Dim fi As Date = txtFechaI.Fecha
            Dim ff As Date = txtFechaF.Fecha
            Cm.Parameters.Add("@FechaI", SqlDbType.Date)
            Cm.Parameters("@FechaI").Value = fi
            Cm.Parameters.Add("@FechaF", SqlDbType.Date)
            Cm.Parameters("@FechaF").Value = ff

            Dim da As New SqlDataAdapter(Cm)
            Try
                da.Fill(dt)
            Finally
                CnGlobal.Close()
                Me.Cursor = Cursors.Default
            End Try
            RefrescaGrid()
        End If
    End Sub

    Sub RefrescaGrid()
        txtTotal.Text = dt.Rows.Count
        ' The page size comes from txtRegistros and must be a positive integer. A zero would make
        ' the Mod below throw.
        VistaDefault = txtRegistros.Text
        If dt.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = CInt(dt.Rows.Count / VistaDefault)
        Else
            Dim pagi As Double
            ' CInt rounds to even, so this can come out one short. 250 rows at 100 per page gives
            ' 2.5, which becomes 2.
            pagi = dt.Rows.Count / VistaDefault
            TotalPaginas = CInt(pagi)
        End If

        ' This fixes the case above: 2 * 100 < 250, so the result is 3 pages. With 260 rows, 2.6
        ' already rounds to 3 and nothing changes.
        If (TotalPaginas * VistaDefault) < dt.Rows.Count Then TotalPaginas = TotalPaginas + 1

        cbxPaginas.Items.Clear()

        PFiltro = False
        For h As Integer = 0 To TotalPaginas - 1 Step 1
            cbxPaginas.Items.Add(h + 1)
        Next

        If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0
        PFiltro = True

        ini = 0
        fin = VistaDefault - 1

        paginar()
        ' The binding source holds the full table, while the grid itself shows only the current
        ' page.
        BindingSource1.DataSource = dt

        Me.Cursor = Cursors.Default
        Dim ValID As String
        Dim anc As Integer
        For j As Integer = 0 To Grid.Columns.Count - 1
            ValID = Grid.Columns(j).Name
            ' Saved widths are looked up by column name in LIST_NOTAS.ini. The default -1 means no
            ' width was saved, so the current width stays.
            anc = Val(modPOS.ObtenerDatosIni(modPOS.AppPath() & "\LIST_NOTAS.ini", "DATOS", ValID, "-1"))
            If anc <> -1 Then
                Grid.Columns(j).Width = anc
            End If
            ' HORA is shown as hours and minutes, dates as day/month/year, and strings, booleans,
            ' Int32 and Int64 keep their default format. Every other type, such as Decimal or
            ' Double, gets two decimals with a thousands separator and is right-aligned. The Int
            ' checks read dt.Columns(j), so this assumes grid and table columns share the same
            ' index.
            If Grid.Columns(j).Name = "HORA" Then
                Grid.Columns(j).DefaultCellStyle.Format = "H:mm"
            Else
                If Grid.Columns(j).ValueType Is Type.GetType("System.String") Then
                Else
                    If Grid.Columns(j).ValueType Is Type.GetType("System.DateTime") Then
                        Grid.Columns(j).DefaultCellStyle.Format = "dd/MMM/yy"
                    Else
                        If Grid.Columns(j).ValueType Is Type.GetType("System.Boolean") Then
                        Else
                            If dt.Columns(j).DataType Is Type.GetType("System.Int32") Then
                            Else

                                If dt.Columns(j).DataType Is Type.GetType("System.Int64") Then
                                Else
                                    Grid.Columns(j).DefaultCellStyle.Format = "#,##0.00"
                                    Grid.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub paginar()
        ' Binds the grid to rows ini through fin of dt, counted from zero.
        Grid.DataSource = PaginarDGV.paginarDataDridView(dt, ini, fin)
    End Sub

    Private Sub cambiar_pagina()
        ini = 0
        fin = 0
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' For page n the bounds are (n-1)*VistaDefault through that plus VistaDefault-1. Page
            ' 2 at 100 per page gives ini 100 and fin 199.
            ini = (System.Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If

        ' The last page is cut to the real row count. With 250 rows, page 3 gives ini 200 and fin
        ' 299, which becomes 249.
        If fin >= dt.Rows.Count Then
            fin = dt.Rows.Count - 1
        End If
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' Saves the new width under the column name. RefrescaGrid reads it back the next time the
        ' grid is loaded.
        modPOS.EscribirDatosIni(modPOS.AppPath() & "\LIST_NOTAS.ini", "DATOS", e.Column.Name, CStr(e.Column.Width))

    End Sub
End Class
