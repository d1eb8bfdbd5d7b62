' Maintains an inventory item's form: the kardex grid, supplier lookup, refreshable pick lists,
' the combo mode toggle, price calculation from cost and utility percentages, and deleting
' alternate codes. Data goes through clsConexiones, which opens a SqlConnection that each handler
' closes itself. Values read from Conf.ini under DATOS change the behaviour. PEPS enables a detail
' dialog, DECIMALES sets price rounding, and BETY/SINIVA control whether the pivot cost includes
' taxes. The pivot focus handlers and btnCalcular/UtilReal depend on that same BETY/SINIVA
' convention, so a change to one must be matched in the others.
Imports System.Data.SqlClient

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

#Region "KARDEX"
    ''' <summary>
    ''' A double-click on a kardex row does up to three things. With PEPS on, a negative-quantity
    ''' row opens its FIFO detail. Without an ID column, the row's document opens in frmMovimientos.
    ''' For a positive-quantity row, the user can re-enter its cost, and the item's average cost is
    ''' then recomputed from the grid.
    ''' </summary>
    Private Sub gridKardex_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.CellDoubleClick
        Dim sPEPS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PEPS", False)
        If sPEPS = True Then
            ' Any error while opening the detail dialog is swallowed, so the cost-edit path below
            ' still runs.
            Try
                If ExisteColumna("ID") = True Then
                    If gridKardex.Item("CANTIDAD", e.RowIndex).Value < 0 Then
                        'Obtener EL id del inventario supuesto
                        Dim fDetalle As New frmDetallePEPS
                        fDetalle.IDMINV = gridKardex.Item("ID", e.RowIndex).Value
                        fDetalle.ShowDialog()
                    End If
                End If
            Catch ex As Exception

            End Try
        End If


        Dim cnn As New SqlClient.SqlConnection
        Try
            ' When the grid has no ID column, rows are not tied to MINV records and cannot be
            ' edited, so only the source document is shown.
            If ExisteColumna("ID") = False Then
                Dim ref As String = gridKardex.Item(gridKardex.Columns("DOCUMENTO").Index, e.RowIndex).Value
                Dim fMovimientos As New frmMovimientos
                fMovimientos.Referencia = ref
                fMovimientos.Show()
                Exit Sub
            End If

            Dim cto As Double = gridKardex.Item(gridKardex.Columns("COSTO").Index, e.RowIndex).Value
            Dim id As Long = gridKardex.Item(gridKardex.Columns("ID").Index, e.RowIndex).Value
            ' Only positive (incoming) rows carry an editable cost, and a double-click on a
            ' negative row does nothing here.
            If gridKardex.Item(gridKardex.Columns("CANTIDAD").Index, e.RowIndex).Value > 0 Then
                ' Val turns a cancelled prompt, empty text or non-numeric text into 0, and the 0
                ' check below aborts before anything is written.
                cto = Val(InputBox("Captura de costo (SIN IMPUESTOS)", , cto))
                If cto = 0 Then Exit Sub
                ' The grid cell is updated first so the weighted average below already includes
                ' the new cost.
                gridKardex.Item(gridKardex.Columns("COSTO").Index, e.RowIndex).Value = cto
                Dim objCnn As New clsConexiones.clsConexiones
                objCnn.Conexion(cnn)
                Dim sSQL As String
                sSQL = "UPDATE MINV SET COSTO=@COSTO WHERE ID=@ID"
                Dim cmdMinv As New SqlClient.SqlCommand(sSQL, cnn)
                cmdMinv.Parameters.AddWithValue("@COSTO", cto)
                cmdMinv.Parameters.AddWithValue("@ID", id)
                cmdMinv.ExecuteNonQuery()

                ' Weighted average over incoming rows only. Example rows +10 at 5, +5 at 8 and -3
                ' give existencia 15 and pondera 50+40=90, so the average is 6. existencia is at
                ' least the edited row's positive quantity, so the division has a nonzero divisor.
                Dim existencia As Double = 0
                Dim pondera As Double = 0
                Dim registros As Integer = gridKardex.Rows.Count - 1
                For n = 0 To registros
                    If gridKardex.Item(gridKardex.Columns("CANTIDAD").Index, n).Value > 0 Then
                        existencia += gridKardex.Item(gridKardex.Columns("CANTIDAD").Index, n).Value
                        pondera += gridKardex.Item(gridKardex.Columns("CANTIDAD").Index, n).Value * gridKardex.Item(gridKardex.Columns("COSTO").Index, n).Value
                    End If
                Next
                cto = pondera / existencia

                sSQL = "UPDATE INVENTARIO SET COSTO_PROM=@COSTO WHERE CODIGO=@CODIGO"
                Dim cmdInventario As New SqlClient.SqlCommand(sSQL, cnn)
                cmdInventario.Parameters.AddWithValue("@COSTO", cto)
                cmdInventario.Parameters.AddWithValue("@CODIGO", txtCodigo.Texto)
                cmdInventario.ExecuteNonQuery()
                ' The connection is closed here and again in Finally, so both paths leave it
                ' closed.
                cnn.Close()
                txtCtoProm.Valor = cto
                Mensaje.Mensaje("Actualización realizada con éxito", "", True, False, True)
            End If
        Catch ex As Exception
            ' Only a failure after the connection opened (the cost or average update) is shown.
            If cnn.State = ConnectionState.Open Then MsgBox(ex.Message)
        Finally
            cnn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the running stock up to the entered row by summing CANTIDAD from the first row through
    ''' this one. For example, +10, -3, +5 gives 7 on entering the second row. This depends on the
    ''' grid being in chronological order.
    ''' </summary>
    Private Sub gridKardex_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.RowEnter
        Dim ventas As Double
        Dim indice As Integer = e.RowIndex
        For i = 0 To indice
            ' Null quantities are skipped, and Val turns any other value into a number before it
            ' is added.
            If gridKardex.Item(gridKardex.Columns("CANTIDAD").Index, i).Value IsNot DBNull.Value Then
                ventas += Val(gridKardex.Item(gridKardex.Columns("CANTIDAD").Index, i).Value)
            End If
        Next
        txtExistenciaKardex.Texto = ventas
    End Sub
#End Region

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    ''' <summary>
    ''' Opens the supplier catalog through a late-bound object. Only when the user confirms with OK
    ''' is its Clave copied into the field, and focus returns to the field either way.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim Obj As Object = Tardio("clsProveedores.clsProveedores")
        With Obj
            .Mostrar()
            If .OK Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Obj = Nothing
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtProveedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    ''' <summary>
    ''' Reloads the policy list from POLITICAS. The current text is saved before Items.Clear and
    ''' passed to BuscaEnCombo after loading, so the user's choice can be located again in the new
    ''' list.
    ''' </summary>
    Private Sub btnRefreshPoli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshPoli.Click
        Dim cnn As New SqlClient.SqlConnection
        Dim clase As New clsConexiones.clsConexiones
        ' Conexion reports failure with False, and in that case the list is left untouched.
        If Not clase.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            clase = Nothing
            Dim sSQL As String = "SELECT CLAVE FROM POLITICAS ORDER BY CLAVE"

            Dim cmd As New SqlClient.SqlCommand(sSQL, cnn)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            Dim res As String = cboPolitica.Text
            cboPolitica.Items.Clear()
            While dr.Read()
                If dr(0) IsNot DBNull.Value Then
                    cboPolitica.Items.Add(dr(0))
                    ' Each added value sets the index to 0, so a non-empty result always has a
                    ' selection even if BuscaEnCombo finds nothing. An empty result leaves the
                    ' list cleared with nothing selected.
                    cboPolitica.SelectedIndex = 0
                End If
            End While
            BuscaEnCombo(cboPolitica, res)
            dr.Close()
            cnn.Close()
        End If
    End Sub

    Private Sub btnAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAyuda.Click
        AyudaF1("http://ayuda.example/2013/10/campos-del-catalogo-de-inventario.html")
    End Sub

    ''' <summary>
    ''' Combo mode hides the general and cost groups and places GridCombo in their space. It forces
    ''' the unit at index 10, so cboUmedida needs at least eleven items. It leaves only the
    ''' sale-unit flag checked and zeroes and locks the taxes and all eight prices.
    ''' </summary>
    Private Sub chkCombo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCombo.CheckedChanged
        If chkCombo.Checked = True Then
            groupGenerales.Visible = False
            groupCostos.Visible = False
            lblPromocion.Visible = False
            cboPolitica.Visible = False
            btnRefreshPoli.Visible = False
            ' The grid takes the top of groupGenerales and the height of groupPrecios, so any
            ' layout change to those groups moves the grid as well.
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
            ' Leaving combo mode restores the groups and re-enables the unit flags and tax fields.
            ' It rechecks the base unit and returns the unit list to index 0.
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
    ''' Same reload pattern as the policy list, filled with the distinct non-null locations already
    ''' used in INVENTARIO.
    ''' </summary>
    Private Sub btnRefreschUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreschUbicacion.Click
        Dim cnn As New SqlClient.SqlConnection
        Dim clase As New clsConexiones.clsConexiones
        If Not clase.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            clase = Nothing
            Dim sSQL As String = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"

            Dim cmd As New SqlClient.SqlCommand(sSQL, cnn)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            Dim res As String = cboUbicacion.Text
            cboUbicacion.Items.Clear()
            While dr.Read()
                If dr(0) IsNot DBNull.Value Then
                    cboUbicacion.Items.Add(dr(0))
                    cboUbicacion.SelectedIndex = 0
                End If
            End While
            BuscaEnCombo(cboUbicacion, res)
            dr.Close()
            cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same reload pattern, filled with the distinct non-null classifications already used in
    ''' INVENTARIO.
    ''' </summary>
    Private Sub btnRefreshClasificacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasificacion.Click
        Dim cnn As New SqlClient.SqlConnection
        Dim clase As New clsConexiones.clsConexiones
        If Not clase.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            clase = Nothing
            Dim sSQL As String = "SELECT DISTINCT(CLASIFICACION) FROM INVENTARIO ORDER BY CLASIFICACION"

            Dim cmd As New SqlClient.SqlCommand(sSQL, cnn)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            Dim res As String = cboClasificacion.Text
            cboClasificacion.Items.Clear()
            While dr.Read()
                If dr(0) IsNot DBNull.Value Then
                    cboClasificacion.Items.Add(dr(0))
                    cboClasificacion.SelectedIndex = 0
                End If
            End While
            BuscaEnCombo(cboClasificacion, res)
            dr.Close()
            cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the profit-scheme list from ESQ_UTILIDADES, doing the same work as
    ''' btnClasPrecios_Click.
    ''' </summary>
    Private Sub CargaEsquemas()
        Dim cnn As New SqlClient.SqlConnection
        Dim clase As New clsConexiones.clsConexiones
        If Not clase.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            clase = Nothing
            Dim sSQL As String = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"

            Dim cmd As New SqlClient.SqlCommand(sSQL, cnn)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            Dim res As String = cboClasPrecios.Text
            cboClasPrecios.Items.Clear()
            While dr.Read()
                If dr(0) IsNot DBNull.Value Then
                    cboClasPrecios.Items.Add(dr(0))
                    ' Changing the selection here raises cboClasPrecios_SelectedIndexChanged,
                    ' which reloads the utility percentages.
                    cboClasPrecios.SelectedIndex = 0
                End If
            End While
            BuscaEnCombo(cboClasPrecios, res)
            dr.Close()
            cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the profit-scheme list on demand, with the same query and steps as CargaEsquemas.
    ''' </summary>
    Private Sub btnClasPrecios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClasPrecios.Click
        Dim cnn As New SqlClient.SqlConnection
        Dim clase As New clsConexiones.clsConexiones
        If Not clase.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            clase = Nothing
            Dim sSQL As String = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"

            Dim cmd As New SqlClient.SqlCommand(sSQL, cnn)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            Dim res As String = cboClasPrecios.Text
            cboClasPrecios.Items.Clear()
            While dr.Read()
                If dr(0) IsNot DBNull.Value Then
                    cboClasPrecios.Items.Add(dr(0))
                    cboClasPrecios.SelectedIndex = 0
                End If
            End While
            BuscaEnCombo(cboClasPrecios, res)
            dr.Close()
            cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Stock fields are shown only for inventoried items. The adjustment and in/out buttons follow
    ''' the checkbox only while Editar is set, so outside edit mode their state is left alone.
    ''' </summary>
    Private Sub chkInventariable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInventariable.CheckedChanged
        If chkInventariable.Checked = True Then
            lblExistencia.Visible = True
            txtExistencia.Visible = True
            If Editar Then
                cmdAjuste.Enabled = True
                cmdEntSal.Enabled = True
            End If
        Else
            lblExistencia.Visible = False
            txtExistencia.Visible = False
            If Editar Then
                cmdAjuste.Enabled = False
                cmdEntSal.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Copies the selected scheme's eight percentages into the utility fields, or zeroes them all
    ''' when no scheme matches. Quotes in the scheme name are doubled before it is concatenated into
    ''' the query.
    ''' </summary>
    Private Sub cboClasPrecios_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboClasPrecios.SelectedIndexChanged
        Dim clsCnn As New clsConexiones.clsConexiones
        Dim dtInve As New DataTable
        Dim cnn As New SqlConnection
        Call clsCnn.Conexion(cnn)
        dtInve = clsCnn.LeerSQL("Select * FROM ESQ_UTILIDADES WHERE ESQUEMA ='" & Replace(cboClasPrecios.Text, "'", "''") & "'", cnn)
        cnn.Close()

        If dtInve.Rows.Count > 0 Then
            txtUtil1.Valor = dtInve(0)("PRECIO1")
            txtUtil2.Valor = dtInve(0)("PRECIO2")
            txtUtil3.Valor = dtInve(0)("PRECIO3")
            txtUtil4.Valor = dtInve(0)("PRECIO4")
            txtUtil5.Valor = dtInve(0)("PRECIO5")
            txtUtil6.Valor = dtInve(0)("PRECIO6")
            txtUtil7.Valor = dtInve(0)("PRECIO7")
            txtUtil8.Valor = dtInve(0)("PRECIO8")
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
    End Sub

    ''' <summary>
    ''' Computes each checked price as cost × (1 + utility/100), rounded to the DECIMALES setting
    ''' (default 1). For example, cost 100 with utility 30 gives 130. It then refreshes the real
    ''' margins through UtilReal.
    ''' </summary>
    Private Sub btnCalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcular.Click

        Dim boDecimales As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1)
        'Precio1
        Dim util1 As Double = txtUtil1.Valor
        Dim util2 As Double = txtUtil2.Valor
        Dim util3 As Double = txtUtil3.Valor
        Dim util4 As Double = txtUtil4.Valor
        Dim util5 As Double = txtUtil5.Valor
        Dim util6 As Double = txtUtil6.Valor
        Dim util7 As Double = txtUtil7.Valor
        Dim util8 As Double = txtUtil8.Valor

        ' A utility of 0 becomes -100, so that price level's formula gives 0 rather than a price
        ' equal to cost.
        If util1 = 0 Then
            util1 = -100
        End If
        If util2 = 0 Then
            util2 = -100
        End If
        If util3 = 0 Then
            util3 = -100
        End If
        If util4 = 0 Then
            util4 = -100
        End If
        If util5 = 0 Then
            util5 = -100
        End If
        If util6 = 0 Then
            util6 = -100
        End If
        If util7 = 0 Then
            util7 = -100
        End If
        If util8 = 0 Then
            util8 = -100
        End If

        Dim iva As Double = 0
        Dim ieps As Double = 0

        ieps = txtIEPS.Valor
        iva = txtIVA.Valor

        ' The cost base comes from the selected radio button. If none is selected, costo stays 0
        ' and every calculated price is 0.
        Dim costo As Double
        If radCtoPromedio.Checked = True Then
            costo = txtCtoProm.Valor
            costo = costo
        ElseIf radUltCto.Checked = True Then
            costo = txtUltCto.Valor
            costo = costo
        ElseIf radCtoPivote.Checked = True Then
            costo = txtCtoPivote.Valor
            ' With BETY on and SINIVA off, the pivot cost is grossed up by IEPS and then IVA
            ' before the markup. For example, 100 with 0% IEPS and 16% IVA becomes 116. UtilReal
            ' has to pick the cost the same way.
            Dim bety As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BETY", False)
            If bety = True Then
                'Calcular cuando la congiguracion se una cuya licencia es emprendedor base
                Dim sinIva As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
                If sinIva = False Then
                    costo = costo * (1 + (ieps / 100)) * (1 + (iva / 100))
                End If
            End If


        End If

        If chkUtil1.Checked = True Then
            ' Math.Round with an integer digit count uses the default to-even rule for midpoint
            ' values.
            txtPrecio1.Valor = Math.Round(costo * (1 + (util1 / 100)), boDecimales)
        End If
        If chkUtil2.Checked = True Then
            txtPrecio2.Valor = Math.Round(costo * (1 + (util2 / 100)), boDecimales)
        End If
        If chkUtil3.Checked = True Then
            txtPrecio3.Valor = Math.Round(costo * (1 + (util3 / 100)), boDecimales)
        End If
        If chkUtil4.Checked = True Then
            txtPrecio4.Valor = Math.Round(costo * (1 + (util4 / 100)), boDecimales)
        End If
        If chkUtil5.Checked = True Then
            txtPrecio5.Valor = Math.Round(costo * (1 + (util5 / 100)), boDecimales)
        End If
        If chkUtil6.Checked = True Then
            txtPrecio6.Valor = Math.Round(costo * (1 + (util6 / 100)), boDecimales)
        End If
        If chkUtil7.Checked = True Then
            txtPrecio7.Valor = Math.Round(costo * (1 + (util7 / 100)), boDecimales)
        End If
        If chkUtil8.Checked = True Then
            txtPrecio8.Valor = Math.Round(costo * (1 + (util8 / 100)), boDecimales)
        End If

        UtilReal()
    End Sub

    ''' <summary>
    ''' Shows each price's real margin as a percentage of the price, not of the cost. For example,
    ''' price 130 on cost 100 gives 30/130 = 23.08. Prices of zero or below show "0", which avoids
    ''' dividing by zero.
    ''' </summary>
    Private Sub UtilReal()
        Dim ieps As Double = 0
        Dim iva As Double = 0
        Dim costo As Double
        ieps = txtIEPS.Valor
        iva = txtIVA.Valor
        ' The cost base is chosen exactly as in btnCalcular, so the margins shown match the prices
        ' that were computed.
        If radCtoPromedio.Checked = True Then
            costo = txtCtoProm.Valor
            costo = costo
        ElseIf radUltCto.Checked = True Then
            costo = txtUltCto.Valor
            costo = costo
        ElseIf radCtoPivote.Checked = True Then
            costo = txtCtoPivote.Valor
            Dim bety As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BETY", False)
            If bety = True Then
                'Calcular cuando la congiguracion se una cuya licencia es emprendedor o base
                Dim sinIva As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
                If sinIva = False Then
                    costo = costo * (1 + (ieps / 100)) * (1 + (iva / 100))
                End If
            End If
        End If


        If txtPrecio1.Valor > 0 Then
            lblReal1.Text = Math.Round(((txtPrecio1.Valor - costo) / txtPrecio1.Valor) * 100, 2)
        Else
            lblReal1.Text = "0"
        End If
        If txtPrecio2.Valor > 0 Then
            lblReal2.Text = Math.Round(((txtPrecio2.Valor - costo) / txtPrecio2.Valor) * 100, 2)
        Else
            lblReal2.Text = "0"
        End If
        If txtPrecio3.Valor > 0 Then
            lblReal3.Text = Math.Round(((txtPrecio3.Valor - costo) / txtPrecio3.Valor) * 100, 2)
        Else
            lblReal3.Text = "0"
        End If
        If txtPrecio4.Valor > 0 Then
            lblReal4.Text = Math.Round(((txtPrecio4.Valor - costo) / txtPrecio4.Valor) * 100, 2)
        Else
            lblReal4.Text = "0"
        End If
        If txtPrecio5.Valor > 0 Then
            lblReal5.Text = Math.Round(((txtPrecio5.Valor - costo) / txtPrecio5.Valor) * 100, 2)
        Else
            lblReal5.Text = "0"
        End If
        If txtPrecio6.Valor > 0 Then
            lblReal6.Text = Math.Round(((txtPrecio6.Valor - costo) / txtPrecio6.Valor) * 100, 2)
        Else
            lblReal6.Text = "0"
        End If
        If txtPrecio7.Valor > 0 Then
            lblReal7.Text = Math.Round(((txtPrecio7.Valor - costo) / txtPrecio7.Valor) * 100, 2)
        Else
            lblReal7.Text = "0"
        End If
        If txtPrecio8.Valor > 0 Then
            lblReal8.Text = Math.Round(((txtPrecio8.Valor - costo) / txtPrecio8.Valor) * 100, 2)
        Else
            lblReal8.Text = "0"
        End If
    End Sub

    Private Sub txtCtoPivote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCtoPivote.Load

    End Sub

    ''' <summary>
    ''' With BETY and SINIVA both on, entering the field strips IEPS and IVA from the displayed
    ''' pivot cost, so it is edited without taxes. For example, 116 with 0% IEPS and 16% IVA shows
    ''' 100. txtCtoPivote_txtLostFocus adds the taxes back.
    ''' </summary>
    Private Sub txtCtoPivote_txtGotFocus() Handles txtCtoPivote.txtGotFocus
        Dim bety As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BETY", False)
        Dim sinIva As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)

        If bety = False Then Exit Sub

        If sinIva = True Then
            txtCtoPivote.Valor = txtCtoPivote.Valor / (1 + (txtIEPS.Valor / 100)) / (1 + (txtIVA.Valor / 100))
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the got-focus handler. With SINIVA on, the taxes are multiplied back in on exit, so
    ''' the stored pivot cost includes taxes again. Whenever BETY is on, the result is copied to
    ''' txtCtoPivote2.
    ''' </summary>
    Private Sub txtCtoPivote_txtLostFocus() Handles txtCtoPivote.txtLostFocus
        Dim bety As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BETY", False)
        If bety = False Then Exit Sub
        Dim sinIva As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
        If sinIva = True Then
            txtCtoPivote.Valor = txtCtoPivote.Valor * (1 + (txtIEPS.Valor / 100)) * (1 + (txtIVA.Valor / 100))
        End If
        txtCtoPivote2.Valor = txtCtoPivote.Valor
    End Sub

    ''' <summary>
    ''' Runs the late-bound entry/exit process with the item's code, description and reference cost.
    ''' That cost is the average cost when gloPromedio is set and the pivot cost otherwise. The
    ''' form's values are reloaded only when the process returns True.
    ''' </summary>
    Private Sub cmdEntSal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEntSal.Click
        Dim clasEntradaSalida As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
        Dim pant As Boolean
        If gloPromedio = True Then
            pant = clasEntradaSalida.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)
        Else
            pant = clasEntradaSalida.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
        End If
        If pant = True Then
            CargarValores()
        End If
    End Sub

    Private Sub gridAlternos_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridAlternos.KeyDown
        ' F8 deletes the selected alternate code from ALTERNOS, matching both the item code and
        ' the alternate code. The grid row is removed only after the delete succeeds.
        If e.KeyCode = Keys.F8 Then ' Eliminar código alterno
            Dim cnn As New SqlClient.SqlConnection
            Try
                ' Requires more than one grid row before deleting anything, so with a single row
                ' F8 does nothing.
                If gridAlternos.Rows.Count > 1 Then
                    Dim codalterno As String = gridAlternos.Item(gridAlternos.Columns("CODALTERNO").Index, gridAlternos.CurrentRow.Index).Value
                    Dim objCnn As New clsConexiones.clsConexiones
                    objCnn.Conexion(cnn)
                    Dim cmdBorrar As New SqlClient.SqlCommand("DELETE FROM ALTERNOS WHERE CODIGO=@CODIGO AND CODALTERNO=@CODALTERNO", cnn)
                    cmdBorrar.Parameters.AddWithValue("@CODIGO", txtCodigo.Texto)
                    cmdBorrar.Parameters.AddWithValue("@CODALTERNO", codalterno)
                    cmdBorrar.ExecuteNonQuery()
                    gridAlternos.Rows.Remove(gridAlternos.CurrentRow)
                End If
            Catch ex As Exception
                ' Errors, including a missing current row or a failed delete, are shown to the
                ' user, and Finally closes the connection in every case.
                MsgBox(ex.Message)
            Finally
                cnn.Close()
            End Try
        End If
    End Sub


End Class
