' Runs the client form: moving through the client list, creating and checking client keys, and
' filling grids with the client's receivables, sales history, sale lines, zones and bank accounts.
' The toolbar moves the current row of modClientes.frmCatClientes.Grid, copies that row's CLAVE
' into the shared Clave, calls CargarValores and then clicks btnRefreshCxC, so the receivables
' follow the selected client. Each query is built as SQL text from txtClave.Texto, with single
' quotes doubled, and dates in yyyyMMdd form. It runs through clsConexiones.LeerSQL on a
' connection opened by Conexion and closed once the DataTable is filled. A new key can come from
' the Conf.ini counter, clsConexiones.Siguiente or clsSyncRenreRo.SiguienteCliente.
Imports System.Data.SqlClient

Imports clsClientes.modClientes

Partial Public Class frmClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the first item of objCombo equal to Buscar and stops there, so a later duplicate is
    ''' never chosen. If nothing matches, SelectedIndex stays as it was. With an empty combo J is -1
    ''' and the loop does not run.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim intInd As Integer
        Dim I As Integer, J As Integer
        Dim X As String
        Dim Cierra As Boolean, Encontrado As Boolean

        ' J is the last valid index: with 3 items J = 2, and the loop checks indexes 0, 1 and 2.
        J = objCombo.Items.Count - 1

        For I = 0 To J
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit Sub
            End If
        Next
    End Sub

    Private Sub txtRFC_txtLostFocus() Handles txtRFC.txtLostFocus
        ' Replaces the RFC with the result of CorrigeRFC each time the field loses focus, so the
        ' corrected form is what stays on screen.
        txtRFC.Texto = CorrigeRFC(txtRFC.Texto)
    End Sub

    ''' <summary>
    ''' Buttons 0 and 1 are the backward pair and buttons 4 and 5 the forward pair. Each move
    ''' enables or disables these pairs according to where the new row sits. Whatever the Tag, the
    ''' code after the Select reloads the client of the grid's current row.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick
        Dim intReg As Long
        With modClientes.frmCatClientes
            Select Case e.Button.Tag
                Case "First"
                    .Grid.Rows(0).Selected = True
                    ' Setting CurrentCell as well as Selected is what moves CurrentRow, and the
                    ' CLAVE read after the Select depends on CurrentRow.
                    .Grid.CurrentCell = .Grid.Rows(0).Cells(0)
                    toolBarMove.Buttons(4).Enabled = True
                    toolBarMove.Buttons(5).Enabled = True
                    toolBarMove.Buttons(0).Enabled = False
                    toolBarMove.Buttons(1).Enabled = False

                Case "Prev"
                    ' At the first row Prev leaves at once, with no reload and no button changes.
                    If .Grid.CurrentRow.Index <= 0 Then
                        Exit Sub
                    End If
                    intReg = .Grid.CurrentRow.Index
                    intReg -= 1
                    .Grid.Rows(intReg).Selected = True
                    .Grid.CurrentCell = .Grid.Rows(intReg).Cells(0)
                    toolBarMove.Buttons(4).Enabled = True
                    toolBarMove.Buttons(5).Enabled = True
                    ' From row 3 to row 2 the back button 1 stays enabled. From row 1 to row 0
                    ' both back buttons are disabled, because there is nothing before row 0.
                    If intReg > 0 Then
                        toolBarMove.Buttons(1).Enabled = True
                    Else
                        toolBarMove.Buttons(0).Enabled = False
                        toolBarMove.Buttons(1).Enabled = False
                    End If

                Case "Next"
                    ' At the last row Next leaves at once, with no reload.
                    If .Grid.CurrentRow.Index >= .Grid.Rows.Count - 1 Then
                        Exit Sub
                    End If
                    intReg = .Grid.CurrentRow.Index
                    intReg += 1
                    .Grid.Rows(intReg).Selected = True
                    .Grid.CurrentCell = .Grid.Rows(intReg).Cells(0)
                    toolBarMove.Buttons(0).Enabled = True
                    toolBarMove.Buttons(1).Enabled = True
                    ' With 5 rows (indexes 0 to 4), moving from 2 to 3 keeps button 4 enabled,
                    ' while moving from 3 to 4 disables both forward buttons.
                    If intReg < .Grid.Rows.Count - 1 Then
                        toolBarMove.Buttons(4).Enabled = True
                    Else
                        toolBarMove.Buttons(4).Enabled = False
                        toolBarMove.Buttons(5).Enabled = False
                    End If
                Case "Last"
                    ' The last row is index Rows.Count - 1, so with 10 rows it is row 9.
                    .Grid.Rows(.Grid.Rows.Count - 1).Selected = True
                    .Grid.CurrentCell = .Grid.Rows(.Grid.Rows.Count - 1).Cells(0)
                    toolBarMove.Buttons(0).Enabled = True
                    toolBarMove.Buttons(1).Enabled = True
                    toolBarMove.Buttons(4).Enabled = False
                    toolBarMove.Buttons(5).Enabled = False
            End Select
            ' CLAVE is looked up by column name, so the column's position in the grid does not
            ' matter. The PerformClick runs btnRefreshCxC_Click after CargarValores for the row
            ' now current.
            Clave = .Grid.Item(.Grid.Columns("CLAVE").Index, .Grid.CurrentRow.Index).Value
            CargarValores()
            btnRefreshCxC.PerformClick()
        End With
    End Sub

    Private Sub NuevoCodigo()
        ' Reads the next code from Conf.ini (section DATOS, key CODIGOSIGUIENTECLIE, default "1")
        ' and trims it. The loop left-pads it with zeros to five characters: "42" becomes "00042",
        ' and a value of five or more characters is kept as is.
        strFolio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTECLIE", "1")
        strFolio = Trim(strFolio)
        Do While Len(strFolio) < 5
            strFolio = "0" & strFolio
        Loop
        txtClave.Texto = strFolio
        tmrDes.Enabled = True
    End Sub
    Private Sub IncrementaCodigo()
        ' Writes the numeric value of the key plus one back to Conf.ini: "00042" stores 43,
        ' without padding, and NuevoCodigo pads it again when read. Val reads only the leading
        ' digits, so text that does not start with a number stores 1.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTECLIE", Val(txtClave.Texto) + 1)
    End Sub

    ''' <summary>
    ''' Clears every address and contact field for a new client. It enables Aceptar and the key box
    ''' and disables Nuevo until the record is handled.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        txtClave.Texto = ""
        txtNombre.Texto = ""
        txtRFC.Texto = ""
        txtCalle.Texto = ""
        txtNoExt.Texto = ""
        txtNoInt.Texto = ""
        txtColonia.Texto = ""
        txtCP.Texto = ""
        txtLocalidad.Texto = ""
        txtMunicipio.Texto = ""
        txtEstado.Texto = ""
        txtPais.Texto = ""
        txtReferencia.Texto = ""
        txtEmail.Texto = ""
        txtTelefono1.Texto = ""
        txtTelefono2.Texto = ""
        txtTelefono3.Texto = ""
        btnAceptar.Enabled = True
        btnNuevo.Enabled = False
        txtClave.Enabled = True
        ' The key is filled in by clsConexiones.Siguiente only while imgNext is visible; otherwise
        ' the user types it.
        If imgNext.Visible Then
            Dim ObjCon As clsConexiones.clsConexiones
            ObjCon = New clsConexiones.clsConexiones
            txtClave.Texto = ObjCon.Siguiente(clsConexiones.clsConexiones.eSiguiente.Clientes)
        End If
        txtClave.Enfoca()
    End Sub

    ''' <summary>
    ''' Same receivables query and formatting as btnRefreshCxC_Click, except it filters on TCARGO =
    ''' 1 instead of CABEZA = 1 and sets no column widths.
    ''' </summary>
    Private Sub RefreshCxC()
        Dim objCon As clsConexiones.clsConexiones
        Dim objDB As SqlConnection
        Dim dtbl As DataTable
        Dim row As DataRow
        Dim Cierra As Boolean, EsMiSucursal As Boolean
        Dim strFecha As String, StSSQL As String, strWhere As String
        Dim strFechaIni As String
        Dim strFechaFin As String
        Dim dblAbonos As Double, dblCargos As Double, dblSaldo As Double

        If cboTipoMov.Text = "PENDIENTES" Then
            strWhere = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            strWhere = " AND SALDO = 0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        ' The compact yyyyMMdd text is read by SQL Server as a date whatever the language settings
        ' are. BETWEEN includes both the start date and the end date.
        strFechaIni = txtFechaIni.Fecha.ToString("yyyyMMdd")
        strFechaFin = txtFechaFin.Fecha.ToString("yyyyMMdd")

        ' Doubling single quotes keeps a key such as AB'C inside the string literal as AB''C.
        StSSQL = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
                  " FROM CXC " & _
                  " WHERE  TCARGO = 1 AND CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & strFechaIni & "' and '" & strFechaFin & "'"

        If Len(strWhere) > 0 Then
            StSSQL = StSSQL & strWhere
        End If
        StSSQL = StSSQL & " ORDER BY ID"

        dtbl = New DataTable
        objCon = New clsConexiones.clsConexiones
        objDB = New SqlClient.SqlConnection

        ' When no connection can be made, nothing happens: the grid and the totals keep what they
        ' showed before.
        If Not objCon.Conexion(objDB) Then

        Else
            dtbl = objCon.LeerSQL(StSSQL, objDB)
            ' The connection is closed right after reading, because the DataTable already holds
            ' every row.
            objDB.Close()

            ' Totals add up every returned row: charges of 100 and 50 give txtCargos 150.
            For Each row In dtbl.Rows
                dblCargos += row("CARGO")
                dblAbonos += row("ABONO")
                dblSaldo += row("SALDO")
            Next
            txtCargos.Valor = dblCargos
            txtAbonos.Valor = dblAbonos
            txtSaldoTot.Valor = dblSaldo

            ' Formats are applied after binding, because the grid creates its columns from the
            ' DataTable when DataSource is set.
            gridCxC.DataSource = dtbl
            gridCxC.Refresh()
            gridCxC.Columns("FECHA").DefaultCellStyle.Format = ("dd/MMM/yy")
            gridCxC.Columns("FECHA_VENC").DefaultCellStyle.Format = ("dd/MMM/yy")

            gridCxC.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
            gridCxC.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridCxC.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
            gridCxC.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridCxC.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridCxC.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a receivables row passes that row's REFERENCIA to clsCxC.DetalleMovimientos.
    ''' The guard leaves when the grid has no current row.
    ''' </summary>
    Private Sub gridCxC_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCxC.CellDoubleClick

        Dim pagos As clsCxC.clsCxC
        Dim strFolio As String

        If gridCxC.CurrentRow Is Nothing OrElse gridCxC.CurrentRow.Index < 0 Then
            Exit Sub
        End If
        strFolio = gridCxC(gridCxC.Columns("REFERENCIA").Index, gridCxC.CurrentRow.Index).Value
        pagos = New clsCxC.clsCxC
        pagos.DetalleMovimientos(strFolio)

    End Sub

    ''' <summary>
    ''' Opens the salesperson lookup and copies the chosen key only when the lookup reports Ok, so
    ''' cancelling leaves the field as it was.
    ''' </summary>
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim ObjVendedores As clsVendedores
        ObjVendedores = New clsVendedores
        ObjVendedores.AyudaVendedores()
        If ObjVendedores.Ok Then
            txtVendedor.Texto = ObjVendedores.Clave
        End If
        ObjVendedores = Nothing
    End Sub

    ''' <summary>
    ''' Unchecking credit disables the limit, the days and the collection day, and resets them to 0
    ''' or empty, so a client without credit shows no credit terms.
    ''' </summary>
    Private Sub chkCredito_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCredito.CheckedChanged
        If chkCredito.Checked Then
            txtLimCredito.Enabled = True
            txtDiasCredito.Enabled = True
            txtDiaCobro.Enabled = True
        Else
            txtLimCredito.Enabled = False
            txtLimCredito.Valor = 0
            txtDiasCredito.Enabled = False
            txtDiasCredito.Valor = 0
            txtDiaCobro.Enabled = False
            txtDiaCobro.Texto = ""
        End If
    End Sub

    Private Sub txtClave_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.LostFocus
    End Sub
    ''' <summary>
    ''' An empty key clears both key and name and checks nothing. Otherwise the trimmed key is
    ''' looked up: a non-empty NOMBRE means the key is already taken, which shows a message, marks
    ''' txtClave with the error provider and disables Aceptar. A free key clears every error on
    ''' ErrorProvider1 and enables Aceptar.
    ''' </summary>
    Private Sub txtClave_txtLostFocus() Handles txtClave.txtLostFocus
        If Len(txtClave.Texto) = 0 Then
            txtClave.Texto = ""
            txtNombre.Texto = ""
            Exit Sub
        End If
        txtClave.Texto = Trim(txtClave.Texto)
        Dim ObjPro As clsProcedures.clsProcedures
        Dim dRow As DataRow
        ObjPro = New clsProcedures.clsProcedures
        ' Only the NOMBRE field of the returned row is used; the empty string arguments are passed
        ' through unchanged.
        dRow = ObjPro.BuscaCliente(txtClave.Texto, "NOMBRE", "", "", "", "")
        If Len(dRow("NOMBRE")) > 0 Then
            MsgBox("La clave de cliente " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & dRow("NOMBRE"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtClave, "La clave " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & dRow("NOMBRE"))
            btnAceptar.Enabled = False
        Else
            ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If
        ObjPro = Nothing
    End Sub

    Private Sub frmClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Works as a one-shot: the timer turns itself off on the first tick. It then focuses the key
    ''' when that box is editable, as for a new client, or the name otherwise.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        If txtClave.Enabled Then
            txtClave.Focus()
        Else
            txtNombre.Focus()
        End If
    End Sub

    Private Sub txtLocalidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLocalidad.Load
    End Sub
    ''' <summary>
    ''' Copies the locality into the municipality only when the municipality is still empty, so a
    ''' value already typed is kept.
    ''' </summary>
    Private Sub txtLocalidad_txtLostFocus() Handles txtLocalidad.txtLostFocus
        If Len(txtMunicipio.Texto) = 0 Then
            txtMunicipio.Texto = txtLocalidad.Texto
        End If
    End Sub

    Private Sub txtClave_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.Load

    End Sub


    Private Sub txtRFC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRFC.Load

    End Sub

    ''' <summary>
    ''' Rebuilds the zone list from the distinct, non-null ZONA values in CLIENTES in sorted order.
    ''' It then selects the zone that was shown before, if it still exists.
    ''' </summary>
    Private Sub btnZona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZona.Click
        Dim objCon As New SqlClient.SqlConnection
        Dim objCmd As SqlClient.SqlCommand
        Dim objDR As SqlClient.SqlDataReader
        Dim objConection As clsConexiones.clsConexiones

        objConection = New clsConexiones.clsConexiones

        If Not objConection.Conexion(objCon) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        ' Only the helper object is released here; objCon stays open for the reader below.
        objConection = Nothing
        Dim strSQL As String
        Dim X As String

        strSQL = "SELECT DISTINCT(ZONA) FROM CLIENTES ORDER BY ZONA"
        objCmd = New SqlClient.SqlCommand(strSQL, objCon)
        objDR = objCmd.ExecuteReader()

        ' The current text is saved before Clear so BuscaEnCombo can select it again in the new
        ' list.
        X = cboZona.Text
        cboZona.Items.Clear()
        While objDR.Read
            If Not objDR(0) Is DBNull.Value Then
                cboZona.Items.Add(objDR(0))
                ' While rows load, the first zone ends up selected. If the earlier text is not in
                ' the list, that first zone stays selected.
                cboZona.SelectedIndex = 0
            End If
        End While
        BuscaEnCombo(cboZona, X)
        ' The reader is closed before its connection.
        objDR.Close()
        objCon.Close()
        objCon = Nothing
    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)

    End Sub

    Private Sub txtEmail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Load

    End Sub

    Private Sub txtVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

    End Sub

    ''' <summary>
    ''' Asks clsSyncRenreRo for the next client key, shows the wait cursor during the call, then
    ''' puts the key in txtClave and focuses it.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Me.Cursor = Cursors.WaitCursor

        Dim strSiguiente As String
        Dim ObjSync As clsSyncRenreRo.clsSyncRenreRo

        ObjSync = New clsSyncRenreRo.clsSyncRenreRo
        strSiguiente = ObjSync.SiguienteCliente()
        ObjSync = Nothing

        txtClave.Texto = strSiguiente
        txtClave.Enfoca()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns what clsSyncRenreRo.ExisteCliente reports for the current key, with the wait cursor
    ''' shown during the call.
    ''' </summary>
    Private Function ExisteCliente() As Boolean
        Dim Existe As Boolean = False

        Me.Cursor = Cursors.WaitCursor
        Dim ObjSync As clsSyncRenreRo.clsSyncRenreRo
        ObjSync = New clsSyncRenreRo.clsSyncRenreRo

        Existe = ObjSync.ExisteCliente(txtClave.Texto)
        ObjSync = Nothing
        Me.Cursor = Cursors.Default

        Return Existe

    End Function
    ''' <summary>
    ''' Loads the client's receivables with CABEZA = 1 for the chosen date range and movement
    ''' filter. It fills the charge, payment and balance totals and formats the grid. Toolbar
    ''' navigation also runs it through PerformClick.
    ''' </summary>
    Private Sub btnRefreshCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCxC.Click
        Dim objCon As clsConexiones.clsConexiones
        Dim objDB As SqlConnection
        Dim dtbl As DataTable
        Dim row As DataRow
        Dim Cierra As Boolean, EsMiSucursal As Boolean
        Dim strWhere As String
        Dim StSSQL As String, strFecha As String
        Dim strFechaIni As String
        Dim strFechaFin As String
        Dim dblAbonos As Double, dblCargos As Double, dblSaldo As Double

        If cboTipoMov.Text = "PENDIENTES" Then
            strWhere = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            strWhere = " AND SALDO = 0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        strFechaIni = txtFechaIni.Fecha.ToString("yyyyMMdd")
        strFechaFin = txtFechaFin.Fecha.ToString("yyyyMMdd")

        StSSQL = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
                  " FROM CXC " & _
                  " WHERE  CABEZA=1  AND CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & strFechaIni & "' and '" & strFechaFin & "'"

        If Len(strWhere) > 0 Then
            StSSQL = StSSQL & strWhere
        End If
        StSSQL = StSSQL & " ORDER BY ID"

        dtbl = New DataTable
        objCon = New clsConexiones.clsConexiones
        objDB = New SqlClient.SqlConnection

        If Not objCon.Conexion(objDB) Then

        Else
            dtbl = objCon.LeerSQL(StSSQL, objDB)
            objDB.Close()

            For Each row In dtbl.Rows
                dblCargos += row("CARGO")
                dblAbonos += row("ABONO")
                dblSaldo += row("SALDO")
            Next
            txtCargos.Valor = dblCargos
            txtAbonos.Valor = dblAbonos
            txtSaldoTot.Valor = dblSaldo

            gridCxC.DataSource = dtbl
            gridCxC.Refresh()
            gridCxC.Columns("FECHA").DefaultCellStyle.Format = ("dd/MMM/yy")
            gridCxC.Columns("FECHA_VENC").DefaultCellStyle.Format = ("dd/MMM/yy")

            gridCxC.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
            gridCxC.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridCxC.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
            gridCxC.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridCxC.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridCxC.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Widths are set in pixels after binding, because the columns exist only once
            ' DataSource has been set.
            gridCxC.Columns("FECHA").Width = 70
            gridCxC.Columns("FECHA_VENC").Width = 70
            gridCxC.Columns("CARGO").Width = 80
            gridCxC.Columns("ABONO").Width = 80
            gridCxC.Columns("SALDO").Width = 80
            gridCxC.Columns("STATUS").Width = 70
        End If
    End Sub


    Private Sub txtMunicipio_txtGotFocus() Handles txtMunicipio.txtGotFocus
        If Len(txtMunicipio.Texto) = 0 Then
            txtMunicipio.Texto = txtLocalidad.Texto
        End If
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' Any error clears the detail grid and is reported in a message.
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Try
            Dim ObjCon As clsConexiones.clsConexiones
            Dim objDb As SqlConnection
            Dim dtbl As DataTable
            Dim strSQL As String
            Dim lngID As Long
            Dim dblRemision As Double
            ' Takes the sale ID from the current row. Because the ID is numeric, it goes into the
            ' SQL without quotes.
            lngID = Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value
            dblRemision = Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value
            ObjCon = New clsConexiones.clsConexiones
            objDb = New SqlClient.SqlConnection
            ObjCon.Conexion(objDb)
            ' The inner joins leave out any sale line whose CODIGO has no row in INVENTARIO. Lines
            ' are listed in the order of PARTIDAS.ID.
            strSQL = "SELECT     TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
           "dbo.PARTIDAS.PRECIO_CON_DESC AS PRECIO,  dbo.PARTIDAS.TOTAL " & _
           "FROM dbo.CABEZAS INNER JOIN " & _
           "dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
           " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
           " WHERE dbo.CABEZAS.ID = " & lngID & " ORDER BY dbo.PARTIDAS.ID"

            dtbl = ObjCon.LeerSQL(strSQL, objDb)
            objDb.Close()
            gridDetalle.DataSource = dtbl
            gridDetalle.Refresh()

            With gridDetalle
                .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("CANTIDAD").Width = 50
                .Columns("DESCRIPCION").Width = 200

            End With
        Catch ex As Exception
            gridDetalle.DataSource = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the history grid for the chosen document type between txtFechaI and txtFechaF.
    ''' Invoices read FACTURAS_CAB and remisiones read REMISIONES_CAB. Point-of-sale reads CABEZAS
    ''' or CABEZAS_PAGOS, depending on the TIPOCAJA setting.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
        Dim ObjCon As clsConexiones.clsConexiones
        Dim objDb As SqlConnection
        Dim dtbl As DataTable
        Dim strSQL As String
        Dim varFechaIni As String
        Dim varFechaFin As String
        varFechaIni = Format(txtFechaI.Fecha, "yyyyMMdd")
        varFechaFin = Format(txtFechaF.Fecha, "yyyyMMdd")

        If radFacturas.Checked Then
            strSQL = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO " & _
                  "FROM  dbo.FACTURAS_CAB " & _
                  "WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & varFechaIni & "' AND '" & varFechaFin & "' " & _
                   "ORDER BY ID"
        ElseIf radRemisiones.Checked Then
            strSQL = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO " & _
                 "FROM  dbo.REMISIONES_CAB " & _
                 "WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & varFechaIni & "' AND '" & varFechaFin & "' " & _
                  "ORDER BY ID"
        ElseIf radPOS.Checked Then

            Dim TipoCaja As String
            ' When TIPOCAJA is missing from Conf.ini the default VENTASCOBRO applies, so CABEZAS
            ' is read unless the file names another value.
            TipoCaja = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")

            If TipoCaja = "VENTASCOBRO" Then
                strSQL = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, STATUS, TOTAL, FORMA_PAGO  FROM dbo.CABEZAS WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & " 'AND FECHA BETWEEN '" & _
               varFechaIni & "' AND '" & varFechaFin & "' ORDER BY ID"
            Else
                strSQL = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, STATUS, TOTAL, FORMA_PAGO  FROM dbo.CABEZAS_PAGOS WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & " 'AND FECHA BETWEEN '" & _
              varFechaIni & "' AND '" & varFechaFin & "' ORDER BY ID"
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        ObjCon = New clsConexiones.clsConexiones
        objDb = New SqlClient.SqlConnection
        ObjCon.Conexion(objDb)
        dtbl = New DataTable
        dtbl = ObjCon.LeerSQL(strSQL, objDb)
        objDb.Close()
        gridHistorico.DataSource = dtbl

        Me.Cursor = Cursors.Default

        ' Only the invoice and remision queries return ABONOS and SALDO, so those columns are
        ' formatted only for them. TOTAL and FECHA are in all three queries and are formatted
        ' below.
        If radFacturas.Checked Then

            gridHistorico.Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridHistorico.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ElseIf radRemisiones.Checked Then

            gridHistorico.Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridHistorico.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ElseIf radPOS.Checked Then

        End If

        gridHistorico.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        gridHistorico.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridHistorico.Columns("FECHA").DefaultCellStyle.Format = ("dd/MMM/yy")


    End Sub

    Private Sub cboClasificacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboClasificacion.KeyPress
        ' When the text is exactly 10 characters long, Backspace passes through unchanged. Any
        ' other key has its KeyChar replaced by the null character before it is passed on.
        If Len(cboClasificacion.Text) = 10 Then 'Leyendo los datos desde pistolas lectora de codigo de barras.
            Select Case e.KeyChar
                Case Chr(Keys.Back) 'tecla borrar
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = Nothing
                    e.Handled = False
            End Select
        End If
    End Sub

    Private Sub cboZona_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboZona.KeyPress
        ' Applies to cboZona the same 10-character key rule as cboClasificacion.
        If Len(cboZona.Text) = 10 Then 'Leyendo los datos desde pistolas lectora de codigo de barras.
            Select Case e.KeyChar
                Case Chr(Keys.Back) 'tecla borrar
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = Nothing
                    e.Handled = False
            End Select
        End If
    End Sub

    Private Sub tabCuentas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Needs an RFC. It opens the account form modally with the client's RFC and name, and reloads
    ''' the account list only when the form reports Ok.
    ''' </summary>
    Private Sub bntNuevaCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntNuevaCuenta.Click
        If txtRFC.Texto = "" Then
            Exit Sub
        End If
        Dim frmBanco As frmCuentas
        frmBanco = New frmCuentas
        frmBanco.RFC = txtRFC.Texto
        frmBanco.Nombre = txtNombre.Texto
        frmBanco.ShowDialog()
        If frmBanco.Ok Then
            CuentasBancarias()
        End If
    End Sub

    ''' <summary>
    ''' Opens the account in the current row of gridCuentas for editing by its ID, and reloads the
    ''' list only when the form reports Ok. Any exception, such as there being no current row, is
    ''' caught and nothing happens.
    ''' </summary>
    Private Sub btnVerCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerCuenta.Click
        If txtRFC.Texto = "" Then
            Exit Sub
        End If
        Dim lngCuenta As Long
        Dim frmBanco As frmCuentas
        Try
            lngCuenta = gridCuentas("ID", gridCuentas.CurrentRow.Index).Value
            frmBanco = New frmCuentas
            frmBanco.RFC = txtRFC.Texto
            frmBanco.Nombre = txtNombre.Texto
            frmBanco.Editar = True
            frmBanco.IDCuenta = lngCuenta
            frmBanco.ShowDialog()
            If frmBanco.Ok Then
                CuentasBancarias()
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
