''' <summary>
''' Closes a sale on credit. The caller sets TotalAPagar before showing the dialog, and the user
''' picks or types a customer key. Leaving that field runs DatosCliente, which reads the customer's
''' name and lists their unpaid credit tickets with a summed balance. Accepting checks the customer
''' and the partial payment, writes both into formPos fields and hides the dialog so the caller can
''' read Ok and Cliente. Closing instead calls formPos.DescongelaXpago and stops its credit-payment
''' timer.
''' </summary>
Public Class frmCreditazo
    ''' <summary>
    ''' Becomes True only after btnAceptar_Click passes every check.
    ''' </summary>
    Public Ok As Boolean = False
    Public Cliente As String
    Public TotalAPagar As Double
    Public Pago As Double

    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        ' Moves focus on as a Tab would, which fires txtLostFocus and so the customer lookup.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        ' The dialog hides while the customer search is shown, and the key is copied only when the
        ' search reports OK.
        Me.Hide()
        Dim cCli As New clsClientes.clsClientes
        With cCli
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        cCli = Nothing
        Me.Show()
        txtCliente.Enfoca()
    End Sub

    Private Sub txtCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub
    Private Sub DatosCliente()
        Dim SaldoTickets As Double = 0

        Try
            ' With an empty key nothing is read, and Exit Sub also skips the txtSaldoTotal update
            ' at the end, leaving the earlier grid and balance shown.
            If Len(txtCliente.Texto) = 0 Then
                txtNombreCliente.Texto = ""
                btnCliente.Enabled = False
                Exit Sub
            End If
            Dim cAp As New clsConexiones.clsConexiones
            Dim cnn As New SqlClient.SqlConnection
            cAp.Conexion(cnn)

            ' Apostrophes in the key are doubled so the value stays inside the SQL string literal.
            Dim Sql As String = "SELECT NOMBRE, " & _
                                " SALDO, LIM_CREDITO " & _
                                "FROM CLIENTES " & _
                                "WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'"
            Dim tbl As DataTable = cAp.LeerSQL(Sql, cnn)

            ' An unknown key shows a message, sets an error icon on the field and empties the name
            ' and the grid.
            If tbl.Rows.Count = 0 Then
                cnn.Close()
                Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                txtNombreCliente.Texto = ""
                Grid.DataSource = Nothing
            Else

                Dim row As DataRow = tbl.Rows(0)
                txtNombreCliente.Texto = (row!NOMBRE)
                btnCliente.Enabled = True

                If Len(txtNombreCliente.Texto) > 0 Then
                    cnn.Close()
                    btnCliente.Enabled = True
                    ' Lists only credit tickets that are not fully paid, with SALDO worked out per
                    ' row as TOTAL - PAGO, so a total of 500 with 200 paid shows 300.
                    tbl = cAp.LeerSQL("SELECT FECHA, FOLIO, CAJA, TOTAL - PAGO AS [SALDO] FROM CABEZAS WHERE CLIENTE='" & Replace(txtCliente.Texto, "'", "''") & "' AND FORMA_PAGO='CRED' AND PAGO<TOTAL", cnn)
                    Grid.DataSource = tbl
                    Grid.Refresh()
                    cnn.Close()
                    ' Formats are set after binding, because the grid has these columns only once
                    ' DataSource is assigned.
                    Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                    Grid.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
                    Grid.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Grid.Columns("FOLIO").Width = 50
                    Grid.Columns("CAJA").Width = 30
                    ErrorProvider1.Clear()
                    ' Adds up the SALDO column: rows of 300 and 150.5 give 450.5.
                    For t = 0 To Grid.Rows.Count - 1
                        SaldoTickets += Val(Grid.Item(Grid.Columns("SALDO").Index, t).Value)
                    Next

                Else : End If
            End If

        Catch ex As Exception
            ' Any failure during the lookup resets the name, button and grid, and the balance then
            ' shows 0.
            SaldoTickets = 0
            txtNombreCliente.Texto = ""
            btnCliente.Enabled = False
            Grid.DataSource = Nothing
            ErrorProvider1.SetError(txtCliente, ex.Message)
            Mensaje.Mensaje("No se pudieron leer los datos del cliente " & txtCliente.Texto & ": " & ex.Message, "", True, False, True)
        End Try
        txtSaldoTotal.Valor = SaldoTickets

    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        ' The permission check comes before any other check.
        If Not Acceso.Acceso(Modulos.actualizacionCliente, True, "") Then Exit Sub
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        Me.Hide()
        Dim cCli As New clsClientes.clsClientes
        cCli.EditarCliente(txtCliente.Texto, False)
        Me.Show()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click



        ' The counter customer key MOSTR cannot buy on credit.
        If txtCliente.Texto = "MOSTR" Then
            Mensaje.Mensaje("Al cliente MOSTR [Mostrador] no se le pueden realizar ventas a crédito.", "", True, False, True)

            Exit Sub
        End If

        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No has especificado un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        ' A partial payment equal to the total is accepted: with a total of 100, 100 passes and
        ' 100.01 is rejected.
        If txtParcial.Valor > TotalAPagar Then
            Mensaje.Mensaje("El pago parcial no puede ser mayor que el total.", "", True, False, True)
            txtParcial.Enfoca()
            Exit Sub
        End If

        Ok = True
        Cliente = txtCliente.Texto

        ' Pushes the chosen customer, the paid flag and the partial amount straight into the POS
        ' form.
        formPos.txtCliente.Texto = Cliente
        formPos.txtNombreCliente.Texto = txtNombreCliente.Texto

        formPos.ClienteCredito = Cliente
        formPos.TicketPagado = True
        formPos.Pagado = txtParcial.Valor
        ' Hides the dialog rather than closing it, so the caller can still read Ok and Cliente.
        Me.Hide()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Cancelling hands control back to the POS form and stops its credit-payment timer.
        formPos.DescongelaXpago()
        formPos.tmrRevisaPagoCredito.Enabled = False
        Me.Close()
    End Sub
    Private Sub frmCreditazo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and turned into a Tab, so it moves between fields.
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub frmCreditazo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Shows the total with thousands separators and two decimals, so 1234.5 becomes 1,234.50.
        lblTotalpagar.Text = Format(TotalAPagar, "#,##0.00")
    End Sub

End Class
