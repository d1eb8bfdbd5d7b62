' Prepares the inventory item form when it loads. It reads feature switches from Conf.ini and
' custom field captions from Libres.ini. It then hides tabs and controls according to those
' switches, to the Editar flag and to numbered permission checks through Acceso.Acceso. It also
' builds the status and unit lists and the kit and combo grid columns. Only after all of that does
' it call CargaEsquemas and CargarValores. Several of the values it stores, such as CFDI33,
' Imagen, Kitts, Lotes, gloPromedio and TallaColor, are class-level state that other handlers of
' the form can read.
Imports System.Data.SqlClient
Imports System.Data.Sql
Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    Private Sub frmInventario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TipoCasc1 As Boolean

        ' Every Conf.ini read passes the file path, a section, a key and a last argument that is
        ' used when the key is absent, so a missing key here leaves the cascade button hidden.
        TipoCasc1 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CASCADA", False)
        CFDI33 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False)
        Imagen = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMAGEN", False)
        ' The image button and picture box appear only when IMAGEN is set. The button is also
        ' disabled unless the form is in edit mode.
        btnImagen.Visible = Imagen
        Img1.Visible = Imagen
        btnImagen.Enabled = Editar
        If Imagen = True Then Img1.Image = imgNot.Image
        Kitts = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KITTS", False)
        Lotes = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", False)
        Dim Touch As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)
        txtTxt1.ButtonVisible = Touch
        btnCascada.Visible = TipoCasc1
        chkUtil1.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL1", True)
        chkUtil2.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL2", True)
        chkUtil3.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL3", True)
        chkUtil4.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL4", True)
        chkUtil5.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL5", True)
        chkUtil6.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL6", True)
        chkUtil7.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL7", True)
        chkUtil8.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL8", True)

        ' When Libres.ini lacks a key, the last argument becomes the label text, so each free
        ' field keeps a generic caption such as LibreNum1.
        lblLibreNum1.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM1", "LibreNum1")
        lblLibreNum2.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM2", "LibreNum2")
        lblLibreNum3.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM3", "LibreNum3")
        lblLibreNum4.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM4", "LibreNum4")
        lblLibreNum5.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRENUM5", "LibreNum5")
        lblLibreTxt1.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT1", "LibreTxt1")
        lblLibreTxt2.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT2", "LibreTxt2")
        lblLibreTxt3.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT3", "LibreTxt3")
        lblLibreTxt4.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT4", "LibreTxt4")
        lblLibreTxt5.Text = ObtenerDatosIni(AppPath() & "\Libres.ini", "LIBRESINV", "LIBRETXT5", "LibreTxt5")

        tabControl.HideTabPage(tabBitacora)
        tabControl.HideTabPage(tabMulti)
        ' The kits and lots tabs are removed unless their switches are on, and the lot button
        ' below follows the same LOTES value.
        If Not Kitts Then tabControl.HideTabPage(tabKitts)
        If Not Lotes Then tabControl.HideTabPage(tabLotes)

        ' PROMEDIO is read here with False as its last argument and again further down with True.
        ' If the key is missing, the pivot-cost controls stay visible while the average-cost
        ' option is checked.
        gloPromedio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", False)
        gridKitt.Columns.Add("CODIGO", "CODIGO")
        gridKitt.Columns.Add("DESCRIPCION", "DESCRIPCION")
        gridKitt.Columns.Add("CANTIDAD", "CANTIDAD")
        ' The description column is made three times as wide as the code column, so a 100 px code
        ' column gives a 300 px description.
        gridKitt.Columns.Item(1).Width = gridKitt.Columns.Item(0).Width * 3

        Dim Cien As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CIEN", False)
        If Cien Then txtDescripcion.MaxCaracteres = 255
        btnLote.Visible = Lotes
        If CFDI33 Then
            groupSAT.Visible = True
            If Not Editar Then
            End If
        End If

        ' A single failed permission check hides three things at once: the warehouse tab, the
        ' costs group and the schemes panel.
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
            btnCostoProm.Visible = Acceso.Acceso(490, False, "")
        Else
            tabControl.HideTabPage(tabBitacora)
            btnKittAdd.Enabled = False
            btnKittDel.Enabled = False
        End If

        ' These two buttons start out gated by one permission, but a read-only form disables them
        ' further down whatever this check returns.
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
        ' The default unit is set before the custom units are appended, so index 0 is still PZA.
        cboUmedida.SelectedIndex = 0

        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Tabla As New DataTable
        Dim Cnn As New SqlConnection
        Conexiones.Conexion(Cnn)
        ' The NOT IN list matches the twelve built-in units added above and DISTINCT returns each
        ' custom unit once, so no entry appears twice. The rows are already held in the DataTable,
        ' which is why the connection can be closed before the loop.
        Tabla = Conexiones.LeerSQL("SELECT DISTINCT UMEDIDA FROM INVENTARIO WHERE UMEDIDA NOT IN('PZA','EXH','CAJA','KG','BULTO','PAQUETE','COSTAL','METRO','TONELADA','M2','COMBO','NA')", Cnn)
        Cnn.Close()
        For Each Fila As DataRow In Tabla.Rows
            cboUmedida.Items.Add(Fila(0))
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

        If gloPromedio Then
            radCtoPivote.Visible = False
            txtCtoPivote.Visible = False
            lblCapturado.Visible = False
            txtCtoPivote2.Visible = False
            lblCapturado2.Visible = False
        End If

        ' Exactly one cost-method radio button ends up checked, since Prom is either true or
        ' false.
        Dim Prom As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMEDIO", True)
        If Prom Then
            radCtoPromedio.Checked = True
        ElseIf Not Prom Then
            radCtoPivote.Checked = True
        End If
        txtIVA.Valor = CDbl(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IVADEFAULT", 0))
        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        ' With sizes and colours enabled, the sizes panel is shown and the adjustment and
        ' entry/exit buttons are hidden.
        panelTallas.Visible = TallaColor
        cmdAjuste.Visible = Not TallaColor
        cmdEntSal.Visible = Not TallaColor
        ' CargaEsquemas and CargarValores run only after every list, column and visibility setting
        ' above is in place.
        CargaEsquemas()
        CargarValores()

        ' Only edit mode maps Escape to the close button. Read-only mode switches off movement,
        ' kardex, date and alternate-code controls.
        If Editar Then
            CancelButton = btnCerrar
        ElseIf Not Editar Then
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
        Catch ex As Exception
        End Try
    End Sub
End Class
