' Prepares the inventory item form when it opens. It reads switches from Conf.ini and label
' captions from Libres.ini in the application folder, then uses them and Acceso permission checks
' to show, hide or enable tabs, panels and buttons. It builds the column sets of gridKitt,
' gridAlternos and GridCombo and fills the status and unit-of-measure lists, adding units already
' stored in the INVENTARIO table. The Editar flag splits the load into an edit path and a new-item
' path. The form-level values Kitts, Lotes, gloPromedio and TallaColor are set here before
' CargaEsquemas and CargarValores run, and the catalog grid then decides whether record navigation
' stays enabled.
Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form

    Private Sub frmInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim combo As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", False)
        btnEtiquetas.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ROPA", False)

        ' A missing KARDEXINICIAL key leaves the box checked, because the default passed here is
        ' True.
        chkKardex.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KARDEXINICIAL", True)
        Img1.Image = imgNot.Image
        Kitts = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KITTS", False)
        Lotes = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", False)

        ' Either TOUCH or POSTOUCH being set is enough to show the button on txtTxt1.
        Dim esTouch As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)
        Dim esPosTouch As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)

        If esTouch Or esPosTouch Then
            txtTxt1.ButtonVisible = True
        Else
            txtTxt1.ButtonVisible = False
        End If

        ' Each of the eight utility boxes defaults to checked when its key is absent from the
        ' UTILIDADES section.
        chkUtil1.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL1", True)
        chkUtil2.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL2", True)
        chkUtil3.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL3", True)
        chkUtil4.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL4", True)
        chkUtil5.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL5", True)
        chkUtil6.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL6", True)
        chkUtil7.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL7", True)
        chkUtil8.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL8", True)

        ' When a key is absent, the caption falls back to the generic name passed as the default,
        ' such as LibreNum2.
        lblLibreNum2.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM2", "LibreNum2")
        lblLibreNum3.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM3", "LibreNum3")
        lblLibreNum4.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM4", "LibreNum4")
        lblLibreNum5.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM5", "LibreNum5")

        lblLibreTxt2.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT2", "LibreTxt2")
        lblLibreTxt3.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT3", "LibreTxt3")
        lblLibreTxt4.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT4", "LibreTxt4")
        lblLibreTxt5.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT5", "LibreTxt5")


        tabControl.HideTabPage(tabBitacora)
        tabControl.HideTabPage(tabMulti)
        ' The kits and lots tabs stay visible only when their Conf.ini switches are on; the
        ' bitacora and multi tabs above are hidden unconditionally.
        If Not Kitts Then
            tabControl.HideTabPage(tabKitts)
        End If
        If Not Lotes Then
            tabControl.HideTabPage(tabLotes)
        End If

        gloPromedio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", False)

        gridKitt.Columns.Add("CODIGO", "CODIGO")
        gridKitt.Columns.Add("DESCRIPCION", "DESCRIPCION")
        gridKitt.Columns.Add("CANTIDAD", "CANTIDAD")
        ' The description column is made three times as wide as the code column, whatever that
        ' width is at this point.
        gridKitt.Columns(1).Width = gridKitt.Columns(0).Width * 3


        gridAlternos.Columns.Add("CODALTERNO", "CODALTERNO")
        gridAlternos.Columns.Add("EQUIVALENCIA", "EQUIVALENCIA")

        Dim Cien As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CIEN", False)
        If Cien Then
            ' With CIEN on, the description accepts up to 255 characters; otherwise the control
            ' keeps its designer limit.
            txtDescripcion.MaxCaracteres = 255
        End If

        btnLote.Visible = Lotes

        If CFDI33 = True Then
            groupSAT.Visible = True
        End If

        ' Without permission 483 the user loses the warehouse tab, the cost group and the schemes
        ' panel together.
        If Acceso.Acceso(483, False, "") = False Then
            tabControl.HideTabPage(tabAlmacen)
            groupCostos.Visible = False
            panelEsquemas.Visible = False
        End If

        If Acceso.Acceso(489, False, "") = False Then
            tabControl.HideTabPage(tabKardex)
        End If

        If Editar Then
            If Acceso.Acceso(484, False, "") = False Then
                btnAceptar.Enabled = False
            End If
            Dim TallaColor As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLAS", False)
            ' The sizes button appears only when TALLAS is on and the current Codigo has no dash,
            ' as InStr returns 0 when "-" is not found.
            If TallaColor And InStr(Codigo, "-") = 0 Then btnTallas.Visible = TallaColor
            btnCostoProm.Visible = Acceso.Acceso(490, False, "")
        Else

            tabControl.HideTabPage(tabBitacora)
            ' A new item has no saved code yet, so kit rows cannot be added or removed.
            btnKittAdd.Enabled = False
            btnKittDel.Enabled = False
            LlenaLinea("", "", "")
        End If

        ' Permission 491 controls both the entry/exit and the adjustment buttons.
        cmdEntSal.Enabled = Acceso.Acceso(491, False, "")
        cmdAjuste.Enabled = Acceso.Acceso(491, False, "")

        cboStatus.Items.Add("Activo")
        cboStatus.Items.Add("Descontinuado")
        cboStatus.SelectedIndex = 0

        cboUmedida.Items.Add("PZA")
        cboUmedida.Items.Add("EXH")
        cboUmedida.Items.Add("CAJA")
        cboUmedida.Items.Add("KG")
        cboUmedida.Items.Add("BULTO")
        cboUmedida.Items.Add("PAQUETE")
        cboUmedida.Items.Add("COSTAL")
        cboUmedida.Items.Add("METRO")
        cboUmedida.Items.Add("TONELADA")
        cboUmedida.Items.Add("M2")
        cboUmedida.Items.Add("COMBO")
        cboUmedida.Items.Add("NA")
        ' The twelve fixed units come first, and index 0 makes PZA the default.
        cboUmedida.SelectedIndex = 0

        Dim Con As New clsConexiones.clsConexiones
        Dim dtUM As New DataTable
        Dim cnn As New SqlClient.SqlConnection
        Con.Conexion(cnn)
        ' Only unit names outside the fixed list are fetched, so a stored value such as PZA is not
        ' added twice; DISTINCT removes repeats among the rest.
        dtUM = Con.LeerSQL("SELECT DISTINCT UMEDIDA FROM INVENTARIO WHERE UMEDIDA NOT IN('PZA','EXH','CAJA','KG','BULTO','PAQUETE','COSTAL','METRO','TONELADA','M2','COMBO','NA')", cnn)
        cnn.Close()
        For Each rw As DataRow In dtUM.Rows
            cboUmedida.Items.Add(rw(0))
        Next

        With GridCombo
            .Columns.Add("CANTIDAD", "CANTIDAD")
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("PRECIO1", "PRECIO1")
            .Columns.Add("PRECIO2", "PRECIO2")
            .Columns.Add("PRECIO3", "PRECIO3")
            .Columns.Add("PRECIO4", "PRECIO4")
            .Columns.Add("PRECIO5", "PRECIO5")
            .Columns.Add("PRECIO6", "PRECIO6")
            .Columns.Add("PRECIO7", "PRECIO7")
            .Columns.Add("PRECIO8", "PRECIO8")
        End With

        ' With average costing on, every pivot-cost input and its capture labels are hidden.
        If gloPromedio Then
            radCtoPivote.Visible = False
            txtCtoPivote.Visible = False
            lblCapturado.Visible = False

            txtCtoPivote2.Visible = False
            lblCapturado2.Visible = False
        End If

        Dim CtoProm As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", True)
        If CtoProm Then
            radCtoPromedio.Checked = True
        ElseIf CtoProm = False Then
            radCtoPivote.Checked = True
        End If
        ' IVADEFAULT falls back to "0" when the key is missing.
        txtIVA.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IVADEFAULT", "0")

        'TALLASCOLORES
        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        ' The sizes/colours panel and the stock movement buttons are mutually exclusive.
        panelTallas.Visible = TallaColor
        cmdAjuste.Visible = Not TallaColor
        cmdEntSal.Visible = Not TallaColor

        ' Both loaders run only after the lists, grid columns and visibility switches above are in
        ' place.
        CargaEsquemas()
        CargarValores()

        If Editar Then
            ' Only in edit mode does Esc close the form through btnCerrar.
            CancelButton = btnCerrar
        ElseIf Editar = False Then
            btnExist.Visible = False
            toolBarMove.Enabled = False
            ToolKardex.Enabled = False
            txtFechaI.Enabled = False
            txtFechaF.Enabled = False
            cmdEntSal.Enabled = False
            cmdAjuste.Enabled = False
            gridAlternos.Enabled = False

            Dim esUtilPredef As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "UTILPREDEF", False)
            ' With UTILPREDEF on, a new item starts with utility 1 at 0 and utility 2 at 15.
            If esUtilPredef Then
                txtUtil1.Valor = 0
                txtUtil2.Valor = 15
            End If

        End If

        Try
            ' A catalog grid with exactly one row leaves nowhere to move, so navigation buttons 0,
            ' 1, 4 and 5 are disabled. Any exception while reading the catalog grid is caught and
            ' ignored, so the form still finishes loading.
            If frmCatInventario.Grid.Rows.Count = 1 Then
                toolBarMove.Buttons(0).Enabled = False
                toolBarMove.Buttons(1).Enabled = False
                toolBarMove.Buttons(4).Enabled = False
                toolBarMove.Buttons(5).Enabled = False
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
