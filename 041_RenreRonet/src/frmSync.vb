''' <summary>
''' Edits the single row of sync options kept in table SINCRONIZAR through pairs of checkboxes: a
''' main box and a companion box. On load the stored row fills the checkboxes. While the form is
''' open, each main box's CheckedChanged handler enables its companion and clears it when the main
''' box is unchecked. Accept builds a row from the checkboxes and replaces the table's contents with
''' it. It then copies the same values into the gloCLOUD globals and writes them to Cloud.ini.
''' </summary>
Public Class frmSync

    Private Sub btnAceptar_Click(sender As System.Object, _
                                 e As System.EventArgs) _
                                 Handles btnAceptar.Click

        ' TablaSync supplies the table whose columns are addressed by name below; a name missing
        ' from its schema makes the assignment throw, and Grabar stores it under SINCRONIZAR, so
        ' the names must match that table too.
        Dim cCrearTablas As New clsCrearTablas.clsCrearTablas

        Dim DtSync As DataTable = cCrearTablas.TablaSync()
        Dim DrSync As DataRow

        ' NewRow only creates a detached row with the table's schema; it joins DtSync at Rows.Add
        ' further down.
        DrSync = DtSync.NewRow

        ' The companion values come straight from the UI, where the handlers below clear each
        ' companion whenever its main box is unchecked.
        DrSync("CLIENTES") = chkClientes.Checked
        DrSync("CAMBIOCLIENTE") = chkCadaCliente.Checked

        DrSync("PROVEEDORES") = chkProveedores.Checked
        DrSync("CAMBIOPROVEEDOR") = chkCadaProveedor.Checked

        DrSync("INVENTARIO") = chkInventario.Checked
        DrSync("CAMBIOINVENTARIO") = chkCadaInv.Checked

        DrSync("EXISTENCIAS") = chkExistencias.Checked
        DrSync("CAMBIOEXISTENCIA") = chkCadaExist.Checked

        DrSync("CXC") = chkCxC.Checked
        DrSync("CADACXC") = chkCadaCxC.Checked

        DrSync("CXP") = chkCxP.Checked
        DrSync("CADACXP") = chkCadaCxP.Checked

        DrSync("CORTES") = chkCortes.Checked
        DrSync("CADACORTE") = chkCadaCorte.Checked

        DtSync.Rows.Add(DrSync)

        Dim cCnnLocal As New clsConexiones.clsConexiones
        Dim CnnLocal As New SqlClient.SqlConnection

        'ACTUALIZAR DATOS EN LA TABLA
        cCnnLocal.Conexion(CnnLocal)

        ' Deleting before Grabar keeps SINCRONIZAR at the one row frmSync_Load reads; without it
        ' every save would add a row and Load would keep showing only the first.
        cCnnLocal.EjecutaSQL("DELETE FROM SINCRONIZAR", CnnLocal)

        cCnnLocal.Grabar("SINCRONIZAR", DtSync, CnnLocal)

        CnnLocal.Close()

        ' The row is read back from the in-memory DtSync, not from the database, so these are
        ' exactly the checkbox values just saved.
        DrSync = DtSync.Rows(0)

        ' Setting the globals lets the rest of the program use the new settings without rereading
        ' the table or the ini file.
        gloCLOUDClientes = DrSync("CLIENTES")
        gloCLOUDCambioClientes = DrSync("CAMBIOCLIENTE")
        gloCLOUDProveedores = DrSync("PROVEEDORES")
        gloCLOUDCambioProveedores = DrSync("CAMBIOPROVEEDOR")
        gloCLOUDInventario = DrSync("INVENTARIO")
        gloCLOUDCambioInventario = DrSync("CAMBIOINVENTARIO")
        gloCLOUDExist = DrSync("EXISTENCIAS")
        gloCLOUDCambioExist = DrSync("CAMBIOEXISTENCIA")
        gloCLOUDCxC = DrSync("CXC")
        gloCLOUDRegistroCXC = DrSync("CADACXC")
        gloCLOUDCxP = DrSync("CXP")
        gloCLOUDRegistroCxP = DrSync("CADACXP")
        gloCLOUDCortes = DrSync("CORTES")
        gloCLOUDMomentoCortes = DrSync("CADACORTE")

        ' Key names differ from the column names, for example CLIENTES becomes SINCRONIZARCLIE and
        ' CORTES becomes CORTESZ, so anything reading section DATOS of Cloud.ini must use these
        ' keys.
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCLIE", gloCLOUDClientes)
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOCLIENTE", gloCLOUDCambioClientes)

        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARPROV", gloCLOUDProveedores)
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOPROVEEDOR", gloCLOUDCambioProveedores)

        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARINVE", gloCLOUDInventario)
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOINVENTARIO", gloCLOUDCambioInventario)

        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZAREXIST", gloCLOUDExist)
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CAMBIOEXIST", gloCLOUDCambioExist)

        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXC", gloCLOUDCxC)
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "REGISTROCXC", gloCLOUDRegistroCXC)

        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "SINCRONIZARCXP", gloCLOUDCxP)
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "REGISTROCXP", gloCLOUDRegistroCxP)

        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CORTESZ", gloCLOUDCortes)
        EscribirDatosIni(AppPath() & "\Cloud.ini", "DATOS", "CADACORTEZ", gloCLOUDMomentoCortes)

        ' Shown only if every earlier call returned without throwing.
        MsgBox("Configuración registrada con éxito.")

    End Sub

    Private Sub chkInventario_CheckedChanged(sender As System.Object, _
                                             e As System.EventArgs) _
                                             Handles chkInventario.CheckedChanged

        ' Example: unchecking Inventario disables chkCadaInv and sets it False, so a hidden True
        ' cannot be saved in CAMBIOINVENTARIO.
        chkCadaInv.Enabled = chkInventario.Checked

        If chkInventario.Checked = False Then chkCadaInv.Checked = False

    End Sub

    Private Sub chkExistencias_CheckedChanged(sender As System.Object, _
                                              e As System.EventArgs) _
                                              Handles chkExistencias.CheckedChanged

        ' Same pairing rule for the Existencias pair.
        chkCadaExist.Enabled = chkExistencias.Checked

        If chkExistencias.Checked = False Then chkCadaExist.Checked = False

    End Sub

    Private Sub chkClientes_CheckedChanged(sender As System.Object, _
                                           e As System.EventArgs) _
                                           Handles chkClientes.CheckedChanged

        ' Same pairing rule for the Clientes pair.
        chkCadaCliente.Enabled = chkClientes.Checked

        If chkClientes.Checked = False Then chkCadaCliente.Checked = False

    End Sub

    Private Sub chkCxC_CheckedChanged(sender As System.Object, _
                                             e As System.EventArgs) _
                                             Handles chkCxC.CheckedChanged

        ' Same pairing rule for the CxC pair.
        chkCadaCxC.Enabled = chkCxC.Checked

        If chkCxC.Checked = False Then chkCadaCxC.Checked = False

    End Sub

    Private Sub chkProveedores_CheckedChanged(sender As System.Object, _
                                              e As System.EventArgs) _
                                              Handles chkProveedores.CheckedChanged

        ' Same pairing rule for the Proveedores pair.
        chkCadaProveedor.Enabled = chkProveedores.Checked

        If chkProveedores.Checked = False Then chkCadaProveedor.Checked = False

    End Sub

    Private Sub chkCxP_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCxP.CheckedChanged

        ' Same pairing rule for the CxP pair.
        chkCadaCxP.Enabled = chkCxP.Checked

        If chkCxP.Checked = False Then chkCadaCxP.Checked = False

    End Sub

    Private Sub chkCortes_CheckedChanged(sender As System.Object, _
                                              e As System.EventArgs) _
                                              Handles chkCortes.CheckedChanged

        ' Same pairing rule for the Cortes pair.
        chkCadaCorte.Enabled = chkCortes.Checked

        If chkCortes.Checked = False Then chkCadaCorte.Checked = False

    End Sub

    Private Sub frmSync_Load(sender As System.Object, _
                             e As System.EventArgs) _
                             Handles MyBase.Load

        Dim cCnnLocal As New clsConexiones.clsConexiones
        Dim CnnLocal As New SqlClient.SqlConnection

        cCnnLocal.Conexion(CnnLocal)

        Dim dtSync As DataTable = _
            cCnnLocal.LeerSQL("SELECT * FROM SINCRONIZAR", CnnLocal)

        CnnLocal.Close()

        ' With no saved row, the checkboxes keep their designer states.
        If dtSync.Rows.Count = 0 Then
            Exit Sub
        End If

        ' Only the first row is used; any further rows are ignored.
        Dim DrSync As DataRow = dtSync(0)

        ' Each main box is set before its companion because setting it can raise CheckedChanged,
        ' which may clear the companion; setting the companion first could wipe the loaded value.
        chkClientes.Checked = DrSync("CLIENTES")
        chkCadaCliente.Checked = DrSync("CAMBIOCLIENTE")
        chkProveedores.Checked = DrSync("PROVEEDORES")
        chkCadaProveedor.Checked = DrSync("CAMBIOPROVEEDOR")
        chkInventario.Checked = DrSync("INVENTARIO")
        chkCadaInv.Checked = DrSync("CAMBIOINVENTARIO")
        chkExistencias.Checked = DrSync("EXISTENCIAS")
        chkCadaExist.Checked = DrSync("CAMBIOEXISTENCIA")
        chkCxC.Checked = DrSync("CXC")
        chkCadaCxC.Checked = DrSync("CADACXC")
        chkCxP.Checked = DrSync("CXP")
        chkCadaCxP.Checked = DrSync("CADACXP")
        chkCortes.Checked = DrSync("CORTES")
        chkCadaCorte.Checked = DrSync("CADACORTE")

    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, _
                                e As System.EventArgs) _
                                Handles btnCerrar.Click

        ' Closing here saves nothing; checkbox changes not confirmed with Aceptar are lost.
        Me.Close()

    End Sub
End Class
