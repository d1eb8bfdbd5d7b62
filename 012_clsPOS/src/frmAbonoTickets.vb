' Windows form that records customer payments against open credit tickets. It also shows each
' ticket's lines, payments and account statement, and registers returns, cancellations and
' transfers of credit in favor. Loading or changing the customer runs DatosCliente, which fills
' Grid with pending credit tickets and the balance total. Selecting a row in Grid stores its ID in
' the shared IDNota, loads its payments into gridAbonos and loads its lines into gridDetalle
' through MostrarNota. The payment, return and cancellation handlers then read the selected row
' and these grids. Payments are written inside one SqlTransaction, while balance recomputations,
' credit transfers and several return steps run as separate statements, and settings in Conf.ini
' choose the payment mode, ticket width, line descriptions, points accumulation and balance
' recalculation.
Imports ClassLibrary1
Imports clsConexiones
Imports System.Data.SqlClient

Public Class frmAbonoTickets
    ''' <summary>
    ''' Customer key set by the caller before the form is shown; Load copies it into txtCliente, and
    ''' the charge filter in btnMostrar_Click and the call in NuevaDevolución read this field, while
    ''' the rest of the code reads txtCliente.
    ''' </summary>
    Public Cliente As String
    ''' <summary>
    ''' Payment forms loaded at startup, kept in the same order as the cboConcepto items so that the
    ''' combo's SelectedIndex picks the matching Clave when a payment row is written.
    ''' </summary>
    Private Conceptos() As SConceptos
    ''' <summary>
    ''' Point-of-sale date read once at load; Devolucion and Retiro date their documents with it
    ''' rather than with txtFecha.
    ''' </summary>
    Private FechaHoy As Date
    ''' <summary>
    ''' Balance total captured just before a payment is applied, so printed receipts show the
    ''' balance prior to the payment even after the grid has been reduced or reloaded.
    ''' </summary>
    Private SaldoAnterior As Double

    ''' <summary>
    ''' Holds the editing control of the current gridDetalle cell, assigned each time editing
    ''' starts.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl


    ''' <summary>
    ''' One payment form as read from FORMAS_PAGO: its key, the text shown in cboConcepto and its
    ''' type, which the load query restricts to I.
    ''' </summary>
    Public Structure SConceptos
        Dim Clave As String
        Dim Descripcion As String
        Dim Tipo As String
    End Structure

    ''' <summary>
    ''' Enter is swallowed and replaced by a Tab keystroke, so pressing Enter advances focus as Tab
    ''' would.
    ''' </summary>
    Private Sub frmAbonoTickets_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Order matters: txtCliente is filled before DatosCliente so the grid and total load for the
    ''' preset customer, and the payment forms are read last into the combo.
    ''' </summary>
    Private Sub frmSaldoPendiente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FechaHoy = DameFechaPOS()

        txtFechaI.Fecha = Date.Now.AddDays(-31)
        txtFechaF.Fecha = Date.Now

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        gridDetalle.RowsDefaultCellStyle.BackColor = Color.White
        gridDetalle.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

        gridAbonos.RowsDefaultCellStyle.BackColor = Color.White
        gridAbonos.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

        gridA.RowsDefaultCellStyle.BackColor = Color.White
        gridA.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

        txtCliente.Texto = Cliente

        DatosCliente()
        txtFecha.Fecha = DameFechaPOS()

        Dim Config As String

        ' The ABONO key defaults to ASALDO when absent. With ASALDO the mode is fixed and both
        ' options are disabled; with ATICKET the ticket option is preselected and both stay
        ' enabled, and the click handlers store any change back into the same key, so choosing
        ' balance mode also fixes it on later loads.
        Config = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABONO", "ASALDO")

        If Config = "ASALDO" Then
            radASaldo.Checked = True
            radASaldo.Enabled = False
            radATicket.Enabled = False
        ElseIf Config = "ATICKET" Then
            radATicket.Checked = True
        End If

        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Con.Conexion(Conx)
        Dim Row As DataRow
        Dim Tabla As New DataTable
        ' Only income-type payment forms with PRIORIDAD other than 0 and 100, excluding CREDITO,
        ' are offered, so a payment cannot itself be recorded on credit.
        Tabla = Con.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE TIPO='I' AND PRIORIDAD<>100 AND PRIORIDAD <> 0 AND CLAVE<>'CREDITO'", Conx)
        Dim C As Integer = 0
        For Each Row In Tabla.Rows
            ' The array grows by one per row with ReDim Preserve, keeping index C aligned with the
            ' combo item added in the same iteration.
            ReDim Preserve Conceptos(C)
            Conceptos(C).Clave = Row("CLAVE")
            Conceptos(C).Descripcion = Row("DESCRIPCION")
            Conceptos(C).Tipo = Row("TIPO")
            cboConcepto.Items.Add(Row("DESCRIPCION"))
            C = C + 1
        Next
        Conx.Close()

        ' Requires at least one row from the query; with an empty combo, selecting index 0 throws
        ' and the load stops here.
        cboConcepto.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Loads the customer in txtCliente: its name, the pending credit tickets into Grid and the sum
    ''' of their SALDO into txtSaldoTotal. An empty key clears the name, disables the customer and
    ''' statement buttons and returns before the total is written, so txtSaldoTotal keeps its
    ''' previous value. An unknown key shows a message and writes 0. An exception is swallowed and
    ''' the total written is whatever had been summed before it.
    ''' </summary>
    Private Sub DatosCliente()
        Dim Total As Double = 0
        Try
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                txtNombreCliente.Texto = ""
                btnCliente.Enabled = False
                btnImpEdo.Enabled = False
                Exit Sub
            End If
            Dim conn As New clsConexiones.clsConexiones
            Dim Conx As New SqlClient.SqlConnection
            conn.Conexion(Conx)

            Dim Tabla As New DataTable
            Dim row As DataRow

            ' Quotes in the key are doubled before being placed in the literal, as in the other
            ' customer-key queries of this form.
            Tabla = conn.LeerSQL("SELECT NOMBRE,  SALDO, LIM_CREDITO FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Conx)
            If Tabla.Rows.Count = 0 Then
                Conx.Close()
                Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                btnCliente.Enabled = False
                txtNombreCliente.Texto = ""
                btnImpEdo.Enabled = False
            Else
                row = Tabla.Rows(0)
                txtNombreCliente.Texto = row("NOMBRE")
                btnCliente.Enabled = True

                If Len(txtNombreCliente.Texto) > 0 Then
                    ' Only credit tickets (FORMA_PAGO CRED) that are not cancelled and whose
                    ' TOTAL-PAGO is nonzero are listed, ordered by ID; balance mode pays them in
                    ' this order, so the lowest ID is settled first. Rows whose PAGO exceeds TOTAL
                    ' appear with a negative SALDO.
                    Tabla = conn.LeerSQL("SELECT ID,  FECHA, FOLIO, CAJA, TOTAL, TOTAL - PAGO AS [SALDO], FORMA_PAGO FROM CABEZAS WHERE CLIENTE='" & Replace(txtCliente.Texto, "'", "''") & "' AND FORMA_PAGO IN('CRED') AND STATUS<>'C'   AND TOTAL-PAGO<>0 ORDER BY ID", Conx)
                    Grid.DataSource = Tabla
                    Grid.Refresh()
                    Conx.Close()

                    With Grid
                        .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                        .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                        .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
                        .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                        .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

                        .Columns("FOLIO").Width = 50
                        .Columns("CAJA").Width = 30

                    End With

                    ' Sums the displayed SALDO column; rows of 100 and 80 give a total of 180.
                    For I As Integer = 0 To Grid.Rows.Count - 1
                        Total = Total + Val(Grid.Item(Grid.Columns("SALDO").Index, I).Value)
                    Next

                    Conx.Close()

                    btnCliente.Enabled = True
                    Grid.Focus()
                Else

                End If

            End If

        Catch ex As Exception

        End Try
        txtSaldoTotal.Valor = Total
    End Sub

    ''' <summary>
    ''' Only a confirmed choice in the help dialog replaces the key; focus returns to the key box in
    ''' either case.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        With New AyudaClientes.clsAyudaClientes()
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
            End If
        End With
        txtCliente.Enfoca()
    End Sub

    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente.Load
    End Sub

    Private Sub txtCliente_LostFocus(sender As Object, e As EventArgs) Handles txtCliente.LostFocus
    End Sub

    ''' <summary>
    ''' Leaving the key box reloads everything for whatever key it now holds, including an edited or
    ''' cleared one.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the amount for the selected mode, then in one transaction updates PAGO on the
    ''' affected tickets and writes one income row per ticket touched through
    ''' GrabaIngresoEgresoAtomico. After commit it recomputes the customer's SALDO outside the
    ''' transaction, prints the receipt, locks the form and reloads the grid.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If txtAbono.Valor = 0 Then
            MsgBox("Debes especificar el monto del abono")
            txtAbono.Enfoca()
            Exit Sub

        End If

        If radASaldo.Checked Then
            ' In balance mode the amount may not exceed the sum of all listed balances, because
            ' the loop below spreads it across tickets.
            If txtAbono.Valor > txtSaldoTotal.Valor Then
                Mensaje.Mensaje("No puedes realizar un abono mayor al saldo del cliente.", "", True, False, True)
                txtAbono.Enfoca()

                Exit Sub

            End If
        ElseIf radATicket.Checked Then
            ' Ticket mode needs a current row and an amount no larger than that row's SALDO.
            If Grid.CurrentRow Is Nothing OrElse Grid.CurrentRow.Index < 0 Then
                Mensaje.Mensaje("Debes seleccionar al ticket al que se le aplica el abono.", "", True, False, True)

                Exit Sub

            End If

            If txtAbono.Valor > Val(Grid.Item(Grid.Columns("SALDO").Index, Grid.CurrentRow.Index).Value) Then
                Mensaje.Mensaje("El monto a abonar es mayor que el saldo del ticket", "", True, False, True)

                Exit Sub

            End If
        End If

        ' Captured before any change so the receipt printed by CompCredito shows the balance prior
        ' to this payment.
        SaldoAnterior = txtSaldoTotal.Valor

        Me.Cursor = Cursors.WaitCursor

        ' Abono is the remaining amount, reduced as each ticket absorbs part of it; txtAbono keeps
        ' the full figure.
        Dim Abono As Double = txtAbono.Valor

        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Con.Conexion(Conx)

        Dim Transaction As SqlClient.SqlTransaction
        ' Every CABEZAS update and income row below joins this transaction, so a failure part-way
        ' leaves no ticket partly paid.
        Transaction = Conx.BeginTransaction("COMPRA")
        Dim SQL As New clsNotas

        Dim Tabla As New DataTable
        ' Schema passed to GrabaIngresoEgresoAtomico; in balance mode the same table is cleared
        ' and refilled for each ticket.
        Tabla = New DataTable("INGRESOS")

        Dim Caja As New Global.System.Data.DataColumn("CAJA", GetType(Int32))
        Tabla.Columns.Add(Caja)
        Tabla.Columns.Add("TIPO")
        Tabla.Columns.Add("CONCEPTO")
        Tabla.Columns.Add("REFERENCIA")
        Tabla.Columns.Add("OBSERVACIONES")
        Dim Cantidad As New Global.System.Data.DataColumn("CANTIDAD", GetType(Double))
        Tabla.Columns.Add(Cantidad)
        Dim Monto As New Global.System.Data.DataColumn("IMPORTE", GetType(Double))
        Tabla.Columns.Add(Monto)
        Tabla.Columns.Add("STATUS")

        Try

            Dim Pag As Double = 0

            If radASaldo.Checked Then

                ' Worked example with an amount of 150 and listed balances 100 then 80: the first
                ' ticket takes the Abono > Saldo branch, PAGO becomes TOTAL, 50 remain and an
                ' income row of 100 is written; the second takes Abono < Saldo, PAGO grows by 50,
                ' its grid SALDO becomes 30 and Abono drops to 0; the next iteration sees 0 and
                ' leaves the loop.
                For I As Integer = 0 To Grid.Rows.Count - 1
                    ' Clearing per ticket keeps each save to exactly one row, tied to that
                    ' ticket's ID.
                    Tabla.Rows.Clear()

                    If Abono > 0 Then

                        Dim Saldo As Double = Val(Grid.Item("SALDO", I).Value)
                        Dim IDCab As Long = Val(Grid.Item(Grid.Columns("ID").Index, I).Value)
                        ' Full settlement sets PAGO to TOTAL rather than adding to it, so the
                        ' stored balance ends at exactly 0 whatever rounding the grid value
                        ' carries.
                        If Abono > Saldo Then
                            Con.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = TOTAL WHERE ID=" & IDCab, Conx, Transaction)
                            Abono = Abono - Saldo
                            Pag = Val(Grid.Item("SALDO", I).Value)
                            ' The grid value changes before commit; if anything later fails, the
                            ' catch reloads the grid through DatosCliente, restoring the stored
                            ' balances.
                            Grid.Item("SALDO", I).Value = 0

                            'Acumular puntos
                            If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False) Then

                                Dim Err As String = AcumulaPuntosAtomicoAbonos(txtCliente.Texto, IDCab, Saldo, 0, Conx, Transaction, False)
                                If Err <> "" Then
                                    Mensaje.Mensaje(Err, "", True, False, True)

                                End If

                            End If


                        ElseIf Abono < Saldo Then
                            ' Partial payment: the amount is added to PAGO in SQL and subtracted
                            ' from the grid value so later reads of the grid match the database.
                            Con.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = PAGO + " & Abono & " WHERE ID=" & IDCab, Conx, Transaction)
                            Pag = Abono
                            Grid.Item("SALDO", I).Value = Grid.Item("SALDO", I).Value - Abono
                            Abono = 0

                        ElseIf Abono = Saldo Then
                            Con.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = TOTAL  WHERE ID=" & IDCab, Conx, Transaction)

                            Abono = 0
                            Pag = Val(Grid.Item("SALDO", I).Value)
                            Grid.Item("SALDO", I).Value = 0

                            'Acumular puntos
                            If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False) Then

                                Dim Err As String = AcumulaPuntosAtomicoAbonos(txtCliente.Texto, IDCab, Saldo, 0, Conx, Transaction, False)
                                If Err <> "" Then
                                    Mensaje.Mensaje(Err, "", True, False, True)

                                End If

                            End If


                        End If

                        ' Pag, the part of the payment applied to this ticket, is written as both
                        ' quantity and amount, with the concept chosen in cboConcepto and the
                        ' cashier in GlobalCaja.
                        Dim rowIE As DataRow
                        rowIE = Tabla.NewRow()
                        rowIE("TIPO") = "I"
                        rowIE("CONCEPTO") = Conceptos(cboConcepto.SelectedIndex).Clave
                        rowIE("CANTIDAD") = Pag
                        rowIE("IMPORTE") = Pag
                        rowIE("STATUS") = "A"
                        rowIE("CAJA") = GlobalCaja
                        rowIE("REFERENCIA") = "ABONO"
                        rowIE("OBSERVACIONES") = txtObservaciones.Texto
                        Tabla.Rows.Add(rowIE)

                        ' Saved against this ticket's ID with the date from txtFecha, inside the
                        ' shared transaction.
                        SQL.GrabaIngresoEgresoAtomico(Tabla, txtFecha.Fecha, Conx, Transaction, IDCab, False, "")
                    Else
                        Exit For
                    End If

                Next

            ElseIf radATicket.Checked Then

                ' Exact payment sets PAGO to TOTAL; anything smaller is added to PAGO. The whole
                ' typed amount becomes one income row.
                Dim Saldo As Double = Val(Grid.Item(Grid.Columns("SALDO").Index, Grid.CurrentRow.Index).Value)
                Dim IDCab As Long = Val(Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value)
                If Abono = Saldo Then
                    Con.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = TOTAL  WHERE ID=" & IDCab, Conx, Transaction)
                Else
                    Con.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = PAGO + " & Abono & " WHERE ID=" & IDCab, Conx, Transaction)

                End If
                Dim rowIE As DataRow
                rowIE = Tabla.NewRow()
                rowIE("TIPO") = "I"
                ' In ticket mode CONCEPTO also comes from the method selected in cboConcepto.
                rowIE("CONCEPTO") = Conceptos(cboConcepto.SelectedIndex).Clave
                rowIE("CANTIDAD") = txtAbono.Valor
                rowIE("IMPORTE") = txtAbono.Valor
                rowIE("STATUS") = "A"
                rowIE("CAJA") = GlobalCaja
                rowIE("REFERENCIA") = "ABONO"
                rowIE("OBSERVACIONES") = txtObservaciones.Texto
                Tabla.Rows.Add(rowIE)

                SQL.GrabaIngresoEgresoAtomico(Tabla, txtFecha.Fecha, Conx, Transaction, IDCab, False, "")
            End If

            Transaction.Commit()
        Catch ex As Exception
            ' Rollback is attempted in its own Try so its failure does not hide the original
            ' error, which is shown after the connection closes; DatosCliente then restores the
            ' grid values changed in the loop.
            Try
                Transaction.Rollback()
            Catch ex2 As Exception
            End Try
            Conx.Close()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
            DatosCliente()
            Exit Sub
        End Try

        ' Recomputed after the commit and outside the transaction, from all CABEZAS rows of the
        ' customer with no filter on status or payment form.
        Dim TablaT As DataTable = Con.LeerSQL("SELECT SUM(TOTAL-PAGO) FROM CABEZAS WHERE CLIENTE='" & Replace(txtCliente.Texto, "'", "''") & "'", Conx)

        Con.EjecutaSQL("UPDATE CLIENTES SET SALDO = " & TablaT(0)(0) & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Conx)

        Conx.Close()

        Me.Cursor = Cursors.Default

        ' CompCredito reads Grid as it stands now, before DatosCliente reloads it.
        CompCredito()

        Mensaje.Mensaje("Abono registrado con éxito.", "", True, False, True)

        ' After a payment only the receipt reprint stays enabled among these controls, so the same
        ' payment cannot be submitted twice.
        btnAceptar.Enabled = False
        btnCancelar.Enabled = False
        btnDevolucion.Enabled = False
        cboConcepto.Enabled = False
        txtCliente.Enabled = False
        btnCliente.Enabled = False
        txtAbono.Enabled = False
        txtObservaciones.Enabled = False
        btnImprimeComprobante.Enabled = True
        radASaldo.Enabled = False
        radATicket.Enabled = False
        btnImprimir.Enabled = False

        DatosCliente()

    End Sub

    ''' <summary>
    ''' Requires the actualizacionCliente permission from Acceso, a key in txtCliente and a loaded
    ''' name, then opens the customer editor for that key.
    ''' </summary>
    Private Sub btnCliente_Click(sender As Object, e As EventArgs) Handles btnCliente.Click
        If Acceso.Acceso(Modulos.actualizacionCliente, True, "") = False Then
            Exit Sub

        End If

        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub

        End If

        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()

        Else
            With New clsClientes.clsClientes()
                .EditarCliente(txtCliente.Texto, False)
            End With
        End If
    End Sub


    ''' <summary>
    ''' Fills gridDetalle with the lines of ticket ID, adds the editable DEVOLUCION column and hides
    ''' the columns kept only for return and cancellation calculations. It also formats gridAbonos,
    ''' so gridAbonos must already be bound with IMPORTE and FECHA columns, as Grid_SelectionChanged
    ''' does before calling it.
    ''' </summary>
    Private Sub MostrarNota(ID As Long)
        Dim CN As New clsConexiones.clsConexiones
        Dim SQLc As New SqlConnection
        CN.Conexion(SQLc)
        Dim SQL As String
        Dim Tabla As New DataTable

        Dim Tabla1 As String
        ' Lines live in PARTIDAS_PAGOS when TIPOCAJA is COBROS and in PARTIDAS otherwise;
        ' Devolucion updates DEVOLUCIONES in the table chosen the same way.
        If TIPOCAJA = "COBROS" Then
            Tabla1 = "PARTIDAS_PAGOS"
        Else
            Tabla1 = "PARTIDAS"
        End If

        SQL = "Select count(id), sum(CANTIDAD) FROM " & Tabla1 & " WHERE IDVENTA=" & ID

        Tabla = CN.LeerSQL(SQL, SQLc)

        ' COMODINPOS chooses the description: false takes it from INVENTARIO, true takes the
        ' line's own OBSERVACIONES. Both queries still inner-join INVENTARIO, so a line whose
        ' CODIGO is not found there is not listed.
        Dim Busqueda As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)


        If Busqueda = False Then

            ' CANTIDAD is shown net of earlier returns; for 5 sold and 2 returned the grid shows
            ' 3, which caps later returns and drives the stock reversal in CancelaTicket.
            SQL = "SELECT        TOP (100) PERCENT  dbo." & Tabla1 & ".CANTIDAD - dbo." & Tabla1 & ".DEVOLUCIONES AS CANTIDAD, dbo." & Tabla1 & ".DEVOLUCIONES, dbo." & Tabla1 & ".ID, dbo." & Tabla1 & ".COSTO, " & _
            " dbo." & Tabla1 & ".PRECIO_POLITICA, dbo." & Tabla1 & ".CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo." & Tabla1 & ".PRECIO_LISTA AS PRECIO, " & _
            " dbo." & Tabla1 & ".IEPS_PORC AS [%IEPS], " & _
            " dbo." & Tabla1 & ".IVA_PORC AS [%IVA], dbo." & Tabla1 & ".DESCUENTO_PORC AS [%DESCTO], dbo." & Tabla1 & ".IVA, dbo." & Tabla1 & ".IEPS, dbo." & Tabla1 & ".SUBTOTAL_ANTES_DESC AS SUBTOTAL, " & _
            " dbo." & Tabla1 & ".DESCUENTO, dbo." & Tabla1 & ".TOTAL, dbo." & Tabla1 & ".UMEDIDA AS UMED " & _
            " FROM            dbo.INVENTARIO INNER JOIN  " & _
            " dbo." & Tabla1 & " ON dbo.INVENTARIO.CODIGO = dbo." & Tabla1 & ".CODIGO " & _
            " WHERE dbo." & Tabla1 & ".IDVENTA = " & ID & "" & _
                   "ORDER BY dbo." & Tabla1 & ".ID"
        Else
            SQL = "SELECT        TOP (100) PERCENT  dbo." & Tabla1 & ".CANTIDAD - dbo." & Tabla1 & ".DEVOLUCIONES AS CANTIDAD, dbo." & Tabla1 & ".DEVOLUCIONES, dbo." & Tabla1 & ".ID, dbo." & Tabla1 & ".COSTO, " & _
            " dbo." & Tabla1 & ".PRECIO_POLITICA, dbo." & Tabla1 & ".CODIGO, dbo." & Tabla1 & ".OBSERVACIONES AS DESCRIPCION, dbo." & Tabla1 & ".PRECIO_LISTA AS PRECIO, " & _
            " dbo." & Tabla1 & ".IEPS_PORC AS [%IEPS], " & _
            " dbo." & Tabla1 & ".IVA_PORC AS [%IVA], dbo." & Tabla1 & ".DESCUENTO_PORC AS [%DESCTO], dbo." & Tabla1 & ".IVA, dbo." & Tabla1 & ".IEPS, dbo." & Tabla1 & ".SUBTOTAL_ANTES_DESC AS SUBTOTAL, " & _
            " dbo." & Tabla1 & ".DESCUENTO, dbo." & Tabla1 & ".TOTAL, dbo." & Tabla1 & ".UMEDIDA AS UMED " & _
            " FROM            dbo.INVENTARIO INNER JOIN  " & _
            " dbo." & Tabla1 & " ON dbo.INVENTARIO.CODIGO = dbo." & Tabla1 & ".CODIGO " & _
            " WHERE dbo." & Tabla1 & ".IDVENTA = " & ID & "" & _
                   "ORDER BY dbo." & Tabla1 & ".ID"
        End If

        Tabla = CN.LeerSQL(SQL, SQLc)
        SQLc.Close()

        Dim col As DataColumn

        ' Placed at ordinal 1 so that Columns.Item(1), here and in btnDevolucion_Click, refers to
        ' it; it stays hidden until return mode.
        col = Tabla.Columns.Add("DEVOLUCION", GetType(Double))
        col.DefaultValue = 0
        col.SetOrdinal(1)

        gridDetalle.DataSource = Tabla
        gridDetalle.Refresh()


        gridDetalle.Columns.Item(1).Visible = False
        gridDetalle.Columns("DEVOLUCIONES").Visible = False
        gridDetalle.Columns("COSTO").Visible = False
        gridDetalle.Columns("ID").Visible = False
        gridDetalle.Columns("PRECIO_POLITICA").Visible = False
        gridDetalle.Columns("%IEPS").Visible = False
        gridDetalle.Columns("%IVA").Visible = False
        gridDetalle.Columns("%DESCTO").Visible = False
        gridDetalle.Columns("IVA").Visible = False
        gridDetalle.Columns("IEPS").Visible = False
        gridDetalle.Columns("SUBTOTAL").Visible = False
        gridDetalle.Columns("DESCUENTO").Visible = False
        gridDetalle.Columns("UMED").Visible = False

        gridDetalle.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        gridDetalle.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridDetalle.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        gridDetalle.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridAbonos.Columns("IMPORTE").DefaultCellStyle.Format = "#,##0.00"
        gridAbonos.Columns("IMPORTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridAbonos.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

    End Sub


    ''' <summary>
    ''' The editing control is reused across cells, so the handler is removed before being added,
    ''' keeping a single validar_Keypress subscription. The Static font is created on the first call
    ''' and shared by later edits, and the cell being edited is drawn bold white on red.
    ''' </summary>
    Private Sub GridDetalle_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles gridDetalle.EditingControlShowing

        RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress
        AddHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress

        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim tb As TextBox = CType(e.Control, TextBox)
        With e.CellStyle
            Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White

        End With

    End Sub

    ''' <summary>
    ''' Filters keys only while the current cell is in DEVOLUCION. VB's And binds tighter than Or,
    ''' so the test reads: digit, or backspace, or a dot when the text has none yet; a second dot
    ''' typed into 1.5 is rejected. Other columns pass keys through, but CellBeginEdit keeps them
    ''' from being edited.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim columna As Integer = gridDetalle.CurrentCell.ColumnIndex


        If columna = gridDetalle.Columns("DEVOLUCION").Index Then
            Dim caracter As Char = e.KeyChar
            Dim txt As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
            ' verificar si es PUNTO ya hay uno 
            If (Char.IsNumber(caracter)) Or (caracter = ChrW(Keys.Back)) Or (caracter = ".") And (txt.Text.Contains(".") = False) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only DEVOLUCION may be edited, and only while btnAceptadevolucion is enabled, which
    ''' btnDevolucion_Click turns on and NuevaDevolución turns off.
    ''' </summary>
    Private Sub GridDetalle_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles gridDetalle.CellBeginEdit
        Select Case gridDetalle.Columns(e.ColumnIndex).Name
            Case "DEVOLUCION"
                If btnAceptadevolucion.Enabled = False Then
                    e.Cancel = True

                End If

            Case Else
                e.Cancel = True

        End Select

    End Sub

    ''' <summary>
    ''' Totals of the current return, recomputed by GridDetalle_CellEndEdit after each edit and read
    ''' by Devolucion for the negative header amounts; Suma, Resta and FolioDev are filled by
    ''' CargaDocto, and IDNota is the ID of the ticket selected in Grid.
    ''' </summary>
    Dim Total As Double
    Dim SubTotal As Double
    Dim IVA As Double
    Dim IEPS As Double
    Dim Suma As Boolean
    Dim Resta As Boolean
    Dim FolioDev As String
    Dim IDNota As Long

    ''' <summary>
    ''' Two passes: the first caps each typed return at the line's CANTIDAD; the second sums the
    ''' return's totals into the shared fields and shows Total in txtMontoDevolucion.
    ''' </summary>
    Private Sub GridDetalle_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridDetalle.CellEndEdit
        Total = 0
        SubTotal = 0
        IVA = 0
        IEPS = 0

        For I = 0 To gridDetalle.Rows.Count - 1
            If Not gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value Is DBNull.Value Then
                Dim Can As Double = gridDetalle.Item(gridDetalle.Columns("CANTIDAD").Index, I).Value
                Dim CanDev As Double = gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value
                If CanDev > Can Then
                    MsgBox("La cantidad de la devolución no puede ser mayor que la cantidad vendida")
                    ' An excess is replaced by the full line quantity, so 7 typed against 5 sold
                    ' becomes 5.
                    gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value = gridDetalle.Item(gridDetalle.Columns("CANTIDAD").Index, I).Value
                End If
            End If
        Next

        For I = 0 To gridDetalle.Rows.Count - 1
            If Not gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value Is DBNull.Value Then
                Dim precioSinImpuesto As Double

                ' Discount is applied first, then IVA is removed. Example: PRECIO 116, 0%
                ' discount, 16% IVA and 2 returned give a net unit of 100, SubTotal 200, Total 232
                ' and IVA 32.
                precioSinImpuesto = gridDetalle.Item(gridDetalle.Columns("PRECIO").Index, I).Value * (1 - (gridDetalle.Item(gridDetalle.Columns("%DESCTO").Index, I).Value / 100))

                precioSinImpuesto = PrecioSINIVA(precioSinImpuesto, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)

                SubTotal = SubTotal + (precioSinImpuesto * Val(gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value))

                Total = Total + ((Val(gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value) * gridDetalle.Item(gridDetalle.Columns("PRECIO").Index, I).Value) * (1 - (gridDetalle.Item(gridDetalle.Columns("%DESCTO").Index, I).Value / 100)))
                ' IVA is recomputed from the running totals on each row, so after the loop it
                ' covers all returned lines.
                IVA = Total - SubTotal

            End If
        Next

        txtMontoDevolucion.Valor = Total

    End Sub

    ''' <summary>
    ''' Strips IVA from a price that includes it as Precio / (1 + IVA/100), so 116 at 16 gives 100
    ''' and any price at 0 stays as it is. The IEPS argument does not enter the result.
    ''' </summary>
    Private Function PrecioSINIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Dim PrecS As Double
        PrecS = (Precio) / (1 + (IVA / 100))

        PrecS = PrecS
        Return PrecS

    End Function

    ''' <summary>
    ''' Shows the balance left after the typed amount: a total of 500 and a payment of 120 give 380.
    ''' Only a display; the payment is validated against txtSaldoTotal.
    ''' </summary>
    Private Sub txtAbono_txtLostFocus() Handles txtAbono.txtLostFocus
        Dim Abono As Double
        Abono = txtAbono.Valor

        Dim SalPen As Double
        SalPen = txtSaldoTotal.Valor - Abono
        txtSaldoPendiente.Valor = SalPen
    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Reprints the receipt with the same SaldoAnterior and amount used for the first print.
    ''' </summary>
    Private Sub btnImprimeComprobante_Click(sender As Object, e As EventArgs) Handles btnImprimeComprobante.Click


        CompCredito()


    End Sub

    ''' <summary>
    ''' Copies FECHA, FOLIO, TOTAL and SALDO of every grid row into a small table and passes it,
    ''' with the company name, customer, SaldoAnterior, amount and observations, to the
    ''' thermal-printer class.
    ''' </summary>
    Private Sub CompCredito()
        Dim Tablita As New DataTable
        Tablita.Columns.Add("FECHA")
        Tablita.Columns.Add("FOLIO")
        Dim Total As New DataColumn("TOTAL")
        Total.DataType = Type.GetType("System.Double")
        Total.DefaultValue = 0
        Tablita.Columns.Add(Total)

        Dim Saldo As New DataColumn("SALDO")
        Saldo.DataType = Type.GetType("System.Double")
        Saldo.DefaultValue = 0
        Tablita.Columns.Add(Saldo)


        For I = 0 To Grid.Rows.Count - 1

            Dim ROW As DataRow
            ROW = Tablita.NewRow()
            ROW("FECHA") = Grid.Item("FECHA", I).Value
            ROW("FOLIO") = Grid.Item("FOLIO", I).Value
            ROW("TOTAL") = Grid.Item("TOTAL", I).Value
            ROW("SALDO") = Grid.Item("SALDO", I).Value
            Tablita.Rows.Add(ROW)
        Next

        Dim C As New clsTermica80.clsTermica
        Dim Caracteres As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "40")
        ' CARACTERES defaults to 40; only the value 30 selects the narrow layout, which prints the
        ' name without the bracketed key.
        If Caracteres <> "30" Then
            C.ImprimeAbono(Tablita, gloEMPRESA, "[" & txtCliente.Texto & "] " & txtNombreCliente.Texto, SaldoAnterior, txtAbono.Valor, txtObservaciones.Texto)
        Else
            C.ImprimeAbono58(Tablita, gloEMPRESA, txtNombreCliente.Texto, SaldoAnterior, txtAbono.Valor, txtObservaciones.Texto)
        End If


    End Sub
    ''' <summary>
    ''' Builds a receipt line by line through clsImpimir: header, customer, previous balance, paid
    ''' amount and observations, then the pending tickets and their summed balance.
    ''' </summary>
    Private Sub ComprobanteCredito(Referencia As String, Total As Double)

        Dim txt As String

        Dim Pendiente As Double
        Dim Saldo As Double

        Dim Impresora As New clsImpimir

        txt = "# # # # # # # # # # # # # # # # # #"
        Impresora.TextoCentro(txt)
        txt = "### RECIBO DE ABONO ###"
        Impresora.TextoCentro(txt)
        txt = gloEMPRESA
        Impresora.TextoCentro(txt)
        txt = "FECHA: " & Date.Now.ToString
        Impresora.TextoCentro(txt)

        Impresora.Separador()

        txt = "[" & txtCliente.Texto & "] " & txtNombreCliente.Texto
        Impresora.TextoIzquierda(txt)

        txt = "SALDO ANTERIOR: " & Format(SaldoAnterior, "#,##0.00")
        Impresora.TextoIzquierda(txt)

        txt = "ABONO: " & Format(Total, "#,##0.00")
        Impresora.TextoIzquierda(txt)

        txt = "OBSERVACIONES: " & txtObservaciones.Texto
        Impresora.TextoIzquierda(txt)

        Impresora.Separador()
        txt = "----------------------------------------"
        Impresora.TextoCentro(txt)
        txt = "# # # # # # # # # # # # # # # # # #"
        Impresora.TextoCentro(txt)


        txt = "NOTAS PENDIENTES"
        Impresora.TextoIzquierda(txt)
        txt = "FOLIO        TOTAL        SALDO "
        Impresora.TextoIzquierda(txt)
        txt = "-----------------------------------"
        Impresora.TextoIzquierda(txt)

        Saldo = 0
        ' Only tickets with a positive balance are printed, but Saldo adds every row's SALDO, so a
        ' negative balance still lowers SALDO ACTUAL.
        For I As Integer = 0 To Grid.Rows.Count - 1
            Dim texx As String
            Total = Grid.Item("TOTAL", I).Value
            Pendiente = Grid.Item("SALDO", I).Value
            Saldo = Saldo + Pendiente
            If Pendiente > 0 Then
                ' Each row is a 39-space line filled with Mid: folio from column 1, total
                ' right-aligned to end at column 19 and balance to end at column 38. For example
                ' 1,234.50 has 8 characters, so it starts at 20 - 8 = 12 and fills 12 to 19. Mid
                ' never lengthens the string, and #,##.00 prints 0.5 as .50.
                texx = Space(39)
                Mid(texx, 1) = Grid.Item("FOLIO", I).Value
                Dim mdito As String = Format(Total, "#,##.00")
                Mid(texx, 20 - Len(mdito)) = mdito
                mdito = Format(Pendiente, "#,##.00")
                Mid(texx, 39 - Len(mdito)) = mdito
                Impresora.TextoIzquierda(texx)

            End If

        Next

        txt = "-----------------------------------"
        Impresora.TextoIzquierda(txt)
        txt = "SALDO ACTUAL: " & Format(Saldo, "#,##0.00")
        Impresora.TextoIzquierda(txt)
        txt = "# # # # # # # # # # # # # # # # # #"
        Impresora.TextoCentro(txt)


        Impresora.Imprimir()

    End Sub

    ''' <summary>
    ''' Prints the listed tickets through clsImpimir in one of two fixed layouts chosen by
    ''' CARACTERES, default 40: 30 gives 29-character rows and returns early, any other value gives
    ''' 39-character rows.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim T As String
        Dim Tamaño As Integer
        Dim fecha As Date
        Dim SALDO As Double
        Dim texxt As String

        Tamaño = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", 40)

        Dim Impresora As New clsImpimir

        If Tamaño = 30 Then

            Dim txt As String = "### TICKETS PENDIENTES DE PAGO ###"
            Impresora.TextoCentro(txt)
            txt = gloEMPRESA
            Impresora.TextoCentro(txt)

            Impresora.Separador()
            txt = "FECHA IMPRESION: " & Date.Now.ToString
            Impresora.TextoCentro(txt)
            txt = "TICKETS PENDIENTES:"
            Impresora.TextoIzquierda(txt)
            txt = "[" & txtCliente.Texto & "] " & txtNombreCliente.Texto
            Impresora.TextoIzquierda(txt)
            txt = "FECHA    FOLIO      TOTAL      SALDO "
            Impresora.TextoIzquierda(txt)

            ' Narrow row: the dd/MM/yy date fills columns 1 to 8, folio starts at 11, total ends
            ' at column 18 and balance at 28; a balance of 250.00, 6 characters, starts at 23.
            For I As Integer = 0 To Grid.Rows.Count - 1
                Dim texx As String
                texx = Space(29)
                fecha = Grid.Item(Grid.Columns("FECHA").Index, I).Value
                T = fecha.ToString("dd/MM/yy")
                Mid(texx, 1) = T
                txt = Grid.Item(Grid.Columns("FOLIO").Index, I).Value
                Mid(texx, 11) = txt
                Dim tot As Double = Grid.Item(Grid.Columns("TOTAL").Index, I).Value
                T = tot.ToString("#,##0.00")
                Mid(texx, 19 - T.Length) = T
                SALDO = Grid.Item(Grid.Columns("SALDO").Index, I).Value
                T = SALDO.ToString("#,##0.00")
                Mid(texx, 29 - T.Length) = T
                Impresora.TextoIzquierda(texx)

            Next
            txt = "----------------------------------------"
            Impresora.TextoIzquierda(txt)
            ' The total line is as wide as CARACTERES, with the label from column 10 and the
            ' amount ending at column 28, the same edge as the balance column; the figure comes
            ' from txtSaldoTotal, not from the printed rows.
            texxt = Space(Tamaño)
            Mid(texxt, 10) = "SALDO TOTAL"
            Dim Valor As Double = txtSaldoTotal.Valor
            txt = (Valor.ToString("#,##0.00"))

            Mid(texxt, 29 - Len(txt)) = txt

            Impresora.TextoIzquierda(texxt)
            Impresora.Separador()

            Impresora.Imprimir()
            Exit Sub

        End If

        Dim Txt2 As String = "### TICKETS PENDIENTES DE PAGO ###"
        Impresora.TextoCentro(Txt2)
        Txt2 = gloEMPRESA
        Impresora.TextoCentro(Txt2)
        Impresora.Separador()
        Txt2 = "FECHA IMPRESION: " & Date.Now.ToString
        Impresora.TextoCentro(Txt2)
        Impresora.Separador()
        Txt2 = "TICKETS PENDIENTES:"
        Impresora.TextoIzquierda(Txt2)
        Txt2 = "[" & txtCliente.Texto & "] " & txtNombreCliente.Texto

        Impresora.TextoIzquierda(Txt2)
        Txt2 = "FECHA    FOLIO       TOTAL      SALDO "
        Impresora.TextoIzquierda(Txt2)


        ' Wide row: date from column 1, folio from 13, total ending at column 24 and balance at
        ' 38.
        For I As Integer = 0 To Grid.Rows.Count - 1
            Dim texx As String
            texx = Space(39)
            fecha = Grid.Item(Grid.Columns("FECHA").Index, I).Value
            T = fecha.ToString("dd/MM/yy")

            Mid(texx, 1) = T
            Txt2 = Grid.Item(Grid.Columns("FOLIO").Index, I).Value
            Mid(texx, 13) = Txt2
            Dim tot As Double = Grid.Item(Grid.Columns("TOTAL").Index, I).Value

            T = tot.ToString("#,##0.00")

            Mid(texx, 25 - T.Length) = T

            SALDO = Grid.Item(Grid.Columns("SALDO").Index, I).Value

            T = SALDO.ToString("#,##0.00")

            Mid(texx, 39 - T.Length) = T

            Impresora.TextoIzquierda(texx)
        Next
        Txt2 = "----------------------------------------"
        Impresora.TextoIzquierda(Txt2)

        texxt = Space(Tamaño)
        Mid(texxt, 10) = "SALDO TOTAL"

        Dim SalTot As Double = txtSaldoTotal.Valor
        Txt2 = SalTot.ToString("#,##0.00")

        ' The total ends at column 38, lining up with the balance column of the wide rows.
        Mid(texxt, 39 - Len(Txt2)) = Txt2

        Impresora.TextoIzquierda(texxt)
        Impresora.Separador()

        Impresora.Imprimir()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Stores the chosen mode in Conf.ini; the next load reads it, and a stored ASALDO disables
    ''' both options there.
    ''' </summary>
    Private Sub radASaldo_Click(sender As Object, e As EventArgs) Handles radASaldo.Click
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABONO", "ASALDO")


    End Sub

    Private Sub radATicket_Click(sender As Object, e As EventArgs) Handles radATicket.Click
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABONO", "ATICKET")


    End Sub

    ''' <summary>
    ''' Relists the customer's credit tickets including fully paid ones, since there is no
    ''' TOTAL-PAGO filter, leaving out DEVPOS documents, and enables Label8, whose click moves a
    ''' negative balance to a later ticket. txtSaldoTotal is recomputed from this list, where
    ''' settled rows add 0.
    ''' </summary>
    Private Sub btnSaldados_Click(sender As Object, e As EventArgs) Handles btnSaldados.Click
        Label8.Enabled = True
        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Con.Conexion(Conx)

        Dim Tabla As DataTable = Con.LeerSQL("SELECT ID,  FECHA, FOLIO, CAJA, TOTAL, TOTAL - PAGO AS [SALDO], FORMA_PAGO FROM CABEZAS WHERE CLIENTE='" & Replace(txtCliente.Texto, "'", "''") & "' AND FORMA_PAGO IN('CRED') AND STATUS<>'C'  AND TIPO<>'DEVPOS' ORDER BY ID", Conx)
        Grid.DataSource = Tabla
        Grid.Refresh()
        Conx.Close()

        With Grid
            .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

            .Columns("FOLIO").Width = 50
            .Columns("CAJA").Width = 30

        End With

        Dim Total As Double = 0

        For I As Integer = 0 To Grid.Rows.Count - 1
            Total = Total + Val(Grid.Item(Grid.Columns("SALDO").Index, I).Value)
        Next

        txtSaldoTotal.Valor = Total


    End Sub

    ''' <summary>
    ''' Builds the account statement in gridA from INGRESOS_EGRESOS rows linked to the customer's
    ''' tickets: CREDITO and PEDIDO concepts for the Cliente field count as charges, rows with
    ''' reference ABONO for the key in txtCliente count as payments. It returns at once when no
    ''' customer name is loaded.
    ''' </summary>
    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        If Len(txtNombreCliente.Texto) = 0 Then
            Exit Sub
        End If
        btnImpEdo.Enabled = True
        Me.Cursor = Cursors.WaitCursor

        Dim Sql As String = "SELECT        TOP (99.999999) PERCENT dbo.CABEZAS.CLIENTE, dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.FECHA, dbo.INGRESOS_EGRESOS.REFERENCIA, dbo.INGRESOS_EGRESOS.OBSERVACIONES, " & _
                            " dbo.INGRESOS_EGRESOS.IMPORTE, dbo.INGRESOS_EGRESOS.ID " & _
      " FROM            dbo.CABEZAS INNER JOIN " & _
       " dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA" & _
      " WHERE  (dbo.CABEZAS.CLIENTE = '" & Replace(Cliente, "'", "''") & "' AND dbo.INGRESOS_EGRESOS.CONCEPTO IN ('CREDITO','PEDIDO')) OR (dbo.CABEZAS.CLIENTE = '" & Replace(txtCliente.Texto, "'", "''") & "' AND dbo.INGRESOS_EGRESOS.REFERENCIA = 'ABONO')" & _
                   "    ORDER BY dbo.INGRESOS_EGRESOS.ID"


        Dim CN As New clsConexiones.clsConexiones
        Dim SQLc As New SqlConnection
        CN.Conexion(SQLc)
        Dim Tabla As New DataTable
        Tabla = CN.LeerSQL(Sql, SQLc)
        SQLc.Close()
        gridA.Columns.Clear()
        gridA.Rows.Clear()


        gridA.Columns.Add("FECHA", "FECHA")
        gridA.Columns.Add("REFERENCIA", "REFERENCIA")
        gridA.Columns.Add("CARGO", "CARGO")
        gridA.Columns.Add("ABONO", "ABONO")
        gridA.Columns.Add("SALDO", "SALDO")

        With gridA
            .Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        End With

        Dim Fila As Integer = -1

        Dim Saldo As Double = 0
        Dim SaldoA As Double = 0
        Dim IDReferencia As Long

        ' Rows are walked by ID. A non-ABONO row opens a charge line. An ABONO row whose ID is one
        ' more than the previous ABONO's ID is added to the current line, so the per-ticket rows
        ' written by one balance-mode payment show as one payment. Example: charge 500 (ID 10),
        ' payments 200 (ID 11) and 100 (ID 12) give a charge line and one payment line of 300,
        ' with running SALDO 500 then 200.
        For Each Row As DataRow In Tabla.Rows
            If Row("REFERENCIA") <> "ABONO" Then
                Fila = Fila + 1
                gridA.Rows.Add()
                gridA.Item("FECHA", Fila).Value = Row("FECHA")
                gridA.Item("REFERENCIA", Fila).Value = Row("REFERENCIA")
                gridA.Item("CARGO", Fila).Value = Row("IMPORTE")
                Saldo = Saldo + (Row("IMPORTE"))
            ElseIf Row("REFERENCIA") = "ABONO" Then
                If IDReferencia + 1 = Row("ID") Then
                    gridA.Item("ABONO", Fila).Value = gridA.Item("ABONO", Fila).Value + Row("IMPORTE")
                    SaldoA = SaldoA + (Row("IMPORTE"))
                Else
                    Fila = Fila + 1
                    gridA.Rows.Add()
                    gridA.Item("FECHA", Fila).Value = Row("FECHA")
                    gridA.Item("REFERENCIA", Fila).Value = Row("REFERENCIA")
                    gridA.Item("ABONO", Fila).Value = Row("IMPORTE")
                    SaldoA = SaldoA + (Row("IMPORTE"))
                End If

                IDReferencia = Row("ID")

            End If

            ' SALDO on the current line is total charges minus total payments so far, rewritten
            ' after each merged payment.
            gridA.Item("SALDO", Fila).Value = Saldo - SaldoA
        Next
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Switches to return mode: DEVOLUCION becomes editable by keystroke or F2, the return amount
    ''' and accept button appear, printing, cancelling and this button are hidden, and payment is
    ''' disabled until a return is accepted. The first cell is selected so typing can start at once;
    ''' errors here are swallowed.
    ''' </summary>
    Private Sub btnDevolucion_Click(sender As Object, e As EventArgs) Handles btnDevolucion.Click
        Try

            gridDetalle.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

            gridDetalle.Columns.Item(1).Visible = True
            lblDevolucion.Visible = True
            txtMontoDevolucion.Visible = True
            btnImprimir.Visible = False
            btnAceptadevolucion.Visible = True
            btnAceptadevolucion.Enabled = True
            btnDevolucion.Visible = False
            btnCancelar.Visible = False
            btnAceptar.Enabled = False

            gridDetalle.CurrentCell = gridDetalle.Item(0, 0)
            gridDetalle.Focus()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Accepts the return only when its amount is nonzero and not above the listed balance total,
    ''' then records it and re-enables payment so the remaining balance can be paid.
    ''' </summary>
    Private Sub btnAceptadevolucion_Click(sender As Object, e As EventArgs) Handles btnAceptadevolucion.Click
        If txtMontoDevolucion.Valor = 0 Then
            Mensaje.Mensaje("No se ha especificado la devolución", "", True, False, True)

            Exit Sub

        End If

        Dim Pago As Double = txtAbono.Valor
        Dim Saldo As Double = txtSaldoTotal.Valor

        If txtMontoDevolucion.Valor > Saldo Then
            Mensaje.Mensaje("No puedes hacer una devolución mayor que el saldo.", "", True, False, True)
            Exit Sub

        End If


        NuevaDevolución()
        btnAceptar.Enabled = True

    End Sub

    ''' <summary>
    ''' Collects each line with a positive DEVOLUCION into a table of ID, CODIGO, quantity, cost,
    ''' tax rates and price without IVA, and passes it to clsDevoluciones with the selected ticket
    ''' in IDNota, the Cliente field and the return amount. Unlike CellEndEdit, the price sent has
    ''' no discount applied. Afterwards the accept button is disabled and the statement refreshed.
    ''' </summary>
    Private Sub NuevaDevolución()
        If txtMontoDevolucion.Valor = 0 Then
            Mensaje.Mensaje("No se ha especificado la devolución", "", True, False, True)

            Exit Sub

        End If

        Dim Tabla As New DataTable
        Tabla.Columns.Add("CODIGO")

        Dim ID As New Global.System.Data.DataColumn("ID", GetType(Int32))
        ID.DefaultValue = 0
        Dim CANTIDAD As New Global.System.Data.DataColumn("CANTIDAD", GetType(Double))
        CANTIDAD.DefaultValue = 0
        Dim COSTO As New Global.System.Data.DataColumn("COSTO", GetType(Double))
        COSTO.DefaultValue = 0
        Dim PRECIO As New Global.System.Data.DataColumn("PRECIO", GetType(Double))
        PRECIO.DefaultValue = 0
        Dim IVA_PORC As New Global.System.Data.DataColumn("IVA_PORC", GetType(Double))
        IVA_PORC.DefaultValue = 0
        Dim IEPS_PORC As New Global.System.Data.DataColumn("IEPS_PORC", GetType(Double))
        IEPS_PORC.DefaultValue = 0

        Tabla.Columns.Add(ID)
        Tabla.Columns.Add(CANTIDAD)
        Tabla.Columns.Add(COSTO)
        Tabla.Columns.Add(PRECIO)
        Tabla.Columns.Add(IVA_PORC)
        Tabla.Columns.Add(IEPS_PORC)
        Dim Devolucion As Double
        Dim PrecioSIVA As Double

        ' Blank (DBNull) and zero cells are skipped, so only lines with a typed quantity are sent.
        For I = 0 To gridDetalle.Rows.Count - 1
            If Not gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value Is DBNull.Value Then
                Devolucion = gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value

                If Devolucion > 0 Then

                    PrecioSIVA = gridDetalle.Item(gridDetalle.Columns("PRECIO").Index, I).Value
                    PrecioSIVA = PrecioSINIVA(PrecioSIVA, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)


                    Dim rowDev As DataRow
                    rowDev = Tabla.NewRow()
                    rowDev("ID") = gridDetalle.Item(gridDetalle.Columns("ID").Index, I).Value
                    rowDev("CANTIDAD") = Devolucion
                    rowDev("CODIGO") = gridDetalle.Item(gridDetalle.Columns("CODIGO").Index, I).Value
                    rowDev("COSTO") = gridDetalle.Item(gridDetalle.Columns("COSTO").Index, I).Value
                    rowDev("IVA_PORC") = gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value
                    rowDev("IEPS_PORC") = gridDetalle.Item(gridDetalle.Columns("%IEPS").Index, I).Value
                    rowDev("PRECIO") = PrecioSIVA
                    Tabla.Rows.Add(rowDev)

                End If

            End If

        Next

        Me.Cursor = Cursors.WaitCursor

        Dim Devol As New clsDevoluciones

        Devol.Devolucion(IDNota, Cliente, txtMontoDevolucion.Valor, Tabla)

        Me.Cursor = Cursors.Default

        btnAceptadevolucion.Enabled = False

        ' PerformClick runs btnMostrar_Click, which does nothing when no customer name is loaded.
        btnMostrar.PerformClick()

    End Sub

    ''' <summary>
    ''' Reads the document definition for Documento from Def_Doctos: AFECTA_INV 1 sets Suma, -1 sets
    ''' Resta, any other value clears both, and Folio fills FolioDev. When no definition exists it
    ''' disables btnAceptar and leaves FolioDev and the flags as they were.
    ''' </summary>
    Private Sub CargaDocto(ByVal Documento As String)
        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Dim Row As DataRow

        Dim tabla As New DataTable
        Con.Conexion(Conx)

        tabla = Con.LeerSQL("Select * from Def_Doctos where CLAVE='" & Documento & "'", Conx)
        Conx.Close()

        If tabla.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, MsgBoxStyle.Information)
            btnAceptar.Enabled = False
            Exit Sub
        End If

        Row = tabla(0)


        If Row("AFECTA_INV") = 1 Then
            Suma = True
            Resta = False
        ElseIf Row("AFECTA_INV") = -1 Then
            Suma = False
            Resta = True
        Else
            Suma = False
            Resta = False
        End If


        FolioDev = Row("Folio")

    End Sub
    ''' <summary>
    ''' Registers a DEVPOS return in one transaction: an inventory entry through clsMinv, a negative
    ''' header and negative lines through clsNotas, and the returned quantities added to
    ''' DEVOLUCIONES of the original lines. The header amounts come from the SubTotal, IVA and Total
    ''' fields, so GridDetalle_CellEndEdit must have run after the last edit of DEVOLUCION. After
    ''' commit it sends stock levels through clsProcedures.
    ''' </summary>
    Private Sub Devolucion()
        Dim TD As String = "DEVPOS"


        CargaDocto(TD)


        Me.Cursor = Cursors.WaitCursor

        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Dim Transaction As SqlTransaction
        Dim SQLDev As String

        'Hacer el documento en inventario
        Dim IDNota As Long

        If Con.Conexion(Conx) = False Then
            Exit Sub

        End If

        Transaction = Conx.BeginTransaction("DEVOLUCION")

        ' FolioDev holds the folio read by CargaDocto; it is converted to a number here and shown
        ' in txtFolio.
        Dim FNota As Long = FolioDev
        txtFolio.Texto = FNota

        ' The stock direction is fixed to add, whatever AFECTA_INV gave CargaDocto.
        Suma = True
        Resta = False

        Try

            Dim MinvClass As New clsMinv.clsMinv
            MinvClass.Inicializa(Suma, Resta)
            MinvClass.CostoPromedio = False
            MinvClass.UltimoCosto = False

            Dim precioSinImpuesto As Double
            Dim Dev, Costo As Double

            For I = 0 To gridDetalle.Rows.Count - 1
                If Not gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value Is DBNull.Value Then
                    Dev = gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value

                    Costo = gridDetalle.Item(gridDetalle.Columns("COSTO").Index, I).Value


                    If Dev > 0 Then


                        precioSinImpuesto = gridDetalle.Item(gridDetalle.Columns("PRECIO").Index, I).Value

                        precioSinImpuesto = PrecioSINIVA(precioSinImpuesto, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)

                        ' Each returned line becomes an inventory movement of type V with the
                        ' returned quantity, and both cost and price are taken net of IVA.
                        MinvClass.AddPartida("V", gridDetalle.Item(gridDetalle.Columns("CODIGO").Index, I).Value, Dev, PrecioSINIVA(Costo, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value), precioSinImpuesto, FechaHoy, txtCliente.Texto, "", GlobalUsuario, "", TD, FolioDev, Suma, Resta, "MATRIZ", "", False, "", 0)
                    End If

                End If

            Next

            ' Saved inside the same transaction as the document, dated FechaHoy.
            MinvClass.EntradaAtomica(FechaHoy, FolioDev, Conx, Transaction, False, True)

            Dim Tablas As New clsCrearTablas.clsCrearTablas
            Dim TablasCab As DataTable = Tablas.Cabeza
            Dim RowCab As DataRow = TablasCab.NewRow()
            RowCab("TIPO") = "DEVPOS"
            RowCab("FECHA") = FechaHoy
            RowCab("FOLIO") = FolioDev
            RowCab("HORA") = TimeOfDay
            RowCab("USUARIO") = GlobalUsuario
            RowCab("CLIENTE") = txtCliente.Texto
            RowCab("CAJA") = GlobalCaja
            RowCab("STATUS") = "A"
            ' REFERENCIA joins type and folio, such as DEVPOS-57, the same form Retiro writes and
            ' Grid_SelectionChanged matches with LIKE DEVPOS%.
            RowCab("REFERENCIA") = TD & "-" & FolioDev
            ' Header amounts are the negated return totals and PAGO is the negated return amount,
            ' so the document offsets the original sale.
            RowCab("SUBTOTAL_ANTES_DESC") = -SubTotal
            RowCab("DESCUENTO_PORC") = 0
            RowCab("DESCUENTO_MONTO") = 0
            RowCab("SUBTOTAL_DESP_DESC") = -SubTotal
            RowCab("IVA") = -IVA
            RowCab("IEPS") = 0
            RowCab("TOTAL") = -Total
            RowCab("TOTALANTESDESC") = 0
            RowCab("TOTALPRECIO1") = -Total
            RowCab("PAGO") = -txtMontoDevolucion.Valor
            RowCab("CAMBIO") = 0
            RowCab("FORMA_PAGO") = "CRED"
            TablasCab.Rows.Add(RowCab)

            'Registro del NotaCre
            Dim TablaPar As DataTable
            TablaPar = Tablas.Partidas(False, False)

            For I = 0 To gridDetalle.Rows.Count - 1
                If Not gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value Is DBNull.Value Then
                    Dev = gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value

                    If Dev > 0 Then


                        Dim rowPartida As DataRow = TablaPar.NewRow()
                        Dim Precio_Lista As Double = gridDetalle.Item(gridDetalle.Columns("PRECIO").Index, I).Value

                        rowPartida("TIPO_PROCTO") = "I"
                        rowPartida("NUM_PARTIDA") = 0
                        rowPartida("CODIGO") = gridDetalle.Item(gridDetalle.Columns("CODIGO").Index, I).Value
                        rowPartida("PRECIO_LISTA") = Precio_Lista
                        rowPartida("PRECIO_SIVA") = PrecioSINIVA(Precio_Lista, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)
                        ' Quantities are negative and amounts follow from them. Example: PRECIO
                        ' 116, 16% IVA and 2 returned give PRECIO_SIVA 100, CANTIDAD -2, subtotals
                        ' -200, IVA -32 and TOTAL -232.
                        rowPartida("CANTIDAD") = -Dev
                        rowPartida("SUBTOTAL_ANTES_DESC") = PrecioSINIVA(Precio_Lista, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value) * rowPartida("CANTIDAD")
                        rowPartida("DESCUENTO_UNI") = 0
                        If gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value Is DBNull.Value Then
                            rowPartida("IVA_PORC") = 0
                        Else
                            rowPartida("IVA_PORC") = Val(gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)
                        End If

                        rowPartida("IEPS_PORC") = 0

                        rowPartida("DESCUENTO_PORC") = 0
                        rowPartida("UMEDIDA") = "PZA"
                        rowPartida("PRECIO_CON_DESC") = PrecioSINIVA(Precio_Lista, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)
                        rowPartida("DESCUENTO") = 0
                        rowPartida("SUBTOTAL_DESP_DESC") = PrecioSINIVA(Precio_Lista, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value) * rowPartida("CANTIDAD")
                        rowPartida("IVA") = (gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value / 100) * rowPartida("SUBTOTAL_ANTES_DESC")
                        rowPartida("IEPS") = 0
                        rowPartida("TOTAL") = (Precio_Lista * rowPartida("CANTIDAD"))
                        rowPartida("PRECIO1") = Precio_Lista
                        rowPartida("APLICO_POLITICA") = False
                        rowPartida("PRECIO_POLITICA") = PrecioSINIVA(Precio_Lista, 0, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)
                        rowPartida("COSTO") = Costo
                        TablaPar.Rows.Add(rowPartida)
                    End If

                End If
            Next

            'Acumula las devoluciones en las partidas de la nota de venta origen

            For I = 0 To gridDetalle.Rows.Count - 1
                If Not gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value Is DBNull.Value Then
                    Dev = gridDetalle.Item(gridDetalle.Columns("DEVOLUCION").Index, I).Value

                    If Dev > 0 Then


                        Dim IDPar As Long = gridDetalle.Item(gridDetalle.Columns("ID").Index, I).Value
                        ' Adds to DEVOLUCIONES in the same table MostrarNota reads, so the next
                        ' display of this ticket shows CANTIDAD reduced by these returns.
                        If TIPOCAJA = "COBROS" Then
                            SQLDev = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & Dev & " WHERE ID=" & IDPar
                        Else
                            SQLDev = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & Dev & " WHERE ID=" & IDPar
                        End If
                        Con.EjecutaSQLAtomico(SQLDev, Conx, Transaction)

                    End If

                End If
            Next


            Dim TipoM As Boolean
            Dim MP As New clsNotas
            ' TipoM is True only for COBROS, matching the table choice used for the line updates
            ' above.
            If TIPOCAJA = "COBROS" Then
                TipoM = True
            Else
                TipoM = False
            End If
            IDNota = MP.GrabaDoctoAtomico(TablasCab, TablaPar, Conx, Transaction, TipoM, False)


            Transaction.Commit()
        Catch ex As Exception

            ' The rollback runs in its own Try. If it fails, the error is also shown and the method
            ' leaves.
            Try
                Transaction.Rollback()
                Conx.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)

                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Conx.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try

        End Try

        Conx.Close()

        Dim M As String = ""

        If FNota <> Val(FolioDev) Then
            M = "Por actualización el folio a cambiado a " & txtFolio.Texto

        End If
        txtFecha.Enabled = False
        btnAceptadevolucion.Enabled = False
        Me.Cursor = Cursors.Default


        Dim PROCE As New clsProcedures.clsProcedures
        ' Reached only after a commit; the catch leaves the method earlier.
        PROCE.EnviarExistenciasCloud()
        PROCE = Nothing

    End Sub

    ''' <summary>
    ''' Writes one expense row, TIPO E with concept CREDITO, for the return, referenced as DEVPOS-
    ''' plus FolioDev and tied to the ticket in IDNota. The amount is negated: a return of 150 is
    ''' stored as -150 in both CANTIDAD and IMPORTE.
    ''' </summary>
    Private Sub Retiro()

        Dim Tabla As New DataTable
        Tabla = New DataTable("INGRESOS")
        Dim Caja As New Global.System.Data.DataColumn("CAJA", GetType(Int32))
        Tabla.Columns.Add(Caja)
        Tabla.Columns.Add("TIPO")
        Tabla.Columns.Add("CONCEPTO")
        Dim CantidadEntrada As New Global.System.Data.DataColumn("CANTIDAD", GetType(Double))
        Tabla.Columns.Add(CantidadEntrada)
        Dim MontoEntrada As New Global.System.Data.DataColumn("IMPORTE", GetType(Double))
        Tabla.Columns.Add(MontoEntrada)
        Tabla.Columns.Add("STATUS")
        Tabla.Columns.Add("REFERENCIA")

        Dim Row As DataRow
        Row = Tabla.NewRow()
        Row("TIPO") = "E"
        Row("CONCEPTO") = "CREDITO"
        Dim Rest As Integer = -1
        Row("REFERENCIA") = "DEVPOS-" & FolioDev
        Row("CANTIDAD") = txtMontoDevolucion.Valor * Rest
        Row("IMPORTE") = (txtMontoDevolucion.Valor * Rest)
        Row("STATUS") = "A"
        Row("CAJA") = GlobalCaja
        Tabla.Rows.Add(Row)

        Dim Conx As New SqlClient.SqlConnection
        Dim conn As New clsConexiones.clsConexiones
        Dim SQLTrans As SqlClient.SqlTransaction
        If conn.Conexion(Conx) = False Then
            Exit Sub

        End If

        ' Save and commit share this transaction; on failure the message is shown and the
        ' connection closed without a commit.
        SQLTrans = Conx.BeginTransaction("COMPRA")
        Dim SQL As New clsNotas

        Try
            SQL.GrabaIngresoEgresoAtomico(Tabla, FechaHoy, Conx, SQLTrans, IDNota, False, "")
            SQLTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Conx.Close()
        SQL = Nothing

    End Sub

    ''' <summary>
    ''' Takes the return amount off the customer's balance and adds it to the selected ticket's PAGO
    ''' with two separate statements outside any transaction. Example: a return of 150 with SALDO
    ''' 900 and PAGO 200 leaves 750 and 350.
    ''' </summary>
    Private Sub DevolucionACliente()
        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Con.Conexion(Conx)

        Con.EjecutaSQL("UPDATE CLIENTES SET SALDO = SALDO - " & txtMontoDevolucion.Valor & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Conx)
        Con.EjecutaSQL("UPDATE CABEZAS SET PAGO = PAGO + " & txtMontoDevolucion.Valor & " WHERE ID=" & IDNota, Conx)

        Conx.Close()

    End Sub

    ''' <summary>
    ''' Advances the stored folio of Documento in DEF_DOCTOS by one, in its own statement.
    ''' </summary>
    Private Sub IncrementaFolio(Documento As String)
        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Con.Conexion(Conx)

        Con.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO +1 WHERE  CLAVE='" & Documento & "'", Conx)

        Conx.Close()

    End Sub

    ''' <summary>
    ''' Stores the selected row's ID in IDNota, which the return, cancel and transfer code relies
    ''' on, loads that ticket's payments and DEVPOS movements into gridAbonos, shows btnAplicar only
    ''' for a negative balance, loads the lines with MostrarNota and leaves return mode.
    ''' </summary>
    Private Sub Grid_SelectionChanged(sender As Object, e As EventArgs) Handles Grid.SelectionChanged
        IDNota = Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value
        Dim saldo As Double = Grid.Item(Grid.Columns("SALDO").Index, Grid.CurrentRow.Index).Value

        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Dim Tablita As DataTable
        Con.Conexion(Conx)
        Tablita = New DataTable

        ' gridAbonos must be bound before MostrarNota, which formats its IMPORTE and FECHA
        ' columns.
        Tablita = Con.LeerSQL("SELECT ID, FECHA, USUARIO, CONCEPTO, IMPORTE, OBSERVACIONES FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota & " AND (REFERENCIA='ABONO' OR REFERENCIA LIKE 'DEVPOS%')", Conx)
        gridAbonos.DataSource = Tablita
        gridAbonos.Refresh()
        Conx.Close()

        If saldo < 0 Then
            btnAplicar.Visible = True
        Else
            btnAplicar.Visible = False
        End If

        MostrarNota(IDNota)
        txtMontoDevolucion.Visible = False
        lblDevolucion.Visible = False
        btnAceptadevolucion.Visible = False
        btnDevolucion.Visible = True

    End Sub

    ''' <summary>
    ''' Cancels the selected ticket. Amounts already paid on it, not counting returns, are first
    ''' moved to another listed ticket that can absorb them; with nothing paid the ticket is
    ''' cancelled directly.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        If Mensaje.Mensaje("¿Deseas cancelar el ticket seleccionado?", "", True, True, True) = False Then
            Exit Sub

        End If

        ' Values come from Grid's current row, the same ticket whose lines and payments
        ' Grid_SelectionChanged loaded.
        Dim Folio As Long = Grid.Item("FOLIO", Grid.CurrentRow.Index).Value
        Dim Total As Double = Grid.Item("TOTAL", Grid.CurrentRow.Index).Value
        Dim Saldo As Double = Grid.Item("SALDO", Grid.CurrentRow.Index).Value
        Dim IDTicket As Long = Grid.Item("ID", Grid.CurrentRow.Index).Value
        Dim CantDev As Double = 0

        ' Returns are recognised by OBSERVACIONES DEVOLUCION in gridAbonos and counted by absolute
        ' value, as they may be stored negative.
        For I As Integer = 0 To gridAbonos.Rows.Count - 1
            If gridAbonos.Item("OBSERVACIONES", I).Value = "DEVOLUCION" Then
                CantDev = CantDev + Math.Abs(gridAbonos.Item("IMPORTE", I).Value)
            End If
        Next

        If CantDev > 0 Then
            Mensaje.Mensaje("El documento cuenta con devoluciones, las cuales no se tomarán como abonos", "", True, False, True)
        End If

        ' Example: TOTAL 1000, SALDO 600 and returns 100 give 300 paid that must move elsewhere. A
        ' value of 0 cancels at once; a positive value asks for confirmation first.
        Dim Abono As Double = Total - Saldo - CantDev

        If Abono > 0 Then
            If Mensaje.Mensaje("El documento cuenta con abonos dichos abonos (saldo a favor se aplicarán a otro documento que tenga el cliente.", "¿Deseas continuar?", True, True, True) = False Then
                Exit Sub

            End If

        ElseIf Abono = 0 Then
            CancelaTicket(GlobalUsuario, "PUBLICO", Folio)

            Exit Sub

        End If

        Dim IDDestino As Long
        ' The target is the first other row, in grid order, whose balance is at least the paid
        ' amount; the whole amount goes to that one ticket and is not split.
        For I As Integer = 0 To Grid.Rows.Count - 1
            Dim ID As Long = Grid.Item("ID", I).Value
            Dim SaldoGrid As Double = Grid.Item("SALDO", I).Value
            Dim FolioGrid As Long = Grid.Item("FOLIO", I).Value
            Dim IDGrid As Long = Grid.Item("ID", I).Value

            If IDTicket <> ID Then
                If SaldoGrid >= Abono Then
                    Mensaje.Mensaje("Se aplicará el excendente del abono al folio " & FolioGrid, "", True, False, True)
                    IDDestino = IDGrid

                    GoTo PASO

                End If
            End If
        Next
        ' Reached only when no target qualifies; nothing has been changed at this point.
        Mensaje.Mensaje("No se encontró otro documento cuyo saldo sea mayor o igual al abono del documento que se va a cancelar", "", True, False, True)

        Exit Sub

PASO:

        Dim con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Dim Cadena As String
        Dim Tablita As New DataTable

        con.Conexion(Conx)
        ' Reads every ABONO row of the ticket, with no filter on status.
        Cadena = "SELECT * FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDTicket & " AND REFERENCIA='ABONO'"
        Tablita = con.LeerSQL(Cadena, Conx)

        Dim FECHA_ABONO As Date
        Dim MONTO_ABONO As Double
        Dim ID_PAGO_ABONO As Long
        Dim USUARIO_ABONO As String
        Dim CAJA_ABONO As String
        Dim Concepto_ABONO As String
        Dim Ref_ABONO As String

        ' Each ABONO row is zeroed and marked C. A copy with the original date, user, cashier,
        ' concept and amount is then inserted with IDVENTA = IDDestino, observation ABONO
        ' REFERENCIADO and the current time, and its amount is added to that ticket's PAGO.
        For Each Row As DataRow In Tablita.Rows
            FECHA_ABONO = Row("FECHA")
            MONTO_ABONO = Row("IMPORTE")
            ID_PAGO_ABONO = Row("ID")
            USUARIO_ABONO = Row("USUARIO")
            CAJA_ABONO = Row("CAJA")
            Concepto_ABONO = Row("CONCEPTO")
            Ref_ABONO = Row("REFERENCIA")
            con.EjecutaSQL("UPDATE INGRESOS_EGRESOS SET CANTIDAD=0, IMPORTE=0, STATUS='C' WHERE ID=" & ID_PAGO_ABONO, Conx)

            ' Transferred copies keep the original payment date as yyyyMMdd but take the current
            ' time as HH:mm.
            Dim txt As String = Format(FECHA_ABONO, "yyyyMMdd")
            Dim txt2 As String = Format(Date.Now, "HH:mm")


            Cadena = "INSERT INTO INGRESOS_EGRESOS (IDVENTA, TIPO, CONCEPTO, CANTIDAD, IMPORTE, REFERENCIA, OBSERVACIONES, FECHA, HORA, USUARIO, CAJA, STATUS) " &
                         "VALUES (" & IDDestino & ",'I','" & Replace(Concepto_ABONO, "'", "''") & "'," & MONTO_ABONO & "," & MONTO_ABONO & ",'" & Replace(Ref_ABONO, "'", "''") & "','ABONO REFERENCIADO','" & txt & "','" & txt2 & "','" & Replace(USUARIO_ABONO, "'", "''") & "'," & CAJA_ABONO & ",'A')"
            con.EjecutaSQL(Cadena, Conx)
            Using Cmd As New SqlCommand("UPDATE CABEZAS SET PAGO = PAGO + @MONTO WHERE ID=@ID", Conx)
                Cmd.Parameters.AddWithValue("@MONTO", MONTO_ABONO)
                Cmd.Parameters.AddWithValue("@ID", IDDestino)
                Cmd.ExecuteNonQuery()
            End Using

        Next
        Conx.Close()

        ' CancelaTicket acts on IDNota, the same ticket as IDTicket, and marks its remaining
        ' INGRESOS_EGRESOS rows with status C.
        CancelaTicket(GlobalUsuario, "PUBLICO", Folio)

    End Sub

    ''' <summary>
    ''' In one transaction marks the ticket in IDNota and all its INGRESOS_EGRESOS rows as cancelled
    ''' and, when GloAfectarInventario is set, returns its lines to stock; then recomputes the
    ''' balance and disables return and cancel. TipoNota and FolioNota only label the movement as C_
    ''' plus type and look up costs by type-folio.
    ''' </summary>
    Private Sub CancelaTicket(Usuario As String, TipoNota As String, FolioNota As Long)
        Dim Con As New clsConexiones.clsConexiones
        Dim Conx As New SqlClient.SqlConnection
        Con.Conexion(Conx)
        Dim Tran As SqlClient.SqlTransaction
        Tran = Conx.BeginTransaction("COMPRA")

        Con.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='C' WHERE ID=" & IDNota, Conx, Tran)
        Con.EjecutaSQLAtomico("UPDATE INGRESOS_EGRESOS SET STATUS='C' WHERE IDVENTA=" & IDNota, Conx, Tran)

        If GloAfectarInventario = True Then
            Dim MinvClass As New clsMinv.clsMinv
            Dim CostoNota As Double = 0

            MinvClass.Inicializa(True, False)
            MinvClass.CostoPromedio = True
            MinvClass.UltimoCosto = False

            ' gridDetalle must show this ticket's lines, which Grid_SelectionChanged ensures. The
            ' loop stops at the first row with an empty CANTIDAD and skips code DESC; quantities
            ' are net of earlier returns, so returned units are not restocked twice.
            For I As Integer = 0 To gridDetalle.Rows.Count - 1
                If Len(gridDetalle.Item(gridDetalle.Columns("CANTIDAD").Index, I).Value) = 0 Then
                    Exit For
                End If
                Dim Codigo As String = gridDetalle.Item(gridDetalle.Columns("CODIGO").Index, I).Value
                If Codigo <> "DESC" Then
                    ' Cost is taken from the original movement referenced as TipoNota-FolioNota,
                    ' such as PUBLICO-1234, and the price from PRECIO_POLITICA without IVA.
                    CostoNota = MinvClass.DameCostoPartida(gridDetalle.Item(gridDetalle.Columns("CODIGO").Index, I).Value, TipoNota & "-" & FolioNota, Conx, Tran)
                    Dim Precio As Double = gridDetalle.Item(gridDetalle.Columns("PRECIO_POLITICA").Index, I).Value
                    Precio = PrecioSINIVA(Precio, gridDetalle.Item(gridDetalle.Columns("%IEPS").Index, I).Value, gridDetalle.Item(gridDetalle.Columns("%IVA").Index, I).Value)
                    MinvClass.AddPartida("V", gridDetalle.Item(gridDetalle.Columns("CODIGO").Index, I).Value, gridDetalle.Item(gridDetalle.Columns("CANTIDAD").Index, I).Value, CostoNota, Precio, txtFecha.Fecha, txtCliente.Texto, "", Usuario, "", "C_" & TipoNota, FolioNota, True, False, "MATRIZ", "", False, "", 0)
                End If
            Next

            ' Saved inside the same transaction as the status changes, so stock and cancellation
            ' commit together.
            MinvClass.EntradaAtomica(txtFecha.Fecha, FolioNota, Conx, Tran, False, True)

            MinvClass = Nothing

        End If

        Tran.Commit()
        Conx.Close()

        CalculaSaldo(txtCliente.Texto)

        Mensaje.Mensaje("Nota cancelada con éxito", "", True, False, True)

        btnDevolucion.Enabled = False
        btnCancelar.Enabled = False

    End Sub

    ''' <summary>
    ''' Recomputes the stored customer balance only when CREDITOPOS is on and CXCPOS is off, as the
    ''' sum of TOTAL minus PAGO over active credit tickets still owing. With no such tickets SUM
    ''' yields NULL, which is written as 0.
    ''' </summary>
    Private Sub CalculaSaldo(Cliente As String)

        Dim WKCXCWEB As Boolean
        Dim CREDITOPOS As Boolean

        WKCXCWEB = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        CREDITOPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)

        If CREDITOPOS = True And WKCXCWEB = False Then
            Dim Con As New clsConexiones.clsConexiones
            Dim Conx As SqlClient.SqlConnection
            Dim Tabla As DataTable
            Con.Conexion(Conx)

            Tabla = Con.LeerSQL("SELECT SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) AS SALDO FROM CABEZAS where CLIENTE='" & Replace(Cliente, "'", "''") & "' AND FORMA_PAGO='CRED' AND STATUS='A' AND PAGO<TOTAL", Conx)

            If Tabla(0)(0) Is DBNull.Value Then
                Con.EjecutaSQL("UPDATE CLIENTES SET SALDO=0 WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", Conx)
            Else
                Con.EjecutaSQL("UPDATE CLIENTES SET SALDO=" & Tabla(0)(0) & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", Conx)

            End If
            Conx.Close()
        End If

    End Sub
    Private Sub gridDetalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridDetalle.CellContentClick

    End Sub

    ''' <summary>
    ''' Moves credit from the first listed ticket with a negative balance to the first later ticket
    ''' with a positive one, once, then disables itself. The amount moved is the smaller of the
    ''' credit and the target's balance; balances -200 and 150 move 150, leaving -50 and 0. Each
    ''' statement runs on its own, outside a transaction, and the grid is not reloaded.
    ''' </summary>
    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        For I As Integer = 0 To Grid.Rows.Count - 1
            Dim saldoA As Double = Grid.Item("SALDO", I).Value
            Dim SaldoB As Double

            If saldoA < 0 Then
                SaldoB = Math.Abs(saldoA)

                For J As Integer = I + 1 To Grid.Rows.Count - 1
                    Dim SaldoC As Double = Grid.Item("SALDO", J).Value
                    Dim Cn As New clsConexiones.clsConexiones
                    Dim CnSQL As New SqlClient.SqlConnection
                    Cn.Conexion(CnSQL)
                    ' A row with no positive balance just closes the connection opened for it; the
                    ' first positive row ends the whole handler.
                    If SaldoC > 0 Then
                        If SaldoB > SaldoC Then
                            SaldoB = SaldoC
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO - " & SaldoB & " WHERE ID =" & Grid.Item("ID", I).Value, CnSQL)
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO + " & SaldoB & " WHERE ID =" & Grid.Item("ID", J).Value, CnSQL)
                        ElseIf SaldoB <= SaldoC Then
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO - " & SaldoB & " WHERE ID =" & Grid.Item("ID", I).Value, CnSQL)
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO + " & SaldoB & " WHERE ID =" & Grid.Item("ID", J).Value, CnSQL)

                        End If
                        CnSQL.Close()
                        Label8.Enabled = False
                        Exit Sub

                    Else
                        CnSQL.Close()
                    End If
                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Same single transfer as Label8_Click, offered through btnAplicar when the selected ticket
    ''' has a negative balance. The scan starts from the first negative row in the grid, not from
    ''' the selected one. It asks first, reloads the grid through DatosCliente after a transfer, and
    ''' changes nothing when no pair is found.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnAplicar.Click
        If Mensaje.Mensaje("Si el cliente tiene saldo a favor se aplicará ese saldo a otros documentos.", "¿Deseas continuar?", False, True, True) = False Then
            Exit Sub

        End If

        For I As Integer = 0 To Grid.Rows.Count - 1
            Dim saldoA As Double = Grid.Item("SALDO", I).Value
            Dim SaldoB As Double

            If saldoA < 0 Then
                SaldoB = Math.Abs(saldoA)

                For J As Integer = I + 1 To Grid.Rows.Count - 1
                    Dim SaldoC As Double = Grid.Item("SALDO", J).Value
                    Dim Cn As New clsConexiones.clsConexiones
                    Dim CnSQL As New SqlClient.SqlConnection
                    Cn.Conexion(CnSQL)
                    If SaldoC > 0 Then
                        ' SaldoB is clamped to the target's balance, and both branches then run
                        ' the same pair of updates; a credit of 80 against a balance of 120 moves
                        ' 80, leaving 0 and 40.
                        If SaldoB > SaldoC Then
                            SaldoB = SaldoC
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO - " & SaldoB & " WHERE ID =" & Grid.Item("ID", I).Value, CnSQL)
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO + " & SaldoB & " WHERE ID =" & Grid.Item("ID", J).Value, CnSQL)
                        ElseIf SaldoB <= SaldoC Then
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO - " & SaldoB & " WHERE ID =" & Grid.Item("ID", I).Value, CnSQL)
                            Cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO + " & SaldoB & " WHERE ID =" & Grid.Item("ID", J).Value, CnSQL)

                        End If
                        CnSQL.Close()
                        Label8.Enabled = False
                        Mensaje.Mensaje("Saldo aplicado a la(s) siguiente(s) nota(s) con éxito.", "", True, False, True)
                        GoTo Paso
                    Else
                        CnSQL.Close()
                    End If
                Next

            End If

        Next

        Exit Sub

Paso:
        DatosCliente()

    End Sub

End Class
