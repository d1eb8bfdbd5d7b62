' Backs the inventory item form with price, cost and product-code tools that read and write SQL
' Server tables. Margin schemes load from ESQ_UTILIDADES into cboClasPrecios, and choosing one
' fills the eight margin fields txtUtil1 to txtUtil8. btnCalcular_Click turns the chosen cost base
' and those margins into eight prices, then calls UtilReal to show each margin as a share of
' price; Button2_Click runs the reverse, from prices back to margins on cost. The DALVENIA and
' SINIVA flags in Conf.ini decide whether the pivot cost has IEPS and IVA added or removed, both
' in the calculations and in the pivot field's focus handlers. The remaining handlers toggle
' buttons by product type, run stock movements through a late-bound object, rename a product code
' across many tables and save a new average cost.
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports itextsharp.text.html


Imports System.Data.SqlClient
Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the scheme list in cboClasPrecios, then passes BuscaEnCombo the text that cboLinea
    ''' held before the rebuild. Setting SelectedIndex to 0 only changes the index for the first
    ''' added row, so the first scheme gets selected once and cboClasPrecios_SelectedIndexChanged
    ''' loads its margins.
    ''' </summary>
    Private Sub CargaEsquemas()
        Dim cnn As New SqlConnection
        Dim conn As New clsConexiones.clsConexiones
        Dim rst As SqlDataReader
        Dim cmd As SqlCommand
        Dim strSQL As String, valor As String

        ' On a failed connection the method shows a message and leaves the combo untouched. On
        ' success only the helper is dropped; cnn stays open for the reader and is closed at the
        ' end.
        If conn.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else

            conn = Nothing
        End If

        strSQL = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"
        cmd = New SqlCommand(strSQL, cnn)
        ' The reader holds the connection until rst.Close, so the reader is closed before cnn.
        rst = cmd.ExecuteReader

        valor = cboLinea.Text
        cboClasPrecios.Items.Clear()
        While rst.Read()
            ' Rows with a NULL ESQUEMA are skipped, so only named schemes are listed.
            If rst.Item(0) IsNot DBNull.Value Then
                cboClasPrecios.Items.Add(rst.Item(0))
                cboClasPrecios.SelectedIndex = 0
            End If

        End While

        BuscaEnCombo(cboClasPrecios, valor)

        rst.Close()
        cnn.Close()

    End Sub

    ''' <summary>
    ''' Same load as CargaEsquemas, but it remembers cboClasPrecios's own text before clearing. The
    ''' refreshed list can then be searched for the scheme that was showing.
    ''' </summary>
    Private Sub btnClasPrecios_Click(sender As System.Object, e As System.EventArgs) Handles btnClasPrecios.Click

        Dim cnn As New SqlConnection
        Dim conn As New clsConexiones.clsConexiones
        Dim rst As SqlDataReader
        Dim cmd As SqlCommand
        Dim strSQL As String, valor As String


        If conn.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else

            conn = Nothing
        End If

        strSQL = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"
        cmd = New SqlCommand(strSQL, cnn)
        rst = cmd.ExecuteReader

        ' Read before Items.Clear, which drops the current selection and text.
        valor = cboClasPrecios.Text
        cboClasPrecios.Items.Clear()
        While rst.Read()
            If rst.Item(0) IsNot DBNull.Value Then
                cboClasPrecios.Items.Add(rst.Item(0))
                cboClasPrecios.SelectedIndex = 0
            End If

        End While

        BuscaEnCombo(cboClasPrecios, valor)

        rst.Close()
        cnn.Close()
    End Sub

    ''' <summary>
    ''' The existence label and box show only for inventoried items. The adjustment and movement
    ''' buttons follow the checkbox only in edit mode; outside edit mode their state is left as it
    ''' was.
    ''' </summary>
    Private Sub chkInventariable_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInventariable.CheckedChanged
        If chkInventariable.Checked = True Then
            lblExistencia.Visible = True
            txtExistencia.Visible = True

            If Editar = True Then
                cmdAjuste.Enabled = True
                cmdEntSal.Enabled = True
            End If

        Else
            lblExistencia.Visible = False
            txtExistencia.Visible = False
            If Editar = True Then
                cmdAjuste.Enabled = False
                cmdEntSal.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Copies PRECIO1 to PRECIO8 of the selected scheme into the eight margin fields. When no row
    ''' matches, for example an empty or typed name not in the table, all eight margins become 0.
    ''' </summary>
    Private Sub cboClasPrecios_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboClasPrecios.SelectedIndexChanged
        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim dtLinea As New DataTable

        cnn = New SqlConnection
        conn.Conexion(cnn)

        ' Single quotes in the name are doubled so it stays inside the SQL string literal, e.g.
        ' O'Hara becomes O''Hara. Only the first returned row is used.
        dtLinea = conn.LeerSQL("Select * FROM ESQ_UTILIDADES WHERE ESQUEMA ='" + Replace(cboClasPrecios.Text, "'", "''") + "'", cnn)
        cnn.Close()

        If dtLinea.Rows.Count > 0 Then
            txtUtil1.Valor = dtLinea(0)("PRECIO1")
            txtUtil2.Valor = dtLinea(0)("PRECIO2")
            txtUtil3.Valor = dtLinea(0)("PRECIO3")
            txtUtil4.Valor = dtLinea(0)("PRECIO4")
            txtUtil5.Valor = dtLinea(0)("PRECIO5")
            txtUtil6.Valor = dtLinea(0)("PRECIO6")
            txtUtil7.Valor = dtLinea(0)("PRECIO7")
            txtUtil8.Valor = dtLinea(0)("PRECIO8")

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
    ''' Each checked row gets price = Costo * (1 + margin / 100), rounded to the DECIMALES setting
    ''' from Conf.ini, which defaults to 1 here. Unchecked rows keep their current price.
    ''' </summary>
    Private Sub btnCalcular_Click(sender As System.Object, e As System.EventArgs) Handles btnCalcular.Click
        Dim Costo, cto As Double, k As Integer
        k = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1)

        Dim Ieps, Iva As Double

        Dim utilidad1, utilidad2, utilidad3, utilidad4, utilidad5, utilidad6, utilidad7, utilidad8 As Double
        utilidad1 = txtUtil1.Valor
        utilidad2 = txtUtil2.Valor
        utilidad3 = txtUtil3.Valor
        utilidad4 = txtUtil4.Valor
        utilidad5 = txtUtil5.Valor
        utilidad6 = txtUtil6.Valor
        utilidad7 = txtUtil7.Valor
        utilidad8 = txtUtil8.Valor


        ' A zero margin becomes -100, so its factor is 1 + (-100 / 100) = 0 and a checked row with
        ' no margin gets price 0. UtilReal then shows "0" for that row, since the price is not
        ' above 0.
        If utilidad1 = 0 Then utilidad1 = -100
        If utilidad2 = 0 Then utilidad2 = -100
        If utilidad3 = 0 Then utilidad3 = -100
        If utilidad4 = 0 Then utilidad4 = -100
        If utilidad5 = 0 Then utilidad5 = -100
        If utilidad6 = 0 Then utilidad6 = -100
        If utilidad7 = 0 Then utilidad7 = -100
        If utilidad8 = 0 Then utilidad8 = -100


        Ieps = 0.0
        Iva = 0.0
        Ieps = txtIEPS.Valor
        Iva = txtIVA.Valor

        ' The cost base follows the radio buttons. If none is checked, Costo stays 0 and every
        ' checked price comes out 0.
        If radCtoPromedio.Checked = True Then
            cto = txtCtoProm.Valor
            Costo = cto

        ElseIf radUltCto.Checked = True Then
            cto = txtUltCto.Valor
            Costo = cto
        ElseIf radCtoPivote.Checked = True Then
            cto = txtCtoPivote.Valor
            Costo = cto
            Dim DalveniaBarraDalveniaBarra, SinIva As Boolean

            DalveniaBarraDalveniaBarra = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)
            ' Only with DALVENIA on and SINIVA off does the pivot cost get IEPS and IVA added
            ' before margins apply. For example, cto 100, IEPS 8, IVA 16 gives 100 * 1.08 * 1.16 =
            ' 125.28.
            If DalveniaBarraDalveniaBarra = True Then
                SinIva = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
                If SinIva = False Then
                    Costo = cto * (1 + (Ieps / 100)) * (1 + (Iva / 100))

                End If
            End If


        End If


        ' Example: Costo 80, margin 25, k 1 gives Math.Round(80 * 1.25, 1) = 100.0.
        If chkUtil1.Checked = True Then txtPrecio1.Valor = Math.Round(Costo * (1 + (utilidad1 / 100)), k)
        If chkUtil2.Checked = True Then txtPrecio2.Valor = Math.Round(Costo * (1 + (utilidad2 / 100)), k)
        If chkUtil3.Checked = True Then txtPrecio3.Valor = Math.Round(Costo * (1 + (utilidad3 / 100)), k)
        If chkUtil4.Checked = True Then txtPrecio4.Valor = Math.Round(Costo * (1 + (utilidad4 / 100)), k)
        If chkUtil5.Checked = True Then txtPrecio5.Valor = Math.Round(Costo * (1 + (utilidad5 / 100)), k)
        If chkUtil6.Checked = True Then txtPrecio6.Valor = Math.Round(Costo * (1 + (utilidad6 / 100)), k)
        If chkUtil7.Checked = True Then txtPrecio7.Valor = Math.Round(Costo * (1 + (utilidad7 / 100)), k)
        If chkUtil8.Checked = True Then txtPrecio8.Valor = Math.Round(Costo * (1 + (utilidad8 / 100)), k)

        ' Runs after the prices are written, so the real-margin labels reflect the new values.
        UtilReal()


    End Sub
    ''' <summary>
    ''' Shows each price's margin as a share of the price: (price - Costo) / price * 100, rounded to
    ''' 2 decimals, e.g. price 100 and cost 80 give 20. Costo is chosen exactly as in
    ''' btnCalcular_Click, including the pivot tax step, so both methods must change together to
    ''' keep prices and labels consistent.
    ''' </summary>
    Private Sub UtilReal()
        Dim Costo, cto As Double

        Dim Ieps, Iva As Double


        Ieps = 0.0
        Iva = 0.0
        Ieps = txtIEPS.Valor
        Iva = txtIVA.Valor

        If radCtoPromedio.Checked = True Then
            cto = txtCtoProm.Valor
            Costo = cto

        ElseIf radUltCto.Checked = True Then
            cto = txtUltCto.Valor
            Costo = cto
        ElseIf radCtoPivote.Checked = True Then
            cto = txtCtoPivote.Valor
            Costo = cto
            Dim DalveniaBarraDalveniaBarra, SinIva As Boolean

            ' Same flag test as btnCalcular_Click. With DALVENIA on and SINIVA off, the pivot cost
            ' is grossed up by IEPS and IVA before the margin is measured.
            DalveniaBarraDalveniaBarra = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)
            If DalveniaBarraDalveniaBarra = True Then
                SinIva = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
                If SinIva = False Then
                    Costo = cto * (1 + (Ieps / 100)) * (1 + (Iva / 100))

                End If
            End If


        End If


        ' Only positive prices are divided; zero or negative ones show "0" instead of dividing by
        ' zero.
        If txtPrecio1.Valor > 0 Then
            lblReal1.Text = Math.Round(((txtPrecio1.Valor - Costo) / txtPrecio1.Valor) * 100, 2)
        Else
            lblReal1.Text = "0"
        End If

        If txtPrecio2.Valor > 0 Then
            lblReal2.Text = Math.Round(((txtPrecio2.Valor - Costo) / txtPrecio2.Valor) * 100, 2)
        Else
            lblReal2.Text = "0"
        End If

        If txtPrecio3.Valor > 0 Then
            lblReal3.Text = Math.Round(((txtPrecio3.Valor - Costo) / txtPrecio3.Valor) * 100, 2)
        Else
            lblReal3.Text = "0"
        End If

        If txtPrecio4.Valor > 0 Then
            lblReal4.Text = Math.Round(((txtPrecio4.Valor - Costo) / txtPrecio4.Valor) * 100, 2)
        Else
            lblReal4.Text = "0"
        End If

        If txtPrecio5.Valor > 0 Then
            lblReal5.Text = Math.Round(((txtPrecio5.Valor - Costo) / txtPrecio5.Valor) * 100, 2)
        Else
            lblReal5.Text = "0"
        End If

        If txtPrecio6.Valor > 0 Then
            lblReal6.Text = Math.Round(((txtPrecio6.Valor - Costo) / txtPrecio6.Valor) * 100, 2)
        Else
            lblReal6.Text = "0"
        End If

        If txtPrecio7.Valor > 0 Then
            lblReal7.Text = Math.Round(((txtPrecio7.Valor - Costo) / txtPrecio7.Valor) * 100, 2)
        Else
            lblReal7.Text = "0"
        End If

        If txtPrecio8.Valor > 0 Then
            lblReal8.Text = Math.Round(((txtPrecio8.Valor - Costo) / txtPrecio8.Valor) * 100, 2)
        Else
            lblReal8.Text = "0"
        End If


    End Sub


    Private Sub txtCtoPivote_Load(sender As System.Object, e As System.EventArgs) Handles txtCtoPivote.Load

    End Sub

    ''' <summary>
    ''' With DALVENIA and SINIVA both on, entering the pivot field strips IEPS and IVA from it, so
    ''' the user edits the net cost. Example: 125.28 with IEPS 8 and IVA 16 becomes 125.28 / 1.08 /
    ''' 1.16 = 100. Both flags are read before the DALVENIA test.
    ''' </summary>
    Private Sub txtCtoPivote_txtGotFocus() Handles txtCtoPivote.txtGotFocus
        Dim DalveniaBarraDalveniaBarra, SinIva As Boolean

        DalveniaBarraDalveniaBarra = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)
        SinIva = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
        If DalveniaBarraDalveniaBarra = False Then Exit Sub

        If SinIva = True Then
            txtCtoPivote.Valor = txtCtoPivote.Valor / (1 + (txtIEPS.Valor / 100)) / (1 + (txtIVA.Valor / 100))
        End If
    End Sub

    ''' <summary>
    ''' Reverses the focus conversion on leaving, e.g. 100 back to 100 * 1.08 * 1.16 = 125.28. The
    ''' round trip returns the same value only if txtIEPS and txtIVA are unchanged between entering
    ''' and leaving.
    ''' </summary>
    Private Sub txtCtoPivote_txtLostFocus() Handles txtCtoPivote.txtLostFocus
        Dim DalveniaBarraDalveniaBarra, SinIva As Boolean

        DalveniaBarraDalveniaBarra = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False)
        If DalveniaBarraDalveniaBarra = False Then Exit Sub

        SinIva = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
        If SinIva = True Then
            txtCtoPivote.Valor = txtCtoPivote.Valor * (1 + (txtIEPS.Valor / 100)) * (1 + (txtIVA.Valor / 100))
        End If
        ' The copy to txtCtoPivote2 happens only when DALVENIA is on, because the method exits
        ' earlier otherwise.
        txtCtoPivote2.Valor = txtCtoPivote.Valor
    End Sub

    ''' <summary>
    ''' Runs a stock entry or exit through the object Tardio returns, passing code, description and
    ''' a cost. The cost is the average cost when gloPromedio is set, otherwise the pivot cost. A
    ''' True result reloads the form through CargarValores.
    ''' </summary>
    Private Sub cmdEntSal_Click(sender As System.Object, e As System.EventArgs) Handles cmdEntSal.Click
        Dim conn As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
        Dim Ok As Boolean
        If gloPromedio Then
            Ok = conn.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)
        Else
            Ok = conn.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
        End If

        If Ok Then CargarValores()
    End Sub

    ''' <summary>
    ''' F8 deletes the current row's alternate code from ALTERNOS, removes the row from the grid,
    ''' and re-reads this product's alternates into dtAlternos. It acts only when the grid has more
    ''' than one row. Any exception closes the connection and shows its message.
    ''' </summary>
    Private Sub gridAlternos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles gridAlternos.KeyDown
        If e.KeyCode = Keys.F8 Then
            Dim cnn As New SqlConnection
            Try
                If gridAlternos.Rows.Count > 1 Then
                    ' The alternate code is taken from the CODALTERNO column of the current row,
                    ' found by column name.
                    Dim alterno As String = gridAlternos.Item(gridAlternos.Columns("CODALTERNO").Index, gridAlternos.CurrentRow.Index).Value

                    Dim conn As New clsConexiones.clsConexiones
                    Dim strSQL As String


                    conn.Conexion(cnn)
                    ' Both the product code and the alternate code have single quotes doubled
                    ' before going into the DELETE.
                    conn.EjecutaSQL("DELETE FROM ALTERNOS WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODALTERNO='" & Replace(alterno, "'", "''") & "'", cnn)
                    gridAlternos.Rows.Remove(gridAlternos.CurrentRow())
                    strSQL = "Select CODALTERNO, EQUIVALENCIA  FROM ALTERNOS WHERE CODIGO='" + Replace(Codigo, "'", "''") + "'"


                    dtAlternos = conn.LeerSQL(strSQL, cnn)
                    cnn.Close()
                    gridAlternos.Refresh()
                End If
            Catch ex As Exception
                cnn.Close()
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Once the line text is 10 characters long, Backspace passes through unchanged. Any other key
    ''' has its KeyChar replaced with the null character, and Handled ends as False.
    ''' </summary>
    Private Sub cboLinea_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboLinea.KeyPress
        If Len(cboLinea.Text) = 10 Then
            Select Case e.KeyChar
                Case Chr(Keys.Back)
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = ChrW(0)
                    e.Handled = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same 10-character handling as cboLinea_KeyPress, applied to the brand combo.
    ''' </summary>
    Private Sub cboMarca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboMarca.KeyPress
        If Len(cboMarca.Text) = 10 Then
            Select Case e.KeyChar
                Case Chr(Keys.Back)
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = ChrW(0)
                    e.Handled = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same 10-character handling as cboLinea_KeyPress, applied to the location combo.
    ''' </summary>
    Private Sub cboUbicacion_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboUbicacion.KeyPress
        If Len(cboUbicacion.Text) = 10 Then
            Select Case e.KeyChar
                Case Chr(Keys.Back)
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = ChrW(0)
                    e.Handled = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same flow as cmdEntSal_Click but calls Ajuste: average cost when gloPromedio is set, pivot
    ''' cost otherwise, and a reload through CargarValores on True.
    ''' </summary>
    Private Sub cmdAjuste_Click(sender As System.Object, e As System.EventArgs) Handles cmdAjuste.Click
        Dim conn As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
        Dim Ok As Boolean
        If gloPromedio Then
            Ok = conn.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)
        Else
            Ok = conn.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
        End If

        If Ok Then CargarValores()
    End Sub

    ''' <summary>
    ''' Renames the product's code in every table listed below, after a confirmation whose default
    ''' button is No and a prompt for the new code. An empty answer, including Cancel, stops before
    ''' any database work.
    ''' </summary>
    Private Sub btnCambioCodigo_Click(sender As System.Object, e As System.EventArgs) Handles btnCambioCodigo.Click

        Dim Codigo As String

        If MsgBox("Esta opción permite cambiar el código de un producto y es un proceso delicado" + vbCrLf + "¿Deseas continuar?", vbQuestion + vbDefaultButton2 + vbYesNo) = vbNo Then
            Exit Sub
        End If

        Codigo = InputBox("Introduce el núevo codigo del producto")
        If Codigo = "" Then Exit Sub

        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim strSQL As String
        Dim dt As New DataTable
        ' Both codes have single quotes doubled once and are reused in every statement below.
        Dim CodigoSQL As String = Replace(Codigo, "'", "''")
        Dim CodigoActualSQL As String = Replace(txtCodigo.Texto, "'", "''")

        conn.Conexion(cnn)

        dt = New DataTable
        dt = conn.LeerSQL("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO='" & CodigoSQL & "'", cnn)

        ' If the new code already belongs to a product in INVENTARIO, that product's description
        ' is shown and nothing is changed. The connection is closed before exiting.
        If dt.Rows.Count > 0 Then
            cnn.Close()
            Mensaje.Mensaje("NO SE PUEDE REALIZAR EL CAMBIO! ya que el código que intentas usar pertenece al producto: ", dt(0)(0), True, False, True)
            Exit Sub
        End If

        ' Movement, document, order, invoice, remission, CFDI and alternate-code rows are updated
        ' before INVENTARIO, each as its own statement on the same open connection.
        strSQL = "UPDATE MINV set CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE PARTIDAS SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE PARTIDAS_PAGOS SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE DOCTOS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)



        strSQL = "UPDATE COMPRAS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE ORDENES_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE FACTURAS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE REMISIONES_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE FACTURAS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE CFDI_PART set CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE ALTERNOS SET CODIGO ='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        ' INVENTARIO is renamed last, and SINCRONIZADO is reset to 0 on the renamed row.
        strSQL = "UPDATE INVENTARIO SET CODIGO='" & CodigoSQL & "', SINCRONIZADO=0 WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        ' Both the code box and the form's Codigo field take the new code, so later queries that
        ' use Me.Codigo, such as the alternates reload, find the renamed rows.
        txtCodigo.Texto = Codigo
        Me.Codigo = Codigo
        cnn.Close()

        MsgBox("Actualización realizada con éxito.")
    End Sub

    ''' <summary>
    ''' Outside edit mode, every resize moves focus back to the code field.
    ''' </summary>
    Private Sub frmInventario_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If Editar = False Then
            txtCodigo.Enfoca()
        End If
    End Sub

    Private Sub btnExist_Click(sender As System.Object, e As System.EventArgs) Handles btnExist.Click

    End Sub

    ''' <summary>
    ''' Choosing the no-variant type shows and enables adjustment and movement only in edit mode for
    ''' an inventoried item. btnExist and btnEtiquetas are hidden in every case.
    ''' </summary>
    Private Sub radSin_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radSin.CheckedChanged
        If Editar = True Then
            If chkInventariable.Checked = True Then
                cmdAjuste.Visible = True
                cmdEntSal.Visible = True
                cmdAjuste.Enabled = True
                cmdEntSal.Enabled = True
            End If
        End If
        btnExist.Visible = False
        btnEtiquetas.Visible = False
    End Sub

    ''' <summary>
    ''' The size, color and size-color types hide adjustment and movement and show btnExist instead.
    ''' </summary>
    Private Sub radTallas_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radTallas.CheckedChanged
        cmdAjuste.Visible = False
        cmdEntSal.Visible = False
        btnExist.Visible = True
        btnEtiquetas.Visible = False
    End Sub

    Private Sub radColores_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radColores.CheckedChanged
        cmdAjuste.Visible = False
        cmdEntSal.Visible = False
        btnExist.Visible = True
        btnEtiquetas.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the average-cost dialog seeded with the current average. On Ok, the returned cost goes
    ''' into both average-cost fields, both last-cost fields and Costo_Prom, then is saved to
    ''' INVENTARIO. Cancelling leaves fields and database untouched.
    ''' </summary>
    Private Sub btnCostoProm_Click(sender As System.Object, e As System.EventArgs) Handles btnCostoProm.Click
        Dim f As New frmCostoPromedio
        f.Costo = txtCtoProm.Valor

        f.ShowDialog()

        If f.Ok = True Then
            txtCtoProm.Valor = f.Costo
            txtCtoProm2.Valor = f.Costo
            txtUltCto.Valor = f.Costo
            txtUltCto2.Valor = f.Costo
            Costo_Prom = f.Costo
        Else
            Exit Sub
        End If

        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        conn.Conexion(cnn)

        ' COSTO_PROM and ULT_COSTO get the same value, since both fields were just set from
        ' f.Costo.
        conn.EjecutaSQL("UPDATE INVENTARIO SET COSTO_PROM=" & txtCtoProm.Valor & ", ULT_COSTO=" & txtUltCto.Valor & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", cnn)
        cnn.Close()
    End Sub

    Private Sub radTallaColor_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radTallaColor.CheckedChanged
        cmdAjuste.Visible = False
        cmdEntSal.Visible = False
        btnExist.Visible = True
        btnEtiquetas.Visible = False
    End Sub

    Private Sub radCtoPromedio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCtoPromedio.CheckedChanged

    End Sub

    Private Sub radUltCto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radUltCto.CheckedChanged

    End Sub

    Private Sub radCtoPivote_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCtoPivote.CheckedChanged

    End Sub

    ''' <summary>
    ''' Derives each margin as markup on cost from the current prices and writes it to the checked
    ''' margin fields. Unlike btnCalcular_Click, the pivot cost is used as shown, with no IEPS or
    ''' IVA adjustment.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim cto As Double, k As Integer

        ' If no cost radio is checked, cto stays 0 and every margin becomes 0.
        If radCtoPromedio.Checked = True Then
            cto = txtCtoProm.Valor

        ElseIf radUltCto.Checked = True Then
            cto = txtUltCto.Valor
        ElseIf radCtoPivote.Checked = True Then
            cto = txtCtoPivote.Valor
        End If


        Dim p1, p2, p3, p4, p5, p6, p7, p8 As Double
        Dim u1, u2, u3, u4, u5, u6, u7, u8 As Double
        p1 = txtPrecio1.Valor
        p2 = txtPrecio2.Valor
        p3 = txtPrecio3.Valor
        p4 = txtPrecio4.Valor
        p5 = txtPrecio5.Valor
        p6 = txtPrecio6.Valor
        p7 = txtPrecio7.Valor
        p8 = txtPrecio8.Valor

        ' This is the markup on cost, the inverse of the price formula in btnCalcular_Click. For
        ' example, price 150 and cost 100 give (150-100)/100 = 0.5, shown as 50. A cto of 0 gives
        ' a margin of 0, so nothing is divided by zero.
        If p1 > 0 And cto <> 0 Then
            u1 = (p1 - cto) / cto
        Else
            u1 = 0
        End If

        If p2 > 0 And cto <> 0 Then
            u2 = (p2 - cto) / cto
        Else
            u2 = 0
        End If

        If p3 > 0 And cto <> 0 Then
            u3 = (p3 - cto) / cto
        Else
            u3 = 0
        End If

        If p4 > 0 And cto <> 0 Then
            u4 = (p4 - cto) / cto
        Else
            u4 = 0
        End If

        If p5 > 0 And cto <> 0 Then
            u5 = (p5 - cto) / cto
        Else
            u5 = 0
        End If

        If p6 > 0 And cto <> 0 Then
            u6 = (p6 - cto) / cto
        Else
            u6 = 0
        End If

        If p7 > 0 And cto <> 0 Then
            u7 = (p7 - cto) / cto
        Else
            u7 = 0
        End If

        If p8 > 0 And cto <> 0 Then
            u8 = (p8 - cto) / cto
        Else
            u8 = 0
        End If

        ' DECIMALES defaults to 2 here but to 1 in btnCalcular_Click, so with no setting in
        ' Conf.ini the two round differently.
        k = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2)

        ' Example: markup 0.5 becomes 50 after * 100 and rounding. Unchecked rows keep their
        ' existing margins.
        If chkUtil1.Checked = True Then txtUtil1.Valor = Math.Round(u1 * 100, k)
        If chkUtil2.Checked = True Then txtUtil2.Valor = Math.Round(u2 * 100, k)
        If chkUtil3.Checked = True Then txtUtil3.Valor = Math.Round(u3 * 100, k)
        If chkUtil4.Checked = True Then txtUtil4.Valor = Math.Round(u4 * 100, k)
        If chkUtil5.Checked = True Then txtUtil5.Valor = Math.Round(u5 * 100, k)
        If chkUtil6.Checked = True Then txtUtil6.Valor = Math.Round(u6 * 100, k)
        If chkUtil7.Checked = True Then txtUtil7.Valor = Math.Round(u7 * 100, k)
        If chkUtil8.Checked = True Then txtUtil8.Valor = Math.Round(u8 * 100, k)
    End Sub

End Class
