' Handles the sale grid of the point-of-sale form: it sums line items into the totals boxes, keeps
' a second grid of discount rows, and maps function keys to sale actions. Totales is the hub. It
' runs the pricing policies, adds up Grid and gridDescuento, fills the totals boxes, and can call
' RevisaPrecios to flag rows sold below cost. CreaDescuento and CreaDescuentoKitt write negative
' rows into gridDescuento, and LimpiaRenglones removes them by their TIPO tag. The form's KeyDown
' handler only gets keys while the grid is unfocused, because the grid's focus events switch
' KeyPreview off and on. Configuration is read from Conf.ini next to the executable, often again
' on every call.
Imports Newtonsoft
Imports System.IO
Imports clsPOS.modPOS
Imports clsPOS.modPOS.BD
Imports ClassLibrary1
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Net

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form


#Region "Eventos Master Detial"

    ''' <summary>
    ''' Recomputes every total from scratch on each call. Nothing is accumulated between calls, so
    ''' it can run after any grid change.
    ''' </summary>
    Private Sub Totales()
        Dim Cont As Integer

        Dim Total As Double
        Dim Descuento As Double
        Dim VarIva As Double
        Dim VarIeps As Double
        Dim Art As Double
        Dim SubDes As Double

        ' The policy routines run before summing, so any rows or values they change in either grid
        ' are included in this pass.
        Call PoliticasPartidas() '25/feb/2015
        Call PoliticasKitts() '07/Od/2015

        For Cont = 0 To Grid.Rows.Count - 1
            ' Each Grid column is summed only where the cell is not DBNull. Val turns text or
            ' empty values into numbers, with 0 when there is no leading number.
            If Grid.Item(Grid.Columns("SUBTOTAL").Index, Cont).Value IsNot System.DBNull.Value Then SubDes += Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, Cont).Value) '26/May/2014
            If Grid.Item(Grid.Columns("IVA").Index, Cont).Value IsNot System.DBNull.Value Then VarIva += Val(Grid.Item(Grid.Columns("IVA").Index, Cont).Value)
            If Grid.Item(Grid.Columns("IEPS").Index, Cont).Value IsNot System.DBNull.Value Then VarIeps += Val(Grid.Item(Grid.Columns("IEPS").Index, Cont).Value)
            If Grid.Item(Grid.Columns("DESCUENTO").Index, Cont).Value IsNot System.DBNull.Value Then Descuento += Val(Grid.Item(Grid.Columns("DESCUENTO").Index, Cont).Value)
            If Grid.Item(Grid.Columns("TOTAL").Index, Cont).Value IsNot System.DBNull.Value Then Total += Val(Grid.Item(Grid.Columns("TOTAL").Index, Cont).Value)
            ' Articles count CANTIDAD, but only on rows whose TOTAL is filled, so a row without a
            ' total adds no quantity.
            If Grid.Item(Grid.Columns("TOTAL").Index, Cont).Value IsNot System.DBNull.Value Then Art += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Cont).Value)
        Next Cont

        ' A hidden discount grid is emptied, so its rows never reach the totals.
        If Not gridDescuento.Visible Then gridDescuento.Rows.Clear()
        For Cont = 0 To gridDescuento.Rows.Count - 1
            If gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Cont).Value IsNot System.DBNull.Value Then
            End If
            ' Discount rows hold negative IVA, IEPS and TOTAL, so adding them lowers the sums. For
            ' example, Grid totals of 232 plus a discount row with TOTAL -116 give 116.
            If gridDescuento.Item(gridDescuento.Columns("IVA").Index, Cont).Value IsNot System.DBNull.Value Then VarIva += Val(gridDescuento.Item(gridDescuento.Columns("IVA").Index, Cont).Value)
            If gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Cont).Value IsNot System.DBNull.Value Then VarIeps += Val(gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Cont).Value)
            ' For discount rows the discount grows by the absolute SUBTOTAL, so a row with
            ' SUBTOTAL -100 adds 100. The subtotal box keeps only Grid's sum.
            If gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Cont).Value IsNot System.DBNull.Value Then Descuento += Math.Abs(Val(gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Cont).Value))
            If gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Cont).Value IsNot System.DBNull.Value Then Total += Val(gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Cont).Value)
        Next Cont

        ' The boxes get the unrounded sums. Only the big label below shows Total rounded to two
        ' decimals.
        txtSubtotal.Valor = SubDes
        txtDescuento.Valor = Descuento
        txtIVA.Valor = VarIva
        txtIEPS.Valor = VarIeps
        txtTotal.Valor = Total
        Total = Math.Round(Total, 2)
        lblTotal.Text = Format(Total, "#,##0.00")
        ' Partidas counts all grid rows except the last one.
        txtPartidas.Texto = Grid.RowCount - 1
        txtArticulos.Texto = Art.ToString
        If VenderAbajo Then Call RevisaPrecios()
    End Sub
    ''' <summary>
    ''' Flags each sale row whose net price (PREC_DESC) is below the item cost. A database
    ''' connection is opened first, and the Finally block closes it even if a lookup throws.
    ''' </summary>
    Private Sub RevisaPrecios()
        Dim Clase As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Call Clase.Conexion(Conexion)
        Try

        Dim Codigo As String
        Dim Precio As Double
        Dim Costo As Double
        Dim renglon As Integer
        For renglon = 0 To Grid.Rows.Count - 1
            ' Rows with a null or empty code or description are skipped. The null test comes first
            ' so the string comparison below never sees DBNull.
            If Grid.Item(Grid.Columns("CODIGO").Index, renglon).Value Is System.DBNull.Value Or Grid.Item(Grid.Columns("DESCRIPCION").Index, renglon).Value Is System.DBNull.Value Then Continue For
            If Grid.Item(Grid.Columns("CODIGO").Index, renglon).Value <> "" And Grid.Item(Grid.Columns("DESCRIPCION").Index, renglon).Value <> "" Then

                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, renglon).Value
                Precio = Grid.Item(Grid.Columns("PREC_DESC").Index, renglon).Value

                ' The cost is looked up per row over the one shared connection.
                Costo = Clase.SoloDameCosto(Codigo, Conexion)

                If Costo > Precio Then
                    ' The warning only fires the first time: once ABAJO holds "*", later Totales
                    ' passes leave the row alone until its price rises back to at least the cost.
                    If Grid.Item(Grid.Columns("ABAJO").Index, renglon).Value = "" Then
                        Grid.Item(Grid.Columns("ABAJO").Index, renglon).Value = "*"
                        ' The row's current color is kept in the form field ColorBase before
                        ' painting. One field serves all rows, so each restore uses the last color
                        ' saved.
                        ColorBase = Grid.Rows(renglon).DefaultCellStyle.BackColor
                        Grid.Rows(renglon).DefaultCellStyle.BackColor = ConvertToRbg("#ff8566")
                        MsgBox("El Precio NETO del código " & Codigo & "[" & Precio & "] es menor que el costo NETO [" & Costo & "]")
                    End If
                Else
                    ' When the price covers the cost, the mark is cleared and the row gets
                    ' ColorBase back. This runs every pass, even for rows that were never marked.
                    Grid.Item(Grid.Columns("ABAJO").Index, renglon).Value = ""
                    Grid.Rows(renglon).DefaultCellStyle.BackColor = ColorBase
                End If
            End If
        Next renglon

        Finally
            Conexion.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Appends one kit discount row, tagged "K", that takes Monto (tax included) off the sale. Tax
    ''' is removed in the same order it is added: IVA on the subtotal, then IEPS on subtotal plus
    ''' IVA.
    ''' </summary>
    Private Sub CreaDescuentoKitt(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
        gridDescuento.Rows.Add(1)
        ' RENGLON is the row's own index in gridDescuento.
        Dim Renglon As Integer = gridDescuento.Rows.Count - 1
        gridDescuento.Item(gridDescuento.Columns("RENGLON").Index, Renglon).Value = Renglon
        Dim SUBTOTAL As Double
        Dim IVA As Double
        Dim IEPS As Double
        ' Worked example: Monto 125.28 with 16% IVA and 8% IEPS gives 125.28/1.16 = 108, then
        ' 108/1.08 = 100. IVA is then 16 and IEPS is (100+16)*0.08 = 9.28, and 100+16+9.28 gives
        ' back 125.28.
        SUBTOTAL = Monto / (1 + (PIVA / 100))
        SUBTOTAL = SUBTOTAL / (1 + (PIEPS / 100))
        IVA = SUBTOTAL * (PIVA / 100)
        IEPS = (SUBTOTAL + IVA) * (PIEPS / 100)

        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Renglon).Value = "DESC"
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        ' Every money column is stored negative so Totales can simply add it. PRECIO here is the
        ' net subtotal, unlike CreaDescuento.
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Renglon).Value = -SUBTOTAL
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = -SUBTOTAL
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = -SUBTOTAL
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = -SUBTOTAL
        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Renglon).Value = -IEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, Renglon).Value = -IVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Renglon).Value = -Monto
        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Renglon).Value = "K"
    End Sub
    ''' <summary>
    ''' Deletes every discount row whose TIPO equals Tipo ("K" or "$" from the creators below). It
    ''' walks backwards so RemoveAt does not shift rows that are still to be checked.
    ''' </summary>
    Private Sub LimpiaRenglones(ByVal Tipo As String)
        Dim Renglon As Integer
        For Renglon = gridDescuento.Rows.Count - 1 To 0 Step -1
            Dim x As String
            x = gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Renglon).Value
            If Tipo = x Then
                gridDescuento.Rows.RemoveAt(Renglon)
            End If
        Next Renglon
    End Sub
    ''' <summary>
    ''' Adds a "$" discount row for Monto (tax included), or bumps the quantity of an existing row
    ''' with the same description.
    ''' </summary>
    Private Sub CreaDescuento(ByVal Concepto As String, ByVal Descripcion As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double, ByVal RenglonDesc As Integer)
        Dim Renglon As Integer
        For Renglon = 0 To gridDescuento.Rows.Count - 1
            Dim x As String
            x = gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value
            ' On a match only CANTIDAD rises by one. The amount columns keep their one-unit values
            ' and no new row is added.
            If x = Descripcion Then
                gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value += 1
                Exit Sub
            End If
        Next Renglon
        gridDescuento.Rows.Add(1)
        Renglon = gridDescuento.Rows.Count - 1

        Dim SUBTOTAL As Double
        Dim IVA As Double
        Dim IEPS As Double

        ' The split is the same as in CreaDescuentoKitt: 116 with 16% IVA and 0% IEPS gives
        ' subtotal 100, IVA 16 and IEPS 0.
        SUBTOTAL = Monto / (1 + (PIVA / 100))
        SUBTOTAL = SUBTOTAL / (1 + (PIEPS / 100))
        IVA = SUBTOTAL * (PIVA / 100)
        IEPS = (SUBTOTAL + IVA) * (PIEPS / 100)

        ' RENGLON is RenglonDesc plus 1.1, so a discount linked to row 3 gets 4.1.
        gridDescuento.Item(gridDescuento.Columns("RENGLON").Index, Renglon).Value = RenglonDesc + 1.1
        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Renglon).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        ' PRECIO holds the negative gross Monto, while the price and subtotal columns below hold
        ' the negative net subtotal.
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Renglon).Value = -Monto
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = -SUBTOTAL
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = -SUBTOTAL
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = -SUBTOTAL
        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Renglon).Value = -IEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, Renglon).Value = -IVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Renglon).Value = -Monto
        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Renglon).Value = "$"
    End Sub
    ''' <summary>
    ''' Writes 1-based row numbers into the grid's first column, for example 1, 2, 3 for three rows.
    ''' </summary>
    Private Sub Numerar()
        Dim Renglon As Integer
        For Renglon = 0 To Grid.Rows.Count - 1
            Grid.Item(0, Renglon).Value = Renglon + 1
        Next Renglon
    End Sub

    ''' <summary>
    ''' Reacts to rows being added to the sale grid. NoHacerNada suppresses it entirely, and PV
    ''' turns on renumbering.
    ''' </summary>
    Private Sub Grid_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        If NoHacerNada Then Exit Sub
        If PV Then Call Numerar()
        If Grid.Rows.Count > 0 Then
            Dim Renglon As Integer
            Renglon = e.RowIndex
            ' e.RowIndex is the first new row, so the row just before it gets the general discount
            ' percentage. For example, a new row at index 3 sets %DESCTO on row 2. This is skipped
            ' while Editar is set or when the new row is the first.
            If Renglon > 0 And Not Editar Then
                Renglon = Renglon - 1
                Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = txtDescuentoGeneral.Valor
            End If
        End If
    End Sub
    Private Sub Grid_GotFocus(sender As Object, e As EventArgs) Handles Grid.GotFocus
        ' While the grid has focus the form's KeyDown shortcuts are off, so the grid handles its
        ' own keys. LostFocus turns them back on.
        KeyPreview = False
    End Sub
    Private Sub Grid_LostFocus(sender As Object, e As EventArgs) Handles Grid.LostFocus
        KeyPreview = True
    End Sub

    Private Sub Grid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        ' A blank CANTIDAD or PRECIO entry writes "0" into cellTextBox. Other columns pass through
        ' untouched.
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then cellTextBox.Text = "0"
    End Sub

    ''' <summary>
    ''' Shows a message for every grid data error, plus one naming the context for four specific
    ''' contexts.
    ''' </summary>
    Private Sub Grid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Grid.DataError
        MessageBox.Show("Error happened " & e.Context.ToString())

        If (e.Context = DataGridViewDataErrorContexts.Commit) Then
            MessageBox.Show("Commit error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.CurrentCellChange) Then
            MessageBox.Show("Cell change")
        End If
        If (e.Context = DataGridViewDataErrorContexts.Parsing) Then
            MessageBox.Show("parsing error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.LeaveControl) Then
            MessageBox.Show("leave control error")
        End If

        ' Only a ConstraintException is marked on the row and cell and stopped from being
        ' rethrown. Other exceptions keep whatever ThrowException already held.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

#End Region

#Region "Menú de Atajos"
    ''' <summary>
    ''' Starts closing the current note. A zero total is refused outright.
    ''' </summary>
    Private Sub TerminaNota()
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes registrar una venta en 0.", "", True, False, True) '20/Abr/2013
        Else

            ' A VENTAS cashier only marks the ticket paid and lets tmrRevisaPago handle it. None
            ' of the checks below run in that case.
            If TIPOCAJA = "VENTAS" Then
                TicketPagado = True
                tmrRevisaPago.Enabled = True
            Else

                Pagado = 0
                Cambio = 0
                Fpago = "CONT"

                ' The formatted string goes back into a Date, so the time of day is dropped and
                ' only the day is compared with the sale date. The default button is No.
                Dim FechaPc As Date = Date.Now.ToString("dd/MM/yy")
                Dim FechaVenta As Date = txtFecha.Fecha
                If FechaPc <> FechaVenta Then
                    If MsgBox("La fecha de la venta es diferente a la fecha de la computadora." & vbNewLine & "¿Deseas continuar?", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub
                End If

                ' OBLIGACLIENTE defaults to False. The client rule is only enforced while
                ' txtCliente is enabled, and it rejects an empty client name or the MOSTR client.
                Dim Obligador As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "OBLIGACLIENTE", False) '09/nov/2016
                If Obligador And txtCliente.Enabled Then '09/nov/2016
                    If Len(txtNombreCliente.Texto) = 0 Then
                        Mensaje.Mensaje("No se ha especificado un cliente valido", "", True, False, True)
                        txtCliente.Enfoca()
                        Exit Sub
                    ElseIf txtCliente.Texto = "MOSTR" Then
                        Mensaje.Mensaje("Debes de especificar un cliente que no sea mostrador", "", True, False, True)
                        txtCliente.Enfoca()
                        Exit Sub
                    End If
                End If

                ' With payment forms on, frmFPago opens without blocking, and tmrRevisaPago is
                ' left to notice when payment is done. Otherwise the payment box is filled with
                ' the total and focused for manual entry.
                If GloFormasPago Then
                    FP = New frmFPago
                    FP.Cliente = txtCliente.Texto
                    FP.TotalaPagar = txtTotal.Valor
                    FP.Referencia = NotaActual & "-" & txtFolio.Texto
                    FP.Show()

                    tmrRevisaPago.Enabled = True
                Else
                    txtPago.Valor = txtTotal.Valor  '23/Ago/2013
                    txtPago.Enabled = True
                    txtPago.Enfoca()
                End If
                ' CongelaXPago runs on both payment paths, but only after the date and client
                ' checks have passed.
                Call CongelaXPago()
            End If
        End If
    End Sub
    Private Sub Verificador()
        ' The window is shown without blocking. Setting the local to Nothing does not close it.
        Dim Formita As New frmVerificador
        Formita.Show()
        Formita = Nothing
    End Sub
    Private Sub frmPOS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' QUANOLIA is read from Conf.ini on every key press and defaults to False. Only the page
        ' keys below use it.
        Dim Quanolia As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False) '15/may/2015

        ' Shift+F9 and Shift+F12 are tested before plain F9 and F12 further down. Otherwise the
        ' plain branches would catch them first.
        If e.KeyCode = Keys.F3 Then
            e.Handled = True
            If TIPOCAJA = "COBROS" Then Exit Sub
            Call TipoNota()
        ElseIf e.KeyCode = Keys.F5 Then
            Call CambiazoUsuario()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F6 Then

            e.Handled = True
            ' F6 depends on the TA setting: it either starts an airtime sale or refreshes the
            ' price of the current grid row.
            Dim CierreAutomaticoxTicket As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", False)
            If CierreAutomaticoxTicket Then
                Call TA()
            Else
                ActualizaPrecio(Grid.CurrentCell.RowIndex)
            End If

        ElseIf e.Shift And e.KeyCode = Keys.F9 Then
            e.Handled = True
            Call NotaACredito()
        ElseIf e.Shift And e.KeyCode = Keys.F12 Then
            e.Handled = True
            ' Without Retiros nothing happens, and a VENTAS cashier never gets the withdrawal
            ' form.
            If Not Retiros Then Exit Sub
            If TIPOCAJA <> "VENTAS" Then
                Dim Aut As New frmAutoretiro
                Aut.Show()
                Aut = Nothing
            End If
        ElseIf e.KeyCode = Keys.F9 Then
            e.Handled = True
            Call TerminaNota()
        ElseIf e.KeyCode = Keys.F7 Then
            ' Only acts when edit permission is not yet granted and Norrolia is set. It then
            ' starts editing CANTIDAD on the current row. The key is not marked handled.
            If Not PermisoEdicion And Norrolia Then

                PermisoEdicion = True

                Dim rr As Integer
                Dim cc As Integer

                rr = Grid.CurrentRow.Index
                cc = Grid.Columns("CANTIDAD").Index
                Grid.CurrentCell = Grid(cc, rr)
                Grid.Focus()
                Grid.BeginEdit(True)


            End If
        ElseIf e.KeyCode = Keys.F11 Then
            e.Handled = True
            ' In COBROS mode, F11 lets the user pick a pending ID (only while txtID is visible)
            ' and copies it on Ok. In other modes it saves the note as open.
            If TIPOCAJA = "COBROS" Then
                If txtID.Visible Then '13/Sep/2018
                    Dim FormaPendientes As New frmPendientes
                    FormaPendientes.ShowDialog()
                    If FormaPendientes.Ok Then
                        txtID.Texto = FormaPendientes.ID
                    End If
                    FormaPendientes = Nothing
                End If
            Else
                Call GrabarAbierta()
            End If
        ElseIf e.KeyCode = Keys.F12 Then

            e.Handled = True
            Call MostrarAbiertas()

        ElseIf e.KeyCode = Keys.PageUp Then
            ' With QUANOLIA off, the method returns before e.Handled is set, so PageUp and
            ' PageDown are left unhandled.
            If Not Quanolia Then Exit Sub '15/may/2015
            If btnSig.Visible And btnSig.Enabled Then btnSig.PerformClick()
            e.Handled = True
        ElseIf e.KeyCode = Keys.PageDown Then
            If Not Quanolia Then Exit Sub '15/may/2015
            If btnAnt.Visible And btnAnt.Enabled Then btnAnt.PerformClick()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Any exception from creating the request or getting the response, including timeouts and
    ''' error status codes, counts as no connection.
    ''' </summary>
    Function IsConnectionAvailable() As Boolean
        ' Request www.google.com and return true if the operation succeeded.
        Dim Uri As New Uri("http://www.google.com/")
        Dim wr As WebRequest = WebRequest.Create(Uri)
        Try
            Dim resp As WebResponse = wr.GetResponse()
            resp.Close()
            wr = Nothing
            Return True
        Catch ex As Exception
            wr = Nothing
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the airtime sale. The guards run in order: not editing, TA enabled, service accepted,
    ''' at most one grid row, grid still enabled, and no airtime launch already under way.
    ''' </summary>
    Private Sub TA()
        If Editar Then Exit Sub
        Dim Automatico As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TA", False)
        If Not Automatico Then Exit Sub

        Dim Aceptado As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "TA", "ACCEPTED", False)
        If Not Aceptado Then
            Mensaje.Mensaje("No se ha relizado el Alta del Servicio de Venta de Tiempo aire.", "", True, False, True)
            Exit Sub
        End If

        If Grid.Rows.Count > 1 Then
            Mensaje.Mensaje("No puedes hacer una venta de TA cuando ya hay partidas cargadas", "", True, False, True)
            Exit Sub
        End If
        ' A disabled grid means an airtime sale is already on the ticket.
        If Not Grid.Enabled Then
            Mensaje.Mensaje("Ya existe una venta de tiempo aire en el ticket.", "", True, False, True)
            Exit Sub
        End If
        ' TAIN stops repeated launches. It is set only after the connection check passes, and it
        ' is cleared here when the check fails.
        If TAIN Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim AC As Boolean = IsConnectionAvailable()
        If Not AC Then
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("No hay conexión a Internet", "No es posible abrir el modulo de venta de Tiempo Aire", True, False, True)
            TAIN = False
            Exit Sub
        End If
        TAIN = True
        ' The INVOCAR and VENDIENDOTA flags are written to the ini files before the external
        ' program is started.
        EscribirDatosIni(AppPath() & "\Recarga.ini", "DATOS", "INVOCAR", True)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDIENDOTA", True)
        ' TA.exe is started only once per form (tracked by Invocado), and only if verificarProceso
        ' reports that it is not already running.
        If Not Invocado Then
            If Not verificarProceso() Then
                proces.StartInfo.FileName = AppPath() & "\TA.exe"
                proces.Start()
            End If
        End If
        Invocado = True
        CongelaxTA()
        Me.Cursor = Cursors.Default
        ' The form is frozen for the airtime sale, and tmrTA then runs to follow the sale.
        tmrTA.Enabled = True
    End Sub
    ''' <summary>
    ''' Asks for a note type in a modal dialog and matches it against the text of the eight sale
    ''' buttons.
    ''' </summary>
    Private Sub TipoNota()
        Dim FFTipoNota As New frmTipoNota
        FFTipoNota.ShowDialog()
        If FFTipoNota.Ok Then
            ' The first button whose text matches wins. Each button has its own Acceso code, and a
            ' refused access leaves the current note unchanged.
            If btnVenta1.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(666, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 1
                    Call CambiaNota(1)
                End If
            ElseIf btnVenta2.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(667, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 2
                    Call CambiaNota(2)
                End If
            ElseIf btnVenta3.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(668, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 3
                    Call CambiaNota(3)
                End If
            ElseIf btnVenta4.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(669, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 4
                    Call CambiaNota(4)
                End If
            ElseIf btnVenta5.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(670, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 5
                    Call CambiaNota(5)
                End If
            ElseIf btnVenta6.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(671, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 6
                    Call CambiaNota(6)
                End If
            ElseIf btnVenta7.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(672, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 7
                    Call CambiaNota(7)
                End If
            ElseIf btnVenta8.Text = FFTipoNota.Tipo Then
                If Not Acceso.Acceso(673, True, "") Then
                    Exit Sub
                Else
                    IDentificadorNota = 8
                    Call CambiaNota(8)
                End If
            End If
        End If
        FFTipoNota = Nothing
    End Sub
    ''' <summary>
    ''' Returns the dialog's Ok, and on success shows GlobalUsuario in the user box.
    ''' </summary>
    Private Function CambioUsuario() As Boolean
        Dim FCambioUsuario As New frmCambioUsuario
        FCambioUsuario.ShowDialog()
        CambioUsuario = FCambioUsuario.Ok
        If FCambioUsuario.Ok Then Me.txtUsuario.Texto = GlobalUsuario
        FCambioUsuario = Nothing
    End Function


    ''' <summary>
    ''' Val turns the stored value into a number, so non-numeric text gives folio 0. Both branches
    ''' read the same Folios.fol file.
    ''' </summary>
    Private Sub CargaFolio()
        Dim Archivo As String
        ' The folio is read from Folios.fol under key QUANOLIA or FOLIO, depending on Quanolia. A
        ' missing key gives 1.
        If Quanolia Then '15/may/2015
            Dim Nombre As String = "Folios"
            Archivo = AppPath() & "\" & Nombre & ".fol"
            txtFolio.Texto = Val(ObtenerDatosIni(Archivo, "DATOS", "QUANOLIA", 1))
        Else
            Archivo = AppPath() & "\Folios.fol"
            txtFolio.Texto = Val(ObtenerDatosIni(Archivo, "DATOS", "FOLIO", 1))
        End If
    End Sub


#End Region


End Class
