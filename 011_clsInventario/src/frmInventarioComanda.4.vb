' Loads an existing inventory item into the edit form and keeps the form's lookup lists and
' related grids filled. CargarValores runs only in edit mode. It reads the item's alternate codes,
' its INVENTARIO row, presentations, kit components and extras, and copies each column into the
' matching control. LlenaLinea and BuscaEnCombo fill the line, brand and location combos and then
' select the item's stored values in them. btnPresentaciones_Click reopens the presentations
' editor and rebinds that grid only when the dialog reports success.
Imports ClassLibrary1.ClasesCompartidas
Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form

    Private Sub CargarValores()
        ' New items skip all loading, so every control keeps its designer default.
        If Editar = False Then Exit Sub
        OK = False
        CodAlternoEditado = False
        ' Day and month are both 01, so the string parses the same under either day-first or
        ' month-first culture; the range starts on January 1 of the current year.
        txtFechaI.Fecha = CDate("01/01/" & Year(Date.Now()))
        txtFechaF.Fecha = DameFecha()
        Dim Cn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Not Cn.Conexion(Cnn) Then
            Exit Sub
        End If
        If Editar Then
            ' Doubling single quotes keeps a code such as O'B inside the SQL literal as O''B.
            Dim SQLString As String = "Select CODALTERNO, EQUIVALENCIA " & " FROM ALTERNOS WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'"
            Dim DTemp As New DataTable
            DTemp = Cn.LeerSQL(SQLString, Cnn)
            ' i mirrors the index of the row just added, so this depends on gridAlternos having no
            ' rows before the loop.
            Dim i As Integer = 0
            For Each DRow As DataRow In DTemp.Rows
                gridAlternos.Rows.Add()
                gridAlternos.Item("CODALTERNO", i).Value = DRow.Item("CODALTERNO")
                gridAlternos.Item("EQUIVALENCIA", i).Value = DRow.Item("EQUIVALENCIA")
                i = i + 1
            Next
        End If
        Cnn.Close()
        If Editar = True Then
            Dim DT As DataTable
            DT = Cn.Leer("Inventario", "Codigo", Codigo, Cnn, "", "", "", "", "")
            ' If no row matches, every field keeps its default, but the log tab, UtilReal and
            ' KardexInicial further down still run.
            If DT.Rows.Count > 0 Then
                Dim DR As DataRow = DT.Rows(0)
                txtCodigo.Texto = DR.Item("CODIGO")
                txtCodigo.Enabled = False
                txtExistencia.Valor = DR.Item("EXISTENCIA")
                txtDescripcion.Texto = DR.Item("DESCRIPCION")
                If DR.Item("CODIGO2") IsNot DBNull.Value Then txtCodigo2.Texto = DR.Item("CODIGO2")
                txtPrecio1.Valor = DR.Item("PRECIO1")
                txtPrecio2.Valor = DR.Item("PRECIO2")
                txtPrecio3.Valor = DR.Item("PRECIO3")
                txtPrecio4.Valor = DR.Item("PRECIO4")
                txtPrecio5.Valor = DR.Item("PRECIO5")
                txtPrecio6.Valor = DR.Item("PRECIO6")
                txtPrecio7.Valor = DR.Item("PRECIO7")
                txtPrecio8.Valor = DR.Item("PRECIO8")
                ' P1 to P8 hold the prices as read from the database, separate from the editable
                ' price boxes above.
                P1 = DR.Item("PRECIO1")
                P2 = DR.Item("PRECIO2")
                P3 = DR.Item("PRECIO3")
                P4 = DR.Item("PRECIO4")
                P5 = DR.Item("PRECIO5")
                P6 = DR.Item("PRECIO6")
                P7 = DR.Item("PRECIO7")
                P8 = DR.Item("PRECIO8")
                Costo_Prom = DR.Item("COSTO_PROM")
                Descripcion = DR.Item("DESCRIPCION")
                ' BuscaEnCombo selects the unit when it is already listed; otherwise the stored
                ' unit is appended and selected, so the item's own unit is always shown.
                If Not BuscaEnCombo(cboUmedida, DR.Item("UMEDIDA")) Then
                    cboUmedida.Items.Add(DR.Item("UMEDIDA"))
                    cboUmedida.SelectedIndex = cboUmedida.Items.Count - 1
                End If
                If DR.Item("UNIDAD_BASE") = True Then chkBase.Checked = True Else chkBase.Checked = False
                ' Only TIPO "I" marks the item as inventoried; any other type also disables the
                ' stock movement and adjustment buttons.
                If DR.Item("TIPO") = "I" Then
                    chkInventariable.Checked = True
                Else
                    chkInventariable.Checked = False
                    cmdEntSal.Enabled = False
                    cmdAjuste.Enabled = False
                End If
                If DR.Item("UNIDAD_CMPA") = True Then chkUCompra.Checked = True Else chkUCompra.Checked = False
                If DR.Item("UNIDAD_VTA") = True Then chkUVenta.Checked = True Else chkUVenta.Checked = False
                ' A null location is passed as an empty string, which BuscaEnCombo treats as no
                ' match, so cboUbicacion keeps whatever LlenaLinea selected first.
                If DR.Item("UBICACION") IsNot DBNull.Value Then LlenaLinea(DR.Item("LINEA"), DR.Item("MARCA"), DR.Item("UBICACION")) Else LlenaLinea(DR.Item("LINEA"), DR.Item("MARCA"), "")
                ' The classification combo is reduced to the single stored value, so it cannot be
                ' switched here.
                cboClasificacion.Items.Clear()
                cboClasificacion.Items.Add(DR.Item("CLASIFICACION"))
                cboClasificacion.SelectedIndex = 0
                If Not DR.Item("CLAS_PRECIOS") Is DBNull.Value Then BuscaEnCombo(cboClasPrecios, DR.Item("CLAS_PRECIOS"))
                txtProveedor.Texto = DR.Item("PROVEEDOR")
                If DR.Item("ROTACION") IsNot DBNull.Value Then txtRotacion.Texto = DR.Item("ROTACION")
                txtStockMin.Valor = DR.Item("STOCK_MIN")
                txtStockMax.Valor = DR.Item("STOCK_MAX")
                txtDiasStockMin.Valor = DR.Item("DIAS_STOCK_MIN")
                txtDiasStockMax.Valor = DR.Item("DIAS_STOCK_MAX")
                txtCtoProm.Valor = DR.Item("COSTO_PROM")
                txtCtoProm2.Valor = DR.Item("COSTO_PROM")
                txtUltCto.Valor = DR.Item("ULT_COSTO")
                txtUltCto2.Valor = DR.Item("ULT_COSTO")
                txtCtoPivote.Valor = DR.Item("CTO_PIVOTE")
                txtCtoPivote2.Valor = DR.Item("CTO_PIVOTE")
                If DR.Item("OBSERVACIONES") IsNot DBNull.Value Then txtObservaciones.Text = DR.Item("OBSERVACIONES")
                txtIVA.Valor = DR.Item("P_IVA")
                txtIEPS.Valor = DR.Item("P_IEPS")
                txtTSurtido.Valor = DR.Item("T_SURT")
                If DR.Item("RESPONSABLE") IsNot DBNull.Value Then txtResponsable.Texto = DR.Item("RESPONSABLE")
                If DR.Item("VENTAS_DIARIAS") IsNot DBNull.Value Then txtVtasDiarias.Valor = DR.Item("VENTAS_DIARIAS")
                ' Days of stock is stock divided by daily sales, rounded to one decimal, for
                ' example 10 / 3 gives 3.3; with zero daily sales the division is skipped and the
                ' box keeps its previous value.
                If txtVtasDiarias.Valor <> 0 Then txtDiasStock.Valor = System.Math.Round(txtExistencia.Valor / txtVtasDiarias.Valor, 1)
                ' Only status "A" selects the first entry; any other code selects the second.
                If DR.Item("STATUS") = "A" Then cboStatus.SelectedIndex = 0 Else cboStatus.SelectedIndex = 1
                txtVtasAcumCant.Valor = DR.Item("VTAS_ACUMULADAS_CANT")
                txtVtasAcumMonto.Valor = DR.Item("VTAS_ACUMULADAS_MONTO")
                txtCmpasAcumCant.Valor = DR.Item("CMPAS_ACUMULADAS_CANT")
                txtCmpasAcumMonto.Valor = DR.Item("CMPAS_ACUMULADAS_MONTO")
                txtPendxSurtir.Valor = DR.Item("PENDXSURTIR")
                txtPendxRecibir.Valor = DR.Item("PENDXRECIBIR")
                If DR.Item("FECHA_ALTA") IsNot DBNull.Value Then txtFechaAlta.Fecha = DR.Item("FECHA_ALTA")
                If DR.Item("FECHA_ULT_VTA") IsNot DBNull.Value Then txtFechaUltVta.Fecha = DR.Item("FECHA_ULT_VTA")
                If DR.Item("FECHA_ULT_CMPA") IsNot DBNull.Value Then txtFechaUltCmpa.Fecha = DR.Item("FECHA_ULT_CMPA")
                txtUtil1.Valor = DR.Item("UTIL1")
                txtUtil2.Valor = DR.Item("UTIL2")
                txtUtil3.Valor = DR.Item("UTIL3")
                txtUtil4.Valor = DR.Item("UTIL4")
                txtUtil5.Valor = DR.Item("UTIL5")
                txtUtil6.Valor = DR.Item("UTIL6")
                txtUtil7.Valor = DR.Item("UTIL7")
                txtUtil8.Valor = DR.Item("UTIL8")
                txtNum1.Valor = DR.Item("NUMLIBRE1")
                txtNum2.Valor = DR.Item("NUMLIBRE2")
                txtNum3.Valor = DR.Item("NUMLIBRE3")
                txtNum4.Valor = DR.Item("NUMLIBRE4")
                txtNum5.Valor = DR.Item("NUMLIBRE5")
                ' TXTLIBRE1 is used as a file name under the Imagen folder of the application
                ' path, for example a value of X loads Imagen\X.png. A missing value or missing
                ' file shows the placeholder image.
                If Not DR.Item("TXTLIBRE1") Is DBNull.Value Then
                    txtTxt1.Texto = DR.Item("TXTLIBRE1")
                    Dim sdimg As String = AppPath() & "\Imagen\" & txtTxt1.Texto & ".png"
                    If System.IO.File.Exists(sdimg) Then
                        ' Backslashes are swapped for the platform's directory separator before
                        ' the file is opened.
                        Img1.Image = System.Drawing.Image.FromFile(sdimg.Replace("\", IO.Path.DirectorySeparatorChar))
                    Else
                        Img1.Image = imgNot.Image
                    End If
                Else
                    Img1.Image = imgNot.Image
                End If
                If DR.Item("TXTLIBRE2") IsNot DBNull.Value Then txtTxt2.Texto = DR.Item("TXTLIBRE2")
                If DR.Item("TXTLIBRE3") IsNot DBNull.Value Then txtTxt3.Texto = DR.Item("TXTLIBRE3")
                If DR.Item("TXTLIBRE4") IsNot DBNull.Value Then txtTxt4.Texto = DR.Item("TXTLIBRE4")
                If DR.Item("TXTLIBRE5") IsNot DBNull.Value Then txtTxt5.Texto = DR.Item("TXTLIBRE5")
                chkBool1.Checked = DR.Item("BOOLLIBRE1")
                chkBool2.Checked = DR.Item("BOOLLIBRE2")
                txtLlegarA.Valor = DR.Item("LLEGARA")

                ' The product/service key and the unit key are put in their text boxes before
                ' DameIdentificacion and DameUnidad are called, so those calls see the stored
                ' values.
                If CFDI33 Then
                    If DR.Item("CLAVEPRODSERV") IsNot DBNull.Value Then
                        txtIdentificacion.Texto = DR.Item("CLAVEPRODSERV")
                        DameIdentificacion()
                    End If
                    If DR.Item("CLAVEUNIDAD") IsNot DBNull.Value Then
                        txtClaveUnidad.Texto = DR.Item("CLAVEUNIDAD")
                        DameUnidad()
                    End If
                End If

                ' The TALLA and COLOR flags pick one of four radio buttons. Only the case with
                ' neither flag makes the movement buttons visible here; the other three cases
                ' leave their visibility unchanged.
                If TallaColor Then
                    If DR.Item("TALLA") = False And DR.Item("COLOR") = False Then
                        radSin.Checked = True
                        cmdAjuste.Visible = True
                        cmdEntSal.Visible = True
                    ElseIf DR.Item("TALLA") = True And DR.Item("COLOR") = False Then
                        radTallas.Checked = True
                    ElseIf DR.Item("TALLA") = False And DR.Item("COLOR") = True Then
                        radColores.Checked = True
                    ElseIf DR.Item("TALLA") = True And DR.Item("COLOR") = True Then
                        radTallaColor.Checked = True
                    End If
                Else
                    ' Without the size/color option, the movement buttons are visible exactly when
                    ' the item is inventoried.
                    If chkInventariable.Checked Then
                        cmdAjuste.Visible = True
                        cmdEntSal.Visible = True
                    Else
                        cmdAjuste.Visible = False
                        cmdEntSal.Visible = False
                    End If
                End If

                ' When enabled, the picture stored in the IMAGEN column replaces any picture
                ' loaded from TXTLIBRE1. A null column or unreadable bytes fail the cast or decode
                ' and fall back to the placeholder.
                If Imagen Then
                    Try
                        Dim photoDataX As Byte() = CType(DR("IMAGEN"), Byte())
                        Dim photoBitmapX As System.Drawing.Image
                        Using mstreamX As New System.IO.MemoryStream(photoDataX, 0, photoDataX.Length)
                            mstreamX.Write(photoDataX, 0, photoDataX.Length)
                            Using tmpImg As System.Drawing.Image = System.Drawing.Bitmap.FromStream(mstreamX, True)
                                ' Copying into a new Bitmap gives an image that does not depend on
                                ' the memory stream, which is disposed when the Using block ends.
                                photoBitmapX = New System.Drawing.Bitmap(tmpImg)
                            End Using
                        End Using
                        Img1.Image = photoBitmapX
                    Catch ex As Exception
                        Img1.Image = imgNot.Image
                    End Try
                End If
                Dim DTAA As New DataTable
                Dim DTPres As New DataTable
                ' The presentations grid lists each PRESENTACIONES row for this item, joined
                ' through CODIGOCOMP to INVENTARIO for the component's description, and is bound
                ' directly as the grid's data source.
                DTPres = Cn.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CONTENIDO" & " " & _
                                    "FROM         dbo.PRESENTACIONES INNER JOIN " & " " & _
                                    "dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = dbo.INVENTARIO.CODIGO" & " " & _
                                    " WHERE  dbo.PRESENTACIONES.CODIGO = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.CODIGO", Cnn)
                gridPresentaciones.DataSource = DTPres
                gridPresentaciones.Refresh()

                If Kitts Then
                    Dim DTK As New DataTable
                    ' Kit components are the KITTS rows whose CODIGOPADRE is this item, sorted by
                    ' description. The grid is cleared first, so a repeated load does not
                    ' duplicate rows.
                    DTK = Cn.LeerSQL("SELECT        TOP (100) PERCENT dbo.KITTS.CODIGO, dbo.KITTS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION" & " " & _
                                 "FROM  dbo.INVENTARIO INNER JOIN " & " " & _
                                 "dbo.KITTS ON dbo.INVENTARIO.CODIGO = dbo.KITTS.CODIGO" & " " & _
                                 " WHERE  dbo.KITTS.CODIGOPADRE = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.DESCRIPCION", Cnn)
                    gridKitt.Rows.Clear()
                    For Each DRRK As DataRow In DTK.Rows
                        gridKitt.Rows.Add()
                        ' n is the index of the row just added, taken from the current row count.
                        Dim n As Integer = gridKitt.Rows.Count - 1
                        gridKitt.Item("CODIGO", n).Value = DRRK.Item("Codigo")
                        gridKitt.Item("DESCRIPCION", n).Value = DRRK.Item("Descripcion")
                        gridKitt.Item("CANTIDAD", n).Value = DRRK.Item("Cantidad")
                    Next
                End If

                Dim DTH As New DataTable
                ' Extras follow the same parent-code lookup as kits, but they load whether or not
                ' kits are enabled.
                DTH = Cn.LeerSQL("SELECT        TOP (100) PERCENT dbo.EXTRAS.CODIGO, dbo.EXTRAS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION" & " " & _
                                 "FROM  dbo.INVENTARIO INNER JOIN " & " " & _
                                 "dbo.EXTRAS ON dbo.INVENTARIO.CODIGO = dbo.EXTRAS.CODIGO" & " " & _
                                 " WHERE  dbo.EXTRAS.CODIGOPADRE = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.DESCRIPCION", Cnn)
                gridExtras.Rows.Clear()
                For Each DRRH As DataRow In DTH.Rows
                    gridExtras.Rows.Add()
                    Dim n As Integer = gridExtras.Rows.Count - 1
                    gridExtras.Item("CODIGO", n).Value = DRRH.Item("Codigo")
                    gridExtras.Item("DESCRIPCION", n).Value = DRRH.Item("Descripcion")
                    gridExtras.Item("CANTIDAD", n).Value = DRRH.Item("Cantidad")
                Next

            End If
            Cnn.Close()
            ' The log tab is shown only when the user passes access check 483 and the BITACORA
            ' table exists, which avoids querying a table that is not there.
            If Acceso.Acceso(483, False, "") Then
                If Cn.existeTabla("BITACORA") Then
                    RefreshBitacora()
                    tabControl.ShowTabPage(tabBitacora)
                End If
            End If
            ' UtilReal and KardexInicial run after all fields are filled, so they read the loaded
            ' values.
            UtilReal()
            If Editar Then KardexInicial()
        End If
    End Sub

    ''' <summary>
    ''' Does a linear search of the combo items and selects the first one equal to Buscar. It
    ''' returns True only on a match and leaves the current selection untouched on a miss.
    ''' </summary>
    Public Function BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String) As Boolean
        Dim Cont As Integer
        BuscaEnCombo = False
        ' An empty search string returns False at once, even if the combo contains an empty item.
        If Buscar = "" Then Exit Function
        For Cont = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(Cont) Then
                BuscaEnCombo = True
                objCombo.SelectedIndex = Cont
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Selects all of the observations text when the box gets focus, so typing replaces it.
    ''' </summary>
    Private Sub txtObservaciones_GotFocus(sender As Object, e As System.EventArgs) Handles txtObservaciones.GotFocus
        txtObservaciones.Select(0, Me.txtObservaciones.Text.Length)
    End Sub

    Private Sub chkBase_CheckedChanged(sender As Object, e As EventArgs) Handles chkBase.CheckedChanged

    End Sub

    ''' <summary>
    ''' Opens the presentations editor modally for the code and description currently shown on the
    ''' form.
    ''' </summary>
    Private Sub btnPresentaciones_Click(sender As Object, e As EventArgs) Handles btnPresentaciones.Click
        Dim FP As New frmPresentaciones
        FP.Codigo = txtCodigo.Texto
        FP.Descripcion = txtDescripcion.Texto
        FP.ShowDialog()
        ' The grid is reloaded only when the dialog sets Ok; a cancelled dialog leaves the grid
        ' unchanged.
        If Not FP.Ok Then Exit Sub
        Dim Cn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Not Cn.Conexion(Cnn) Then
            Exit Sub
        End If
        Dim DTPres As New DataTable
        ' The query filters on the form's Codigo field, while the dialog was given
        ' txtCodigo.Texto.
        DTPres = Cn.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CONTENIDO" & " " & _
                            "FROM         dbo.PRESENTACIONES INNER JOIN " & " " & _
                            "dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = dbo.INVENTARIO.CODIGO" & " " & _
                            " WHERE  dbo.PRESENTACIONES.CODIGO = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.CODIGO", Cnn)
        Cnn.Close()
        gridPresentaciones.DataSource = DTPres
        gridPresentaciones.Refresh()
    End Sub

    Private Sub gridAlternos_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridAlternos.CellBeginEdit
        Select Case gridAlternos.Columns(e.ColumnIndex).Name
            Case "CODALTERNO"
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Fills the line, brand and location combos from the database, then selects LAnt, MAnt and
    ''' UAnt where they exist. A failed connection shows a message and leaves all three combos
    ''' unchanged.
    ''' </summary>
    Private Sub LlenaLinea(LAnt As String, MAnt As String, UAnt As String)
        Dim dr As SqlClient.SqlDataReader
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cn As New clsConexiones.clsConexiones
        If Not Cn.Conexion(Cnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Dim Cmdo As SqlClient.SqlCommand
        Dim SQLString As String = "SELECT LINEA FROM LINEAS ORDER BY LINEA"
        Cmdo = New SqlClient.SqlCommand(SQLString, Cnn)
        cboLinea.Items.Clear()
        ' A blank first entry lets the item have no line, and it stays selected while the list
        ' fills.
        cboLinea.Items.Add("")
        cboLinea.SelectedIndex = 0
        dr = Cmdo.ExecuteReader
        Do While dr.Read()
            If dr(0) IsNot DBNull.Value Then
                cboLinea.Items.Add(dr(0))
                cboLinea.SelectedIndex = 0
            End If
        Loop
        dr.Close()

        ' Adds any line that is used in INVENTARIO but missing from the LINEAS table, so items
        ' with an unlisted line still show it.
        SQLString = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Cmdo = New SqlClient.SqlCommand(SQLString, Cnn)
        dr = Cmdo.ExecuteReader
        Do While dr.Read()
            If dr(0) IsNot DBNull.Value Then
                Dim n As Integer
                For n = 0 To cboLinea.Items.Count - 1
                    ' A line already in the list jumps to noop and is skipped, so each line
                    ' appears once.
                    If cboLinea.Items(n) = dr(0) Then GoTo noop
                Next
                cboLinea.Items.Add(dr(0))
            End If
noop:
        Loop
        ' BuscaEnCombo runs after the reader has been fully read and before it is closed. A
        ' previous line that is not found leaves the blank entry selected.
        BuscaEnCombo(cboLinea, LAnt)
        dr.Close()

        SQLString = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Cmdo = New SqlClient.SqlCommand(SQLString, Cnn)
        dr = Cmdo.ExecuteReader
        ' Brands come only from distinct INVENTARIO values. The first brand is selected by
        ' default, so the combo has a selection even when MAnt is empty or not listed.
        cboMarca.Items.Clear()
        Do While dr.Read()
            If dr(0) IsNot DBNull.Value Then
                cboMarca.Items.Add(dr(0))
                cboMarca.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboMarca, MAnt)
        dr.Close()

        SQLString = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
        Cmdo = New SqlClient.SqlCommand(SQLString, Cnn)
        dr = Cmdo.ExecuteReader
        ' Locations are built the same way as brands, and the first location stays selected when
        ' UAnt is not found.
        cboUbicacion.Items.Clear()
        Do While dr.Read()
            If dr(0) IsNot DBNull.Value Then
                cboUbicacion.Items.Add(dr(0))
                cboUbicacion.SelectedIndex = 0
            End If
        Loop
        dr.Close()
        BuscaEnCombo(cboUbicacion, UAnt)
        Cnn.Close()
    End Sub
End Class
