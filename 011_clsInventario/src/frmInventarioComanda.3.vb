' Sets up the inventory item form when it loads, taking switches from Conf.ini, captions from
' Libres.ini and permissions from Acceso.Acceso. These decide which tabs, panels, buttons and cost
' controls appear. The load handler adds the grid columns and fills the status and unit lists,
' adding any extra units already stored in INVENTARIO. The flag Editar chooses between editing an
' existing item and preparing a new one. CargaEsquemas and CargarValores run only after all of
' this is in place, and the navigation toolbar is then adjusted from the row count of the catalog
' grid.
Imports System.Data.SqlClient

Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form


    Private Sub frmInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Cascada As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CASCADA", False)
        btnEtiquetas.Visible = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ROPA", False)

        chkKardex.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "KARDEXINICIAL", True)
        Img1.Image = imgNot.Image


        Kitts = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "KITTS", False)
        Lotes = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "LOTES", False)
        Dim Touch As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "TOUCH", False)
        Dim PosTouch As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "POSTOUCH", False)

        ' The text box button is shown when either touch setting is on and hidden when both are
        ' off.
        If Touch Or PosTouch Then txtTxt1.ButtonVisible = True Else txtTxt1.ButtonVisible = False

        chkUtil1.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL1", True)
        chkUtil2.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL2", True)
        chkUtil3.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL3", True)
        chkUtil4.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL4", True)
        chkUtil5.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL5", True)
        chkUtil6.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL6", True)
        chkUtil7.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL7", True)
        chkUtil8.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "UTILIDADES", "UTIL8", True)


        ' Each label falls back to its own placeholder name when the key is missing. For example,
        ' if LIBRENUM2 is absent, lblLibreNum2 shows "LibreNum2".
        lblLibreNum2.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRENUM2", "LibreNum2")
        lblLibreNum3.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRENUM3", "LibreNum3")
        lblLibreNum4.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRENUM4", "LibreNum4")
        lblLibreNum5.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRENUM5", "LibreNum5")
        lblLibreTxt2.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRETXT2", "LibreTxt2")
        lblLibreTxt3.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRETXT3", "LibreTxt3")
        lblLibreTxt4.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRETXT4", "LibreTxt4")
        lblLibreTxt5.Text = ObtenerDatosIni(AppPath() + "\Libres.ini", "LIBRESINV", "LIBRETXT5", "LibreTxt5")

        tabControl.HideTabPage(Me.tabBitacora)
        If Kitts = False Then tabControl.HideTabPage(tabKitts)

        gloPromedio = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "PROMEDIO", False)
        gridKitt.Columns.Add("CODIGO", "CODIGO")
        gridKitt.Columns.Add("DESCRIPCION", "DESCRIPCION")
        gridKitt.Columns.Add("CANTIDAD", "CANTIDAD")
        ' The description column is made three times as wide as the code column. With the default
        ' column width of 100, it becomes 300.
        gridKitt.Columns(1).Width = gridKitt.Columns(0).Width * 3

        gridExtras.Columns.Add("CODIGO", "CODIGO")
        gridExtras.Columns.Add("DESCRIPCION", "DESCRIPCION")
        gridExtras.Columns.Add("CANTIDAD", "CANTIDAD")
        gridExtras.Columns(1).Width = gridExtras.Columns(0).Width * 3

        gridAlternos.Columns.Add("CODALTERNO", "CODALTERNO")
        gridAlternos.Columns.Add("EQUIVALENCIA", "EQUIVALENCIA")

        Dim Cien As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CIEN", False)
        ' Without this flag, the description keeps whatever character limit the control already
        ' has.
        If Cien = True Then txtDescripcion.MaxCaracteres = 255

        btnLote.Visible = Lotes

        If CFDI33 = True Then
            groupSAT.Visible = True
            If Editar = False Then
            End If
        End If

        If Acceso.Acceso(483, False, "") = False Then '483 Pestaña Costos
            tabControl.HideTabPage(tabAlmacen)
            groupCostos.Visible = False
            panelEsquemas.Visible = False
        End If

        If Acceso.Acceso(489, False, "") = False Then '489 Pestaña de Kardex
            tabControl.HideTabPage(tabKardex)
        End If


        If Editar = True Then
            If Acceso.Acceso(484, False, "") = False Then btnAceptar.Enabled = False '484 Actualizar Inventario

            Dim Tallas As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "TALLAS", False)
            ' The sizes button is shown only when the setting is on and the code has no hyphen.
            ' For "ABC-1", InStr returns 4, so the button keeps its current visibility.
            If Tallas And InStr(Codigo, "-") = 0 Then btnTallas.Visible = Tallas
            btnCostoProm.Visible = Acceso.Acceso(490, False, "")

        Else
            tabControl.HideTabPage(tabBitacora)
            btnKittAdd.Enabled = False
            btnKittDel.Enabled = False
            ' Only a new record starts its line list from empty filter values.
            LlenaLinea("", "", "")
        End If

        cmdEntSal.Enabled = Acceso.Acceso(491, False, "")
        cmdAjuste.Enabled = Acceso.Acceso(491, False, "")

        cboStatus.Items.Add("Activo")
        cboStatus.Items.Add("Descontinuado")
        ' Index 0 makes "Activo" the default status.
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
        ' Index 0 makes "PZA" the default unit until loaded values replace it.
        cboUmedida.SelectedIndex = 0

        Dim Conn As New clsConexiones.clsConexiones, dtUmed As New DataTable
        Dim ConnSQL As New SqlConnection
        Conn.Conexion(ConnSQL)
        ' The query leaves out the twelve built-in units, so the loop below adds only units not
        ' already in the list. DISTINCT adds each one once.
        dtUmed = Conn.LeerSQL("SELECT DISTINCT UMEDIDA FROM INVENTARIO WHERE UMEDIDA NOT IN('PZA','EXH','CAJA','KG','BULTO','PAQUETE','COSTAL','METRO','TONELADA','M2','COMBO','NA')", ConnSQL)
        ' The rows are already held in dtUmed, so the connection can close before the loop reads
        ' them.
        ConnSQL.Close()
        For Each r As DataRow In dtUmed.Rows
            Me.cboUmedida.Items.Add(r.Item(0))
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
        ' With average costing on, the pivot cost option and both captured pivot fields are
        ' hidden.
        If gloPromedio = True Then
            radCtoPivote.Visible = False
            txtCtoPivote.Visible = False
            lblCapturado.Visible = False
            txtCtoPivote2.Visible = False
            lblCapturado2.Visible = False
        End If

        ' The radio choice repeats the same PROMEDIO key, but its default here is True, so the
        ' average cost option is checked when the key is absent.
        Dim Promedio As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "PROMEDIO", True)
        If Promedio = True Then
            radCtoPromedio.Checked = True
        ElseIf Promedio = False Then
            radCtoPivote.Checked = True
        End If
        txtIVA.Valor = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "IVADEFAULT", 0)


        TallaColor = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        panelTallas.Visible = TallaColor
        ' Adjustment and entry/exit buttons appear only when the sizes-and-colors panel is hidden,
        ' so only one of the two paths is visible at a time.
        cmdAjuste.Visible = Not TallaColor
        cmdEntSal.Visible = Not TallaColor

        ' Called after the lists, grid columns and IVA default are set, so these controls are
        ' ready when the loaders run.
        CargaEsquemas()
        CargarValores()

        If Editar = True Then
            CancelButton = btnCerrar
        ElseIf Editar = False Then
            ' For a new record, the controls that need an existing item are turned off:
            ' navigation, kardex dates, movements and alternates. This overrides the permission
            ' result assigned to cmdEntSal and cmdAjuste earlier.
            btnExist.Visible = False
            toolBarMove.Enabled = False
            ToolKardex.Enabled = False
            txtFechaI.Enabled = False
            txtFechaF.Enabled = False
            cmdEntSal.Enabled = False
            cmdAjuste.Enabled = False
            gridAlternos.Enabled = False

            Dim Gartevik As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "GARTEVIK", False)
            If Gartevik Then
                ' With this setting on, a new record starts with the first utility at 0 and the
                ' second at 15.
                txtUtil1.Valor = 0
                txtUtil2.Valor = 15
            End If
        End If

        Try
            ' A catalog grid with a single row leaves nothing to move to, so toolbar buttons 0, 1,
            ' 4 and 5 are disabled. Any exception while reading the catalog grid is ignored, so
            ' the form still finishes loading.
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
