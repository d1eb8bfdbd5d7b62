''' <summary>
''' Dialog that picks a customer by key, shows its name and RFC, and hands the confirmed key back to
''' the caller. A key can be loaded from Cliente when the form opens, typed in the box, or chosen
''' through the clsClientes search. Each of these paths runs DatosCliente, which reads the CLIENTES
''' row for that key and enables the edit button only when the customer is found. Accepting asks for
''' confirmation, then sets Ok and Cliente before the form closes.
''' </summary>
Public Class frmClienteCFDI

    ''' <summary>
    ''' Set to True only in btnAceptar_Click, so the caller can tell a confirmed choice from a
    ''' closed dialog.
    ''' </summary>
    Public Ok As Boolean
    ''' <summary>
    ''' Works both ways: the caller's key is loaded on Load, and the confirmed key is written back
    ''' on accept.
    ''' </summary>
    Public Cliente As String

    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        btnAceptar.Focus()
    End Sub

    ''' <summary>
    ''' Copies the key only when the search reports a selection; focus returns to the key box either
    ''' way.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim nCliente As New clsClientes.clsClientes
        With nCliente
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
                Call DatosCliente()
            End If
        End With
        txtCliente.Enfoca()
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        Call DatosCliente()
    End Sub

    ''' <summary>
    ''' An empty key clears the name, RFC and edit button without touching the database.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                txtNombreCliente.Texto = ""
                lblRFC.Text = ""
                btnCliente.Enabled = False
                Exit Sub
            End If
            Dim nConexiones As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection
            nConexiones.Conexion(Cnn)
            Dim Dt As DataTable
            ' Single quotes in the key are doubled so they stay inside the SQL string literal.
            Dt = nConexiones.LeerSQL("SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, PRECIO, RFC FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Cnn)
            If Dt.Rows.Count = 0 Then
                lblRFC.Text = ""
                Call Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ' This error mark stays until a later lookup finds a customer with a non-empty
                ' name.
                Me.ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                txtNombreCliente.Texto = ""
            Else
                Dim Dr As DataRow = Dt.Rows(0)
                lblRFC.Text = Dr("RFC")
                txtNombreCliente.Texto = Dr("NOMBRE")
                btnCliente.Enabled = True
                If Len(txtNombreCliente.Texto) > 0 Then
                    btnCliente.Enabled = True
                    Me.ErrorProvider1.Clear()
                End If
            End If
        Catch ex As Exception
            ' Any exception from the connection, query or field reads clears the data and disables
            ' editing, without a message.
            lblRFC.Text = ""
            txtNombreCliente.Texto = ""
            btnCliente.Enabled = False
        End Try

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Nothing can be accepted until a customer has been found; the prompt shows the name
        ' followed by the RFC in brackets.
        If Len(txtNombreCliente.Texto) = 0 Then Exit Sub
        If Not Mensaje.Mensaje(txtNombreCliente.Texto & "[" & lblRFC.Text & "]", "¿Es correcto el nombre del cliente?", True, True, True) Then Exit Sub
        Me.Ok = True
        Me.Cliente = txtCliente.Texto
        Me.Close()
    End Sub

    Private Sub frmClienteCFDI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCliente.Texto = Cliente
        Call DatosCliente()
    End Sub

    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        ' Editing requires the actualizacionCliente access right, then a key, then a customer that
        ' was found.
        If Not Acceso.Acceso(Modulos.actualizacionCliente, True, "") Then Exit Sub
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If
        If Len(txtNombreCliente.Texto) = 0 Then
            Call Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        Dim nCliente As New clsClientes.clsClientes
        With nCliente
            .EditarCliente(txtCliente.Texto, False)
        End With

    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub
End Class
