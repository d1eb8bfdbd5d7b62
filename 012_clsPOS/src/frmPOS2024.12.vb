' Handles keyboard editing of the sale grid on the point-of-sale form, warnings about cash that
' should be withdrawn, and the Y and Z cash-register cut buttons. The grid keys change the
' CANTIDAD of the current row or remove the row, then call BorraPoliticas with the row's CODIGO
' and Calculos, and usually Totales, to recompute the sale. Rows whose POLITICA is "X" or "K" are
' skipped by the quantity and delete keys. Switches are read from Conf.ini and Ticket.ini in the
' application folder on every keypress or click. MensajeRetiro nets the day's cash movements and
' can lock code entry until a withdrawal is made, and a finished Z cut disables the sale and cash
' buttons.
Imports System.Data.SqlClient
Imports clsMinv.clsMinv
Imports clsClientes.clsClientes
Imports clsFiltroVistas.clsFiltroVistas
Imports clsAccesos.clsAccesos
Imports Newtonsoft
Imports Newtonsoft.Json

Imports System.Net.Mail
Imports System.Net.Mime.MediaTypeNames
Imports System.Drawing

Imports clsInventario.clsInventario
Imports clsCrearTablas.clsCrearTablas
Imports clsLotes.clsLotes

Imports clsIngresos.clsIngresos
Imports clsTermica80.clsTermica80
Imports System.Threading

Imports LibPrintTicketMatriz.TextFunc
Imports System.Drawing.Printing

Imports clsMensaje.clsMensaje
Imports clsCxC.clsCxC
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

#Region "Eventos Grid"

    ''' <summary>
    ''' Nothing happens unless btnGrabar is enabled. F4 opens the quantity dialog, F6 reprices, F8
    ''' and Delete remove the row, numeric-pad plus and minus step the quantity, and numeric-pad
    ''' asterisk edits the description of a wildcard row.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown

        If Not btnGrabar.Enabled Then
            Exit Sub
        End If

        If e.KeyCode = Keys.F4 Then
            If Grid.Rows.Count > 0 Then
                ' BLOQUEARF4 is read from the DATOS section of Conf.ini and defaults to False. It
                ' is read on every press, so an edit to the file takes effect at once.
                Dim bloquear As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "BLOQUEARF4", False)
                If bloquear Then
                    Exit Sub
                End If

                Dim IMPORTE As Double
                IMPORTE = Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value

                ' The empty Then branch leaves "X" and "K" rows unchanged, so only other rows
                ' reach the quantity dialog.
                If Grid.Item("POLITICA", Grid.CurrentRow.Index).Value = "X" Or Grid.Item("POLITICA", Grid.CurrentRow.Index).Value = "K" Then
                Else

                    Dim form As New frmCantidad
                    form.Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    form.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value
                    form.Precio = Grid.Item(Grid.Columns("PRECIO").Index, Grid.CurrentRow.Index).Value
                    ' With Multiplo on, the dialog also receives the row's MULTIPLO value.
                    ' CurrentCell.RowIndex and CurrentRow.Index refer to the same row here.
                    If Multiplo Then
                        form.nMultiplo = Grid.Item("MULTIPLO", Grid.CurrentCell.RowIndex).Value
                    End If

                    form.ShowDialog()


                    ' The new quantity is written back only when the dialog returns Ok. It is
                    ' stored in the cell before Calculos runs for that row index.
                    If form.Ok Then

                        Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = form.Cantidad
                        Dim ID As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                        BorraPoliticas(ID)
                        Calculos(Grid.CurrentRow.Index, True)
                    End If

                End If
            End If
        ElseIf e.KeyCode = Keys.F6 Then
            ' F6 passes the current row index to ActualizaPrecio.
            ActualizaPrecio(Grid.CurrentCell.RowIndex)
        ElseIf e.KeyCode = Keys.F8 Then

            Try
                ' EliminarPartida must return True before anything is removed.
                If Not EliminarPartida() Then Exit Sub
                If Grid.Rows.Count > 0 Then
                    If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then
                        Exit Sub
                    Else

                        ' CODIGO is read before the row is removed, because after Remove the
                        ' current row is a different one and BorraPoliticas needs the deleted
                        ' row's code.
                        Dim ID As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                        Grid.Rows.Remove(Grid.CurrentRow)
                        BorraPoliticas(ID)
                        ' Numerar runs after the removal, and Renglon is lowered by one to match
                        ' the single row that was removed. An exception in this block is caught
                        ' and discarded, so the key then has no further effect.
                        Numerar()

                        Renglon -= 1

                        Grid.Refresh()
                        Totales()
                    End If
                End If
            Catch ex As Exception

            End Try
        ElseIf e.KeyCode = Keys.Delete Then

            Try
                If Not EliminarPartida() Then Exit Sub
                If Grid.Rows.Count > 0 Then
                    If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then
                        Exit Sub
                    Else

                        Dim ID As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                        Grid.Rows.Remove(Grid.CurrentRow)
                        BorraPoliticas(ID)
                        Numerar()

                        Renglon -= 1

                        Grid.Refresh()
                        Totales()
                        ' Unlike F8, Delete returns focus to the entry box. The box is txtCantidad
                        ' or txtCodigo, depending on PrimeroCantidad.
                        If PrimeroCantidad Then
                            txtCantidad.Enfoca()
                        Else
                            txtCodigo.Enfoca()
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

        ElseIf e.KeyCode = Keys.Add Then

            ' BLOQUEARMAS in Conf.ini disables the numeric-pad plus key.
            Dim BloquearMas As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "BLOQUEARMAS", False)
            If BloquearMas Then
                Exit Sub
            End If

            If Grid.Rows.Count > 0 Then

                If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then
                    Exit Sub
                Else

                    ' Without Multiplo, plus adds 1. With Multiplo, it adds the row's MULTIPLO,
                    ' for example 6 + 6 = 12. When MULTIPLO is 0 or not numeric (Val gives 0), it
                    ' falls back to adding 1.
                    If Not Multiplo Then
                        Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) + 1
                    Else
                        If Val(Grid.Item(Grid.Columns("MULTIPLO").Index, Grid.CurrentRow.Index).Value) <> 0 Then
                            Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) + Val(Grid.Item(Grid.Columns("MULTIPLO").Index, Grid.CurrentRow.Index).Value)

                        Else
                            Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) + 1

                        End If
                    End If

                    ' The code's policies are cleared and the row is recomputed before Totales, so
                    ' the totals include the new quantity.
                    Dim ID As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    BorraPoliticas(ID)
                    Calculos(Grid.CurrentRow.Index, True)
                    Totales()
                End If
            End If
        ElseIf e.KeyCode = Keys.Subtract Then


            ' Minus reads the same BLOQUEARMAS key as plus, so one setting blocks both keys.
            Dim BloquearMenos As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "BLOQUEARMAS", False)
            If BloquearMenos Then
                Exit Sub
            End If

            ' Guards against pressing minus with no current cell, since the lines below index by
            ' CurrentCell.RowIndex.
            If Grid.CurrentCell Is Nothing Then Exit Sub

            If Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "X" Or Grid.Item("POLITICA", Grid.CurrentCell.RowIndex).Value = "K" Then
                Exit Sub
            End If

            ' Without Multiplo, the quantity drops by 1 only while it is above 1, for example 2
            ' becomes 1. At 1 nothing changes and no recalculation runs, because that work is
            ' inside the If.
            If Not Multiplo Then
                If Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value > 1 Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - 1

                    Dim ID As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    BorraPoliticas(ID)
                    Calculos(Grid.CurrentRow.Index, True)
                    Totales()
                End If
            ElseIf Multiplo Then
                ' With Multiplo, the multiple is subtracted only while the quantity exceeds it,
                ' for example 12 - 6 = 6. At 6 the quantity stays, so it never drops below one
                ' multiple. With MULTIPLO 0, the step is 1 with a floor of 1.
                If Val(Grid.Item(Grid.Columns("MULTIPLO").Index, Grid.CurrentRow.Index).Value) <> 0 Then
                    If Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) > Val(Grid.Item(Grid.Columns("MULTIPLO").Index, Grid.CurrentRow.Index).Value) Then
                        Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - Val(Grid.Item(Grid.Columns("MULTIPLO").Index, Grid.CurrentRow.Index).Value)
                    End If
                Else
                    If Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value > 1 Then
                        Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - 1
                    End If
                End If

                ' In the Multiplo branch, recalculation runs even when neither subtraction
                ' applied.
                Dim ID As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                BorraPoliticas(ID)
                Calculos(Grid.CurrentRow.Index, True)
                Totales()
            End If

        ElseIf e.KeyCode = Keys.Multiply Then

            ' COMODINPOS must be enabled in Conf.ini, and only a row whose CODIGO is "*" gets its
            ' description edited. The new text is written only when frmDescripcion returns Ok.
            Dim ComodinPOS As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "COMODINPOS", False)

            If ComodinPOS = False Then Exit Sub
            If Grid.CurrentRow Is Nothing Then Exit Sub

            If Grid.Item("CODIGO", Grid.CurrentRow.Index).Value = "*" Then

                Dim form As frmDescripcion
                form = New frmDescripcion
                form.Descripcion = Grid.Item("DESCRIPCION", Grid.CurrentRow.Index).Value
                form.ShowDialog()
                If form.Ok Then Grid.Item("DESCRIPCION", Grid.CurrentRow.Index).Value = form.Descripcion
            End If

        End If

    End Sub


    ''' <summary>
    ''' PV is set on every edit attempt, including cancelled ones. With Multiplo on, all direct cell
    ''' edits are cancelled, so quantities change only through the keys that respect multiples.
    ''' Otherwise only CANTIDAD can be edited.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        PV = True

        Try
            If Multiplo Then
                e.Cancel = True
                Exit Sub
            End If

            Dim showName As String = Grid.Columns(e.ColumnIndex).Name

            If showName <> "CANTIDAD" Then
                e.Cancel = True

                ' CantidadOriginal is recorded from the row's CANTIDAD only when the edit is
                ' cancelled for a column other than CANTIDAD.
                CantidadOriginal = Grid.Item("CANTIDAD", e.RowIndex).Value


            End If
        Catch ex As Exception

        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Returns at once when Retiros is False. Otherwise it compares the net cash for the date, till
    ''' and user against MontoRetiro.
    ''' </summary>
    Private Sub MensajeRetiro()
        Dim OblogarRetiro As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "OBLIGARRETIRO", False)


        If Not Retiros Then
            Exit Sub
        End If

        Dim filtros As String = ""
        Dim Fecha As String = Format(txtFecha.Fecha, "yyyyMMdd")

        ' Till and user conditions are added only when those boxes are non-empty. Single quotes in
        ' the user name are doubled so the SQL literal stays closed.
        If Len(txtCaja.Texto) > 0 Then
            filtros = filtros & " AND dbo.INGRESOS_EGRESOS.CAJA=" & Val(txtCaja.Texto)
        End If

        If Len(txtUsuario.Texto) > 0 Then
            filtros = filtros & " AND dbo.INGRESOS_EGRESOS.USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If

        Dim Cad As String
        ' First sum: all EFECT (cash) movements on the form's date, with the date formatted as
        ' yyyyMMdd.
        Cad = "SELECT SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO  " & _
                        " FROM dbo.INGRESOS_EGRESOS " & _
                        " WHERE dbo.INGRESOS_EGRESOS.CONCEPTO='EFECT' AND   " & _
                        " dbo.INGRESOS_EGRESOS.FECHA = '" & Fecha & "' " & filtros


        Dim Nota As New clsNotas
        Dim dt As New DataTable

        dt = Nota.LeerSQL(Cad)

        Dim Monto As Double

        ' SUM returns NULL when no rows match, and that case is treated as 0.
        If Not dt(0)(0) Is DBNull.Value Then
            Monto = dt(0)(0)
        Else
            Monto = 0
        End If

        ' Second sum: movements with other concepts and an empty REFERENCIA. This query always
        ' filters by till and user, and an empty till becomes 0 through Val.
        Cad = "SELECT    SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " & _
               "FROM INGRESOS_EGRESOS WHERE " & _
               "FECHA = '" & Fecha & "'  " & _
               " AND CAJA = " & Val(txtCaja.Texto) & " AND USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' AND CONCEPTO<>'EFECT' AND REFERENCIA=''"

        dt = Nota.LeerSQL(Cad)

        If Not dt(0)(0) Is DBNull.Value Then
            ' The absolute value is subtracted, so these movements reduce the cash whatever their
            ' sign. For example, EFECT 5000 with others totalling -1200 gives 3800.
            Monto = Monto - Math.Abs(dt(0)(0))
        End If

        ' With MontoRetiro 3000, 3800 shows the non-modal frmMensaje and counts an alert. From the
        ' second consecutive alert on, with OBLIGARRETIRO set, code entry and closing are
        ' disabled. Falling to or below the limit resets the count and re-enables both.
        If Monto > MontoRetiro Then
            FMensajeRetiro = New frmMensaje
            FMensajeRetiro.Show()
            AlertasRetiro += 1
            If AlertasRetiro >= 2 Then
                If OblogarRetiro Then
                    txtCodigo.Enabled = False
                    btnCerrar.Enabled = False
                    lblMensaje.Visible = True
                    lblMensaje.Text = "DEBES REALIZAR UN RETIRO PARA CONTINUAR"
                End If
            End If
        Else
            AlertasRetiro = 0
            lblMensaje.Visible = False
            txtCodigo.Enabled = True
            btnCerrar.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Shows the text in lblMensaje and starts tmrMensaje.
    ''' </summary>
    Private Sub Mensajito(ByVal Texto As String)
        lblMensaje.Text = Texto
        lblMensaje.Visible = True
        tmrMensaje.Enabled = True
    End Sub
    ''' <summary>
    ''' One-shot timer that turns itself off on its first tick and then focuses the first entry box.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False

        If PrimeroCantidad Then
            txtCantidad.Enfoca()
        Else
            txtCodigo.Enfoca()
        End If

    End Sub
    ''' <summary>
    ''' Handles btnPedidos, and its behaviour depends on the button caption. For "Devoluciones", the
    ''' DEVOLUCIONES key in Ticket.ini is the password. When that key is empty, no password is
    ''' asked.
    ''' </summary>
    Private Sub btnDevoluciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPedidos.Click

        If btnPedidos.Text = "Devoluciones" Then

            Dim RUTAIMP As String
            RUTAIMP = AppPath()
            RUTAIMP = RUTAIMP & "\Ticket.ini"
            Dim CLAVE As String
            CLAVE = ObtenerDatosIni(RUTAIMP, "DATOS", "DEVOLUCIONES", "")
            If Len(CLAVE) = 0 Then
            Else
                Dim form As New frmClavel
                form.ShowDialog()
                Dim CLAVEESCRITA As String
                CLAVEESCRITA = form.Clave
                ' A blank or mismatched entry in frmClavel cancels silently, without opening the
                ' returns form.
                If CLAVEESCRITA = "" Then Exit Sub
                If CLAVE <> CLAVEESCRITA Then Exit Sub
            End If


            Dim form2 As New clsFacturas.frmDevoluciones
            form2.ShowDialog()
        Else

            ' For any other caption, the form held in f is shown, refilled with Llenado and
            ' brought to the front.
            f.Show()
            f.Llenado()
            f.BringToFront()
        End If


    End Sub



    Private Sub btnRetiroSimple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetiroSimple.Click

        Dim form As New frmIngresosEgresos

        form.ShowDialog()

        ' MensajeRetiro is recomputed after the withdrawal dialog closes, so a withdrawal that
        ' lowers the net cash re-enables code entry. Focus moves only if the box is enabled.
        MensajeRetiro()

        If txtCodigo.Enabled Then
            txtCodigo.Enfoca()
        End If

    End Sub

    Private Sub btnRetiroDetallado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetiroDetallado.Click

        Dim form As New frmAutoretiro

        form.ShowDialog()

        ' MensajeRetiro is recomputed after the detailed withdrawal dialog, with the same
        ' unlocking and focus rule as the simple withdrawal.
        MensajeRetiro()

        If txtCodigo.Enabled Then
            txtCodigo.Enfoca()
        End If
    End Sub

    Private Sub btnCorteY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCorteY.Click
        ' Requires the CorteY access and is refused while the current sale total is above zero.
        If Not Acceso.Acceso(IDAcceso.CorteY, True, "") Then Exit Sub

        If txtTotal.Valor > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If

        ' CORTE2021 is checked first, then CORTE2020. When neither is set, frmCorteY2019 is used.
        Dim Corte2021 As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CORTE2021", False)

        If Corte2021 Then

            Dim form As New frmCorteY2021
            form.ShowDialog()

            ' After an accepted cut, CambiazoUsuario runs. If FONDOCAJA is set, ValidaFondoCaja
            ' checks the cash float next.
            If form.Ok Then
                CambiazoUsuario()
                Dim fondocaja As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FONDOCAJA", False)
                If fondocaja Then
                    ValidaFondoCaja()
                End If
            End If

            txtCodigo.Enfoca()
            Exit Sub
        End If

        Dim COrte2020 As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CORTE2020", False)

        If COrte2020 Then

            Dim form As New frmCorteY2020
            form.ShowDialog()

            If form.Ok Then
                CambiazoUsuario()
                Dim fondocaja As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FONDOCAJA", False)
                If fondocaja Then
                    ValidaFondoCaja()
                End If
            End If

            txtCodigo.Enfoca()
            Exit Sub
        End If


        Dim COrte2019 As Boolean = True

        If COrte2019 Then
            Dim form As New frmCorteY2019
            form.ShowDialog()
            ' In the frmCorteY2019 path, an accepted cut only runs CambiazoUsuario, without the
            ' FONDOCAJA check.
            If form.Ok Then CambiazoUsuario()
            txtCodigo.Enfoca()
        Else


            Dim COrte2018 As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CORTE2018", False)
            If COrte2018 Then
                Dim form As New frmCorteAltalix
                form.ShowDialog()
                If form.SehizoCorte Then
                    'Botonera
                    txtCodigo.Enabled = False
                    btnPedidos.Enabled = False
                    btnRetiroSimple.Enabled = False
                    btnRetiroDetallado.Enabled = False
                    btnAbonoCxC.Enabled = False
                    btnCorteY.Enabled = False
                    btnCorteZ.Enabled = True
                    btnCFDI.Enabled = False
                    btnConsultaTicket.Enabled = False


                End If
                txtCodigo.Enfoca()
            Else


                Dim clsPOS As New clsPOS
                clsPOS.CorteY(False)
                clsPOS = Nothing


            End If



        End If
    End Sub

    Private Sub btnCorteZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCorteZ.Click

        ' Requires access 657 and is refused while a sale total above zero is in progress.
        If Not Acceso.Acceso(657, True, "") Then Exit Sub

        If txtTotal.Valor > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Z mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If

        Dim corte2019 As Boolean = True

        If corte2019 Then
            Dim form As New frmCorteZ2019
            form.ShowDialog()
            ' After a completed Z cut, code entry and the sale, cash, cut and invoice buttons are
            ' disabled before CambiazoUsuario runs, so no further sales can be recorded on the
            ' form.
            If form.SehizoCorte Then
                'Botonera
                txtCodigo.Enabled = False
                btnPedidos.Enabled = False
                btnRetiroSimple.Enabled = False
                btnRetiroDetallado.Enabled = False
                btnAbonoCxC.Enabled = False
                btnCorteY.Enabled = False
                btnCorteZ.Enabled = False
                btnCFDI.Enabled = False
                btnConsultaTicket.Enabled = False
                btnGrabar.Enabled = False
                btnPedidos.Enabled = False
                btnRetiroSimple.Enabled = False
                btnRetiroDetallado.Enabled = False
                btnCreditos.Enabled = False
                btnAbonoCxC.Enabled = False
                btnCorteY.Enabled = False
                btnCorteZ.Enabled = False
                btnCFDI.Enabled = False

                CambiazoUsuario()

            End If
        Else


            Dim COrte2018 As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CORTE2018", False)
            If COrte2018 Then
                Dim form As New frmCorteAltalix
                form.CORTEZ = True
                form.ShowDialog()
                If form.SehizoCorte Then
                    'Botonera
                    txtCodigo.Enabled = False
                    btnPedidos.Enabled = False
                    btnRetiroSimple.Enabled = False
                    btnRetiroDetallado.Enabled = False
                    btnAbonoCxC.Enabled = False
                    btnCorteY.Enabled = False
                    btnCorteZ.Enabled = False
                    btnCFDI.Enabled = False
                    btnConsultaTicket.Enabled = False
                End If
            Else

                Dim clsPOS As New clsPOS

                clsPOS.CorteZ(False)
                clsPOS = Nothing
            End If
        End If
    End Sub

End Class
