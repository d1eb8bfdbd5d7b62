' The Load handler sets up the inventory form from settings read from Conf.ini and Libres.ini in
' the application folder. It then applies permission checks through Acceso.Acceso and builds the
' status list, the unit list and the grid columns. Finally it calls CargaEsquemas and
' CargarValores. Editar decides which editing controls, tabs and toolbars stay usable. Imagen,
' Kitts, Lotes, gloPromedio and TallaColor are set here for the rest of the class to read. The
' unit list merges a fixed set of units with any other units already stored in the INVENTARIO
' table.
Imports System.Data.SqlClient

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    Private Sub frmInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each ObtenerDatosIni call names the file, section and key, and passes the value to fall
        ' back on as its last argument; Cascada only drives btnCascada further down.
        Dim Cascada As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", False)
        btnEtiquetas.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ROPA", False)
        chkKardex.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KARDEXINICIAL", True)


        Dim Moneda As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)
        lblMoneda.Visible = Moneda
        cboMoneda.Visible = Moneda
        cboMoneda.SelectedIndex = 0

        ' Imagen shows or hides the image button and picture box, but btnImagen is clickable only
        ' when Editar is set.
        Imagen = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMAGEN", False)
        btnImagen.Visible = Imagen
        Img1.Visible = Imagen
        btnImagen.Enabled = Editar

        If Imagen Then Img1.Image = imgNot.Image
        'verificar si la caja es touch o POSTouch
        Kitts = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KITTS", False)
        Lotes = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", False)
        Dim P As Boolean, I As Boolean
        Dim TOUCH As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)
        P = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)
        'SI EXISTE UN MODULO DE INSUMOS ACTIVO , PERMITIR CAPTURAR KITS
        I = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INSUMO", False)
        If I Then Kitts = True
        ' The button inside txtTxt1 appears when either TOUCH or POSTOUCH is set.
        If TOUCH Or P Then txtTxt1.ButtonVisible = True Else txtTxt1.ButtonVisible = False
        btnCascada.Visible = Cascada

        'utilidades
        chkUtil1.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL1", True)
        chkUtil2.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL2", True)
        chkUtil3.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL3", True)
        chkUtil4.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL4", True)
        chkUtil5.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL5", True)
        chkUtil6.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL6", True)
        chkUtil7.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL7", True)
        chkUtil8.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL8", True)
        'libres
        lblLibreNum1.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM1", "LibreNum1")
        ' Each free-field label takes its caption from Libres.ini, falling back to its own generic
        ' name.
        lblLibreNum2.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM2", "LibreNum2")
        lblLibreNum3.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM3", "LibreNum3")
        lblLibreNum4.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM4", "LibreNum4")
        lblLibreNum5.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM5", "LibreNum5")
        lblLibreTxt1.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT1", "LibreTxt1")
        lblLibreTxt2.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT2", "LibreTxt2")
        lblLibreTxt3.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT3", "LibreTxt3")
        lblLibreTxt4.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT4", "LibreTxt4")
        lblLibreTxt5.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT5", "LibreTxt5")

        ' panelEsquemas is moved into groupCostos at a fixed offset of 110 from its top.
        panelEsquemas.Parent = groupCostos
        panelEsquemas.Left = 0
        panelEsquemas.Top = 110

        'ocultar pestañas
        tabControl.HideTabPage(tabBitacora)
        tabControl.HideTabPage(tabMulti)


        ' This check runs after INSUMO may have forced Kitts on.
        If Not Kitts Then tabControl.HideTabPage(tabKitts)
        If Not Lotes Then tabControl.HideTabPage(tabLotes)
        gloPromedio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", False)

        'columnas kitts
        gridKitt.Columns.Add("CODIGO", "CODIGO")
        gridKitt.Columns.Add("DESCRIPCION", "DESCRIPCION")
        gridKitt.Columns.Add("CANTIDAD", "CANTIDAD")
        ' The description column is made three times as wide as the code column.
        gridKitt.Columns(1).Width = gridKitt.Columns(0).Width * 3
        'columnas de codigos alternos
        gridAlternos.Columns.Add("CODALTERNO", "CODALTERNO")
        gridAlternos.Columns.Add("EQUIVALENCIA", "EQUIVALENCIA")


        Dim Cien As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CIEN", False)
        ' CIEN raises the description length limit to 255 characters.
        If Cien Then txtDescripcion.MaxCaracteres = 255
        btnLote.Visible = Lotes

        If CFDI33 Then
            groupSAT.Visible = True
            If Not Editar Then
            End If
        End If

        ' Without permission 483, the warehouse tab is hidden and the cost group and schemes panel
        ' are both hidden.
        If Not Acceso.Acceso(483, False, "") Then
            tabControl.HideTabPage(tabAlmacen)
            groupCostos.Visible = False
            panelEsquemas.Visible = False
        End If
        If Not Acceso.Acceso(489, False, "") Then
            tabControl.HideTabPage(tabKardex)
        End If

        If Editar Then
            If Not Acceso.Acceso(484, False, "") Then btnAceptar.Enabled = False
            Dim T1 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLAS", False)
            ' Tallas is offered only when TALLAS is set and Codigo has no hyphen; for example,
            ' "ABC-01" keeps the button hidden.
            If T1 And InStr(Codigo, "-") = 0 Then btnTallas.Visible = T1
            btnCostoProm.Visible = Acceso.Acceso(490, False, "")
        Else
            tabControl.HideTabPage(tabBitacora)
            btnKittAdd.Enabled = False
            btnKittDel.Enabled = False
        End If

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
        cboUmedida.SelectedIndex = 0
        Dim D As New clsConexiones.clsConexiones
        Dim UMEDIDA As New DataTable
        Dim cn As New SqlConnection
        D.Conexion(cn)
        ' The NOT IN list matches the units added above, so the stored units are appended without
        ' repeating the fixed ones.
        UMEDIDA = D.LeerSQL("SELECT DISTINCT UMEDIDA FROM INVENTARIO WHERE UMEDIDA NOT IN('PZA','EXH','CAJA','KG','BULTO','PAQUETE','COSTAL','METRO','TONELADA','M2','COMBO','NA')", cn)
        ' The connection is closed once the table is filled, before the rows are walked.
        cn.Close()
        For Each UME As DataRow In UMEDIDA.Rows
            cboUmedida.Items.Add(UME(0))
        Next UME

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

        ' Under average costing, the pivot cost option and its captured-cost fields are hidden.
        If gloPromedio Then
            radCtoPivote.Visible = False
            txtCtoPivote.Visible = False
            lblCapturado.Visible = False
            txtCtoPivote2.Visible = False
            lblCapturado2.Visible = False
        End If

        Dim Prom As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", True)
        If Prom Then
            radCtoPromedio.Checked = True
        ElseIf Not Prom Then
            radCtoPivote.Checked = True
        End If
        ' The IVA field starts from IVADEFAULT, or 0 when that setting gives nothing else.
        txtIVA.Valor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IVADEFAULT", 0)
        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        panelTallas.Visible = TallaColor
        ' With tallas/colores enabled, panelTallas replaces the adjustment and entry/exit buttons.
        cmdAjuste.Visible = Not TallaColor
        cmdEntSal.Visible = Not TallaColor

        ' Both loaders run only after the combos, grid columns and visibility above are in place.
        CargaEsquemas()
        CargarValores()
        If Editar Then Me.CancelButton = btnCerrar
        ' A non-editing form also loses navigation, kardex dates, movements and alternate-code
        ' editing.
        If Not Editar Then
            btnExist.Visible = False
            toolBarMove.Enabled = False
            ToolKardex.Enabled = False
            txtFechaI.Enabled = False
            txtFechaF.Enabled = False
            cmdEntSal.Enabled = False
            cmdAjuste.Enabled = False
            gridAlternos.Enabled = False
        End If

        Try
            ' When the catalog grid holds a single row, buttons 0, 1, 4 and 5 of the move toolbar
            ' are disabled; any exception while reading the catalog is swallowed and leaves the
            ' toolbar as it was.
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
