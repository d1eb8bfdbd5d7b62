' Fills the touch inventory form with one stored item and its related lists when the form is in
' edit mode. CargarValores drives the load: it reads the item's alternate codes, its INVENTARIO
' row, presentations, kit parts and lots, then fills the line, brand and location combos through
' LlenaLinea. BuscaEnCombo selects a combo entry by exact text and is reused for units, price
' classes, lines, brands and locations. The presentations grid is reloaded whenever the
' presentations dialog closes with Ok. Each routine opens its own SqlConnection through
' clsConexiones and closes it when done.
Imports System.Data.SqlClient
Imports clsAccesos.clsAccesos
Imports clsCrearTablas.clsCrearTablas
Imports clsFiltroVistas.clsFiltroVistas
Imports clsMensaje.clsMensaje
Imports ExtControls.ExtTextBox
Imports clsConexiones.clsConexiones
Imports clsProveedores.clsProveedores
Imports clsProcesosInventario.clsProcesosInventario

Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless Editar is set, so the Editar checks further down always hold. It resets
    ''' OK and CodAlternoEditado, then sets the date range from January 1 of the current year to
    ''' DameFecha().
    ''' </summary>
    Private Sub CargarValores()
        If Not Editar Then Exit Sub

        OK = False
        CodAlternoEditado = False
        txtFechaI.Fecha = "01/01/" & Year(Now)
        txtFechaF.Fecha = DameFecha()

        Dim cn As New clsConexiones.clsConexiones
        Dim db As New System.Data.SqlClient.SqlConnection
        ' If no connection can be opened, the method returns and every control keeps its
        ' design-time value.
        If Not cn.Conexion(db) Then Exit Sub

        'Cargamos códigos alternos

        If Editar Then
            Dim SelAlternos As String = "Select CODALTERNO, EQUIVALENCIA  FROM ALTERNOS WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'"
            Dim DTAlternos As New DataTable
            DTAlternos = cn.LeerSQL(SelAlternos, db)
            Dim i As Integer = 0
            Dim drAlterno As DataRow
            ' The counter i tracks the row that Rows.Add just created, so each ALTERNOS row fills
            ' one new grid row in query order.
            For Each drAlterno In DTAlternos.Rows
                gridAlternos.Rows.Add()
                gridAlternos.Item("CODALTERNO", i).Value = drAlterno("CODALTERNO")
                gridAlternos.Item("EQUIVALENCIA", i).Value = drAlterno("EQUIVALENCIA")
                i += 1
            Next
        End If
        db.Close()

        If Editar Then
            ' Only the first matching row is used; if the code is not found, every control below
            ' stays as it is.
            Dim DtInve As DataTable = cn.Leer("Inventario", "Codigo", Codigo, db, "", "", "", "", "")

            If DtInve.Rows.Count > 0 Then
                Dim dr As DataRow
                dr = DtInve.Rows(0)

                txtCodigo.Texto = dr("CODIGO")
                txtCodigo.Enabled = False
                txtExistencia.Valor = dr("EXISTENCIA")
                txtDescripcion.Texto = dr("DESCRIPCION")
                If dr("CODIGO2") IsNot DBNull.Value Then txtCodigo2.Texto = dr("CODIGO2")
                txtPrecio1.Valor = dr("PRECIO1")
                txtPrecio2.Valor = dr("PRECIO2")
                txtPrecio3.Valor = dr("PRECIO3")
                txtPrecio4.Valor = dr("PRECIO4")
                txtPrecio5.Valor = dr("PRECIO5")
                txtPrecio6.Valor = dr("PRECIO6")
                txtPrecio7.Valor = dr("PRECIO7")
                txtPrecio8.Valor = dr("PRECIO8")
                P1 = dr("PRECIO1")
                P2 = dr("PRECIO2")
                P3 = dr("PRECIO3")
                P4 = dr("PRECIO4")
                P5 = dr("PRECIO5")
                P6 = dr("PRECIO6")
                P7 = dr("PRECIO7")
                P8 = dr("PRECIO8")
                Costo_Prom = dr("COSTO_PROM")
                ' Costo_Prom and Descripcion keep the loaded cost and description in form-level
                ' fields as well as in the text boxes.
                Descripcion = dr("DESCRIPCION")

                ' If the stored unit is not already in the list, it is appended and selected, so a
                ' unit missing from the catalog still shows.
                If Not BuscaEnCombo(cboUmedida, dr("UMEDIDA")) Then
                    cboUmedida.Items.Add(dr("UMEDIDA"))
                    cboUmedida.SelectedIndex = cboUmedida.Items.Count - 1
                End If

                If dr("UNIDAD_BASE") = True Then
                    chkBase.Checked = True
                Else
                    chkBase.Checked = False
                End If


                ' Only TIPO "I" marks the item as inventoried; any other type also disables the
                ' entry/exit and adjustment buttons.
                If dr("TIPO") = "I" Then
                    chkInventariable.Checked = True
                Else
                    chkInventariable.Checked = False
                    cmdEntSal.Enabled = False
                    cmdAjuste.Enabled = False
                End If

                If dr("UNIDAD_CMPA") = True Then
                    chkUCompra.Checked = True
                Else
                    chkUCompra.Checked = False
                End If

                If dr("UNIDAD_VTA") = True Then
                    chkUVenta.Checked = True
                Else
                    chkUVenta.Checked = False
                End If

                ' LlenaLinea rebuilds the line, brand and location combos and selects this item's
                ' values; a null location is passed as an empty string, which BuscaEnCombo treats
                ' as "select nothing".
                If dr("UBICACION") IsNot DBNull.Value Then
                    LlenaLinea(dr("LINEA"), dr("MARCA"), dr("UBICACION"))
                Else
                    LlenaLinea(dr("LINEA"), dr("MARCA"), "")
                End If

                ' The classification combo is cleared and holds only this item's own value.
                cboClasificacion.Items.Clear()
                cboClasificacion.Items.Add(dr("CLASIFICACION"))
                cboClasificacion.SelectedIndex = 0

                ' The BuscaEnCombo result is ignored: if the price class is not in the list, the
                ' combo keeps its current selection.
                If dr("CLAS_PRECIOS") IsNot DBNull.Value Then
                    BuscaEnCombo(cboClasPrecios, dr("CLAS_PRECIOS"))
                End If

                txtProveedor.Texto = dr("PROVEEDOR")
                If dr("ROTACION") IsNot DBNull.Value Then txtRotacion.Texto = dr("ROTACION")
                txtStockMin.Valor = dr("STOCK_MIN")
                txtStockMax.Valor = dr("STOCK_MAX")
                txtDiasStockMin.Valor = dr("DIAS_STOCK_MIN")
                txtDiasStockMax.Valor = dr("DIAS_STOCK_MAX")
                txtCtoProm.Valor = dr("COSTO_PROM")
                txtCtoProm2.Valor = dr("COSTO_PROM")
                txtUltCto.Valor = dr("ULT_COSTO")
                txtUltCto2.Valor = dr("ULT_COSTO")
                txtCtoPivote.Valor = dr("CTO_PIVOTE")
                txtCtoPivote2.Valor = dr("CTO_PIVOTE")

                If dr("OBSERVACIONES") IsNot DBNull.Value Then txtObservaciones.Text = dr("OBSERVACIONES")
                txtIVA.Valor = dr("P_IVA")
                txtIEPS.Valor = dr("P_IEPS")

                txtTSurtido.Valor = dr("T_SURT")

                If dr("RESPONSABLE") IsNot DBNull.Value Then txtResponsable.Texto = dr("RESPONSABLE")

                If dr("VENTAS_DIARIAS") IsNot DBNull.Value Then txtVtasDiarias.Valor = dr("VENTAS_DIARIAS")
                ' Days of stock equals existence divided by daily sales, rounded to one decimal,
                ' and is skipped when daily sales are zero. Example: 25 / 4 = 6.25, which
                ' Math.Round's default banker's rounding turns into 6.2.
                If txtVtasDiarias.Valor <> 0 Then txtDiasStock.Valor = Math.Round(txtExistencia.Valor / txtVtasDiarias.Valor, 1)

                ' Status "A" selects the first entry; any other value selects the second.
                If dr("STATUS") = "A" Then
                    cboStatus.SelectedIndex = 0
                Else
                    cboStatus.SelectedIndex = 1
                End If

                txtVtasAcumCant.Valor = dr("VTAS_ACUMULADAS_CANT")
                txtVtasAcumMonto.Valor = dr("VTAS_ACUMULADAS_MONTO")
                txtCmpasAcumCant.Valor = dr("CMPAS_ACUMULADAS_CANT")
                txtCmpasAcumMonto.Valor = dr("CMPAS_ACUMULADAS_MONTO")

                txtPendxSurtir.Valor = dr("PENDXSURTIR")
                txtPendxRecibir.Valor = dr("PENDXRECIBIR")

                If dr("FECHA_ALTA") IsNot DBNull.Value Then txtFechaAlta.Fecha = dr("FECHA_ALTA")
                If dr("FECHA_ULT_VTA") IsNot DBNull.Value Then txtFechaUltVta.Fecha = dr("FECHA_ULT_VTA")
                If dr("FECHA_ULT_CMPA") IsNot DBNull.Value Then txtFechaUltCmpa.Fecha = dr("FECHA_ULT_CMPA")

                txtUtil1.Valor = dr("UTIL1")
                txtUtil2.Valor = dr("UTIL2")
                txtUtil3.Valor = dr("UTIL3")
                txtUtil4.Valor = dr("UTIL4")
                txtUtil5.Valor = dr("UTIL5")
                txtUtil6.Valor = dr("UTIL6")
                txtUtil7.Valor = dr("UTIL7")
                txtUtil8.Valor = dr("UTIL8")

                txtNum1.Valor = dr("NUMLIBRE1")
                txtNum2.Valor = dr("NUMLIBRE2")
                txtNum3.Valor = dr("NUMLIBRE3")
                txtNum4.Valor = dr("NUMLIBRE4")
                txtNum5.Valor = dr("NUMLIBRE5")


                ' TXTLIBRE1 doubles as an image name: the picture is loaded from
                ' AppPath\Imagen\<value>.png when that file exists, otherwise the imgNot
                ' placeholder is shown.
                If dr("TXTLIBRE1") IsNot DBNull.Value Then
                    txtTxt1.Texto = dr("TXTLIBRE1")
                    Dim Archivo As String = AppPath() & "\Imagen\" & txtTxt1.Texto & ".png"
                    Dim ArchivoExiste As Boolean = System.IO.File.Exists(Archivo)
                    If ArchivoExiste Then
                        Img1.Image = Image.FromFile(Archivo.Replace("\", IO.Path.DirectorySeparatorChar))
                    Else
                        Img1.Image = imgNot.Image
                    End If
                Else
                    Img1.Image = imgNot.Image
                End If

                If dr("TXTLIBRE2") IsNot DBNull.Value Then txtTxt2.Texto = dr("TXTLIBRE2")
                If dr("TXTLIBRE3") IsNot DBNull.Value Then txtTxt3.Texto = dr("TXTLIBRE3")
                If dr("TXTLIBRE4") IsNot DBNull.Value Then txtTxt4.Texto = dr("TXTLIBRE4")
                If dr("TXTLIBRE5") IsNot DBNull.Value Then txtTxt5.Texto = dr("TXTLIBRE5")

                chkBool1.Checked = dr("BOOLLIBRE1")
                chkBool2.Checked = dr("BOOLLIBRE2")


                ' When the CFDI33 flag is set, each non-null key is placed in its text box before
                ' DameIdentificacion or DameUnidad is called.
                If CFDI33 Then
                    If dr("CLAVEPRODSERV") IsNot DBNull.Value Then
                        txtIdentificacion.Texto = dr("CLAVEPRODSERV")
                        DameIdentificacion()
                    End If
                    If dr("CLAVEUNIDAD") IsNot DBNull.Value Then
                        txtClaveUnidad.Texto = dr("CLAVEUNIDAD")
                        DameUnidad()
                    End If
                End If

                '_____________________________ Tallas y Colores____________________________

                If TallaColor Then
                    ' The four TALLA/COLOR combinations map to one radio button each. Only the
                    ' case with neither size nor color makes the adjustment and entry/exit buttons
                    ' visible here.
                    If dr("TALLA") = False And dr("COLOR") = False Then
                        radSin.Checked = True
                        cmdAjuste.Visible = True
                        cmdEntSal.Visible = True
                    ElseIf dr("TALLA") = True And dr("COLOR") = False Then
                        radTallas.Checked = True
                    ElseIf dr("TALLA") = False And dr("COLOR") = True Then
                        radColores.Checked = True
                    ElseIf dr("TALLA") = True And dr("COLOR") = True Then
                        radTallaColor.Checked = True
                    End If
                ElseIf chkInventariable.Checked = True Then
                    cmdAjuste.Visible = True
                    cmdEntSal.Visible = True
                Else
                    cmdAjuste.Visible = False
                    cmdEntSal.Visible = False
                End If

                ' When the Imagen option is on, a picture stored in the IMAGEN column replaces the
                ' file-based image loaded above.
                If Imagen Then
                    Dim ImgIn As System.Drawing.Image
                    Try
                        Dim Bin() As Byte = dr("IMAGEN")
                        Using MS As New IO.MemoryStream(Bin, 0, Bin.Length)
                            MS.Write(Bin, 0, Bin.Length)
                            ' Copying into a new Bitmap gives an image that does not depend on the
                            ' stream, which GDI+ otherwise needs to keep open for the image's
                            ' lifetime.
                            Using tmpImg As Image = Image.FromStream(MS, True)
                                ImgIn = New Bitmap(tmpImg)
                            End Using
                        End Using
                        Img1.Image = ImgIn
                    Catch ex As Exception
                        Img1.Image = imgNot.Image
                    End Try
                End If

                Dim DtPres, DtBitacora As New DataTable
                ' Presentations are the rows in PRESENTACIONES whose CODIGO is this item, joined
                ' to INVENTARIO through CODIGOCOMP to get each component's description.
                ' btnPresentaciones_Click uses the same query.
                DtPres = cn.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PRESENTACIONES.UMEDIDA, " _
                                    & "dbo.PRESENTACIONES.CONTENIDO FROM         dbo.PRESENTACIONES INNER JOIN " _
                                    & " dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = dbo.INVENTARIO.CODIGO " _
                                    & " WHERE  dbo.PRESENTACIONES.CODIGO = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.CODIGO", db)


                gridPresentaciones.DataSource = DtPres
                gridPresentaciones.Refresh()

                If Kitts Then
                    Dim DtKITT As New DataTable
                    DtKITT = cn.LeerSQL("SELECT        TOP (100) PERCENT dbo.KITTS.CODIGO, dbo.KITTS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION " _
                                    & "FROM  dbo.INVENTARIO INNER JOIN  dbo.KITTS ON dbo.INVENTARIO.CODIGO = " _
                                    & "dbo.KITTS.CODIGO  WHERE  dbo.KITTS.CODIGOPADRE = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.DESCRIPCION", db)

                    ' The kit grid is cleared first, and each new row is addressed as the last
                    ' row, so repeated loads do not accumulate rows.
                    gridKitt.Rows.Clear()
                    Dim dr1 As DataRow
                    For Each dr1 In DtKITT.Rows
                        gridKitt.Rows.Add()
                        Dim r As Integer = gridKitt.Rows.Count - 1
                        gridKitt.Item("CODIGO", r).Value = dr1("Codigo")
                        gridKitt.Item("DESCRIPCION", r).Value = dr1("Descripcion")
                        gridKitt.Item("CANTIDAD", r).Value = dr1("Cantidad")
                    Next
                End If

                If Lotes Then
                    Dim DTVal As New DataTable
                    ' Lots are ordered by expiry date so the earliest-expiring lot is listed
                    ' first.
                    DTVal = cn.LeerSQL("SELECT FECHA, LOTE, CADUCIDAD, CANTIDAD, PENDIENTES FROM LOTES WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' ORDER BY CADUCIDAD ASC", db)
                    gridLotes.DataSource = DTVal
                    gridLotes.Refresh()
                    ' The date formats are set after binding because the FECHA and CADUCIDAD
                    ' columns are generated by the DataSource assignment.
                    gridLotes.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                    gridLotes.Columns("CADUCIDAD").DefaultCellStyle.Format = "dd/MMM/yy"
                End If


            End If

            db.Close()

            ' The log tab is shown only when Acceso.Acceso grants that permission and the BITACORA
            ' table exists.
            If Acceso.Acceso(483, False, "") Then
                If cn.existeTabla("BITACORA") Then
                    RefreshBitacora()
                    tabControl.ShowTabPage(tabBitacora)
                End If


            End If

            ' UtilReal runs even when no row was found; KardexInicial follows it, after all fields
            ' hold the loaded values.
            UtilReal()
            If Editar Then
                KardexInicial()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Selects the first item whose text equals Buscar and returns True. It returns False and
    ''' leaves the selection unchanged when nothing matches or when Buscar is empty. Example:
    ''' searching "PZA" in {"", "KG", "PZA"} selects index 2 and returns True.
    ''' </summary>
    Public Function BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String) As Boolean
        Dim i As Integer
        Dim B As Boolean = False

        If Buscar = "" Then
            Exit Function
        End If

        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items.Item(i) Then
                B = True
                objCombo.SelectedIndex = i
                Exit For
            End If
        Next

        Return B
    End Function

    Private Sub txtObservaciones_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObservaciones.GotFocus
        ' Selecting all the text on focus means typed input replaces the existing note.
        txtObservaciones.Select(0, txtObservaciones.Text.Length)
    End Sub

    Private Sub chkBase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBase.CheckedChanged

    End Sub

    ''' <summary>
    ''' Opens the presentations dialog modally for the current item and reloads the grid only when
    ''' the dialog reports Ok.
    ''' </summary>
    Private Sub btnPresentaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPresentaciones.Click
        Dim Frm As New frmPresentaciones
        Frm.Codigo = txtCodigo.Texto
        Frm.Descripcion = txtDescripcion.Texto
        Frm.ShowDialog()

        If Not Frm.Ok Then Exit Sub

        Dim cn As New clsConexiones.clsConexiones
        Dim db As New SqlConnection
        If Not cn.Conexion(db) Then Exit Sub

        Dim DtPres As New DataTable
        DtPres = cn.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PRESENTACIONES.UMEDIDA, " _
                            & "dbo.PRESENTACIONES.CONTENIDO FROM         dbo.PRESENTACIONES INNER JOIN " _
                            & " dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = dbo.INVENTARIO.CODIGO " _
                            & " WHERE  dbo.PRESENTACIONES.CODIGO = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.CODIGO", db)

        db.Close()

        gridPresentaciones.DataSource = DtPres
        gridPresentaciones.Refresh()

    End Sub

    Private Sub gridAlternos_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridAlternos.CellBeginEdit
        Dim ColName As String

        ColName = gridAlternos.Columns(e.ColumnIndex).Name

        If ColName = "CODALTERNO" Then

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the line, brand and location combos and then reselects the previous values LAnt,
    ''' MAnt and UAnt. If the connection fails, a message is shown and the combos are left
    ''' untouched.
    ''' </summary>
    Private Sub LlenaLinea(ByVal LAnt As String, ByVal MAnt As String, ByVal UAnt As String)
        Dim db As New SqlConnection
        Dim cn As New clsConexiones.clsConexiones
        If cn.Conexion(db) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If

        Dim SQL As String
        Dim Comm As SqlCommand
        Dim DR As SqlDataReader

        SQL = "SELECT LINEA FROM LINEAS ORDER BY LINEA"
        Comm = New SqlCommand(SQL, db)
        cboLinea.Items.Clear()
        ' The line list starts with a blank entry, and it stays selected while catalog lines are
        ' added, so a line that is not found leaves the selection blank.
        cboLinea.Items.Add("")
        cboLinea.SelectedIndex = 0

        DR = Comm.ExecuteReader()

        Do While DR.Read
            If DR(0) IsNot DBNull.Value Then
                cboLinea.Items.Add(DR(0))
                cboLinea.SelectedIndex = 0
            End If
        Loop

        DR.Close()

        ' Lines used in INVENTARIO but missing from the LINEAS catalog are appended. The inner
        ' scan skips any value already present, e.g. catalog {"", "A"} plus inventory {"A", "B"}
        ' gives {"", "A", "B"}.
        SQL = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Comm = New SqlCommand(SQL, db)
        DR = Comm.ExecuteReader()

        Do While DR.Read
            If DR(0) IsNot DBNull.Value Then
                For i As Integer = 0 To cboLinea.Items.Count - 1
                    If cboLinea.Items(i) = DR(0) Then
                        Continue Do
                    End If
                Next
                cboLinea.Items.Add(DR(0))
            End If
        Loop

        BuscaEnCombo(cboLinea, LAnt)

        DR.Close()

        ' Brands come only from the values used in INVENTARIO, with no blank entry. The first
        ' brand is selected by default and replaced only if MAnt is found.
        SQL = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Comm = New SqlCommand(SQL, db)
        DR = Comm.ExecuteReader()
        cboMarca.Items.Clear()

        Do While DR.Read
            If DR(0) IsNot DBNull.Value Then
                cboMarca.Items.Add(DR(0))
                cboMarca.SelectedIndex = 0
            End If
        Loop

        BuscaEnCombo(cboMarca, MAnt)
        DR.Close()

        ' Locations follow the same pattern as brands: distinct non-null values, the first one
        ' selected by default, then UAnt is selected if it is present.
        SQL = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
        Comm = New SqlCommand(SQL, db)
        DR = Comm.ExecuteReader()
        cboUbicacion.Items.Clear()

        Do While DR.Read
            If DR(0) IsNot DBNull.Value Then
                cboUbicacion.Items.Add(DR(0))
                cboUbicacion.SelectedIndex = 0
            End If
        Loop

        DR.Close()

        BuscaEnCombo(cboUbicacion, UAnt)
        db.Close()

    End Sub

End Class
