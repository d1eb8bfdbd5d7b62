''' <summary>
''' Dialog that records a bank account (bank RFC, bank name, account number and payment type) for
''' the account holder whose RFC and name the caller supplies. The caller sets the public fields
''' before showing the form, and Load copies them into the controls. Accept validates the inputs,
''' builds a one-row table and either inserts it or updates the row identified by IDCuenta. The
''' caller then reads Ok after the dialog closes. The radio handlers rewrite the length hint
''' according to Propia and the chosen payment type.
''' </summary>
Public Class frmCuentas
    ''' <summary>
    ''' Selects which set of account-length rules Accept enforces and whether lblPropia is shown.
    ''' </summary>
    Public Propia As Boolean
    Public Nombre As String
    Public RFC As String
    ''' <summary>
    ''' When True, Accept updates the existing row whose ID equals IDCuenta instead of inserting a
    ''' new one.
    ''' </summary>
    Public Editar As Boolean
    Public IDCuenta As Long
    ''' <summary>
    ''' Set to True only after a save reports more than zero affected rows; otherwise it keeps its
    ''' default of False.
    ''' </summary>
    Public Ok As Boolean

    ''' <summary>
    ''' Turns Enter into Tab so the user moves between fields; marking the event handled stops the
    ''' original Enter keystroke from reaching a control.
    ''' </summary>
    Private Sub frmCuentas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Reads the caller-set fields, so they must be assigned before the form is shown.
    ''' </summary>
    Private Sub frmCuentas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtRFCCliente.Texto = RFC
        lblNombre.Text = Nombre
        lblPropia.Visible = Propia
        If Propia Then
            lblRFC.Text = "RFC"
        End If
        If Not Propia Then
            lblLongitud.Text = "La longitud de la cuenta bancaria debe ser de 10, 16 o 18 digitos"
        Else
            lblLongitud.Text = "La longitud de la cuenta bancaria debe ser de 10 o 18 digitos"
        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the checks in order (bank RFC exactly 12 characters, non-empty bank name, then account
    ''' length). The first failure shows a message, focuses the offending field and exits without
    ''' saving.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtRFCBanco.Texto) <> 12 Then
            MsgBox("Debes especificar el RFC correcto del banco")
            txtRFCBanco.Enfoca()
            Exit Sub
        End If

        If Len(txtNombreBanco.Texto) = 0 Then
            MsgBox("Debes especificar el nombre del banco")
            txtNombreBanco.Enfoca()
            Exit Sub
        End If

        Dim lngLongitud As Integer = Len(txtNumeroCuenta.Texto)

        ' Example: a 16-digit account with Cheques selected is rejected when Propia is False,
        ' because only 11 or 18 is allowed, but it passes when Propia is True. If no payment type
        ' is checked, no length check runs.
        If Not Propia Then
            If radCheques.Checked Then
                If lngLongitud <> 11 And lngLongitud <> 18 Then
                    MsgBox("La longitud de la cuenta bancaria debe ser de 11 o 18 digitos")
                    txtNumeroCuenta.Enfoca()
                    Exit Sub
                End If
            ElseIf radTransferencia.Checked Then
                If lngLongitud <> 10 And lngLongitud <> 16 And lngLongitud <> 18 Then
                    MsgBox("La longitud de la cuenta bancaria debe ser de 10, 16 o 18 digitos")
                    txtNumeroCuenta.Enfoca()
                    Exit Sub
                End If
            ElseIf radTarjeta.Checked Then
                If lngLongitud <> 16 Then
                    MsgBox("La longitud de la cuenta Origen (Número de Tarjeta) debe ser de 16 digitos")
                    txtNumeroCuenta.Enfoca()
                    Exit Sub
                End If
            End If
        Else
            If radCheques.Checked Then
                If lngLongitud <> 10 And lngLongitud <> 11 And lngLongitud <> 15 And lngLongitud <> 16 And lngLongitud <> 18 Then
                    MsgBox("La longitud de la cuenta bancaria debe ser de 10, 11, 15, 16 o 18 digitos")
                    txtNumeroCuenta.Enfoca()
                    Exit Sub
                End If
            ElseIf radTransferencia.Checked Then
                If lngLongitud <> 10 And lngLongitud <> 18 Then
                    MsgBox("La longitud de la cuenta bancaria debe ser de 10 o 18 digitos")
                    txtNumeroCuenta.Enfoca()
                    Exit Sub
                End If
            ElseIf radTarjeta.Checked Then
                If lngLongitud <> 10 And lngLongitud <> 11 And lngLongitud <> 15 And lngLongitud <> 16 And lngLongitud <> 18 Then
                    MsgBox("La longitud de la cuenta bancaria debe ser de 10, 11, 15, 16 o 18 digitos")
                    txtNumeroCuenta.Enfoca()
                    Exit Sub
                End If
            End If
        End If

        Dim tabla As New DataTable
        Dim crear As New clsCrearTablas.clsCrearTablas

        ' The row is built from the table TablaCuentas returns, so the column names assigned below
        ' must exist in it.
        tabla = crear.TablaCuentas()

        Dim fila As DataRow
        fila = tabla.NewRow
        ' This is the holder's RFC passed in by the caller, not the bank's RFC.
        fila("RFC") = RFC
        fila("NOMBREBANCO") = txtNombreBanco.Texto
        fila("RFCBANCO") = txtRFCBanco.Texto
        fila("CUENTA") = txtNumeroCuenta.Texto
        ' Stores CH, TC or TR; if no option is checked, TIPO keeps the column's default value.
        If radCheques.Checked Then
            fila("TIPO") = "CH"
        ElseIf radTarjeta.Checked Then
            fila("TIPO") = "TC"
        ElseIf radTransferencia.Checked Then
            fila("TIPO") = "TR"
        End If
        tabla.Rows.Add(fila)

        Dim conex As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        ' The same connection is passed to whichever save call runs and is closed afterwards on
        ' both paths.
        conex.Conexion(cnn)
        Dim save As Integer
        If Not Editar Then
            save = conex.Grabar("CUENTAS", tabla, cnn)
        Else
            ' Updates the row whose ID column matches IDCuenta, passed as text.
            save = conex.Modificar(tabla, "CUENTAS", "ID", CStr(IDCuenta), cnn, False, False)
        End If

        cnn.Close()

        ' A count of zero or less shows nothing and leaves Ok unchanged. After an insert, Accept
        ' is disabled so a second click cannot add a duplicate row; after an edit, Escape is
        ' mapped to the close button.
        If save > 0 Then
            If Editar Then
                modCFDI.Mensaje.Mensaje("Cuenta editada con éxito.", "", True, False, True)
                Me.CancelButton = btnCerrar
            Else
                modCFDI.Mensaje.Mensaje("Cuenta registrada con éxito.", "", True, False, True)
                btnAceptar.Enabled = False
            End If
            Ok = True
        End If

    End Sub

    ''' <summary>
    ''' Shows the lengths accepted for Cheques, matching the rule Accept enforces.
    ''' </summary>
    Private Sub radCheques_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCheques.CheckedChanged
        If Not Propia Then
            lblLongitud.Text = "La longitud de la cuenta bancaria debe ser de 11 o 18 digitos"
        Else
            lblLongitud.Text = "La longitud de la cuenta bancaria debe ser de 10, 11, 15, 16 o 18 digitos"
        End If
    End Sub

    Private Sub radTransferencia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTransferencia.CheckedChanged
        If Not Propia Then
            lblLongitud.Text = "La longitud de la cuenta bancaria debe ser de 10, 16 o 18 digitos"
        Else
            lblLongitud.Text = "La longitud de la cuenta bancaria debe ser de 10 o 18 digitos"
        End If
    End Sub

    Private Sub radTarjeta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTarjeta.CheckedChanged
        If Not Propia Then
            lblLongitud.Text = "La longitud de la cuenta Origen (Número de Tarjeta) debe ser de 16 digitos"
        Else
            lblLongitud.Text = "La longitud de la cuenta bancaria debe ser de 10, 11, 15, 16 o 18 digitos"
        End If
    End Sub

    ''' <summary>
    ''' Opens the bank lookup dialog modally and copies its RFC and name only when the user
    ''' confirms. The dialog is disposed explicitly because a form shown with ShowDialog is not
    ''' disposed when it closes.
    ''' </summary>
    Private Sub txtRFCBanco_btnClick() Handles txtRFCBanco.btnClick
        Dim ayuda As New frmAyudaBancos
        ayuda.ShowDialog()
        If ayuda.Ok Then
            txtRFCBanco.Texto = ayuda.RFC
            txtNombreBanco.Texto = ayuda.Nombre
        End If
        ayuda.Dispose()
    End Sub

    Private Sub txtRFCBanco_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRFCBanco.Load

    End Sub
End Class
