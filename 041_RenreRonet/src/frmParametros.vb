''' <summary>
''' Edits the application's operating parameters, which are kept in three places: the single-row
''' PARAMETROS table, the BODEGAS warehouse-priority table and the DATOS section of Conf.ini beside
''' the executable. On load the form reads some ini values, then the PARAMETROS row and the BODEGAS
''' list, then more ini values. Aceptar replaces the PARAMETROS row, copies most choices into shared
''' global flags and writes the rest to the ini file. Warehouse priorities have their own save
''' button, which rewrites BODEGAS from the grid. Checkbox handlers keep dependent options
''' consistent, and the two CFDI checkboxes write to the ini as soon as they change.
''' </summary>
Public Class frmParametros

    ''' <summary>
    ''' Closes without saving, but ini writes already made by the CFDI checkbox handlers stay in
    ''' place.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Validation runs before any write, so an empty company key leaves both the database and
        ' the ini untouched.
        If Len(txtEmpresa.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave de la empresa.", "", True, False, True)
            txtEmpresa.Focus()
            Exit Sub
        End If

        ' EXTRAS is written before the connection attempt, so it persists even when Conexion fails
        ' and the rest of the save is abandoned.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", chkAdicionales.Checked)

        Dim clsConexion As New clsConexiones.clsConexiones
        Dim cnRenreRo As New SqlClient.SqlConnection
        ' On a failed connection the handler returns silently; no globals or other ini keys are
        ' updated.
        If clsConexion.Conexion(cnRenreRo) = False Then Exit Sub

        ' Deleting every row and then inserting one keeps PARAMETROS at a single row, which is
        ' what the Load handler's Rows(0) read relies on.
        clsConexion.EjecutaSQL("DELETE FROM PARAMETROS", cnRenreRo)

        ' Each block below appends one value followed by a comma, in the same order as this column
        ' list; the trailing comma is swapped for the closing parenthesis afterwards.
        Dim mySQL As String = "INSERT INTO PARAMETROS(AFECTA_INV, PERMITIR_NEGATIVOS, EMPRESA, " & _
                        "SUCURSAL, CFD, CFDI,  IVA_INCLUIDO, CXC, CXP, " & _
                        " SINCRONIZARINVE, SINCRONIZARCXC, SINCRONIZARCXP, SINCRONIZARCLIE, SINCRONIZARPROV, " & _
                        "CADAVENTA, PROMEDIO, REFERENCIA) VALUES ("

        If chkAfectar.Checked = True Then
            mySQL &= "1,"
            gloAfectarInventario = True
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTAINVE", True)
        Else
            mySQL &= "0,"
            gloAfectarInventario = False
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTAINVE", False)
        End If

        If chkNegativos.Checked = True Then
            mySQL &= "1,"
            gloPermitirNegativos = True
        Else
            mySQL &= "0,"
            gloPermitirNegativos = False
        End If

        ' Doubling single quotes keeps the literal intact; for example A'B is sent as 'A''B'.
        mySQL &= "'" & Replace(txtEmpresa.Texto, "'", "''") & "',"
        mySQL &= "'" & Replace(txtSucursal.Texto, "'", "''") & "', "

        If chkCFD.Checked = True Then
            mySQL &= "1,"
            gloCFD = True
        Else
            mySQL &= "0,"
            gloCFD = False
        End If
        ' The CFDI column is always stored as 0 and gloCFDI is always set to False here, whatever
        ' the form shows.
        mySQL &= "0,"
        gloCFDI = False

        ' IVA_INCLUIDO is stored only in the table; no global is set for it.
        If chkIVA.Checked = True Then
            mySQL &= "1,"
        Else
            mySQL &= "0,"
        End If

        If chkCxC.Checked = True Then
            mySQL &= "1,"
            gloAfectarCxC = True
        Else
            mySQL &= "0,"
            gloAfectarCxC = False
        End If

        If chkCxP.Checked = True Then
            mySQL &= "1,"
            gloAfectarCxP = True
        Else
            mySQL &= "0,"
            gloAfectarCxP = False
        End If

        If chkSincronizarInve.Checked = True Then
            gloCLOUDExist = True
            mySQL &= "1,"
        Else
            gloCLOUDExist = False
            mySQL &= "0,"
        End If

        If chkSincronizarCxC.Checked = True Then
            gloCLOUDCxC = True
            mySQL &= "1,"
        Else
            gloCLOUDCxC = False
            mySQL &= "0,"
        End If

        If chkSincronizarCxP.Checked = True Then
            gloCLOUDCxP = True
            mySQL &= "1,"
        Else
            gloCLOUDCxP = False
            mySQL &= "0,"
        End If

        If chkSincronizarClientes.Checked = True Then
            gloCLOUDClientes = True
            mySQL &= "1,"
        Else
            gloCLOUDClientes = False
            mySQL &= "0,"
        End If

        If chkSincronizarProveedores.Checked = True Then
            gloCLOUDProveedores = True
            mySQL &= "1,"
        Else
            gloCLOUDProveedores = False
            mySQL &= "0,"
        End If

        If optCadaVenta.Checked = True Then
            gloCadaVenta = True
            mySQL &= "1,"
        ElseIf optCorteZ.Checked = True Then
            gloCadaVenta = False
            mySQL &= "0,"
        End If

        If radPromedio.Checked Then
            mySQL &= "1,"
            gloPromedio = True
        Else
            mySQL &= "0,"
            gloPromedio = False
        End If


        ' REFERENCIA is 1 for supplier reference and 0 for consecutive; while the CxP panel is
        ' hidden, meaning CxP is off, 0 is written regardless of the radios.
        If panelCxP.Visible Then
            If radProveedor.Checked Then
                mySQL &= "1,"
            ElseIf radConsecutivo.Checked Then
                mySQL &= "0,"
            End If
        Else
            mySQL &= "0,"
        End If

        ' The Mid statement overwrites only the final character, because the replacement is one
        ' character long, so "...,1,0," becomes "...,1,0)".
        Mid(mySQL, Len(mySQL), Int32.MaxValue) = ")"

        clsConexion.EjecutaSQL(mySQL, cnRenreRo)

        ' SINCRONIZARPOS is not part of the INSERT and is set afterwards on the single row just
        ' inserted.
        If chkSincronizarPOS.Checked = True Then
            clsConexion.EjecutaSQL("UPDATE PARAMETROS SET SINCRONIZARPOS=1", cnRenreRo)
        Else
            clsConexion.EjecutaSQL("UPDATE PARAMETROS SET SINCRONIZARPOS=0", cnRenreRo)
        End If
        cnRenreRo.Close()


        ' CStr turns the Boolean into "True" or "False"; the Load handler reads this key back to
        ' tick chkCFDI33.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRUEBACFDI", CStr(chkCFDI33.Checked))
        GlobalPruebasCFDI = chkCFDI33.Checked

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", CStr(chkFact.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMAPAGOFACT", CStr(chkAfectaIngreso.Checked))
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", CStr(txtDecimales.Valor))

        ' Val yields 0 for blank or non-numeric text, so for example "abc" or "-3" is replaced by
        ' 500 before it is saved and copied to GloRegistros.
        If Val(txtRegistros.Texto) <= 0 Then txtRegistros.Texto = "500"
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "REGISTROS", txtRegistros.Texto)
        GloRegistros = Val(txtRegistros.Texto)

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "DESGLOZARIVA", chkIVAFacturacion.Checked)
        EMPRESA = txtEmpresa.Texto
        SUCURSAL = txtSucursal.Texto
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", txtEmpresa.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", txtSucursal.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTA_INV", gloAfectarInventario)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PERMITIR_NEGATIVOS", gloPermitirNegativos)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CADAVENTA", gloCadaVenta)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI", gloCFDI)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFD", gloCFD)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", gloCostoPromedio)


        ' If no sort radio is checked this stays Nothing when it is written to ORDEN.
        Dim gloPrioridad As String
        If radCaptura.Checked = True Then
            gloPrioridad = "DEFAULT"
        ElseIf radCodigo.Checked = True Then
            gloPrioridad = "CODIGO"
        ElseIf radDescripcion.Checked = True Then
            gloPrioridad = "DESCRIPCION"
        ElseIf radLineaCodigo.Checked = True Then
            gloPrioridad = "LINEACODIGO"
        ElseIf radLineaDescripcion.Checked = True Then
            gloPrioridad = "LINEADESCRIPCION"
        ElseIf radUbicacionCodigo.Checked = True Then
            gloPrioridad = "UBICACIONCODIGO"
        ElseIf radUbicacionDescripcion.Checked = True Then
            gloPrioridad = "UBICACIONDESCRIPCION"
        End If
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ORDEN", gloPrioridad)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", CStr(chkFact.Checked))

        Mensaje.Mensaje("Parámetros registrados con éxito.", "", True, False, True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loading order matters: setting checkboxes here fires their CheckedChanged handlers, which
    ''' enable, disable or clear dependent controls before later lines set those controls.
    ''' </summary>
    Private Sub frmParametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkIVAFacturacion.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DESGLOZARIVA", False)
        chkAdicionales.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", False)
        txtDecimales.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2)
        ' Setting this box fires chkCFDI33_CheckedChanged, which writes CFDI33 back to the ini
        ' during load.
        chkCFDI33.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False)

        Dim clsConexion As New clsConexiones.clsConexiones
        Dim cnRenreRo As New SqlClient.SqlConnection
        If clsConexion.Conexion(cnRenreRo) = False Then Exit Sub

        Dim drParametros As DataRow
        Dim dtParametros As DataTable

        dtParametros = New DataTable
        dtParametros = clsConexion.LeerSQL("SELECT * FROM PARAMETROS", cnRenreRo)

        ' Rows(0) requires at least one PARAMETROS row; an empty table raises an exception here.
        drParametros = dtParametros.Rows(0)

        chkAfectar.Checked = drParametros("AFECTA_INV")
        chkNegativos.Checked = drParametros("PERMITIR_NEGATIVOS")

        If drParametros("CADAVENTA") = True Then
            optCadaVenta.Checked = True
        ElseIf drParametros("CADAVENTA") = False Then
            optCorteZ.Checked = True
        End If

        txtEmpresa.Texto = drParametros("EMPRESA")
        txtSucursal.Texto = drParametros("SUCURSAL")

        chkCxC.Checked = drParametros("CXC")
        chkCxP.Checked = drParametros("CXP")

        chkIVA.Checked = drParametros("IVA_INCLUIDO")

        ' Setting chkCloud fires its handler, which copies its state into chkSincronizarInve and
        ' shows btnSync.
        If drParametros("SINCRONIZARCXC") Or drParametros("SINCRONIZARCXP") Or
            drParametros("SINCRONIZARINVE") Or drParametros("SINCRONIZARCLIE") Or
            drParametros("SINCRONIZARPROV") Or drParametros("SINCRONIZARPOS") Then chkCloud.Checked = True

        chkSincronizarCxC.Checked = drParametros("SINCRONIZARCXC")
        chkSincronizarCxP.Checked = drParametros("SINCRONIZARCXP")
        chkSincronizarInve.Checked = drParametros("SINCRONIZARINVE")
        ' Because this runs last, chkCloud ends up matching SINCRONIZARINVE alone, and its handler
        ' sets chkSincronizarInve to the same value.
        chkCloud.Checked = drParametros("SINCRONIZARINVE")
        chkSincronizarClientes.Checked = drParametros("SINCRONIZARCLIE")
        chkSincronizarProveedores.Checked = drParametros("SINCRONIZARPROV")
        chkSincronizarPOS.Checked = drParametros("SINCRONIZARPOS")


        If drParametros("REFERENCIA") = True Then
            radProveedor.Checked = True
        Else
            radConsecutivo.Checked = True
        End If

        If drParametros("PROMEDIO") = True Then
            radPromedio.Checked = True
        Else
            radPivote.Checked = True
        End If
        ' CFD is read after the cost-method radios, whose handlers may have cleared this box, so
        ' the stored value is what the box finally shows.
        chkCFD.Checked = drParametros("CFD")

        ' The same DataTable variable is reused for the warehouse list, sorted by PRIORIDAD for
        ' display and editing in the grid.
        dtParametros = clsConexion.LeerSQL("SELECT * FROM BODEGAS ORDER BY PRIORIDAD", cnRenreRo)

        gridAlmacenes.DataSource = dtParametros
        gridAlmacenes.Refresh()

        dtParametros = Nothing

        cnRenreRo.Close()

        ' PRUEBACFDI being True forces chkCFDI33 on even when CFDI33 was False, which in turn
        ' writes CFDI33 as True through its handler.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRUEBACFDI", False) = True Then
            chkCFDI33.Checked = True
        End If

        ' The record limit comes from the GloRegistros global, not from the ini file.
        txtRegistros.Texto = GloRegistros

        Dim gloPrioridad As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")

        ' An unrecognised ORDEN value matches no case and leaves the radios as the designer set
        ' them.
        Select Case gloPrioridad
            Case "DEFAULT"
                radCaptura.Checked = True
            Case "CODIGO"
                radCodigo.Checked = True
            Case "DESCRIPCION"
                radDescripcion.Checked = True
            Case "LINEACODIGO"
                radLineaCodigo.Checked = True
            Case "LINEADESCRIPCION"
                radLineaDescripcion.Checked = True
            Case "UBICACIONCODIGO"
                radUbicacionCodigo.Checked = True
            Case "UBICACIONDESCRIPCION"
                radUbicacionDescripcion.Checked = True
        End Select

        chkFact.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)
        chkAfectaIngreso.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMAPAGOFACT", False)


    End Sub

    ''' <summary>
    ''' Turning inventory off also clears chkNegativos, so PERMITIR_NEGATIVOS is saved as 0 whenever
    ''' inventory is not affected.
    ''' </summary>
    Private Sub chkAfectar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectar.CheckedChanged
        If chkAfectar.Checked = True Then
            chkNegativos.Enabled = True
            optCadaVenta.Enabled = True
            optCorteZ.Enabled = True
        ElseIf chkAfectar.Checked = False Then
            chkNegativos.Enabled = False
            chkNegativos.Checked = False
            optCadaVenta.Enabled = False
            optCorteZ.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enabling cloud sync also turns inventory sync on and shows the sync button; disabling turns
    ''' inventory sync off and hides the button.
    ''' </summary>
    Private Sub chkCloud_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCloud.CheckedChanged
        btnSync.Visible = chkCloud.Checked
        chkSincronizarInve.Checked = chkCloud.Checked
    End Sub

    ''' <summary>
    ''' Rewrites BODEGAS from the grid: all rows are deleted, then only rows with a non-empty name
    ''' and a positive priority are inserted.
    ''' </summary>
    Private Sub btnSaveBodegas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveBodegas.Click
        Dim bodega As String
        Dim prioridad As Integer

        Dim clsConexion As New clsConexiones.clsConexiones
        Dim cnRenreRo As New SqlClient.SqlConnection
        If clsConexion.Conexion(cnRenreRo) = False Then Exit Sub

        clsConexion.EjecutaSQL("DELETE FROM BODEGAS", cnRenreRo)

        ' The loop stops before the last grid row, the blank entry row an editable DataGridView
        ' shows for new records.
        For i As Integer = 0 To gridAlmacenes.Rows.Count - 2
            bodega = Convert.ToString(gridAlmacenes(gridAlmacenes.Columns("BODEGA").Index, i).Value)
            ' Val returns 0 for empty or non-numeric priorities, so such rows fail the check below
            ' and are dropped.
            prioridad = CInt(Val(Convert.ToString(gridAlmacenes(gridAlmacenes.Columns("PRIORIDAD").Index, i).Value)))

            If prioridad > 0 And bodega.Length > 0 Then
                clsConexion.EjecutaSQL("INSERT INTO BODEGAS (BODEGA, PRIORIDAD) VALUES ('" & Replace(bodega, "'", "''") & "'," & prioridad & ")", cnRenreRo)
            End If
        Next


        cnRenreRo.Close()
        Mensaje.Mensaje("Configuración registrada con éxito", "", True, False, True)

    End Sub

    ''' <summary>
    ''' The grid and its save button can be used only while chkAlmacenes is ticked.
    ''' </summary>
    Private Sub chkAlmacenes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlmacenes.CheckedChanged
        gridAlmacenes.Enabled = chkAlmacenes.Checked
        btnSaveBodegas.Enabled = chkAlmacenes.Checked
    End Sub

    ''' <summary>
    ''' CxC sync is only possible with CxC enabled; turning CxC off also clears its sync option, so
    ''' SINCRONIZARCXC is saved as 0.
    ''' </summary>
    Private Sub chkCxC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCxC.CheckedChanged
        chkSincronizarCxC.Enabled = chkCxC.Checked
        If chkCxC.Checked = False Then chkSincronizarCxC.Checked = False
    End Sub

    ''' <summary>
    ''' Besides gating CxP sync, this shows or hides panelCxP, which decides whether Aceptar saves
    ''' the REFERENCIA radios or a fixed 0.
    ''' </summary>
    Private Sub chkCxP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCxP.CheckedChanged
        chkSincronizarCxP.Enabled = chkCxP.Checked

        If chkCxP.Checked = False Then
            chkSincronizarCxP.Checked = False
            panelCxP.Visible = False
        ElseIf chkCxP.Checked = True Then
            panelCxP.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Choosing average cost clears and hides chkCFD, so CFD is saved as 0 with that method.
    ''' </summary>
    Private Sub radPromedio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPromedio.CheckedChanged
        chkCFD.Checked = False
        chkCFD.Visible = False
    End Sub

    Private Sub radPivote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPivote.CheckedChanged
        chkCFD.Visible = True
    End Sub

    ''' <summary>
    ''' The sync form opens non-modally, so this form stays usable while it is open.
    ''' </summary>
    Private Sub btnSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSync.Click
        Dim frmSync As New frmSync
        frmSync.Show()
    End Sub

    ''' <summary>
    ''' Unlike most options, CFDI33 is written to the ini on every change, without waiting for
    ''' Aceptar.
    ''' </summary>
    Private Sub chkCFDI33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCFDI33.CheckedChanged
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", chkCFDI33.Checked)
    End Sub

    Private Sub txtRegistros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegistros.Load

    End Sub

    ''' <summary>
    ''' CFDI40 is also written to the ini as soon as the box changes.
    ''' </summary>
    Private Sub chkCFDI40_CheckedChanged(sender As Object, e As EventArgs) Handles chkCFDI40.CheckedChanged
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI40", chkCFDI40.Checked)
    End Sub
End Class
