' Saves a product from the touch inventory form and supports the related screen actions. The save
' validates the code, description, alternate codes and SAT keys. It then fills a row shaped by the
' table helper and either inserts it or modifies it, chosen by Editar. It replaces the alternate
' codes, logs price changes to the bitácora, and refreshes the cached original values. Other
' handlers reset the form for a new product, step through the catalog grid of frmCatInventario,
' and let the user edit entry costs in the kardex, which recomputes the average cost. Form-level
' state is shared across these steps: Editar, Codigo, P1–P8, Costo_Prom, Descripcion and
' CodAlternoEditado drive the save, and NuevoCodigo must run before IncrementaCodigo because both
' use strFolio.
Imports System.Data.SqlClient
Imports clsAccesos
Imports clsConexiones
Imports clsProcedures


Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check runs before the connection is opened, so a rejected save touches no data. After
    ''' a successful insert, the form switches itself into edit mode, so the next press of Aceptar
    ''' modifies the same product.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' The code must be non-empty after trimming. The description check below does not trim, so
        ' a description made only of spaces passes it.
        If Len(Trim(txtCodigo.Texto)) = 0 Then
            MsgBox("Debes especificar el código del producto.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtCodigo, "Debes el código del Producto.")
            txtCodigo.Focus()
            Exit Sub
        End If
        ' Clearing the error marker once a field passes keeps a stale marker from staying on a
        ' field that is now valid.
        ErrorProvider1.Clear()

        If Len(txtDescripcion.Texto) = 0 Then
            MsgBox("Debes especificar la descripción del producto.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtDescripcion, "Debes especificar la descripción del Producto.")
            txtDescripcion.Focus()
            Exit Sub
        End If
        ErrorProvider1.Clear()

        Dim objFunciones As clsProcedures.clsProcedures = New clsProcedures.clsProcedures
        Dim strChocaCodigo As String
        ' The trimmed code is written back into the textbox, so every later lookup, insert and SQL
        ' string uses the trimmed value.
        txtCodigo.Texto = Trim(txtCodigo.Texto)
        If Not Editar Then
            ' This runs only for new products. BuscaCodigo is asked for the DESCRIPCION column,
            ' and a non-empty description means another product already owns the code. Editing
            ' skips the check because the code is the product's own.
            Dim drEx As DataRow = objFunciones.BuscaCodigo(txtCodigo.Texto, "DESCRIPCION", "", "", "", "")
            If drEx("DESCRIPCION") <> "" Then
                Mensaje.Mensaje("El código " & txtCodigo.Texto & " ya esta dado de alta y pertenece a " & drEx("DESCRIPCION") & vbCrLf & "Imposible continuar.", "", True, False, True)
                Exit Sub
            End If
        End If
        ' Alternate codes from the grid go into a two-column table. Rows with an empty code or an
        ' empty equivalence are dropped; for example, a row with code A1 and a blank equivalence
        ' is not saved.
        Dim dtAlt As DataTable = New DataTable
        dtAlt.Columns.Add("CODIGO")
        dtAlt.Columns.Add("EQUIVALENCIA")
        For i = 0 To gridAlternos.Rows.Count - 1
            If (Len(gridAlternos("CODALTERNO", i).Value) > 0) And (Len(gridAlternos("EQUIVALENCIA", i).Value) > 0) Then
                Dim drAlt As DataRow = dtAlt.NewRow
                drAlt("CODIGO") = gridAlternos("CODALTERNO", i).Value
                drAlt("EQUIVALENCIA") = gridAlternos("EQUIVALENCIA", i).Value
                dtAlt.Rows.Add(drAlt)
            End If
        Next
        ' The collision check runs only when the alternates were edited. ChocaCodigo returns a
        ' non-empty message when a code clashes, and that message is shown as the reason the save
        ' stops.
        If CodAlternoEditado Then
            strChocaCodigo = objFunciones.ChocaCodigo(txtCodigo.Texto, dtAlt)
            If strChocaCodigo.Length > 0 Then
                Mensaje.Mensaje(strChocaCodigo, "NO es posible almacenar el registro.", True, False, True)
                Exit Sub
            End If
        End If

        ' The SAT check applies only while the identification field is visible. A warning appears
        ' if the key is shorter than 8 characters, if a lookup label reads NO ENCONTRADA, or if
        ' the unit is empty. The user may still continue, because the save stops only when Mensaje
        ' returns False.
        If txtIdentificacion.Visible Then
            If (Len(txtIdentificacion.Texto) < 8) Or (lblIdentificación.Text = "NO ENCONTRADA") Or (txtClaveUnidad.Texto = "" Or lblUnidad.Text = "NO ENCONTRADA") Then
                If Mensaje.Mensaje("No se ha especificado la clave SAT o es incorrecta o no se ha especificado la unidad de medida del SAT o en incorrecta", "¿Deseas continuar?", True, True, True) = False Then Exit Sub
            End If
        End If

        Dim objConexiones As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim sqlConn As New SqlConnection
        ' When Conexion returns False the save ends here, and nothing has been written.
        If Not objConexiones.Conexion(sqlConn) Then Exit Sub

        ' The ROPA setting comes from Conf.ini and defaults to False when absent.
        Dim blnRopa As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ROPA", False)

        If blnRopa Then
            Dim dtRet As New DataTable
            ' Looks for any product whose code begins with this code plus a hyphen. Brackets,
            ' percent signs and underscores are bracket-escaped so LIKE matches them literally,
            ' and quotes are doubled. Example: code CAM would match CAM-01.
            dtRet = objConexiones.LeerSQL("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO LIKE '" & Replace(Replace(Replace(Replace(txtCodigo.Texto, "[", "[[]"), "%", "[%]"), "_", "[_]"), "'", "''") & "-%'", sqlConn)
            If dtRet.Rows.Count > 0 Then
                ' The connection is closed here by hand because this exit comes before the
                ' Try/Finally that closes it later.
                sqlConn.Close()
                Mensaje.Mensaje("No puedes utilizar el codigo " & txtCodigo.Texto & " ya que dicho prefije pertenece a otros productos", dtRet(0)(0), True, False, True)
                txtCodigo.Enfoca()
                Exit Sub
            End If
        End If

        Dim objCrearTablas As clsCrearTablas.clsCrearTablas = New clsCrearTablas.clsCrearTablas
        ' TablaInventario returns a table whose columns depend on Editar and TallaColor. The
        ' single row filled below is added to it once, just before the write.
        Dim dtDatos As DataTable = objCrearTablas.TablaInventario(Editar, TallaColor)
        Dim drDatos As DataRow = dtDatos.NewRow
        ' CODIGO and FECHA_ALTA are set only on insert. On edit, the code is passed to Modificar
        ' as the key instead.
        If Not Editar Then
            drDatos("CODIGO") = txtCodigo.Texto
            drDatos("FECHA_ALTA") = DameFecha()
        End If

        drDatos("CODIGO2") = txtCodigo2.Texto
        drDatos("DESCRIPCION") = txtDescripcion.Texto
        drDatos("PRECIO1") = txtPrecio1.Valor
        drDatos("PRECIO2") = txtPrecio2.Valor
        drDatos("PRECIO3") = txtPrecio3.Valor
        drDatos("PRECIO4") = txtPrecio4.Valor
        drDatos("PRECIO5") = txtPrecio5.Valor
        drDatos("PRECIO6") = txtPrecio6.Valor
        drDatos("PRECIO7") = txtPrecio7.Valor
        drDatos("PRECIO8") = txtPrecio8.Valor
        drDatos("UMEDIDA") = cboUmedida.Text
        If chkBase.Checked Then drDatos("UNIDAD_BASE") = True Else drDatos("UNIDAD_BASE") = False

        ' A checked inventariable box stores TIPO I; an unchecked one stores S.
        If chkInventariable.Checked Then drDatos("TIPO") = "I" Else drDatos("TIPO") = "S"
        If chkUCompra.Checked Then drDatos("UNIDAD_CMPA") = True Else drDatos("UNIDAD_CMPA") = False
        If chkUVenta.Checked Then drDatos("UNIDAD_VTA") = True Else drDatos("UNIDAD_VTA") = False

        drDatos("LINEA") = cboLinea.Text
        drDatos("MARCA") = cboMarca.Text
        drDatos("PROVEEDOR") = txtProveedor.Texto
        drDatos("ROTACION") = txtRotacion.Texto
        drDatos("CLASIFICACION") = cboClasificacion.Text
        drDatos("UBICACION") = cboUbicacion.Text
        drDatos("CLAS_PRECIOS") = cboClasPrecios.Text
        drDatos("STOCK_MIN") = txtStockMin.Valor
        drDatos("STOCK_MAX") = txtStockMax.Valor
        drDatos("DIAS_STOCK_MIN") = txtDiasStockMin.Valor
        drDatos("DIAS_STOCK_MAX") = txtDiasStockMax.Valor
        drDatos("CTO_PIVOTE") = txtCtoPivote.Valor
        drDatos("OBSERVACIONES") = txtObservaciones.Text
        drDatos("P_IVA") = txtIVA.Valor
        drDatos("P_IEPS") = txtIEPS.Valor
        drDatos("T_SURT") = txtTSurtido.Valor
        drDatos("RESPONSABLE") = txtResponsable.Texto
        ' Status index 0 stores A; any other selection stores D.
        If cboStatus.SelectedIndex = 0 Then
            drDatos("STATUS") = "A"
        Else
            drDatos("STATUS") = "D"
        End If
        ' SINCRONIZADO is reset to False only when a price, the average cost or the description
        ' differs from the values cached at the last load or save. When nothing changed, the
        ' column is left unset in the row.
        If Editar Then
            If (P1 <> txtPrecio1.Valor) Or (P2 <> txtPrecio2.Valor) Or (P3 <> txtPrecio3.Valor) Or
            (P4 <> txtPrecio4.Valor) Or (P5 <> txtPrecio5.Valor) Or (P6 <> txtPrecio6.Valor) Or
            (P7 <> txtPrecio7.Valor) Or (P8 <> txtPrecio8.Valor) Or Costo_Prom <> txtCtoProm.Valor Or Descripcion <> txtDescripcion.Texto Then
                drDatos("SINCRONIZADO") = False
            End If
        End If

        drDatos("UTIL1") = txtUtil1.Valor
        drDatos("UTIL2") = txtUtil2.Valor
        drDatos("UTIL3") = txtUtil3.Valor
        drDatos("UTIL4") = txtUtil4.Valor
        drDatos("UTIL5") = txtUtil5.Valor
        drDatos("UTIL6") = txtUtil6.Valor
        drDatos("UTIL7") = txtUtil7.Valor
        drDatos("UTIL8") = txtUtil8.Valor

        drDatos("NUMLIBRE1") = txtNum1.Valor
        drDatos("NUMLIBRE2") = txtNum2.Valor
        drDatos("NUMLIBRE3") = txtNum3.Valor
        drDatos("NUMLIBRE4") = txtNum4.Valor
        drDatos("NUMLIBRE5") = txtNum5.Valor
        drDatos("TXTLIBRE1") = txtTxt1.Texto
        drDatos("TXTLIBRE2") = txtTxt2.Texto
        drDatos("TXTLIBRE3") = txtTxt3.Texto
        drDatos("TXTLIBRE4") = txtTxt4.Texto
        drDatos("TXTLIBRE5") = txtTxt5.Texto
        drDatos("BOOLLIBRE1") = chkBool1.Checked
        drDatos("BOOLLIBRE2") = chkBool2.Checked

        ' Average cost is sent only on insert. For an existing product this save does not write
        ' it; the kardex double-click handler updates COSTO_PROM directly.
        If Not Editar Then
            drDatos("COSTO_PROM") = txtCtoProm.Valor
        End If

        ' The four radio buttons map onto the two TALLA and COLOR booleans. The columns are filled
        ' only when TallaColor is on.
        If TallaColor Then
            If radSin.Checked Then
                drDatos("TALLA") = False
                drDatos("COLOR") = False
            ElseIf radTallas.Checked Then
                drDatos("TALLA") = True
                drDatos("COLOR") = False
            ElseIf radColores.Checked Then
                drDatos("TALLA") = False
                drDatos("COLOR") = True
            ElseIf radTallaColor.Checked Then
                drDatos("TALLA") = True
                drDatos("COLOR") = True
            End If
        End If

        'VARIABLES INVENTARIO 3.3

        If CFDI33 Then

            'LA DESCRIPCION YA VA ARRIBA
            drDatos("CLAVEPRODSERV") = txtIdentificacion.Texto
            drDatos("CLAVEUNIDAD") = txtClaveUnidad.Texto

        End If

        dtDatos.Rows.Add(drDatos)
        Dim intRes As Integer
        ' Finally closes the connection after the writes even if one of them throws; the exception
        ' itself is not caught here.
        Try
        If Not Editar Then
            ' Grabar inserts the row. ULT_COSTO is then set by a separate UPDATE on the same
            ' connection.
            intRes = objConexiones.Grabar("INVENTARIO", dtDatos, sqlConn)
            objConexiones.EjecutaSQL("UPDATE INVENTARIO SET ULT_COSTO=" & txtUltCto.Valor & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", sqlConn)
            ' When the Imagen option is on, a new product receives the bytes of NotFound.png as
            ' its image. The bytes are sent through a parameterized command.
            If Imagen Then
                Dim binArch() As Byte = System.IO.File.ReadAllBytes(AppPath() & "\NotFound.png")
                Dim strSQL As String = "UPDATE INVENTARIO SET IMAGEN=@Imagen WHERE CODIGO=@Codigo"
                Using cmd As New SqlCommand(strSQL, sqlConn)
                cmd.Parameters.Add("@Imagen", SqlDbType.Image)
                cmd.Parameters("@Imagen").Value = binArch
                cmd.Parameters.AddWithValue("@Codigo", txtCodigo.Texto)
                cmd.ExecuteNonQuery()
                End Using
            End If
            btnImagen.Enabled = True

            ' After an insert, the tallas button is shown or hidden according to the TALLAS
            ' setting in Conf.ini.
            Dim blnTallas As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLAS", False)
            btnTallas.Visible = blnTallas
        Else
            ' Modificar updates the INVENTARIO row whose CODIGO equals the code in the textbox.
            intRes = objConexiones.Modificar(dtDatos, "INVENTARIO", "CODIGO", txtCodigo.Texto, sqlConn, True, False)
        End If
        btnEtiquetas.Enabled = True

        ' Alternates are replaced as a whole: every ALTERNOS row for Codigo is deleted, then the
        ' collected rows are inserted. The rows are keyed by the Codigo field, not by the textbox.
        If CodAlternoEditado Then
            dtDatos = New DataTable
            dtDatos = objCrearTablas.TablaAlternos
            For i = 0 To dtAlt.Rows.Count - 1
                drDatos = dtDatos.NewRow
                drDatos("CODIGO") = Codigo
                drDatos("CODALTERNO") = dtAlt(i)(0)
                drDatos("EQUIVALENCIA") = dtAlt(i)(1)
                dtDatos.Rows.Add(drDatos)
            Next
            objConexiones.EjecutaSQL("Delete  from Alternos where codigo='" & Replace(Codigo, "'", "''") & "'", sqlConn)
            ' The insert is skipped when no alternates remain, so emptying the grid leaves the
            ' product with none.
            If dtDatos.Rows.Count > 0 Then intRes = objConexiones.GrabarVarios("ALTERNOS", dtDatos, sqlConn)
        End If

        Finally
            sqlConn.Close()
        End Try
        ' A bitácora entry is created when any price or the average cost changed since the cache
        ' was filled. Unlike the sync flag above, a change to the description alone does not
        ' trigger it.
        If (P1 <> txtPrecio1.Valor) Or (P2 <> txtPrecio2.Valor) Or (P3 <> txtPrecio3.Valor) Or
            (P4 <> txtPrecio4.Valor) Or (P5 <> txtPrecio5.Valor) Or (P6 <> txtPrecio6.Valor) Or
            (P7 <> txtPrecio7.Valor) Or (P8 <> txtPrecio8.Valor) Or Costo_Prom <> txtCtoProm.Valor Then
            If objConexiones.CrearBitacora(txtCodigo.Texto) Then
                RefreshBitacora()
            End If
        End If

        'FIN DE ACTUALIZACION DE BITACORA

        P1 = txtPrecio1.Valor
        ' The caches are refreshed after the save, so the next save compares against what was just
        ' stored and does not log or unsync the same change twice.
        P2 = txtPrecio2.Valor
        P3 = txtPrecio3.Valor
        P4 = txtPrecio4.Valor
        P5 = txtPrecio5.Valor
        P6 = txtPrecio6.Valor
        P7 = txtPrecio7.Valor
        P8 = txtPrecio8.Valor
        Costo_Prom = txtCtoProm.Valor
        Descripcion = txtDescripcion.Texto

        objCrearTablas = Nothing
        ' Kit buttons become usable once the product exists in the table.
        btnKittAdd.Enabled = True
        btnKittDel.Enabled = True
        ' intRes holds the result of the last write, which is the alternates insert when
        ' alternate rows were written.
        If intRes > 0 Then
            ' On a successful insert, the form locks the code, sets Codigo and enables the kardex
            ' and alternates. Setting Editar to True makes the next save a modification. btnNuevo
            ' is re-enabled only when access 481 is granted.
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
                If Acceso.Acceso(481, False, "") Then btnNuevo.Enabled = True

            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the price-history grid for the current code, ordered by ID, on its own short-lived
    ''' connection.
    ''' </summary>
    Private Sub RefreshBitacora()
        Dim objConexiones As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim sqlConn As New SqlConnection
        objConexiones.Conexion(sqlConn)
        Dim dtNew As DataTable = New DataTable
        dtNew = objConexiones.LeerSQL("SELECT FECHA, USUARIO, COSTO, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8 " & _
                               "FROM BITACORA WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' ORDER BY ID ASC", sqlConn)

        sqlConn.Close()
        gridBitacora.DataSource = dtNew
        gridBitacora.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the next folio from Conf.ini, defaulting to 1, and left-pads it with zeros to at least
    ''' five characters. For example, 42 becomes 00042; longer values are kept as they are. The
    ''' value stays in strFolio for IncrementaCodigo.
    ''' </summary>
    Private Sub NuevoCodigo()
        strFolio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTE", "1")
        strFolio = Trim(strFolio)
        Do While Len(strFolio) < 5
            strFolio = "0" & strFolio
        Loop
        txtCodigo.Texto = strFolio
        tmrDes.Enabled = True
    End Sub

    Private Sub IncrementaCodigo()
        ' Writes strFolio plus one back without padding; for example, 00042 is stored as 43.
        ' NuevoCodigo restores the zeros on the next read. A non-numeric folio gives Val 0, so 1
        ' is written.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTE", CStr(Val(strFolio) + 1))
    End Sub

    ''' <summary>
    ''' Resets the form to insert mode. It clears fields and prices, and disables the kardex,
    ''' alternates and kit buttons until the new product is saved. The IVA default comes from
    ''' Conf.ini, defaulting to 0.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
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

        txtIVA.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IVADEFAULT", 0)
        If Kitts Then gridKitt.Rows.Clear()
        btnKittAdd.Enabled = False
        btnKittDel.Enabled = False
        gridKardex.DataSource = Nothing
        gridKardex.Refresh()

        tabControl.SelectTab(0)
        If Imagen Then Img1.Image = imgNot.Image
        btnTallas.Visible = False
        gridAlternos.Rows.Clear()

        ' When imgNext is visible, the code is pre-filled from the product sequence returned by
        ' Siguiente; otherwise the user types it.
        If imgNext.Visible Then
            Dim objConexiones As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
            txtCodigo.Texto = objConexiones.Siguiente(clsConexiones.clsConexiones.eSiguiente.Producto)
        End If
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Moves through the catalog grid on frmCatInventario's default instance. Buttons 0 and 1 go
    ''' back and buttons 4 and 5 go forward, and each move enables or disables them. Every move that
    ''' does not exit early ends by reading the row's CODIGO into Codigo and reloading the form
    ''' through CargarValores.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick
        Dim x As Long
        With frmCatInventario
            Select Case e.Button.Tag
                Case Is = "First"
                    .Grid.Rows(0).Selected = True
                    .Grid.CurrentCell = .Grid.Rows(0).Cells(0)
                    toolBarMove.Buttons(4).Enabled = True
                    toolBarMove.Buttons(5).Enabled = True
                    toolBarMove.Buttons(0).Enabled = False
                    toolBarMove.Buttons(1).Enabled = False
                Case Is = "Prev"
                    ' Prev on the first row and Next on the last row leave without reloading
                    ' anything.
                    If .Grid.CurrentRow.Index > 0 Then
                        x = .Grid.CurrentRow.Index
                        x -= 1
                        .Grid.Rows(x).Selected = True
                        .Grid.CurrentCell = .Grid.Rows(x).Cells(0)
                        toolBarMove.Buttons(4).Enabled = True
                        toolBarMove.Buttons(5).Enabled = True
                        ' When Prev lands on row 0, the first and previous buttons are both
                        ' disabled. For example, moving from row 1 to row 0 turns both off.
                        If x > 0 Then
                            toolBarMove.Buttons(1).Enabled = True
                        Else
                            toolBarMove.Buttons(0).Enabled = False
                            toolBarMove.Buttons(1).Enabled = False
                        End If
                    Else
                        Exit Sub
                    End If
                Case Is = "Next"
                    If .Grid.CurrentRow.Index < .Grid.Rows.Count - 1 Then
                        x = .Grid.CurrentRow.Index
                        x += 1
                        .Grid.Rows(x).Selected = True
                        .Grid.CurrentCell = .Grid.Rows(x).Cells(0)
                        toolBarMove.Buttons(0).Enabled = True
                        toolBarMove.Buttons(1).Enabled = True
                        If x < .Grid.Rows.Count - 1 Then
                            toolBarMove.Buttons(4).Enabled = True
                        Else
                            toolBarMove.Buttons(4).Enabled = False
                            toolBarMove.Buttons(5).Enabled = False
                        End If
                    Else
                        Exit Sub
                    End If
                Case Is = "Last"
                    .Grid.Rows(.Grid.Rows.Count - 1).Selected = True
                    .Grid.CurrentCell = .Grid.Rows(.Grid.Rows.Count - 1).Cells(0)
                    toolBarMove.Buttons(0).Enabled = True
                    toolBarMove.Buttons(1).Enabled = True
                    toolBarMove.Buttons(4).Enabled = False
                    toolBarMove.Buttons(5).Enabled = False
            End Select
            ' This runs after any case, so an unrecognized tag simply reloads the current row.
            Codigo = .Grid.Item(.Grid.Columns("CODIGO").Index, .Grid.CurrentRow.Index).Value
            CargarValores()
        End With

    End Sub

    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        Dim frm As New frmInfoPedidos
        frm.Codigo = txtCodigo.Texto
        ' The dialog is modal, so the info form works on the code as it stood when opened.
        frm.ShowDialog()
        frm = Nothing

    End Sub

    Private Sub gridKardex_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellContentClick

    End Sub

    ''' <summary>
    ''' When the kardex has no ID column, a double-click opens the movement document named in
    ''' DOCUMENTO. Otherwise, only rows with a positive CANTIDAD, meaning entries, allow their cost
    ''' to be edited.
    ''' </summary>
    Private Sub gridKardex_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellDoubleClick
        Try
            If Not ExisteColumna("ID") Then
                Dim strDocu As String = gridKardex(gridKardex.Columns("DOCUMENTO").Index, e.RowIndex).Value
                Dim frm As New frmMovimientos
                frm.Referencia = strDocu
                frm.Show()
                Exit Sub
            End If

            Dim dblCosto As Double = gridKardex(gridKardex.Columns("COSTO").Index, e.RowIndex).Value
            Dim lngId As Long = gridKardex(gridKardex.Columns("ID").Index, e.RowIndex).Value
            If gridKardex(gridKardex.Columns("CANTIDAD").Index, e.RowIndex).Value > 0 Then

                ' The prompt is pre-filled with the current cost. Cancelling or entering text
                ' gives Val 0, and 0 aborts, so the cost cannot be set to zero here.
                dblCosto = Val(InputBox("Captura de costo (SIN IMPUESTOS)", , dblCosto))
                If dblCosto = 0 Then Exit Sub
                'Actualiza el costo de la entrada
                Dim objConex As New clsConexiones.clsConexiones
                Dim sqlConn As New SqlConnection
                Try
                objConex.Conexion(sqlConn)
                ' Updates the MINV movement by its ID, then writes the new cost into the grid cell
                ' so the recalculation below uses it.
                Dim strSQL As String = "UPDATE MINV SET COSTO=" + CStr(dblCosto) + " WHERE ID=" & lngId
                objConex.EjecutaSQL(strSQL, sqlConn)
                gridKardex(gridKardex.Columns("COSTO").Index, e.RowIndex).Value = dblCosto

                'Si se editó el costo, recalcula el promedio
                Dim dblProm, dblExist As Double
                ' Computes the weighted average over grid rows with positive quantity as the sum
                ' of quantity times cost, divided by the total quantity. Example: 10 units at 5
                ' and 30 at 9 give (50+270)/40 = 8. Exit rows do not count.
                dblProm = 0
                For i = 0 To gridKardex.Rows.Count - 1
                    If gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value > 0 Then
                        dblExist += gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value
                        dblProm += (gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value * gridKardex(gridKardex.Columns("COSTO").Index, i).Value)
                    End If
                Next
                dblCosto = dblProm / dblExist


                strSQL = "UPDATE INVENTARIO SET COSTO_PROM=" + CStr(dblCosto) + " WHERE CODIGO='" + Replace(txtCodigo.Texto, "'", "''") + "'"
                objConex.EjecutaSQL(strSQL, sqlConn)
                Finally
                    sqlConn.Close()
                End Try


                txtCtoProm.Valor = dblCosto
                Mensaje.Mensaje("Actualización realizada con éxito", "", True, False, True)
            End If
        Catch ex As Exception
            ' Any failure, such as a cell value that cannot be converted, is shown in a message
            ' box instead of propagating.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Shows a running existence: the sum of CANTIDAD from row 0 through the entered row, skipping
    ''' DBNull cells. Example: quantities 10, -3 and 5, entering row 1, give 7.
    ''' </summary>
    Private Sub gridKardex_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.RowEnter
        Dim intInicio As Integer
        Dim dblExist As Double
        intInicio = e.RowIndex
        For i = 0 To intInicio
            If gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value IsNot System.DBNull.Value Then
                dblExist += Val(gridKardex(gridKardex.Columns("CANTIDAD").Index, i).Value)
            End If
        Next
        txtExistenciaKardex.Texto = dblExist
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

End Class
