' This form code fills the line and brand filter combos from inventory data, builds a kardex grid
' of stock movements for the product in Codigo between two dates, and checks whether a typed code
' is already in the catalog. Both kardex routines follow the same path. They query VISTA_KARDEX
' with parameters, sum earlier MINV movements into an opening-balance row, add the IVA percentage
' to cost and price, and accumulate a running EXIST balance. KardexInicial computes that balance
' in the DataTable before binding. The toolbar handler binds first and then computes it in grid
' cells. Each routine opens its own connection through clsConexiones and closes it before touching
' the grid.
Imports clsReportesInve.clsReportesInve
Imports clsFiltroVistas.clsFiltroVistas
Imports clsMensaje.clsMensaje
Imports clsCrearTablas.clsCrearTablas
Imports clsConexiones.clsConexiones
Imports clsFormatoCelda.clsFormatoCelda
Imports clsProcedures.clsProcedures
Imports System.Data.SqlClient
Imports Proveedores.clsProveedores
Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads cboLinea from the distinct LINEA values in INVENTARIO. On POS or touch stations it
    ''' also appends the LINEAS catalog, and it then restores the earlier choice through
    ''' BuscaEnCombo.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
        Dim oConn As New SqlConnection
        Dim oConfig As New clsConexiones.clsConexiones
        If oConfig.Conexion(oConn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oConfig = Nothing

        Dim sSql As String
        Dim Reader As SqlDataReader, Comm As SqlCommand
        sSql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Comm = New SqlCommand(sSql, oConn)
        Reader = Comm.ExecuteReader()
        Dim lineaAnterior As String
        ' The current text is saved before Items.Clear so the previous selection can be searched
        ' for again after the list is rebuilt.
        lineaAnterior = cboLinea.Text
        cboLinea.Items.Clear()
        Do While Reader.Read
            ' NULL lines are skipped. Setting SelectedIndex to 0 on every add leaves the first
            ' item selected whenever the list is not empty.
            If Reader(0) IsNot System.DBNull.Value Then
                cboLinea.Items.Add(Reader(0))
                cboLinea.SelectedIndex = 0
            End If

        Loop
        BuscaEnCombo(cboLinea, lineaAnterior)
        Reader.Close()

        ' Both flags come from the DATOS section of Conf.ini in the application folder and default
        ' to False when missing.
        Dim blnPos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)
        Dim blnTouch As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)
        ' LINEAS items are appended to the list already loaded from INVENTARIO and nothing is
        ' deduplicated, so a line present in both sources is listed twice.
        If blnPos = True Or blnTouch = True Then
            sSql = "SELECT LINEA FROM LINEAS ORDER BY LINEA"
            Comm = New SqlCommand(sSql, oConn)
            Reader = Comm.ExecuteReader()
            Do While Reader.Read
                If Reader(0) IsNot System.DBNull.Value Then
                    cboLinea.Items.Add(Reader(0))
                    cboLinea.SelectedIndex = 0
                End If

            Loop
            Reader.Close()
            BuscaEnCombo(cboLinea, lineaAnterior)

        End If
        oConn.Close()
    End Sub

    ''' <summary>
    ''' Works like the line refresh but reads only distinct MARCA values from INVENTARIO, with no
    ''' second catalog source.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim oConn As New SqlConnection
        Dim oConfig As New clsConexiones.clsConexiones
        If oConfig.Conexion(oConn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oConfig = Nothing

        Dim sSql As String
        Dim Reader As SqlDataReader, Comm As SqlCommand
        sSql = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Comm = New SqlCommand(sSql, oConn)
        Reader = Comm.ExecuteReader()
        Dim MarcaAnterior As String
        MarcaAnterior = cboMarca.Text
        cboMarca.Items.Clear()
        Do While Reader.Read
            If Reader(0) IsNot System.DBNull.Value Then
                cboMarca.Items.Add(Reader(0))
                cboMarca.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboMarca, MarcaAnterior)
        Reader.Close()
        oConn.Close()
    End Sub


    ''' <summary>
    ''' Loads the kardex for the date range into gridKardex with an opening-balance row and a
    ''' running EXIST total computed in the DataTable. It exits silently if no connection can be
    ''' made.
    ''' </summary>
    Private Sub KardexInicial()
        Dim oConn As New SqlConnection
        Dim oKardex As New clsConexiones.clsConexiones
        Dim strOpcion As String

        If oKardex.Conexion(oConn) = False Then Exit Sub

        Dim FechaI = txtFechaI.Fecha
        Dim FechaF = txtFechaF.Fecha

        strOpcion = ""

        ' BETWEEN includes both end dates. The ascending FECHA order is what lets the running
        ' total below accumulate chronologically.
        strOpcion = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN " &
                     "@FechaI and @FechaF AND CODIGO=@Cod"
        strOpcion += " ORDER BY FECHA ASC"

        Dim oCmd As New SqlCommand(strOpcion, oConn)
        Dim oDA As New SqlDataAdapter(oCmd)

        Dim oDT1 As New DataTable
        ' When chkKardex is unchecked, @Cod gets a fixed literal instead of Codigo, so the
        ' movement rows are filtered by that literal. The opening-balance query further down still
        ' uses Codigo.
        If chkKardex.Checked = True Then
            oCmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            oCmd.Parameters("@Cod").Value = Codigo
        Else
            oCmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            oCmd.Parameters("@Cod").Value = "ññ"
        End If
        ' SqlDbType.Date sends only the date part of each boundary.
        oCmd.Parameters.Add("@FechaI", SqlDbType.Date)
        oCmd.Parameters("@FechaI").Value = FechaI

        oCmd.Parameters.Add("@FechaF", SqlDbType.Date)
        oCmd.Parameters("@FechaF").Value = FechaF

        'dt para existencias iniciales

        Dim StrFecha As String
        Dim dtInv As New DataTable
        Dim curExistencias As Double, intNumInv As Long
        Dim oRow As DataRow

        Try
        oDA.Fill(oDT1)

        ' The start date is embedded as yyyyMMdd, the unseparated form SQL Server reads the same
        ' under any language setting. Codigo has its quotes doubled before being concatenated. The
        ' sum covers only movements strictly before the start date.
        StrFecha = Format(txtFechaI.Fecha, "yyyyMMdd")
        dtInv = oKardex.LeerSQL("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO ='" & Replace(Codigo, "'", "''") & "' AND FECHA<'" & StrFecha & "'", oConn)
        ' SUM is NULL when no earlier movements match, so the balance falls back to zero and
        ' intNumInv stays 0. For example, earlier quantities 10, -4 and 2 give curExistencias 8
        ' and intNumInv 3.
        If dtInv(0)(0) IsNot System.DBNull.Value Then
            curExistencias = dtInv(0)(0)
            intNumInv = dtInv(0)(1)
        Else
            curExistencias = 0
        End If
        Finally
            ' The connection closes even if Fill or the opening query throws. The exception still
            ' propagates and the grid is left untouched.
            oConn.Close()
        End Try

        ' EXIST is added as a Double column, so the numeric formats set on it below apply.
        oDT1.Columns.Add("EXIST", GetType(Double))
        ' The opening row is inserted at index 0 so it seeds the running total. It is dated at the
        ' start date with zero cost and price.
        If intNumInv > 0 Then
            oRow = oDT1.NewRow
            oRow("CODIGO") = ""
            oRow("TD") = ""
            oRow("CANTIDAD") = curExistencias
            oRow("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
            oRow("FECHA") = txtFechaI.Fecha
            oRow("COSTO") = 0
            oRow("PRECIO") = 0
            oDT1.Rows.InsertAt(oRow, 0)
        End If

        ' Row 0's EXIST equals its own CANTIDAD, and each later row adds its CANTIDAD to the
        ' previous EXIST. An opening 8 followed by +5 and -3 gives 8, 13, 10.
        If oDT1.Rows.Count > 0 Then
            oDT1(0)("EXIST") = oDT1(0)("CANTIDAD")
        End If

        For iRow As Integer = 1 To oDT1.Rows.Count - 1
            Dim existencias As Double = oDT1(iRow - 1)("EXIST")
            existencias = existencias + oDT1(iRow)("CANTIDAD")
            oDT1(iRow)("EXIST") = existencias
        Next


        Dim i As Integer = 0
        For Each r As Object In oDT1.Rows
            ' IVA is applied as a percentage after the balance, which uses only quantities. With
            ' txtIVA at 16, a cost of 100 becomes 116, while the opening row's zeros stay zero.
            oDT1(i)("COSTO") = oDT1(i)("COSTO") * (1 + (txtIVA.Valor / 100))
            oDT1(i)("PRECIO") = oDT1(i)("PRECIO") * (1 + (txtIVA.Valor / 100))
            i = i + 1
        Next

        gridKardex.DataSource = oDT1

        With gridKardex
            .Refresh()
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"

            .Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' DECIMALES chooses the quantity format. Values 3 and 4 add decimals and any other
            ' value falls back to two. The result applies to CANTIDAD and EXIST, replacing the
            ' EXIST format set just above.
            Dim intDec As Integer = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
            Dim strDec As String
            If intDec = 2 Then
                strDec = "#,##0.00"
            ElseIf intDec = 3 Then
                strDec = "#,##0.000"
            ElseIf intDec = 4 Then
                strDec = "#,##0.0000"
            Else
                strDec = "#,##0.00"
            End If

            .Columns("CANTIDAD").DefaultCellStyle.Format = strDec
            .Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("EXIST").DefaultCellStyle.Format = strDec
            .Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

            ' Widths are proportional to the CODIGO column. With CODIGO at 100 pixels, TD becomes
            ' 40, CANTIDAD 70, and COSTO, PRECIO and EXIST 80.
            .Columns("TD").Width = .Columns("CODIGO").Width * 0.4
            .Columns("CANTIDAD").Width = .Columns("CODIGO").Width * 0.7
            .Columns("COSTO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("PRECIO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("EXIST").Width = .Columns("CODIGO").Width * 0.8

        End With
    End Sub

    ''' <summary>
    ''' Shows the kardex filtered by the clicked button's Tag: 0 shows all types, 1 shows CM, 2
    ''' shows F, R, PV and V, 4 shows ES, and 5 shows TR. Unlike KardexInicial, it computes the
    ''' running EXIST balance in grid cells after binding.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolKardex.ButtonClick
        Dim oConn As New SqlConnection
        Dim oKardex As New clsConexiones.clsConexiones
        Dim strOpcion As String

        If oKardex.Conexion(oConn) = False Then Exit Sub

        Dim FechaI = txtFechaI.Fecha
        Dim FechaF = txtFechaF.Fecha

        strOpcion = ""
        If CInt(e.Button.Tag) = 0 Then
            strOpcion = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN " &
                        "@FechaI and @FechaF AND CODIGO=@Cod"
        ElseIf CInt(e.Button.Tag) = 2 Then
            strOpcion = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN " &
                        "@FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD1, @TD2, @TD3, @TD4) "
        ElseIf CInt(e.Button.Tag) > 0 Then
            strOpcion = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN " &
                        "@FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD) "
        End If
        strOpcion += " ORDER BY FECHA ASC"

        Dim oCmd As New SqlCommand(strOpcion, oConn)

        ' Parameters are created here to match the placeholders chosen above. Their values are
        ' assigned in the Select Case that follows, so this block must come first.
        If CInt(e.Button.Tag) = 2 Then
            oCmd.Parameters.Add("@TD1", SqlDbType.VarChar)
            oCmd.Parameters.Add("@TD2", SqlDbType.VarChar)
            oCmd.Parameters.Add("@TD3", SqlDbType.VarChar)
            oCmd.Parameters.Add("@TD4", SqlDbType.VarChar)
        Else
            If CInt(e.Button.Tag) > 0 Then
                oCmd.Parameters.Add("@TD", SqlDbType.VarChar)
            End If
        End If

        Dim vTipos(1) As String
        vTipos(0) = "PV"
        vTipos(1) = "FC"
        Select Case e.Button.Tag
            Case 0
            Case 1
                oCmd.Parameters("@TD").Value = "CM"
            Case 2
                oCmd.Parameters("@TD1").Value = "F"
                oCmd.Parameters("@TD2").Value = "R"
                oCmd.Parameters("@TD3").Value = "PV"
                oCmd.Parameters("@TD4").Value = "V"

            Case 4
                oCmd.Parameters("@TD").Value = "ES"
            Case 5
                oCmd.Parameters("@TD").Value = "TR"
        End Select

        oCmd.Parameters.Add("@Cod", SqlDbType.VarChar)
        oCmd.Parameters("@Cod").Value = Codigo

        oCmd.Parameters.Add("@FechaI", SqlDbType.Date)
        oCmd.Parameters("@FechaI").Value = FechaI

        oCmd.Parameters.Add("@FechaF", SqlDbType.Date)
        oCmd.Parameters("@FechaF").Value = FechaF

        Dim oDA As New SqlDataAdapter(oCmd)

        Dim oDT1 As New DataTable


        'dt para existencias iniciales

        Dim StrFecha As String
        Dim dtInv As New DataTable
        Dim curExistencias As Double, intNumInv As Long
        Dim oRow As DataRow

        Try
        oDA.Fill(oDT1)

        ' Same opening-balance calculation as in KardexInicial: the sum and count of MINV
        ' movements before the start date, with the date written as yyyyMMdd.
        StrFecha = Format(txtFechaI.Fecha, "yyyyMMdd")
        dtInv = oKardex.LeerSQL("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO ='" & Replace(Codigo, "'", "''") & "' AND FECHA<'" & StrFecha & "'", oConn)
        If dtInv(0)(0) IsNot System.DBNull.Value Then
            curExistencias = dtInv(0)(0)
            intNumInv = dtInv(0)(1)
        Else
            curExistencias = 0
        End If
        Finally
            oConn.Close()
        End Try


        ' IVA is added before the opening row is inserted, so that row keeps zero cost and price.
        Dim iRow As Integer = 0
        For Each r As DataRow In oDT1.Rows
            oDT1(iRow)("COSTO") = oDT1(iRow)("COSTO") * (1 + (txtIVA.Valor / 100))
            oDT1(iRow)("PRECIO") = oDT1(iRow)("PRECIO") * (1 + (txtIVA.Valor / 100))
            iRow = iRow + 1
        Next


        gridKardex.DataSource = oDT1

        With gridKardex
            .Refresh()
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The DataTable here has no EXIST column. Formatting is applied only if the grid
            ' already holds that column; otherwise it is created further down.
            If ExisteColumna("EXIST") = True Then
                .Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"
                .Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            ' The opening row goes into the already bound DataTable at index 0, so it appears as
            ' the first grid row ahead of the running total.
            If intNumInv > 0 Then
                oRow = oDT1.NewRow
                oRow("CODIGO") = ""
                oRow("TD") = ""
                oRow("CANTIDAD") = curExistencias
                oRow("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
                oRow("FECHA") = txtFechaI.Fecha
                oRow("COSTO") = 0
                oRow("PRECIO") = 0
                oDT1.Rows.InsertAt(oRow, 0)
            End If


            Dim intDec As Integer = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
            Dim strDec As String
            If intDec = 2 Then
                strDec = "#,##0.00"
            ElseIf intDec = 3 Then
                strDec = "#,##0.000"
            ElseIf intDec = 4 Then
                strDec = "#,##0.0000"
            Else
                strDec = "#,##0.00"
            End If

            ' EXIST is added to the grid, not the DataTable, so the balance lives only in grid
            ' cells.
            If ExisteColumna("EXIST") = False Then
                .Columns.Add("EXIST", "EXIST")
            End If


            .Columns("CANTIDAD").DefaultCellStyle.Format = strDec
            .Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("EXIST").DefaultCellStyle.Format = strDec
            .Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

            ' The running balance follows grid row order, which matches the table's ascending
            ' FECHA order with the opening row first. Opening 8 and then +5 gives 8 and 13.
            If gridKardex.Rows.Count > 0 Then
                gridKardex.Item("EXIST", 0).Value = gridKardex.Item("CANTIDAD", 0).Value
            End If

            For iRow = 1 To gridKardex.Rows.Count - 1
                Dim existencias As Double = gridKardex.Item("EXIST", iRow - 1).Value
                existencias = existencias + gridKardex.Item("CANTIDAD", iRow).Value
                gridKardex.Item("EXIST", iRow).Value = existencias
            Next

            .Columns("TD").Width = .Columns("CODIGO").Width * 0.4
            .Columns("CANTIDAD").Width = .Columns("CODIGO").Width * 0.7
            .Columns("COSTO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("PRECIO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("EXIST").Width = .Columns("CODIGO").Width * 0.8
        End With

    End Sub

    ''' <summary>
    ''' Returns True when gridKardex has a column with this name. The string indexer of the column
    ''' collection yields Nothing when the name is absent.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        Dim retorno As Boolean
        If Me.gridKardex.Columns(Columna) Is Nothing Then
            retorno = False
        Else
            retorno = True
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Runs when the code box loses focus. An empty code clears code and description. Otherwise the
    ''' trimmed code is looked up, and a non-empty DESCRIPCION means the code is taken: the user is
    ''' warned, the error provider is set, and btnAceptar is disabled. A free code clears the error
    ''' and enables btnAceptar again.
    ''' </summary>
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        If Len(txtCodigo.Texto) = 0 Then
            txtCodigo.Texto = ""
            txtDescripcion.Texto = ""
            Exit Sub
        End If

        txtCodigo.Texto = Trim(txtCodigo.Texto)

        'busca codigo
        Dim oProce As New clsProcedures.clsProcedures
        Dim dr As DataRow

        ' Only the DESCRIPCION field is requested from BuscaCodigo. The remaining arguments are
        ' passed as empty strings.
        dr = oProce.BuscaCodigo(txtCodigo.Texto, "DESCRIPCION", "", "", "", "")

        If Len(dr("DESCRIPCION")) > 0 Then
            MsgBox("El código " & txtCodigo.Texto & " ya existe en el catálogo y pertenece a " & dr("DESCRIPCION"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtCodigo, "El código " & txtCodigo.Texto & " ya existe en el catálogo y pertenece a " & dr("DESCRIPCION"))
            btnAceptar.Enabled = False
        Else

            ErrorProvider1.Clear()
            btnAceptar.Enabled = True

        End If
        oProce = Nothing
    End Sub


    ''' <summary>
    ''' Closes the form without further checks.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
