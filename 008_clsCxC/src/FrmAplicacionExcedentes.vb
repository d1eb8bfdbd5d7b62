''' <summary>
''' Applies the excess (negative balance) of one customer receivable document to another customer
''' document. On load it fills the charge and credit concept lists and defaults the date. Picking a
''' customer fills the name. Picking the target reference and the excess reference opens reference
''' dialogs, and leaving each field loads that document's date, charge, credit and balance. Accept
''' validates the choices and the amount, then writes two mirrored movements in one transaction. It
''' then locks the form and, when cloud mode is on, pushes pending movements.
''' </summary>
Public Class frmAplicacionExcedentes
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmAplicacionExcedentes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim clsConexion As New clsConexiones.clsConexiones, sqlConn As New SqlClient.SqlConnection
        ' If no connection can be opened, the handler returns with both concept lists empty, so
        ' Accept can never pass its concept checks.
        If Not clsConexion.Conexion(sqlConn) Then Exit Sub
        Dim dtConceptos As New DataTable
        Dim drConcepto As DataRow
        ' Only concepts flagged both as charge and as requiring a previous document are offered.
        ' The credit list below uses the same rule with the ABONO flag.
        Dim strSQL As String = "Select Concepto from Conceptos_cxc where CARGO=1 AND REQUIERE_PREVIO=1 ORDER BY CONCEPTO"
        dtConceptos = clsConexion.LeerSQL(strSQL, sqlConn)
        For Each drConcepto In dtConceptos.Rows
            cboCargo.Items.Add(drConcepto(0))
        Next
        strSQL = "Select Concepto from Conceptos_cxc where ABONO=1 AND REQUIERE_PREVIO=1 ORDER BY CONCEPTO"
        dtConceptos = clsConexion.LeerSQL(strSQL, sqlConn)
        For Each drConcepto In dtConceptos.Rows
            cboAbono.Items.Add(drConcepto(0))
        Next
        ' The connection is closed before the date default is set; that default does not use this
        ' connection.
        sqlConn.Close()
        'DEFAULT
        txtFecha.Fecha = DameFecha()
    End Sub
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim ayuda As New AyudaClientes.clsAyudaClientes
        With ayuda
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
            End If
        End With
        ayuda = Nothing
        txtCliente.Enfoca()
        ayuda = Nothing
    End Sub
    Private Sub txtReferencia_btnClick() Handles txtReferencia.btnClick
        ' An empty name means the customer code never resolved, so references are not listed until
        ' a valid customer has been looked up.
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un proveedor valido para ver sus referencias.", vbInformation)
            txtCliente.Enfoca()
            Exit Sub
        End If
        Dim frm As New frmReferenciasCxC
        frm.Cliente = txtCliente.Texto
        frm.txtCliente.Texto = txtCliente.Texto
        frm.txtNombreCliente.Texto = txtNombreCliente.Texto
        ' This dialog picks the document that receives the excess. The excess-side dialog below
        ' sets Excendente and clears this flag instead.
        frm.AAplicarExcendente = True
        frm.ShowDialog()
        If frm.Ok Then
            txtReferencia.Texto = frm.Referencia
            txtReferencia.Enfoca()
        End If
        frm = Nothing
    End Sub
    Private Sub txtReferenciaExcedente_btnClick() Handles txtReferenciaExcedente.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un proveedor valido para ver sus referencias.", vbInformation)
            txtCliente.Enfoca()
            Exit Sub
        End If
        Dim frm As New frmReferenciasCxC
        frm.Excendente = True
        frm.AAplicarExcendente = False
        frm.Cliente = txtCliente.Texto
        frm.txtCliente.Texto = txtCliente.Texto
        frm.txtNombreCliente.Texto = txtNombreCliente.Texto
        frm.ShowDialog()
        If frm.Ok Then
            txtReferenciaExcedente.Texto = frm.Referencia
            txtReferenciaExcedente.Enfoca()
        End If
        frm = Nothing
    End Sub
    Private Sub txtReferencia_txtLostFocus() Handles txtReferencia.txtLostFocus
        ' Clearing the reference zeroes the amounts but leaves the date field as it was.
        If Len(txtReferencia.Texto) = 0 Then
            txtAplicarCargo.Valor = 0
            txtAplicarAbono.Valor = 0
            txtAplicarSaldo.Valor = 0
            Exit Sub
        End If
        ' When the picker button is hidden the lookup is skipped, and the fields keep whatever
        ' they already hold.
        If Not txtReferencia.ButtonVisible Then Exit Sub
        Dim clsProcedure As New clsProcedures.clsProcedures
        Dim drReferencia As DataRow
        drReferencia = clsProcedure.BuscaReferencia(txtCliente.Texto, txtReferencia.Texto, True, False)
        clsProcedure = Nothing
        ' A row with a null FECHA is how a missing reference, or one that belongs to another
        ' customer, is recognised here.
        If Not drReferencia.IsNull("FECHA") Then
            txtFechaAplicar.Fecha = drReferencia("FECHA")
            txtAplicarAbono.Valor = drReferencia("ABONO")
            txtAplicarCargo.Valor = drReferencia("CARGO")
            txtAplicarSaldo.Valor = drReferencia("SALDO")
        Else
            MsgBox("NO SE ENCONTROL EL NUMERO DE REFERENCIA O EL PROVEEDOR NO CORRESPONDE A ESA REFERENCIA.", vbInformation)
        End If
    End Sub

    Private Sub txtReferenciaExcedente_txtLostFocus() Handles txtReferenciaExcedente.txtLostFocus
        If Len(txtReferenciaExcedente.Texto) = 0 Then
            txtCargo.Valor = 0
            txtAbono.Valor = 0
            txtSaldo.Valor = 0
            Exit Sub
        End If
        If Not txtReferenciaExcedente.ButtonVisible Then Exit Sub
        Dim clsProcedure As New clsProcedures.clsProcedures
        Dim drReferencia As DataRow
        drReferencia = clsProcedure.BuscaReferencia(txtCliente.Texto, txtReferenciaExcedente.Texto, True, False)
        clsProcedure = Nothing
        ' These fields describe the excess document, and txtSaldo is what Accept checks the
        ' applied amount against.
        If Not drReferencia.IsNull("FECHA") Then
            txtFechaCargo.Fecha = drReferencia("FECHA")
            txtAbono.Valor = drReferencia("ABONO")
            txtCargo.Valor = drReferencia("CARGO")
            txtSaldo.Valor = drReferencia("SALDO")
        Else
            MsgBox("NO SE ENCONTROL EL NUMERO DE REFERENCIA O EL PROVEEDOR NO CORRESPONDE A ESA REFERENCIA.", vbInformation)
        End If
    End Sub
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        ' Clearing the name here also blocks both reference pickers until a customer is entered
        ' again.
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Texto = ""
            txtNombreCliente.Texto = ""
            Exit Sub
        End If

        Dim clsProcedure As New clsProcedures.clsProcedures
        Dim drCliente As DataRow
        drCliente = clsProcedure.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
        txtNombreCliente.Texto = drCliente("NOMBRE")
        clsProcedure = Nothing
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboCargo.SelectedIndex = -1 Then
            MsgBox("Debes especificar el concepto del Cargo para el documento con excedente.", MsgBoxStyle.Information)
            cboCargo.Focus()
            Exit Sub
        End If
        If cboAbono.SelectedIndex = -1 Then
            MsgBox("Debes especificar el concepto del Abono para el documento a aplicar el excendente.", MsgBoxStyle.Information)
            cboAbono.Focus()
            Exit Sub
        End If
        ' The checks run in order: charge concept, credit concept, a non-zero amount, then an
        ' amount within the excess balance. The first failure stops the handler.
        If txtAbonos.Valor = 0 Then
            MsgBox("Debes especificar el monto a aplicar.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The limit is the size of the excess document's balance. With a balance of -500, an
        ' amount of 300 passes and 600 is rejected.
        If txtAbonos.Valor > Math.Abs(txtSaldo.Valor) Then
            MsgBox("No puedes aplicar un monto mayor al saldo negativo del documento referencia.", MsgBoxStyle.Information)
            txtAbonos.Focus()
            Exit Sub
        End If
        Dim clsConexion As New clsConexiones.clsConexiones, sqlConn As New SqlClient.SqlConnection
        If Not clsConexion.Conexion(sqlConn) Then Exit Sub
        ' Both movements share this transaction, so the charge and the credit are saved together
        ' or not at all.
        Dim sqlTrans As SqlClient.SqlTransaction = sqlConn.BeginTransaction("COMPRA")
        Dim clsCxC As New clsCxC
        Try
        ' A charge on the excess document that points to the target document, for the applied
        ' amount. The date fills both date arguments.
        Call clsCxC.CreaMovimientoCxCAtomico(sqlConn, sqlTrans, cboCargo.Text, GlobalUsuario, txtCliente.Texto, "", txtFecha.Fecha, txtFecha.Fecha, False, txtAbonos.Valor, txtReferenciaExcedente.Texto, txtReferencia.Texto, "EXCENDENTE", 0, False, False, "A", 0, False, "", "", False, "")
        ' The mirrored credit goes on the target document and points back to the excess document,
        ' for the same amount.
        Call clsCxC.CreaMovimientoCxCAtomico(sqlConn, sqlTrans, cboAbono.Text, GlobalUsuario, txtCliente.Texto, "", txtFecha.Fecha, txtFecha.Fecha, False, txtAbonos.Valor, txtReferencia.Texto, txtReferenciaExcedente.Texto, "EXCENDENTE", 0, False, False, "A", 0, False, "", "", False, "")
        Catch ex As Exception
            ' A failure in either call rolls back both movements. The form stays editable so the
            ' user can correct the data and retry.
            sqlTrans.Rollback()
            sqlConn.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        sqlTrans.Commit()
        sqlConn.Close()
        clsCxC = Nothing
        ' After a successful commit the inputs are locked, which stops the same excess from being
        ' applied twice from this form.
        btnAceptar.Enabled = False
        txtCliente.Enabled = False
        txtReferenciaExcedente.Enabled = False
        txtReferencia.Enabled = False
        cboCargo.Enabled = False
        cboAbono.Enabled = False
        modCxC.Mensaje.Mensaje("Aplicación de Excedentes realizada con Éxito.", "", True, False, True)

        ' The sync runs only after the commit, so a failed push does not undo the local movements.
        ' Only the "cannot connect to the remote server" reply is reported to the user.
        If modCxC.gloCLOUDCxC Then
            Dim RespuestaNube As clsSyncRenreRo.clsSyncRenreRo, MensajeDeNube As New clsSyncRenreRo.clsMensaje
            RespuestaNube = New clsSyncRenreRo.clsSyncRenreRo
            MensajeDeNube = RespuestaNube.EnviaCxCPendientes("")
            If MensajeDeNube.Mensaje = "No es posible conectar con el servidor remoto" Then
                modCxC.Mensaje.Mensaje("Error al enviar el(los) movimiento(s) de CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
            End If
        End If
    End Sub
End Class
