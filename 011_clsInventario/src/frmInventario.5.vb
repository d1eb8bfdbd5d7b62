' Builds the kardex grid for the current item code: movements from VISTA_KARDEX between the two
' date boxes, sorted by date, with a running stock column. KardexInicial loads every movement
' type, while the ToolKardex button handler reloads the grid filtered by the clicked button's Tag.
' Both paths share the form's Codigo, txtFechaI, txtFechaF, txtIVA and gridKardex. Both sum MINV
' quantities dated before the start date into an opening row, add IVA to COSTO and PRECIO, and
' format the grid using the decimal count from Conf.ini. The form also checks on leaving txtCodigo
' whether the typed code already exists.
Imports clsFiltroVistas
Imports clsAccesos
Imports clsMensaje
Imports clsConexiones

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region


#Region " Windows Form Designer generated code "

#End Region

#Region "KARDEX INICIAL"
    ''' <summary>
    ''' Loads the unfiltered kardex, prepends an opening-balance row when earlier movements exist,
    ''' computes EXIST in the DataTable before binding, and then styles the grid.
    ''' </summary>
    Private Sub KardexInicial()
        Dim Conn As New SqlClient.SqlConnection
        Dim cnk As New clsConexiones.clsConexiones


        ' If no connection can be opened, nothing is loaded and the grid keeps its previous
        ' contents.
        If cnk.Conexion(Conn) = False Then Exit Sub

        Dim Fechai As Date = txtFechaI.Fecha
        Dim FechaF As Date = txtFechaF.Fecha
        Dim Sql As String = ""

        Sql = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod"
        Sql = Sql & " ORDER BY FECHA ASC"

        Dim Cmd As New SqlClient.SqlCommand(Sql, Conn)
        Dim da As New SqlClient.SqlDataAdapter(Cmd)
        Dim dt As New DataTable

        ' When chkKardex is unchecked, @Cod gets the fixed literal instead of Codigo, so the list
        ' only returns rows whose CODIGO equals that literal. The opening-balance query below
        ' still uses Codigo either way.
        If chkKardex.Checked = True Then
            Cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            Cmd.Parameters("@Cod").Value = Codigo
        Else
            Cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            Cmd.Parameters("@Cod").Value = "ññ"
        End If

        Cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        Cmd.Parameters("@FechaI").Value = Fechai

        Cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        Cmd.Parameters("@FechaF").Value = FechaF

        Dim dtx As New DataTable
        Dim Ext As Double
        Dim NumeroReg As Long

        ' Finally closes the connection even when Fill or LeerSQL throws, but the exception still
        ' leaves the method before the grid is touched.
        Try
        da.Fill(dt)

        ' The start date is formatted as yyyyMMdd text, and FECHA < that value counts only
        ' movements strictly before the first day shown.
        Dim Fecha As String = Format(txtFechaI.Fecha, "yyyyMMdd")

        ''lee existencias 
        dtx = cnk.LeerSQL("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO ='" & Replace(Codigo, "'", "''") & "' AND FECHA<'" & Fecha & "'", Conn)

        ' SUM returns NULL when MINV has no earlier rows for the code. Ext is then 0 and NumeroReg
        ' stays 0, so no opening row is added.
        If dtx(0).Item(0) Is System.DBNull.Value = False Then
            Ext = dtx(0).Item(0)
            NumeroReg = dtx(0).Item(1)
        Else
            Ext = 0
        End If
        Finally
            Conn.Close()
        End Try

        Dim Codi As Int32
        ' EXIST is added as a Double column, so the numeric formats set on it below apply.
        dt.Columns.Add("EXIST", GetType(Double))

        'Mostrar las salidas si existe movimientos
        If NumeroReg > 0 Then
            ' The opening row carries the prior balance as its CANTIDAD and is inserted at index
            ' 0, so the running total below starts from it.
            Dim lastRow As DataRow = dt.NewRow()
            lastRow("CODIGO") = ""
            lastRow("TD") = ""
            lastRow("CANTIDAD") = Ext
            lastRow("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
            lastRow("FECHA") = txtFechaI.Fecha
            lastRow("COSTO") = 0
            lastRow("PRECIO") = 0
            dt.Rows.InsertAt(lastRow, 0)
        End If

        ' The running stock is EXIST(n) = EXIST(n-1) + CANTIDAD(n), seeded from the first row's
        ' CANTIDAD. Example: an opening of 10 followed by +5 and -3 gives 10, 15, 12.
        If dt.Rows.Count > 0 Then dt(0)("EXIST") = dt(0)("CANTIDAD")
        Dim Exi As Double

        For Codi = 1 To dt.Rows.Count - 1
            Exi = dt(Codi - 1)("EXIST") 'traer cantidad anterior
            Exi = Exi + dt(Codi)("CANTIDAD")
            dt(Codi)("EXIST") = Exi
        Next

        Dim r As Int32 = 0


        ' Adds IVA to every row. With txtIVA.Valor = 16, COSTO 100 becomes 116. The opening row
        ' stays 0.
        For Each row In dt.Rows
            dt(r)("COSTO") = dt(r)("COSTO") * (1 + (txtIVA.Valor / 100))
            dt(r)("PRECIO") = dt(r)("PRECIO") * (1 + (txtIVA.Valor / 100))
            r = r + 1
        Next

        Me.gridKardex.DataSource = dt
        gridKardex.Refresh()


        gridKardex.Columns("CODIGO").Visible = False


        gridKardex.RowsDefaultCellStyle.BackColor = Color.White
        gridKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue


        gridKardex.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Reads DECIMALES from the DATOS section of Conf.ini, defaulting to 2. Values 2, 3 and 4
        ' pick that many decimals, and anything else falls back to 2.
        Dim Decimales As Int32 = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        Dim Style As String

        If Decimales = 2 Then
            Style = "#,##0.00"
        ElseIf Decimales = 3 Then
            Style = "#,##0.000"
        ElseIf Decimales = 4 Then
            Style = "#,##0.0000"
        Else
            Style = "#,##0.00"
        End If

        ' An ID column is hidden only when the view returned one.
        If ExisteColumna("ID") = True Then
            gridKardex.Columns("ID").Visible = False
        End If

        ' These assignments replace the fixed two-decimal format set earlier on CANTIDAD and
        ' EXIST.
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = Style
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("EXIST").DefaultCellStyle.Format = Style
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

        ' Widths are fractions of the hidden CODIGO column's width. With CODIGO at 100, TD is 40,
        ' CANTIDAD 70, and COSTO, PRECIO and EXIST 80 each.
        With gridKardex
            .Columns("TD").Width = .Columns("CODIGO").Width * 0.4
            .Columns("CANTIDAD").Width = .Columns("CODIGO").Width * 0.7
            .Columns("COSTO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("PRECIO").Width = .Columns("CODIGO").Width * 0.8
            .Columns("EXIST").Width = .Columns("CODIGO").Width * 0.8
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Reloads the kardex filtered by the button's Tag. Tag 0 loads all types, 1 loads CM, 2 loads
    ''' F/R/PV/V, 4 loads ES and 5 loads TR. Unlike KardexInicial, it computes EXIST directly in the
    ''' grid cells after binding.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(sender As Object, e As ToolBarButtonClickEventArgs) Handles ToolKardex.ButtonClick
        Dim Conn As New SqlClient.SqlConnection
        Dim cnk As New clsConexiones.clsConexiones

        If cnk.Conexion(Conn) = False Then Exit Sub

        Dim Fechai As Date = txtFechaI.Fecha
        Dim FechaF As Date = txtFechaF.Fecha

        Dim Sql As String = ""

        ' Tag 2 needs four TD parameters. Any other positive Tag uses the single @TD parameter.
        If CInt(e.Button.Tag) = 0 Then
            Sql = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod"
        ElseIf CInt(e.Button.Tag) = 2 Then
            Sql = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD1, @TD2, @TD3, @TD4) "
        ElseIf CInt(e.Button.Tag) > 0 Then
            Sql = "SELECT  * FROM VISTA_KARDEX WHERE FECHA BETWEEN @FechaI and @FechaF AND CODIGO=@Cod AND TD IN(@TD) "
        End If
        Sql = Sql & " ORDER BY FECHA ASC"

        Dim Cmd As New SqlClient.SqlCommand(Sql, Conn)

        If CInt(e.Button.Tag) = 2 Then
            Cmd.Parameters.Add("@TD1", SqlDbType.VarChar)
            Cmd.Parameters.Add("@TD2", SqlDbType.VarChar)
            Cmd.Parameters.Add("@TD3", SqlDbType.VarChar)
            Cmd.Parameters.Add("@TD4", SqlDbType.VarChar)
        ElseIf CInt(e.Button.Tag) > 0 Then
            Cmd.Parameters.Add("@TD", SqlDbType.VarChar)
        End If

        Dim TipoEntrada(1) As String
        TipoEntrada(0) = "PV" : TipoEntrada(1) = "FC"

        ' Values are assigned only after the matching parameters were added above, since indexing
        ' Cmd.Parameters by a name that was never added fails.
        Select Case e.Button.Tag
            Case 0
            Case 1 : Cmd.Parameters("@TD").Value = "CM"
            Case 2
                Cmd.Parameters("@TD1").Value = "F"
                Cmd.Parameters("@TD2").Value = "R"
                Cmd.Parameters("@TD3").Value = "PV"
                Cmd.Parameters("@TD4").Value = "V"
            Case 4 : Cmd.Parameters("@TD").Value = "ES"
            Case 5 : Cmd.Parameters("@TD").Value = "TR"
        End Select

        ' Here @Cod always receives Codigo, whatever chkKardex says.
        Cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
        Cmd.Parameters("@Cod").Value = Codigo

        Cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        Cmd.Parameters("@FechaI").Value = Fechai

        Cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        Cmd.Parameters("@FechaF").Value = FechaF

        Dim da As New SqlClient.SqlDataAdapter(Cmd)
        Dim dt As New DataTable

        Dim dtx As New DataTable

        Dim ExistenciasActuales As Double
        Dim NumeroReg As Long

        Try
        da.Fill(dt)
        Dim Fecha As String = Format(txtFechaI.Fecha, "yyyyMMdd")

        ''lee existencias 
        dtx = cnk.LeerSQL("SELECT SUM(CANTIDAD), COUNT(ID) FROM MINV WHERE CODIGO ='" & Replace(Codigo, "'", "''") & "' AND FECHA<'" & Fecha & "'", Conn)

        ' Same opening-balance rule as in KardexInicial: a NULL sum leaves NumeroReg at 0 and
        ' suppresses the opening row.
        If dtx(0).Item(0) Is System.DBNull.Value = False Then
            ExistenciasActuales = dtx(0).Item(0)
            NumeroReg = dtx(0).Item(1)
        Else
            ExistenciasActuales = 0
        End If
        Finally
            Conn.Close()
        End Try

        ' IVA is applied before the opening row is inserted, so that row's COSTO and PRECIO stay
        ' 0.
        Dim Cont As Int32 = 0
        For Each row As DataRow In dt.Rows
            dt(Cont)("COSTO") = dt(Cont)("COSTO") * (1 + (txtIVA.Valor / 100))
            dt(Cont)("PRECIO") = dt(Cont)("PRECIO") * (1 + (txtIVA.Valor / 100))
            Cont = Cont + 1
        Next

        Me.gridKardex.DataSource = dt
        gridKardex.Refresh()

        gridKardex.RowsDefaultCellStyle.BackColor = Color.White
        gridKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        gridKardex.Columns("CODIGO").Visible = False

        gridKardex.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridKardex.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        ' EXIST is styled here only if the view itself returned such a column. Otherwise it is
        ' created further down as an unbound grid column.
        If ExisteColumna("EXIST") = True Then
            gridKardex.Columns("EXIST").DefaultCellStyle.Format = "#,##0.00"
            gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If

        If ExisteColumna("ID") = True Then
            gridKardex.Columns("ID").Visible = False
        End If

        ' The opening row is inserted into the already bound DataTable.
        If NumeroReg > 0 Then
            Dim lastRow As DataRow = dt.NewRow()
            lastRow("CODIGO") = ""
            lastRow("TD") = ""
            lastRow("CANTIDAD") = ExistenciasActuales
            lastRow("DOCUMENTO") = "MOVIMIENTOS HASTA EL"
            lastRow("FECHA") = txtFechaI.Fecha
            lastRow("COSTO") = 0
            lastRow("PRECIO") = 0
            dt.Rows.InsertAt(lastRow, 0)
        End If

        Dim Decimales As Int32 = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        Dim Style As String

        If Decimales = 2 Then
            Style = "#,##0.00"
        ElseIf Decimales = 3 Then
            Style = "#,##0.000"
        End If

        ' Adds EXIST as a grid-only column when missing, so the running totals below live only in
        ' the grid cells, not in dt.
        If ExisteColumna("EXIST") = False Then
            gridKardex.Columns.Add("EXIST", "EXIST")
        End If

        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Format = Style
        gridKardex.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("EXIST").DefaultCellStyle.Format = Style
        gridKardex.Columns("EXIST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridKardex.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

        Dim r As Int32
        Dim Existencias As Double

        ' Same running-sum rule as KardexInicial, read from grid cells: each row adds its CANTIDAD
        ' to the previous row's EXIST.
        If gridKardex.Rows.Count > 0 Then
            gridKardex("EXIST", 0).Value = gridKardex("CANTIDAD", 0).Value
        End If

        For r = 1 To gridKardex.Rows.Count - 1
            Existencias = gridKardex("EXIST", r - 1).Value
            Existencias = Existencias + gridKardex("CANTIDAD", r).Value
            gridKardex("EXIST", r).Value = Existencias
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
    ''' Columns(name) returns Nothing for an unknown name, so this reports whether gridKardex
    ''' currently has that column.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If gridKardex.Columns(Columna) Is Nothing = True Then Return False
        Return True
    End Function

    ''' <summary>
    ''' On leaving the code box, an empty entry clears code and description. Otherwise the trimmed
    ''' code is looked up, and a non-empty DESCRIPCION means the code is already taken, which blocks
    ''' btnAceptar.
    ''' </summary>
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        If Len(txtCodigo.Texto) = 0 Then
            txtCodigo.Texto = ""
            txtDescripcion.Texto = ""
            Exit Sub
        End If

        txtCodigo.Texto = Trim(txtCodigo.Texto)

        Dim bs As New clsProcedures.clsProcedures
        Dim dtNew As DataRow = bs.BuscaCodigo(txtCodigo.Texto, "DESCRIPCION", "", "", "", "")

        ' Both the message box and the ErrorProvider show the owning description. Clear() removes
        ' the error once a free code is entered.
        If Len(dtNew("DESCRIPCION")) > 0 Then
            MsgBox("El código " & txtCodigo.Texto & " ya existe en el catálogo y pertenece a " & dtNew("DESCRIPCION"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtCodigo, "El código " & txtCodigo.Texto & " ya existe en el catálogo y pertenece a " & dtNew("DESCRIPCION"))
            btnAceptar.Enabled = False
        Else
            ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If
        bs = Nothing
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


End Class
