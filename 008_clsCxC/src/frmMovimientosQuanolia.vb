' Captures accounts-receivable movements for one customer on two tabs. On the first tab the user
' picks a customer, a with-reference or without-reference mode, a reference and a concept, and
' btnAñadir appends rows to the in-memory grid, with Sumas keeping the total. On the second tab a
' customer lookup calls Refrescada to load that customer's open charges into grid2 with an
' editable ABONO column, and Sumas2 totals it. Aceptar runs Abono2, which posts each positive
' ABONO inside one SQL transaction and can also record a cash income through GrabaIngreso. Congela
' then locks the inputs until Nuevo resets both tabs, and tmrEnfoca focuses the field of the tab
' held in Pestaña.
Imports ClassLibrary1.UserControl1
Imports System.Data.SqlClient

Public Class frmMovimientosQuanolia
    ''' <summary>
    ''' Index of the selected tab, kept by TabControl1_SelectedIndexChanged; tmrEnfoca_Tick focuses
    ''' txtCliente when it is 0 and txtConcepto2 otherwise.
    ''' </summary>
    Dim Pestaña As Int32 = 0
    ''' <summary>
    ''' Set by the caller before the form loads; Load copies it into both customer boxes.
    ''' </summary>
    Public Cliente As String
    ''' <summary>
    ''' Backing table of the first-tab grid; IniciaGrid rebuilds it and btnAñadir appends to it.
    ''' </summary>
    Dim dtG As New DataTable
    Dim drG As DataRow
    ''' <summary>
    ''' Bound to grid2 by IniciaGrid2 at load, but Refrescada replaces grid2's DataSource with its
    ''' query result once a second-tab customer is chosen.
    ''' </summary>
    Dim dtG2 As New DataTable
    Dim drG2 As DataRow
    ''' <summary>
    ''' Holds the ABONO value of the reference found in txtReferencia_txtLostFocus.
    ''' </summary>
    Dim PorAbonar As Double
    ''' <summary>
    ''' Assigned from EMPRESA when optSIN becomes checked; Abono2 passes it on to
    ''' CreaMovimientoCxCAtomico.
    ''' </summary>
    Dim strEmpresa As String
    ''' <summary>
    ''' CAJON flag of the concept last resolved by DatosConcepto or DatosConcepto2; Abono2 re-reads
    ''' CAJON inside its transaction instead of using this field.
    ''' </summary>
    Dim AfectaCajon As Boolean

    ''' <summary>
    ''' Text editing control of the grid cell being edited, captured in Grid_EditingControlShowing;
    ''' WithEvents lets handlers attach to it.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Only MONTO cells can reach this event because Grid_CellBeginEdit cancels edits in every
    ''' other column, so the total is recomputed after each amount change.
    ''' </summary>
    Private Sub grid_CellEndEdit(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellEndEdit
        Sumas()
   End Sub

    ''' <summary>
    ''' Hooks the key filter onto the editing textbox and restyles it so the cell being edited
    ''' stands out in bold white on red.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, _
     ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
     Handles grid.EditingControlShowing

        'Añade al control activo el manejador de eventos KeyPress
        Dim validar As TextBox = DirectCast(e.Control, TextBox)
        ' The grid reuses the same editing control for later edits, so the handler is removed
        ' before being added again; without this, each edit would add one more subscription and
        ' the filter would run repeatedly per key.
        RemoveHandler validar.KeyPress, AddressOf validar_Keypress
        AddHandler validar.KeyPress, AddressOf validar_Keypress

        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        With CType(e.Control, TextBox)
            Dim estilo As DataGridViewCellStyle = e.CellStyle
            ' MODIFICANDO EL ESTILO DEL CONTROL  
            With estilo
                ' Static keeps a single bold font across calls, created on the first edit from
                ' that cell's font family, instead of building a new Font every time editing
                ' starts.
                Static Negrita As New Font(estilo.Font.FontFamily, 10, FontStyle.Bold)
                .Font = Negrita
                .BackColor = Color.Red
                .ForeColor = Color.White
            End With
        End With
    End Sub
    'CONTROLANDO  EVENTO KEYPRESS
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' The filter applies only while the current cell is in the MONTO column; other columns
        ' pass keys through untouched.
        Dim columna As Int32 = grid.CurrentCell.ColumnIndex

        If columna = grid.Columns("MONTO").Index Then
            Dim caracter As Char = e.KeyChar
            Dim txt As TextBox = CType(sender, TextBox)

            ' And binds tighter than Or, so the test reads: digit, or backspace, or a dot when the
            ' text has none yet. With "12.5" in the cell a second "." is rejected while "7" is
            ' accepted; Handled = True discards the key.
            If Char.IsNumber(caracter) Or caracter = ChrW(Keys.Back) Or (caracter = ".") And (txt.Text.Contains(".") = False) Then e.Handled = False Else e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Opens the customer help; the chosen key is copied only when the help reports Ok, and focus
    ''' returns to the customer box either way.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes
        With Ayuda
            .Mostrar()
            If .Ok Then txtCliente.Texto = .Clave
        End With
        txtCliente.Enfoca()

        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' On leaving the customer box an empty value clears the name and reference and disables the
    ''' reference; otherwise BuscaCliente fills the name and focus moves on to the reference.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Texto = ""
            txtNombreCliente.Texto = ""
            txtReferencia.Texto = ""
            txtReferencia.Enabled = False
        Else
            Dim Procs As New clsProcedures.clsProcedures
            Dim drE As DataRow

            drE = Procs.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
            ' The name filled here is what txtReferencia_btnClick checks before it opens the
            ' reference list.
            txtNombreCliente.Texto = drE("NOMBRE")
            txtReferencia.Enabled = True
            txtReferencia.Enfoca()

            Procs = Nothing
        End If

    End Sub

    Private Sub frmMovimientosCxC_KeyPress(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles Me.KeyPress
        ' Enter (character 13) is marked handled and replaced by a Tab keystroke, so Enter moves
        ' focus to the next control.
        If Asc(e.KeyChar) = 13 Then e.Handled = True : System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' DateTime-typed FECHA and FECHA_VENC columns let the dd/MMM/yy format apply; untyped columns
    ''' hold strings, which the cell format leaves as they are. Rows are cleared before columns.
    ''' </summary>
    Private Sub IniciaGrid2()
        dtG2.Rows.Clear()
        dtG2.Columns.Clear()

        With dtG2
            .Columns.Add(New DataColumn("FECHA") With {.DataType = Type.GetType("System.DateTime")})
            .Columns.Add(New DataColumn("FECHA_VENC") With {.DataType = Type.GetType("System.DateTime")})

            .Columns.Add("REFERENCIA")
            .Columns.Add("MONTO")
            .Columns.Add("MENSAJE")
        End With
        grid2.DataSource = dtG2
        Me.grid2.Refresh()
        Me.grid2.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Me.grid2.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
    End Sub

    ''' <summary>
    ''' MONTO is an untyped string column, so Sumas converts each cell with CDbl; for example
    ''' "150.5" adds 150.5.
    ''' </summary>
    Private Sub IniciaGrid()
        dtG.Rows.Clear()
        dtG.Columns.Clear()

        With dtG
            .Columns.Add("CONCEPTO")
            .Columns.Add(New DataColumn("FECHA") With {.DataType = Type.GetType("System.DateTime")})
            .Columns.Add(New DataColumn("FECHA_VENC") With {.DataType = Type.GetType("System.DateTime")})

            .Columns.Add("REFERENCIA")
            .Columns.Add("DOCUMENTO")
            .Columns.Add("MONTO")
            .Columns.Add("OBSERVACIONES")
            .Columns.Add("MENSAJE")
        End With
        grid.DataSource = dtG
        Me.grid.Refresh()
        Me.grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Me.grid.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
    End Sub

    Private Sub frmMovimientosCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The second-tab date starts at the value DameFecha returns.
        txtFecha2.Fecha = DameFecha()
        txtCliente.Texto = Cliente
        txtCliente2.Texto = Cliente

        IniciaGrid()
        IniciaGrid2()


        Dim SoloQuanolia As Boolean
        ' Reads the QUANOLIA key of the DATOS section in Conf.ini beside the application,
        ' defaulting to False.
        SoloQuanolia = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "QUANOLIA", False)

        If SoloQuanolia Then

        End If
    End Sub

    ''' <summary>
    ''' Resolves a first-tab concept in CONCEPTOS_CXC, matching REQUIERE_PREVIO to the mode (1 with
    ''' reference, 0 without), and from the row sets the cargo/abono options, the description label,
    ''' AfectaCajon and the capture fields.
    ''' </summary>
    Private Sub DatosConcepto(ByVal Concepto As String)
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection


        Dim DtReturn As DataTable
        ' If no connection is obtained the method returns with the screen unchanged.
        If Not Con.Conexion(cnn) Then Exit Sub


        ' The due date starts hidden; it is shown only for a cargo concept in without-reference
        ' mode, defaulting to the date from DameFecha.
        lblFechaV.Visible = False
        txtFechaV.Visible = False

        If optCon.Checked Then
            ' Replace doubles each apostrophe so the concept stays inside its SQL literal; a code
            ' O'X is sent as 'O''X'.
            DtReturn = Con.LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC " & _
             "WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "' AND REQUIERE_PREVIO=1", cnn)
        ElseIf optSIN.Checked Then
            DtReturn = Con.LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC " & _
             "WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "' AND REQUIERE_PREVIO=0", cnn)
        End If


        ' LeerSQL has already returned a DataTable, so the connection is closed before the rows
        ' are examined.
        cnn.Close()

        If DtReturn.Rows.Count > 0 Then

            ' CARGO is tested first, so a concept flagged both as cargo and as abono is treated as
            ' a cargo.
            If DtReturn(0).Item("CARGO") = True Then
                optAbono.Checked = False
                optCargo.Checked = True

                If DtReturn(0).Item("CARGO") = True And optSIN.Checked Then
                    lblFechaV.Visible = True
                    txtFechaV.Visible = True
                    txtFechaV.Fecha = DameFecha()

                End If
            ElseIf DtReturn(0).Item("ABONO") = True Then
                optAbono.Checked = True
                optCargo.Checked = False
            End If

            lblNombreConcepto.Text = DtReturn(0).Item("DESCRIPCION")
            lblNombreConcepto.ForeColor = Color.Black

            ' The CAJON value of the row is kept in AfectaCajon.
            AfectaCajon = DtReturn(0).Item("CAJON")

            Activar(True)
            txtFecha.Enfoca()
        Else
            ' The literal text "Concepto desconocido" is what btnAñadir compares against to refuse
            ' the row.
            optAbono.Checked = False
            optCargo.Checked = False
            lblNombreConcepto.Text = "Concepto desconocido"
            lblNombreConcepto.ForeColor = Color.Red
        End If

    End Sub


    ''' <summary>
    ''' Second-tab version of the concept lookup: it always filters on REQUIERE_PREVIO=1, matching
    ''' txtConcepto2_btnClick, and enables btnAceptar only for a known concept, so Abono2 cannot
    ''' start without one.
    ''' </summary>
    Private Sub DatosConcepto2(ByVal Concepto As String)
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection

        Dim DtReturn As DataTable
        If Not Con.Conexion(cnn) Then Exit Sub


        DtReturn = Con.LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC " & _
         "WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "' AND REQUIERE_PREVIO=1", cnn)


        cnn.Close()

        If DtReturn.Rows.Count > 0 Then

            If DtReturn(0).Item("CARGO") = True Then
                optAbono.Checked = False
                optCargo.Checked = True

                If DtReturn(0).Item("CARGO") = True And optSIN.Checked Then

                End If
            ElseIf DtReturn(0).Item("ABONO") = True Then
                optAbono.Checked = True
                optCargo.Checked = False
            End If

            lblNombreConcepto2.Text = DtReturn(0).Item("DESCRIPCION")
            lblNombreConcepto2.ForeColor = Color.Black

            AfectaCajon = DtReturn(0).Item("CAJON")

            Activar2(True)
            ' Enabling Aceptar here makes a valid concept a precondition for Abono2.
            btnAceptar.Enabled = True
            txtDocumento2.Enfoca()
        Else
            optAbono.Checked = False
            optCargo.Checked = False
            lblNombreConcepto2.Text = "Concepto desconocido"
            lblNombreConcepto2.ForeColor = Color.Red
            btnAceptar.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the reference list for the current customer once a name has been resolved; on Ok it
    ''' copies the reference and prefills the observations as "ABONO " plus that reference.
    ''' </summary>
    Private Sub txtReferencia_btnClick() Handles txtReferencia.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un proveedor valido para ver sus referencias.", MsgBoxStyle.Information)
            txtCliente.Enfoca()
        Else
            Dim FCargos As New frmReferenciasCxC
            FCargos.Cliente = txtCliente.Texto
            FCargos.txtCliente.Texto = txtCliente.Texto
            FCargos.txtNombreCliente.Texto = txtNombreCliente.Texto
            FCargos.ShowDialog()
            If FCargos.Ok Then
                txtReferencia.Texto = FCargos.Referencia
                txtObservaciones.Text = "ABONO " & FCargos.Referencia
                txtReferencia.Enfoca()
            End If
            FCargos = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables all first-tab capture fields and btnAñadir together.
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
    ''' Enables or disables the second-tab date, document and observation fields together.
    ''' </summary>
    Private Sub Activar2(ByVal Estado As Boolean)
        lblFecha2.Enabled = Estado
        txtFecha2.Enabled = Estado

        lblDocumento2.Enabled = Estado
        txtDocumento2.Enabled = Estado

        Me.lblObservaciones2.Enabled = Estado
        Me.txtObservaciones2.Enabled = Estado


    End Sub

    ''' <summary>
    ''' ButtonVisible tells the modes apart: optCon sets it True (with reference), optSIN sets it
    ''' False (without reference). An empty reference zeroes the amount boxes.
    ''' </summary>
    Private Sub txtReferencia_txtLostFocus() Handles txtReferencia.txtLostFocus
        If Len(txtReferencia.Texto) = 0 Then
            txtCargo.Valor = 0
            txtMonto.Valor = 0
            txtSaldo.Valor = 0

        Else
            If txtReferencia.ButtonVisible Then
                Activar(True)

                txtFecha.Fecha = DameFecha()

                Me.lblConcepto.Enabled = True
                txtConcepto.Enabled = True

                Dim Procs As New clsProcedures.clsProcedures
                Dim DtReturn As DataRow
                ' BuscaReferencia returns one row; a null FECHA in it means the reference was not
                ' found for this customer.
                DtReturn = Procs.BuscaReferencia(txtCliente.Texto, txtReferencia.Texto, True, False)
                Procs = Nothing

                If Not DtReturn.IsNull("FECHA") Then
                    txtFechaCargo.Fecha = DtReturn("FECHA")
                    PorAbonar = DtReturn("ABONO")
                    txtAbono.Valor = DtReturn("ABONO")
                    txtCargo.Valor = DtReturn("CARGO")

                    ' A typed amount is kept; only an empty (zero) amount defaults to the balance.
                    ' For cargo 1000 and abonos 400, SALDO 600 fills MONTO.
                    If txtMonto.Valor = 0 Then txtMonto.Valor = DtReturn("SALDO")
                    txtSaldo.Valor = DtReturn("SALDO")

                    Activar(True)

                    txtFecha.Fecha = DameFecha()

                    Me.lblConcepto.Enabled = True
                    txtConcepto.Enabled = True

                    txtConcepto.Enfoca()
                    Exit Sub
                Else
                    ' When the reference is not found, the concept and capture fields are cleared
                    ' and disabled so no row can be added for it.
                    txtConcepto.Texto = ""
                    txtConcepto.Enabled = False
                    Me.lblConcepto.Enabled = False

                    Activar(False)
                    Mensaje.Mensaje("No se encontró el número de referencia o el cliente no corresponde a esa referencia.", "", True, False, True)
                End If
            Else
                ' Without-reference mode does no lookup and opens the capture fields straight
                ' away.
                Activar(True)

                txtFecha.Fecha = DameFecha()

                Me.lblConcepto.Enabled = True
                txtConcepto.Enabled = True
                txtConcepto.Enfoca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates in order: document, amount, a non-empty concept label, observations when in
    ''' without-reference mode, then an unknown concept. It then appends a row to dtG, recomputes
    ''' the total and clears the per-row fields.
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

        If optSIN.Checked And Me.txtObservaciones.Text = "" Then
            Mensaje.Mensaje("Ya que el documento es sin referencia debes especificar las observaciones.", "", True, False, True)
            Me.txtObservaciones.Focus()
            Exit Sub
        End If

        If lblNombreConcepto.Text = "Concepto desconocido" Then
            Mensaje.Mensaje("No se ha seleccionado un concepto valido para el movimiento.", "", True, False, True)
            txtConcepto.Enfoca()
            Exit Sub
        End If


        drG = Me.dtG.NewRow
        drG("CONCEPTO") = txtConcepto.Texto
        drG("FECHA") = txtFecha.Fecha
        ' The due date is stored only when its box is visible (a cargo without reference);
        ' otherwise the movement date is used again.
        If Me.txtFechaV.Visible Then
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
        Me.grid.Refresh()

        Sumas()

        txtDocumento.Texto = ""
        txtMonto.Valor = 0
        txtObservaciones.Text = ""

        ' When the added rows plus prior abonos equal the cargo, the reference is covered and
        ' focus goes to Aceptar. With cargo 1000, abonos 400 and rows totalling 600, 1000 = 1000.
        If Me.txtMontoTotal.Valor + Me.txtAbono.Valor = Me.txtCargo.Valor Then
            Me.btnAceptar.Focus()
        Else
            txtConcepto.Enfoca()
        End If
    End Sub


    ''' <summary>
    ''' Removes the current grid row and recomputes the total; any exception, such as CurrentRow
    ''' being Nothing on an empty grid, is caught and leaves the grid as it was.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If grid.CurrentRow.Index < 0 Then Exit Sub
            grid.Rows.Remove(grid.CurrentRow)
            Sumas()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds every MONTO cell through CDbl, since the column holds strings; rows "100" and "250.5"
    ''' give 350.5 in txtMontoTotal.
    ''' </summary>
    Private Sub Sumas()
        Dim Xa As Double
        Dim NH As Int32
        For NH = 0 To Me.grid.Rows.Count - 1
            Xa += CDbl(Me.grid.Item(Me.grid.Columns("MONTO").Index, NH).Value)
        Next
        txtMontoTotal.Valor = Xa
    End Sub

    Private Sub txtConcepto_BackgroundImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConcepto.BackgroundImageChanged

    End Sub

    ''' <summary>
    ''' In reference mode the help opens only after a reference is entered; the concept list is
    ''' filtered by RequierePrevio to match optCon.
    ''' </summary>
    Private Sub txtConcepto_btnClick() Handles txtConcepto.btnClick
        If txtReferencia.Enabled Then
            If Len(txtReferencia.Texto) = 0 Then Mensaje.Mensaje("No has especificado la referencia.", "", True, False, True) : txtReferencia.Enfoca() : Exit Sub
        End If

        Dim AyudaConceptos As New frmAyudaConceptos
        AyudaConceptos.RequierePrevio = Me.optCon.Checked
        AyudaConceptos.ShowDialog()

        If AyudaConceptos.Ok Then txtConcepto.Texto = AyudaConceptos.Concepto
        txtConcepto.Enfoca()
        AyudaConceptos = Nothing
    End Sub

    ''' <summary>
    ''' Leaving an empty concept clears the options and label; otherwise DatosConcepto resolves it
    ''' and its code is copied into the document box.
    ''' </summary>
    Private Sub txtConcepto_txtLostFocus() Handles txtConcepto.txtLostFocus
        If Len(txtConcepto.Texto) = 0 Then
            optAbono.Checked = False
            optCargo.Checked = False
            lblNombreConcepto.Text = ""
            Exit Sub
        End If
        DatosConcepto(txtConcepto.Texto)
        txtDocumento.Texto = txtConcepto.Texto
        ' InStr returns the 1-based position, and any nonzero value converts to True, so "ANC1"
        ' (position 2) shows the credit-note warning.
        If InStr(txtConcepto.Texto, "NC") Then
            MsgBox("Si requieres realizar una nota de crédito es recomendable que la realices desde el boton NC Directa" & vbCrLf & _
            "Ya que elaborarla desde aqui puede crear inconcistencias con el IVA", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub txtReferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReferencia.Load

    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Records a cash income for a posted abono. The reference is cut after its first hyphen
    ''' ("A-123" becomes "123") and looked up as a numeric folio in CABEZAS inside the caller's
    ''' transaction; the found ID, or Nothing, goes to clsIngresos.GrabaIngreso on the same
    ''' connection and transaction.
    ''' </summary>
    Private Sub GrabaIngreso(ByVal Folio As String, ByVal Concepto As String, ByVal Monto As Double, ByVal Observaciones As String, ByVal Fecha As Date, ByVal cnx As SqlConnection, ByVal myTrans As SqlTransaction)
        If InStr(Folio, "-") > 0 Then
            Folio = Mid(Folio, InStr(Folio, "-") + 1)
        End If
        Dim ingresos As New clsIngresos.clsIngresos
        Dim Con As New clsConexiones.clsConexiones

        Dim dtCuenta As New DataTable


        ' CLng throws on a non-numeric folio; inside Abono2 that exception rolls back the whole
        ' batch.
        dtCuenta = Con.LeerSQLAtomico("SELECT ID FROM CABEZAS WHERE FOLIO=" & CLng(Folio), cnx, myTrans)
        If dtCuenta.Rows.Count > 0 Then
            ingresos.GrabaIngreso(dtCuenta(0)(0), Concepto, Monto, Observaciones, Fecha, Nothing, False, cnx, myTrans)
        Else
            ingresos.GrabaIngreso(Nothing, Concepto, Monto, Observaciones, Fecha, Nothing, False, cnx, myTrans)
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Abono2()
    End Sub
    ''' <summary>
    ''' Posts second-tab payments. After the checks it disables Aceptar so a second click cannot
    ''' post twice, then writes one movement per grid2 row with ABONO &gt; 0 in a single
    ''' transaction. Any exception rolls everything back and re-enables Aceptar; on success the form
    ''' is frozen and Nuevo and Imprimir are enabled.
    ''' </summary>
    Private Sub Abono2()


        If Len(txtNombreCliente2.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente2.Focus()
            Exit Sub
        End If

        If Len(txtConcepto2.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el concepto con el cual se realizará el abono.", "", True, False, True)
            txtConcepto2.Focus()
            Exit Sub
        End If

        If Len(txtDocumento2.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el documento con el cual se realizará el abono.", "", True, False, True)
            txtDocumento2.Focus()
            Exit Sub
        End If


        ' txtMontoTotal2 is kept by Sumas2; a zero total stops the save before any connection is
        ' opened.
        If txtMontoTotal2.Valor = 0 Then Mensaje.Mensaje("No se han especificado el monto total que se abonará.", "", True, False, True) : Exit Sub

        btnAceptar.Enabled = False

        Dim Cxp As New clsCxC
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        If Not Con.Conexion(cnn) Then btnAceptar.Enabled = True : Exit Sub

        Dim Xi As Int32
        Dim Concepto As String
        Dim Cliente As String
        Dim FechaOriginal As Date
        Dim FechaFinal As Date
        Dim Referencia As String
        Dim Documento As String
        Dim MontoAbono As Double
        Dim dtTemp As DataTable


        Dim Observaciones As String

        Dim myTrans As SqlTransaction
        ' Start a local transaction.
        myTrans = cnn.BeginTransaction("COMPRA")

        Dim Mensajito As String = ""

        Try
        ' Concept, customer, dates, document and observations come from the header for every row;
        ' only the reference and the amount vary per row.
        For Xi = 0 To grid2.Rows.Count - 1
            Concepto = txtConcepto2.Texto
            Cliente = txtCliente2.Texto
            FechaOriginal = txtFecha2.Fecha
            FechaFinal = txtFecha2.Fecha
            Referencia = grid2.Item(grid2.Columns("REFERENCIA").Index, Xi).Value
            Documento = txtDocumento2.Texto
            MontoAbono = grid2.Item(grid2.Columns("ABONO").Index, Xi).Value
            Observaciones = txtObservaciones2.Texto
            ' Rows left at the zero that Refrescada wrote are skipped, so untouched charges
            ' produce no movement.
            If MontoAbono > 0 Then
                ' Each returned message is appended on its own line and shown together after the
                ' commit.
                Mensajito = Mensajito & Cxp.CreaMovimientoCxCAtomico(cnn, myTrans, Concepto, GlobalUsuario, Cliente, _
                                                 "", FechaOriginal, FechaFinal, False, MontoAbono, _
                                                 Referencia, Documento, Observaciones, 0, _
                                                 False, False, "A", 0, False, strEmpresa, "", False, "") & vbCrLf


                ' CAJON is re-read inside the transaction; row 0 is used directly because
                ' DatosConcepto2 confirmed the concept exists before Aceptar was enabled.
                dtTemp = Con.LeerSQLAtomico("SELECT CAJON FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "'", cnn, myTrans)
                If dtTemp(0)("CAJON") = True Then
                    GrabaIngreso(Referencia, Concepto, MontoAbono, Observaciones, txtFecha2.Fecha, cnn, myTrans)
                End If
            End If
        Next
        ' The commit runs only after every row has been written without an exception.
        myTrans.Commit()
        Catch ex As Exception
            ' Rollback undoes every movement and income written so far, then the error text is
            ' shown and Aceptar is re-enabled for a retry.
            myTrans.Rollback()
            cnn.Close()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
            btnAceptar.Enabled = True
            Exit Sub
        End Try
        cnn.Close()

        Mensaje.Mensaje(Mensajito, "", True, False, True)
        Congela()
        btnNuevo.Enabled = True

        btnImprimir.Enabled = True

        ' Cloud sending runs only when both global flags are set, and a notice appears only when
        ' the reply is that exact unreachable-server message.
        If gloCLOUDCxC And gloCLOUDRegistroCxC Then
            Dim cloud As New clsSyncRenreRo.clsSyncRenreRo
            Dim msg As New clsSyncRenreRo.clsMensaje
            msg = cloud.EnviaCxCPendientes("")
            If msg.Mensaje = "No es posible conectar con el servidor remoto" Then
                Mensaje.Mensaje("Error al enviar el(los) movimiento(s) de CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Disables the inputs of both tabs after a successful save; grid2 editing is also blocked
    ''' because grid2_CellBeginEdit cancels whenever txtConcepto2 is disabled.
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


    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub


    ''' <summary>
    ''' With-reference mode: hides the without-reference notice, shows the reference picker button
    ''' and moves focus to the reference.
    ''' </summary>
    Private Sub optCon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCon.CheckedChanged
        If optCon.Checked Then
            lblAviso.Visible = False
            txtReferencia.Enabled = True
            txtReferencia.ButtonVisible = True


            txtReferencia.Enfoca()
        End If

    End Sub

    ''' <summary>
    ''' Without-reference mode: hides the picker, which turns txtReferencia_txtLostFocus into its
    ''' no-lookup branch, clears the capture fields and takes the company from EMPRESA.
    ''' </summary>
    Private Sub optSIN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSIN.CheckedChanged
        If optSIN.Checked Then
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

            strEmpresa = EMPRESA
        Else

        End If

    End Sub

    Private Sub txtDocumento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDocumento.Load

    End Sub

    ''' <summary>
    ''' When the reference box is disabled, the document number is copied into it as the reference.
    ''' </summary>
    Private Sub txtDocumento_txtLostFocus() Handles txtDocumento.txtLostFocus
        If Not txtReferencia.Enabled Then
            txtReferencia.Texto = txtDocumento.Texto
        End If
    End Sub

    ''' <summary>
    ''' Resets both tabs to their starting state and re-enables Aceptar. Checking optCon puts the
    ''' first tab back in with-reference mode.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        btnAceptar.Enabled = True
        btnNuevo.Enabled = False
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

        Dim ff As Int64
        ' Rows are removed from the last index down so that each removal leaves the indexes of the
        ' rows still to be removed unchanged.
        For ff = grid2.Rows.Count - 1 To 0 Step -1
            grid2.Rows.RemoveAt(ff)
        Next


        ' Focus is set on the timer's next tick rather than inside this click handler.
        tmrEnfoca.Enabled = True
    End Sub

    Private Sub tmrEnfoca_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEnfoca.Tick
        ' The timer turns itself off at once, so each Nuevo triggers a single focus change.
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
    ''' Copies FECHA, REFERENCIA, SALDO and ABONO of each grid2 row with a positive ABONO into a new
    ''' table with typed date and double columns.
    ''' </summary>
    Private Sub ImprimeAbono()
        Dim PrintTermica As New clsTermica80.clsTermica
        Dim DtExport As New DataTable

        Dim dcCONCEPTO As New DataColumn("FECHA")
        dcCONCEPTO.DataType = Type.GetType("System.DateTime")
        DtExport.Columns.Add(dcCONCEPTO)

        DtExport.Columns.Add("REFERENCIA")
        Dim ColSaldo As New DataColumn("SALDO")
        ColSaldo.DataType = Type.GetType("System.Double")
        DtExport.Columns.Add(ColSaldo)

        Dim ColAbono As New DataColumn("ABONO")
        ColAbono.DataType = Type.GetType("System.Double")
        DtExport.Columns.Add(ColAbono)

        Dim Xi As Int32
        Dim Drx As DataRow

        For Xi = 0 To Me.grid2.Rows.Count - 1
            If Me.grid2.Item("ABONO", Xi).Value > 0 Then
                Drx = DtExport.NewRow
                Drx("FECHA") = Me.grid2.Item("FECHA", Xi).Value
                Drx("REFERENCIA") = Me.grid2.Item("REFERENCIA", Xi).Value
                Drx("SALDO") = Me.grid2.Item("SALDO", Xi).Value
                Drx("ABONO") = Me.grid2.Item("ABONO", Xi).Value
                DtExport.Rows.Add(Drx)
            End If

        Next

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimeAbono()
    End Sub

    ''' <summary>
    ''' Enables the concept box and gives it focus.
    ''' </summary>
    Private Sub radGpo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.lblConcepto.Enabled = True
        txtConcepto.Enabled = True
        txtConcepto.Enfoca()
    End Sub

    Private Sub radAna_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.lblConcepto.Enabled = True
        txtConcepto.Enabled = True
        txtConcepto.Enfoca()

    End Sub

    Private Sub radTere_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.lblConcepto.Enabled = True
        txtConcepto.Enabled = True
        txtConcepto.Enfoca()

    End Sub

    ''' <summary>
    ''' Second-tab customer help; the key is copied only on Ok.
    ''' </summary>
    Private Sub txtCliente2_btnClick() Handles txtCliente2.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes
        With Ayuda
            .Mostrar()
            If .Ok Then txtCliente2.Texto = .Clave
        End With
        txtCliente2.Enfoca()

        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' A resolved customer name triggers Refrescada, which reloads that customer's open charges
    ''' into grid2.
    ''' </summary>
    Private Sub txtCliente2_txtLostFocus() Handles txtCliente2.txtLostFocus
        If Len(txtCliente2.Texto) = 0 Then
            txtCliente2.Texto = ""
            txtNombreCliente2.Texto = ""
        Else
            Dim Procs As New clsProcedures.clsProcedures
            Dim drE As DataRow

            drE = Procs.BuscaCliente(txtCliente2.Texto, "NOMBRE", "", "", "", "")
            txtNombreCliente2.Texto = drE("NOMBRE")
            Refrescada()
            Procs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Always requests concepts that require a previous document, matching the REQUIERE_PREVIO=1
    ''' filter in DatosConcepto2.
    ''' </summary>
    Private Sub txtConcepto2_btnClick() Handles txtConcepto2.btnClick
        Dim AyudaConceptos As New frmAyudaConceptos
        AyudaConceptos.RequierePrevio = True
        AyudaConceptos.ShowDialog()

        If AyudaConceptos.Ok Then txtConcepto2.Texto = AyudaConceptos.Concepto
        txtConcepto2.Enfoca()
        AyudaConceptos = Nothing
    End Sub

    ''' <summary>
    ''' A non-empty concept is resolved by DatosConcepto2 and copied into the document box as its
    ''' default.
    ''' </summary>
    Private Sub txtConcepto2_txtLostFocus() Handles txtConcepto2.txtLostFocus
        If Len(txtConcepto2.Texto) = 0 Then
            lblNombreConcepto2.Text = ""
            Exit Sub
        End If

        DatosConcepto2(txtConcepto2.Texto)

        txtDocumento2.Texto = txtConcepto2.Texto

    End Sub

    ''' <summary>
    ''' Opens the reference list for the second-tab customer once its name is resolved.
    ''' </summary>
    Private Sub txtReferencia2_btnClick()
        If Len(txtNombreCliente2.Texto) = 0 Then
            MsgBox("Debes especificar un proveedor valido para ver sus referencias.", MsgBoxStyle.Information)
            txtCliente2.Enfoca()
        Else
            Dim FCargos As New frmReferenciasCxC
            FCargos.Cliente = txtCliente2.Texto
            FCargos.txtCliente.Texto = txtCliente2.Texto
            FCargos.txtNombreCliente.Texto = txtNombreCliente.Texto
            FCargos.ShowDialog()
            If FCargos.Ok Then

            End If
            FCargos = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Removes the current grid2 row; an exception such as a missing current row is caught and
    ''' leaves the grid unchanged.
    ''' </summary>
    Private Sub btnDelete2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If grid2.CurrentRow.Index < 0 Then Exit Sub
            grid2.Rows.Remove(grid2.CurrentRow)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stores the new tab index for tmrEnfoca_Tick.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Pestaña = TabControl1.SelectedIndex
    End Sub

    ''' <summary>
    ''' Cancels editing in every column except MONTO.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
        Dim ColName As String = grid.Columns.Item(e.ColumnIndex).Name()
        If ColName <> "MONTO" Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' Loads the customer's open charges (SALDADO = 0, TCARGO = 1, CABEZA = 1, STATUS 'A') ordered
    ''' by ID into grid2, adds an editable ABONO column and shows the sum of SALDO in txtSaldazo. If
    ''' no connection is obtained, grid2 is left as it was.
    ''' </summary>
    Private Sub Refrescada()
        Dim SqlSelect As String = "SELECT     TOP (100) PERCENT REFERENCIA, FECHA, FECHA_VENC, " & _
                         " SALDO " & _
                         "  FROM dbo.CXC " & _
                         "WHERE SALDADO = 0 AND CLIENTE='" & Replace(txtCliente2.Texto, "'", "''") & "' AND TCARGO=1 AND CABEZA=1 AND STATUS='A' " & _
                         "ORDER BY ID"

        Dim Dt As New DataTable
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        If Not Con.Conexion(cnn) Then

        Else
            Dt = Con.LeerSQL(SqlSelect, cnn)
            cnn.Close()
            ' Clearing the columns first drops the ABONO column added by an earlier call, so
            ' re-binding for a new customer does not add a second column with the same name.
            grid2.Columns.Clear()
            grid2.DataSource = Dt
            grid2.Refresh()
            grid2.RowsDefaultCellStyle.BackColor = Color.White
            grid2.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            Dim Suma As Double = 0.0R
            With grid2

                ' ABONO is an unbound column: its values live only in the grid cells, not in Dt,
                ' and NullValue makes empty cells display 0.
                Dim dgc As New DataGridViewTextBoxColumn
                dgc.DefaultCellStyle.NullValue = "0"
                dgc.HeaderText = "ABONO"
                dgc.Name = "ABONO"
                dgc.ValueType = Type.GetType("System.Double")
                .Columns.Add(dgc)

                .Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                .Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
                For Xi As Integer = 0 To grid2.Rows.Count - 1
                    ' Each ABONO is set to 0 so Sumas2 and Abono2 read numbers; the SALDO loop
                    ' then adds, say, 500 and 250.75 to show 750.75.
                    grid2.Item(grid2.Columns("ABONO").Index, Xi).Value = 0
                    Suma += grid2.Item(grid2.Columns("SALDO").Index, Xi).Value
                Next

                txtSaldazo.Valor = Suma
            End With
        End If
    End Sub

    ''' <summary>
    ''' Sums the ABONO cells into txtMontoTotal2, the total Abono2 checks against zero.
    ''' </summary>
    Public Sub Sumas2()
        Dim Xa As Double = 0.0R
        Dim NH As Int32
        For NH = 0 To Me.grid2.Rows.Count - 1
            Xa += Me.grid2.Item(Me.grid2.Columns("ABONO").Index, NH).Value
        Next
        txtMontoTotal2.Valor = Xa
    End Sub

    ''' <summary>
    ''' Blocks all editing once the form is frozen (txtConcepto2 disabled) and otherwise allows
    ''' edits only in the ABONO or SEL columns.
    ''' </summary>
    Private Sub grid2_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid2.CellBeginEdit
        Dim ColName As String = grid2.Columns.Item(e.ColumnIndex).Name()

        If Not txtConcepto2.Enabled Then e.Cancel = True : Exit Sub

        If Not (ColName = "ABONO" Or ColName = "SEL") Then e.Cancel = True : Exit Sub

        If ColName = "ABONO" Then


        End If
    End Sub

    ''' <summary>
    ''' Recomputes the abono total after each edit.
    ''' </summary>
    Private Sub grid2_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid2.CellEndEdit
        Dim ColName As String = grid2.Columns.Item(e.ColumnIndex).Name()

        Sumas2()
    End Sub

    ''' <summary>
    ''' Also recomputes the total whenever the pointer leaves a cell.
    ''' </summary>
    Private Sub grid2_CellMouseLeave(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid2.CellMouseLeave
        Sumas2()
    End Sub

    ''' <summary>
    ''' Selecting all the text lets typing replace the "ABONO " prefill from the reference picker.
    ''' </summary>
    Private Sub txtObservaciones_GotFocus(sender As Object, e As System.EventArgs) Handles txtObservaciones.GotFocus
        txtObservaciones.SelectAll()
    End Sub


    Private Sub grid2_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid2.CellContentClick

    End Sub


    Private Sub txtCliente2_Load(sender As System.Object, e As System.EventArgs) Handles txtCliente2.Load

    End Sub
End Class
