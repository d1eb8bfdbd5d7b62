' Captures movements against a customer's references and collects them in a grid with a running
' total. Control flows through the lost-focus handlers in order. The customer lookup fills the
' name and enables the reference. The reference lookup loads the charge and balance and enables
' the movement fields. The concept lookup reads CONCEPTOS_CXC, filtered by the optCon2/optSIN2
' choice, and decides whether a due date is shown. btnAñadir_Click validates the entry, appends a
' row to dtG and calls Sumas. dtG must be built by IniciaGrid on Load before any row is added.
Imports clsProcedures
Imports System.Data.SqlClient
Imports clsConexiones
Imports System.Windows.Forms.DataGridViewCell
Imports System.Windows.Forms.DataGridViewCellStyle

Public Class Form1

    Public Cliente As String

    ''' <summary>
    ''' Backing table for grid2: IniciaGrid rebuilds its columns, btnAñadir_Click appends rows, and
    ''' Sumas reads the MONTO values back through the grid.
    ''' </summary>
    Dim dtG As New DataTable
    Dim drG As DataRow

    Dim PorAbonar As Double
    Dim AfectaCajon As Boolean

    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Any edited cell, including MONTO, triggers a recalculation so txtMontoTotal follows manual
    ''' changes.
    ''' </summary>
    Private Sub grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grid2.CellEndEdit
        Sumas()
    End Sub

    Private Sub IniciaGrid()
        dtG.Rows.Clear()
        dtG.Columns.Clear()

        ' Only the two date columns are typed as DateTime, so the "dd/MMM/yy" grid format applies
        ' to them. REFERENCIA, MONTO and MENSAJE are added by name only and therefore hold
        ' strings.
        Dim ColumnaFecha As New DataColumn("FECHA")
        ColumnaFecha.DataType = Type.GetType("System.DateTime")
        dtG.Columns.Add(ColumnaFecha)
        Dim ColumnaFechaVenc As New DataColumn("FECHA_VENC")
        ColumnaFechaVenc.DataType = Type.GetType("System.DateTime")
        dtG.Columns.Add(ColumnaFechaVenc)
        dtG.Columns.Add("REFERENCIA")
        dtG.Columns.Add("MONTO")
        dtG.Columns.Add("MENSAJE")

        grid2.DataSource = dtG
        grid2.Refresh()
        ' Formats are set after binding because the grid's columns exist only once DataSource is
        ' assigned.
        grid2.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        grid2.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
    End Sub

    Private Sub txtCliente_btnClick1() Handles txtCliente2.btnClick
        Dim Ayuda As New AyudaClientes.clsAyudaClientes()
        With Ayuda
            .Mostrar()
            ' The customer key is replaced only when the help dialog reports a confirmed choice.
            If .Ok Then
                txtCliente2.Texto = .Clave
            End If
        End With
        txtCliente2.Enfoca()
        Ayuda = Nothing
    End Sub

    Private Sub txtConcepto_btnClick() Handles txtConcepto2.btnClick
        ' A filled customer name shows that txtCliente_txtLostFocus resolved a customer, so it
        ' stands in as the validity check.
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No has especificado un cliente valido", "", True, False, True)
            txtCliente2.Enfoca()
            Exit Sub
        End If
        Dim Ayuda As New frmAyudaConceptos
        Ayuda.RequierePrevio = True
        Ayuda.ShowDialog()
        If Ayuda.Ok Then
            txtConcepto2.Texto = Ayuda.Concepto
        End If
        txtConcepto2.Enfoca()
        Ayuda = Nothing
    End Sub

    Private Sub txtReferencia_btnClick() Handles txtReferencia2.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un proveedor valido para ver sus referencias.", MsgBoxStyle.Information)
            txtCliente2.Enfoca()
            Exit Sub
        End If
        Dim Ayuda As New frmReferenciasCxC()
        ' The dialog receives both the key and the already resolved name, so it can list that
        ' customer's references without looking the name up again.
        Ayuda.Cliente = txtCliente2.Texto
        Ayuda.txtCliente.Texto = txtCliente2.Texto
        Ayuda.txtNombreCliente.Texto = txtNombreCliente.Texto
        Ayuda.ShowDialog()
        If Ayuda.Ok Then
            txtReferencia2.Texto = Ayuda.Referencia
            txtReferencia2.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' Toggles only the movement entry fields; callers enable or disable the concept label and box
    ''' separately.
    ''' </summary>
    Private Sub Activar(ByVal Estado As Boolean)
        lblFecha2.Enabled = Estado
        txtFecha2.Enabled = Estado
        lblDocumento2.Enabled = Estado
        txtDocumento2.Enabled = Estado
        lblMonto2.Enabled = Estado
        txtMonto2.Enabled = Estado
        lblObservaciones.Enabled = Estado
        txtObservaciones.Enabled = Estado
        btnAñadir2.Enabled = Estado
    End Sub

    Private Sub txtReferencia_txtLostFocus() Handles txtReferencia2.txtLostFocus
        ' An empty reference zeroes the charge, amount and balance, and leaves the field states as
        ' they were.
        If Len(txtReferencia2.Texto) = 0 Then
            txtCargo2.Valor = 0
            txtMonto2.Valor = 0
            txtSaldo2.Valor = 0
            Exit Sub
        End If

        If txtReferencia2.ButtonVisible Then
            Activar(True)
            txtFecha2.Fecha = DameFecha()
            lblConcepto2.Enabled = True
            txtConcepto2.Enabled = True
        End If

        With New clsProcedures.clsProcedures
            Dim dRow As DataRow = .BuscaReferencia(txtCliente2.Texto, txtReferencia2.Texto, True, False)
            ' A null FECHA in the returned row is treated as "reference not found for this
            ' customer".
            If Not dRow.IsNull("FECHA") Then
                txtFechaCargo2.Fecha = CDate(dRow.Item("FECHA"))
                PorAbonar = dRow.Item("ABONO")
                txtCargo2.Valor = dRow.Item("CARGO")
                ' The amount defaults to the balance only when nothing was typed. With Monto 0 and
                ' SALDO 350, Monto becomes 350; with Monto 100 it stays 100.
                If txtMonto2.Valor = 0 Then
                    txtMonto2.Valor = dRow.Item("SALDO")
                End If
                txtSaldo2.Valor = dRow.Item("SALDO")


                Activar(True)
                txtFecha2.Fecha = DameFecha()
                lblConcepto2.Enabled = True
                txtConcepto2.Enabled = True

                txtConcepto2.Enfoca()
            Else
                ' On a failed lookup the concept is cleared and all movement fields are disabled,
                ' so nothing can be added for the bad reference.
                txtConcepto2.Texto = ""
                txtConcepto2.Enabled = False
                lblConcepto2.Enabled = False
                Activar(False)
                Mensaje.Mensaje("No se encontró el número de referencia o el cliente no corresponde a esa referencia.", "", True, False, True)
                Exit Sub
            End If
        End With
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete2.Click
        Try
            ' On an empty grid CurrentRow is Nothing, and the resulting exception is discarded by
            ' the empty Catch.
            If grid2.CurrentRow.Index < 0 Then Exit Sub
            grid2.Rows.Remove(grid2.CurrentRow)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir2.Click
        ' Checks run in this order: the concept was resolved, observations are present for a
        ' movement without reference, and the concept was not flagged as unknown by DatosConcepto.
        If Len(lblNombreConcepto.Text) = 0 Then
            Mensaje.Mensaje("No se ha especificado el concepto correcto para el movimiento.", "", True, False, True)
            txtConcepto2.Enfoca()
            Exit Sub
        End If

        If optSIN2.Checked = True And txtObservaciones.Texto = "" Then
            Mensaje.Mensaje("Ya que el documento es sin referencia debes especificar las observaciones.", "", True, False, True)
            txtObservaciones.Enfoca()
            Exit Sub
        End If

        If lblNombreConcepto.Text = "Concepto desconocido" Then
            Mensaje.Mensaje("No se ha seleccionado un concepto valido para el movimiento.", "", True, False, True)
            txtConcepto2.Enfoca()
            Exit Sub
        End If


        drG = dtG.NewRow()
        drG("FECHA") = txtFecha2.Fecha
        ' txtFechaV2 is visible only when DatosConcepto found a charge concept under optSIN2; in
        ' every other case the due date equals the movement date.
        If txtFechaV2.Visible Then
            drG("FECHA_VENC") = txtFechaV2.Fecha
        Else
            drG("FECHA_VENC") = txtFecha2.Fecha
        End If

        drG("REFERENCIA") = txtReferencia2.Texto
        drG("MONTO") = txtMonto2.Valor

        ' MENSAJE is left empty. After adding, the entry fields are reset so the next movement
        ' starts from a blank reference.
        dtG.Rows.Add(drG)
        grid2.DataSource = dtG
        grid2.Refresh()
        Sumas()
        txtReferencia2.Texto = ""
        txtCargo2.Valor = 0
        txtAbono2.Valor = 0
        txtMonto2.Valor = 0
        txtSaldo2.Valor = 0

        ' The date is set back to DameFecha for the next movement.
        txtFecha2.Fecha = DameFecha()

        txtReferencia2.Enfoca()
    End Sub

    Private Sub Sumas()
        Dim total As Double
        ' Each MONTO cell holds a string and is converted implicitly while adding. Cells of
        ' "100.5" and "20" give a total of 120.5.
        For i = 0 To grid2.Rows.Count - 1
            total += grid2.Item(grid2.Columns.Item("MONTO").Index, i).Value
        Next
        txtMontoTotal.Valor = total
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid must be built here because btnAñadir_Click writes into dtG's named columns.
        IniciaGrid()
        txtFecha2.Fecha = DameFecha()
    End Sub

    Private Sub txtConcepto_Load(sender As Object, e As EventArgs) Handles txtConcepto2.Load

    End Sub

    Private Sub txtConcepto_txtLostFocus() Handles txtConcepto2.txtLostFocus
        If Len(txtConcepto2.Texto) = 0 Then
            lblNombreConcepto.Text = ""
            Exit Sub
        End If
        DatosConcepto(txtConcepto2.Texto)

        ' InStr returns the match position, so any nonzero position, i.e. "NC" anywhere in the
        ' code, counts as true and shows the warning.
        If InStr(txtConcepto2.Texto, "NC") Then
            MsgBox("Si requieres realizar una nota de crédito es recomendable que la realices desde el boton NC Directa" & vbCrLf &
                   "Ya que elaborarla desde aqui puede crear inconcistencias con el IVA", MsgBoxStyle.Critical)
        End If
    End Sub


    Private Sub DatosConcepto(ByVal Concepto As String)
        With New clsConexiones.clsConexiones
            Dim cnn2 As New SqlConnection
            If Not .Conexion(cnn2) Then Exit Sub

            Dim Tabla As DataTable

            ' The due date is hidden before every lookup and shown again only for a matching
            ' charge concept, so it never lingers from a previous concept.
            lblFechaV2.Visible = False
            txtFechaV2.Visible = False

            If optCon2.Checked Then
                ' Quotes in the concept are doubled before being placed in the SQL literal.
                ' REQUIERE_PREVIO=1 selects concepts for movements with a reference, and 0 selects
                ' those without one.
                Tabla = .LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC " +
                                 "WHERE CONCEPTO='" + Replace(Concepto, "'", "''") + "' AND REQUIERE_PREVIO=1", cnn2)
            ElseIf optSIN2.Checked Then
                Tabla = .LeerSQL("SELECT DESCRIPCION, CARGO, ABONO, CAJON FROM CONCEPTOS_CXC " +
                                 "WHERE CONCEPTO='" + Replace(Concepto, "'", "''") + "' AND REQUIERE_PREVIO=0", cnn2)
            End If

            ' The connection is closed right after the read; the rest works only on the returned
            ' table.
            cnn2.Close()
            If Tabla.Rows.Count > 0 Then
                If Tabla(0)("CARGO") = True Then
                    If (Tabla(0)("CARGO") = True) And optSIN2.Checked Then
                        lblFechaV2.Visible = True
                        txtFechaV2.Visible = True
                        txtFechaV2.Fecha = DameFecha()
                    End If
                ElseIf Tabla(0)("ABONO") = True Then
                End If
                ' A found concept turns the label black, stores the CAJON flag, enables the
                ' movement fields and moves focus to the date.
                lblNombreConcepto.Text = Tabla(0)("DESCRIPCION")
                lblNombreConcepto.ForeColor = Color.Black
                AfectaCajon = Tabla(0)("CAJON")
                Activar(True)
                txtFecha2.Enfoca()
            Else
                ' This exact text is what btnAñadir_Click checks to refuse the movement.
                lblNombreConcepto.Text = "Concepto desconocido"
                lblNombreConcepto.ForeColor = Color.Red
            End If
        End With
    End Sub

    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente2.Load

    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente2.txtLostFocus
        ' An empty customer clears the name and reference and disables the reference, which blocks
        ' the later steps until a customer is entered.
        If Len(txtCliente2.Texto) = 0 Then
            txtCliente2.Texto = ""
            txtNombreCliente.Texto = ""
            txtReferencia2.Texto = ""
            txtReferencia2.Enabled = False
            Exit Sub
        End If

        With New clsProcedures.clsProcedures
            ' Only the NOMBRE column is requested, and its value fills the name box that the help
            ' handlers use as their validity check.
            Dim dRow As DataRow = .BuscaCliente(txtCliente2.Texto, "NOMBRE", "", "", "", "")

            txtNombreCliente.Texto = dRow.Item("NOMBRE")

            txtReferencia2.Enabled = True
            txtReferencia2.Enfoca()
        End With
    End Sub

    Private Sub txtReferencia2_Load(sender As Object, e As EventArgs) Handles txtReferencia2.Load

    End Sub
End Class 'Form1
