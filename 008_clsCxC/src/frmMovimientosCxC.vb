' Records accounts-receivable movements for one client on two tabs and prints a ticket of the
' second tab's selected payments. The first tab builds a list of movements in grid from the
' concept, reference, date, document and amount fields, then posts every line in one SQL
' transaction through clsCxC. The second tab loads the client's open charges into grid2, and one
' concept and document are applied to every ticked row, also inside a single transaction. Pestaña
' records the active tab, and both btnAceptar and tmrEnfoca branch on it. After a commit, Congela
' locks the inputs until btnNuevo resets both tabs.
Imports System.Data.SqlClient
Imports AyudaClientes
Imports clsProcedures
Imports clsConexiones
Imports clsCrearTablas
Imports clsTermica80.clsImpimir
Imports clsIngresos
Imports clsSyncRenreRo

Public Class frmMovimientosCxC
    ''' <summary>
    ''' Index of the selected tab, kept by TabControl1_SelectedIndexChanged; 0 sends Aceptar to
    ''' Abono1 and 1 to Abono2.
    ''' </summary>
    Dim Pestaña As Integer = 0
    Public Cliente As String 'Sirve para indicar si hay un cliente prefijado para la pantalla
    ''' <summary>
    ''' Table bound to grid on the first tab. Rows are added by btnAñadir_Click, and IniciaGrid
    ''' rebuilds its columns.
    ''' </summary>
    Dim dtG As New DataTable
    Dim drG As DataRow
    ''' <summary>
    ''' Table first bound to grid2 by IniciaGrid2. Refrescada later replaces grid2's data source
    ''' with its own query result.
    ''' </summary>
    Dim dtG2 As New DataTable
    Dim drG2 As DataRow
    ''' <summary>
    ''' Set from the ABONO of the reference found in txtReferencia_txtLostFocus.
    ''' </summary>
    Dim PorAbonar As Double
    ''' <summary>
    ''' Company passed to every CreaMovimientoCxCAtomico call. It is assigned only when optSIN
    ''' becomes checked.
    ''' </summary>
    Dim strEmpresa As String
    ''' <summary>
    ''' Copy of the CAJON flag of the last concept looked up by DatosConcepto or DatosConcepto2.
    ''' </summary>
    Dim AfectaCajon As Boolean

    ''' <summary>
    ''' Holds the editing control of the grid cell being edited, as captured in
    ''' Grid_EditingControlShowing.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Recomputes the first tab's total after any cell edit, so changes typed in MONTO reach
    ''' txtMontoTotal.
    ''' </summary>
    Private Sub grid_CellEndEdit(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles grid.CellEndEdit
        Sumas()
    End Sub

    ''' <summary>
    ''' DataGridView reuses one editing TextBox across cells, so the handler is removed before it is
    ''' added again. That keeps validar_Keypress attached exactly once instead of firing once more
    ''' on each edit. The editing cell is also shown in bold white on red.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grid.EditingControlShowing
        RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress
        AddHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress

        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim Txt As TextBox = CType(e.Control, TextBox)
        Dim cellStyle As DataGridViewCellStyle = e.CellStyle

        With cellStyle
            ' Static, so the bold font is built on the first edit and reused on every later edit.
            Static Negrita As New Font(cellStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    ''' <summary>
    ''' Filters keystrokes only while the current cell is in MONTO; other columns are left alone. It
    ''' accepts digits, backspace and a single decimal point. For example, with "12.5" typed,
    ''' another "." is rejected because the text already contains one.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim columna As Integer = grid.CurrentCell.ColumnIndex
        If columna = grid.Columns("MONTO").Index Then
            Dim caracter As Char = e.KeyChar
            Dim txtbox As TextBox = DirectCast(sender, TextBox)

            ' Setting Handled to True swallows the character, so it never reaches the cell.
            If Char.IsNumber(caracter) Or caracter = ChrW(Keys.Back) Or (caracter = "." And txtbox.Text.Contains(".") = False) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the client lookup and copies the chosen key only when the user confirmed with Ok.
    ''' Focus returns to the field either way.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Ayuda As New clsAyudaClientes

        With Ayuda
            .Mostrar()
            If .Ok Then txtCliente.Texto = .Clave
        End With

        txtCliente.Enfoca()
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' An empty client clears the name and disables the reference entry, so references cannot be
    ''' chosen without a client. Otherwise the client name is looked up and focus moves to the
    ''' reference.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Texto = ""
            txtNombreCliente.Texto = ""
            txtReferencia.Texto = ""
            txtReferencia.Enabled = False
        Else
            Dim myProc As New clsProcedures.clsProcedures
            Dim dr As DataRow

            ' Only the NOMBRE column is requested, and the returned row is read directly by that
            ' column name.
            dr = myProc.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
            txtNombreCliente.Texto = dr("NOMBRE")
            txtReferencia.Enabled = True
            txtReferencia.Enfoca()

            myProc = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so that data entry moves from field to field.
    ''' </summary>
    Private Sub frmMovimientosCxC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds dtG2 from scratch. The two date columns are typed DateTime so the dd/MMM/yy display
    ''' format applies, and the other columns are untyped.
    ''' </summary>
    Private Sub IniciaGrid2()
        dtG2.Rows.Clear()
        dtG2.Columns.Clear()

        With dtG2
            .Columns.Add(New DataColumn("FECHA", System.Type.GetType("System.DateTime")))
            .Columns("FECHA").DataType = System.Type.GetType("System.DateTime")
            .Columns.Add(New DataColumn("FECHA_VENC", System.Type.GetType("System.DateTime")))
            .Columns("FECHA_VENC").DataType = System.Type.GetType("System.DateTime")
            .Columns.Add("REFERENCIA")
            .Columns.Add("MONTO")
            .Columns.Add("MENSAJE")
        End With

        ' Refrescada rebinds grid2 to a query result that has SEL, SALDO and ABONO, which the
        ' second tab's posting and printing code read.
        grid2.DataSource = dtG2
        grid2.Refresh()
        grid2.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        grid2.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
    End Sub

    ''' <summary>
    ''' Clears grid's rows and columns and recreates them, so btnNuevo can call this to discard all
    ''' pending first-tab lines. CONCEPTO, REFERENCIA, DOCUMENTO, MONTO and OBSERVACIONES have no
    ''' type set, and Sumas converts MONTO with CDbl.
    ''' </summary>
    Private Sub IniciaGrid()
        dtG.Rows.Clear()
        dtG.Columns.Clear()

        With dtG
            .Columns.Add("CONCEPTO")
            .Columns.Add(New DataColumn("FECHA", System.Type.GetType("System.DateTime")))
            .Columns("FECHA").DataType = System.Type.GetType("System.DateTime")
            .Columns.Add(New DataColumn("FECHA_VENC", System.Type.GetType("System.DateTime")))
            .Columns("FECHA_VENC").DataType = System.Type.GetType("System.DateTime")
            .Columns.Add("REFERENCIA")
            .Columns.Add("DOCUMENTO")
            .Columns.Add("MONTO")
            .Columns.Add("OBSERVACIONES")
            .Columns.Add("MENSAJE")
        End With

        grid.DataSource = dtG
        grid.Refresh()
        grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
    End Sub

    ''' <summary>
    ''' Sets the second tab's date to DameFecha and copies any preset Cliente into both client
    ''' fields before building both grids.
    ''' </summary>
    Private Sub frmMovimientosCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CargoVarios As Boolean

        txtFecha2.Fecha = DameFecha()
        txtCliente.Texto = Cliente
        txtCliente2.Texto = Cliente
        IniciaGrid()
        IniciaGrid2()

        CargoVarios = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)
        If CargoVarios Then
        End If
    End Sub

    ''' <summary>
    ''' Looks up a first-tab concept in CONCEPTOS_CXC. Its REQUIERE_PREVIO must match the mode: 1
    ''' with optCon (with reference) and 0 with optSIN (without). The CARGO and ABONO flags set the
    ''' cargo and abono options, DESCRIPCION fills the label, and CAJON is stored in AfectaCajon.
    ''' The entry fields are then enabled. A concept with no match shows "Concepto desconocido" in
    ''' red, and btnAñadir_Click refuses lines while that exact text is shown.
    ''' </summary>
    Private Sub DatosConcepto(ByVal Concepto As String)
        Dim myConw As New clsConexiones.clsConexiones
        Dim Cnxw As New SqlClient.SqlConnection
        Dim dtw As DataTable

        If Not myConw.Conexion(Cnxw) Then
            Exit Sub
        End If

        lblFechaV.Visible = False
        txtFechaV.Visible = False


        ' Single quotes in the concept are doubled so the value stays inside the SQL string
        ' literal.
        If optCon.Checked Then
            dtw = myConw.LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "' AND REQUIERE_PREVIO=1", Cnxw)
        ElseIf optSIN.Checked Then
            dtw = myConw.LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "' AND REQUIERE_PREVIO=0", Cnxw)
        End If


        Cnxw.Close()
        If dtw.Rows.Count > 0 Then
            If dtw(0)("CARGO") = True Then
                optAbono.Checked = False
                optCargo.Checked = True

                ' Only a charge entered without a reference gets a visible due date, which starts
                ' as today. btnAñadir_Click then uses it for FECHA_VENC.
                If dtw(0)("CARGO") = True And optSIN.Checked Then
                    lblFechaV.Visible = True
                    txtFechaV.Visible = True
                    txtFechaV.Fecha = DameFecha()
                End If
            ElseIf dtw(0)("ABONO") = True Then
                optAbono.Checked = True
                optCargo.Checked = False
            End If

            lblNombreConcepto.Text = dtw(0)("DESCRIPCION")
            lblNombreConcepto.ForeColor = Color.Black
            ' CAJON decides whether the movement is also recorded as a cash income.
            AfectaCajon = dtw(0)("CAJON")

            Activar(True)

            txtFecha.Enfoca()
        Else
            optAbono.Checked = False
            optCargo.Checked = False
            ' This text is the marker that btnAñadir_Click compares against, so the two strings
            ' must match exactly.
            lblNombreConcepto.Text = "Concepto desconocido"
            lblNombreConcepto.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Second-tab counterpart of DatosConcepto. It fills lblNombreConcepto2, enables the second
    ''' tab's fields through Activar2, and moves focus to the document number. It still sets the
    ''' first tab's cargo and abono options and the shared AfectaCajon.
    ''' </summary>
    Private Sub DatosConcepto2(ByVal Concepto As String)
        Dim myConw As New clsConexiones.clsConexiones
        Dim Cnxw As New SqlClient.SqlConnection
        Dim dtw As DataTable

        If Not myConw.Conexion(Cnxw) Then
            Exit Sub
        End If

        ' The second tab applies payments to existing charges, so whatever the first tab's
        ' optCon or optSIN, it reads concepts that require a reference.
        dtw = myConw.LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "' AND REQUIERE_PREVIO=1", Cnxw)


        Cnxw.Close()
        If dtw.Rows.Count > 0 Then
            If dtw(0)("CARGO") = True Then
                optAbono.Checked = False
                optCargo.Checked = True

                If dtw(0)("CARGO") = True And optSIN.Checked Then
                End If
            ElseIf dtw(0)("ABONO") = True Then
                optAbono.Checked = True
                optCargo.Checked = False
            End If

            lblNombreConcepto2.Text = dtw(0)("DESCRIPCION")
            lblNombreConcepto2.ForeColor = Color.Black
            AfectaCajon = dtw(0)("CAJON")

            Activar2(True)

            txtDocumento2.Enfoca()
        Else
            optAbono.Checked = False
            optCargo.Checked = False
            lblNombreConcepto2.Text = "Concepto desconocido"
            lblNombreConcepto2.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Requires a resolved client name, then opens frmReferenciasCxC for that client. A confirmed
    ''' choice fills the reference and presets the observations to "ABONO " plus the reference.
    ''' </summary>
    Private Sub txtReferencia_btnClick() Handles txtReferencia.btnClick
        Dim myRefs As frmReferenciasCxC

        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un proveedor valido para ver sus referencias.", vbInformation)
            txtCliente.Enfoca()
            Exit Sub
        End If

        myRefs = New frmReferenciasCxC
        With myRefs
            .Cliente = txtCliente.Texto
            .txtCliente.Texto = txtCliente.Texto
            .txtNombreCliente.Texto = txtNombreCliente.Texto

            .ShowDialog()
            If .Ok Then
                txtReferencia.Texto = .Referencia
                ' The observations are only preset. btnAñadir_Click copies whatever text is there
                ' into the line.
                txtObservaciones.Text = "ABONO " & .Referencia
                txtReferencia.Enfoca()
            End If
        End With
        myRefs = Nothing
    End Sub

    ''' <summary>
    ''' Enables or disables the date, document, amount and observations fields together with
    ''' btnAñadir as one block.
    ''' </summary>
    Private Sub Activar(ByVal Estado As Boolean)
        lblFecha.Enabled = Estado
        txtFecha.Enabled = Estado
        lblDocumento.Enabled = Estado
        txtDocumento.Enabled = Estado
        lblMonto.Enabled = Estado
        txtMonto.Enabled = Estado
        lblObservaciones.Enabled = Estado
        txtObservaciones.Enabled = Estado
        btnAñadir.Enabled = Estado
    End Sub

    ''' <summary>
    ''' Same as Activar for the second tab's date, document and observations, which have no add
    ''' button.
    ''' </summary>
    Private Sub Activar2(ByVal Estado As Boolean)
        lblFecha2.Enabled = Estado
        txtFecha2.Enabled = Estado
        lblDocumento2.Enabled = Estado
        txtDocumento2.Enabled = Estado
        lblObservaciones2.Enabled = Estado
        txtObservaciones2.Enabled = Estado
    End Sub

    ''' <summary>
    ''' With a blank reference, the charge, amount and balance are zeroed. When the lookup button is
    ''' visible (optCon mode), the reference is checked with BuscaReferencia for this client. A hit
    ''' loads the charge date, cargo, abono and saldo and opens concept entry. A miss disables entry
    ''' and shows a message. Without the button (optSIN mode), entry is simply enabled.
    ''' </summary>
    Private Sub txtReferencia_txtLostFocus() Handles txtReferencia.txtLostFocus
        Dim myProc As clsProcedures.clsProcedures
        Dim dr As DataRow

        If Len(txtReferencia.Texto) = 0 Then
            txtCargo.Valor = 0
            txtMonto.Valor = 0
            txtSaldo.Valor = 0
        Else
            ' ButtonVisible is set only by optCon_CheckedChanged and cleared by
            ' optSIN_CheckedChanged, so here it tells the mode apart.
            If txtReferencia.ButtonVisible Then
                Activar(True)
                txtFecha.Fecha = DameFecha()
                lblConcepto.Enabled = True
                txtConcepto.Enabled = True

                myProc = New clsProcedures.clsProcedures
                dr = myProc.BuscaReferencia(txtCliente.Texto, txtReferencia.Texto, True, False)
                myProc = Nothing

                ' A null FECHA in the returned row is how a missing reference, or a reference
                ' belonging to another client, is detected.
                If Not dr.IsNull("FECHA") Then
                    txtFechaCargo.Fecha = dr("FECHA")
                    PorAbonar = dr("ABONO")
                    txtAbono.Valor = dr("ABONO")
                    txtCargo.Valor = dr("CARGO")

                    ' The balance becomes the suggested amount only when no amount was typed. Any
                    ' amount entered earlier is kept.
                    If txtMonto.Valor = 0 Then txtMonto.Valor = dr("SALDO")
                    txtSaldo.Valor = dr("SALDO")
                    Activar(True)
                    txtFecha.Fecha = DameFecha()
                    lblConcepto.Enabled = True
                    txtConcepto.Enabled = True
                    txtConcepto.Enfoca()
                Else
                    txtConcepto.Texto = ""
                    txtConcepto.Enabled = False
                    lblConcepto.Enabled = False
                    Activar(False)
                    Mensaje.Mensaje("No se encontró el número de referencia o el cliente no corresponde a esa referencia.", "", True, False, True)
                End If
            Else
                Activar(True)
                txtFecha.Fecha = DameFecha()
                lblConcepto.Enabled = True
                txtConcepto.Enabled = True
                txtConcepto.Enfoca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates in order: the document, a non-zero amount, a concept name, observations in optSIN
    ''' mode, and not the unknown-concept marker. Only then does it append one line to dtG and
    ''' refresh the total.
    ''' </summary>
    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        If Len(txtDocumento.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el documento.", "", True, False, True)
            txtDocumento.Enfoca()
            Exit Sub
        End If

        If Len(txtDocumento.Texto) > 0 And txtMonto.Valor = 0 Then
            Mensaje.Mensaje("Debes especificar el monto a aplicar.", "", True, False, True)
            txtMonto.Enfoca()
            Exit Sub
        End If

        If Len(lblNombreConcepto.Text) = 0 Then
            Mensaje.Mensaje("No se ha especificado el concepto correcto para el movimiento.", "", True, False, True)
            txtConcepto.Enfoca()
            Exit Sub
        End If

        If optSIN.Checked And txtObservaciones.Text = "" Then
            Mensaje.Mensaje("Ya que el documento es sin referencia debes especificar las observaciones.", "", True, False, True)
            txtObservaciones.Focus()
            Exit Sub
        End If

        ' Checked after the empty-label test, since DatosConcepto writes this text for concepts
        ' that do not exist in the chosen mode.
        If lblNombreConcepto.Text = "Concepto desconocido" Then
            Mensaje.Mensaje("No se ha seleccionado un concepto valido para el movimiento.", "", True, False, True)
            txtConcepto.Enfoca()
            Exit Sub
        End If

        drG = dtG.NewRow
        drG("CONCEPTO") = txtConcepto.Texto
        drG("FECHA") = txtFecha.Fecha
        ' txtFechaV is visible only for a charge without a reference. Every other line uses the
        ' movement date as its due date.
        If txtFechaV.Visible Then
            drG("FECHA_VENC") = txtFechaV.Fecha
        Else
            drG("FECHA_VENC") = txtFecha.Fecha
        End If

        drG("REFERENCIA") = txtReferencia.Texto
        drG("DOCUMENTO") = txtDocumento.Texto
        drG("MONTO") = txtMonto.Valor
        drG("OBSERVACIONES") = txtObservaciones.Text
        dtG.Rows.Add(drG)

        grid.DataSource = dtG
        grid.Refresh()

        Sumas()

        txtDocumento.Texto = ""
        txtMonto.Valor = 0
        txtObservaciones.Text = ""

        ' When the lines plus earlier payments equal the charge, the reference is fully covered
        ' and focus jumps to Aceptar. Example: cargo 1,000, earlier abono 400 and lines totalling
        ' 600 give 1,000, so focus goes to Aceptar. Otherwise focus returns to the concept for
        ' another line.
        If txtMontoTotal.Valor + txtAbono.Valor = txtCargo.Valor Then
            btnAceptar.Focus()
        Else
            txtConcepto.Enfoca()
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected line and recomputes the total. Any exception, such as having no current
    ''' row, is swallowed and the grid is left as it was.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If grid.CurrentRow.Index < 0 Then
                Exit Sub
            End If
            grid.Rows.Remove(grid.CurrentRow)
            Sumas()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds MONTO across every row of grid, converting each with CDbl, and shows the sum. Example:
    ''' rows of 100.50 and 49.50 give 150.
    ''' </summary>
    Private Sub Sumas()
        Dim monto As Double

        Dim Total As Integer = grid.Rows.Count - 1
        Dim X As Integer

        For X = 0 To Total
            ' MONTO is untyped in dtG, so the cell value is converted before it is added.
            monto = monto + CDbl(grid(grid.Columns("MONTO").Index, X).Value)
        Next

        txtMontoTotal.Valor = monto
    End Sub

    Private Sub txtConcepto_BackgroundImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConcepto.BackgroundImageChanged
    End Sub

    ''' <summary>
    ''' When the reference field is enabled it must be filled before a concept can be picked. The
    ''' concept list is filtered on RequierePrevio, which follows optCon.
    ''' </summary>
    Private Sub txtConcepto_btnClick() Handles txtConcepto.btnClick
        Dim myAyuda As frmAyudaConceptos

        If txtReferencia.Enabled Then
            If Len(txtReferencia.Texto) = 0 Then
                Mensaje.Mensaje("No has especificado la referencia.", "", True, False, True)
                txtReferencia.Enfoca()
                Exit Sub
            End If
        End If

        myAyuda = New frmAyudaConceptos
        ' The lookup is given the optCon state, matching the REQUIERE_PREVIO filter that
        ' DatosConcepto applies.
        myAyuda.RequierePrevio = optCon.Checked

        myAyuda.ShowDialog()
        If myAyuda.Ok Then
            txtConcepto.Texto = myAyuda.Concepto
        End If

        txtConcepto.Enfoca()
        myAyuda = Nothing
    End Sub

    ''' <summary>
    ''' Clearing the concept resets the cargo and abono options and the label. Any other value is
    ''' resolved through DatosConcepto.
    ''' </summary>
    Private Sub txtConcepto_txtLostFocus() Handles txtConcepto.txtLostFocus
        If Len(txtConcepto.Texto) = 0 Then
            optAbono.Checked = False
            optCargo.Checked = False
            lblNombreConcepto.Text = ""
            Exit Sub
        End If

        DatosConcepto(txtConcepto.Texto)
        ' The concept code becomes the default document number, and the user may overwrite it
        ' before adding the line.
        txtDocumento.Texto = txtConcepto.Texto

        ' InStr returns the position, so any concept code containing "NC" anywhere shows the
        ' warning.
        If InStr(txtConcepto.Texto, "NC") Then
            MsgBox("Si requieres realizar una nota de crédito es recomendable que la realices desde el boton NC Directa" & vbNewLine & "Ya que elaborarla desde aqui puede crear inconcistencias con el IVA", vbCritical)
        End If
    End Sub

    Private Sub txtReferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReferencia.Load
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Records a cash income through clsIngresos on the caller's connection and transaction, so a
    ''' rollback also undoes the income.
    ''' </summary>
    Private Sub GrabaIngreso(ByVal Concepto As String, ByVal Monto As Double, ByVal Observaciones As String, _
                ByVal Fecha As Date, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction)

        With New clsIngresos.clsIngresos
            .GrabaIngreso(0, Concepto, Monto, Observaciones, Fecha, , False, cnx, myTrans)
        End With
    End Sub

    ''' <summary>
    ''' Sends Aceptar to the posting routine of the active tab. Any other tab index does nothing.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Pestaña = 0 Then
            Abono1()
        ElseIf Pestaña = 1 Then
            Abono2()
        End If
    End Sub

    ''' <summary>
    ''' Posts one payment for each ticked grid2 row. Every row shares the concept, document number,
    ''' observations and date from the second tab, and the amount comes from the row's ABONO. Each
    ''' movement and any cash income are written on one transaction. The first exception rolls back
    ''' every row and re-enables Aceptar. After the commit, the results are shown and the form is
    ''' frozen for printing or a new entry.
    ''' </summary>
    Private Sub Abono2()
        Dim fch1 As Date
        Dim fch2 As Date
        Dim Obs As String
        Dim Monto As Double
        Dim Ref As String
        Dim Documento As String
        Dim Concepto As String
        Dim Nota As String
        Dim Cargos As Boolean
        Dim Linea As Integer

        If Len(txtNombreCliente2.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente2.Focus()
            Exit Sub
        End If

        If Len(txtDocumento2.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el número de documento.", "", True, False, True)
            txtDocumento2.Focus()
            Exit Sub
        End If

        If txtMontoTotal2.Valor = 0 Then
            Mensaje.Mensaje("No se han especificado documentos a abonar.", "", True, False, True)
            Exit Sub
        End If

        ' Aceptar stays disabled unless connecting or posting fails, so a second click cannot post
        ' the same rows again after a commit.
        btnAceptar.Enabled = False

        Dim myCxC As New clsCxC
        Dim myConw As New clsConexiones.clsConexiones
        Dim Cnxw As New SqlClient.SqlConnection
        Dim dtw As DataTable

        If Not myConw.Conexion(Cnxw) Then
            btnAceptar.Enabled = True
            Exit Sub
        End If

        ' Every write below shares this transaction, and it is committed only after the last row
        ' succeeds.
        Dim myTrans As SqlClient.SqlTransaction = Cnxw.BeginTransaction("COMPRA")

        Nota = ""

        Try
        For Linea = 0 To grid2.Rows.Count - 1
            ' SEL is Boolean with a default of False, and in VB comparing it with Nothing compares
            ' it with False. So this skips every row that is not ticked.
            If grid2(grid2.Columns("SEL").Index, Linea).Value = Nothing Then
                GoTo SiguienteRenglon
            End If

            Concepto = txtConcepto2.Texto
            fch1 = txtFecha2.Fecha
            fch2 = txtFecha2.Fecha

            ' When the BERNA setting is on, the second date passed is the charge's own FECHA
            ' instead of the payment date.
            Cargos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BERNA", False)
            If Cargos Then
                fch2 = CDate(grid2(grid2.Columns("FECHA").Index, Linea).Value)
            End If

            Ref = CStr(grid2(grid2.Columns("REFERENCIA").Index, Linea).Value)
            Documento = txtDocumento2.Texto
            Monto = CDbl(grid2(grid2.Columns("ABONO").Index, Linea).Value)
            Obs = txtObservaciones2.Texto

            ' Each call's returned text is added to Nota on its own line, and Nota is shown once
            ' after the commit.
            Nota = Nota & myCxC.CreaMovimientoCxCAtomico(Cnxw, myTrans, Concepto, GlobalUsuario, txtCliente2.Texto, "", fch1, fch2, False, Monto, Ref, Documento, Obs, 0, False, False, "A", 0, False, strEmpresa, "", False, "") & vbNewLine

            'Revisar para ver si es ingreso a caja chica
            dtw = myConw.LeerSQLAtomico("SELECT CAJON FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "'", Cnxw, myTrans)
            ' Reading dtw(0) assumes the concept exists in CONCEPTOS_CXC. If it does not, the
            ' exception lands in the Catch and the whole batch is rolled back.
            If dtw(0)("CAJON") = True Then
                GrabaIngreso(Concepto, Monto, Obs, txtFecha2.Fecha, Cnxw, myTrans)
            End If

SiguienteRenglon:
        Next
        Catch ex As Exception
            ' Rolling back here discards every movement and income already written for earlier
            ' rows in this batch.
            myTrans.Rollback()
            Cnxw.Close()
            btnAceptar.Enabled = True
            Mensaje.Mensaje(ex.Message, "", True, False, True)
            Exit Sub
        End Try

        ' Reached only when every selected row posted without an exception.
        myTrans.Commit()
        Cnxw.Close()

        Mensaje.Mensaje(Nota, "", True, False, True)

        Congela()
        btnNuevo.Enabled = True
        btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Posts every line of grid in one transaction. In optSIN mode each line is a plain "A"
    ''' movement. In optCon mode, references containing "NC" that match a FACTURAS_CAB row are
    ''' posted as "P" with a proportional amount. Concepts flagged CAJON also record a cash income
    ''' dated txtFecha. Any exception rolls back all lines. After the commit, Nota is shown, the
    ''' form is frozen, and pending movements may be sent to the cloud.
    ''' </summary>
    Private Sub Abono1()
        Dim fch1 As Date
        Dim fch2 As Date
        Dim Obs As String
        Dim Monto As Double
        Dim Ref As String
        Dim Documento As String
        Dim Concepto As String
        Dim Nota As String
        Dim Cargos As Boolean
        Dim Linea As Integer

        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Focus()
            Exit Sub
        End If


        If grid.Rows.Count = 0 Then
            Mensaje.Mensaje("No has especificado movimientos a generar.", "", True, False, True)
            Exit Sub
        End If

        ' Disabled for the rest of the run so the same lines cannot be posted twice; only the
        ' failure paths turn it back on.
        btnAceptar.Enabled = False

        Dim myCxC As New clsCxC
        Dim myConw As New clsConexiones.clsConexiones
        Dim Cnxw As New SqlClient.SqlConnection
        Dim dtw As DataTable

        If Not myConw.Conexion(Cnxw) Then
            btnAceptar.Enabled = True
            Exit Sub
        End If

        ' Every movement, FACTURAS_CAB read and income below runs inside this single transaction.
        Dim myTrans As SqlClient.SqlTransaction = Cnxw.BeginTransaction("COMPRA")

        Nota = ""

        Try
        For Linea = 0 To grid.Rows.Count - 1
            Concepto = grid(grid.Columns("CONCEPTO").Index, Linea).Value
            fch1 = grid(grid.Columns("FECHA").Index, Linea).Value
            fch2 = grid(grid.Columns("FECHA_VENC").Index, Linea).Value
            Ref = grid(grid.Columns("REFERENCIA").Index, Linea).Value
            Documento = grid(grid.Columns("DOCUMENTO").Index, Linea).Value
            Monto = grid(grid.Columns("MONTO").Index, Linea).Value
            Obs = grid(grid.Columns("OBSERVACIONES").Index, Linea).Value

            ' With BERNA on, the second date becomes the date of the charge loaded for the
            ' reference in txtReferencia_txtLostFocus, in place of the line's FECHA_VENC.
            Cargos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BERNA", False)
            If Cargos Then
                fch2 = txtFechaCargo.Fecha
            End If

            ' The mode is read from the options at posting time, and the same mode applies to
            ' every line.
            If optSIN.Checked Then
                Nota = Nota & myCxC.CreaMovimientoCxCAtomico(Cnxw, myTrans, Concepto, GlobalUsuario, txtCliente.Texto, "", fch1, fch2, False, Monto, Ref, Documento, Obs, 0, False, False, "A", 0, False, strEmpresa, "", False, "") & vbNewLine
            ElseIf optCon.Checked Then
                ' InStr gives 0 when "NC" is absent and a positive position when it is present,
                ' and converting to Boolean maps these to False and True.
                Dim NC As Boolean = InStr(Ref, "NC")
                If NC Then
                    Dim dtnc As New DataTable
                    Dim SDT As Double
                    Dim TotalNcOrig, MontoCargo As Double
                    Dim AbonoProp As Double

                    dtnc = myConw.LeerSQLAtomico("SELECT SUBTOTAL_DESP_DESC, IVA, TOTAL FROM FACTURAS_CAB WHERE REFERENCIA='" & Replace(Ref, "'", "''") & "'", Cnxw, myTrans)

                    ' With a FACTURAS_CAB row the line is recorded proportionally. If none
                    ' matches, it is recorded as an ordinary payment.
                    If dtnc.Rows.Count > 0 Then
                        SDT = dtnc(0)("SUBTOTAL_DESP_DESC")
                        TotalNcOrig = dtnc(0)("TOTAL")
                        MontoCargo = grid(grid.Columns("MONTO").Index, Linea).Value
                        AbonoProp = MontoCargo * SDT / TotalNcOrig
                        ' Flag "P" with AbonoProp replaces the "A" and 0 used in the ordinary
                        ' calls.
                        Nota = Nota & myCxC.CreaMovimientoCxCAtomico(Cnxw, myTrans, Concepto, GlobalUsuario, txtCliente.Texto, "", fch1, fch2, False, Monto, Ref, Documento, Obs, 0, False, False, "P", AbonoProp, False, strEmpresa, "", False, "") & vbNewLine
                    Else
                        Nota = Nota & myCxC.CreaMovimientoCxCAtomico(Cnxw, myTrans, Concepto, GlobalUsuario, txtCliente.Texto, "", fch1, fch2, False, Monto, Ref, Documento, Obs, 0, False, False, "A", 0, False, strEmpresa, "", False, "") & vbNewLine
                    End If
                Else
                    Nota = Nota & myCxC.CreaMovimientoCxCAtomico(Cnxw, myTrans, Concepto, GlobalUsuario, txtCliente.Texto, "", fch1, fch2, False, Monto, Ref, Documento, Obs, 0, False, False, "A", 0, False, strEmpresa, "", False, "") & vbNewLine
                End If
            End If

            'Revisar para ver si es ingreso a caja chica

            dtw = myConw.LeerSQLAtomico("SELECT CAJON FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "'", Cnxw, myTrans)
            ' Same CAJON lookup as Abono2. A missing concept row raises inside the Try and rolls
            ' everything back.
            If dtw(0)("CAJON") = True Then
                GrabaIngreso(Concepto, Monto, Obs, txtFecha.Fecha, Cnxw, myTrans)
            End If
        Next
        Catch ex As Exception
            ' Undoes every line already written in this batch, so a failure never leaves part of a
            ' batch posted.
            myTrans.Rollback()
            Cnxw.Close()
            btnAceptar.Enabled = True
            Mensaje.Mensaje(ex.Message, "", True, False, True)
            Exit Sub
        End Try

        myTrans.Commit()
        Cnxw.Close()

        ' Shows the concatenated results of every CreaMovimientoCxCAtomico call, one per line.
        MsgBox(Nota)

        Congela()
        btnNuevo.Enabled = True
        btnImprimir.Enabled = True

        ' Runs only after the local commit, so a cloud failure never undoes posted movements. Only
        ' the unreachable-server result is reported to the user.
        If gloCLOUDCxC And gloCLOUDRegistroCxC Then
            Dim myEnvCxC As New clsSyncRenreRo.clsSyncRenreRo
            Dim Res As New clsSyncRenreRo.clsMensaje
            Res = myEnvCxC.EnviaCxCPendientes("")
            ' The result is matched on this exact message text, so any other failure text is not
            ' shown.
            If Res.Mensaje = "No es posible conectar con el servidor remoto" Then
                Mensaje.Mensaje("Error al enviar el(los) movimiento(s) de CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Locks every entry control on both tabs after a successful post. btnNuevo_Click turns them
    ''' back on.
    ''' </summary>
    Private Sub Congela()
        txtCliente.Enabled = False
        optCon.Enabled = False
        optSIN.Enabled = False
        txtReferencia.Enabled = False
        txtConcepto.Enabled = False
        txtFecha.Enabled = False
        txtDocumento.Enabled = False
        txtMonto.Enabled = False
        txtObservaciones.Enabled = False
        btnAñadir.Enabled = False
        txtConcepto2.Enabled = False
        txtCliente2.Enabled = False
        txtFecha2.Enabled = False
        txtDocumento2.Enabled = False
        txtObservaciones2.Enabled = False
        grid2.Enabled = False
    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the option being unchecked, so only the newly checked one acts.
    ''' Reference mode shows the lookup button that txtReferencia_txtLostFocus tests.
    ''' </summary>
    Private Sub optCon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCon.CheckedChanged
        If optCon.Checked = False Then Exit Sub

        lblAviso.Visible = False
        txtReferencia.Enabled = True
        txtReferencia.ButtonVisible = True
        txtReferencia.Enfoca()
    End Sub

    ''' <summary>
    ''' No-reference mode hides the lookup button, clears the reference and every line field, and
    ''' disables entry until a concept is resolved. It also sets strEmpresa, which is passed to the
    ''' posting calls.
    ''' </summary>
    Private Sub optSIN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSIN.CheckedChanged
        If optSIN.Checked = False Then Exit Sub

        lblAviso.Visible = True
        txtReferencia.ButtonVisible = False
        txtReferencia.Enabled = True
        txtReferencia.Texto = ""

        Activar(False)

        txtConcepto.Texto = ""
        lblNombreConcepto.Text = ""
        txtMonto.Valor = 0
        txtDocumento.Texto = ""
        txtObservaciones.Text = ""
        txtFecha.Texto = ""

        ' Only this handler assigns strEmpresa.
        strEmpresa = EMPRESA
    End Sub

    Private Sub txtDocumento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDocumento.Load
    End Sub

    ''' <summary>
    ''' When the reference field is disabled, the document number is mirrored into the reference.
    ''' </summary>
    Private Sub txtDocumento_txtLostFocus() Handles txtDocumento.txtLostFocus
        If Not txtReferencia.Enabled Then txtReferencia.Texto = txtDocumento.Texto
    End Sub

    ''' <summary>
    ''' Resets both tabs after a post. Checking optCon runs optCon_CheckedChanged, IniciaGrid
    ''' empties the first-tab lines, and every second-tab field and grid2 row is cleared.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Dim Q1 As Integer

        btnAceptar.Enabled = True
        btnNuevo.Enabled = False
        ' Setting this raises optCon_CheckedChanged, which enables the reference and shows its
        ' lookup button.
        optCon.Checked = True

        IniciaGrid()

        txtConcepto.Enabled = False
        txtConcepto.Texto = ""
        lblNombreConcepto.Text = ""
        txtReferencia.Texto = ""
        txtFechaCargo.Texto = ""
        txtCargo.Valor = 0
        txtAbono.Valor = 0
        txtSaldo.Valor = 0
        txtFecha.Texto = ""

        Activar(False)

        txtFechaV.Texto = ""
        lblFechaV.Visible = False
        txtFechaV.Visible = False

        txtReferencia.Enabled = True
        txtCliente.Enabled = True
        optCon.Enabled = True
        optSIN.Enabled = True
        txtMontoTotal.Valor = 0

        txtConcepto2.Enabled = True
        txtConcepto2.Texto = ""
        lblNombreConcepto2.Text = ""

        txtCliente2.Enabled = True
        txtCliente2.Texto = ""
        txtNombreCliente2.Texto = ""

        txtFecha2.Enabled = True
        txtDocumento2.Enabled = True
        txtDocumento2.Texto = ""
        txtObservaciones2.Enabled = True
        txtObservaciones2.Texto = ""
        txtMontoTotal2.Valor = 0
        grid2.Enabled = True
        ' Rows are removed from the last index down, so each remaining index stays valid while the
        ' loop runs.
        For Q1 = grid2.Rows.Count - 1 To 0 Step -1
            grid2.Rows.RemoveAt(Q1)
        Next

        ' Focus is set on the timer tick, after this click has finished, so it is not lost to
        ' later focus changes.
        tmrEnfoca.Enabled = True
    End Sub

    ''' <summary>
    ''' Fires once. It stops itself and then focuses the first field of the tab given by Pestaña.
    ''' </summary>
    Private Sub tmrEnfoca_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEnfoca.Tick
        tmrEnfoca.Enabled = False
        If Pestaña = 0 Then
            txtCliente.Enfoca()
        Else
            txtConcepto2.Enfoca()
        End If
    End Sub

    Private Sub txtConcepto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConcepto.Load
    End Sub

    ''' <summary>
    ''' Prints a ticket with the company header, the current date and one line for each ticked grid2
    ''' row. The width comes from Ticket.ini, and 40 is the default. The banner is shortened for any
    ''' width other than 40, but row lines are always built as 40 characters.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim myPrint As New clsImpimir
        Dim CaraxLin As Integer
        Dim Texto As String
        Dim Monto As Double
        Dim Mon1 As String

        ' Ticket.ini sets how many characters fit on a printed line.
        CaraxLin = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "CARACTERES", 40)
        gloCxC.CargarDatosEmpresa()

        ' Only an exact width of 40 gets the longer banner.
        If CaraxLin = 40 Then
            Texto = " # # # # # # # # # # # # # # # # # #"
        Else
            Texto = " # # # # # # # # # # # # # #"
        End If
        myPrint.TextoCentro(Texto)
        Texto = "# REPORTE DE SALDOS #"
        myPrint.TextoCentro(Texto)
        Texto = gloCxC.gloEMPRESA
        myPrint.TextoCentro(Texto)
        Texto = gloCxC.gloCALLE & " " & gloCxC.gloNO_EXT & " " & gloCxC.gloNO_INT
        myPrint.TextoCentro(Texto)
        Texto = "COL: " & gloCxC.gloCOLONIA & ", CP: " & gloCxC.gloCP
        myPrint.TextoCentro(Texto)
        Texto = gloCxC.gloLOCALIDAD & ", " & gloCxC.gloESTADO
        myPrint.TextoCentro(Texto)

        Texto = "FECHA: " & Date.Now.ToString
        myPrint.TextoCentro(Texto)

        Texto = vbNewLine
        myPrint.TextoCentro(Texto)

        Dim X As Integer = 0

        ' This header is printed once, before the selected rows.
        Texto = "REF     FECHA       SALDO         ABONO"
        myPrint.TextoIzquierda(Texto)

        For X = 0 To grid2.Rows.Count - 1

            ' Unlike Abono2, this tests SEL for True directly, so only ticked rows print.
            If grid2(grid2.Columns("SEL").Index, X).Value = True Then
                ' A 40-space line is filled by the Mid statement, which overwrites characters in
                ' place without changing the length, so values that run long are cut at column 40.
                Texto = Space(40)
                ' The reference starts in column 1 and the date in column 7. A reference longer
                ' than six characters is partly overwritten by the date.
                Mid(Texto, 1) = grid2(grid2.Columns("REFERENCIA").Index, X).Value
                Mid(Texto, 7) = grid2(grid2.Columns("FECHA").Index, X).Value
                Monto = grid2(grid2.Columns("SALDO").Index, X).Value
                Mon1 = Format(Monto, "#,##0.00")
                ' Right-aligns the balance to end in column 26. Example: "1,250.00" has 8
                ' characters, so it starts at 27 − 8 = 19 and fills columns 19 to 26.
                Mid(Texto, 27 - Len(Mon1)) = Mon1
                Monto = grid2(grid2.Columns("ABONO").Index, X).Value
                Mon1 = Format(Monto, "#,##0.00")
                ' Right-aligns the payment to end in column 39. Example: "1,250.00" starts at 40 −
                ' 8 = 32.
                Mid(Texto, 40 - Len(Mon1)) = Mon1
                myPrint.TextoIzquierda(Texto)
            End If
        Next

        myPrint.Separador()
        myPrint.Imprimir()
    End Sub

    ''' <summary>
    ''' Enables concept entry and moves focus there.
    ''' </summary>
    Private Sub radGpo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblConcepto.Enabled = True
        txtConcepto.Enabled = True
        txtConcepto.Enfoca()
    End Sub

    Private Sub radAna_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblConcepto.Enabled = True
        txtConcepto.Enabled = True
        txtConcepto.Enfoca()
    End Sub

    Private Sub radTere_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblConcepto.Enabled = True
        txtConcepto.Enabled = True
        txtConcepto.Enfoca()
    End Sub

    ''' <summary>
    ''' Second-tab client lookup. A confirmed choice fills txtCliente2 and focus returns to the
    ''' field.
    ''' </summary>
    Private Sub txtCliente2_btnClick() Handles txtCliente2.btnClick
        Dim Ayuda As New clsAyudaClientes

        With Ayuda
            .Mostrar()
            If .Ok Then txtCliente2.Texto = .Clave
        End With

        txtCliente2.Enfoca()
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' An empty client clears the name. Otherwise the name is looked up and the client's open
    ''' charges are loaded into grid2.
    ''' </summary>
    Private Sub txtCliente2_txtLostFocus() Handles txtCliente2.txtLostFocus
        If Len(txtCliente2.Texto) = 0 Then
            txtCliente2.Texto = ""
            txtNombreCliente2.Texto = ""
        Else
            Dim myProc As New clsProcedures.clsProcedures
            Dim dr As DataRow

            dr = myProc.BuscaCliente(txtCliente2.Texto, "NOMBRE", "", "", "", "")
            txtNombreCliente2.Texto = dr("NOMBRE")

            ' Reloading replaces grid2's rows, so any earlier ticks and amounts are lost.
            Refrescada()

            myProc = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The second tab always asks for concepts that require a reference, matching the
    ''' REQUIERE_PREVIO=1 query in DatosConcepto2.
    ''' </summary>
    Private Sub txtConcepto2_btnClick() Handles txtConcepto2.btnClick
        Dim myAyuda As New frmAyudaConceptos

        myAyuda.RequierePrevio = True

        myAyuda.ShowDialog()
        If myAyuda.Ok Then
            txtConcepto2.Texto = myAyuda.Concepto
        End If

        txtConcepto2.Enfoca()
        myAyuda = Nothing
    End Sub

    ''' <summary>
    ''' A blank concept only clears its label. Anything else is resolved by DatosConcepto2.
    ''' </summary>
    Private Sub txtConcepto2_txtLostFocus() Handles txtConcepto2.txtLostFocus
        If Len(txtConcepto2.Texto) = 0 Then
            lblNombreConcepto2.Text = ""
            Exit Sub
        End If

        DatosConcepto2(txtConcepto2.Texto)
    End Sub

    ''' <summary>
    ''' Needs a resolved second-tab client name before opening frmReferenciasCxC for that client.
    ''' </summary>
    Private Sub txtReferencia2_btnClick()
        Dim myRefs As frmReferenciasCxC

        If Len(txtNombreCliente2.Texto) = 0 Then
            MsgBox("Debes especificar un proveedor valido para ver sus referencias.", vbInformation)
            txtCliente2.Enfoca()
            Exit Sub
        End If

        myRefs = New frmReferenciasCxC
        With myRefs
            .Cliente = txtCliente2.Texto
            .txtCliente.Texto = txtCliente2.Texto
            .txtNombreCliente.Texto = txtNombreCliente.Texto

            .ShowDialog()
            If .Ok Then
            End If
        End With
        myRefs = Nothing
    End Sub

    ''' <summary>
    ''' Removes the current grid2 row and silently ignores any exception.
    ''' </summary>
    Private Sub btnDelete2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If grid2.CurrentRow.Index < 0 Then
                Exit Sub
            End If
            grid2.Rows.Remove(grid2.CurrentRow)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Pestaña in step with the visible tab for btnAceptar and tmrEnfoca.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Pestaña = TabControl1.SelectedIndex
    End Sub

    ''' <summary>
    ''' Cancels editing in every column not named ABONO or MONTO. dtG has no ABONO column, so in
    ''' grid only MONTO can be edited.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
        Dim NomColumna As String = grid.Columns(e.ColumnIndex).Name
        Select Case NomColumna
            Case "ABONO", "MONTO"
            Case Else
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Loads the client's open charges (SALDADO = 0, TCARGO = 1, CABEZA = 1, STATUS = 'A') ordered
    ''' by ID. It adds a Boolean SEL column defaulting to False and a Double ABONO column, then
    ''' binds the result to grid2. Each row's ABONO is preset to its SALDO, so ticking a row pays
    ''' its whole balance unless the user edits the amount.
    ''' </summary>
    Private Sub Refrescada()
        Dim Select4 As String
        Dim dt2 As DataTable
        Dim myConw2 As clsConexiones.clsConexiones
        Dim Cnxw2 As SqlClient.SqlConnection
        Dim COL As DataColumn

        ' The client key has its single quotes doubled so it stays inside the SQL literal.
        Select4 = "SELECT     TOP (100) PERCENT REFERENCIA, FECHA, FECHA_VENC, " & _
                " SALDO   FROM dbo.CXC WHERE SALDADO = 0 AND CLIENTE='" & Replace(txtCliente2.Texto, "'", "''") & "' " & _
                "AND TCARGO=1 AND CABEZA=1 AND STATUS='A' ORDER BY ID"

        dt2 = New DataTable
        myConw2 = New clsConexiones.clsConexiones
        Cnxw2 = New SqlClient.SqlConnection

        If Not myConw2.Conexion(Cnxw2) Then
            Exit Sub
        End If
        dt2 = myConw2.LeerSQL(Select4, Cnxw2)

        ' SEL defaults to False. Abono2 and Sumas2 treat False as not selected by comparing with
        ' Nothing.
        COL = New DataColumn("SEL")
        COL.DataType = System.Type.GetType("System.Boolean")
        COL.DefaultValue = False
        dt2.Columns.Add(COL)

        COL = New DataColumn("ABONO")
        COL.DataType = System.Type.GetType("System.Double")
        COL.DefaultValue = 0
        dt2.Columns.Add(COL)

        Cnxw2.Close()

        grid2.DataSource = dt2
        grid2.Refresh()

        With grid2
            .Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            .Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

            Dim lin As Integer
            ' Copies the balance into ABONO for each row. Example: a charge with SALDO 1,250.00
            ' starts with ABONO 1,250.00.
            For lin = 0 To grid2.Rows.Count - 1
                grid2(grid2.Columns("ABONO").Index, lin).Value = grid2(grid2.Columns("SALDO").Index, lin).Value
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds ABONO over the ticked grid2 rows and shows the result in txtMontoTotal2, which Abono2
    ''' requires to be non-zero. Example: ticked rows of 300 and 200 and an unticked row of 500 give
    ''' 500.
    ''' </summary>
    Public Sub Sumas2()
        Dim monto As Double = 0
        Dim Total As Integer = grid2.Rows.Count - 1
        Dim X As Integer

        For X = 0 To Total
            ' A False SEL equals Nothing here, so unticked rows add nothing.
            If grid2(grid2.Columns("SEL").Index, X).Value = Nothing Then
                GoTo SiguienteRenglon
            End If

            monto = monto + grid2(grid2.Columns("ABONO").Index, X).Value
SiguienteRenglon:
        Next

        txtMontoTotal2.Valor = monto
    End Sub

    ''' <summary>
    ''' Only SEL and ABONO accept edits, and ABONO only on a ticked row, so amounts cannot be typed
    ''' for rows that will not be posted.
    ''' </summary>
    Private Sub grid2_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid2.CellBeginEdit
        Dim NomColumna As String = grid2.Columns(e.ColumnIndex).Name
        If Not (NomColumna = "ABONO" Or NomColumna = "SEL") Then
            e.Cancel = True
            Exit Sub
        End If

        If NomColumna = "ABONO" Then
            ' As in Sumas2, an unticked SEL compares equal to Nothing, so the edit is cancelled.
            If grid2(grid2.Columns("SEL").Index, e.RowIndex).Value = Nothing Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the selected total after any grid2 edit, including SEL ticks and ABONO changes.
    ''' </summary>
    Private Sub grid2_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid2.CellEndEdit
        Dim NomColumna As String = grid2.Columns(e.ColumnIndex).Name
        Sumas2()
    End Sub

    ''' <summary>
    ''' Also recomputes whenever the pointer leaves a cell, so a click on a checkbox shows in the
    ''' total without waiting for the edit to end.
    ''' </summary>
    Private Sub grid2_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid2.CellMouseLeave
        Sumas2()
    End Sub

    Private Sub txtCliente2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente2.Load
    End Sub

    Private Sub txtObservaciones_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObservaciones.GotFocus
        txtObservaciones.SelectAll()
    End Sub

    Private Sub txtObservaciones_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtObservaciones.TextChanged
    End Sub

    Private Sub grid2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid2.CellContentClick

    End Sub
End Class
