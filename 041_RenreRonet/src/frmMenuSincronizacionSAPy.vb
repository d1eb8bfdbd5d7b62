''' <summary>
''' A menu form from which each synchronization screen (inventory, stock, clients, receivables,
''' suppliers, payables) is opened as a modal dialog. On load, each button is enabled from its own
''' global flag, and the branch's authentication result then decides whether any of them stay
''' usable.
''' </summary>
Public Class frmMenuSincronizacionSAPy

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnInventario_Click(sender As System.Object, e As System.EventArgs) Handles btnInventario.Click
        ' ShowDialog blocks until the sync screen closes, so only one sync screen can run from
        ' this menu at a time.
        Dim objInve = New frmSincronizarInveSAPy
        objInve.ShowDialog()
        objInve = Nothing
    End Sub

    Private Sub btnClientes_Click(sender As System.Object, e As System.EventArgs) Handles btnClientes.Click
        Dim objCliente = New frmSincronizaClientesSAPy
        objCliente.ShowDialog()
        objCliente = Nothing
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnSincronizarCxC.Click
        Dim objCxC = New frmSincronizarCxCSAPy
        objCxC.ShowDialog()
        objCxC = Nothing
    End Sub

    Private Sub btnProveedores_Click(sender As System.Object, e As System.EventArgs) Handles btnProveedores.Click
        Dim objProv = New frmSincronizarProveedoresSAPy
        objProv.ShowDialog()
        objProv = Nothing
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles btnExistencias.Click
        Dim objExis = New frmSincronizarExistSAPy
        objExis.ShowDialog()
        objExis = Nothing
    End Sub

    Private Sub btnSincronizarCxP_Click(sender As System.Object, e As System.EventArgs) Handles btnSincronizarCxP.Click
        Dim objSinCxP = New frmSincronizarCxPSAPy
        objSinCxP.ShowDialog()
    End Sub

    Private Sub frmMenuSincronizacionSAPy_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' These global flags give the starting state of each button. The authentication check
        ' below can only turn buttons off, never on.
        btnInventario.Enabled = gloCLOUDInventario
        btnExistencias.Enabled = gloCLOUDExist

        btnClientes.Enabled = gloCLOUDClientes
        btnSincronizarCxC.Enabled = gloCLOUDCxC

        btnProveedores.Enabled = gloCLOUDProveedores
        btnSincronizarCxP.Enabled = gloCLOUDCxP

        ' The branch signs in at the sync service (031 Autenticar, with the company and branch Parámetros keeps in
        ' Conf.ini); a branch the service refuses or can't reach syncs nothing from here.
        Dim Motivo As String = "La sucursal no fue autenticada en el servicio de sincronización. Revisa la empresa y la sucursal en Parámetros."
        Try
            Dim Sync As New clsSyncRenreRo.clsSyncRenreRo
            ' Any nonzero result from Autenticar counts as success and clears the reason. A result
            ' of 0 keeps the default message, which disables every button.
            If Sync.Autenticar() <> 0 Then Motivo = ""
        Catch ex As Exception
            ' The exception text replaces the default message, so the user sees the actual failure
            ' instead of the generic hint.
            Motivo = ex.Message
        End Try
        If Motivo <> "" Then
            Mensaje.Mensaje(Motivo, "", True, False, True)
            ' All six buttons are disabled here, overriding whatever the global flags enabled
            ' above.
            For Each Boton As Button In {btnInventario, btnExistencias, btnClientes, btnSincronizarCxC, btnProveedores, btnSincronizarCxP}
                Boton.Enabled = False
            Next
        End If
    End Sub
End Class
