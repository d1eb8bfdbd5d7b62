''' <summary>
''' The controls of the keyboard POS: Grabar starts the payment (as F9), Usuarios switches
''' the cashier, Imprimir reprints the ticket on screen, the ID box and its button load a ticket, the customer
''' box looks the customer up, the general discount recalculates the lines, column widths and the splitter are
''' kept in POS.ini / Tema.ini, Esc in the payment box gives the note back, tmrTA waits for the air-time sale and the
''' F4 price list gives the line the chosen price.
''' </summary>
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        TerminaNota()
    End Sub

    Private Sub btnCambio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCambio.Click
        CambiazoUsuario()
    End Sub

    ''' <summary>Reprints the ticket loaded on screen; with none loaded there is nothing to print.</summary>
    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If ID = 0 Then Exit Sub
        Imprimir()
    End Sub

    ''' <summary>Loads the ticket whose ID is typed (the ID printed on it).</summary>
    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShow.Click
        If Len(txtID.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el número de Referencia ID.", "", True, False, True)
            txtID.Enfoca()
            Exit Sub
        End If
        ID = Val(txtID.Texto)
        CargarNota(ID)
    End Sub

    Private Sub txtID_Avanza() Handles txtID.Avanza
        If Len(txtID.Texto) = 0 Then Exit Sub
        btnShow.PerformClick()
    End Sub

    Private Sub txtID_KeyPush(ByVal e As KeyEventArgs) Handles txtID.KeyPush
        If e.KeyCode = Keys.Escape Then txtID.Texto = "" : Grid.Focus()
    End Sub

    Private Sub tmrID_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrID.Tick
        tmrID.Enabled = False
        If txtID.Visible Then txtID.Enfoca()
    End Sub

    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        Grid.Focus()
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        With New clsClientes.clsClientes
            .Mostrar()
            If .OK Then txtCliente.Texto = .Clave
        End With
        DatosCliente()
        txtCliente.Enfoca()
    End Sub

    ''' <summary>Edits the customer on the note (access 1102).</summary>
    Private Sub btnCliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        If Not Acceso.Acceso(Modulos.actualizacionCliente, True, "") Then Exit Sub
        Dim cCli As New clsClientes.clsClientes
        cCli.EditarCliente(txtCliente.Texto, False)
        DatosCliente()
    End Sub

    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza
        RecalcularTodo()
        Grid.Focus()
    End Sub

    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        RecalcularTodo()
    End Sub

    ''' <summary>Esc while paying gives the note back for more lines.</summary>
    Private Sub txtPago_KeyPush(ByVal e As KeyEventArgs) Handles txtPago.KeyPush
        If e.KeyCode <> Keys.Escape Then Exit Sub
        txtPago.Valor = 0
        DescongelaXpago()
        Grid.Focus()
    End Sub

    ''' <summary>The width the cashier gives a column is the one AjustaGrid reads from POS.ini next time.</summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\POS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If Not PVez Then Exit Sub
        EscribirDatosIni(AppPath() & "\Tema.ini", "PANEL", "ANCHO", SplitContainer1.SplitterDistance)
    End Sub

    ''' <summary>TA.exe clears Conf.ini VENDIENDOTA when its sale ends; then the note opens again.</summary>
    Private Sub tmrTA_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTA.Tick
        If CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDIENDOTA", "False")) Then Exit Sub
        tmrTA.Enabled = False
        Me.Cursor = Cursors.Default
        DescongelaXpago()
    End Sub

    ''' <summary>The F4 price list: Enter or a double click puts the chosen level's price on the line; Esc or leaving it closes it.</summary>
    Private Sub gridPrecios_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.DoubleClick
        PrecioElegido()
    End Sub

    Private Sub gridPrecios_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gridPrecios.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            PrecioElegido()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            gridPrecios_LostFocus(gridPrecios, EventArgs.Empty)
        End If
    End Sub

    Private Sub gridPrecios_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.LostFocus
        panelPrecios.Visible = False
        Grid.Enabled = True
        Grid.Focus()
    End Sub

    Private Sub PrecioElegido()
        If gridPrecios.CurrentRow Is Nothing Then Exit Sub
        Grid(Grid.Columns("PRECIO").Index, RengloPrecios).Value = gridPrecios(0, gridPrecios.CurrentRow.Index).Value
        Calculos(RengloPrecios)
        Totales()
        gridPrecios_LostFocus(gridPrecios, EventArgs.Empty)
    End Sub

End Class
