' Shows inventory data on a touch form: it refreshes the line and brand pick lists, builds a
' kardex (stock movement history) for one product code and date range, and checks whether a typed
' code is already in the catalog. Both kardex routines read VISTA_KARDEX, add an opening-balance
' row taken from MINV before the start date, keep a running EXIST total, add IVA to cost and
' price, and then format gridKardex. Each database routine opens its own connection through
' clsConexiones.Conexion and closes it before returning. Number formats come from the DECIMALES
' key in Conf.ini.
Imports clsAccesos.clsAccesos
Imports System.Data.SqlClient
Imports clsMensaje.clsMensaje
Imports clsFiltroVistas.frmFiltroVistas
Imports clsConexiones.clsConexiones

Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds cboLinea from the distinct non-null LINEA values in INVENTARIO. When Conf.ini sets
    ''' POSTOUCH or TOUCH, it then appends every LINEAS entry without clearing, so the list holds
    ''' both sets.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
        Dim Conn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones()
        ' A False result from Conexion ends the handler before any query runs, so Conn is never
        ' used when it could not be set up.
        If cls.Conexion(Conn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        cls = Nothing
        Dim sSQL As String = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Dim NewCmd As New SqlClient.SqlCommand(sSQL, Conn)
        Dim da As SqlClient.SqlDataReader = NewCmd.ExecuteReader
        ' The typed or selected text is saved before Items.Clear wipes it, and is passed to
        ' BuscaEnCombo after each load.
        Dim s As String = cboLinea.Text
        cboLinea.Items.Clear()
        While da.Read
            If da.Item(0) IsNot DBNull.Value Then
                cboLinea.Items.Add(da.Item(0))
                ' Setting the index inside the loop selects the first item as soon as one is
                ' added, so the combo never sits on a blank selection while values exist.
                cboLinea.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboLinea, s)
        da.Close()

        ' Both flags are read as Booleans and default to False when the keys are absent.
        Dim b As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)
        Dim t As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)

        If b Or t Then
            sSQL = "SELECT LINEA FROM LINEAS ORDER BY LINEA"
            NewCmd = New SqlClient.SqlCommand(sSQL, Conn)
            da = NewCmd.ExecuteReader
            While da.Read
                If da.Item(0) IsNot DBNull.Value Then
                    cboLinea.Items.Add(da.Item(0))
                    cboLinea.SelectedIndex = 0
                End If
            End While
            da.Close()
            BuscaEnCombo(cboLinea, s)
        End If

        Conn.Close()
    End Sub
    ''' <summary>
    ''' Same refresh pattern as the line list, but for MARCA and with no second source.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Conn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones()
        If cls.Conexion(Conn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        cls = Nothing
        Dim sSQL As String = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Dim NewCmd As New SqlClient.SqlCommand(sSQL, Conn)
        Dim da As SqlClient.SqlDataReader = NewCmd.ExecuteReader
        Dim s As String = cboMarca.Text
        cboMarca.Items.Clear()
        While da.Read
            If da.Item(0) IsNot DBNull.Value Then
                cboMarca.Items.Add(da.Item(0))
                cboMarca.SelectedIndex = 0
            End If
        End While
        BuscaEnCombo(cboMarca, s)
        da.Close()
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Builds the kardex for the current code between txtFechaI and txtFechaF. The running balance
    ''' is worked out on the DataTable before it is bound, so EXIST is a real data column here.
    ''' </summary>
    Private Sub KardexInicial()
        Dim Conn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones()
        If cls.Conexion(Conn) = False Then
            Exit Sub
        End If
        Dim f1, f2 As Date
        f1 = txtFechaI.Fecha
        f2 = txtFechaF.Fecha


        Dim sSQL As String = ""


        sSQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod"

        sSQL &= " ORDER BY FECHA ASC"

        Dim cmd As New SqlClient.SqlCommand(sSQL, Conn)
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        Dim dt As New DataTable
        ' When chkKardex is unchecked, a fixed literal is bound in place of Codigo, so only rows
        ' whose CODIGO equals that literal come back.
        If chkKardex.Checked Then
            cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            cmd.Parameters("@Cod").Value = Codigo
        Else
            cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            cmd.Parameters("@Cod").Value = "ññ"
        End If
        cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        cmd.Parameters("@FechaI").Value = f1
        cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        cmd.Parameters("@FechaF").Value = f2

        Dim dtE As New DataTable
        Dim Cant As Double
        Dim Reg As Long
        Try
        da.Fill(dt)
        ' The start date goes to MINV as a yyyyMMdd string. FECHA<@Fecha counts only movements
        ' strictly before the first day of the range.
        Dim sEstado As String = Format(txtFechaI.Fecha, "yyyyMMdd")
        Dim cmdE As New SqlClient.SqlCommand("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO =@Cod AND FECHA<@Fecha", Conn)
        cmdE.Parameters.Add("@Cod", SqlDbType.VarChar).Value = If(Codigo, "")
        cmdE.Parameters.Add("@Fecha", SqlDbType.VarChar).Value = sEstado
        Dim daE As New SqlClient.SqlDataAdapter(cmdE)
        daE.Fill(dtE)
        ' SUM is NULL when no MINV rows match. Cant then falls to 0 and Reg stays at its default
        ' 0, so no opening row is added.
        If dtE(0).Item(0) IsNot DBNull.Value Then
            Cant = dtE(0).Item(0)
            Reg = dtE(0).Item(1)
        Else
            Cant = 0
        End If
        Finally
            Conn.Close()
        End Try
        dt.Columns.Add("EXIST", GetType(Double))

        ' The opening row goes in at index 0 with COSTO and PRECIO set to 0. The IVA markup below
        ' therefore leaves them at 0.
        If Reg > 0 Then
            Dim r As DataRow
            r = dt.NewRow
            r("CODIGO") = ""
            r("TD") = ""
            r("CANTIDAD") = Cant
            r("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
            r("FECHA") = txtFechaI.Fecha
            r("COSTO") = 0
            r("PRECIO") = 0
            dt.Rows.InsertAt(r, 0)
        End If
        If dt.Rows.Count > 0 Then
            dt(0).Item("EXIST") = dt(0).Item("CANTIDAD")
        End If
        ' EXIST(n) = EXIST(n-1) + CANTIDAD(n). Example: opening 10, then +5 and -3, gives 10, 15,
        ' 12. Outgoing movements must carry negative CANTIDAD for this to subtract.
        For an As Integer = 1 To dt.Rows.Count - 1
            Dim prevEx As Double = dt(an - 1).Item("EXIST")
            prevEx += dt(an).Item("CANTIDAD")
            dt(an).Item("EXIST") = prevEx
        Next

        Dim z As Integer = 0
        ' The loop variable is not used. The index z walks the rows in step and raises COSTO and
        ' PRECIO by IVA. Example: IVA 16 and cost 100 becomes 116.
        For Each row As Object In dt.Rows
            dt(z).Item("COSTO") = dt(z).Item("COSTO") * (1 + txtIVA.Valor / 100)
            dt(z).Item("PRECIO") = dt(z).Item("PRECIO") * (1 + txtIVA.Valor / 100)
            z += 1
        Next

        gridKardex.DataSource = dt
        gridKardex.Refresh()
        gridKardex.RowsDefaultCellStyle.BackColor = Color.White
        gridKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        ' The 2-decimal format set here for EXIST is replaced further down by sDec.
        gridKardex.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' DECIMALES values 3 and 4 give that many decimals. Any other value, including 2, a
        ' missing key or non-numeric text, falls back to 2 decimals.
        Dim Dec As Integer = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        Dim sDec As String
        If Dec = 2 Then
            sDec = "#,##0.00"
        ElseIf Dec = 3 Then
            sDec = "#,##0.000"
        ElseIf Dec = 4 Then
            sDec = "#,##0.0000"
        Else
            sDec = "#,##0.00"
        End If
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = sDec
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("EXIST").DefaultCellStyle.Format = sDec
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

        ' Widths scale from CODIGO. Example: CODIGO at 100 px gives TD 40, CANTIDAD 70, and 80
        ' each for COSTO, PRECIO and EXIST.
        With gridKardex
            .Columns("TD").Width = .Columns("CODIGO").Width * 0.4
            .Columns("CANTIDAD").Width = .Columns("CODIGO").Width * 0.7
            .Columns("COSTO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("PRECIO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("EXIST").Width = .Columns("CODIGO").Width * 0.8
        End With

    End Sub


    ''' <summary>
    ''' Reloads the kardex filtered by the clicked toolbar button's Tag: 0 all types, 1 CM, 2 the
    ''' sale types F, R, PV and V, 4 ES, 5 TR.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolKardex.ButtonClick
        Dim Conn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones()
        If cls.Conexion(Conn) = False Then
            Exit Sub
        End If
        Dim f1, f2 As Date
        f1 = txtFechaI.Fecha
        f2 = txtFechaF.Fecha

        Dim sSQL As String = ""
        If e.Button.Tag = 0 Then
            sSQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod"
        ElseIf e.Button.Tag = 2 Then
            sSQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND " &
                   "TD IN(@TD1, @TD2, @TD3, @TD4) "
        ElseIf e.Button.Tag > 0 Then
            sSQL = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND " &
                   "TD IN(@TD) "
        End If
        sSQL &= " ORDER BY FECHA ASC"
        Dim cmd As New SqlClient.SqlCommand(sSQL, Conn)
        ' Parameters are created here, before the Select Case, because the cases assign their
        ' values by name and would fail on a missing parameter.
        If e.Button.Tag = 2 Then
            cmd.Parameters.Add("@TD1", SqlDbType.VarChar)
            cmd.Parameters.Add("@TD2", SqlDbType.VarChar)
            cmd.Parameters.Add("@TD3", SqlDbType.VarChar)
            cmd.Parameters.Add("@TD4", SqlDbType.VarChar)
        ElseIf e.Button.Tag > 0 Then
            cmd.Parameters.Add("@TD", SqlDbType.VarChar)
        End If
        Dim Modelos() As String = {"PV", "FC"}
        Select Case e.Button.Tag
            Case 0 'Todos

            Case 1 'Compras
                cmd.Parameters("@TD").Value = "CM"
            Case 2 'Ventas
                cmd.Parameters("@TD1").Value = "F"
                cmd.Parameters("@TD2").Value = "R"
                cmd.Parameters("@TD3").Value = "PV"
                cmd.Parameters("@TD4").Value = "V"
            Case 4 'Entrada,Salida
                cmd.Parameters("@TD").Value = "ES"
            Case 5 'Traspasos
                cmd.Parameters("@TD").Value = "TR"
        End Select
        ' These three parameters are added for every Tag, because each query variant uses @Cod,
        ' @FechaI and @FechaF.
        cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
        cmd.Parameters("@Cod").Value = Codigo
        cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        cmd.Parameters("@FechaI").Value = f1
        cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        cmd.Parameters("@FechaF").Value = f2

        Dim da As New SqlClient.SqlDataAdapter(cmd)
        Dim DT As New DataTable

        Dim dtE As New DataTable
        Dim Cant As Double
        Dim Reg As Long
        Try
        da.Fill(DT)
        Dim sEstado As String = Format(txtFechaI.Fecha, "yyyyMMdd")
        Dim cmdE As New SqlClient.SqlCommand("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO =@Cod AND FECHA<@Fecha", Conn)
        ' If(Codigo, "") sends an empty string instead of Nothing when no code is set.
        cmdE.Parameters.Add("@Cod", SqlDbType.VarChar).Value = If(Codigo, "")
        cmdE.Parameters.Add("@Fecha", SqlDbType.VarChar).Value = sEstado
        Dim daE As New SqlClient.SqlDataAdapter(cmdE)
        daE.Fill(dtE)
        If dtE(0).Item(0) IsNot DBNull.Value Then
            Cant = dtE(0).Item(0)
            Reg = dtE(0).Item(1)
        Else
            Cant = 0
        End If
        Finally
            Conn.Close()
        End Try
        Dim z As Integer = 0
        ' IVA is applied before the opening row is inserted, so that row's zero COSTO and PRECIO
        ' stay zero.
        For Each row As DataRow In DT.Rows
            DT(z).Item("COSTO") = DT(z).Item("COSTO") * (1 + txtIVA.Valor / 100)
            DT(z).Item("PRECIO") = DT(z).Item("PRECIO") * (1 + txtIVA.Valor / 100)
            z += 1
        Next

        gridKardex.DataSource = DT
        gridKardex.Refresh()
        gridKardex.RowsDefaultCellStyle.BackColor = Color.White
        gridKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        gridKardex.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' DT has no EXIST column in this routine, so the column may exist only as an unbound grid
        ' column left by an earlier call. The guard avoids styling a column that is not there.
        If ExisteColumna("EXIST") Then
            gridKardex.Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"
            gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If
        ' The row is inserted after DT is bound to the grid, so it reaches the grid through the
        ' binding and shows first.
        If Reg > 0 Then
            Dim r As DataRow
            r = DT.NewRow
            r("CODIGO") = ""
            r("TD") = ""
            r("CANTIDAD") = Cant
            r("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
            r("FECHA") = txtFechaI.Fecha
            r("COSTO") = 0
            r("PRECIO") = 0
            DT.Rows.InsertAt(r, 0)
        End If

        Dim Dec As Integer = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        Dim sDec As String
        If Dec = 2 Then
            sDec = "#,##0.00"
        ElseIf Dec = 3 Then
            sDec = "#,##0.000"
        ElseIf Dec = 4 Then
            sDec = "#,##0.0000"
        Else
            sDec = "#,##0.00"
        End If
        ' Adds EXIST as an unbound grid column when it is missing. Its values are written straight
        ' into grid cells below.
        If Not ExisteColumna("EXIST") Then
            gridKardex.Columns.Add("EXIST", "EXIST")
        End If
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = sDec
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("EXIST").DefaultCellStyle.Format = sDec
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridKardex.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

        ' The running balance is computed on grid cells, not DT, because EXIST is not part of DT
        ' here. It uses the same rule as KardexInicial: each row adds its CANTIDAD to the previous
        ' EXIST.
        If gridKardex.Rows.Count > 0 Then
            gridKardex("EXIST", 0).Value = gridKardex("CANTIDAD", 0).Value
        End If
        For an As Integer = 1 To gridKardex.Rows.Count - 1
            Dim prevEx As Double = gridKardex("EXIST", an - 1).Value
            prevEx += gridKardex("CANTIDAD", an).Value
            gridKardex("EXIST", an).Value = prevEx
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
    ''' Columns(name) gives Nothing for an unknown name, so a Nothing result means the column is
    ''' absent.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If gridKardex.Columns(Columna) Is Nothing Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' On leaving the code box, an empty code clears code and description and returns, leaving
    ''' btnAceptar as it was.
    ''' </summary>
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        If Len(txtCodigo.texto) = 0 Then
            txtCodigo.texto = ""
            txtDescripcion.texto = ""
            Exit Sub
        End If
        txtCodigo.texto = Trim(txtCodigo.texto)
        Dim DB As New clsProcedures.clsProcedures
        Dim RowAf As DataRow
        ' BuscaCodigo returns a row whose DESCRIPCION is non-empty when the code is already in the
        ' catalog. That case blocks acceptance with a message and an error marker. Otherwise the
        ' marker is cleared and btnAceptar is enabled again.
        RowAf = DB.BuscaCodigo(txtCodigo.texto, "DESCRIPCION", "", "", "", "")
        If Len(RowAf("DESCRIPCION")) > 0 Then
            MsgBox("El código " & txtCodigo.texto & " ya existe en el catálogo y pertenece a " & RowAf("DESCRIPCION"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtCodigo, "El código " & txtCodigo.texto & " ya existe en el catálogo y pertenece a " & RowAf("DESCRIPCION"))
            btnAceptar.Enabled = False
        Else
            ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If
        DB = Nothing
    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
