' Loads an inventory item into the product form and lets the user refresh some of the lookup
' lists. CargarValores sets default dates, opens a connection and, only when Editar is set, reads
' the item's alternate codes, its INVENTARIO row, presentations, kit parts and lots into controls
' and module-level fields. The optional sections depend on feature flags (CFDI33, TallaColor,
' Imagen, Kitts, Lotes). BuscaEnCombo is shared by the loader and the refresh handlers: it selects
' a value that is already in a combo box. The refresh buttons reload the full LINEA or MARCA lists
' and then re-select whatever text the combo held before.
Imports clsInventario.modInventario
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports System.Linq
Imports System.IO

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
#End Region

#Region "Rutinas"

    ''' <summary>
    ''' Fills the form from the database. When Editar is False it only sets the default date range
    ''' and leaves every other control as designed. When Editar is True it loads the row for Codigo
    ''' and then calls UtilReal and KardexInicial after the connection is closed.
    ''' </summary>
    Private Sub CargarValores()
        Dim sSQL As String
        Dim Rs As DataRow
        Dim dt As DataTable
        Dim RsDet As DataRow
        Dim dtDet As DataTable
        Dim Conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim I As Integer

        ' Both flags are cleared at the start of every load, so a reused form begins from False.
        OK = False
        CodAlternoEditado = False

        'Set valores déficualt 
        txtFechaI.Fecha = "01/01/" & Year(Date.Now)
        ' The default range runs from the first of January of the current year to DameFecha().
        txtFechaF.Fecha = DameFecha()

        ' With no connection the method returns at once, leaving the default dates as the only
        ' values set.
        If Not Conn.Conexion(cnn) Then
            Exit Sub
        End If

        If Editar = False Then
            ' A new item has no alternate codes, so the ALTERNOS query is skipped and control
            ' jumps straight to the label that closes the connection.
            GoTo sigue
        End If

        'trae los codigos alternos
        sSQL = "Select CODALTERNO, EQUIVALENCIA " _
        & " FROM ALTERNOS WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'"
        dtDet = New DataTable
        dtDet = Conn.LeerSQL(sSQL, cnn)

        I = 0
        For Each RsDet In dtDet.Rows
            gridAlternos.Rows.Add()
            gridAlternos("CODALTERNO", I).Value = RsDet("CODALTERNO")
            gridAlternos("EQUIVALENCIA", I).Value = RsDet("EQUIVALENCIA")
            I = I + 1
        Next

sigue:
        cnn.Close()

        If Editar = True Then

            ' Reads the INVENTARIO row whose Codigo column matches the field Codigo. When no row
            ' comes back the whole block is skipped, and the bitácora, UtilReal and kardex steps
            ' further down still run.
            dt = Conn.Leer("Inventario", "Codigo", Codigo, cnn, "", "", "", "", "")

            If dt.Rows.Count > 0 Then

                Rs = dt.Rows(0)

                txtCodigo.Texto = Rs("CODIGO")
                ' The code is the record key, so it is shown read-only while editing.
                txtCodigo.Enabled = False
                txtExistencia.Valor = Rs("EXISTENCIA")
                txtDescripcion.Texto = Rs("DESCRIPCION")
                If Not Rs("CODIGO2") Is DBNull.Value Then txtCodigo2.Texto = Rs("CODIGO2")

                txtPrecio1.Valor = Rs("PRECIO1")
                txtPrecio2.Valor = Rs("PRECIO2")
                txtPrecio3.Valor = Rs("PRECIO3")
                txtPrecio4.Valor = Rs("PRECIO4")
                txtPrecio5.Valor = Rs("PRECIO5")
                txtPrecio6.Valor = Rs("PRECIO6")
                txtPrecio7.Valor = Rs("PRECIO7")
                txtPrecio8.Valor = Rs("PRECIO8")

                '----- guarda precios para revisar margenes de utilidad
                P1 = Rs("PRECIO1")
                P2 = Rs("PRECIO2")
                P3 = Rs("PRECIO3")
                P4 = Rs("PRECIO4")
                P5 = Rs("PRECIO5")
                P6 = Rs("PRECIO6")
                P7 = Rs("PRECIO7")
                P8 = Rs("PRECIO8")
                '------------------------------------------------------

                Costo_Prom = Rs("COSTO_PROM")
                Descripcion = Rs("DESCRIPCION")

                ' If the stored unit of measure is not already one of the combo's items, it is
                ' appended and selected so the saved value is still shown.
                If Not BuscaEnCombo(cboUmedida, Rs("UMEDIDA")) Then
                    cboUmedida.Items.Add(Rs("UMEDIDA"))
                    cboUmedida.SelectedIndex = cboUmedida.Items.Count - 1
                End If

                If Rs("UNIDAD_BASE") = True Then
                    chkBase.Checked = True
                Else
                    chkBase.Checked = False
                End If

                ' Only TIPO "I" counts as inventoried. Any other type also disables the entry/exit
                ' and adjustment buttons, because stock movements do not apply to it.
                If Rs("TIPO") = "I" Then
                    chkInventariable.Checked = True
                Else
                    chkInventariable.Checked = False
                    cmdEntSal.Enabled = False
                    cmdAjuste.Enabled = False
                End If

                If Rs("UNIDAD_CMPA") = True Then
                    chkUCompra.Checked = True
                Else
                    chkUCompra.Checked = False
                End If

                If Rs("UNIDAD_VTA") = True Then
                    chkUVenta.Checked = True
                Else
                    chkUVenta.Checked = False
                End If

                ' Línea, marca, clasificación and ubicación combos are reduced to the single
                ' stored value at index 0. The full lists are loaded later by the refresh buttons,
                ' such as btnRefreshLinea_Click.
                cboLinea.Items.Clear()
                cboLinea.Items.Add(Rs("LINEA"))
                cboLinea.SelectedIndex = 0

                cboMarca.Items.Clear()
                cboMarca.Items.Add(Rs("MARCA"))
                cboMarca.SelectedIndex = 0

                cboClasificacion.Items.Clear()
                cboClasificacion.Items.Add(Rs("CLASIFICACION"))
                cboClasificacion.SelectedIndex = 0

                cboUbicacion.Items.Clear()
                cboUbicacion.Items.Add(Rs("UBICACION"))
                cboUbicacion.SelectedIndex = 0

                ' The BuscaEnCombo result is ignored here: if the stored price class is not in the
                ' list, the combo keeps its current selection.
                If Not Rs("CLAS_PRECIOS") Is DBNull.Value Then BuscaEnCombo(cboClasPrecios, Rs("CLAS_PRECIOS"))

                txtProveedor.Texto = Rs("PROVEEDOR")

                If Not Rs("ROTACION") Is DBNull.Value Then txtRotacion.Texto = Rs("ROTACION")

                txtStockMin.Valor = Rs("STOCK_MIN")
                txtStockMax.Valor = Rs("STOCK_MAX")
                txtDiasStockMin.Valor = Rs("DIAS_STOCK_MIN")
                txtDiasStockMax.Valor = Rs("DIAS_STOCK_MAX")

                'para obtener el rendimiento
                txtCtoProm.Valor = Rs("COSTO_PROM")
                txtCtoProm2.Valor = Rs("COSTO_PROM")
                txtUltCto.Valor = Rs("ULT_COSTO")
                txtUltCto2.Valor = Rs("ULT_COSTO")
                txtCtoPivote.Valor = Rs("CTO_PIVOTE")
                txtCtoPivote2.Valor = Rs("CTO_PIVOTE")

                If Not Rs("OBSERVACIONES") Is DBNull.Value Then txtObservaciones.Text = Rs("OBSERVACIONES")

                txtIVA.Valor = Rs("P_IVA")
                txtIEPS.Valor = Rs("P_IEPS")
                txtTSurtido.Valor = Rs("T_SURT")

                If Not Rs("RESPONSABLE") Is DBNull.Value Then txtResponsable.Texto = Rs("RESPONSABLE")

                If Not Rs("VENTAS_DIARIAS") Is DBNull.Value Then txtVtasDiarias.Valor = Rs("VENTAS_DIARIAS")
                'para calcular los dias de stock
                If txtVtasDiarias.Valor <> 0 Then txtDiasStock.Valor = Math.Round(txtExistencia.Valor / txtVtasDiarias.Valor, 1)

                ' Status "A" maps to the first combo entry; every other value, including an empty
                ' one, maps to the second.
                If Rs("STATUS") = "A" Then
                    cboStatus.SelectedIndex = 0
                Else
                    cboStatus.SelectedIndex = 1
                End If

                txtVtasAcumCant.Valor = Rs("VTAS_ACUMULADAS_CANT")
                txtVtasAcumMonto.Valor = Rs("VTAS_ACUMULADAS_MONTO")
                txtCmpasAcumCant.Valor = Rs("CMPAS_ACUMULADAS_CANT")
                txtCmpasAcumMonto.Valor = Rs("CMPAS_ACUMULADAS_MONTO")
                txtPendxSurtir.Valor = Rs("PENDXSURTIR")
                txtPendxRecibir.Valor = Rs("PENDXRECIBIR")

                If Not Rs("FECHA_ALTA") Is DBNull.Value Then txtFechaAlta.Fecha = Rs("FECHA_ALTA")
                If Not Rs("FECHA_ULT_VTA") Is DBNull.Value Then txtFechaUltVta.Fecha = Rs("FECHA_ULT_VTA")
                If Not Rs("FECHA_ULT_CMPA") Is DBNull.Value Then txtFechaUltCmpa.Fecha = Rs("FECHA_ULT_CMPA")

                txtUtil1.Valor = Rs("UTIL1")
                txtUtil2.Valor = Rs("UTIL2")
                txtUtil3.Valor = Rs("UTIL3")
                txtUtil4.Valor = Rs("UTIL4")
                txtUtil5.Valor = Rs("UTIL5")
                txtUtil6.Valor = Rs("UTIL6")
                txtUtil7.Valor = Rs("UTIL7")
                txtUtil8.Valor = Rs("UTIL8")

                txtNum1.Valor = Rs("NUMLIBRE1")
                txtNum2.Valor = Rs("NUMLIBRE2")
                txtNum3.Valor = Rs("NUMLIBRE3")
                txtNum4.Valor = Rs("NUMLIBRE4")
                txtNum5.Valor = Rs("NUMLIBRE5")

                If Not Rs("TXTLIBRE1") Is DBNull.Value Then txtTxt1.Texto = Rs("TXTLIBRE1")
                If Not Rs("TXTLIBRE2") Is DBNull.Value Then txtTxt2.Texto = Rs("TXTLIBRE2")
                If Not Rs("TXTLIBRE3") Is DBNull.Value Then txtTxt3.Texto = Rs("TXTLIBRE3")
                If Not Rs("TXTLIBRE4") Is DBNull.Value Then txtTxt4.Texto = Rs("TXTLIBRE4")
                If Not Rs("TXTLIBRE5") Is DBNull.Value Then txtTxt5.Texto = Rs("TXTLIBRE5")

                chkBool1.Checked = Rs("BOOLLIBRE1")
                chkBool2.Checked = Rs("BOOLLIBRE2")

                ' Currency is only read when the currency label is shown. "MN" selects index 0,
                ' any other code selects index 1, and a NULL value falls back to index 0.
                If lblMoneda.Visible Then
                    If Not Rs("MONEDA") Is DBNull.Value Then
                        If Rs("MONEDA") = "MN" Then
                            cboMoneda.SelectedIndex = 0
                        Else
                            cboMoneda.SelectedIndex = 1
                        End If
                    Else
                        cboMoneda.SelectedIndex = 0
                    End If
                End If

                ' The SAT product/service key and unit key are only loaded when CFDI33 is on. Each
                ' lookup routine is called only after its text box has received a non-NULL value.
                If CFDI33 Then

                    If Not Rs("CLAVEPRODSERV") Is DBNull.Value Then
                        txtIdentificacion.Texto = Rs("CLAVEPRODSERV")
                        DameIdentificacion()
                    End If

                    If Not Rs("CLAVEUNIDAD") Is DBNull.Value Then
                        txtClaveUnidad.Texto = Rs("CLAVEUNIDAD")
                        DameUnidad()
                    End If
                End If

                ' With size/color enabled, one of four radio buttons is chosen from the two flags.
                ' Only the no-size-no-color case makes the adjustment and entry/exit buttons
                ' visible here. Without size/color, their visibility follows the inventoried check
                ' box instead.
                If TallaColor Then
                    If Rs("TALLA") = False And Rs("COLOR") = False Then
                        radSin.Checked = True
                        cmdAjuste.Visible = True
                        cmdEntSal.Visible = True
                    ElseIf Rs("TALLA") = True And Rs("COLOR") = False Then
                        radTallas.Checked = True
                    ElseIf Rs("TALLA") = False And Rs("COLOR") = True Then
                        radColores.Checked = True
                    ElseIf Rs("TALLA") = True And Rs("COLOR") = True Then
                        radTallaColor.Checked = True
                    End If
                Else
                    If chkInventariable.Checked Then
                        cmdAjuste.Visible = True
                        cmdEntSal.Visible = True
                    Else
                        cmdAjuste.Visible = False
                        cmdEntSal.Visible = False
                    End If
                End If

                'Recuperar la imágen
                If Imagen Then
                    ' Any failure here swaps in the placeholder picture from imgNot. This includes
                    ' a NULL IMAGEN column failing the cast to Byte() and bytes that are not a
                    ' valid image.
                    Try
                        'obtiene la imagen
                        Dim MyImage() As Byte
                        MyImage = Rs("IMAGEN")
                        Dim Img As Image

                        'crea un Memory Stream con la imagen almacenada en la base de datos
                        Using mstream As New MemoryStream(MyImage, 0, MyImage.Length)
                            'escribe la imagen en el Stream
                            mstream.Write(MyImage, 0, MyImage.Length)
                            ' The decoded image is copied into a new Bitmap, because an image from
                            ' Image.FromStream needs its stream kept open. The copy stays usable
                            ' after both Using blocks dispose the stream and the temporary image.
                            Using tmpImg As Image = Image.FromStream(mstream, True)
                                Img = New Bitmap(tmpImg)
                            End Using
                        End Using

                        'carga la imagen en el control imagen
                        Img1.Image = Img

                    Catch ex As Exception
                        'si la imágen está corrupta la sustituye por la de 'No se encontre la imagen del producto'
                        Img1.Image = imgNot.Image
                    End Try
                End If 'if imagen

                'ahora trae los productos que integran la presentacion

                Dim dtPresenta As New DataTable
                Dim dt2 As New DataTable

                ' Presentations join PRESENTACIONES.CODIGOCOMP to INVENTARIO to show each
                ' component's description, ordered by component code. btnPresentaciones_Click
                ' repeats this exact query after the dialog saves changes.
                dt2 = Conn.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, " _
                        & "dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CONTENIDO FROM         " _
                        & "dbo.PRESENTACIONES INNER JOIN  dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = " _
                        & "dbo.INVENTARIO.CODIGO  WHERE  dbo.PRESENTACIONES.CODIGO = '" _
                        & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.CODIGO", cnn)
                gridPresentaciones.DataSource = dt2
                gridPresentaciones.Refresh()


                'En caso de que el producto sea un kitt
                If Kitts Then

                    Dim dt4 As New DataTable

                    dt4 = Conn.LeerSQL("SELECT        TOP (100) PERCENT dbo.KITTS.CODIGO, dbo.KITTS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION " _
                            & "FROM  dbo.INVENTARIO INNER JOIN  dbo.KITTS ON dbo.INVENTARIO.CODIGO = dbo.KITTS.CODIGO  " _
                            & "WHERE  dbo.KITTS.CODIGOPADRE = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.DESCRIPCION", cnn)

                    Dim row As DataRow
                    ' The kit grid is cleared first, so loading the form again does not duplicate
                    ' parts. Each child row is then written to the row just added (Rows.Count -
                    ' 1).
                    gridKitt.Rows.Clear()
                    For Each row In dt4.Rows
                        gridKitt.Rows.Add()
                        Dim r As Integer
                        r = gridKitt.Rows.Count - 1

                        gridKitt("CODIGO", r).Value = row("Codigo")
                        gridKitt("DESCRIPCION", r).Value = row("Descripcion")
                        gridKitt("CANTIDAD", r).Value = row("Cantidad")

                    Next row
                End If

                If Lotes Then

                    Dim dtLotes As New DataTable

                    ' Lots are ordered by expiry date ascending, so the lot that expires first is
                    ' at the top.
                    dtLotes = Conn.LeerSQL("SELECT FECHA, LOTE, CADUCIDAD, CANTIDAD, PENDIENTES FROM LOTES WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' ORDER BY CADUCIDAD ASC", cnn)

                    gridLotes.DataSource = dtLotes
                    gridLotes.Refresh()

                    ' The column formats are set after the DataSource assignment, because the
                    ' FECHA and CADUCIDAD columns only exist once the grid is bound.
                    gridLotes.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                    gridLotes.Columns("CADUCIDAD").DefaultCellStyle.Format = "dd/MMM/yy"

                End If

            End If

            cnn.Close()

            ' The bitácora tab is shown and refreshed only when the access check passes and the
            ' BITACORA table exists in the database.
            If Acceso.Acceso(483, False, "") Then
                If Conn.existeTabla("BITACORA") Then
                    tabControl.ShowTabPage(tabBitacora)
                    RefreshBitacora()
                End If
            End If

            UtilReal()

            If Editar Then
                KardexInicial()
            End If

        End If 'editar

    End Sub

#End Region

    ''' <summary>
    ''' Scans the items in order and selects the first one equal to Buscar, then returns True. For
    ''' example, with items "A","B","C" and Buscar "B", it selects index 1 and returns True. With no
    ''' match, or an empty combo, it returns False and leaves SelectedIndex unchanged.
    ''' </summary>
    Function BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String) As Boolean

        BuscaEnCombo = False

        For I As Integer = 0 To objCombo.Items.Count - 1
            ' Each item is compared with = against the String Buscar, so the items are expected to
            ' be convertible to text.
            If Buscar = objCombo.Items.Item(I) Then
                BuscaEnCombo = True
                objCombo.SelectedIndex = I
                Exit For
            End If
        Next

    End Function


    Private Sub txtObservaciones_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObservaciones.GotFocus
        ' Selects the whole observations text on focus, so typing replaces it.
        txtObservaciones.Select(0, txtObservaciones.Text.Length)
    End Sub

    Private Sub chkBase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBase.CheckedChanged

    End Sub

    ''' <summary>
    ''' Opens the presentations dialog with the current code and description. The grid is re-queried
    ''' only when the dialog reports Ok. Canceling, or failing to connect, leaves the grid as it
    ''' was.
    ''' </summary>
    Private Sub btnPresentaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPresentaciones.Click

        Dim frmPre As New frmPresentaciones

        frmPre.Codigo = txtCodigo.Texto
        frmPre.Descripcion = txtDescripcion.Texto

        frmPre.ShowDialog()

        If frmPre.Ok = False Then Exit Sub

        Dim Conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        'ahora trae los productos que integran la presentacion

        If Not Conn.Conexion(cnn) Then
            Exit Sub
        End If

        Dim dtPresenta As New DataTable

        ' The query filters on the Codigo field rather than txtCodigo.Texto; while editing, the
        ' text box was filled from that same field.
        dtPresenta = Conn.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, " _
                    & "dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CONTENIDO FROM         " _
                    & "dbo.PRESENTACIONES INNER JOIN  dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = " _
                    & "dbo.INVENTARIO.CODIGO  WHERE  dbo.PRESENTACIONES.CODIGO = '" _
                    & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.CODIGO", cnn)
        cnn.Close()

        gridPresentaciones.DataSource = dtPresenta
        gridPresentaciones.Refresh()

    End Sub

    Private Sub gridAlternos_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridAlternos.CellBeginEdit
        Select Case gridAlternos.Columns(e.ColumnIndex).Name

            Case "CODALTERNO"

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the línea list from the distinct LINEA values in INVENTARIO, then re-selects the
    ''' previous text when it is still in the list. When the POSTOUCH or TOUCH key in Conf.ini is
    ''' set, lines from the LINEAS table are appended as well.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click

        'Configuración del CnnStrConfig
        Dim Cnn As New SqlClient.SqlConnection
        Dim Conn As New clsConexiones.clsConexiones

        If Not Conn.Conexion(Cnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If

        ' Only the helper object is released; the SqlConnection it opened stays open and is used
        ' for the readers below.
        Conn = Nothing

        'creamos el comando sql
        Dim cmm As SqlClient.SqlCommand
        Dim sql As String
        sql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        cmm = New SqlClient.SqlCommand(sql, Cnn)

        'Abrimos el Datareader
        Dim drd As SqlClient.SqlDataReader
        drd = cmm.ExecuteReader()

        Dim sSelect As String
        Dim Touch As Boolean

        ' The current text is saved before Items.Clear() wipes it, so it can be re-selected
        ' afterwards.
        sSelect = cboLinea.Text

        cboLinea.Items.Clear()

        While drd.Read
            If drd.Item(0) Is DBNull.Value Then
            Else
                cboLinea.Items.Add(drd.Item(0))
                ' Setting index 0 on each add ensures the first line is selected whenever at least
                ' one exists. BuscaEnCombo then moves the selection to the saved value if it is
                ' found.
                cboLinea.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboLinea, sSelect)

        ' The first reader must be closed before the second ExecuteReader on the same connection,
        ' because a SqlConnection allows one open reader at a time by default.
        drd.Close()

        Touch = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)

        If Touch Or ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False) Then

            sql = "SELECT LINEA FROM LINEAS ORDER BY LINEA"
            cmm = New SqlClient.SqlCommand(sql, Cnn)

            'Abrimos el Datareader
            drd = cmm.ExecuteReader()

            While drd.Read
                If drd.Item(0) Is DBNull.Value Then
                Else
                    ' LINEAS rows are appended after the INVENTARIO lines without clearing the
                    ' combo, so both sources appear in the list.
                    cboLinea.Items.Add(drd.Item(0))
                    cboLinea.SelectedIndex = 0
                End If
            End While

            BuscaEnCombo(cboLinea, sSelect)

            drd.Close()

        End If


        Cnn.Close()

    End Sub

    ''' <summary>
    ''' Same rebuild as the línea refresh, but for MARCA from INVENTARIO only, with no extra source
    ''' table. NULL brands are skipped and the previously shown brand is re-selected when still
    ''' present.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click

        'Configuración del CnnStrConfig
        Dim Cnn As New SqlClient.SqlConnection
        Dim Conn As New clsConexiones.clsConexiones

        If Not Conn.Conexion(Cnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If

        Conn = Nothing

        'creamos el comando sql
        Dim cmm As SqlClient.SqlCommand
        Dim sql As String
        sql = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        cmm = New SqlClient.SqlCommand(sql, Cnn)

        'Abrimos el Datareader
        Dim drd As SqlClient.SqlDataReader
        drd = cmm.ExecuteReader()

        Dim sSelect As String

        sSelect = cboMarca.Text

        cboMarca.Items.Clear()

        While drd.Read
            If drd.Item(0) Is DBNull.Value Then
            Else
                cboMarca.Items.Add(drd.Item(0))
                cboMarca.SelectedIndex = 0
            End If
        End While

        BuscaEnCombo(cboMarca, sSelect)

        drd.Close()
        Cnn.Close()

    End Sub

End Class
