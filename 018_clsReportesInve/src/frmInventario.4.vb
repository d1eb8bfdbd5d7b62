' Fills the inventory item form from the database and keeps its lookup combos current.
' CargarValores always resets the form's flags and default date range. When Editar is set, it
' reads the item row by Codigo and copies each column into the controls. It then loads the
' alternate codes, presentations, and optionally kits, lots, image and log, and finishes by
' calling UtilReal and KardexInicial. BuscaEnCombo selects a stored value in a combo, and the two
' refresh buttons rebuild the line and brand combos from distinct INVENTARIO values.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports clsConexiones
Imports clsAccesos
Imports clsProcedures
Imports ClassLibrary1
Imports clsCrearTablas

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both flags are reset first, so a reused form starts clean. The default date range runs from
    ''' January 1 of the current year to the date DameFecha returns.
    ''' </summary>
    Private Sub CargarValores()
        OK = False
        CodAlternoEditado = False
        ' The string is "01/01/Y" for the current year Y. Day and month are both 01, so CDate
        ' reads it the same way under either day/month order.
        txtFechaI.Fecha = CDate("01/01" & "/" & Year(Date.Now))
        txtFechaF.Fecha = DameFecha()
        Dim Conx As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        ' Single quotes are doubled so the code can sit inside the quoted SQL literals built
        ' below. For example, AB'C becomes AB''C.
        Dim CodigoSql As String = Replace(Codigo, "'", "''")

        ' If no connection can be made the form is left with only the defaults above.
        If Conx.Conexion(Conn) = False Then
            Exit Sub
        Else

            'ACTUALIZAR CODIGOS ALTERNOS
            Dim Sql As String
            ' A new item gets an empty two-column table for the user to fill. An edited item gets
            ' its stored alternate codes. Either way the grid is bound to dtAlternos.
            If Editar = False Then
                dtAlternos.Columns.Add("CODALTERNO")
                dtAlternos.Columns.Add("EQUIVALENCIA")
            Else
                Sql = "Select CODALTERNO, EQUIVALENCIA  FROM ALTERNOS WHERE CODIGO='" & CodigoSql & "'"
                dtAlternos = Conx.LeerSQL(Sql, Conn)
            End If
            Conn.Close()
            gridAlternos.DataSource = dtAlternos
            '******************************************************************************************************************************
            If Editar = True Then

                Dim DRow As DataRow
                Dim dt As DataTable
                ' Only the first matching row is used. If none matches, every control keeps its
                ' default, but the permission, UtilReal and KardexInicial steps after this block
                ' still run.
                dt = Conx.Leer("Inventario", "Codigo", Codigo, Conn, "", "", "", "", "")

                If dt.Rows.Count > 0 Then
                    DRow = dt.Rows(0)


                    txtCodigo.Texto = DRow("CODIGO")
                    ' The code is the row's key, so it is locked while editing.
                    txtCodigo.Enabled = False
                    txtExistencia.Valor = DRow("EXISTENCIA")
                    txtDescripcion.Texto = DRow("DESCRIPCION")
                    If DRow("CODIGO2") Is DBNull.Value = False Then txtCodigo2.Texto = DRow("CODIGO2")
                    txtPrecio1.Valor = DRow("PRECIO1")
                    txtPrecio2.Valor = DRow("PRECIO2")
                    txtPrecio3.Valor = DRow("PRECIO3")
                    txtPrecio4.Valor = DRow("PRECIO4")
                    txtPrecio5.Valor = DRow("PRECIO5")
                    txtPrecio6.Valor = DRow("PRECIO6")
                    txtPrecio7.Valor = DRow("PRECIO7")
                    txtPrecio8.Valor = DRow("PRECIO8")

                    ' The loaded prices, average cost and description are also kept in P1 to P8,
                    ' Costo_Prom and Descripcion, separate from the editable text boxes.
                    P1 = DRow("PRECIO1")
                    P2 = DRow("PRECIO2")
                    P3 = DRow("PRECIO3")
                    P4 = DRow("PRECIO4")
                    P5 = DRow("PRECIO5")
                    P6 = DRow("PRECIO6")
                    P7 = DRow("PRECIO7")
                    P8 = DRow("PRECIO8")

                    Costo_Prom = DRow("COSTO_PROM")
                    Descripcion = DRow("DESCRIPCION")


                    ''''''UNIDAD DE MEDIDA
                    If BuscaEnCombo(cboUmedida, DRow("UMEDIDA")) = False Then
                        cboUmedida.Items.Add(DRow("UMEDIDA"))
                        cboUmedida.SelectedIndex = cboUmedida.Items.Count - 1
                    End If

                    If DRow("UNIDAD_BASE") = True Then
                        chkBase.Checked = True
                    Else
                        chkBase.Checked = False
                    End If

                    ' Only type "I" counts as inventoried. Any other type also disables the
                    ' entry/exit and adjustment buttons.
                    If DRow("TIPO") = "I" Then
                        chkInventariable.Checked = True
                    Else
                        chkInventariable.Checked = False
                        cmdEntSal.Enabled = False
                        cmdAjuste.Enabled = False
                    End If

                    If DRow("UNIDAD_CMPA") = True Then
                        chkUCompra.Checked = True
                    Else
                        chkUCompra.Checked = False
                    End If

                    If DRow("UNIDAD_VTA") = True Then
                        chkUVenta.Checked = True
                    Else
                        chkUVenta.Checked = False
                    End If
                    '*******************************************************************************************************************

                    ''''''FAMILIA
                    cboLinea.Items.Clear()
                    cboLinea.Items.Add(DRow("LINEA"))
                    cboLinea.SelectedIndex = 0
                    '*********************************
                    ''''''CONTENIDO
                    cboMarca.Items.Clear()
                    cboMarca.Items.Add(DRow("MARCA"))
                    cboMarca.SelectedIndex = 0
                    '*******************************************************************************************************************
                    ''''''GRUPO
                    cboClasificacion.Items.Clear()
                    cboClasificacion.Items.Add(DRow("CLASIFICACION"))
                    cboClasificacion.SelectedIndex = 0
                    '*********************************
                    ''''''ubicacion
                    cboUbicacion.Items.Clear()
                    cboUbicacion.Items.Add(DRow("UBICACION"))
                    cboUbicacion.SelectedIndex = 0
                    '**********************************
                    ''''''CLAS PRECIOS

                    If DRow("CLAS_PRECIOS") Is DBNull.Value = False Then BuscaEnCombo(cboClasPrecios, DRow("CLAS_PRECIOS"))
            '*******************************************************************************************************************
                    ''''''PROVEEDOR
                    txtProveedor.Texto = DRow("PROVEEDOR")
                    '*******************************************************************************************************************

                    '*******************************************************************************************************************
                    ''''''ROTACION
                    If DRow("ROTACION") Is DBNull.Value = False Then
                        txtRotacion.Texto = DRow("ROTACION")
                    End If
                    '*******************************************************************************************************************

                    txtStockMin.Valor = DRow("STOCK_MIN")
                    txtStockMax.Valor = DRow("STOCK_MAX")
                    txtDiasStockMin.Valor = DRow("DIAS_STOCK_MIN")
                    txtDiasStockMax.Valor = DRow("DIAS_STOCK_MAX")


            '*******************************************************************
                    txtCtoProm.Valor = DRow("COSTO_PROM")
                    txtCtoProm2.Valor = DRow("COSTO_PROM")
                    txtUltCto.Valor = DRow("ULT_COSTO")
                    txtUltCto2.Valor = DRow("ULT_COSTO")
                    txtCtoPivote.Valor = DRow("CTO_PIVOTE")
                    txtCtoPivote2.Valor = DRow("CTO_PIVOTE")

            '******************************************************************************************************


            '********************************************************************************
                    If DRow("OBSERVACIONES") Is DBNull.Value = False Then
                        txtObservaciones.Text = DRow("OBSERVACIONES")
                    End If
                    txtIVA.Valor = DRow("P_IVA")
                    txtIEPS.Valor = DRow("P_IEPS")
                    txtTSurtido.Valor = DRow("T_SURT")


                    If DRow("RESPONSABLE") Is DBNull.Value = False Then txtResponsable.Texto = DRow("RESPONSABLE")
                    If DRow("VENTAS_DIARIAS") Is DBNull.Value = False Then txtVtasDiarias.Valor = DRow("VENTAS_DIARIAS")
                    ' Days of stock is stock divided by daily sales, rounded to one decimal with
                    ' Math.Round's default to-even rule. For example, 25 / 4 = 6.25 gives 6.2. The
                    ' zero check prevents dividing by zero when no daily sales are recorded.
                    If txtVtasDiarias.Valor <> 0 Then txtDiasStock.Valor = Math.Round(txtExistencia.Valor / txtVtasDiarias.Valor, 1)

                    ' Status "A" selects the first entry. Any other value selects the second.
                    If DRow("STATUS") = "A" Then
                        cboStatus.SelectedIndex = 0
                    Else
                        cboStatus.SelectedIndex = 1
                    End If


                    txtVtasAcumCant.Valor = DRow("VTAS_ACUMULADAS_CANT")
                    txtVtasAcumMonto.Valor = DRow("VTAS_ACUMULADAS_MONTO")
                    txtCmpasAcumCant.Valor = DRow("CMPAS_ACUMULADAS_CANT")
                    txtCmpasAcumMonto.Valor = DRow("CMPAS_ACUMULADAS_MONTO")
                    txtPendxSurtir.Valor = DRow("PENDXSURTIR")
                    txtPendxRecibir.Valor = DRow("PENDXRECIBIR")


                    If DRow("FECHA_ALTA") Is DBNull.Value = False Then txtFechaAlta.Fecha = DRow("FECHA_ALTA")
                    If DRow("FECHA_ULT_VTA") Is DBNull.Value = False Then txtFechaUltVta.Fecha = DRow("FECHA_ULT_VTA")
                    If DRow("FECHA_ULT_CMPA") Is DBNull.Value = False Then txtFechaUltCmpa.Fecha = DRow("FECHA_ULT_CMPA")
            '*******************************************************************************************************

                    'UTILIDADES
                    txtUtil1.Valor = DRow("UTIL1")
                    txtUtil2.Valor = DRow("UTIL2")
                    txtUtil3.Valor = DRow("UTIL3")
                    txtUtil4.Valor = DRow("UTIL4")
                    txtUtil5.Valor = DRow("UTIL5")
                    txtUtil6.Valor = DRow("UTIL6")
                    txtUtil7.Valor = DRow("UTIL7")
                    txtUtil8.Valor = DRow("UTIL8")

                    txtNum1.Valor = DRow("NUMLIBRE1")
                    txtNum2.Valor = DRow("NUMLIBRE2")
                    txtNum3.Valor = DRow("NUMLIBRE3")
                    txtNum4.Valor = DRow("NUMLIBRE4")
                    txtNum5.Valor = DRow("NUMLIBRE5")

                    If DRow("TXTLIBRE1") Is DBNull.Value = False Then txtTxt1.Texto = DRow("TXTLIBRE1")
                    If DRow("TXTLIBRE2") Is DBNull.Value = False Then txtTxt2.Texto = DRow("TXTLIBRE2")
                    If DRow("TXTLIBRE3") Is DBNull.Value = False Then txtTxt3.Texto = DRow("TXTLIBRE3")
                    If DRow("TXTLIBRE4") Is DBNull.Value = False Then txtTxt4.Texto = DRow("TXTLIBRE4")
                    If DRow("TXTLIBRE5") Is DBNull.Value = False Then txtTxt5.Texto = DRow("TXTLIBRE5")

                    chkBool1.Checked = DRow("BOOLLIBRE1")
                    chkBool2.Checked = DRow("BOOLLIBRE2")

                    ' The product/service and unit keys are shown only when CFDI33 is set.
                    ' DameIdentificacion and DameUnidad are called after each non-null key is
                    ' placed in its box.
                    If CFDI33 Then
                        If Not DRow("CLAVEPRODSERV") Is DBNull.Value Then
                            txtIdentificacion.Texto = DRow("CLAVEPRODSERV")
                            DameIdentificacion()
                        End If

                        If Not DRow("CLAVEUNIDAD") Is DBNull.Value Then
                            txtClaveUnidad.Texto = DRow("CLAVEUNIDAD")
                            DameUnidad()
                        End If
                    End If
                    ' With sizes/colors enabled, the two flags pick one of four radio buttons.
                    ' Only the case with neither size nor color makes the adjustment and
                    ' entry/exit buttons visible here. Without sizes/colors, visibility follows
                    ' the inventoried check box.
                    If TallaColor = True Then
                        If DRow("TALLA") = False And DRow("COLOR") = False Then
                            radSin.Checked = True
                            cmdAjuste.Visible = True
                            cmdEntSal.Visible = True
                        ElseIf DRow("TALLA") = True And DRow("COLOR") = False Then
                            radTallas.Checked = True
                        ElseIf DRow("TALLA") = False And DRow("COLOR") = True Then
                            radColores.Checked = True
                        ElseIf DRow("TALLA") = True And DRow("COLOR") = True Then
                            radTallaColor.Checked = True
                        End If
                    Else
                        If chkInventariable.Checked = True Then
                            cmdAjuste.Visible = True
                            cmdEntSal.Visible = True
                        Else
                            cmdAjuste.Visible = False
                            cmdEntSal.Visible = False
                        End If
                    End If

                    ' The stored bytes are wrapped in a MemoryStream and decoded as an image. Any
                    ' failure, including a null column that cannot be cast to Byte(), shows the
                    ' imgNot placeholder instead.
                    If Imagen = True Then
                        'CARGAR IMAGEN
                        Dim Img As Image
                        Dim b As Byte()
                        Try
                            b = DirectCast(DRow("IMAGEN"), Byte())
                            Dim stream As New MemoryStream(b, 0, b.Length)
                                stream.Write(b, 0, b.Length)
                                Img = Image.FromStream(stream, True)
                            Me.Img1.Image = Img
                        Catch ex As Exception
                            Me.Img1.Image = Me.imgNot.Image
                        End Try
                    End If

                    Dim dt_det, dt_pre As New DataTable
                    ' PRESENTACIONES is joined to INVENTARIO on CODIGOCOMP. Each row therefore
                    ' shows the component item's code and description alongside the presentation's
                    ' unit and content, ordered by component code.
                    dt_pre = Conx.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CONTENIDO " & _
                                        "FROM         dbo.PRESENTACIONES INNER JOIN " & _
                                        " dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = dbo.INVENTARIO.CODIGO " & _
                                        " WHERE  dbo.PRESENTACIONES.CODIGO = '" + CodigoSql + "' ORDER BY dbo.INVENTARIO.CODIGO", Conn)
                    gridPresentaciones.DataSource = dt_pre
                    gridPresentaciones.Refresh()

                    ' Unlike the other grids, kit components are not bound. Each row is appended
                    ' to gridKitt and filled by column name, sorted by description.
                    If Kitts Then
                        Dim dt_Kits As New DataTable
                        dt_Kits = Conx.LeerSQL("SELECT        TOP (100) PERCENT dbo.KITTS.CODIGO, dbo.KITTS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION " &
                                               "FROM  dbo.INVENTARIO INNER JOIN " &
                                               " dbo.KITTS ON dbo.INVENTARIO.CODIGO = dbo.KITTS.CODIGO " &
                                               " WHERE  dbo.KITTS.CODIGOPADRE = '" & CodigoSql & "' ORDER BY dbo.INVENTARIO.DESCRIPCION", Conn)

                        For Each D_row As DataRow In dt_Kits.Rows
                            gridKitt.Rows.Add()
                            Dim Ros As Integer = gridKitt.Rows.Count - 1
                            gridKitt.Item("CODIGO", Ros).Value = D_row("Codigo")
                            gridKitt.Item("DESCRIPCION", Ros).Value = D_row("Descripcion")
                            gridKitt.Item("CANTIDAD", Ros).Value = D_row("Cantidad")
                        Next
                    End If

                    If Lotes Then
                        Dim dt_Lot As New DataTable
                        ' Lots are listed with the earliest expiry first. Both date columns are
                        ' shown in day/abbreviated-month/two-digit-year form.
                        dt_Lot = Conx.LeerSQL("SELECT FECHA, LOTE, CADUCIDAD, CANTIDAD, PENDIENTES FROM LOTES WHERE CODIGO='" + CodigoSql + "' ORDER BY CADUCIDAD ASC", Conn)
                        gridLotes.DataSource = dt_Lot
                        gridLotes.Refresh()
                        gridLotes.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
                        gridLotes.Columns("CADUCIDAD").DefaultCellStyle.Format = "dd/MMM/yy"
                    End If

                End If
                Conn.Close()
                ' The log tab is shown only when permission 483 is granted and a BITACORA table
                ' exists. RefreshBitacora runs before the tab is revealed.
                If Acceso.Acceso(483, False, "") Then
                    If Conx.existeTabla("BITACORA") Then
                        RefreshBitacora()
                        Me.tabControl.ShowTabPage(Me.tabBitacora)

                    End If

                End If

                ' UtilReal runs after all prices and costs are in the controls.
                UtilReal()


                If Editar = True Then
                    KardexInicial()
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the items in order and selects the first one equal to Buscar, then returns True. If
    ''' nothing matches, or the combo is empty, it returns False and leaves the current selection
    ''' unchanged.
    ''' </summary>
    Function BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String) As Boolean
        ' esta funcion es muy util cuando tienes un combo ligado con un campo de una tabla
        '.... si, con un DataBound o un DataSource
        ' lo que hace es buscar el valor que tu le indiques dentro del combo
        ' como parametros le pasas el combo y el valor a buscar
        ' para el caso cuando el combo es DataBound el SelectedValue no refresca el Text del combo
        ' con esta funcion puedes solucionar ese problema, puedes usar un evento change o click
        ' y mandarlo llamar y te garantizas que lo que se mustra en el Text del combo
        ' sea lo que debe de ser.
        BuscaEnCombo = False
        Dim I As Integer = 0
        For I = 0 To objCombo.Items.Count - 1
            ' Each item is compared as an Object against the string, so the comparison is resolved
            ' at run time by Visual Basic's late-bound equality.
            If Buscar = objCombo.Items.Item(I) Then
                BuscaEnCombo = True
                objCombo.SelectedIndex = I
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Selecting all the text on focus lets typing replace the whole observation at once.
    ''' </summary>
    Private Sub txtObservaciones_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObservaciones.GotFocus
        Me.txtObservaciones.Select(0, Me.txtObservaciones.Text.Length)
    End Sub

    Private Sub chkBase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBase.CheckedChanged

    End Sub

    Private Sub gridAlternos_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridAlternos.CellBeginEdit
        Dim s As String

        s = gridAlternos.Columns(e.ColumnIndex).Name
        Select Case s
            Case "CODALTERNO"
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the line combo from every distinct non-null LINEA in INVENTARIO and keeps the
    ''' user's current choice when it still exists.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click

        Dim Conexx As New SqlConnection
        Dim Conx As New clsConexiones.clsConexiones
        Dim Sql, Seleccion As String
        Dim comm As SqlCommand
        Dim dr As SqlDataReader

        If Conx.Conexion(Conexx) = False Then
            MsgBox("No se pudo establecer conexión")
        Else
            ' The connection object is set to Nothing once the connection is open. Only Conexx is
            ' used after this point.
            Conx = Nothing

            Sql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
            comm = New SqlCommand(Sql, Conexx)
            dr = comm.ExecuteReader
            ' The current text is saved before Items.Clear, because clearing discards it.
            Seleccion = cboLinea.Text
            cboLinea.Items.Clear()

            Do While dr.Read
                If dr(0) Is DBNull.Value = False Then
                    cboLinea.Items.Add(dr(0))
                    ' Setting index 0 on each add means the first line is selected if the saved
                    ' text is not found. For example, with saved "X" and lines A and B, A ends up
                    ' selected.
                    cboLinea.SelectedIndex = 0
                Else

                End If
            Loop

            ' Restores the saved choice if it is among the reloaded lines.
            BuscaEnCombo(cboLinea, Seleccion)

            ' The reader is closed before its connection.
            dr.Close()
            Conexx.Close()
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the line refresh, applied to the distinct MARCA values and cboMarca.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click

        Dim Conexx As New SqlConnection
        Dim Conx As New clsConexiones.clsConexiones
        Dim Sql, Seleccion As String
        Dim comm As SqlCommand
        Dim dr As SqlDataReader

        If Conx.Conexion(Conexx) = False Then
            MsgBox("No se pudo establecer conexión")
        Else
            Conx = Nothing

            Sql = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
            comm = New SqlCommand(Sql, Conexx)
            dr = comm.ExecuteReader
            ' The typed or selected brand is saved first so BuscaEnCombo can reselect it after the
            ' list is rebuilt.
            Seleccion = cboMarca.Text
            cboMarca.Items.Clear()

            Do While dr.Read
                If dr(0) Is DBNull.Value = False Then
                    cboMarca.Items.Add(dr(0))
                    ' Each added brand resets the selection to the first entry. This fallback
                    ' stays in place when the saved brand no longer appears.
                    cboMarca.SelectedIndex = 0
                Else

                End If
            Loop

            BuscaEnCombo(cboMarca, Seleccion)

            dr.Close()
            Conexx.Close()
        End If
    End Sub
End Class
