' Event handlers for the touch inventory form cover supplier lookup, combo-list refreshes,
' combo-product layout, price calculation, pivot-cost editing, alternate-code deletion and stock
' adjustments. Every list refresh opens its own connection through clsConexiones.Conexion, reads
' one column, skips nulls, and restores the previous text through BuscaEnCombo. Price work runs in
' a fixed order: a scheme selection loads eight margin percentages, btnCalcular_Click turns the
' chosen cost and those margins into prices, then UtilReal derives the real margin of each price.
' Options are read from Conf.ini in the application path on every call, so edits to that file take
' effect without a restart. Adjustment and entry/exit actions go through an object created by
' Tardio and reload the form with CargarValores only when that object reports success.
Imports ClassLibrary1.BarCode.UPCA
Imports System.Drawing.Printing

Imports clsConexiones.clsConexiones
Imports clsAccesos.clsAccesos
Imports clsProcesosInventario.clsProcesosInventario
Imports clsMensaje.clsMensaje
Imports clsProveedores.clsProveedores
Imports System.Data.SqlClient
Imports clsProcedures.clsProcedures
Imports clsReportesInve
Imports clsCrearTablas.clsCrearTablas


Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows the supplier picker created by Tardio and copies its Clave into the field only when
    ''' the picker reports OK. Focus returns to the field whether or not a supplier was chosen.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim oProv As Object = Tardio("clsProveedores.clsProveedores")
        With oProv
            .Mostrar()
            If .OK Then
                txtProveedor.Texto = .Clave
            End If
        End With
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtProveedor_Load(sender As Object, e As EventArgs) Handles txtProveedor.Load

    End Sub

    ''' <summary>
    ''' Reloads the policy keys from POLITICAS into cboPolitica. The same connect, read, clear and
    ''' restore pattern is used by the location, classification and scheme refreshes below.
    ''' </summary>
    Private Sub btnRefreshPoli_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshPoli.Click
        Dim oCnn As New clsConexiones.clsConexiones
        Dim oSqlCnn As New SqlClient.SqlConnection
        Dim dr As SqlClient.SqlDataReader

        ' When Conexion returns False, the handler shows a message and leaves the combo untouched.
        If Not oCnn.Conexion(oSqlCnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oCnn = Nothing

        Dim sqlSTm As String
        sqlSTm = "SELECT CLAVE FROM POLITICAS ORDER BY CLAVE"

        Dim sqlCmd = New SqlClient.SqlCommand(sqlSTm, oSqlCnn)
        dr = sqlCmd.ExecuteReader
        Dim ctmp As String
        ' The typed or selected text is saved before Items.Clear, because clearing the list
        ' discards it. It is handed to BuscaEnCombo once the new rows are in.
        ctmp = cboPolitica.Text
        cboPolitica.Items.Clear()
        Do While dr.Read
            ' Null keys are skipped. SelectedIndex is set to 0 after each added row, so the first
            ' item stays selected until BuscaEnCombo runs. When the query returns no usable rows,
            ' the list is left empty.
            If Not dr(0) Is System.DBNull.Value Then
                cboPolitica.Items.Add(dr(0))
                cboPolitica.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboPolitica, ctmp)
        dr.Close()
        oSqlCnn.Close()
    End Sub

    Private Sub btnAyuda_Click(sender As System.Object, e As System.EventArgs) Handles btnAyuda.Click
        modInventario.AyudaF1("http://ayuda.example/2013/10/campos-del-catalogo-de-inventario.html")
    End Sub

    ''' <summary>
    ''' Checking the box switches the form to combo mode. GridCombo takes the space of the hidden
    ''' general and cost groups. The unit is locked, only the sale-unit box stays checked, and IVA,
    ''' IEPS and all eight prices are zeroed and disabled. Unchecking restores the groups,
    ''' re-enables the unit and tax controls, checks chkBase and sets unit index 0. That branch does
    ''' not change the price fields or the checked state of chkUVenta.
    ''' </summary>
    Private Sub chkCombo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCombo.CheckedChanged
        If chkCombo.Checked Then
            groupGenerales.Visible = False
            groupCostos.Visible = False
            lblPromocion.Visible = False
            cboPolitica.Visible = False
            btnRefreshPoli.Visible = False
            ' The grid is placed where groupGenerales starts and takes the height of groupPrecios,
            ' so it fills the area the hidden group used.
            GridCombo.Top = groupGenerales.Top
            GridCombo.Height = groupPrecios.Height
            GridCombo.Visible = True
            ' The unit is forced to index 10 and the combo is disabled, so the unit cannot change
            ' while combo mode is on.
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
            GridCombo.Visible = False
            groupGenerales.Visible = True
            groupCostos.Visible = True
            lblPromocion.Visible = True
            cboPolitica.Visible = True
            btnRefreshPoli.Visible = True
            chkBase.Enabled = True
            chkBase.Checked = True
            chkUCompra.Enabled = True
            chkUCompra.Enabled = True
            chkUVenta.Enabled = True
            lblIVA.Enabled = True
            txtIVA.Enabled = True
            lblIEPS.Enabled = True
            txtIEPS.Enabled = True
            cboUmedida.SelectedIndex = 0
            cboUmedida.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Refreshes cboUbicacion with the distinct non-null locations already stored in INVENTARIO,
    ''' sorted, and keeps the previous text through BuscaEnCombo.
    ''' </summary>
    Private Sub btnRefreschUbicacion_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreschUbicacion.Click
        Dim oCnn As New clsConexiones.clsConexiones
        Dim oSqlCnn As New SqlClient.SqlConnection
        Dim dr As SqlClient.SqlDataReader

        If Not oCnn.Conexion(oSqlCnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oCnn = Nothing

        Dim sqlSTm As String
        sqlSTm = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"

        Dim sqlCmd = New SqlClient.SqlCommand(sqlSTm, oSqlCnn)
        dr = sqlCmd.ExecuteReader
        Dim ctmp As String
        ctmp = cboUbicacion.Text
        cboUbicacion.Items.Clear()
        Do While dr.Read
            If Not dr(0) Is System.DBNull.Value Then
                cboUbicacion.Items.Add(dr(0))
                cboUbicacion.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboUbicacion, ctmp)
        dr.Close()
        oSqlCnn.Close()
    End Sub

    ''' <summary>
    ''' Refreshes cboClasificacion with the distinct non-null classifications in INVENTARIO, using
    ''' the same pattern as the location refresh.
    ''' </summary>
    Private Sub btnRefreshClasificacion_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshClasificacion.Click
        Dim oCnn As New clsConexiones.clsConexiones
        Dim oSqlCnn As New SqlClient.SqlConnection
        Dim dr As SqlClient.SqlDataReader

        If Not oCnn.Conexion(oSqlCnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oCnn = Nothing

        Dim sqlSTm As String
        sqlSTm = "SELECT DISTINCT(CLASIFICACION) FROM INVENTARIO ORDER BY CLASIFICACION"

        Dim sqlCmd = New SqlClient.SqlCommand(sqlSTm, oSqlCnn)
        dr = sqlCmd.ExecuteReader
        Dim ctmp As String
        ctmp = cboClasificacion.Text
        cboClasificacion.Items.Clear()
        Do While dr.Read
            If Not dr(0) Is System.DBNull.Value Then
                cboClasificacion.Items.Add(dr(0))
                cboClasificacion.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboClasificacion, ctmp)
        dr.Close()
        oSqlCnn.Close()
    End Sub

    ''' <summary>
    ''' Fills cboClasPrecios with the scheme names from ESQ_UTILIDADES. The first SelectedIndex = 0
    ''' on a non-empty list raises cboClasPrecios_SelectedIndexChanged, which loads that scheme's
    ''' margins.
    ''' </summary>
    Private Sub CargaEsquemas()
        Dim oCnn As New clsConexiones.clsConexiones
        Dim oSqlCnn As New SqlClient.SqlConnection
        Dim dr As SqlClient.SqlDataReader

        If Not oCnn.Conexion(oSqlCnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oCnn = Nothing

        Dim sqlSTm As String
        sqlSTm = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"

        Dim sqlCmd = New SqlClient.SqlCommand(sqlSTm, oSqlCnn)
        dr = sqlCmd.ExecuteReader
        Dim ctmp As String
        ctmp = cboClasPrecios.Text
        cboClasPrecios.Items.Clear()
        Do While dr.Read
            If Not dr(0) Is System.DBNull.Value Then
                cboClasPrecios.Items.Add(dr(0))
                cboClasPrecios.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboClasPrecios, ctmp)
        dr.Close()
        oSqlCnn.Close()
    End Sub

    ''' <summary>
    ''' Runs the same query and combo refresh as CargaEsquemas, so the user can reload schemes after
    ''' adding one with btnAdd.
    ''' </summary>
    Private Sub btnClasPrecios_Click(sender As Object, e As EventArgs) Handles btnClasPrecios.Click
        Dim oCnn As New clsConexiones.clsConexiones
        Dim oSqlCnn As New SqlClient.SqlConnection
        Dim dr As SqlClient.SqlDataReader

        If Not oCnn.Conexion(oSqlCnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oCnn = Nothing

        Dim sqlSTm As String
        sqlSTm = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"

        Dim sqlCmd = New SqlClient.SqlCommand(sqlSTm, oSqlCnn)
        dr = sqlCmd.ExecuteReader
        Dim ctmp As String
        ctmp = cboClasPrecios.Text
        cboClasPrecios.Items.Clear()
        Do While dr.Read
            If Not dr(0) Is System.DBNull.Value Then
                cboClasPrecios.Items.Add(dr(0))
                cboClasPrecios.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboClasPrecios, ctmp)
        dr.Close()
        oSqlCnn.Close()
    End Sub

    ''' <summary>
    ''' Shows the existence field only for inventoried items. The adjustment and entry/exit buttons
    ''' follow the checkbox only while Editar is True. Otherwise they keep whatever state they
    ''' already had.
    ''' </summary>
    Private Sub chkInventariable_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInventariable.CheckedChanged
        If chkInventariable.Checked = True Then

            lblExistencia.Visible = True
            txtExistencia.Visible = True

            If Editar = True Then
                cmdAjuste.Enabled = True    ' modifico el 12 06 2013
                cmdEntSal.Enabled = True    ' modifico el 12 06 2013
            End If

        Else
            lblExistencia.Visible = False
            txtExistencia.Visible = False
            If Editar = True Then
                cmdAjuste.Enabled = False   ' modifico el 12 06 2013
                cmdEntSal.Enabled = False   ' modifico el 12 06 2013
            End If

        End If
    End Sub

    ''' <summary>
    ''' Copies the eight margin percentages of the selected scheme into txtUtil1 to txtUtil8.
    ''' </summary>
    Private Sub cboClasPrecios_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClasPrecios.SelectedIndexChanged
        Dim oCnn As New clsConexiones.clsConexiones
        Dim oSqlCnn As New SqlClient.SqlConnection
        Dim dTabla As New DataTable

        If Not oCnn.Conexion(oSqlCnn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If

        ' Single quotes in the scheme name are doubled so the name stays inside the SQL string
        ' literal. Only the first returned row is used.
        dTabla = oCnn.LeerSQL("Select * FROM ESQ_UTILIDADES WHERE ESQUEMA ='" & Replace(cboClasPrecios.Text, "'", "''") & "'", oSqlCnn)
        oSqlCnn.Close()

        ' When no scheme matches, for example if the combo text was typed by hand, all eight
        ' margins become 0. btnCalcular_Click then treats a 0 margin as a zero price.
        If dTabla.Rows.Count > 0 Then
            txtUtil1.Valor = dTabla(0)("PRECIO1")
            txtUtil2.Valor = dTabla(0)("PRECIO2")
            txtUtil3.Valor = dTabla(0)("PRECIO3")
            txtUtil4.Valor = dTabla(0)("PRECIO4")
            txtUtil5.Valor = dTabla(0)("PRECIO5")
            txtUtil6.Valor = dTabla(0)("PRECIO6")
            txtUtil7.Valor = dTabla(0)("PRECIO7")
            txtUtil8.Valor = dTabla(0)("PRECIO8")
        Else
            txtUtil1.Valor = 0
            txtUtil2.Valor = 0
            txtUtil3.Valor = 0
            txtUtil4.Valor = 0
            txtUtil5.Valor = 0
            txtUtil6.Valor = 0
            txtUtil7.Valor = 0
            txtUtil8.Valor = 0
        End If

        oSqlCnn.Close()


    End Sub

    ''' <summary>
    ''' Computes prices 1 to 8 as cost × (1 + margin / 100), rounded to the DECIMALES setting
    ''' (default 1). When no cost radio button is checked, dblCosto stays 0 and every recalculated
    ''' price is 0.
    ''' </summary>
    Private Sub btnCalcular_Click(sender As System.Object, e As System.EventArgs) Handles btnCalcular.Click
        Dim i2Dec As Integer
        i2Dec = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1))
        Dim cIEPS As Double
        Dim cIVA As Double

        Dim dblCosto As Double

        Dim p1 As Double        'PRIMERA UTILIDAD
        Dim p2 As Double        'segunda UTILIDAD
        Dim p3 As Double        'TERCERA UTILIDAD
        Dim p4 As Double        'CUARTA UTILIDAD
        Dim p5 As Double        'QTA UTILIDAD
        Dim p6 As Double        'sEXTA UTILIDAD
        Dim p7 As Double        'SEPTIMA UTILIDAD
        Dim p8 As Double        'OCTAVA UTILIDAD

        Dim lSinIVA As Boolean

        p1 = txtUtil1.Valor
        p2 = txtUtil2.Valor
        p3 = txtUtil3.Valor
        p4 = txtUtil4.Valor
        p5 = txtUtil5.Valor
        p6 = txtUtil6.Valor
        p7 = txtUtil7.Valor
        p8 = txtUtil8.Valor

        ' A margin of 0 is turned into -100, which gives a price of 0 instead of the bare cost.
        ' For example, a cost of 50 with margin 0 gives 0, while a margin of 30 gives 65.
        If p1 = 0 Then
            p1 = -100
        End If

        If p2 = 0 Then
            p2 = -100
        End If

        If p3 = 0 Then
            p3 = -100
        End If

        If p4 = 0 Then
            p4 = -100
        End If

        If p5 = 0 Then
            p5 = -100
        End If

        If p6 = 0 Then
            p6 = -100
        End If

        If p7 = 0 Then
            p7 = -100
        End If

        If p8 = 0 Then
            p8 = -100
        End If

        cIEPS = 0
        cIVA = 0


        cIEPS = txtIEPS.Valor
        cIVA = txtIVA.Valor


        ' The cost base comes from the checked radio button: average cost, last cost, or pivot
        ' cost. Only the pivot cost can be grossed up by taxes.
        If radCtoPromedio.Checked Then
            'carga costo promedio
            dblCosto = txtCtoProm.Valor
            dblCosto = dblCosto
        ElseIf radUltCto.Checked Then
            dblCosto = txtUltCto.Valor
            dblCosto = dblCosto
        ElseIf radCtoPivote.Checked Then

            dblCosto = txtCtoPivote.Valor

            ' When DALVENIA is on and SINIVA is off, the pivot cost is grossed up by IEPS then IVA
            ' before any margin is applied. Example: 100 with IEPS 8 and IVA 16 gives 100 × 1.08 ×
            ' 1.16 = 125.28.
            Dim lDalveniaWelvatro As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)
            If lDalveniaWelvatro Then
                lSinIVA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
                If Not lSinIVA Then
                    dblCosto = dblCosto * (1 + cIEPS / 100) * (1 + cIVA / 100)
                End If
            End If
        End If

        ' Only prices whose chkUtil box is checked are recalculated, and the rest keep their
        ' current values. For example, a cost of 80 with margin 25 and two decimals gives 100.00.
        If chkUtil1.Checked = True Then
            txtPrecio1.Valor = Math.Round(dblCosto * (1 + p1 / 100), i2Dec)
        End If

        If chkUtil2.Checked = True Then
            txtPrecio2.Valor = Math.Round(dblCosto * (1 + p2 / 100), i2Dec)
        End If
        If chkUtil3.Checked = True Then
            txtPrecio3.Valor = Math.Round(dblCosto * (1 + p3 / 100), i2Dec)
        End If
        If chkUtil4.Checked = True Then
            txtPrecio4.Valor = Math.Round(dblCosto * (1 + p4 / 100), i2Dec)
        End If
        If chkUtil5.Checked = True Then
            txtPrecio5.Valor = Math.Round(dblCosto * (1 + p5 / 100), i2Dec)
        End If
        If chkUtil6.Checked = True Then
            txtPrecio6.Valor = Math.Round(dblCosto * (1 + p6 / 100), i2Dec)
        End If
        If chkUtil7.Checked = True Then
            txtPrecio7.Valor = Math.Round(dblCosto * (1 + p7 / 100), i2Dec)
        End If
        If chkUtil8.Checked = True Then
            txtPrecio8.Valor = Math.Round(dblCosto * (1 + p8 / 100), i2Dec)
        End If

        ' With GARTEVIK on, price 1 becomes the average cost whatever chkUtil1 says. This runs
        ' after the loop, so it always wins.
        Dim lGartevik As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "GARTEVIK", False)

        If lGartevik Then
            txtPrecio1.Valor = txtCtoProm.Valor
        End If

        ' Runs last so the real margins use the final prices, including the GARTEVIK override.
        UtilReal()

    End Sub

    ''' <summary>
    ''' Recomputes the cost base exactly as btnCalcular_Click does, so both must change together.
    ''' Each label then shows (price − cost) / price × 100, rounded to two decimals. This is a
    ''' margin on the sale price, not a markup on cost. A 25% markup on a cost of 100 gives a price
    ''' of 125 and a real margin of 20.
    ''' </summary>
    Private Sub UtilReal() 'Modificado 22/11/2016 para que calcule bien la utilidad real de acuerdo a los costos iva e ieps
        Dim dblCosto As Double
        Dim cIEPS As Double
        Dim cIVA As Double
        cIEPS = 0
        cIVA = 0

        cIEPS = txtIEPS.Valor
        cIVA = txtIVA.Valor

        If radCtoPromedio.Checked Then
            'carga costo promedio
            dblCosto = txtCtoProm.Valor
            dblCosto = dblCosto
        ElseIf radUltCto.Checked Then
            dblCosto = txtUltCto.Valor
            dblCosto = dblCosto
        ElseIf radCtoPivote.Checked Then
            dblCosto = txtCtoPivote.Valor


            Dim lDalveniaWelvatro As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)
            If lDalveniaWelvatro Then
                Dim lSinIVA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
                If Not lSinIVA Then
                    dblCosto = dblCosto * (1 + cIEPS / 100) * (1 + cIVA / 100)
                End If
            End If
        End If

        ' A price of zero or less shows "0", which also avoids dividing by zero. Prices below the
        ' cost give a negative margin. For example, a price of 90 on a cost of 100 gives -11.11.
        If txtPrecio1.Valor > 0 Then
            lblReal1.Text = Math.Round(CDbl(((txtPrecio1.Valor - dblCosto) / txtPrecio1.Valor) * 100), 2)
        Else
            lblReal1.Text = "0"
        End If

        If txtPrecio2.Valor > 0 Then
            lblReal2.Text = Math.Round(CDbl(((txtPrecio2.Valor - dblCosto) / txtPrecio2.Valor) * 100), 2)
        Else
            lblReal2.Text = "0"
        End If

        If txtPrecio3.Valor > 0 Then
            lblReal3.Text = Math.Round(CDbl(((txtPrecio3.Valor - dblCosto) / txtPrecio3.Valor) * 100), 2)
        Else
            lblReal3.Text = "0"
        End If

        If txtPrecio4.Valor > 0 Then
            lblReal4.Text = Math.Round(CDbl(((txtPrecio4.Valor - dblCosto) / txtPrecio4.Valor) * 100), 2)
        Else
            lblReal4.Text = "0"
        End If

        If txtPrecio5.Valor > 0 Then
            lblReal5.Text = Math.Round(CDbl(((txtPrecio5.Valor - dblCosto) / txtPrecio5.Valor) * 100), 2)
        Else
            lblReal5.Text = "0"
        End If

        If txtPrecio6.Valor > 0 Then
            lblReal6.Text = Math.Round(CDbl(((txtPrecio6.Valor - dblCosto) / txtPrecio6.Valor) * 100), 2)
        Else
            lblReal6.Text = "0"
        End If

        If txtPrecio7.Valor > 0 Then
            lblReal7.Text = Math.Round(CDbl(((txtPrecio7.Valor - dblCosto) / txtPrecio7.Valor) * 100), 2)
        Else
            lblReal7.Text = "0"
        End If

        If txtPrecio8.Valor > 0 Then
            lblReal8.Text = Math.Round(CDbl(((txtPrecio8.Valor - dblCosto) / txtPrecio8.Valor) * 100), 2)
        Else
            lblReal8.Text = "0"
        End If


    End Sub
    Private Sub txtCtoPivote_Load(sender As Object, e As EventArgs) Handles txtCtoPivote.Load

    End Sub

    ''' <summary>
    ''' With DALVENIA and SINIVA both on, the field shows the cost without taxes while it is being
    ''' edited. Example: 116 with IVA 16 and IEPS 0 shows 100.
    ''' </summary>
    Private Sub txtCtoPivote_txtGotFocus() Handles txtCtoPivote.txtGotFocus
        Dim lDalveniaWelvatro As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)
        Dim lSinIVA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)

        If Not lDalveniaWelvatro Then
            Exit Sub
        End If

        If lSinIVA Then
            ' Both settings are read on every focus. This division is undone by
            ' txtCtoPivote_txtLostFocus, so a focus round trip with the same IEPS and IVA returns
            ' the original value apart from floating-point rounding. If the tax rates change while
            ' the field has focus, the stored cost changes too.
            txtCtoPivote.Valor = txtCtoPivote.Valor / (1 + (txtIEPS.Valor / 100)) / (1 + (txtIVA.Valor / 100))
        End If
    End Sub

    ''' <summary>
    ''' Puts the taxes back on the cost that was typed without them. With DALVENIA and SINIVA both
    ''' on, 50 entered with IVA 16 and IEPS 0 is stored as 58. With SINIVA off, the value is kept as
    ''' typed.
    ''' </summary>
    Private Sub txtCtoPivote_txtLostFocus() Handles txtCtoPivote.txtLostFocus
        Dim lDalveniaWelvatro As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)

        If Not lDalveniaWelvatro Then
            Exit Sub
        End If

        Dim lSinIVA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
        If lSinIVA Then
            txtCtoPivote.Valor = txtCtoPivote.Valor * (1 + (txtIEPS.Valor / 100)) * (1 + (txtIVA.Valor / 100))
        End If

        ' txtCtoPivote2 is updated only when DALVENIA is on, because the handler exits early
        ' otherwise.
        txtCtoPivote2.Valor = txtCtoPivote.Valor
    End Sub

    ''' <summary>
    ''' Passes the code, the description and a cost to the entry/exit process. The average cost is
    ''' used when gloPromedio is True, and the pivot cost otherwise. The form is reloaded only on
    ''' success, so a cancelled or failed note leaves the screen as it was.
    ''' </summary>
    Private Sub cmdEntSal_Click(sender As System.Object, e As System.EventArgs) Handles cmdEntSal.Click
        'Genera una nota de Entrada/Salida para ajustar el costo del producto y su existencia

        Dim oProcInv As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
        Dim lResultado As Boolean

        If gloPromedio = True Then
            lResultado = oProcInv.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)
        Else
            lResultado = oProcInv.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
        End If

        If lResultado = True Then
            CargarValores()
        End If

    End Sub

    Private Sub gridAlternos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles gridAlternos.KeyDown
        ' F8 deletes the current alternate code from ALTERNOS, matched on product code and
        ' alternate code. The grid row is removed only after the DELETE call returns. Any
        ' exception is shown to the user and leaves the grid as it was.
        If e.KeyCode = Keys.F8 Then

            Try
                ' Nothing is deleted unless the grid has more than one row.
                If gridAlternos.Rows.Count > 1 Then


                    Dim sCodigoAlterno As String = gridAlternos.Item(gridAlternos.Columns("CODALTERNO").Index, gridAlternos.CurrentRow.Index).Value
                    Dim oCnn As New clsConexiones.clsConexiones
                    Dim oSqlCnn As New SqlClient.SqlConnection

                    oCnn.Conexion(oSqlCnn)

                    ' Quotes are doubled in both the product code and the alternate code before
                    ' they are placed in the DELETE statement.
                    oCnn.EjecutaSQL("DELETE FROM ALTERNOS WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODALTERNO='" & Replace(sCodigoAlterno, "'", "''") & "'", oSqlCnn)
                    oSqlCnn.Close()
                    gridAlternos.Rows.Remove(gridAlternos.CurrentRow)

                    'Funcion para borrar de la tabla 
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try




        End If

    End Sub

    ''' <summary>
    ''' Applies only when the text is exactly 10 characters long. Backspace always passes through
    ''' unchanged. cboMarca and cboUbicacion repeat the same check.
    ''' </summary>
    Private Sub cboLinea_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboLinea.KeyPress
        If Len(cboLinea.Text) = 10 Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
                e.KeyChar = ""
                e.Handled = False
            Else
                e.Handled = False
            End If

        End If

    End Sub

    Private Sub cboMarca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboMarca.KeyPress
        If Len(cboMarca.Text) = 10 Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
                e.KeyChar = ""
                e.Handled = False
            Else
                e.Handled = False
            End If
        End If
    End Sub

    Private Sub cboUbicacion_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboUbicacion.KeyPress
        If Len(cboUbicacion.Text) = 10 Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
                e.KeyChar = ""
                e.Handled = False
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the scheme viewer without waiting for it to close. cboClasPrecios is not reloaded
    ''' here; btnClasPrecios_Click does that.
    ''' </summary>
    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Dim oVer As New frmVerEsquemas
        oVer.Show()
    End Sub

    ''' <summary>
    ''' Follows the same path as cmdEntSal_Click but calls Ajuste. gloPromedio chooses between
    ''' average and pivot cost, and CargarValores runs only when Ajuste returns True.
    ''' </summary>
    Private Sub cmdAjuste_Click(sender As System.Object, e As System.EventArgs) Handles cmdAjuste.Click
        Dim oProcInv As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
        Dim lResultado As Boolean

        If gloPromedio = True Then
            lResultado = oProcInv.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)
        Else
            lResultado = oProcInv.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
        End If

        If lResultado = True Then
            CargarValores()
        End If
    End Sub


End Class
