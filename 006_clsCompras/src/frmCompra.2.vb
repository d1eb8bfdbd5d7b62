' Records a purchase from this form. It checks the header and grid, asks for the payment form, and
' then does all database work in one SQL transaction. Inside it the code takes a new folio, builds
' inventory entries at discounted cost, writes the header and line tables, posts the inventory
' entry, may create a payables charge, and updates linked lines. After the commit it may capture
' sizes and colours, tells the user the result, locks the form, and pushes stock to the cloud. The
' AfectaCxP field is read and overwritten along the way, and later steps depend on it.
Imports clsConexiones.clsConexiones
Imports clsAccesos
Imports clsFiltroVistas
Imports clsMensaje.modMensaje
Imports System.Data.SqlClient
Imports System.IO
Imports clsCrearTablas.clsCrearTablas
Imports clsDocto.clsDocto
Imports clsMinv.clsMinv
Imports clsInventario.clsInventario
Imports LibPrintTicketMatriz.Imprimir
Imports System.Math
Imports clsMinv.clsMinv.clsTAuxiliar
Imports clsConexiones.clsConexiones.TipoDoctos
Imports clsProcedures.clsProcedures
Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each validation below shows a message, puts focus on the offending control and returns
    ''' before any connection is opened, so nothing is written on a failed check.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Return
        End If
        ' The supplier is judged valid by its name box having text, not by the code typed in
        ' txtProveedor.
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un proveedor valido.", "", True, False, True)
            txtProveedor.Enfoca()
            Return
        End If

        ' When gloREFERENCIACxP is True the supplier reference is mandatory. Otherwise the user is
        ' only asked to confirm, with No as the default button.
        If Trim(txtReferencia.Texto) = "" Then
            If gloREFERENCIACxP = True Then
                MsgBox("No has especificado la referencia del Proveedor y es obligatoria para poder realizar el cargo a CxP.")
                txtReferencia.Enfoca()
                Return
            Else
                If MsgBox("No has especificado la referencia del proveedor" & vbCrLf & "¿Deseas continuar?", _
                MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    txtReferencia.Enfoca()
                    Return
                End If
            End If
        End If

        Dim contador As Integer
        ' The scan stops one row short of the end, so the last grid row never counts. If no row
        ' has a description, the loop finishes with contador = Rows.Count - 1. For example, with 3
        ' rows it checks 0 and 1 and ends at 2, which is greater than 1, so the error fires.
        For contador = 0 To Grid.Rows.Count - 2
            If Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, contador).Value <> "" Then

                Exit For
            End If
        Next
        If contador > Grid.Rows.Count - 2 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Return
        End If

        Dim FormaPago As String
        ' The payment dialog only opens when the document may affect payables. Choosing cash
        ' clears AfectaCxP so no charge is made. Closing it with neither choice cancels the save
        ' before any database work.
        If AfectaCxP = True Then
            Dim frmFormaPago As New frmFormaPago
            frmFormaPago.CreditoPermitido = AfectaCxP
            frmFormaPago.Total = txtTotal.Valor
            frmFormaPago.lblDocumento.Text = cboDocumento.Text

            frmFormaPago.ShowDialog()
            If frmFormaPago.Credito = True Then
                AfectaCxP = True
                FormaPago = "CREDITO"
            Else
                If frmFormaPago.Contado = True Then
                    AfectaCxP = False
                    FormaPago = "CONTADO"
                Else
                    If frmFormaPago.Contado = False And frmFormaPago.Credito = False Then
                        Return
                    End If
                End If
            End If
            frmFormaPago = Nothing
        Else
            AfectaCxP = False
            FormaPago = "CONTADO"
        End If

        Dim Conexion As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        Dim Tran As SqlTransaction

        ' A failed connection returns silently, because any message is left to Conexion.Conexion.
        If Conexion.Conexion(cn) = False Then Return
        ' Every write until Commit must go through this cn and Tran pair so that a single rollback
        ' undoes the folio, document, inventory and charge together.
        Tran = cn.BeginTransaction("COMPRA")

        Dim FolioNuevo As Long
        ' The folio shown before saving is kept so a change caused by concurrent use can be
        ' reported after the commit.
        Dim FolioViejo As Long = Val(txtFolio.Texto)
        Dim cargo_Msg As String = ""

        Try
            ' The folio is taken inside the transaction, starting from the one on screen. It is
            ' written back to txtFolio before the inventory lines and the header read it, so this
            ' step must stay first.
            FolioNuevo = Conexion.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.COMPRAS, Concepto, CInt(txtFolio.Texto), cn, Tran)
            txtFolio.Texto = FolioNuevo

            Dim Minv As New clsMinv.clsMinv
            Minv.Inicializa(True, False)
            ' These two flags decide whether the entry updates the average cost and the last cost
            ' of each item.
            Minv.CostoPromedio = AfectaCtoPromedio
            Minv.UltimoCosto = AfectaUltCosto
            ' As in the check above, the last grid row is excluded from the inventory lines.
            For contador = 0 To Grid.Rows.Count - 2
                Dim Costo As Double = Grid.Item(Grid.Columns.Item("COSTO").Index, contador).Value
                Dim PorDesc As Double = Grid.Item(Grid.Columns.Item("%DESCTO").Index, contador).Value
                Dim PorDesc2 As Double
                Dim PorDesc3 As Double
                If VariosDescuentos = True Then
                    PorDesc2 = Grid.Item(Grid.Columns.Item("%DESCTO2").Index, contador).Value
                    PorDesc3 = Grid.Item(Grid.Columns.Item("%DESCTO3").Index, contador).Value
                End If
                ' Discounts cascade rather than add up. For example, a cost of 100 with 10% and 5%
                ' gives 100 × 0.9 × 0.95 × 1 = 85.5. When VariosDescuentos is False, PorDesc2 and
                ' PorDesc3 are never assigned, so they stay 0 and have no effect.
                Costo = Costo * (1 - PorDesc / 100) * (1 - PorDesc2 / 100) * (1 - PorDesc3 / 100)

                ' Each line enters inventory as a "CM" movement at the net cost, tagged with the
                ' supplier, user, concept, folio and the warehouse chosen in cboBodega.
                Minv.AddPartida("CM", Grid.Item(Grid.Columns.Item("CODIGO").Index, contador).Value, _
                                Grid.Item(Grid.Columns.Item("CANTIDAD").Index, contador).Value, _
                                Costo, 0, txtFecha.Fecha.ToString, "", txtProveedor.Texto, _
                                txtUsuario.Texto, "", Concepto, txtFolio.Texto, True, False, cboBodega.Text, "", False, "", 0)

            Next

            Dim Crear As New clsCrearTablas.clsCrearTablas
            Dim Cabeza As DataTable
            ' The header table is built with the same VariosDescuentos flag that decides below
            ' whether DESCUENTO2 and DESCUENTO3 are filled.
            Cabeza = Crear.ComprasCabeza(VariosDescuentos)

            Dim R As DataRow
            R = Cabeza.NewRow
            R("REFERENCIA_PROV") = txtReferencia.Texto
            ' TIPO stores only the first character of the chosen elaboration text.
            R("TIPO") = Mid(cboElaboracion.Text, 1, 1)
            R("FECHA") = txtFecha.Fecha.ToString
            R("FECHAV") = txtFechaVencimiento.Fecha.ToString

            R("DOCUMENTO") = Concepto
            R("SERIE") = txtSerie.Texto
            R("FOLIO") = txtFolio.Texto
            R("USUARIO") = txtUsuario.Texto
            R("STATUS") = "A"

            ' REFERENCIA is serie-folio, for example "A-15". The same string is sent as the cloud
            ' payables key at the end.
            R("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto

            R("AFECTA_CXP") = AfectaCxP
            R("PROVEEDOR") = txtProveedor.Texto
            R("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            R("DESCUENTO_PORC") = txtDescuentoGeneral.Valor
            If VariosDescuentos = True Then
                R("DESCUENTO2") = txtDescto2.Valor
                R("DESCUENTO3") = txtDescto3.Valor
            End If
            R("DESCUENTO_MONTO") = txtDescuento.Valor

            ' The header subtotal after discount is the on-screen subtotal minus the discount
            ' amount, for example 1000 - 50 = 950.
            R("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            R("IVA") = txtIVA.Valor
            R("IEPS") = txtIEPS.Valor
            R("TOTAL") = txtTotal.Valor
            ' A credit purchase opens with its full total as charge and balance and is not
            ' settled. A cash purchase carries zero charge and balance and is marked settled.
            If AfectaCxP = True Then
                R("CARGOS") = txtTotal.Valor
                R("ABONOS") = 0
                R("SALDO") = txtTotal.Valor
                R("SALDADO") = False
            Else
                R("CARGOS") = 0
                R("ABONOS") = 0
                R("SALDO") = 0
                R("SALDADO") = True
            End If

            R("OBSERVACIONES") = txtObservaciones.Text

            Cabeza.Rows.Add(R)

            Dim Parti As DataTable
            Parti = Crear.ComprasPart(VariosDescuentos)
            Dim Ren As DataRow

            For contador = 0 To Grid.Rows.Count - 2
                Ren = Parti.NewRow

                ' IDDOCTO is left at 0 on every line when the table is built.
                Ren("IDDOCTO") = 0
                Ren("NUM_PARTIDA") = contador + 1
                Ren("CODIGO") = Grid.Item(Grid.Columns.Item("CODIGO").Index, contador).Value
                Ren("UMEDIDA") = Grid.Item(Grid.Columns.Item("UMED").Index, contador).Value
                Ren("CANTIDAD") = Grid.Item(Grid.Columns.Item("CANTIDAD").Index, contador).Value
                Ren("COSTO") = Grid.Item(Grid.Columns.Item("COSTO").Index, contador).Value 'sin descuento
                ' Empty percentage cells become 0. Val reads the leading numeric part of the cell
                ' text, so "16" gives 16.
                If Grid.Item(Grid.Columns.Item("%IVA").Index, contador).Value Is DBNull.Value Then
                    Ren("IVA_PORC") = 0
                Else
                    Ren("IVA_PORC") = Val(Grid.Item(Grid.Columns.Item("%IVA").Index, contador).Value)
                End If

                If Grid.Item(Grid.Columns.Item("%IEPS").Index, contador).Value Is DBNull.Value Then
                    Ren("IEPS_PORC") = 0
                Else
                    Ren("IEPS_PORC") = Val(Grid.Item(Grid.Columns.Item("%IEPS").Index, contador).Value)
                End If

                If Grid.Item(Grid.Columns.Item("%DESCTO").Index, contador).Value Is DBNull.Value Then
                    Ren("DESCUENTO_PORC") = 0
                Else
                    Ren("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns.Item("%DESCTO").Index, contador).Value)
                End If

                If VariosDescuentos = True Then
                    If Grid.Item(Grid.Columns.Item("%DESCTO2").Index, contador).Value Is DBNull.Value Then
                        Ren("DESCUENTO2") = 0
                    Else
                        Ren("DESCUENTO2") = Val(Grid.Item(Grid.Columns.Item("%DESCTO2").Index, contador).Value)
                    End If
                    If Grid.Item(Grid.Columns.Item("%DESCTO3").Index, contador).Value Is DBNull.Value Then
                        Ren("DESCUENTO3") = 0
                    Else
                        Ren("DESCUENTO3") = Val(Grid.Item(Grid.Columns.Item("%DESCTO3").Index, contador).Value)
                    End If
                End If

                Ren("IVA") = Grid.Item(Grid.Columns.Item("IVA").Index, contador).Value
                Ren("IEPS") = Grid.Item(Grid.Columns.Item("IEPS").Index, contador).Value
                Ren("DESCUENTO") = Grid.Item(Grid.Columns.Item("DESCUENTO").Index, contador).Value

                Ren("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns.Item("SUBTOTAL").Index, contador).Value
                ' The net line subtotal is computed here rather than read from the grid, for
                ' example 200 - 20 = 180.
                Ren("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns.Item("SUBTOTAL").Index, contador).Value - Grid.Item(Grid.Columns.Item("DESCUENTO").Index, contador).Value
                Ren("TOTAL") = Grid.Item(Grid.Columns.Item("TOTAL").Index, contador).Value
                ' DEVOLUCIONES starts at 0 for a new purchase.
                Ren("DEVOLUCIONES") = 0

                Parti.Rows.Add(Ren)
            Next contador

            Dim Doc As New clsDocto.clsDocto
            ' The header and lines are written inside the shared transaction, so a later failure
            ' rolls them back too.
            Dim idDocto As Integer = Doc.GrabaDoctoAtomico(Cabeza, Parti, "COMPRAS", cn, Tran)

            ' The inventory movements collected in Minv are posted now, using the final folio and
            ' the same transaction.
            Minv.EntradaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, cn, Tran, True, False)
            If AfectaCxP = True Then
                ' Only the exact success text from CreaCargo counts as success. Any other text is
                ' shown, and the whole purchase, folio included, is rolled back.
                cargo_Msg = CreaCargo(cn, Tran)
                If cargo_Msg <> "Movimiento creado con éxito" Then
                    Mensaje.Mensaje(cargo_Msg, "", True, False, True)
                    Tran.Rollback()
                    cn.Close()
                    Return
                End If
            End If

            Dim Cmd As SqlCommand

            ' This block runs only when the grid has an ID column. It walks every row but stops at
            ' the first one with zero quantity or an empty description. For each row with a
            ' positive ID it calls ActualizaPartida with that row's code and quantity inside the
            ' transaction.
            If ExisteColumna("ID") Then
                Cmd = New SqlCommand
                Dim Resp As Long
                Dim desc As String
                For contt As Integer = 0 To Grid.Rows.Count - 1
                    Dim Cant As Double = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, contt).Value)
                    desc = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, contt).Value

                    If Cant = 0 Or desc = "" Then
                        Exit For
                    Else
                        If Not (Grid.Item(Grid.Columns.Item("ID").Index, contt).Value Is DBNull.Value) Then
                            Resp = Val(Grid.Item(Grid.Columns.Item("ID").Index, contt).Value)
                            If Resp > 0 Then
                                ActualizaPartida(cn, Tran, Resp, Grid.Item(Grid.Columns.Item("CODIGO").Index, contt).Value, Grid.Item(Grid.Columns.Item("CANTIDAD").Index, contt).Value)
                            End If
                        End If
                    End If
                Next
            End If

            ' Nothing becomes permanent until this commit. Every step above must either succeed or
            ' throw.
            Tran.Commit()
        Catch ex As Exception
            ' Any failure rolls back and reports the error. If the rollback itself throws, the
            ' connection is still closed and that second error is reported and written to the
            ' console.
            Try
                Tran.Rollback()
                cn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Return
            Catch ex2 As Exception
                cn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex2.Message, ex2.Message, True, False, True)
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Return
            End Try
        End Try

        'si es True se trabaja con tallas y colores
        cn.Close()

        ' The size-and-colour option is read from Conf.ini only after the purchase is committed,
        ' so the dialogs below cannot undo it.
        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)

        lblAfectoCxP.Visible = AfectaCxP

        If TallaColor = True Then
            Dim Con As New SqlConnection
            Conexion.Conexion(Con)
            ' The arrays and counters are reset so that items from an earlier save are not carried
            ' over.
            ReDim Talla(0)
            ReDim ColorIn(0)
            ReDim TallaYColor(0)
            ContColor = 0
            ContTalla = 0
            ContTallaYColor = 0
            Dim codigo As String
            Dim Cant As Double
            Dim Desc As String
            Dim Dt As DataTable
            For I As Integer = 0 To Grid.Rows.Count - 1
                Cant = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, I).Value)
                Desc = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, I).Value
                ' As in the link loop, the first row with zero quantity or no description ends the
                ' scan.
                If Cant = 0 Or Desc = "" Then
                    Exit For
                Else
                    codigo = Grid.Item(Grid.Columns.Item("CODIGO").Index, I).Value
                    Dt = New DataTable
                    Dt = Conexion.LeerSQL("Select Talla, Color from Inventario where Codigo='" & Replace(codigo, "'", "''") & "'", cn)
                    ' Each item is sorted into one of three lists by its Talla and Color flags in
                    ' Inventario. Items with neither flag set are skipped.
                    If Dt(0)("TALLA") = True And Dt(0)("COLOR") = False Then
                        ' ReDim Preserve grows the array by one slot at the index given by the
                        ' counter before it is incremented.
                        ReDim Preserve Talla(ContTalla)
                        Talla(ContTalla).Codigo = codigo
                        Talla(ContTalla).Cantidad = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, I).Value)
                        Talla(ContTalla).Descripcion = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, I).Value
                        ContTalla += 1
                    ElseIf Dt(0)("COLOR") = True And Dt(0)("TALLA") = False Then
                        ReDim Preserve ColorIn(ContColor)
                        ColorIn(ContColor).Codigo = codigo
                        ColorIn(ContColor).Cantidad = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, I).Value)
                        ColorIn(ContColor).Descripcion = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, I).Value
                        ContColor += 1
                    ElseIf Dt(0)("COLOR") = True And Dt(0)("TALLA") = True Then
                        ReDim Preserve TallaYColor(ContTallaYColor)
                        TallaYColor(ContTallaYColor).Codigo = codigo
                        TallaYColor(ContTallaYColor).Cantidad = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, I).Value)
                        TallaYColor(ContTallaYColor).Descripcion = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, I).Value
                        ContTallaYColor += 1
                    End If
                End If
            Next
            Con.Close()

            ' Each colour-only item opens a modal dialog. Its result is taken from Arreglo once
            ' the dialog closes, so the dialog must leave Arreglo filled.
            If ContColor > 0 Then
                For I As Integer = 0 To ContColor - 1
                    Dim frmTallaColor As New frmTallaColor
                    frmTallaColor.Talla = False
                    frmTallaColor.Codigo = ColorIn(I).Codigo
                    frmTallaColor.Descripcion = ColorIn(I).Descripcion
                    frmTallaColor.Cantidad = ColorIn(I).Cantidad
                    frmTallaColor.ShowDialog()
                    ColorIn(I).TallaColor = Arreglo
                Next
            End If
            If ContTalla > 0 Then
                For I As Integer = 0 To ContTalla - 1
                    Dim frmTallaColor As New frmTallaColor
                    frmTallaColor.Talla = True
                    frmTallaColor.Codigo = Talla(I).Codigo
                    frmTallaColor.Descripcion = Talla(I).Descripcion
                    frmTallaColor.Cantidad = Talla(I).Cantidad
                    frmTallaColor.ShowDialog()
                    Talla(I).TallaColor = Arreglo
                Next
            End If
            ' Items that have both size and colour use a different dialog, and their result is
            ' read from ArregloTC instead.
            If ContTallaYColor > 0 Then
                For I As Integer = 0 To ContTallaYColor - 1
                    Dim frmTallayColor As New frmTallayColor
                    frmTallayColor.Codigo = TallaYColor(I).Codigo
                    frmTallayColor.Descripcion = TallaYColor(I).Descripcion
                    frmTallayColor.Cantidad = TallaYColor(I).Cantidad
                    frmTallayColor.ShowDialog()
                    TallaYColor(I).TallaColor = ArregloTC
                Next
            End If
            ' MeteTallaColor runs once, after all three lists have been answered.
            MeteTallaColor()
        End If


        Dim msg As String = ""
        ' A difference here means the folio taken in the transaction differs from the one shown,
        ' for example 15 shown and 16 assigned. The new folio is then added to the success
        ' message.
        If FolioViejo <> Val(txtFolio.Texto) Then
            msg = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If

        Mensaje.Mensaje("Compra registrada con éxito.", msg, True, False, True)

        If AfectaCxP = True Then
            If cargo_Msg <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Error al registrar el cargo", "", True, False, True)
            End If
        End If

        ' Lote.ini is removed after each successful save so that a lot list is not applied to the
        ' next document.
        If File.Exists(AppPath() & "\Lote.ini") = True Then
            File.Delete(AppPath() & "\Lote.ini") 'BORRAMOS EL ARCHIVO DE CADENA DE LOTES
        End If

        ' The saved document is now read-only: editing controls are disabled, while printing,
        ' exporting, extras and a new document stay available.
        btnExtras.Enabled = True
        lblF9.Visible = True
        If TallaColor = True Then
            lblTallaColor.Visible = True
        End If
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
        radDirecta.Enabled = False
        radRelacionada.Enabled = False
        radSinAfectacion.Enabled = False
        btnRelacion.Enabled = False


        ' The grid no longer accepts edits, new rows or deletions, so its contents keep matching
        ' what was saved.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        Dim Proc As New clsProcedures.clsProcedures
        ' Stock levels are sent to the cloud after every successful save, whether or not a
        ' payables charge was made.
        Proc.EnviarExistenciasCloud()
        Proc = Nothing

        ' The charge goes to the cloud only when it was created and both cloud payables flags are
        ' on. Only the remote-connection failure text is shown to the user. Other responses are
        ' not reported.
        If cargo_Msg = "Movimiento creado con éxito" Then
            If gloCLOUDCxP = True And gloCLOUDRegistroCxP = True Then
                Dim SyncRenreRo As New clsSyncRenreRo.clsSyncRenreRo
                Dim resp As New clsSyncRenreRo.clsMensaje


                resp = SyncRenreRo.EnviaCargoCxP(txtSerie.Texto & "-" & txtFolio.Texto, "")

                If resp.Mensaje = "No es posible conectar con el servidor remoto" Then
                    Mensaje.Mensaje("Error al enviar movimiento a CxP a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                End If

                SyncRenreRo = Nothing
            End If
        End If
    End Sub
End Class
