' Saves a product from the inventory form and supports the form's other actions: new product,
' moving through the catalog, the price log and the kardex. The save checks the code and
' description, blocks duplicate codes on insert, checks alternate-code clashes, SAT keys and
' clothing prefixes, then builds one INVENTARIO row and inserts or updates it. Form fields Editar,
' Codigo and the P1–P8, Costo_Prom and Descripcion snapshot are shared state: the snapshot decides
' the sync flag and the price log, and a successful insert switches the form to edit mode.
' Double-clicking a kardex entry lets the user retype its cost and then recomputes the weighted
' average cost.
Imports clsConexiones.clsConexiones
Imports clsCrearTablas.clsCrearTablas
Imports clsMensaje.clsMensaje
Imports clsProveedores.clsProveedores
Imports System.Data.SqlClient
Imports clsProcedures.clsProcedures
Imports clsFiltroVistas
Imports clsProcesosInventario
Imports clsAccesos.clsAccesos
Imports clsReportesInve.clsReportesInve

Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run cheapest first: empty fields, then database lookups, then the optional SAT and
    ''' clothing checks. Any failure exits before a connection is opened or a row is built.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(Trim(txtCodigo.Texto)) = 0 Then
            MsgBox("Debes especificar el código del producto.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtCodigo, "Debes el código del Producto.")
            txtCodigo.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        ' Unlike the code, the description is not trimmed before its length is checked.
        If Len(txtDescripcion.Texto) = 0 Then
            MsgBox("Debes especificar la descripción del producto.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtDescripcion, "Debes especificar la descripción del Producto.")
            txtDescripcion.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        Dim Procedures As New clsProcedures.clsProcedures
        Dim intResultado As Integer
        Dim drNew As DataRow

        ' The trimmed code is written back so the duplicate lookup, the clash check and the stored
        ' CODIGO all use the same value.
        txtCodigo.Texto = Trim(txtCodigo.Texto)

        ' Only new products are checked for duplicates. A non-empty DESCRIPCION in the row from
        ' BuscaCodigo means the code already exists, and that description is shown to the user.
        If Not Editar Then
            Dim drMsg As DataRow
            drMsg = Procedures.BuscaCodigo(txtCodigo.Texto, "DESCRIPCION", "", "", "", "")
            If drMsg.Item("DESCRIPCION") <> "" Then
                Mensaje.Mensaje("El código " & txtCodigo.Texto & " ya esta dado de alta y pertenece a " & drMsg.Item("DESCRIPCION") & vbCrLf & "Imposible continuar.", "", True, False, True)
                Exit Sub
            End If
        End If

        ' Only grid rows with both an alternate code and an equivalence are kept. Half-filled rows
        ' are dropped silently and are not saved below.
        Dim dtAlternos As New DataTable
        Dim drAlternos As DataRow
        dtAlternos.Columns.Add("CODIGO")
        dtAlternos.Columns.Add("EQUIVALENCIA")

        For intCont = 0 To gridAlternos.Rows.Count - 1
            If Len(gridAlternos("CODALTERNO", intCont).Value) > 0 And Len(gridAlternos("EQUIVALENCIA", intCont).Value) > 0 Then
                drAlternos = dtAlternos.NewRow()
                drAlternos("CODIGO") = gridAlternos("CODALTERNO", intCont).Value
                drAlternos("EQUIVALENCIA") = gridAlternos("EQUIVALENCIA", intCont).Value
                dtAlternos.Rows.Add(drAlternos)
            End If
        Next

        ' The clash check runs only when the alternates were edited. A non-empty string from
        ' ChocaCodigo is the error text and stops the save.
        If CodAlternoEditado Then
            Dim strChoque As String

            strChoque = Procedures.ChocaCodigo(txtCodigo.Texto, dtAlternos)
            If strChoque.Length > 0 Then
                Mensaje.Mensaje(strChoque, "NO es posible almacenar el registro.", True, False, True)
                Exit Sub
            End If
        End If

        ' The SAT check fails when the product key has fewer than 8 characters, the unit is empty,
        ' or either lookup label reads NO ENCONTRADA. continuar holds the negation of Mensaje's
        ' result, so the save stops when Mensaje returns False.
        If txtIdentificacion.Visible Then
            Dim continuar As Boolean
            If Len(txtIdentificacion.Texto) < 8 Or lblIdentificación.Text = "NO ENCONTRADA" Or txtClaveUnidad.Texto = "" Or lblUnidad.Text = "NO ENCONTRADA" Then
                continuar = Not Mensaje.Mensaje("No se ha especificado la clave SAT o es incorrecta o no se ha especificado la unidad de medida del SAT o en incorrecta", "¿Deseas continuar?", True, True, True)
                If continuar Then Exit Sub
            End If
        End If

        Dim ObjConexion As New clsConexiones.clsConexiones
        Dim ConInventario As New SqlConnection
        ' From here the connection is open. Any exit before the Try block must close it itself, as
        ' the clothing check below does.
        If Not ObjConexion.Conexion(ConInventario) Then Exit Sub

        Dim bolRopa As Boolean
        Dim dtRopa As DataTable
        ' When ROPA is on, a code may not be the prefix of existing codes of the form CODE-suffix.
        ' The LIKE wildcards [, % and _ are bracket-escaped and quotes doubled, so code CAM is
        ' rejected if CAM-01 exists, and A_1 matches only literally.
        bolRopa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ROPA", False)
        If bolRopa Then
            dtRopa = New DataTable
            dtRopa = ObjConexion.LeerSQL("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO LIKE '" & Replace(Replace(Replace(Replace(txtCodigo.Texto, "[", "[[]"), "%", "[%]"), "_", "[_]"), "'", "''") & "-%'", ConInventario)
            If dtRopa.Rows.Count > 0 Then
                ' Closed here because this exit comes before the Try/Finally that otherwise closes
                ' the connection.
                ConInventario.Close()
                Mensaje.Mensaje("No puedes utilizar el codigo " & txtCodigo.Texto & " ya que dicho prefije pertenece a otros productos", dtRopa(0)(0), True, False, True)
                txtCodigo.Enfoca()
                Exit Sub
            End If
        End If


        Dim ObjTablas As New clsCrearTablas.clsCrearTablas
        Dim dtInventario As New DataTable
        ' The table's columns depend on Editar and TallaColor. LLEGARA is added separately as an
        ' Int32 column with default 0.
        dtInventario = ObjTablas.TablaInventario(Editar, TallaColor)

        Dim ColumnaAData As New DataColumn("LLEGARA")
        ColumnaAData.DataType = Type.GetType("System.Int32")
        ColumnaAData.DefaultValue = 0
        dtInventario.Columns.Add(ColumnaAData)

        drNew = dtInventario.NewRow

        ' CODIGO and FECHA_ALTA are set only on insert. On update the key goes to Modificar as a
        ' separate argument.
        If Editar = False Then
            drNew("CODIGO") = txtCodigo.Texto
            drNew("FECHA_ALTA") = DameFecha()
        End If

        drNew("CODIGO2") = txtCodigo2.Texto
        drNew("DESCRIPCION") = txtDescripcion.Texto
        drNew("PRECIO1") = txtPrecio1.Valor
        drNew("PRECIO2") = txtPrecio2.Valor
        drNew("PRECIO3") = txtPrecio3.Valor
        drNew("PRECIO4") = txtPrecio4.Valor
        drNew("PRECIO5") = txtPrecio5.Valor
        drNew("PRECIO6") = txtPrecio6.Valor
        drNew("PRECIO7") = txtPrecio7.Valor
        drNew("PRECIO8") = txtPrecio8.Valor
        drNew("UMEDIDA") = cboUmedida.Text

        If chkBase.Checked Then drNew("UNIDAD_BASE") = True Else drNew("UNIDAD_BASE") = False

        If chkInventariable.Checked Then drNew("TIPO") = "I" Else drNew("TIPO") = "S"
        If chkUCompra.Checked Then drNew("UNIDAD_CMPA") = True Else drNew("UNIDAD_CMPA") = False
        If chkUVenta.Checked Then drNew("UNIDAD_VTA") = True Else drNew("UNIDAD_VTA") = False
        drNew("LINEA") = cboLinea.Text
        drNew("MARCA") = cboMarca.Text
        drNew("PROVEEDOR") = txtProveedor.Texto
        drNew("ROTACION") = txtRotacion.Texto
        drNew("CLASIFICACION") = cboClasificacion.Text
        drNew("UBICACION") = cboUbicacion.Text

        drNew("CLAS_PRECIOS") = cboClasPrecios.Text

        drNew("STOCK_MIN") = txtStockMin.Valor
        drNew("STOCK_MAX") = txtStockMax.Valor

        drNew("DIAS_STOCK_MIN") = txtDiasStockMin.Valor
        drNew("DIAS_STOCK_MAX") = txtDiasStockMax.Valor
        drNew("CTO_PIVOTE") = txtCtoPivote.Valor

        drNew("OBSERVACIONES") = txtObservaciones.Text

        drNew("P_IVA") = txtIVA.Valor
        drNew("P_IEPS") = txtIEPS.Valor

        drNew("T_SURT") = txtTSurtido.Valor

        drNew("RESPONSABLE") = txtResponsable.Texto

        ' Status index 0 stores A; any other selection stores D.
        If cboStatus.SelectedIndex = 0 Then drNew("STATUS") = "A" Else drNew("STATUS") = "D"

        drNew("LLEGARA") = txtLlegarA.Valor

        ' On edit, SINCRONIZADO is cleared only when a price, the average cost or the description
        ' differs from the snapshot taken when the product was loaded or last saved.
        If Editar Then
            If P1 <> txtPrecio1.Valor Or P2 <> txtPrecio2.Valor Or P3 <> txtPrecio3.Valor Or P4 <> txtPrecio4.Valor Or P5 <> txtPrecio5.Valor Or P6 <> txtPrecio6.Valor Or P7 <> txtPrecio7.Valor Or P8 <> txtPrecio8.Valor Or Costo_Prom <> txtCtoProm.Valor Or Descripcion <> txtDescripcion.Texto Then
                drNew("SINCRONIZADO") = False
            End If
        End If

        drNew("UTIL1") = txtUtil1.Valor
        drNew("UTIL2") = txtUtil2.Valor
        drNew("UTIL3") = txtUtil3.Valor
        drNew("UTIL4") = txtUtil4.Valor
        drNew("UTIL5") = txtUtil5.Valor
        drNew("UTIL6") = txtUtil6.Valor
        drNew("UTIL7") = txtUtil7.Valor
        drNew("UTIL8") = txtUtil8.Valor

        drNew("NUMLIBRE1") = txtNum1.Valor
        drNew("NUMLIBRE2") = txtNum2.Valor
        drNew("NUMLIBRE3") = txtNum3.Valor
        drNew("NUMLIBRE4") = txtNum4.Valor
        drNew("NUMLIBRE5") = txtNum5.Valor
        drNew("TXTLIBRE1") = txtTxt1.Texto
        drNew("TXTLIBRE2") = txtTxt2.Texto
        drNew("TXTLIBRE3") = txtTxt3.Texto
        drNew("TXTLIBRE4") = txtTxt4.Texto
        drNew("TXTLIBRE5") = txtTxt5.Texto
        drNew("BOOLLIBRE1") = chkBool1.Checked
        drNew("BOOLLIBRE2") = chkBool2.Checked
        ' The average cost is written only on insert, so on edit the stored COSTO_PROM is not
        ' overwritten from this field.
        If Editar = False Then drNew("COSTO_PROM") = txtCtoProm.Valor
        ' The four radio buttons map to TALLA/COLOR as none, size only, color only or both. If
        ' none is checked, both columns keep the row's defaults.
        If TallaColor Then
            If radSin.Checked Then
                drNew("TALLA") = False
                drNew("COLOR") = False
            ElseIf radTallas.Checked Then
                drNew("TALLA") = True
                drNew("COLOR") = False
            ElseIf radColores.Checked Then
                drNew("TALLA") = False
                drNew("COLOR") = True
            ElseIf radTallaColor.Checked Then
                drNew("TALLA") = True
                drNew("COLOR") = True
            End If
        End If
        If CFDI33 Then
            drNew("CLAVEPRODSERV") = txtIdentificacion.Texto
            drNew("CLAVEUNIDAD") = txtClaveUnidad.Texto
        End If

        dtInventario.Rows.Add(drNew)

        Try
        If Not Editar Then
            ' The insert does not carry the last cost, so a second statement sets ULT_COSTO for
            ' the new code.
            intResultado = ObjConexion.Grabar("INVENTARIO", dtInventario, ConInventario)
            ObjConexion.EjecutaSQL("UPDATE INVENTARIO SET ULT_COSTO=" & txtUltCto.Valor & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", ConInventario)
            ' With images enabled, a new product gets the bytes of NotFound.png as its image
            ' through a parameterized command. A missing file throws here; Finally still closes
            ' the connection, but the exception leaves this handler.
            If Imagen Then

                Dim imgMP As Byte()
                Dim sqlCmd As SqlCommand
                Dim sqlstr As String

                imgMP = System.IO.File.ReadAllBytes(AppPath() & "\NotFound.png")

                sqlstr = "UPDATE INVENTARIO SET IMAGEN=@Imagen WHERE CODIGO=@Codigo"

                sqlCmd = New SqlCommand(sqlstr, ConInventario)
                sqlCmd.Parameters.Add("@Imagen", SqlDbType.Image)
                sqlCmd.Parameters("@Imagen").Value = imgMP
                sqlCmd.Parameters.AddWithValue("@Codigo", txtCodigo.Texto)
                sqlCmd.ExecuteNonQuery()

            End If
            btnImagen.Enabled = True

            Dim bolTallas As Boolean
            ' The sizes button is shown only after an insert and only when the TALLAS setting is
            ' on.
            bolTallas = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLAS", False)
            btnTallas.Visible = bolTallas
        Else
            ' The update targets the row whose CODIGO equals the trimmed code text.
            intResultado = ObjConexion.Modificar(dtInventario, "INVENTARIO", "CODIGO", txtCodigo.Texto, ConInventario, True, False)
        End If

        btnEtiquetas.Enabled = True

        If CodAlternoEditado Then
            ' dtInventario is reused with the ALTERNOS shape. Each collected alternate becomes one
            ' row keyed by the form's Codigo field.
            dtInventario = ObjTablas.TablaAlternos()

            For intCont = 0 To dtAlternos.Rows.Count - 1
                drNew = dtAlternos(intCont)
                drNew = dtInventario.NewRow

                drNew("CODIGO") = Codigo

                Dim drAlternos2 As DataRow

                drAlternos2 = dtAlternos(intCont)

                drNew("CODALTERNO") = drAlternos2(0)
                drNew("EQUIVALENCIA") = drAlternos2(1)

                dtInventario.Rows.Add(drNew)
            Next
            ' All existing alternates for Codigo are deleted before the collected ones are
            ' inserted, so clearing the grid removes them all. With none collected, intResultado
            ' keeps the product save result.
            ObjConexion.EjecutaSQL("Delete  from Alternos where codigo='" & Replace(Codigo, "'", "''") & "'", ConInventario)
            If dtInventario.Rows.Count > 0 Then intResultado = ObjConexion.GrabarVarios("ALTERNOS", dtInventario, ConInventario)
        End If


        Finally
            ' Runs on success and on failure. There is no Catch, so a database error still
            ' propagates after the connection is closed.
            ConInventario.Close()
        End Try

        ' A log entry is created when any price or the average cost differs from the snapshot;
        ' description changes alone do not log. Example: P1 was 10 and the field now reads 12, so
        ' CrearBitacora runs, and the log grid reloads if it returns True.
        If Not (P1 = txtPrecio1.Valor And P2 = txtPrecio2.Valor And P3 = txtPrecio3.Valor And P4 = txtPrecio4.Valor And P5 = txtPrecio5.Valor And P6 = txtPrecio6.Valor And P7 = txtPrecio7.Valor And P8 = txtPrecio8.Valor And Costo_Prom = txtCtoProm.Valor) Then
            Dim bolBitacora As Boolean
            bolBitacora = ObjConexion.CrearBitacora(txtCodigo.Texto)
            If bolBitacora Then RefreshBitacora()
        End If

        ' The snapshot is refreshed after saving, so the next save compares against what was just
        ' stored.
        P1 = txtPrecio1.Valor
        P2 = txtPrecio2.Valor
        P3 = txtPrecio3.Valor
        P4 = txtPrecio4.Valor
        P5 = txtPrecio5.Valor
        P6 = txtPrecio6.Valor
        P7 = txtPrecio7.Valor
        P8 = txtPrecio8.Valor
        Costo_Prom = txtCtoProm.Valor
        Descripcion = txtDescripcion.Texto

        ObjTablas = Nothing

        btnKittAdd.Enabled = True
        btnKittDel.Enabled = True

        ' When alternate rows were written, intResultado holds the GrabarVarios result, so the success
        ' message and the switch to edit mode follow the alternates save, not the product save.
        If intResultado > 0 Then
            ' After a successful insert, the form locks the code, enables the kardex and
            ' alternates controls and switches to edit mode. A second click on Aceptar then
            ' updates instead of inserting.
            If Editar Then
                Mensaje.Mensaje("Producto editado con éxito", "", True, False, True)
            Else
                Mensaje.Mensaje("Producto registrado con éxito", "", True, False, True)
                txtCodigo.Enabled = False
                Codigo = txtCodigo.Texto
                ToolKardex.Enabled = True
                txtFechaI.Enabled = True
                txtFechaF.Enabled = True
                cmdEntSal.Enabled = True
                cmdAjuste.Enabled = True
                gridAlternos.Enabled = True
                Editar = True
                ' The New button comes back only for users who hold access 481.
                If Acceso.Acceso(481, False, "") Then btnNuevo.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the price log for the current code in insertion order (ID ascending) on its own
    ''' connection. The connection is closed before binding because the rows are already held in the
    ''' DataTable.
    ''' </summary>
    Private Sub RefreshBitacora()
        Dim Objconexion As New clsConexiones.clsConexiones
        Dim con As New SqlConnection
        Objconexion.Conexion(con)

        Dim dt As New DataTable
        dt = Objconexion.LeerSQL("SELECT FECHA, USUARIO, COSTO, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8 FROM BITACORA WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' ORDER BY ID ASC", con)
        con.Close()

        gridBitacora.DataSource = dt
        gridBitacora.Refresh()
    End Sub

    Private Sub NuevoCodigo()
        ' The next folio comes from CODIGOSIGUIENTE (default 1) and is left-padded with zeros to
        ' at least 5 characters. Example: 42 becomes 00042, while a 6-digit value stays as is.
        strFolio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTE", "1")
        strFolio = Trim(strFolio)
        While Len(strFolio) < 5
            strFolio = "0" & strFolio
        End While
        txtCodigo.Texto = strFolio
        tmrDes.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the numeric value plus one, so 00042 is stored as 43. NuevoCodigo adds the padding
    ''' back when it reads it, and strFolio must already have been set by NuevoCodigo.
    ''' </summary>
    Private Sub IncrementaCodigo()
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTE", Val(strFolio) + 1)
    End Sub

    ''' <summary>
    ''' Clearing Editar and CodAlternoEditado makes the next save an insert that skips the clash
    ''' check unless the alternates are edited again.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Editar = False
        CodAlternoEditado = False

        btnEtiquetas.Enabled = False

        btnImagen.Enabled = True
        Img1.Image = imgNot.Image
        Codigo = ""
        txtCodigo.Texto = ""
        txtCodigo2.Texto = ""
        txtDescripcion.Texto = ""
        chkInventariable.Checked = True
        chkBase.Checked = True
        txtExistencia.Valor = 0
        txtIVA.Valor = 0
        txtIEPS.Valor = 0
        chkUCompra.Checked = True
        chkUVenta.Checked = True
        txtPrecio1.Valor = 0
        txtPrecio2.Valor = 0
        txtPrecio3.Valor = 0
        txtPrecio4.Valor = 0
        txtPrecio5.Valor = 0
        txtPrecio6.Valor = 0
        txtPrecio7.Valor = 0
        txtPrecio8.Valor = 0
        txtObservaciones.Text = ""
        btnAceptar.Enabled = True
        btnNuevo.Enabled = False
        txtCodigo.Enabled = True
        txtCtoPivote.Valor = 0
        txtCtoPivote2.Valor = 0
        ToolKardex.Enabled = False
        txtFechaI.Enabled = False
        txtFechaF.Enabled = False
        cmdEntSal.Enabled = False
        cmdAjuste.Enabled = False
        gridAlternos.Enabled = False
        txtCtoProm.Valor = 0
        txtUltCto.Valor = 0
        txtNum1.Valor = 0
        txtNum2.Valor = 0
        txtNum3.Valor = 0
        txtNum4.Valor = 0
        txtNum5.Valor = 0
        txtTxt1.Texto = ""
        txtTxt2.Texto = ""
        txtTxt3.Texto = ""
        txtTxt4.Texto = ""
        txtTxt5.Texto = ""
        chkBool1.Checked = False
        chkBool2.Checked = False
        ' The configured IVADEFAULT replaces the 0 set earlier in this method.
        txtIVA.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IVADEFAULT", 0)
        If Kitts Then gridKitt.Rows.Clear()
        btnKittAdd.Enabled = False
        btnKittDel.Enabled = False
        gridKardex.DataSource = Nothing
        gridKardex.Refresh()
        tabControl.SelectTab(0)
        If Imagen Then Img1.Image = imgNot.Image
        btnTallas.Visible = False
        ' The alternates grid is emptied here and stays disabled until the new product is saved.
        gridAlternos.Rows.Clear()

        ' When the next-code indicator is visible, the code is prefilled from Siguiente for
        ' products. Otherwise the user types it.
        If imgNext.Visible Then
            Dim Objconexion As New clsConexiones.clsConexiones
            txtCodigo.Texto = Objconexion.Siguiente(clsConexiones.clsConexiones.eSiguiente.Productos)
        End If

        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Moves the selection in the catalog form's grid and reloads this form from the newly selected
    ''' row. Buttons 0 and 1 are first/previous and buttons 4 and 5 are next/last; each end disables
    ''' the pair that points past it.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick
        Dim row As Long
        Dim obj As frmCatalogoInventario
        obj = frmCatInventario
        Select Case e.Button.Tag
            Case "First"
                ' First and Last assume the catalog grid has at least one row.
                obj.Grid.Rows(0).Selected = True
                obj.Grid.CurrentCell = obj.Grid.Rows(0).Cells(0)
                toolBarMove.Buttons(4).Enabled = True
                toolBarMove.Buttons(5).Enabled = True
                toolBarMove.Buttons(0).Enabled = False
                toolBarMove.Buttons(1).Enabled = False

            Case "Prev"
                ' At the first row, Prev exits before the product is reloaded. Next does the same
                ' at the last row.
                If obj.Grid.CurrentRow.Index > 0 Then

                    row = obj.Grid.CurrentRow.Index
                    row = row - 1
                    obj.Grid.Rows(row).Selected = True
                    obj.Grid.CurrentCell = obj.Grid.Rows(row).Cells(0)
                    toolBarMove.Buttons(4).Enabled = True
                    toolBarMove.Buttons(5).Enabled = True
                    ' Example: moving from row 1 to row 0 disables First and Prev, while Next and
                    ' Last stay enabled.
                    If row > 0 Then
                        toolBarMove.Buttons(1).Enabled = True
                    Else
                        toolBarMove.Buttons(0).Enabled = False
                        toolBarMove.Buttons(1).Enabled = False
                    End If
                Else
                    Exit Sub
                End If

            Case "Next"
                If obj.Grid.CurrentRow.Index < obj.Grid.Rows.Count - 1 Then
                    row = obj.Grid.CurrentRow.Index
                    row = row + 1
                    obj.Grid.Rows(row).Selected = True
                    obj.Grid.CurrentCell = obj.Grid.Rows(row).Cells(0)
                    toolBarMove.Buttons(0).Enabled = True
                    toolBarMove.Buttons(1).Enabled = True
                    If row < obj.Grid.Rows.Count - 1 Then
                        toolBarMove.Buttons(4).Enabled = True
                    Else
                        toolBarMove.Buttons(4).Enabled = False
                        toolBarMove.Buttons(5).Enabled = False
                    End If
                Else

                    Exit Sub
                End If

            Case "Last"
                obj.Grid.Rows(obj.Grid.Rows.Count - 1).Selected = True
                obj.Grid.CurrentCell = obj.Grid.Rows(obj.Grid.Rows.Count - 1).Cells(0)
                toolBarMove.Buttons(0).Enabled = True
                toolBarMove.Buttons(1).Enabled = True
                toolBarMove.Buttons(4).Enabled = False
                toolBarMove.Buttons(5).Enabled = False

        End Select
        ' CargarValores reads the product through Codigo, so Codigo must be set first.
        Codigo = obj.Grid(obj.Grid.Columns("CODIGO").Index, obj.Grid.CurrentRow.Index).Value
        CargarValores()
        obj = Nothing
    End Sub

    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        Dim frm As New frmInfoPedidos

        ' Opens the pending-order information for the current code as a modal dialog.
        frm.Codigo = txtCodigo.Texto
        frm.ShowDialog()
        frm = Nothing
    End Sub

    Private Sub gridKardex_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellContentClick

    End Sub

    ''' <summary>
    ''' Without an ID column in the kardex, double-click only opens the movement document. With one,
    ''' entry rows (CANTIDAD &gt; 0) accept a new cost before tax, which updates that movement and
    ''' the product's average cost.
    ''' </summary>
    Private Sub gridKardex_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellDoubleClick
        Dim con As New SqlConnection
        Try

            Dim referencia, strSQL As String
            If Not ExisteColumna("ID") Then

                referencia = gridKardex(gridKardex.Columns("DOCUMENTO").Index, e.RowIndex).Value
                Dim movs As New frmMovimientos
                movs.Referencia = referencia
                movs.Show()
                Exit Sub
            End If

            Dim actual As Double = gridKardex(gridKardex.Columns("COSTO").Index, e.RowIndex).Value
            Dim IDReferencia As Long = gridKardex(gridKardex.Columns("ID").Index, e.RowIndex).Value

            If gridKardex(gridKardex.Columns("CANTIDAD").Index, e.RowIndex).Value > 0 Then
                Dim Respuesta As String = InputBox("Captura de costo (SIN IMPUESTOS)", , actual)
                ' A cancelled prompt (empty answer) or an answer of 0 leaves both the movement and
                ' the average cost unchanged.
                If Respuesta = "" Then Exit Sub
                ' Converts the typed text to Double. Non-numeric input throws, and the Catch below
                ' shows the message.
                actual = Respuesta
                If actual = 0 Then Exit Sub

                gridKardex(gridKardex.Columns("COSTO").Index, e.RowIndex).Value = actual

                Dim Objconexion As New clsConexiones.clsConexiones
                Objconexion.Conexion(con)

                ' Only the clicked movement, identified by its ID, gets the new cost.
                strSQL = "UPDATE MINV SET COSTO=" & actual & " WHERE ID=" & IDReferencia
                Objconexion.EjecutaSQL(strSQL, con)

                ' The weighted average uses only entries: the sum of quantity times cost divided
                ' by the total quantity, including the cell just edited. Example: 10 at 5 and 30
                ' at 9 give (50+270)/40 = 8. Because the clicked row has CANTIDAD > 0, the divisor
                ' is never zero.
                Dim totalentradas As Double = 0
                Dim totalmontosentradas As Double = 0

                For intCont = 0 To gridKardex.Rows.Count - 1
                    If gridKardex(gridKardex.Columns("CANTIDAD").Index, intCont).Value > 0 Then
                        totalentradas += gridKardex(gridKardex.Columns("CANTIDAD").Index, intCont).Value
                        totalmontosentradas += gridKardex(gridKardex.Columns("CANTIDAD").Index, intCont).Value * gridKardex(gridKardex.Columns("COSTO").Index, intCont).Value
                    End If

                Next

                actual = totalmontosentradas / totalentradas

                ' The recomputed average is stored for the product and shown in the form's
                ' average-cost field.
                strSQL = "UPDATE INVENTARIO SET COSTO_PROM=" & actual & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'"
                Objconexion.EjecutaSQL(strSQL, con)
                con.Close()
                txtCtoProm.Valor = actual
                Mensaje.Mensaje("Actualización realizada con éxito", "", True, False, True)
            End If

        Catch ex As Exception
            ' Closing is harmless if the connection was never opened or is already closed.
            con.Close()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub
End Class
