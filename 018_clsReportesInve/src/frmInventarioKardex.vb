' Shows the inventory movement ledger for the item in Codigo between the dates in txtFechaI and
' txtFechaF, with a running balance column EXIST in gridKardex. KardexInicial lists every movement
' and computes the balance in the DataTable; the toolbar handler can filter by document type in TD
' and computes the balance in the grid cells instead. Both paths sum earlier MINV quantities into
' an opening row, close the connection, and then format the grid using the decimal count from
' Conf.ini. A lost-focus check on the code box tells the user when a typed code already exists in
' the catalog.
Imports clsConexiones.clsConexiones
Imports clsProcedures.clsProcedures
Imports clsAccesos.clsAccesos
Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the unfiltered ledger; the opening row is inserted before the balance loop, so its
    ''' quantity seeds every later EXIST value.
    ''' </summary>
    Private Sub KardexInicial()
        Dim con As New SqlClient.SqlConnection
        Dim util As New clsConexiones.clsConexiones
        ' If no connection can be opened, the method returns and the grid keeps whatever it showed
        ' before.
        If util.Conexion(con) = False Then Exit Sub
        Dim Fi As New Date
        Dim ff As New Date
        Fi = txtFechaI.Fecha
        ff = txtFechaF.Fecha
        Dim SQL = ""
        ' BETWEEN includes both end dates, and the Date-typed parameters drop any time of day, so
        ' every movement on the last day is listed.
        SQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod"
        SQL += " ORDER BY FECHA ASC"
        Dim cmd = New SqlClient.SqlCommand(SQL, con)
        Dim da = New SqlClient.SqlDataAdapter(cmd)
        Dim dt = New DataTable
        cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
        cmd.Parameters("@Cod").Value = Codigo
        cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        cmd.Parameters("@FechaI").Value = Fi
        cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        cmd.Parameters("@FechaF").Value = ff
        da.Fill(dt)

        ' Calcula el remanente con SUMA , CUENTA
        Dim existeMov_anteriores As Long
        Dim dt3 = New DataTable
        Dim SQLAnterior As String
        Dim cant_existencia As Double
        SQLAnterior = Format(txtFechaI.Fecha, "yyyyMMdd")
        ' Uses a strictly earlier date so the start day falls only in the period query; single
        ' quotes in Codigo are doubled to keep the literal intact.
        dt3 = util.LeerSQL("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO ='" & Replace(Codigo, "'", "''") & "' AND FECHA<'" & SQLAnterior & "'", con)
        ' SUM over no rows returns NULL, so with no earlier movements the balance stays 0 and the
        ' count stays 0, which later skips the opening row.
        If dt3(0)(0) IsNot DBNull.Value Then
            cant_existencia = dt3(0)(0)
            existeMov_anteriores = dt3(0)(1)
        Else
            cant_existencia = 0
        End If

        'Agrego las columnas para calculo de Saldos
        con.Close()
        ' EXIST is typed as Double, so the numeric grid formats apply to it.
        dt.Columns.Add("EXIST", GetType(Double))
        Dim IndiceValor As Double
        ' The opening row carries the total quantity before the start date, for example 10, and
        ' sits at index 0 above the period rows.
        If existeMov_anteriores > 0 Then
            Dim row As DataRow = dt.NewRow()
            row("CODIGO") = ""
            row("TD") = ""
            row("CANTIDAD") = cant_existencia
            row("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
            row("FECHA") = txtFechaI.Fecha
            row("COSTO") = 0
            row("PRECIO") = 0
            dt.Rows.InsertAt(row, 0)
        End If
        ' The first row's balance is its own quantity; every later row adds its quantity to the
        ' row above.
        If dt.Rows.Count > 0 Then dt(0)("EXIST") = dt(0)("CANTIDAD")

        ' Example: opening 10, then +5 and -3, gives EXIST values 10, 15, 12.
        For I = 1 To dt.Rows.Count - 1
            IndiceValor = dt(I - 1)("EXIST")
            IndiceValor += dt(I)("CANTIDAD")
            dt(I)("EXIST") = IndiceValor
        Next

        gridKardex.DataSource = dt
        gridKardex.Refresh()
        gridKardex.RowsDefaultCellStyle.BackColor = Color.White
        gridKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        gridKardex.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' The DECIMALES setting defaults to 2; values 2, 3 and 4 pick that many decimals, and
        ' anything else falls back to two.
        Dim dec As Integer = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        Dim formato As String
        If dec = 2 Then
            formato = "#,##0.00"
        ElseIf dec = 3 Then
            formato = "#,##0.000"
        ElseIf dec = 4 Then
            formato = "#,##0.0000"
        Else
            formato = "#,##0.00"
        End If
        ' This runs after the fixed two-decimal format set above, so EXIST ends up using the
        ' configured decimal count.
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = formato
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("EXIST").DefaultCellStyle.Format = formato
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

        With gridKardex
            ' Widths are scaled from CODIGO's width; for a CODIGO width of 100, TD becomes 40,
            ' CANTIDAD 70, and the other three 80.
            .Columns("TD").Width = .Columns("CODIGO").Width * 0.4
            .Columns("CANTIDAD").Width = .Columns("CODIGO").Width * 0.7
            .Columns("COSTO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("PRECIO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("EXIST").Width = .Columns("CODIGO").Width * 0.8
        End With

    End Sub

    ''' <summary>
    ''' The clicked button's Tag selects the filter: 0 lists all movements, 1 lists purchases, 2
    ''' lists sales, 4 lists outgoing stock and 5 lists transfers.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(sender As Object, e As ToolBarButtonClickEventArgs) Handles ToolKardex.ButtonClick
        Dim con As New SqlClient.SqlConnection
        Dim util As New clsConexiones.clsConexiones
        If util.Conexion(con) = False Then Exit Sub
        Dim Fi As New Date
        Dim ff As New Date
        Fi = txtFechaI.Fecha
        ff = txtFechaF.Fecha
        Dim SQL = ""
        ' Tag 2 needs four TD placeholders, and any other positive tag needs one; the parameters
        ' are added to match the chosen SQL text.
        If CInt(e.Button.Tag) = 0 Then 'Todos los movimeintos
            SQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod"
        ElseIf CInt(e.Button.Tag) = 2 Then ' Movimientos de Ventas
            SQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD1, @TD2, @TD3, @TD4) "
        ElseIf CInt(e.Button.Tag) > 0 Then
            SQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD) "
        End If
        SQL += " ORDER BY FECHA ASC"
        Dim cmd = New SqlClient.SqlCommand(SQL, con)
        If CInt(e.Button.Tag) = 2 Then
            cmd.Parameters.Add("@TD1", SqlDbType.VarChar)
            cmd.Parameters.Add("@TD2", SqlDbType.VarChar)
            cmd.Parameters.Add("@TD3", SqlDbType.VarChar)
            cmd.Parameters.Add("@TD4", SqlDbType.VarChar)
        ElseIf CInt(e.Button.Tag) > 0 Then
            cmd.Parameters.Add("@TD", SqlDbType.VarChar)
        End If

        Dim DocSalidaCtas2() = {"PV", "FC"}

        ' Fills the TD placeholders added above with the document codes for the chosen filter.
        Select Case e.Button.Tag
            Case 0 : 'Todos los movimientos
            Case 1 : 'Compras
                cmd.Parameters("@TD").Value = "CM"
            Case 2 : 'Ventas
                cmd.Parameters("@TD1").Value = "F"
                cmd.Parameters("@TD2").Value = "R"
                cmd.Parameters("@TD3").Value = "PV"
                cmd.Parameters("@TD4").Value = "V"
            Case 4 : 'Salidas
                cmd.Parameters("@TD").Value = "ES"
            Case 5 : 'Transferencias
                cmd.Parameters("@TD").Value = "TR"
        End Select
        cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
        cmd.Parameters("@Cod").Value = Codigo
        cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        cmd.Parameters("@FechaI").Value = Fi
        cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        cmd.Parameters("@FechaF").Value = ff
        Dim da = New SqlClient.SqlDataAdapter(cmd)
        Dim dt = New DataTable

        da.Fill(dt)
        'Calcula la existencia antes de la fecha inicial
        Dim existeMov_anteriores As Long
        Dim dt3 = New DataTable
        Dim SQLAnterior As String
        Dim cant_existencia As Double
        SQLAnterior = Format(txtFechaI.Fecha, "yyyyMMdd")
        ' Computes the same earlier balance as KardexInicial; the sum covers all document types
        ' even when the list is filtered.
        dt3 = util.LeerSQL("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO ='" & Replace(Codigo, "'", "''") & "' AND FECHA<'" & SQLAnterior & "'", con)
        If dt3(0)(0) IsNot DBNull.Value Then
            cant_existencia = dt3(0)(0)
            existeMov_anteriores = dt3(0)(1)
        Else
            cant_existencia = 0
        End If
        'Agrego las columnas para calculo de Saldos
        con.Close()

        ' The DataTable has no EXIST column here, so the grid is bound first and an unbound EXIST
        ' column is added later if missing.
        gridKardex.DataSource = dt
        gridKardex.Refresh()
        gridKardex.RowsDefaultCellStyle.BackColor = Color.White
        gridKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        gridKardex.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' On the first load the grid has no EXIST column; the column is formatted here only when a
        ' previous click already created it.
        If ExisteColumna("EXIST") = True Then
            gridKardex.Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"
            gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If


        ' The row is inserted into the already bound table, and the grid shows it through the
        ' binding before the balance loop reads the grid rows.
        If existeMov_anteriores > 0 Then
            Dim row As DataRow = dt.NewRow()
            row("CODIGO") = ""
            row("TD") = ""
            row("CANTIDAD") = cant_existencia
            row("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
            row("FECHA") = txtFechaI.Fecha
            row("COSTO") = 0
            row("PRECIO") = 0
            dt.Rows.InsertAt(row, 0)
        End If

        Dim dec As Integer = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        Dim formato As String
        If dec = 2 Then
            formato = "#,##0.00"
        ElseIf dec = 3 Then
            formato = "#,##0.000"
        ElseIf dec = 4 Then
            formato = "#,##0.0000"
        Else
            formato = "#,##0.00"
        End If

        ' Adds the column by name, so later clicks reuse it instead of adding a duplicate.
        If ExisteColumna("EXIST") = False Then
            gridKardex.Columns.Add("EXIST", "EXIST")
        End If
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = formato
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("EXIST").DefaultCellStyle.Format = formato
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        ' The balance is written into grid cells, not the DataTable, because EXIST exists only as
        ' an unbound grid column in this path.
        If gridKardex.Rows.Count > 0 Then
            gridKardex.Item("EXIST", 0).Value = gridKardex.Item("CANTIDAD", 0).Value
        End If
        Dim IndiceValor As Double
        ' Each row's balance is the previous row's cell value plus its own quantity, giving the
        ' same 10, 15, 12 pattern as KardexInicial.
        For I = 1 To gridKardex.Rows.Count - 1
            IndiceValor = gridKardex.Item("EXIST", I - 1).Value
            IndiceValor += gridKardex.Item("CANTIDAD", I).Value
            gridKardex.Item("EXIST", I).Value = IndiceValor
        Next
        With gridKardex
            .Columns("TD").Width = .Columns("CODIGO").Width * 0.4
            .Columns("CANTIDAD").Width = .Columns("CODIGO").Width * 0.7
            .Columns("COSTO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("PRECIO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("EXIST").Width = .Columns("CODIGO").Width * 0.8
        End With
    End Sub

    ''' <summary>
    ''' The column collection's name indexer returns Nothing for an unknown name, which is turned
    ''' into a True/False result.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If gridKardex.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Empty text clears both boxes; otherwise a DESCRIPCION found for the code means the code is
    ''' already in the catalog.
    ''' </summary>
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        If Len(txtCodigo.Texto) = 0 Then
            txtCodigo.Texto = ""
            txtDescripcion.Texto = ""
        Else
            Dim ut As New clsProcedures.clsProcedures
            Dim dr As DataRow
            dr = ut.BuscaCodigo(txtCodigo.Texto, "DESCRIPCION", "", "", "", "")
            ' When a description is found, the user sees a message box and an error mark, and
            ' btnAceptar is disabled until a code without a description is entered.
            If Len(dr("DESCRIPCION")) > 0 Then
                MsgBox("El código " + txtCodigo.Texto & " ya existe en el catálogo y pertenece a " & dr("DESCRIPCION"), MsgBoxStyle.Critical)
                ErrorProvider1.SetError(txtCodigo, "El código " + txtCodigo.Texto & " ya existe en el catálogo y pertenece a " & dr("DESCRIPCION"))
                btnAceptar.Enabled = False
            Else
                ErrorProvider1.Clear()
                btnAceptar.Enabled = True
            End If
            ut = Nothing
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
