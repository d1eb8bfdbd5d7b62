' Handles the secondary actions of the product form: printing labels from a text template to a raw
' printer, opening the existence, cost, size and kit dialogs, computing markup percentages,
' checking barcodes and catalog keys, and recording lots. Every database action builds its own
' clsConexiones connection, runs one or two statements through EjecutaSQL or LeerSQL, and closes
' the connection afterwards. The alternate-codes grid shares state with the rest of the form:
' gridAlternos_CellEndEdit sets Columna, Renglon and CodAlternoEditado, then enables
' tmrPosicionar, whose single tick moves the current cell and optionally starts editing when
' IniciarEdicion is set. Kit rows are written to the KITTS table and mirrored in gridKitt.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsInventario.modInventario
Imports clsFiltroVistas.clsFiltroVistas
Imports clsAccesos.clsAccesos
Imports clsMensaje.clsMensaje
Imports ClassLibrary1.Module1
Imports ExtControls.clsExtControls
Imports System.Security.Cryptography
Imports clsInventario.clsInventarioC
Imports clsProcesosInventario.clsProcesosInventario
Imports clsReportesInve.clsReportesInve
Imports System.Runtime.InteropServices
Imports clsProveedores.clsProveedores
Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a label count, reads the Etiqueta.prn template beside the executable into one
    ''' string, fills it through Reemplazar with the description lines, two prices, the code and the
    ''' count, and sends the result to the label printer in a single raw job.
    ''' </summary>
    Private Sub EtiquetasManuel()

        ' Val reads only leading digits, so "3 copias" gives 3, while Cancel (an empty string) or
        ' text without a leading number gives 0.
        Dim CuantasEtiquetas As Integer = Val(InputBox("¿Cuantas etiquetas deseas imprimir?"))
        ' A count of zero or less ends the method before the template file or the printer is
        ' touched.
        If Val(CuantasEtiquetas) < 1 Then Exit Sub

        Dim sRuta As String = AppPath() & "\" & "Etiqueta.prn"
        If Not System.IO.File.Exists(sRuta) Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", sRuta, True, False, True)
            Exit Sub
        End If
        ' FreeFile supplies an unused file number, and each line is rejoined with vbCrLf, so the
        ' template always reaches the printer with CRLF line ends, including after its last line.
        Dim verArchivo As Integer = FreeFile()
        Dim linea As String
        Dim formato As String = ""
        FileOpen(verArchivo, sRuta, OpenMode.Input, OpenAccess.Read)
        Do While Not EOF(verArchivo) 'Mientras no se sea el fin del archivo
            linea = LineInput(verArchivo)
            formato = formato & linea & vbCrLf
        Loop
        FileClose(verArchivo)

        '------ enviar a impresora
        Dim RawPrinter As New RawPrinterHelper

        ' The printer name comes from the IMPRESORAETIQUETAS key of the DATOS section in Conf.ini,
        ' and the same name is used to open the printer and to send the job.
        Dim sPrinter As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAETIQUETAS", "4BARCODE 4B-2054L")
        RawPrinter.OpenPrint(sPrinter)
        ' Renglon is the form-level row index that tmrPosicionar_Tick also reads, so a tick that
        ' fires after this line targets row 0 of gridAlternos.
        Renglon = 0

        Dim Codigo As String = txtCodigo.Texto
        Dim Descripcion As String = txtDescripcion.Texto
        Dim Precio1 As Double = txtPrecio1.Valor
        Dim Precio2 As Double = txtPrecio2.Valor
        Dim Lineas As rRenglones = Cadenas(Descripcion)
        ' All copies go into one string built from one template, so the count reaches the printer
        ' only through what Reemplazar writes, not through a loop here.
        Dim Formato2 As String = Reemplazar(formato, Lineas.Renglon1, Lineas.Renglon2, Precio1, Precio2, Codigo, CuantasEtiquetas)
        RawPrinter.SendStringToPrinter(sPrinter, Formato2)
        RawPrinter.ClosePrint()

    End Sub

    Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click
        EtiquetasManuel()
    End Sub

    ''' <summary>
    ''' The child form depends on the radio buttons: size-and-colour together opens
    ''' frmExistTallaYColor, and any other choice opens frmExistTallaColor. Both forms get the code,
    ''' the description, the first price and the shown existence.
    ''' </summary>
    Private Sub btnExist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExist.Click
        If radTallaColor.Checked Then
            Dim NewForm As New frmExistTallaYColor
            NewForm.Codigo = txtCodigo.Texto
            NewForm.Precio = txtPrecio1.Valor
            NewForm.Descripcion = txtDescripcion.Texto
            ' The existence is parsed from the label text with Val, which stops at the first
            ' character that is not numeric, so "1,200" gives 1 and "12.5" gives 12.5.
            NewForm.Cantidad = Val(lblExistencia.Text)
            NewForm.Show()
        Else
            Dim NewForm As New frmExistTallaColor
            ' When neither radTallas nor radColores is checked, Talla is not assigned and keeps
            ' the default that frmExistTallaColor gives it.
            If radTallas.Checked Then NewForm.Talla = True Else If radColores.Checked Then NewForm.Talla = False
            NewForm.Precio = txtPrecio1.Valor
            NewForm.Codigo = txtCodigo.Texto
            NewForm.Descripcion = txtDescripcion.Texto
            NewForm.Cantidad = Val(lblExistencia.Text)
            NewForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Opens the cost dialog. Only on Ok does it copy the new cost into both average-cost boxes,
    ''' both last-cost boxes and Costo_Prom, and then write COSTO_PROM and ULT_COSTO for this
    ''' product code.
    ''' </summary>
    Private Sub btnCostoProm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCostoProm.Click

        Dim NewForm As New frmCostoPromedio
        NewForm.Costo = txtCtoProm.Valor
        NewForm.ShowDialog()

        If NewForm.Ok = True Then
            txtCtoProm.Valor = NewForm.Costo
            txtCtoProm2.Valor = NewForm.Costo
            txtUltCto.Valor = NewForm.Costo
            txtUltCto2.Valor = NewForm.Costo
            Costo_Prom = NewForm.Costo

        Else
            Exit Sub
        End If

        Dim Conexión = New clsConexiones.clsConexiones()
        Dim Cnn = New SqlConnection()
        Conexión.Conexion(Cnn)
        ' Single quotes in the code are doubled, so a code such as O'NEIL stays one SQL string
        ' literal and still matches its own row.
        Conexión.EjecutaSQL("UPDATE INVENTARIO SET COSTO_PROM=" & txtCtoProm.Valor & ", ULT_COSTO=" & txtUltCto.Valor & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", Cnn)
        Cnn.Close()

    End Sub

    ''' <summary>
    ''' The three cost radio handlers do nothing; Button2_Click reads which cost radio is checked at
    ''' the moment it runs.
    ''' </summary>
    Private Sub radCtoPromedio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCtoPromedio.CheckedChanged

    End Sub

    Private Sub radUltCto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radUltCto.CheckedChanged

    End Sub

    Private Sub radCtoPivote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCtoPivote.CheckedChanged

    End Sub

    ''' <summary>
    ''' Computes the markup of each of the eight prices over the selected cost as a percentage, and
    ''' writes it only into the markup boxes whose checkbox is ticked. For example, with cost 80 and
    ''' price 100, (100 - 80) / 80 = 0.25, which is shown as 25.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' If none of the cost radios is checked, Costo keeps its initial value of 0.
        Dim Costo As Double

        If radCtoPromedio.Checked Then
            Costo = txtCtoProm.Valor
        ElseIf radUltCto.Checked Then
            Costo = txtUltCto.Valor
        ElseIf radCtoPivote.Checked Then
            Costo = txtCtoPivote.Valor
        End If

        Dim Precio1 As Double = txtPrecio1.Valor
        Dim Precio2 As Double = txtPrecio2.Valor
        Dim Precio3 As Double = txtPrecio3.Valor
        Dim Precio4 As Double = txtPrecio4.Valor
        Dim Precio5 As Double = txtPrecio5.Valor
        Dim Precio6 As Double = txtPrecio6.Valor
        Dim Precio7 As Double = txtPrecio7.Valor
        Dim Precio8 As Double = txtPrecio8.Valor

        Dim UtilidadT1 As Double
        Dim UtilidadT2 As Double
        Dim UtilidadT3 As Double
        Dim UtilidadT4 As Double
        Dim UtilidadT5 As Double
        Dim UtilidadT6 As Double
        Dim UtilidadT7 As Double
        Dim UtilidadT8 As Double

        ' A price of zero or less gives a markup of 0 instead of a negative percentage.
        If Precio1 > 0 Then UtilidadT1 = (Precio1 - Costo) / Costo Else UtilidadT1 = 0
        If Precio2 > 0 Then UtilidadT2 = (Precio2 - Costo) / Costo Else UtilidadT2 = 0
        If Precio3 > 0 Then UtilidadT3 = (Precio3 - Costo) / Costo Else UtilidadT3 = 0
        If Precio4 > 0 Then UtilidadT4 = (Precio4 - Costo) / Costo Else UtilidadT4 = 0
        If Precio5 > 0 Then UtilidadT5 = (Precio5 - Costo) / Costo Else UtilidadT5 = 0
        If Precio6 > 0 Then UtilidadT6 = (Precio6 - Costo) / Costo Else UtilidadT6 = 0
        If Precio7 > 0 Then UtilidadT7 = (Precio7 - Costo) / Costo Else UtilidadT7 = 0
        If Precio8 > 0 Then UtilidadT8 = (Precio8 - Costo) / Costo Else UtilidadT8 = 0

        ' Rounding uses the DECIMALES key of Conf.ini. Math.Round on a Double rounds half to even,
        ' so with 0 decimals 2.5 becomes 2 and 3.5 becomes 4.
        Dim Decimales As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2)

        ' An unticked box keeps whatever markup it already shows, so the user chooses which prices
        ' are recalculated.
        If chkUtil1.Checked Then txtUtil1.Valor = Math.Round(UtilidadT1 * 100, Decimales)
        If chkUtil2.Checked Then txtUtil2.Valor = Math.Round(UtilidadT2 * 100, Decimales)
        If chkUtil3.Checked Then txtUtil3.Valor = Math.Round(UtilidadT3 * 100, Decimales)
        If chkUtil4.Checked Then txtUtil4.Valor = Math.Round(UtilidadT4 * 100, Decimales)
        If chkUtil5.Checked Then txtUtil5.Valor = Math.Round(UtilidadT5 * 100, Decimales)
        If chkUtil6.Checked Then txtUtil6.Valor = Math.Round(UtilidadT6 * 100, Decimales)
        If chkUtil7.Checked Then txtUtil7.Valor = Math.Round(UtilidadT7 * 100, Decimales)
        If chkUtil8.Checked Then txtUtil8.Valor = Math.Round(UtilidadT8 * 100, Decimales)

    End Sub

    ''' <summary>
    ''' Limits unit-of-measure typing: once the text is exactly 10 characters long, only backspace
    ''' is let through unchanged. Text that is already longer than 10 (for example pasted) is not
    ''' caught, because the test is for equality.
    ''' </summary>
    Private Sub cboUmedida_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboUmedida.KeyPress

        If Len(cboUmedida.Text) = 10 Then
            Select Case e.KeyChar
                Case ChrW(8)
                    e.Handled = False
                    Exit Sub
            End Select
            e.Handled = True
            e.KeyChar = ""
            e.Handled = False
        End If

    End Sub

    ''' <summary>
    ''' Checks that the typed barcode is not already used by another product. The lookup matches it
    ''' against both CODIGO and CODIGO2, and rows belonging to the product being edited (same CODIGO
    ''' as txtCodigo) are discarded before the check.
    ''' </summary>
    Private Sub txtCodigo2_txtLostFocus() Handles txtCodigo2.txtLostFocus

        If txtCodigo2.Texto = "" Then Me.btnAceptar.Enabled = True : Exit Sub ''Usuario no quiere meter código de barras
        Dim Conexión As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Dt As New DataTable
        Conexión.Conexion(Cnn)
        Dim SQL As String = "SELECT DESCRIPCION, CODIGO FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo2.Texto, "'", "''") & "' OR CODIGO2='" & Replace(txtCodigo2.Texto, "'", "''") & "'"
        Dt = Conexión.LeerSQL(SQL, Cnn)
        Cnn.Close()
        ' Dt.Select() returns a separate array of rows, so removing rows from Dt.Rows inside this
        ' loop does not disturb the iteration.
        For Each Fila As DataRow In Dt.Select()
            If CStr(Fila("CODIGO")) = txtCodigo.Texto Then Dt.Rows.Remove(Fila)
        Next
        ' Aceptar stays disabled while the typed barcode already belongs to another product.
        If Dt.Rows.Count > 0 Then Mensaje.Mensaje("El código de barras que intentas capturar ya pertenece al producto", Dt(0)(0), True, False, True) : Me.btnAceptar.Enabled = False Else Me.btnAceptar.Enabled = True

    End Sub

    ''' <summary>
    ''' Holds the text editing control that gridAlternos most recently showed. TryCast leaves it
    ''' Nothing when the editor is not a text box. WithEvents lets its events be handled by name.
    ''' </summary>
    Private WithEvents cellTextBox As Windows.Forms.DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Runs once per enabling, because it switches itself off first. It places the cursor on the
    ''' cell at Columna and Renglon, starts editing only if IniciarEdicion is set, and then clears
    ''' the flag so that the next tick does not start editing.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        Me.KeyPreview = True
        tmrPosicionar.Enabled = False
        gridAlternos.CurrentCell = gridAlternos(Columna, Renglon)
        If IniciarEdicion Then gridAlternos.BeginEdit(True)
        IniciarEdicion = False
    End Sub

    ''' <summary>
    ''' Restyles the cell being edited in gridAlternos to 10-point bold white on red. The Static
    ''' font is created on the first call only, from the font family of the first edited cell, and
    ''' is reused for every later edit.
    ''' </summary>
    Private Sub gridAlternos_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles gridAlternos.EditingControlShowing
        Dim tx As TextBox = e.Control

        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim UnTextBox As TextBox = e.Control
        Dim vStyle As DataGridViewCellStyle = e.CellStyle

        With vStyle
            Static Negrita As New Font(vStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    ''' <summary>
    ''' For the CANTIDAD column only, accepts digits, backspace and a single decimal point; a second
    ''' "." is rejected once the box already contains one. An asterisk falls through without setting
    ''' Handled, so it is passed on as typed, and keys in other columns are not filtered.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Col As Integer = Me.gridAlternos.CurrentCell.ColumnIndex

        If Col = gridAlternos.Columns("CANTIDAD").Index Then
            Dim CarEvento = e.KeyChar
            Dim CajaTexto As TextBox
            CajaTexto = sender
            If CarEvento = "*" Then
            ElseIf Char.IsNumber(CarEvento) Or CarEvento = ChrW(8) Or (CarEvento = "." And Not CajaTexto.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks the alternate codes as edited. After an edit in CODALTERNO or EQUIVALENCIA, it queues
    ''' a move to the CODALTERNO cell of the next row, so finishing row 3 sets Renglon to 4.
    ''' </summary>
    Private Sub gridAlternos_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridAlternos.CellEndEdit
        CodAlternoEditado = True
        If gridAlternos.Columns(e.ColumnIndex).Name = "CODALTERNO" Then
            ' After a code is entered, an equivalence below 1, including an empty cell that Val
            ' reads as 0, is forced to 1.
            If Val(gridAlternos.Item("EQUIVALENCIA", e.RowIndex).Value) < 1 Then gridAlternos.Item(gridAlternos.Columns("EQUIVALENCIA").Index, e.RowIndex).Value = 1
            Me.Columna = gridAlternos.Columns("CODALTERNO").Index
            Me.Renglon = e.RowIndex + 1
            ' DataGridView raises a reentrant-call InvalidOperationException if CurrentCell is
            ' changed inside CellEndEdit, so the move is left to tmrPosicionar, which fires after
            ' this event has returned.
            tmrPosicionar.Enabled = True
        ElseIf gridAlternos.Columns(e.ColumnIndex).Name = "EQUIVALENCIA" Then
            Me.Columna = gridAlternos.Columns("CODALTERNO").Index
            Me.Renglon = e.RowIndex + 1
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The chosen key is copied into the box only when the help dialog ends with Ok.
    ''' </summary>
    Private Sub txtIdentificacion_btnClick() Handles txtIdentificacion.btnClick
        Dim Ayuda As New frmAyudaIdentificacion
        Ayuda.ShowDialog()
        If Ayuda.Ok Then txtIdentificacion.Texto = Ayuda.Clave
    End Sub

    Private Sub txtClaveUnidad_btnClick() Handles txtClaveUnidad.btnClick
        Dim Ayuda As New frmAyudaUnidades
        Ayuda.ShowDialog()
        If Ayuda.Ok Then txtClaveUnidad.Texto = Ayuda.Clave
    End Sub

    ''' <summary>
    ''' Leaving either key box refreshes the description label next to it from the database.
    ''' </summary>
    Private Sub txtIdentificacion_txtLostFocus() Handles txtIdentificacion.txtLostFocus
        DameIdentificacion()
    End Sub

    Private Sub txtClaveUnidad_txtLostFocus() Handles txtClaveUnidad.txtLostFocus
        DameUnidad()
    End Sub

    ''' <summary>
    ''' An empty key clears the label without a query. Otherwise it shows the DESCRIPCION of the
    ''' first CLAVEPRODSERV row with that key, or "NO ENCONTRADA" when there is none. Both outcomes
    ''' use Label61's colour, so the colour does not tell them apart.
    ''' </summary>
    Private Sub DameIdentificacion()
        If txtIdentificacion.Texto = "" Then Me.lblIdentificación.Text = "" : Exit Sub
        Dim Conexión As New clsConexiones.clsConexiones()
        Dim Cnn As New SqlConnection()
        Conexión.Conexion(Cnn)
        Dim Dt As New DataTable
        Dt = Conexión.LeerSQL("SELECT DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE='" & Replace(txtIdentificacion.Texto, "'", "''") & "'", Cnn)
        Cnn.Close()
        If Dt.Rows.Count > 0 Then Me.lblIdentificación.Text = Dt(0)(0) : lblIdentificación.ForeColor = Label61.ForeColor Else Me.lblIdentificación.Text = "NO ENCONTRADA" : lblIdentificación.ForeColor = Label61.ForeColor
    End Sub

    ''' <summary>
    ''' Same lookup pattern as DameIdentificacion, showing NOMBRE from UNIDADES for the unit key.
    ''' </summary>
    Private Sub DameUnidad()
        If txtClaveUnidad.Texto = "" Then Me.lblUnidad.Text = "" : Exit Sub
        Dim Conexión As New clsConexiones.clsConexiones()
        Dim Cnn As New SqlConnection()
        Conexión.Conexion(Cnn)
        Dim Dt As New DataTable
        Dt = Conexión.LeerSQL("SELECT NOMBRE FROM UNIDADES WHERE CLAVE='" & Replace(txtClaveUnidad.Texto, "'", "''") & "'", Cnn)
        Cnn.Close()
        If Dt.Rows.Count > 0 Then Me.lblUnidad.Text = Dt(0)(0) : lblUnidad.ForeColor = Label61.ForeColor Else Me.lblUnidad.Text = "NO ENCONTRADA" : lblUnidad.ForeColor = Label61.ForeColor
    End Sub

    Private Sub cboClasificacion_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboClasificacion.KeyPress

        ' The 16-character limit is measured on the classification's own text.
        If Len(cboClasificacion.Text) = 16 Then
            ' At the limit, backspace keeps its normal handling, so the text can still shrink back
            ' below 16 characters.
            Select Case e.KeyChar
                Case ChrW(8)
                    e.Handled = False
                    Exit Sub
            End Select
            e.Handled = True
            e.KeyChar = ""
            e.Handled = False
        End If

    End Sub

    ''' <summary>
    ''' After a confirmation, copies this product's eight prices, average cost and pivot cost to
    ''' every INVENTARIO row whose TXTLIBRE1 equals txtTxt1, including this product's own row.
    ''' Nothing happens when txtTxt1 is empty.
    ''' </summary>
    Private Sub btnCascada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If txtTxt1.Texto = "" Then Exit Sub
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
        If MsgBox("El siguiente es un proceso delicado." & vbCrLf & "¿Deseas igualar los productos similares con los precios de este código?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub
        Dim Conexión = New clsConexiones.clsConexiones()
        Dim Cnn = New SqlConnection()
        Conexión.Conexion(Cnn)
        Dim SQL As String = "UPDATE INVENTARIO SET " & _
        "PRECIO1=" & txtPrecio1.Valor & "," & _
        "PRECIO2=" & txtPrecio2.Valor & "," & _
        "PRECIO3=" & txtPrecio3.Valor & "," & _
        "PRECIO4=" & txtPrecio4.Valor & "," & _
        "PRECIO5=" & txtPrecio5.Valor & "," & _
        "PRECIO6=" & txtPrecio6.Valor & "," & _
        "PRECIO7=" & txtPrecio7.Valor & "," & _
        "PRECIO8=" & txtPrecio8.Valor & "," & _
        "COSTO_PROM=" & txtCtoProm.Valor & "," & _
        "CTO_PIVOTE=" & txtCtoPivote.Valor & _
        " WHERE TXTLIBRE1='" & Replace(txtTxt1.Texto, "'", "''") & "'"
        ' The number of affected rows is not checked, so the success message appears even when no
        ' other product shares the value.
        Conexión.EjecutaSQL(SQL, Cnn)
        Cnn.Close()
        MsgBox("Actualización de precios [Productos similares] realizada con éxito.")

    End Sub

    ''' <summary>
    ''' Opens the kit dialog for this parent product. On Ok it appends a row to gridKitt with the
    ''' chosen component, description and quantity, and then inserts the matching KITTS row keyed by
    ''' the component code and CODIGOPADRE.
    ''' </summary>
    Private Sub btnKitt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKittAdd.Click
        Dim Ayuda As New frmArmadoKitts
        Ayuda.CodigoPadre = txtCodigo.Texto
        Ayuda.DescripcionPadre = txtDescripcion.Texto
        Ayuda.ShowDialog()
        If Ayuda.Ok Then
            gridKitt.Rows.Add()
            Dim indice As Integer = gridKitt.Rows.Count - 1
            gridKitt.Item("CODIGO", indice).Value = Ayuda.Codigo
            gridKitt.Item("DESCRIPCION", indice).Value = Ayuda.Descripcion
            gridKitt.Item("CANTIDAD", indice).Value = Ayuda.Cantidad
            Dim Conexión = New clsConexiones.clsConexiones()
            Dim Cnn = New SqlConnection()
            Conexión.Conexion(Cnn)
            Conexión.EjecutaSQL("INSERT INTO KITTS (CODIGO, CANTIDAD, CODIGOPADRE)  VALUES ('" & Replace(Ayuda.Codigo, "'", "''") & "'," & Ayuda.Cantidad & ",'" & Replace(txtCodigo.Texto, "'", "''") & "')", Cnn)
            Cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the KITTS row for this parent and the selected component, then
    ''' removes that row from the grid.
    ''' </summary>
    Private Sub btnKittDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKittDel.Click
        Try
            ' Any error here, including having no current row, is shown to the user and the grid
            ' is left as it was.
            If gridKitt.CurrentRow.Index < 0 Then Exit Sub
            Dim Codigo As String = gridKitt.Item("CODIGO", gridKitt.CurrentRow.Index).Value
            Dim Descripcion As String = gridKitt.Item("DESCRIPCION", gridKitt.CurrentRow.Index).Value
            If MsgBox("¿Deseas eliminar el codigo " & Codigo & vbCrLf & Descripcion & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub
            Dim Conexión = New clsConexiones.clsConexiones()
            Dim Cnn = New SqlConnection()
            Conexión.Conexion(Cnn)
            ' Finally closes the connection even when the DELETE throws. The exception then
            ' reaches the outer Catch before the grid row is removed, so the grid still matches
            ' the table.
            Try
                Conexión.EjecutaSQL("DELETE FROM KITTS WHERE CODIGOPADRE='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODIGO='" & Replace(Codigo, "'", "''") & "'", Cnn)
            Finally
                Cnn.Close()
            End Try
            gridKitt.Rows.Remove(gridKitt.CurrentRow)
        Catch ex As Exception
            MsgBox("No se pudo eliminar el componente: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmArmadoKitts in edit mode, prefilled with the current row. On Ok it writes the new
    ''' CANTIDAD to KITTS for this parent and component and then updates the grid cell. The row
    ''' acted on is gridKitt.CurrentRow, not e.RowIndex.
    ''' </summary>
    Private Sub gridKitt_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridKitt.CellDoubleClick
        Try
            If gridKitt.CurrentRow.Index < 0 Then Exit Sub
            Dim Codigo As String = gridKitt.Item("CODIGO", gridKitt.CurrentRow.Index).Value
            Dim Descripcion As String = gridKitt.Item("DESCRIPCION", gridKitt.CurrentRow.Index).Value
            ' An empty quantity cell holds DBNull, which cannot convert to Double; the resulting
            ' exception is shown by the Catch below.
            Dim Cantidad As Double = gridKitt.Item("CANTIDAD", gridKitt.CurrentRow.Index).Value
            Dim frmEditarKitt As New frmArmadoKitts
            frmEditarKitt.Editar = True
            frmEditarKitt.CodigoPadre = txtCodigo.Texto
            frmEditarKitt.DescripcionPadre = txtDescripcion.Texto
            frmEditarKitt.Codigo = Codigo
            frmEditarKitt.Descripcion = Descripcion
            frmEditarKitt.Cantidad = Cantidad
            frmEditarKitt.ShowDialog()
            If frmEditarKitt.Ok Then
                Dim Conexión = New clsConexiones.clsConexiones()
                Dim Cnn = New SqlConnection()
                Conexión.Conexion(Cnn)
                Conexión.EjecutaSQL("UPDATE KITTS SET CANTIDAD=" & frmEditarKitt.Cantidad & " WHERE CODIGOPADRE='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODIGO='" & Replace(Codigo, "'", "''") & "'", Cnn)
                Cnn.Close()
                gridKitt.Item("CANTIDAD", gridKitt.CurrentRow.Index).Value = frmEditarKitt.Cantidad
            End If
        Catch ex As Exception
            MsgBox("No se pudo actualizar la cantidad: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a PNG and stores only its file name without the last four characters, so
    ''' "C:\Imagen\ROJO.png" becomes "ROJO". Because CheckFileExists is False, a typed name that
    ''' does not exist is accepted too.
    ''' </summary>
    Private Sub txtTxt1_btnClick() Handles txtTxt1.btnClick
        Dim buscar As New OpenFileDialog
        buscar.Filter = "Archivo de imágen (*.png)|*.png"
        buscar.Multiselect = False
        buscar.CheckFileExists = False
        buscar.Title = "Selección del archivo"
        Dim Directorio As String = AppPath() & "\Imagen"
        buscar.InitialDirectory = Directorio
        ' The dialog result is not read; on Cancel FileName stays empty, so the If below leaves
        ' txtTxt1 unchanged.
        buscar.ShowDialog()
        If buscar.FileName <> "" Then
            Dim Archivo As String = buscar.FileName
            Archivo = IO.Path.GetFileName(Archivo)
            Archivo = Mid(Archivo, 1, Len(Archivo) - 4)
            txtTxt1.Texto = Archivo
        End If

    End Sub

    Private Sub txtTxt1_Load(sender As Object, e As EventArgs) Handles txtTxt1.Load

    End Sub

    ''' <summary>
    ''' Same file dialog as txtTxt1_btnClick, but it also loads the chosen picture into Img1 before
    ''' writing the trimmed file name to txtTxt1.
    ''' </summary>
    Private Sub btnImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImagen.Click

        Dim buscar As New OpenFileDialog
        buscar.Filter = "Archivo de imágen (*.png)|*.png"
        buscar.Multiselect = False
        buscar.CheckFileExists = False
        buscar.Title = "Selección del archivo"
        Dim Directorio As String = AppPath() & "\Imagen"
        buscar.InitialDirectory = Directorio
        buscar.ShowDialog()
        If buscar.FileName <> "" Then
            Dim Archivo As String = buscar.FileName
            ' The picture is copied, so the file is not kept open. A name that does not exist is
            ' ignored, because the dialog does not check for it.
            If Not IO.File.Exists(Archivo.Replace("\", IO.Path.DirectorySeparatorChar)) Then Exit Sub
            ' The previous picture is kept until the new one is shown, then disposed, except when
            ' it is imgNot's image, which is still in use by imgNot.
            Dim imgAnterior As Image = Img1.Image
            Using imgArchivo As Image = Image.FromFile(Archivo.Replace("\", IO.Path.DirectorySeparatorChar))
                Img1.Image = New Bitmap(imgArchivo)
            End Using
            If imgAnterior IsNot Nothing AndAlso imgAnterior IsNot imgNot.Image Then imgAnterior.Dispose()
            Archivo = IO.Path.GetFileName(Archivo)
            Archivo = Mid(Archivo, 1, Len(Archivo) - 4)
            txtTxt1.Texto = Archivo
        End If

    End Sub

    ''' <summary>
    ''' Records a lot from the description text. The lot runs from "L-" up to "C-", and the text
    ''' after "C-" is the expiry. For "ASPIRINA L-A123 C-…", "L-" is at 10 and "C-" at 17, so
    ''' Cuantos is 7 and the lot becomes "L-A123" after Trim, keeping its "L-" prefix.
    ''' </summary>
    Private Sub btnLote_Click(sender As Object, e As EventArgs) Handles btnLote.Click

        Dim Buscar As String
        Dim Descripcion As String = txtDescripcion.Texto

        If InStr(1, Descripcion, "L-") = 0 Then
            Exit Sub
        End If

        Dim Primer As Integer = InStr(1, Descripcion, "L-")
        Dim Cuantos As Integer = InStr(1, Descripcion, "C-") - Primer
        ' Without "C-" after "L-" the length is not positive and nothing is recorded.
        If Cuantos <= 0 Then Exit Sub
        Dim Lote As String = Trim(Mid(Descripcion, Primer, Cuantos))
        Dim Caducidad As Date
        ' Primer is reused to point just past "C-", and Mid with no length takes everything up to
        ' the end of the description.
        Primer = InStr(1, Descripcion, "C-") + 2
        Buscar = Mid(Descripcion, Primer)
        ' Prefixing "01/" turns a month/year expiry into the first day of that month, and CDate
        ' reads it using the current culture's date order.
        Buscar = "01/" & Buscar
        Caducidad = CDate(Buscar)
        Dim FCaducidad As String
        FCaducidad = Caducidad.ToString("yyyyMMdd")
        Dim FechaIngreso As String = Date.Now.ToString("yyyyMMdd")

        Dim Conexión As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Conexión.Conexion(Cnn)
        ' The new lot starts with both CANTIDAD and PENDIENTES equal to the current existence, and
        ' dates are sent as yyyyMMdd strings.
        Conexión.EjecutaSQL("INSERT INTO LOTES (CODIGO, CANTIDAD, LOTE, CADUCIDAD, PENDIENTES, FECHA) VALUES ('" & Replace(txtCodigo.Texto, "'", "''") & "'," & txtExistencia.Valor & ",'" & Replace(Lote, "'", "''") & "','" & FCaducidad & "'," & txtExistencia.Valor & ",'" & FechaIngreso & "')", Cnn)

        Dim Dt As New DataTable
        ' Reuses the open connection to reload the product's lots, earliest expiry first, and
        ' binds them to gridLotes. The connection is closed only after both statements have run.
        Dt = Conexión.LeerSQL("SELECT FECHA, LOTE, CADUCIDAD, CANTIDAD, PENDIENTES FROM LOTES WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' ORDER BY CADUCIDAD ASC", Cnn)
        gridLotes.DataSource = Dt
        gridLotes.Refresh()
        ' "MMM" shows the month abbreviation of the current culture in both date columns.
        gridLotes.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridLotes.Columns("CADUCIDAD").DefaultCellStyle.Format = "dd/MMM/yy"
        Cnn.Close()

    End Sub

    ''' <summary>
    ''' Runs once per enabling, because it disables itself first, and then moves focus to the
    ''' description.
    ''' </summary>
    Private Sub tmrDes_Tick(sender As Object, e As EventArgs) Handles tmrDes.Tick
        tmrDes.Enabled = False
        txtDescripcion.Enfoca()
    End Sub

    ''' <summary>
    ''' Passes the code, description, first price, line and average cost to frmTallas, and closes
    ''' this form if the size dialog ends with Ok.
    ''' </summary>
    Private Sub btnTallas_Click(sender As Object, e As EventArgs) Handles btnTallas.Click
        Dim Tallas As New frmTallas
        Tallas.Codigo = txtCodigo.Texto
        Tallas.Descripcion = txtDescripcion.Texto
        Tallas.Precio = txtPrecio1.Valor
        Tallas.Linea = cboLinea.Text
        Tallas.Costo = txtCtoProm.Valor
        Tallas.ShowDialog()
        If Tallas.Ok Then Me.Close()
    End Sub

    Private Sub gridPresentaciones_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridPresentaciones.CellContentClick

    End Sub
End Class
