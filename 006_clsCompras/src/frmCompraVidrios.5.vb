' Registers a supplier purchase of glass and other items when the user accepts the form. It
' validates the header and grid, asks for cash or credit, and drops incomplete rows. Inside one
' SQL transaction it then takes the next folio, writes header and line tables, posts the inventory
' entry, creates the payable charge if needed and updates rows that carry an ID. After commit it
' may collect size/color breakdowns through modal dialogs, locks the form and pushes stock, and
' possibly the charge, to the cloud. AfectaCxP, Concepto, VariosDescuentos, TallaColor, its arrays
' and counters, and the Arreglo/ArregloTC values left by the dialogs are form-level state shared
' across these steps.
Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'Aquí se registrarán las compras del proveedor
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If

        ' The supplier is checked through the resolved name box rather than the code box, so a
        ' typed code that resolved to no name is rejected; focus goes back to the code box.
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un proveedor valido.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If

        If Trim(txtReferencia.Texto) = "" Then
            ' When gloREFERENCIACxP is on, the supplier reference is mandatory; otherwise the user
            ' may continue without it, and No is the default button.
            If gloREFERENCIACxP Then
                MsgBox("No has especificado la referencia del Proveedor y es obligatoria para poder realizar el cargo a CxP.")
                txtReferencia.Enfoca()
                Exit Sub
            Else
                If MsgBox("No has especificado la referencia del proveedor" & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    txtReferencia.Enfoca()
                    Exit Sub
                End If
            End If
        End If
        Dim i As Integer
        ' The scan stops at Count - 2 because the grid's last row is the empty new-row
        ' placeholder. If no row has a description, i ends at Count - 1; e.g. 3 rows (2 data +
        ' placeholder) scan i = 0..1 and end with i = 2 > 1, which triggers the message.
        For i = 0 To Grid.Rows.Count - 2
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value <> "" Then Exit For
        Next
        If i > Grid.Rows.Count - 2 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If

        'Pide la forma de pago:
        Dim OpcionCredito As String
        ' The payment dialog may offer credit only when AfectaCxP already allows it, and its
        ' choice then overwrites AfectaCxP for the rest of the save.
        Dim frmPago As New frmFormaPago
        frmPago.CreditoPermitido = AfectaCxP
        frmPago.Total = txtTotal.Valor
        frmPago.lblDocumento.Text = cboDocumento.Text
        frmPago.ShowDialog()

        If frmPago.Credito Then
            AfectaCxP = True
            OpcionCredito = "CREDITO"
        ElseIf frmPago.Contado Then
            AfectaCxP = False
            OpcionCredito = "CONTADO"
        ElseIf (Not frmPago.Contado) And (Not frmPago.Credito) Then
            Exit Sub
        End If

        frmPago = Nothing
        'FIN DE LA FORMA DE PAGO

        Dim Cantidad As Double
        Dim Codigo, Descripcion As String
        ' Removing a row shifts every later index, so after each removal the GoTo jumps to Loop
        ' and the scan restarts from row 0; Exit Do is reached only on a pass that removes
        ' nothing. E.g. rows A(ok), B(quantity 0), C(ok): pass 1 removes B at i = 1, and pass 2
        ' finds nothing and exits.
        Do
            For i = 0 To Grid.Rows.Count - 2
                If Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value Is DBNull.Value Then
                    Cantidad = 0
                Else : Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                End If
                If Grid.Item(Grid.Columns("CODIGO").Index, i).Value Is DBNull.Value Then
                    Codigo = ""
                Else : Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                End If
                If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value Is DBNull.Value Then
                    Descripcion = ""
                Else : Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                End If

                ' A row survives only with a positive quantity, a non-empty code and a non-empty
                ' description; DBNull cells were turned into 0 or "" above, so they fail this
                ' test.
                If Cantidad > 0 And Codigo.Length > 0 And Descripcion.Length > 0 Then

                Else
                    Grid.Rows.RemoveAt(i)
                    Grid.Refresh()
                    GoTo siguiente
                End If

            Next
            Exit Do
siguiente:
        Loop

        Dim Conm As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        ' If no connection can be opened the handler simply returns, before any transaction
        ' exists.
        If Not Conm.Conexion(Cnn) Then Exit Sub
        Dim Trans As SqlClient.SqlTransaction
        ' Every write from here to the commit goes through Cnn and Trans, so folio, document,
        ' inventory, payable and row updates succeed or roll back together.
        Trans = Cnn.BeginTransaction("COMPRA")

        Dim FolioSinActualizar As Long
        Dim Mensaje3 As String
        ' The folio shown before saving is kept so the final message can tell the user if the
        ' saved folio differs.
        FolioSinActualizar = Val(txtFolio.Texto)
        Mensaje3 = ""

        Try
            'Actualiza FOLIO Atraves de la tabla de empresas:
            Dim EjFolioAct As Long
            ' The folio returned for this document type and Concepto replaces the displayed one
            ' and is used by everything written afterwards.
            EjFolioAct = Conm.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Compras, Concepto, CInt(txtFolio.Texto), Cnn, Trans)
            txtFolio.Texto = EjFolioAct
            'FIN DE LA ACTUALIZACION.

            Dim Minv As New clsMinv.clsMinv
            Minv.Inicializa(True, False)

            ' The form flags decide whether this entry updates average cost and last cost.
            Minv.CostoPromedio = AfectaCtoPromedio
            Minv.UltimoCosto = AfectaUltCosto


            'Para cada partida registrado en grid se hace esto 
            For i = 0 To Grid.Rows.Count - 2
                Dim x As Double
                x = Grid.Item(Grid.Columns("COSTO").Index, i).Value
                Dim d1, d2, d3 As Double
                d1 = Grid.Item(Grid.Columns("%DESCTO").Index, i).Value
                If VariosDescuentos Then
                    d2 = Grid.Item(Grid.Columns("%DESCTO2").Index, i).Value
                    d3 = Grid.Item(Grid.Columns("%DESCTO3").Index, i).Value
                End If

                ' Net unit cost applies the discounts in cascade, not summed: cost 100 with 10%
                ' and 5% gives 100 × 0.90 × 0.95 × 1 = 85.5. When VariosDescuentos is off, d2 and
                ' d3 are never assigned and stay 0, so their factors are 1.
                x = x * (1 - (d1 / 100)) * (1 - (d2 / 100)) * (1 - (d3 / 100))

                ' For rows of TIPO V or T the inventory quantity is CANTIDAD times MTS, e.g. 4
                ' pieces × 1.5 = 6; other rows enter CANTIDAD alone.
                If (Grid.Item(Grid.Columns("TIPO").Index, i).Value = "V" Or Grid.Item(Grid.Columns("TIPO").Index, i).Value = "T") Then
                    Minv.AddPartida("CM", Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value * Grid.Item(Grid.Columns("MTS").Index, i).Value, x, 0, txtFecha.Fecha.ToString, "", txtProveedor.Texto, txtUsuario.Texto, "", Concepto, txtFolio.Texto, True, False, cboBodega.Text, "", False, "", 0)
                Else
                    Minv.AddPartida("CM", Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value, x, 0, txtFecha.Fecha.ToString, "", txtProveedor.Texto, txtUsuario.Texto, "", Concepto, txtFolio.Texto, True, False, cboBodega.Text, "", False, "", 0)
                End If
            Next


            'Graba cabeza del documento
            Dim Cabezas As New clsCrearTablas.clsCrearTablas
            Dim Partidas As DataTable
            Dim Cabeza As DataTable
            Dim DoctoKey As Integer
            Dim Renglon As DataRow
            Dim renglonpart As DataRow


            ' The header table's columns depend on VariosDescuentos, which is why DESCUENTO2 and
            ' DESCUENTO3 are only filled when it is on.
            Cabeza = Cabezas.ComprasCabeza(VariosDescuentos)
            Renglon = Cabeza.NewRow

            Renglon("REFERENCIA_PROV") = txtReferencia.Texto
            ' Only the first character of the elaboration combo text is stored as the header TIPO.
            Renglon("TIPO") = Mid(cboElaboracion.Text, 1, 1)
            Renglon("FECHA") = txtFecha.Fecha.ToString
            Renglon("FECHAV") = txtFechaVencimiento.Fecha.ToString
            Renglon("DOCUMENTO") = Concepto
            Renglon("SERIE") = txtSerie.Texto
            Renglon("FOLIO") = txtFolio.Texto
            Renglon("USUARIO") = txtUsuario.Texto
            Renglon("STATUS") = "A"
            ' The header reference combines Concepto and the folio just obtained, joined by a
            ' hyphen.
            Renglon("REFERENCIA") = Concepto & "-" & txtFolio.Texto
            Renglon("AFECTA_CXP") = AfectaCxP
            Renglon("PROVEEDOR") = txtProveedor.Texto
            Renglon("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            Renglon("DESCUENTO_PORC") = txtDescuentoGeneral.Valor
            If VariosDescuentos Then
                Renglon("DESCUENTO2") = txtDescto2.Valor
                Renglon("DESCUENTO3") = txtDescto3.Valor
            End If
            Renglon("DESCUENTO_MONTO") = txtDescuento.Valor
            Renglon("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            Renglon("IVA") = txtIVA.Valor
            Renglon("IEPS") = txtIEPS.Valor
            Renglon("TOTAL") = txtTotal.Valor
            ' A credit purchase opens a payable balance equal to the total; a cash purchase is
            ' stored already settled with zero charges and balance.
            If AfectaCxP Then
                Renglon("CARGOS") = txtTotal.Valor  ''Este es la variable de las cuentas por pagar
                Renglon("ABONOS") = 0
                Renglon("SALDO") = txtTotal.Valor
                Renglon("SALDADO") = False
            Else
                Renglon("CARGOS") = 0
                Renglon("ABONOS") = 0
                Renglon("SALDO") = 0
                Renglon("SALDADO") = True
            End If
            'CAMPO DE OBSERVACIONES
            Renglon("OBSERVACIONES") = txtObservaciones.Text
            Cabeza.Rows.Add(Renglon)
            'Graba partidas
            Partidas = Cabezas.ComprasPart(VariosDescuentos)

            For i = 0 To Grid.Rows.Count - 2

                renglonpart = Partidas.NewRow
                renglonpart("IDDOCTO") = 0
                ' Line numbers are 1-based and follow grid order after incomplete rows were
                ' removed.
                renglonpart("NUM_PARTIDA") = i + 1
                renglonpart("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                renglonpart("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, i).Value
                renglonpart("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                renglonpart("COSTO") = Grid.Item(Grid.Columns("COSTO").Index, i).Value
                ' Empty percentage cells are stored as 0; otherwise Val parses the cell text.
                If Grid.Item(Grid.Columns("%IVA").Index, i).Value Is DBNull.Value Then
                    renglonpart("IVA_PORC") = 0
                Else : renglonpart("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                End If
                If Grid.Item(Grid.Columns("%IEPS").Index, i).Value Is DBNull.Value Then
                    renglonpart("IEPS_PORC") = 0
                Else : renglonpart("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, i).Value)
                End If
                If Grid.Item(Grid.Columns("%DESCTO").Index, i).Value Is DBNull.Value Then
                    renglonpart("DESCUENTO_PORC") = 0
                Else : renglonpart("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value)
                End If
                If VariosDescuentos Then
                    If Grid.Item(Grid.Columns("%DESCTO2").Index, i).Value Is DBNull.Value Then
                        renglonpart("DESCUENTO2") = 0
                    Else : renglonpart("DESCUENTO2") = Val(Grid.Item(Grid.Columns("%DESCTO2").Index, i).Value)
                    End If
                    If Grid.Item(Grid.Columns("%DESCTO3").Index, i).Value Is DBNull.Value Then
                        renglonpart("DESCUENTO3") = 0
                    Else : renglonpart("DESCUENTO3") = Val(Grid.Item(Grid.Columns("%DESCTO3").Index, i).Value)
                    End If
                End If
                renglonpart("IVA") = Grid.Item(Grid.Columns("IVA").Index, i).Value
                renglonpart("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, i).Value
                renglonpart("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value
                renglonpart("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value
                renglonpart("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value - Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value
                renglonpart("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                renglonpart("DEVOLUCIONES") = 0
                ' Glass-specific values (type, height, width, MTS) have no dedicated columns and
                ' are kept in the generic free text and number fields.
                renglonpart("TXTLIBRE1") = Grid.Item(Grid.Columns("TIPO").Index, i).Value
                renglonpart("NUMLIBRE1") = Grid.Item(Grid.Columns("ALTO").Index, i).Value
                renglonpart("NUMLIBRE2") = Grid.Item(Grid.Columns("ANCHO").Index, i).Value
                renglonpart("NUMLIBRE3") = Grid.Item(Grid.Columns("MTS").Index, i).Value

                Partidas.Rows.Add(renglonpart)

            Next

            Dim CGEN As New clsDocto.clsDocto
            DoctoKey = CGEN.GrabaDoctoAtomico(Cabeza, Partidas, "COMPRAS", Cnn, Trans)

            ' The inventory entry is posted after the document is saved, within the same
            ' transaction.
            Minv.EntradaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, Cnn, Trans, True, False)

            If AfectaCxP Then
                Mensaje3 = CreaCargo(Cnn, Trans)
                ' CreaCargo reports through its message text; anything other than the exact
                ' success text rolls back the whole purchase, including the folio and the
                ' inventory entry.
                If Mensaje3 <> "Movimiento creado con éxito" Then
                    Mensaje.Mensaje(Mensaje3, "", True, False, True)
                    Trans.Rollback()
                    Cnn.Close()
                    Exit Sub
                End If
            End If

            'Para los lotes, aunque solo vamos a usar una sola entrada por la sumatoria de todos los articulos que se reciban (ventanas y Vidrios)
            If ExisteColumna("ID") Then 'Hay articulos extemporaneos o no dados de alta
                'Insertamos en detalle lotes 
                Dim Cmx As New SqlClient.SqlCommand
                Dim fila As Integer
                ' This loop runs to Count - 1 but stops at the first row with no quantity or
                ' description, which here is the new-row placeholder. Only rows whose ID cell
                ' holds a positive number get ActualizaPartida.
                For fila = 0 To Grid.Rows.Count - 1
                    Dim Cantx As Double
                    Dim Des As String
                    Cantx = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, fila).Value)
                    Des = Grid.Item(Grid.Columns("DESCRIPCION").Index, fila).Value
                    If Cantx = 0 Or Des = "" Then
                        Exit For 'Aqui se van los renglones vacios
                    End If

                    If Not (Grid.Item(Grid.Columns("ID").Index, fila).Value Is DBNull.Value) Then
                        Dim ID As Long
                        ID = Val(Grid.Item(Grid.Columns("ID").Index, fila).Value)

                        If ID > 0 Then
                            ActualizaPartida(Cnn, Trans, ID, Grid.Item(Grid.Columns("CODIGO").Index, fila).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, fila).Value)
                        End If
                    End If

                Next

            End If

            ' Commit happens only after every step above succeeded; any exception jumps to the
            ' rollback below.
            Trans.Commit()

        Catch ex As Exception
            ' Rollback itself may throw, so the inner handler still closes the connection and
            ' shows the original error.
            Try
                Trans.Rollback()
                Cnn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf + ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Cnn.Close()
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf + ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try


        Cnn.Close()
        ''''''''''''''''''''''''''''''''''''''''''''
        ''TALLA COLOR
        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)

        lblAfectoCxP.Visible = AfectaCxP
        If TallaColor = True Then
            Dim Cont As New SqlClient.SqlConnection
            Conm.Conexion(Cont)
            ' The arrays are reset to a single slot and the counters to 0, and each ReDim Preserve
            ' below grows an array to counter + 1 so the new item fits at index counter.
            ReDim Talla(0)
            ReDim ColorIn(0)
            ReDim TallaYColor(0)

            ContColor = 0
            ContTalla = 0
            ContTallaYColor = 0
            Dim indice As Integer
            For indice = 0 To Grid.Rows.Count - 1
                Dim cant As Double
                Dim des As String
                cant = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, indice).Value)
                des = Grid.Item(Grid.Columns("DESCRIPCION").Index, indice).Value
                If cant = 0 Or des = "" Then
                    Exit For 'Aqui se van los renglones vacios
                End If
                Dim CodigoArt As String
                CodigoArt = Grid.Item(Grid.Columns("CODIGO").Index, indice).Value

                Dim tb As New DataTable
                'PERMITE SABER SI EL ARTICULO MANEJA COLOR-TALLA-TALLAYCOLOR
                tb = Conm.LeerSQL("Select Talla, Color from Inventario where Codigo='" & Replace(CodigoArt, "'", "''") & "'", Cnn)
                If tb(0).Item("TALLA") = True And tb(0).Item("COLOR") = False Then
                    ReDim Preserve Talla(ContTalla)
                    Talla(ContTalla).Codigo = CodigoArt
                    Talla(ContTalla).Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, indice).Value)
                    Talla(ContTalla).Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, indice).Value
                    ContTalla = ContTalla + 1
                ElseIf tb(0).Item("COLOR") = True And tb(0).Item("TALLA") = False Then
                    ReDim Preserve ColorIn(ContColor)
                    ColorIn(ContColor).Codigo = CodigoArt
                    ColorIn(ContColor).Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, indice).Value)
                    ColorIn(ContColor).Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, indice).Value
                    ContColor = ContColor + 1
                ElseIf tb(0).Item("COLOR") = True And tb(0).Item("TALLA") = True Then
                    ReDim Preserve TallaYColor(ContTallaYColor)
                    TallaYColor(ContTallaYColor).Codigo = CodigoArt
                    TallaYColor(ContTallaYColor).Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, indice).Value)
                    TallaYColor(ContTallaYColor).Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, indice).Value
                    ContTallaYColor = ContTallaYColor + 1
                End If
            Next
            Cont.Close()


            'FRM PARA ARTICULOS QUE MANEJAN SOLO COLOR
            If ContColor > 0 Then
                ' One modal dialog opens per article, color-only first, then size-only, then
                ' size-and-color; after each dialog closes, the value it left in Arreglo or
                ' ArregloTC is copied into that article's entry.
                For i = 0 To ContColor - 1
                    Dim frmCT As New frmTallaColor
                    frmCT.Talla = False
                    frmCT.Codigo = ColorIn(i).Codigo
                    frmCT.Descripcion = ColorIn(i).Descripcion
                    frmCT.Cantidad = ColorIn(i).Cantidad
                    frmCT.ShowDialog()
                    ColorIn(i).TallaColor = Arreglo
                Next
            End If

            'FRM PARA ARTICULOS QUE MANEJAN SOLO TALLA
            If ContTalla > 0 Then
                For i = 0 To ContTalla - 1
                    Dim frmTC As New frmTallaColor
                    frmTC.Talla = True
                    frmTC.Codigo = Talla(i).Codigo
                    frmTC.Descripcion = Talla(i).Descripcion
                    frmTC.Cantidad = Talla(i).Cantidad
                    frmTC.ShowDialog()
                    Talla(i).TallaColor = Arreglo
                Next
            End If

            'FRM PARA ARTICULOS QUE MANEJAN TALLA Y COLOR
            If ContTallaYColor > 0 Then
                For i = 0 To ContTallaYColor - 1
                    Dim frmTyC As New frmTallayColor
                    frmTyC.Codigo = TallaYColor(i).Codigo
                    frmTyC.Descripcion = TallaYColor(i).Descripcion
                    frmTyC.Cantidad = TallaYColor(i).Cantidad
                    frmTyC.ShowDialog()
                    TallaYColor(i).TallaColor = ArregloTC
                Next
            End If

            ' MeteTallaColor is called only after every dialog has run, so all breakdowns are
            ' collected first.
            MeteTallaColor()
        End If

        'Al fin de cuenta se registro el documento y se validaron las compras:
        Dim Ss As String = ""

        ' The extra line appears only when the folio obtained during the save differs from the one
        ' shown before saving.
        If FolioSinActualizar <> Val(txtFolio.Texto) Then Ss = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        Mensaje.Mensaje("Compra registrada con éxito.", Ss, True, False, True)
        If AfectaCxP Then
            If Mensaje3 <> "Movimiento creado con éxito" Then Mensaje.Mensaje("Error al registrar el cargo", "", True, False, True)
        End If
        ' After a save the form becomes read-only, apart from new, print, export and extras, so
        ' the same purchase cannot be accepted twice.
        btnExtras.Enabled = True
        lblF9.Visible = True
        If TallaColor = True Then lblTallaColor.Visible = True
        btnNuevo.Enabled = True
        btnImprimir.Enabled = True
        btnAceptar.Enabled = False


        txtProveedor.Enabled = False
        txtFecha.Enabled = False
        txtDoctoReferencia.Enabled = False
        txtReferencia.Enabled = False
        cboElaboracion.Enabled = False
        txtDiasCredito.Enabled = False
        btnImportar.Enabled = False
        btnExportar.Enabled = True
        txtDescuentoGeneral.Enabled = False
        cboDocumento.Enabled = False
        btnExcel.Enabled = False
        cboBodega.Enabled = False


        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Cells can now change only through code, and clicks select whole rows.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With


        Dim p As New clsProcedures.clsProcedures
        ' Stock is sent to the cloud after every successful purchase, whether cash or credit.
        p.EnviarExistenciasCloud()
        p = Nothing
        ' The cloud payable is sent only when a charge was actually created here and both cloud
        ' flags are on; its key is serie and folio joined by a hyphen.
        If Mensaje3 = "Movimiento creado con éxito" Then
            If gloCLOUDCxP And gloCLOUDRegistroCxP Then

                Dim MiSync As New clsSyncRenreRo.clsSyncRenreRo
                Dim RutasMsg As New clsSyncRenreRo.clsMensaje
                RutasMsg = MiSync.EnviaCargoCxP(txtSerie.Texto & "-" & txtFolio.Texto, "")
                ' Only the unreachable-server result is reported to the user; other results from
                ' the sync are not checked here.
                If RutasMsg.Mensaje = "No es posible conectar con el servidor remoto" Then Mensaje.Mensaje("Error al enviar movimiento a CxP a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                MiSync = Nothing

            End If
        End If
    End Sub

End Class
