' Handles saving, resetting and kardex maintenance of one inventory product, plus reloading three
' combo lists. btnAceptar validates the fields, builds a single-row DataTable from the controls,
' then inserts or updates INVENTARIO, replaces the ALTERNOS rows and logs price changes to
' BITACORA. Form-level state links the calls. Editar and Codigo choose insert or update. P1 to P8,
' Costo_Prom and Descripcion hold the values from the last save for change detection. btnNuevo
' switches the form back to insert mode, and a successful insert sets Editar to True so the next
' save becomes an update.
Imports ClassLibrary
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsCrearTablas.clsCrearTablas
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order and any failure exits before a connection is opened: empty code,
    ''' empty description, a duplicate code (insert only), alternate-code clashes (only when
    ''' alternates were edited), then the SAT keys, which only warn. ErrorProvider1.Clear removes
    ''' every mark on the form, so only the most recent failing control stays flagged.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Pro As clsProcedures.clsProcedures
        Dim Conexion As clsConexiones.clsConexiones
        Dim cnBase As SqlClient.SqlConnection
        Dim Crear As clsCrearTablas.clsCrearTablas

        Dim Donde As Integer
        Dim ChocanAlternos As String
        Dim Dt As DataTable
        Dim dtr As DataRow

        Dim cmd As SqlCommand

        'Verificar que no existan espacios en blanco
        If Len(txtCodigo.Texto) = 0 Then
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

        Pro = New clsProcedures.clsProcedures

        'Verificar que el código no esté dado de alta
        If Editar = False Then 'Si se están agregando productos
            Dim drCodigoNombre As DataRow
            drCodigoNombre = Pro.BuscaCodigo(txtCodigo.Texto, "DESCRIPCION", "", "", "", "")
            If drCodigoNombre("DESCRIPCION") <> "" Then
                Mensaje.Mensaje("El código " & txtCodigo.Texto & " ya esta dado de alta y pertenece a " & drCodigoNombre("DESCRIPCION") & vbNewLine & "Imposible continuar.", "", True, False, True)
                Exit Sub
            End If
        End If
        'Verificar si chocan los codigos principales con los alternos.
        If CodAlternoEditado Then
            ' ChocaCodigo returns message text. An empty string means the main code does not clash
            ' with any row in dtAlternos. Any other text aborts the save and is shown as the
            ' message.
            ChocanAlternos = Pro.ChocaCodigo(txtCodigo.Texto, dtAlternos)
            If ChocanAlternos.Length > 0 Then
                Mensaje.Mensaje(ChocanAlternos, "NO es posible almacenar el registro.", True, False, True)
                Exit Sub
            End If
        End If

        'Verificar si la clave SAT es correcta y si la clave de unidad esta especificada
        If txtIdentificacion.Visible Then
            If Len(txtIdentificacion.Texto) < 8 Or lblIdentificación.Text = "NO ENCONTRADA" Or txtClaveUnidad.Texto = "" Or lblUnidad.Text = "NO ENCONTRADA" Then
                If Mensaje.Mensaje("No se ha especificado la clave SAT o es incorrecta o no se ha especificado la unidad de medida del SAT o en incorrecta", "¿Deseas continuar?", True, True, True) = False Then
                    Exit Sub
                End If
            End If
        End If

        Conexion = New clsConexiones.clsConexiones
        cnBase = New SqlClient.SqlConnection
        ' When Conexion returns False the save ends here and this method shows no message of its
        ' own.
        If Conexion.Conexion(cnBase) = False Then
            Exit Sub
        End If
        Crear = New clsCrearTablas.clsCrearTablas
        ' TablaInventario builds an empty table whose columns depend on Editar and TallaColor. The
        ' row below must set only columns that table holds, since setting a missing DataRow column
        ' throws. That is why CODIGO and FECHA_ALTA are filled only on insert.
        Dt = Crear.TablaInventario(Editar, TallaColor)

        dtr = Dt.NewRow
        If Editar = False Then
            dtr("CODIGO") = txtCodigo.Texto
            dtr("FECHA_ALTA") = DameFecha()
        End If

        dtr("CODIGO2") = txtCodigo2.Texto
        dtr("DESCRIPCION") = txtDescripcion.Texto
        dtr("PRECIO1") = txtPrecio1.Valor
        dtr("PRECIO2") = txtPrecio2.Valor
        dtr("PRECIO3") = txtPrecio3.Valor
        dtr("PRECIO4") = txtPrecio4.Valor
        dtr("PRECIO5") = txtPrecio5.Valor
        dtr("PRECIO6") = txtPrecio6.Valor
        dtr("PRECIO7") = txtPrecio7.Valor
        dtr("PRECIO8") = txtPrecio8.Valor
        dtr("UMEDIDA") = cboUmedida.Text

        If chkBase.Checked Then
            dtr("UNIDAD_BASE") = True
        Else
            dtr("UNIDAD_BASE") = False
        End If

        ' TIPO is stored as "I" when the product is inventariable and "S" otherwise.
        If chkInventariable.Checked Then
            dtr("TIPO") = "I"
        Else
            dtr("TIPO") = "S"
        End If

        If chkUCompra.Checked = True Then
            dtr("UNIDAD_CMPA") = True
        Else : dtr("UNIDAD_CMPA") = False
        End If

        If chkUVenta.Checked Then
            dtr("UNIDAD_VTA") = True
        Else : dtr("UNIDAD_VTA") = False
        End If

        dtr("LINEA") = cboLinea.Text
        dtr("MARCA") = cboMarca.Text

        dtr("PROVEEDOR") = txtProveedor.Texto
        dtr("ROTACION") = txtRotacion.Texto
        dtr("CLASIFICACION") = cboClasificacion.Text
        dtr("UBICACION") = cboUbicacion.Text
        dtr("CLAS_PRECIOS") = cboClasPrecios.Text

        dtr("STOCK_MIN") = txtStockMin.Valor
        dtr("STOCK_MAX") = txtStockMax.Valor
        dtr("DIAS_STOCK_MIN") = txtDiasStockMin.Valor
        dtr("DIAS_STOCK_MAX") = txtDiasStockMax.Valor
        dtr("CTO_PIVOTE") = txtCtoPivote.Valor

        dtr("OBSERVACIONES") = txtObservaciones.Text
        dtr("P_IVA") = txtIVA.Valor
        dtr("P_IEPS") = txtIEPS.Valor
        dtr("T_SURT") = txtTSurtido.Valor
        dtr("RESPONSABLE") = txtResponsable.Texto
        ' Status index 0 is stored as "A"; any other selected index is stored as "S".
        If cboStatus.SelectedIndex = 0 Then
            dtr("STATUS") = "A"
        Else
            dtr("STATUS") = "S"
        End If

        ' On edit, a change to any of the eight prices, the average cost or the description,
        ' compared with the values kept after the last save, clears SINCRONIZADO. For example, P3
        ' = 20 with txtPrecio3 = 22 sets it to False. With no such change the column is not
        ' assigned in this row.
        If Editar Then
            If P1 <> txtPrecio1.Valor Or P2 <> txtPrecio2.Valor Or P3 <> txtPrecio3.Valor Or P4 <> txtPrecio4.Valor Or P5 <> txtPrecio5.Valor Or
                P6 <> txtPrecio6.Valor Or P7 <> txtPrecio7.Valor Or P8 <> txtPrecio8.Valor Or Costo_Prom <> txtCtoProm.Valor Or Descripcion <> txtDescripcion.Texto Then
                dtr("SINCRONIZADO") = False

            End If
        End If
        dtr("UTIL1") = txtUtil1.Valor
        dtr("UTIL2") = txtUtil2.Valor
        dtr("UTIL3") = txtUtil3.Valor
        dtr("UTIL4") = txtUtil4.Valor
        dtr("UTIL5") = txtUtil5.Valor
        dtr("UTIL6") = txtUtil6.Valor
        dtr("UTIL7") = txtUtil7.Valor
        dtr("UTIL8") = txtUtil8.Valor

        dtr("NUMLIBRE1") = txtNum1.Valor
        dtr("NUMLIBRE2") = txtNum2.Valor
        dtr("NUMLIBRE3") = txtNum3.Valor
        dtr("NUMLIBRE4") = txtNum4.Valor
        dtr("NUMLIBRE5") = txtNum5.Valor

        dtr("TXTLIBRE1") = txtTxt1.Texto
        dtr("TXTLIBRE2") = txtTxt2.Texto
        dtr("TXTLIBRE3") = txtTxt3.Texto
        dtr("TXTLIBRE4") = txtTxt4.Texto
        dtr("TXTLIBRE5") = txtTxt5.Texto

        dtr("BOOLLIBRE1") = chkBool1.Checked
        dtr("BOOLLIBRE2") = chkBool2.Checked

        ' COSTO_PROM is taken from the form only on insert. Afterwards it is written directly by
        ' the kardex double-click handler.
        If Editar = False Then dtr("COSTO_PROM") = txtCtoProm.Valor

        ' The radio buttons map to the two flags: sin gives False/False, tallas gives True/False,
        ' colores gives False/True, and talla-color gives True/True. If none is checked, both
        ' columns stay unassigned.
        If TallaColor Then
            If radSin.Checked Then
                dtr("TALLA") = False
                dtr("COLOR") = False
            ElseIf radTallas.Checked Then
                dtr("TALLA") = True
                dtr("COLOR") = False
            ElseIf radColores.Checked Then
                dtr("TALLA") = False
                dtr("COLOR") = True
            ElseIf radTallaColor.Checked Then
                dtr("TALLA") = True
                dtr("COLOR") = True
            End If
        End If

        ' The SAT product and unit keys are stored only in CFDI33 mode, matching the columns
        ' TablaInventario was asked for.
        If CFDI33 Then
            dtr("CLAVEPRODSERV") = txtIdentificacion.Texto
            dtr("CLAVEUNIDAD") = txtClaveUnidad.Texto
        End If

        Dt.Rows.Add(dtr)

        ' On insert, Grabar adds the row and its result goes into Donde. ULT_COSTO and the
        ' placeholder image are then written with separate UPDATEs keyed by the new code, so both
        ' must run after the insert or they would match no row.
        If Editar = False Then
            Donde = Conexion.Grabar("INVENTARIO", Dt, cnBase)
            'Grabamos el ultimo costo
            cmd = New SqlCommand("UPDATE INVENTARIO SET ULT_COSTO=@UltCosto WHERE CODIGO=@Codigo", cnBase)
            cmd.Parameters.AddWithValue("@UltCosto", txtUltCto.Valor)
            cmd.Parameters.AddWithValue("@Codigo", txtCodigo.Texto)
            cmd.ExecuteNonQuery()
            If Imagen Then
                'Cargamos la imagen "NotFound..."
                Dim ImagenDefault() As Byte = File.ReadAllBytes(AppPath() & "\NotFound.png")

                'Guardamos la imagen
                Dim SINT As String = "UPDATE INVENTARIO SET IMAGEN=@Imagen WHERE CODIGO=@Codigo"
                Dim COMM As New SqlCommand(SINT, cnBase)
                COMM.Parameters.Add("@Imagen", SqlDbType.Image)
                COMM.Parameters("@Imagen").Value = ImagenDefault
                COMM.Parameters.AddWithValue("@Codigo", txtCodigo.Texto)
                COMM.ExecuteNonQuery()
            End If
            ' The image button is enabled only now, because image updates are keyed by a CODIGO
            ' row that exists only after the insert.
            btnImagen.Enabled = True

        Else
            ' On edit, Modificar updates the INVENTARIO row whose CODIGO equals the code box, and
            ' its result goes into Donde.
            Donde = Conexion.Modificar(Dt, "INVENTARIO", "CODIGO", txtCodigo.Texto, cnBase, True, False)
        End If


        ' Alternates are replaced as a whole. A new table is built from dtAlternos, using column 0
        ' as CODALTERNO and column 1 as EQUIVALENCIA. Every ALTERNOS row for Codigo is deleted,
        ' then GrabarVarios inserts the new set. These rows are keyed by the form field Codigo,
        ' not the text box, and Donde ends holding the GrabarVarios result.
        If CodAlternoEditado Then
            Dt = New DataTable
            Dt = Crear.TablaAlternos()
            For Payaso As Integer = 0 To dtAlternos.Rows.Count - 1
                dtr = dtAlternos(Payaso)

                dtr = Dt.NewRow
                dtr("CODIGO") = Codigo
                dtr("CODALTERNO") = dtAlternos(Payaso)(0)
                dtr("EQUIVALENCIA") = dtAlternos(Payaso)(1)
                Dt.Rows.Add(dtr)
            Next Payaso

            cmd = New SqlCommand("Delete  from Alternos where codigo=@Codigo", cnBase)
            cmd.Parameters.AddWithValue("@Codigo", Codigo)
            Donde = cmd.ExecuteNonQuery()
            Donde = Conexion.GrabarVarios("ALTERNOS", Dt, cnBase)
        End If
        cnBase.Close()
        ' A bitacora entry is written only when a price or the average cost differs from the last
        ' saved values; a description change alone does not create one. If CrearBitacora reports
        ' success, the history grid is reloaded.
        If P1 <> txtPrecio1.Valor Or P2 <> txtPrecio2.Valor Or P3 <> txtPrecio3.Valor Or P4 <> txtPrecio4.Valor Or P5 <> txtPrecio5.Valor Or
                    P6 <> txtPrecio6.Valor Or P7 <> txtPrecio7.Valor Or P8 <> txtPrecio8.Valor Or Costo_Prom <> txtCtoProm.Valor Then
            If Conexion.CrearBitacora(txtCodigo.Texto) Then
                RefreshBitacora()
            End If
        End If


        ' The kept values are refreshed after every save, so the next SINCRONIZADO and bitacora
        ' comparisons measure only changes made since this save.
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

        Crear = Nothing
        btnKittAdd.Enabled = True
        btnKittDel.Enabled = True

        ' Donde > 0 is taken as success. After an insert the form switches to edit mode: the code
        ' is locked, Codigo is set, the kardex and alternate controls are enabled and Editar
        ' becomes True. btnNuevo is re-enabled only if the Acceso check with 481 passes.
        If Donde > 0 Then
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
    ''' Opens its own connection and loads the BITACORA history for the code in the box, ordered by
    ''' ID ascending. It binds the result to gridBitacora, closing the connection before binding.
    ''' </summary>
    Private Sub RefreshBitacora()
        Dim Con As New clsConexiones.clsConexiones
        Dim cnNeg As New SqlClient.SqlConnection
        Dim sSqlC As String
        Dim Dt As DataTable

        Con.Conexion(cnNeg)
        Dt = New DataTable

        sSqlC = "SELECT FECHA, USUARIO, COSTO, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8 FROM BITACORA WHERE CODIGO=@Codigo ORDER BY ID ASC"
        Dim cmdBitacora As New SqlCommand(sSqlC, cnNeg)
        cmdBitacora.Parameters.AddWithValue("@Codigo", txtCodigo.Texto)
        Dim daBitacora As New SqlDataAdapter(cmdBitacora)
        daBitacora.Fill(Dt)
        cnNeg.Close()

        gridBitacora.DataSource = Dt
        gridBitacora.Refresh()
    End Sub
    ''' <summary>
    ''' Puts the form in insert mode. Editar is set to False and Codigo is emptied so the next save
    ''' inserts, and the inputs go back to their defaults. Kardex, alternates, kit buttons and the
    ''' image button are disabled until a record exists. P1 to P8 and Costo_Prom are not reset here.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Editar = False
        Codigo = ""

        txtCodigo.Texto = ""
        txtCodigo2.Texto = ""
        txtDescripcion.Texto = ""

        chkInventariable.Checked = True
        chkBase.Checked = True

        txtExistencia.Valor = 0.0
        txtIVA.Valor = 0.0
        txtIEPS.Valor = 0.0
        chkUCompra.Checked = True
        chkUVenta.Checked = True
        txtPrecio1.Valor = 0.0
        txtPrecio2.Valor = 0.0
        txtPrecio3.Valor = 0.0
        txtPrecio4.Valor = 0.0
        txtPrecio5.Valor = 0.0
        txtPrecio6.Valor = 0.0
        txtPrecio7.Valor = 0.0
        txtPrecio8.Valor = 0.0
        txtObservaciones.Text = ""
        btnAceptar.Enabled = True
        btnNuevo.Enabled = False
        txtCodigo.Enabled = True
        txtCtoPivote.Valor = 0.0
        txtCtoPivote2.Valor = 0.0

        ToolKardex.Enabled = False
        txtFechaI.Enabled = False
        txtFechaF.Enabled = False
        cmdEntSal.Enabled = False
        cmdAjuste.Enabled = False

        gridAlternos.Enabled = False

        txtCtoProm.Valor = 0.0
        txtUltCto.Valor = 0.0

        txtNum1.Valor = 0.0
        txtNum2.Valor = 0.0
        txtNum3.Valor = 0.0
        txtNum4.Valor = 0.0
        txtNum5.Valor = 0.0

        txtTxt1.Texto = ""
        txtTxt2.Texto = ""
        txtTxt3.Texto = ""
        txtTxt4.Texto = ""
        txtTxt5.Texto = ""

        chkBool1.Checked = False
        chkBool2.Checked = False

        ' IVA is zeroed above and then overwritten by IVADEFAULT from section DATOS of Conf.ini,
        ' with 0 passed as the last argument.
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


        txtCodigo.Enfoca()

    End Sub

    Private Sub gridKardex_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellContentClick


    End Sub

    ''' <summary>
    ''' Lets the user re-cost one kardex movement, then recomputes the product's average cost. Only
    ''' rows with positive CANTIDAD can be edited. The cost is written to MINV by ID, formatted with
    ''' the invariant culture so the decimal separator is always a period. Any exception closes the
    ''' connection and shows its message.
    ''' </summary>
    Private Sub gridKardex_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellDoubleClick
        Dim Cto As Double
        Dim ID As Long
        Dim PromPonderado As Double
        Dim Existencia As Double
        Dim cnNeg As New SqlClient.SqlConnection

        ' A negative RowIndex means the header was double-clicked, so there is no movement to
        ' edit.
        If e.RowIndex < 0 Then Exit Sub
        Try
            Cto = gridKardex.Item(gridKardex.Columns.Item("COSTO").Index, e.RowIndex).Value
            ID = gridKardex.Item(gridKardex.Columns.Item("ID").Index, e.RowIndex).Value
            If gridKardex.Item(gridKardex.Columns.Item("CANTIDAD").Index, e.RowIndex).Value > 0 Then
                ' Val returns 0 for a blank, cancelled or non-numeric entry, and a 0 cost ends the
                ' edit with nothing saved.
                Cto = Val(InputBox("Captura de costo (SIN IMPUESTOS)",, Cto))
                If Cto = 0 Then Exit Sub
                gridKardex.Item(gridKardex.Columns.Item("COSTO").Index, e.RowIndex).Value = Cto
                Dim Conectar As New clsConexiones.clsConexiones
                Conectar.Conexion(cnNeg)
                Conectar.EjecutaSQL("UPDATE MINV SET COSTO=" & Cto.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & ID, cnNeg)

                'Actualizamos el costo promedio
                PromPonderado = 0.0

                ' The weighted average uses every grid row with positive CANTIDAD, so exits are
                ' ignored. For example, rows of 10 units at 5 and 30 units at 7 give (50 + 210) /
                ' 40 = 6.5. The edited cell was already changed in the grid, so the new cost is
                ' included.
                For payaso As Integer = 0 To gridKardex.Rows.Count - 1
                    If gridKardex.Item(gridKardex.Columns.Item("CANTIDAD").Index, payaso).Value > 0 Then
                        Existencia += gridKardex.Item(gridKardex.Columns.Item("CANTIDAD").Index, payaso).Value
                        PromPonderado += gridKardex.Item(gridKardex.Columns.Item("CANTIDAD").Index, payaso).Value * gridKardex.Item(gridKardex.Columns.Item("COSTO").Index, payaso).Value
                    End If
                Next payaso

                ' Existencia cannot be zero here, because the edited row itself has CANTIDAD > 0
                ' and is counted in the loop.
                Cto = PromPonderado / Existencia
                Dim cmdCosto As New SqlCommand("UPDATE INVENTARIO SET COSTO_PROM=@Costo WHERE CODIGO=@Codigo", cnNeg)
                cmdCosto.Parameters.AddWithValue("@Costo", Cto)
                cmdCosto.Parameters.AddWithValue("@Codigo", txtCodigo.Texto)
                cmdCosto.ExecuteNonQuery()

                cnNeg.Close()
                txtCtoProm.Valor = Cto
                Mensaje.Mensaje("Actualización realizada con éxito", "", True, False, True)
            End If
        Catch ex As Exception
            cnNeg.Close()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the running stock up to the entered row. It sums CANTIDAD from row 0 through
    ''' e.RowIndex and skips DBNull cells, so negative movements subtract. For example, quantities
    ''' 10, -4 and 6 give 12 on entering row 2.
    ''' </summary>
    Private Sub gridKardex_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.RowEnter
        Dim Sumador As Integer
        Sumador = e.RowIndex
        Dim PromPonderado As Double

        For payaso As Integer = 0 To Sumador
            If gridKardex.Item(gridKardex.Columns.Item("CANTIDAD").Index, payaso).Value IsNot DBNull.Value Then
                PromPonderado += Val(gridKardex.Item(gridKardex.Columns.Item("CANTIDAD").Index, payaso).Value)
            End If
        Next payaso

        txtExistenciaKardex.Texto = PromPonderado
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub txtProveedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    ''' <summary>
    ''' Reloads the POLITICAS keys in CLAVE order. The current text is kept before the list is
    ''' cleared, null keys are skipped, and BuscaEnCombo then tries to reselect the kept text.
    ''' SelectedIndex is reset to 0 on each added item, so the first key stays selected unless
    ''' BuscaEnCombo changes it. The reader is closed before its connection.
    ''' </summary>
    Private Sub btnRefreshPoli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshPoli.Click
        Dim cnNeg As New SqlClient.SqlConnection
        Dim Conectar As New clsConexiones.clsConexiones
        Dim cmbNeg As SqlClient.SqlCommand
        Dim Actual As String
        Dim sSQl As String
        Dim drNeg As SqlClient.SqlDataReader

        If Conectar.Conexion(cnNeg) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Conectar = Nothing

        sSQl = "SELECT CLAVE FROM POLITICAS ORDER BY CLAVE"
        cmbNeg = New SqlClient.SqlCommand(sSQl, cnNeg)
        drNeg = cmbNeg.ExecuteReader
        Actual = cboPolitica.Text
        cboPolitica.Items.Clear()
        Do While drNeg.Read

            If drNeg.Item(0) IsNot DBNull.Value Then
                cboPolitica.Items.Add(drNeg.Item(0))
                cboPolitica.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboPolitica, Actual)
        drNeg.Close()
        cnNeg.Close()
    End Sub

    ''' <summary>
    ''' When checked, switches the form to combo mode. The general and cost groups and the policy
    ''' controls are hidden, and GridCombo takes their place and the price group's height. The unit
    ''' is forced to index 10, the base and purchase unit flags are cleared and locked, and the
    ''' sales unit is forced on. IVA, IEPS and all eight prices are zeroed and locked.
    ''' </summary>
    Private Sub chkCombo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCombo.CheckedChanged
        If chkCombo.Checked Then
            groupGenerales.Visible = False
            groupCostos.Visible = False
            lblPromocion.Visible = False
            cboPolitica.Visible = False
            btnRefreshPoli.Visible = False
            GridCombo.Top = groupGenerales.Top
            GridCombo.Height = groupPrecios.Height
            GridCombo.Visible = True

            cboUmedida.SelectedIndex = 10
            cboUmedida.Enabled = False
            chkBase.Enabled = False
            chkBase.Checked = False
            chkUCompra.Enabled = False
            chkUCompra.Checked = False
            chkUVenta.Enabled = False
            chkUVenta.Checked = True
            lblIVA.Enabled = False
            txtIVA.Enabled = False
            txtIVA.Valor = 0
            lblIEPS.Enabled = False
            txtIEPS.Enabled = False
            txtIEPS.Valor = 0
            txtPrecio1.Enabled = False
            txtPrecio1.Valor = 0
            txtPrecio2.Enabled = False
            txtPrecio2.Valor = 0
            txtPrecio3.Enabled = False
            txtPrecio3.Valor = 0
            txtPrecio4.Enabled = False
            txtPrecio4.Valor = 0
            txtPrecio5.Enabled = False
            txtPrecio5.Valor = 0
            txtPrecio6.Enabled = False
            txtPrecio6.Valor = 0
            txtPrecio7.Enabled = False
            txtPrecio7.Valor = 0
            txtPrecio8.Enabled = False
            txtPrecio8.Valor = 0

        Else
            ' Unchecking restores visibility and enabling, sets the unit to index 0 and re-checks
            ' base and purchase unit. Taxes and prices stay at the zero set by combo mode, and
            ' chkUVenta keeps its current value.
            GridCombo.Visible = False
            groupGenerales.Visible = True
            groupCostos.Visible = True
            lblPromocion.Visible = True
            cboPolitica.Visible = True
            btnRefreshPoli.Visible = True
            chkBase.Enabled = True
            chkBase.Checked = True
            chkUCompra.Enabled = True
            chkUCompra.Checked = True
            chkUVenta.Enabled = True
            lblIVA.Enabled = True
            txtIVA.Enabled = True
            lblIEPS.Enabled = True
            txtIEPS.Enabled = True
            txtPrecio1.Enabled = True
            txtPrecio2.Enabled = True
            txtPrecio3.Enabled = True
            txtPrecio4.Enabled = True
            txtPrecio5.Enabled = True
            txtPrecio6.Enabled = True
            txtPrecio7.Enabled = True
            txtPrecio8.Enabled = True
            cboUmedida.SelectedIndex = 0
            cboUmedida.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same reload pattern as the policies list, but the values are the distinct UBICACION values
    ''' already stored in INVENTARIO. A location therefore appears in the list only once some
    ''' product uses it.
    ''' </summary>
    Private Sub btnRefreschUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreschUbicacion.Click
        Dim cnNeg As New SqlClient.SqlConnection
        Dim Conectar As New clsConexiones.clsConexiones
        Dim cmbNeg As SqlClient.SqlCommand
        Dim Actual As String
        Dim sSQl As String
        Dim drNeg As SqlClient.SqlDataReader

        If Conectar.Conexion(cnNeg) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Conectar = Nothing

        sSQl = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
        cmbNeg = New SqlClient.SqlCommand(sSQl, cnNeg)
        drNeg = cmbNeg.ExecuteReader
        Actual = cboUbicacion.Text
        cboUbicacion.Items.Clear()
        Do While drNeg.Read

            If drNeg.Item(0) IsNot DBNull.Value Then
                cboUbicacion.Items.Add(drNeg.Item(0))
                cboUbicacion.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboUbicacion, Actual)
        drNeg.Close()
        cnNeg.Close()
    End Sub

    ''' <summary>
    ''' Same reload pattern again, using the distinct CLASIFICACION values stored in INVENTARIO,
    ''' with nulls skipped and the previous text reselected through BuscaEnCombo.
    ''' </summary>
    Private Sub btnRefreshClasificacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasificacion.Click
        'Este es el botón que hace referencia a las clasificaciones (PRUB1)
        Dim cnNeg As New SqlClient.SqlConnection
        Dim Conectar As New clsConexiones.clsConexiones
        Dim cmbNeg As SqlClient.SqlCommand
        Dim Actual As String
        Dim sSQl As String
        Dim drNeg As SqlClient.SqlDataReader

        If Conectar.Conexion(cnNeg) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Conectar = Nothing

        sSQl = "SELECT DISTINCT(CLASIFICACION) FROM INVENTARIO ORDER BY CLASIFICACION"
        cmbNeg = New SqlClient.SqlCommand(sSQl, cnNeg)
        drNeg = cmbNeg.ExecuteReader
        Actual = cboClasificacion.Text
        cboClasificacion.Items.Clear()
        Do While drNeg.Read

            If drNeg.Item(0) IsNot DBNull.Value Then
                cboClasificacion.Items.Add(drNeg.Item(0))
                cboClasificacion.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboClasificacion, Actual)
        drNeg.Close()
        cnNeg.Close()
    End Sub

End Class
