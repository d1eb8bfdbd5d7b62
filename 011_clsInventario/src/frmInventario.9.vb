' Handles the events of the product form's controls. The line, brand, location, unit and
' classification lists cap what is typed. The first three lists fill once from the values already
' in INVENTARIO. The barcode, product-key and unit-key fields are checked against their tables
' when they lose focus. Cost, margins and the product code itself can be changed from here, and
' some of these changes go straight to the database instead of waiting for Accept. Columna,
' Renglon and IniciarEdicion carry the next alternate-code cell from CellEndEdit to the
' tmrPosicionar tick. DDM, DDU and DDLinea remember which lists are already loaded.
Imports System.Data.SqlClient

' Handlers the Designer's controls raise. The other copies of the product form (018_clsReportesInve
' frmInventario, and frmInventarioComanda/frmInventarioTouch here) have the same ones.
Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    Private Sub cboLinea_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboLinea.KeyPress
        ' Once the text reaches exactly 10 characters, every key but Backspace has its KeyChar
        ' replaced by ChrW(0), so nothing more is inserted. Handled is left False, so the zeroed
        ' key still passes on.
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

    Private Sub cboMarca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboMarca.KeyPress
        ' Same 10-character cap as the line list, applied to the brand text.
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

    Private Sub cboUbicacion_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboUbicacion.KeyPress
        ' Same 10-character cap, applied to the location text.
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

    Private Sub cmdAjuste_Click(sender As System.Object, e As System.EventArgs) Handles cmdAjuste.Click
        ' The inventory-process class is created late-bound through Tardio, so Ajuste is resolved
        ' at run time on an Object.
        Dim conn As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
        Dim Ok As Boolean
        ' gloPromedio decides which cost the adjustment works with: the average cost, or the pivot
        ' cost otherwise.
        If gloPromedio Then
            Ok = conn.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)
        Else
            Ok = conn.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
        End If

        ' The form reloads only when Ajuste reports success, so a cancelled adjustment leaves the
        ' shown values untouched.
        If Ok Then CargarValores()
    End Sub

    Private Sub btnCambioCodigo_Click(sender As System.Object, e As System.EventArgs) Handles btnCambioCodigo.Click

        Dim Codigo As String

        ' vbDefaultButton2 makes No the default answer, so pressing Enter cancels.
        If MsgBox("Esta opción permite cambiar el código de un producto y es un proceso delicado" + vbCrLf + "¿Deseas continuar?", vbQuestion + vbDefaultButton2 + vbYesNo) = vbNo Then
            Exit Sub
        End If

        Codigo = InputBox("Introduce el núevo codigo del producto")
        ' An empty answer, or Cancel on the input box, ends here before any connection is opened.
        If Codigo = "" Then Exit Sub

        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim strSQL As String
        Dim dt As New DataTable
        ' Single quotes are doubled in both codes because they are pasted into the SQL text. The
        ' current code is taken from txtCodigo before anything changes.
        Dim CodigoSQL As String = Replace(Codigo, "'", "''")
        Dim CodigoActualSQL As String = Replace(txtCodigo.Texto, "'", "''")

        conn.Conexion(cnn)

        dt = New DataTable
        dt = conn.LeerSQL("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO='" & CodigoSQL & "'", cnn)

        ' A new code that already belongs to a product stops the rename, and the message names
        ' that product's description.
        If dt.Rows.Count > 0 Then
            cnn.Close()
            Mensaje.Mensaje("NO SE PUEDE REALIZAR EL CAMBIO! ya que el código que intentas usar pertenece al producto: ", dt(0)(0), True, False, True)
            Exit Sub
        End If

        ' Every table below that holds the product code is rewritten from the old code to the new
        ' one, one statement at a time, through EjecutaSQL.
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

        ' INVENTARIO is rewritten last, and SINCRONIZADO=0 marks the product as changed.
        strSQL = "UPDATE INVENTARIO SET CODIGO='" & CodigoSQL & "', SINCRONIZADO=0 WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        ' The form's field and Me.Codigo take the new code, so later saves and look-ups on this
        ' form use it.
        txtCodigo.Texto = Codigo
        Me.Codigo = Codigo
        cnn.Close()

        MsgBox("Actualización realizada con éxito.")
    End Sub

    Private Sub btnExist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExist.Click
        ' The size-and-colour option opens frmExistTallaYColor. Any other choice opens
        ' frmExistTallaColor.
        If radTallaColor.Checked Then
            Dim NewForm As New frmExistTallaYColor
            NewForm.Codigo = txtCodigo.Texto
            NewForm.Precio = txtPrecio1.Valor
            NewForm.Descripcion = txtDescripcion.Texto
            ' Val takes the leading number of the label text, or 0 if it has none.
            NewForm.Cantidad = Val(lblExistencia.Text)
            NewForm.Show()
        Else
            Dim NewForm As New frmExistTallaColor
            ' With neither the sizes nor the colours option checked, Talla keeps its default of
            ' True and stock is shown by size.
            If radTallas.Checked Then NewForm.Talla = True Else If radColores.Checked Then NewForm.Talla = False
            NewForm.Precio = txtPrecio1.Valor
            NewForm.Codigo = txtCodigo.Texto
            NewForm.Descripcion = txtDescripcion.Texto
            NewForm.Cantidad = Val(lblExistencia.Text)
            NewForm.Show()
        End If
    End Sub

    Private Sub btnCostoProm_Click(sender As System.Object, e As System.EventArgs) Handles btnCostoProm.Click
        ' The average-cost form opens modally, seeded with the current average cost.
        Dim f As New frmCostoPromedio
        f.Costo = txtCtoProm.Valor

        f.ShowDialog()

        If f.Ok = True Then
            ' An accepted cost replaces the average cost, the last cost, both of their second
            ' copies and the Costo_Prom field alike.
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

        ' The new costs are written to INVENTARIO at once, so they stand even if the form is later
        ' closed without Accept.
        conn.EjecutaSQL("UPDATE INVENTARIO SET COSTO_PROM=" & txtCtoProm.Valor & ", ULT_COSTO=" & txtUltCto.Valor & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", cnn)
        cnn.Close()
    End Sub

    Private Sub radCtoPromedio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCtoPromedio.CheckedChanged

    End Sub

    Private Sub radUltCto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radUltCto.CheckedChanged

    End Sub

    Private Sub radCtoPivote_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCtoPivote.CheckedChanged

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim cto As Double, k As Integer

        ' The base cost comes from whichever cost option is checked. With none checked, cto stays
        ' 0 and every margin comes out 0.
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

        ' k is the number of decimals, read from the DECIMALES entry of Conf.ini, with 2 passed in
        ' as the default.
        k = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2)

        ' Only margins whose check box is ticked are overwritten. For example, u1 = 0.5 with k = 2
        ' puts 50 in txtUtil1, and an unticked margin keeps what it had.
        If chkUtil1.Checked = True Then txtUtil1.Valor = Math.Round(u1 * 100, k)
        If chkUtil2.Checked = True Then txtUtil2.Valor = Math.Round(u2 * 100, k)
        If chkUtil3.Checked = True Then txtUtil3.Valor = Math.Round(u3 * 100, k)
        If chkUtil4.Checked = True Then txtUtil4.Valor = Math.Round(u4 * 100, k)
        If chkUtil5.Checked = True Then txtUtil5.Valor = Math.Round(u5 * 100, k)
        If chkUtil6.Checked = True Then txtUtil6.Valor = Math.Round(u6 * 100, k)
        If chkUtil7.Checked = True Then txtUtil7.Valor = Math.Round(u7 * 100, k)
        If chkUtil8.Checked = True Then txtUtil8.Valor = Math.Round(u8 * 100, k)
    End Sub

    Private Sub cboUmedida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboUmedida.KeyPress

        ' Same 10-character cap for the unit of measure. Here Backspace leaves the handler early,
        ' and any other key is zeroed.
        If Len(cboUmedida.Text) = 10 Then

            Select Case e.KeyChar
                Case ControlChars.Back
                    e.Handled = False
                    Exit Sub
            End Select

            e.Handled = True
            e.KeyChar = Chr(0)
            e.Handled = False

        End If
    End Sub

    Private Sub txtCodigo2_txtLostFocus() Handles txtCodigo2.txtLostFocus

        ' An empty barcode needs no check, so Accept is re-enabled, which undoes an earlier block.
        If txtCodigo2.Texto = "" Then
            btnAceptar.Enabled = True
            Exit Sub
        End If

        Dim C As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlConnection
        Dim Tbl As New DataTable
        Dim Sql As String

        Call C.Conexion(CnSQL)

        ' A match on either CODIGO or CODIGO2 counts, so the barcode may not equal another
        ' product's main code either.
        Sql = "SELECT DESCRIPCION, CODIGO FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo2.Texto, "'", "''") & "' OR CODIGO2='" & Replace(txtCodigo2.Texto, "'", "''") & "'"
        Tbl = C.LeerSQL(Sql, CnSQL)

        CnSQL.Close()
        ' The product being edited already carries its own barcode; only other products count.
        For Each Fila As DataRow In Tbl.Select()
            ' Tbl.Select() returns an array of the rows, so rows can be removed from Tbl while
            ' this loop walks that array.
            If CStr(Fila("CODIGO")) = txtCodigo.Texto Then Tbl.Rows.Remove(Fila)
        Next

        ' A barcode already on another product disables Accept until the field is changed to an unused
        ' or empty code.
        If Tbl.Rows.Count > 0 Then

            Call Mensaje.Mensaje("El código de barras que intentas capturar ya pertenece al producto", Tbl(0)(0), True, False, True)
            btnAceptar.Enabled = False
        Else
            btnAceptar.Enabled = True
        End If
    End Sub

    Private Sub tmrPosicionar_Tick(sender As Object, e As EventArgs) Handles tmrPosicionar.Tick
        ' The timer runs the cell move after CellEndEdit has finished, because a grid does not
        ' allow its current cell to change from inside that event.
        Me.KeyPreview = True
        ' The timer turns itself off, so each edit triggers at most one move.
        tmrPosicionar.Enabled = False
        ' The move goes to the cell that CellEndEdit left in Columna and Renglon.
        gridAlternos.CurrentCell = gridAlternos.Item(Columna, Renglon)
        If IniciarEdicion = True Then
            gridAlternos.BeginEdit(True)
        End If

        ' IniciarEdicion is cleared after each tick, so a later move does not open the editor
        ' unless it is asked for again.
        IniciarEdicion = False
    End Sub

    Private Sub gridAlternos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles gridAlternos.EditingControlShowing
        Dim TxtBox As TextBox = CType(e.Control, TextBox)
        ' cellTextBox keeps the editing control, so other code can reach the text being typed.
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        With CType(e.Control, System.Windows.Forms.TextBox)
            With e.CellStyle
                ' Static builds the bold 10-point font once, from the family of the first cell
                ' edited, and reuses it for every later edit.
                Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
                .Font = Negrita
                ' The cell being edited shows white bold text on red.
                .BackColor = Color.Red
                .ForeColor = Color.White
            End With
        End With
    End Sub

    Private Sub validar_Keypress(sender As Object, e As KeyPressEventArgs)
        Dim col As Integer
        col = gridAlternos.CurrentCell.ColumnIndex
        ' Only the CANTIDAD column is filtered. Other columns accept any key.
        If col = gridAlternos.Columns("CANTIDAD").Index Then
            Dim Car As Char
            Car = e.KeyChar
            Dim txtbox As TextBox
            txtbox = sender
            ' An asterisk is let through untouched.
            If Car = "*" Then Exit Sub

            ' Digits, Backspace and a single decimal point are allowed. For example, "12."
            ' followed by "." rejects the second point. Char.IsNumber also accepts non-ASCII
            ' digits.
            If Char.IsNumber(Car) Or Car = ControlChars.Back Or (Car = "." And Not txtbox.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If

        End If
    End Sub

    Private Sub gridAlternos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles gridAlternos.CellEndEdit

        ' CodAlternoEditado is set after any cell edit, whatever the column.
        CodAlternoEditado = True
        If gridAlternos.Columns(e.ColumnIndex).Name() = "CODALTERNO" Then

            ' A new alternate code with no equivalence gets 1 as its default.
            If gridAlternos.Item(gridAlternos.Columns("EQUIVALENCIA").Index, e.RowIndex).Value Is DBNull.Value Then
                gridAlternos.Item(gridAlternos.Columns("EQUIVALENCIA").Index, e.RowIndex).Value = 1
            End If

            ' After either column is edited, the cursor is sent to the CODALTERNO cell of the next
            ' row. The timer does the move.
            Columna = gridAlternos.Columns("CODALTERNO").Index
            Renglon = e.RowIndex + 1

            tmrPosicionar.Enabled = True

        ElseIf gridAlternos.Columns(e.ColumnIndex).Name = "EQUIVALENCIA" Then

            Columna = gridAlternos.Columns("CODALTERNO").Index
            Renglon = e.RowIndex + 1

            tmrPosicionar.Enabled = True

        End If



    End Sub

    Private Sub txtIdentificacion_txtLostFocus() Handles txtIdentificacion.txtLostFocus

        ' The product key's description is looked up each time the field loses focus.
        Call DameIdentificacion()

    End Sub

    Private Sub txtClaveUnidad_txtLostFocus() Handles txtClaveUnidad.txtLostFocus

        Call DameUnidad()

    End Sub

    Private Sub DameIdentificacion()

        ' An empty key clears the description label and skips the query.
        If txtIdentificacion.Texto = "" Then
            lblIdentificación.Text = ""
            Exit Sub
        End If

        Dim C As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlConnection
        Dim Tbl As New DataTable

        Call C.Conexion(CnSQL)
        Tbl = C.LeerSQL("SELECT DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE='" & Replace(txtIdentificacion.Texto, "'", "''") & "'", CnSQL)
        CnSQL.Close()

        ' A key that is found shows its description. A missing key shows NO ENCONTRADA. Both take
        ' Label61's colour.
        If Tbl.Rows.Count > 0 Then
            lblIdentificación.Text = Tbl(0)(0)
            lblIdentificación.ForeColor = Label61.ForeColor
        Else
            lblIdentificación.Text = "NO ENCONTRADA"
            lblIdentificación.ForeColor = Label61.ForeColor

        End If

    End Sub

    Private Sub DameUnidad()

        ' Same pattern as DameIdentificacion, against UNIDADES: empty clears the label, and a
        ' missing key shows NO ENCONTRADA.
        If txtClaveUnidad.Texto = "" Then
            lblUnidad.Text = ""
            Exit Sub
        End If
        Dim C As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlConnection
        Dim Tbl As New DataTable

        Call C.Conexion(CnSQL)
        Tbl = C.LeerSQL("SELECT NOMBRE FROM UNIDADES WHERE CLAVE='" & Replace(txtClaveUnidad.Texto, "'", "''") & "'", CnSQL)
        CnSQL.Close()
        If Tbl.Rows.Count > 0 Then
            lblUnidad.Text = Tbl(0)(0)
            lblUnidad.ForeColor = Label61.ForeColor
        Else
            lblUnidad.Text = "NO ENCONTRADA"
            lblUnidad.ForeColor = Label61.ForeColor

        End If

    End Sub

    Private Sub cboClasificacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboClasificacion.KeyPress
        ' The 16-character cap here applies to the length of cboClasificacion.Text.
        If Len(cboClasificacion.Text) = 16 Then

            ' At the cap, Backspace passes and every other key is zeroed, as in the unit list.
            Select Case e.KeyChar
                Case ControlChars.Back
                    e.Handled = False
                    Exit Sub
            End Select

            e.Handled = True
            e.KeyChar = Chr(0)
            e.Handled = False

        End If
    End Sub

    Private Sub cboMarca_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMarca.DropDown

        ' DDM keeps the brand list from being reloaded on later drop-downs. It is set only after a
        ' successful fill, so a failed connection is retried the next time the list opens.
        If Not DDM Then
            Dim Conny As New SqlConnection
            Dim cClase As New clsConexiones.clsConexiones
            If Not cClase.Conexion(Conny) Then
                MsgBox("No se pudo establecer conexión")
            Else
                cClase = Nothing
                Dim SQLtxt As String
                Dim Comando As SqlCommand
                SQLtxt = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
                Comando = New SqlCommand(SQLtxt, Conny)
                Dim mDR As SqlDataReader = Nothing
                Try
                mDR = Comando.ExecuteReader
                ' The typed brand is saved before the list is cleared. BuscaEnCombo then looks for
                ' it in the refilled list.
                Dim Acr As String = cboMarca.Text
                cboMarca.Items.Clear()
                Do While mDR.Read
                    ' NULL brands are skipped. SelectedIndex is set to 0 on each add, so the first
                    ' brand is selected until BuscaEnCombo runs.
                    If mDR(0) IsNot DBNull.Value Then
                        cboMarca.Items.Add(mDR(0))
                        cboMarca.SelectedIndex = 0
                    End If
                Loop
                BuscaEnCombo(cboMarca, Acr)
                DDM = True
                Finally
                ' Finally closes the reader and the connection even when the read fails.
                If mDR IsNot Nothing Then mDR.Close()
                Conny.Close()
                End Try
            End If
        End If

    End Sub

    Private Sub cboUbicacion_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUbicacion.DropDown

        ' Same load-once pattern as the brand list, driven by DDU, for locations.
        If Not DDU Then
            Dim Conny As New SqlConnection
            Dim cClase As New clsConexiones.clsConexiones
            If Not cClase.Conexion(Conny) Then
                MsgBox("No se pudo establecer conexión")
            Else
                cClase = Nothing
                Dim SQLtxt As String
                Dim Comando As SqlCommand
                SQLtxt = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
                Comando = New SqlCommand(SQLtxt, Conny)
                Dim mDR As SqlDataReader = Nothing
                Try
                mDR = Comando.ExecuteReader
                Dim Acr As String = cboUbicacion.Text
                cboUbicacion.Items.Clear()
                Do While mDR.Read
                    If mDR(0) IsNot DBNull.Value Then
                        cboUbicacion.Items.Add(mDR(0))
                        cboUbicacion.SelectedIndex = 0
                    End If
                Loop
                BuscaEnCombo(cboUbicacion, Acr)
                DDU = True
                Finally
                If mDR IsNot Nothing Then mDR.Close()
                Conny.Close()
                End Try
            End If
        End If

    End Sub

  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
    ' The schema viewer opens modeless, so this form stays usable while it is open.
    Dim frm As New frmVerEsquemas
    With frm

      .Show()
    End With
  End Sub

    Private Sub btnEtiquetas_Click(sender As Object, e As EventArgs) Handles btnEtiquetas.Click
        EtiquetasManuel()
    End Sub

    Private Sub txtIdentificacion_btnClick() Handles txtIdentificacion.btnClick
        ' The product-key help opens modally. Only an accepted choice overwrites the field.
        Dim frm As New frmAyudaIdentificacion
        frm.ShowDialog()
        If frm.Ok Then txtIdentificacion.Texto = frm.Clave
    End Sub

    Private Sub txtClaveUnidad_btnClick() Handles txtClaveUnidad.btnClick
        ' The unit help works the same way, for the unit key.
        Dim frm As New frmAyudaUnidades
        frm.ShowDialog()
        If frm.Ok Then txtClaveUnidad.Texto = frm.Clave
    End Sub

    ' The line list loads from the products the first time it opens, as the brand list does.
    Private Sub cboLinea_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLinea.DropDown

        If Not DDLinea Then
            Dim Conny As New SqlConnection
            Dim cClase As New clsConexiones.clsConexiones
            If Not cClase.Conexion(Conny) Then
                MsgBox("No se pudo establecer conexión")
            Else
                cClase = Nothing
                Dim SQLtxt As String
                Dim Comando As SqlCommand
                SQLtxt = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
                Comando = New SqlCommand(SQLtxt, Conny)
                Dim mDR As SqlDataReader = Nothing
                Try
                mDR = Comando.ExecuteReader
                Dim Acr As String = cboLinea.Text
                cboLinea.Items.Clear()
                Do While mDR.Read
                    If mDR(0) IsNot DBNull.Value Then
                        cboLinea.Items.Add(mDR(0))
                        cboLinea.SelectedIndex = 0
                    End If
                Loop
                BuscaEnCombo(cboLinea, Acr)
                DDLinea = True
                Finally
                If mDR IsNot Nothing Then mDR.Close()
                Conny.Close()
                End Try
            End If
        End If

    End Sub

    Private Sub EtiquetasManuel()

        ' Val reads the leading number, and assigning it to an Integer rounds it. For example,
        ' "2.6" gives 3, while "abc" gives 0 and stops at the next line.
        Dim CuantasEtiquetas As Integer = Val(InputBox("¿Cuantas etiquetas deseas imprimir?"))
        If Val(CuantasEtiquetas) < 1 Then Exit Sub

        ' The label template Etiqueta.prn must sit beside the program. If it is missing, nothing
        ' is printed.
        Dim sRuta As String = AppPath() & "\" & "Etiqueta.prn"
        If Not System.IO.File.Exists(sRuta) Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", sRuta, True, False, True)
            Exit Sub
        End If
        Dim verArchivo As Integer = FreeFile()
        Dim linea As String
        Dim formato As String = ""
        FileOpen(verArchivo, sRuta, OpenMode.Input, OpenAccess.Read)
        ' The whole template is read line by line and rejoined with vbCrLf, so the text ends with
        ' a line break.
        Do While Not EOF(verArchivo) 'Mientras no se sea el fin del archivo
            linea = LineInput(verArchivo)
            formato = formato & linea & vbCrLf
        Loop
        FileClose(verArchivo)

        '------ enviar a impresora
        Dim RawPrinter As New RawPrinterHelper

        ' The label printer's name is read from IMPRESORAETIQUETAS in Conf.ini, with the printer
        ' name shown as the default.
        Dim sPrinter As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAETIQUETAS", "4BARCODE 4B-2054L")
        RawPrinter.OpenPrint(sPrinter)
        ' Renglon is the same field the alternate-code grid uses for its next row, and it is reset
        ' here.
        Renglon = 0

        Dim Codigo As String = txtCodigo.Texto
        Dim Descripcion As String = txtDescripcion.Texto
        Dim Precio1 As Double = txtPrecio1.Valor
        Dim Precio2 As Double = txtPrecio2.Valor
        Dim Lineas As rRenglones = Cadenas(Descripcion)
        ' The template is filled once. The label count goes in as [CANTIDAD] instead of the text
        ' being sent several times.
        Dim Formato2 As String = Reemplazar(formato, Lineas.Renglon1, Lineas.Renglon2, Precio1, Precio2, Codigo, CuantasEtiquetas)
        ' The filled template goes to the printer as raw text through RawPrinterHelper, between
        ' OpenPrint and ClosePrint.
        RawPrinter.SendStringToPrinter(sPrinter, Formato2)
        RawPrinter.ClosePrint()

    End Sub

    ''' <summary>
    ''' Splits the description into the two label lines: the first up to 30 characters, cut at the last
    ''' space within them when there is one, and the next 30 after it.
    ''' </summary>
    Private Function Cadenas(ByVal Descripcion As String) As rRenglones
        Dim Ren As rRenglones
        Dim Texto As String = Trim(Descripcion)
        Dim Corte As Integer = 30
        ' A description of 30 characters or fewer stays whole on the first line.
        If Len(Texto) > 30 Then
            ' The search covers 31 characters, so a space right after character 30 still counts as
            ' a clean cut. For example, a last space at position 24 gives Corte = 23, and with no
            ' space at all Corte stays 30 and the word is split.
            Dim Espacio As Integer = InStrRev(Strings.Left(Texto, 31), " ")
            If Espacio > 1 Then Corte = Espacio - 1
        End If
        Ren.Renglon1 = Strings.Left(Texto, Corte)
        ' The second line starts after the cut, with the leading space trimmed, and is cut to 30
        ' characters. Text beyond 60 or so characters is dropped.
        Ren.Renglon2 = Strings.Left(Trim(Mid(Texto, Corte + 1)), 30)
        ' Renglon3 and Renglon4 are always empty. Only two lines are filled.
        Ren.Renglon3 = ""
        Ren.Renglon4 = ""
        Return Ren
    End Function

    ''' <summary>
    ''' Fills the label template: [DESCRIPCION1], [DESCRIPCION2], [PRECIO1], [PRECIO2], [CODIGO] and [CANTIDAD]
    ''' (the number of labels the printer prints).
    ''' </summary>
    Private Function Reemplazar(ByVal Formato As String, ByVal Renglon1 As String, ByVal Renglon2 As String, ByVal Precio1 As Double, ByVal Precio2 As Double, ByVal Codigo As String, ByVal Cuantas As Integer) As String
        ' Placeholders the template lacks are simply not found, and each one present is replaced
        ' everywhere it appears.
        Dim Salida As String = Formato
        Salida = Replace(Salida, "[DESCRIPCION1]", Renglon1)
        Salida = Replace(Salida, "[DESCRIPCION2]", Renglon2)
        ' Prices use the "$#,##0.00" format, so 1234.5 becomes $1,234.50.
        Salida = Replace(Salida, "[PRECIO1]", Format(Precio1, "$#,##0.00"))
        Salida = Replace(Salida, "[PRECIO2]", Format(Precio2, "$#,##0.00"))
        Salida = Replace(Salida, "[CODIGO]", Codigo)
        Salida = Replace(Salida, "[CANTIDAD]", CStr(Cuantas))
        Return Salida
    End Function

End Class
