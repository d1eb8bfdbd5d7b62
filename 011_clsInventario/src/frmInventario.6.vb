' Saves a product record and manages this form's insert or edit state. The save handler validates
' the code and description, rejects duplicate or clashing codes, and builds a one-row DataTable
' from the controls. It then inserts or updates INVENTARIO, rewrites the ALTERNOS rows and logs
' price changes to BITACORA. Form fields carry state between calls: Editar chooses insert or
' update, Codigo holds the loaded product's code, CodAlternoEditado gates alternate-code work, and
' P1–P8, Costo_Prom and Descripcion hold the last saved values used to detect changes. The
' new-record button and the catalog navigation toolbar reset or reload that state.
Imports clsInventario.modInventario
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every validation runs before the database connection is opened, so an early exit there
    ''' leaves nothing to close. After the connection opens, the one exit before the Try block
    ''' closes it itself.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim vProcedure           As New clsProcedures.clsProcedures
        Dim vConn                As New clsConexiones.clsConexiones()
        Dim vCreaTabla           As New clsCrearTablas.clsCrearTablas()
        Dim vCdn                 As SqlConnection = New SqlConnection()
        Dim vMensaje             As String
        Dim vRow, vRow2, vRowINV As DataRow
        Dim vTabla, vTabla2      As DataTable
        Dim vReg                 As Integer
        Dim vExiste              As Boolean
        Dim rw                   As DataRow
        Dim p                    As Integer
        Dim vSQLAdapter          As SqlDataAdapter
        Dim vTablaVariantes      As DataTable
        Dim vInsertar            As Boolean
        Dim varray               As Byte()
        Dim scmd                 As SqlCommand
        Dim cQuery               As String
        Dim rwAlterno            As DataRow
        Dim x, y                 As Integer
        Dim aVector()            As String
        Dim i                    As Integer

        If Len(Trim(txtCodigo.Texto)) = 0 Then
            MsgBox("Debes especificar el código del producto.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtCodigo, "Debes el código del Producto.")
            txtCodigo.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        If Len(txtDescripcion.Texto) = 0 Then
            MsgBox("Debes especificar la descripción del producto.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtDescripcion, "Debes especificar la descripción del Producto.")
            txtDescripcion.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        ' The trimmed code is written back, so the duplicate lookup, the LIKE prefix query and the
        ' stored CODIGO all use the same value.
        txtCodigo.Texto = Trim(txtCodigo.Texto)

        If Editar = False Then

            ' Only inserts are checked for duplicates. An existing product shows up as a non-empty
            ' DESCRIPCION in the returned row, and its description is shown to the user.
            rw = vProcedure.BuscaCodigo(txtCodigo.Texto, "DESCRIPCION", "", "", "", "")

            If rw.Item("DESCRIPCION") <> "" Then
                Mensaje.Mensaje(String.Concat("El código ", txtCodigo.Texto, " ya esta dado de alta y pertenece a ") & rw.Item("DESCRIPCION") & vbCrLf & "Imposible continuar.", "", True, False, True)
                Exit Sub
            End If

        End If

        'LOS VALIDO
        vTabla2 = New DataTable
        ' vTabla2 collects code and equivalence pairs from the alternates grid. It is used both
        ' for the clash check and later to rebuild the ALTERNOS rows.
        vTabla2.Columns.Add("CODIGO")
        vTabla2.Columns.Add("EQUIVALENCIA")

        For y = 0 To gridAlternos.Rows.Count - 1
            ' A row is kept only when both cells have content. Len of an empty cell value is 0, so
            ' the grid's blank new-row line is skipped.
            If Len(gridAlternos("CODALTERNO", y).Value) > 0 And Len(gridAlternos("EQUIVALENCIA", y).Value) > 0 Then
                rwAlterno = vTabla2.NewRow
                rwAlterno("CODIGO") = gridAlternos("CODALTERNO", y).Value
                rwAlterno("EQUIVALENCIA") = gridAlternos("EQUIVALENCIA", y).Value
                vTabla2.Rows.Add(rwAlterno)
            End If
        Next

        If CodAlternoEditado = True Then

            ' ChocaCodigo receives the product code and every alternate pair. Any non-empty
            ' message aborts the save before a connection is opened or anything is written.
            vMensaje = vProcedure.ChocaCodigo(txtCodigo.Texto, vTabla2)

            If vMensaje.Length > 0 Then
                Mensaje.Mensaje(vMensaje, "NO es posible almacenar el registro.", True, False, True)
                Exit Sub
            End If

        End If


        ' This check runs only when the SAT key field is visible. It warns when the key is shorter
        ' than 8 characters, the key or unit label reads NO ENCONTRADA, or the unit is empty. The
        ' user can still choose to continue.
        If txtIdentificacion.Visible = True Then
            If Len(txtIdentificacion.Texto) < 8 Or lblIdentificación.Text = "NO ENCONTRADA" Or txtClaveUnidad.Texto = "" Or lblUnidad.Text = "NO ENCONTRADA" Then
                If Mensaje.Mensaje("No se ha especificado la clave SAT o es incorrecta o no se ha especificado la unidad de medida del SAT o en incorrecta", "¿Deseas continuar?", True, True, True) = False Then
                    Exit Sub
                End If
            End If
        End If

        If Not vConn.Conexion(vCdn) Then
            Exit Sub
        End If

        ' When the ROPA setting in Conf.ini is true, a code may not be the prefix of existing
        ' variant codes written as CODE-suffix.
        vExiste = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ROPA", False)


        If vExiste Then

            vTablaVariantes = New DataTable

            ' The LIKE pattern escapes the wildcard characters so the code matches literally. "["
            ' is replaced first so the brackets added for "%" and "_" are not escaped again.
            ' Example: code AB_1 becomes 'AB[_]1-%', which matches AB_1-RED but not ABX1-RED.
            vTablaVariantes = vConn.LeerSQL("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO LIKE '" & Replace(Replace(Replace(Replace(txtCodigo.Texto, "[", "[[]"), "%", "[%]"), "_", "[_]"), "'", "''") & "-%'", vCdn)

            If vTablaVariantes.Rows.Count > 0 Then
                vCdn.Close()
                ' The connection is closed just before this exit because the Finally block has not
                ' been entered yet. The first matching description is shown as the message detail.
                Mensaje.Mensaje(String.Concat("No puedes utilizar el codigo ", txtCodigo.Texto, " ya que dicho prefije pertenece a otros productos"), vTablaVariantes(0)(0), True, False, True)
                txtCodigo.Enfoca()
                Exit Sub
            End If
        End If


        ' TablaInventario builds the column set from Editar and TallaColor. MONEDA is added here
        ' and filled further down under the same visibility test, so the two conditions must stay
        ' in step.
        vTabla = vCreaTabla.TablaInventario(Editar, TallaColor)

        If lblMoneda.Visible = True Then
            vTabla.Columns.Add("MONEDA")
        End If

        vRow = vTabla.NewRow

        ' CODIGO and FECHA_ALTA are set only on insert. An update passes the key separately to
        ' Modificar and keeps the original creation date.
        If Editar = False Then
            vRow.Item("CODIGO") = txtCodigo.Texto
            vRow.Item("FECHA_ALTA") = DameFecha()
        End If
        vRow.Item("CODIGO2") = txtCodigo2.Texto
        vRow.Item("DESCRIPCION") = txtDescripcion.Texto
        vRow.Item("PRECIO1") = txtPrecio1.Valor
        vRow.Item("PRECIO2") = txtPrecio2.Valor
        vRow.Item("PRECIO3") = txtPrecio3.Valor
        vRow.Item("PRECIO4") = txtPrecio4.Valor
        vRow.Item("PRECIO5") = txtPrecio5.Valor
        vRow.Item("PRECIO6") = txtPrecio6.Valor
        vRow.Item("PRECIO7") = txtPrecio7.Valor
        vRow.Item("PRECIO8") = txtPrecio8.Valor
        vRow.Item("UMEDIDA") = cboUmedida.Text
        If chkBase.Checked = True Then
            vRow.Item("UNIDAD_BASE") = True
        Else
            vRow.Item("UNIDAD_BASE") = False
        End If

        ' TIPO is "I" for stocked items and "S" otherwise.
        If chkInventariable.Checked = True Then
            vRow.Item("TIPO") = "I"
        Else
            vRow.Item("TIPO") = "S"
        End If
        If chkUCompra.Checked = True Then
            vRow.Item("UNIDAD_CMPA") = True
        Else
            vRow.Item("UNIDAD_CMPA") = False
        End If
        If chkUVenta.Checked = True Then
            vRow.Item("UNIDAD_VTA") = True
        Else
            vRow.Item("UNIDAD_VTA") = False
        End If
        vRow.Item("LINEA") = cboLinea.Text
        vRow.Item("MARCA") = cboMarca.Text
        vRow.Item("PROVEEDOR") = txtProveedor.Texto
        vRow.Item("ROTACION") = txtRotacion.Texto
        vRow.Item("CLASIFICACION") = cboClasificacion.Text
        vRow.Item("UBICACION") = cboUbicacion.Text
        vRow.Item("CLAS_PRECIOS") = cboClasPrecios.Text
        vRow.Item("STOCK_MIN") = txtStockMin.Valor
        vRow.Item("STOCK_MAX") = txtStockMax.Valor
        vRow.Item("DIAS_STOCK_MIN") = txtDiasStockMin.Valor
        vRow.Item("DIAS_STOCK_MAX") = txtDiasStockMax.Valor
        vRow.Item("CTO_PIVOTE") = txtCtoPivote.Valor
        vRow.Item("OBSERVACIONES") = txtObservaciones.Text
        vRow.Item("P_IVA") = txtIVA.Valor
        vRow.Item("P_IEPS") = txtIEPS.Valor
        vRow.Item("T_SURT") = txtTSurtido.Valor
        vRow.Item("RESPONSABLE") = txtResponsable.Texto
        ' Only the first status entry maps to "A". Any other index, including -1 when nothing is
        ' selected, stores "D".
        If cboStatus.SelectedIndex = 0 Then
            vRow.Item("STATUS") = "A"
        Else
            vRow.Item("STATUS") = "D"
        End If

        ' Edits are compared with the values stored after the last save. Any change in the eight
        ' prices, the average cost or the description clears SINCRONIZADO. With no change the
        ' column is left unset in the row.
        If Editar = True Then

            ' SI CAMBIARON LOS PRECIOS
            vExiste = P1 <> txtPrecio1.Valor Or P2 <> txtPrecio2.Valor Or P3 <> txtPrecio3.Valor Or P4 <> txtPrecio4.Valor Or P5 <> txtPrecio5.Valor _
             Or P6 <> txtPrecio6.Valor Or P7 <> txtPrecio7.Valor Or P8 <> txtPrecio8.Valor Or Costo_Prom <> txtCtoProm.Valor Or Descripcion <> txtDescripcion.Texto

            If vExiste Then
                vRow.Item("SINCRONIZADO") = False
            End If

        End If

        vRow.Item("UTIL1") = txtUtil1.Valor
        vRow.Item("UTIL2") = txtUtil2.Valor
        vRow.Item("UTIL3") = txtUtil3.Valor
        vRow.Item("UTIL4") = txtUtil4.Valor
        vRow.Item("UTIL5") = txtUtil5.Valor
        vRow.Item("UTIL6") = txtUtil6.Valor
        vRow.Item("UTIL7") = txtUtil7.Valor
        vRow.Item("UTIL8") = txtUtil8.Valor

        vRow.Item("NUMLIBRE1") = txtNum1.Valor
        vRow.Item("NUMLIBRE2") = txtNum2.Valor
        vRow.Item("NUMLIBRE3") = txtNum3.Valor
        vRow.Item("NUMLIBRE4") = txtNum4.Valor
        vRow.Item("NUMLIBRE5") = txtNum5.Valor

        vRow.Item("TXTLIBRE1") = txtTxt1.Texto
        vRow.Item("TXTLIBRE2") = txtTxt2.Texto
        vRow.Item("TXTLIBRE3") = txtTxt3.Texto
        vRow.Item("TXTLIBRE4") = txtTxt4.Texto
        vRow.Item("TXTLIBRE5") = txtTxt5.Texto

        vRow.Item("BOOLLIBRE1") = chkBool1.Checked
        vRow.Item("BOOLLIBRE2") = chkBool2.Checked

        ' COSTO_PROM is written only on insert, so an edit does not overwrite the stored average
        ' cost through this row. A changed average cost still clears SINCRONIZADO and triggers the
        ' log entry.
        If Editar = False Then
            vRow.Item("COSTO_PROM") = txtCtoProm.Valor
        End If

        ' The radio buttons map to the flag pairs: none gives False/False, sizes gives True/False,
        ' colors gives False/True, both gives True/True. If no button is checked, both columns
        ' stay unset.
        If TallaColor = True Then

            If radSin.Checked = True Then
                vRow.Item("TALLA") = False
                vRow.Item("COLOR") = False
            ElseIf radTallas.Checked = True Then
                vRow.Item("TALLA") = True
                vRow.Item("COLOR") = False
            ElseIf radColores.Checked = True Then
                vRow.Item("TALLA") = False
                vRow.Item("COLOR") = True
            ElseIf radTallaColor.Checked = True Then
                vRow.Item("TALLA") = True
                vRow.Item("COLOR") = True
            End If
        End If

        ' The SAT product and unit keys are stored only when CFDI33 is on. They are stored even if
        ' the user dismissed the earlier warning.
        If CFDI33 Then
            vRow.Item("CLAVEPRODSERV") = txtIdentificacion.Texto
            vRow.Item("CLAVEUNIDAD") = txtClaveUnidad.Texto
        End If

        If lblMoneda.Visible = True Then
            vRow.Item("MONEDA") = cboMoneda.Text
        End If

        vTabla.Rows.Add(vRow)

        ' The Finally block has no Catch. The command is disposed and the connection closed even
        ' when a write throws, and the exception still reaches the caller.
        Try
        If Editar = False Then

            ' After the insert, ULT_COSTO is set by a separate UPDATE. Its numeric value is
            ' concatenated into the SQL text, and the code value has its quotes doubled.
            vReg = vConn.Grabar("INVENTARIO", vTabla, vCdn)
            vConn.EjecutaSQL("UPDATE INVENTARIO SET ULT_COSTO=" & txtUltCto.Valor & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", vCdn)

            ' With the Imagen option on, a new product receives NotFound.png from the application
            ' folder as its image, bound as a parameter.
            If Imagen Then
                varray = System.IO.File.ReadAllBytes(AppPath() & "\NotFound.png")
                cQuery = "UPDATE INVENTARIO SET IMAGEN=@Imagen WHERE CODIGO=@Codigo"
                scmd = New SqlCommand(cQuery, vCdn)
                scmd.Parameters.Add("@Imagen", SqlDbType.Image)
                scmd.Parameters("@Imagen").Value = varray
                scmd.Parameters.AddWithValue("@Codigo", txtCodigo.Texto)
                scmd.ExecuteNonQuery()
            End If

            btnImagen.Enabled = True

            ' The TALLAS setting decides whether the sizes button appears once the product exists.
            vInsertar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLAS", False)
            btnTallas.Visible = vInsertar

        Else
            ' The update is keyed on CODIGO equal to the current text of the code box.
            vReg = vConn.Modificar(vTabla, "INVENTARIO", "CODIGO", txtCodigo.Texto, vCdn, True, False)
        End If

        btnEtiquetas.Enabled = True

        ' Alternate rows take their CODIGO from the Codigo field, not from the text box. Codigo
        ' holds the code of the product loaded into the form.
        If CodAlternoEditado = True Then

            vTabla = New DataTable
            vTabla = vCreaTabla.TablaAlternos

            For i = 0 To vTabla2.Rows.Count - 1
                vRowINV = vTabla2.Rows(i)
                vRow = vTabla.NewRow
                vRow.Item("CODIGO") = Codigo
                rwAlterno = vTabla2.Rows(i)
                vRow.Item("CODALTERNO") = rwAlterno.Item(0)
                vRow.Item("EQUIVALENCIA") = rwAlterno.Item(1)
                vTabla.Rows.Add(vRow)
            Next

            ' The whole alternate set is replaced: delete first, then insert. When no valid pairs
            ' remain, every alternate is removed and vReg keeps the result of the product write.
            vConn.EjecutaSQL("Delete  from Alternos where codigo='" & Replace(Codigo, "'", "''") & "'", vCdn)
            If vTabla.Rows.Count > 0 Then vReg = vConn.GrabarVarios("ALTERNOS", vTabla, vCdn)

        End If

        Finally
            If scmd IsNot Nothing Then scmd.Dispose()
            vCdn.Close()
        End Try

        'registro en la bitácora

        If P1 <> txtPrecio1.Valor Or P2 <> txtPrecio2.Valor Or P3 <> txtPrecio3.Valor Or P4 <> txtPrecio4.Valor Or P5 <> txtPrecio5.Valor _
          Or P6 <> txtPrecio6.Valor Or P7 <> txtPrecio7.Valor Or P8 <> txtPrecio8.Valor Or Costo_Prom <> txtCtoProm.Valor Then
            ' A log entry is written when any price or the average cost differs from the stored
            ' values. A change to the description alone is not logged. The log grid reloads only
            ' when CrearBitacora returns True.
            vExiste = vConn.CrearBitacora(txtCodigo.Texto)
            If vExiste = True Then
                RefreshBitacora()
            End If
        End If

        ' The stored values are refreshed only after both change checks. Moving this earlier would
        ' stop the next save from clearing SINCRONIZADO or writing a log entry.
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

        vCreaTabla = Nothing

        ' The kit buttons are enabled once a save has been attempted, whatever vReg holds.
        btnKittAdd.Enabled = True
        btnKittDel.Enabled = True

        ' vReg holds the result of the last write. When alternate code rows were written, that is the
        ' GrabarVarios call, not the product insert or update, so the success message follows the
        ' alternates save.
        If vReg > 0 Then

            If Editar = True Then
                Mensaje.Mensaje("Producto editado con éxito", "", True, False, True)
            Else

                ' A successful insert switches the form into edit mode. The code is locked, Codigo
                ' is set, the kardex and alternate controls are enabled, and Editar becomes True
                ' so the next click updates instead of inserting.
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
                ' The new-record button comes back only if Acceso grants permission 481.
                If Acceso.Acceso(481, False, "") Then btnNuevo.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reloads the log rows for the current code, ordered by ID so entries appear in the order they
    ''' were written. The connection is closed before binding because the DataTable is already
    ''' filled. The return value of Conexion is not checked.
    ''' </summary>
    Private Sub RefreshBitacora()

        Dim vConn As New clsConexiones.clsConexiones
        Dim vCdn As New SqlConnection
        Dim vTabla As New DataTable

        vConn.Conexion(vCdn)

        vTabla = vConn.LeerSQL("SELECT FECHA, USUARIO, COSTO, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8 FROM BITACORA WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' ORDER BY ID ASC", vCdn)
        vCdn.Close()

        gridBitacora.DataSource = vTabla
        gridBitacora.Refresh()

        Try
            ' Column 0 is FECHA by its position in the SELECT. The formatting runs inside an empty
            ' Catch, so a missing column leaves the grid unformatted instead of raising an error.
            gridBitacora.Columns.Item(0).DefaultCellStyle.Format = "dd/MMM/yy"
            gridBitacora.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO1").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO2").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO3").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO4").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO5").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO5").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO6").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO6").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO7").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO7").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.Columns("PRECIO8").DefaultCellStyle.Format = "#,##0.00"
            gridBitacora.Columns("PRECIO8").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridBitacora.RowsDefaultCellStyle.BackColor = Color.White
            gridBitacora.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        Catch ex As Exception

        End Try


    End Sub

    Private Sub NuevoCodigo()

    End Sub

    Private Sub IncrementaCodigo()
        ' Stores strFolio plus one as the next code. Val reads leading digits and returns 0 for
        ' text without any, so "00041" becomes 42 and "ABC" becomes 1.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CODIGOSIGUIENTE", Val(strFolio) + 1)
    End Sub

    ''' <summary>
    ''' Resets every field to insert mode and clears Codigo. It disables the kardex, alternate and
    ''' kit controls until the product has been saved.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click

        Dim vConn As clsConexiones.clsConexiones

        Editar = False
        CodAlternoEditado = False
        btnEtiquetas.Enabled = False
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

        ' IVA is first zeroed with the other fields and then replaced by IVADEFAULT from Conf.ini.
        ' If that key is absent it stays 0.
        txtIVA.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IVADEFAULT", 0)

        If Kitts Then
            gridKitt.Rows.Clear()
        End If

        btnKittAdd.Enabled = False
        btnKittDel.Enabled = False
        gridKardex.DataSource = Nothing
        gridKardex.Refresh()
        tabControl.SelectTab(0)

        If Imagen Then
            Img1.Image = imgNot.Image
        End If

        btnImagen.Enabled = False
        btnTallas.Visible = False

        gridAlternos.Rows.Clear()

        ' The code box is prefilled from Siguiente only when the next-code indicator is visible.
        ' Otherwise the user types the code.
        If imgNext.Visible = True Then
            vConn = New clsConexiones.clsConexiones
            txtCodigo.Texto = vConn.Siguiente(clsConexiones.clsConexiones.eSiguiente.Inventario)
        End If

        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Moves the selection in the catalog form's grid, then reloads this form from the newly
    ''' selected row. First disables buttons 0 and 1, Last disables buttons 4 and 5, and Prev or
    ''' Next update the buttons at the far end.
    ''' </summary>
    Private Sub toolBarMove_ButtonClick(sender As Object, e As ToolBarButtonClickEventArgs) Handles toolBarMove.ButtonClick

        Dim lRowIndex As Long
        Dim vFrm As frmCatalogoInventario

        ' vFrm points to the existing frmCatInventario instance. Setting it to Nothing at the end
        ' only drops this local reference.
        vFrm = frmCatInventario

        Select Case e.Button.Tag

            Case "First"
                vFrm.Grid.Rows(0).Selected = True
                vFrm.Grid.CurrentCell = vFrm.Grid.Rows(0).Cells(0)
                toolBarMove.Buttons(4).Enabled = True
                toolBarMove.Buttons(5).Enabled = True
                toolBarMove.Buttons(0).Enabled = False
                toolBarMove.Buttons(1).Enabled = False
            Case "Prev"
                ' Prev at row 0 exits without reloading. Otherwise it steps back one row and
                ' disables buttons 0 and 1 when it lands on row 0. Example: from row 1 it selects
                ' row 0 and disables both.
                If vFrm.Grid.CurrentRow.Index > 0 Then
                    lRowIndex = vFrm.Grid.CurrentRow.Index
                    lRowIndex = lRowIndex - 1
                    vFrm.Grid.Rows(lRowIndex).Selected = True
                    vFrm.Grid.CurrentCell = vFrm.Grid.Rows(lRowIndex).Cells(0)
                    toolBarMove.Buttons(4).Enabled = True
                    toolBarMove.Buttons(5).Enabled = True
                    If lRowIndex > 0 Then
                        toolBarMove.Buttons(1).Enabled = True
                    Else
                        toolBarMove.Buttons(0).Enabled = False
                        toolBarMove.Buttons(1).Enabled = False
                    End If

                Else
                    Exit Sub
                End If

            Case "Next"
                ' Next steps forward one row. Example: with 10 rows and row 8 current, it selects
                ' row 9, which is the last row, so buttons 4 and 5 are disabled.
                If vFrm.Grid.CurrentRow.Index < vFrm.Grid.Rows.Count - 1 Then
                    lRowIndex = vFrm.Grid.CurrentRow.Index
                    lRowIndex = lRowIndex + 1
                    vFrm.Grid.Rows(lRowIndex).Selected = True
                    vFrm.Grid.CurrentCell = vFrm.Grid.Rows(lRowIndex).Cells(0)
                    toolBarMove.Buttons(0).Enabled = True
                    toolBarMove.Buttons(1).Enabled = True
                    If lRowIndex < vFrm.Grid.Rows.Count - 1 Then
                        toolBarMove.Buttons(4).Enabled = True
                    Else
                        toolBarMove.Buttons(4).Enabled = False
                        toolBarMove.Buttons(5).Enabled = False
                    End If
                Else
                    Exit Sub
                End If
            Case "Last"
                vFrm.Grid.Rows(vFrm.Grid.Rows.Count - 1).Selected = True
                vFrm.Grid.CurrentCell = vFrm.Grid.Rows(vFrm.Grid.Rows.Count - 1).Cells(0)
                toolBarMove.Buttons(0).Enabled = True
                toolBarMove.Buttons(1).Enabled = True
                toolBarMove.Buttons(4).Enabled = False
                toolBarMove.Buttons(5).Enabled = False

        End Select

        ' The code is read by column name, so the catalog grid's column order does not matter.
        ' CargarValores then loads the product into this form.
        Codigo = vFrm.Grid(vFrm.Grid.Columns("CODIGO").Index, vFrm.Grid.CurrentRow.Index).Value
        CargarValores()

        vFrm = Nothing

    End Sub

    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click

        ' Opens the order info dialog modally for the code currently in the text box.
        Dim vFrm As New frmInfoPedidos

        vFrm.Codigo = txtCodigo.Texto
        vFrm.ShowDialog()
        vFrm = Nothing

    End Sub

    Private Sub gridKardex_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridKardex.CellContentClick

    End Sub

End Class
