' Event handlers and helpers for the inventory product form. They print raw barcode labels, look
' up descriptions for the product key and unit code, derive profit percentages from prices, and
' manage the alternate-code grid, kit components, lots and the product picture. Each database step
' builds its own connection with clsConexiones.Conexion, runs one or two statements and closes it,
' so no connection outlives a handler. Several handlers share form-level fields: Renglon, Columna
' and IniciarEdicion carry a pending grid position to tmrPosicionar, and CodAlternoEditado and
' Costo_Prom record edits for later use by the form.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Color
Imports clsConexiones.clsConexiones
Imports clsMensaje.clsMensaje
Imports clsAccesos.clsAccesos
Imports ExtControls


Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form

#Region "MÉTODOS"
#Region "Impresora Etiquetas"
    ''' <summary>
    ''' Prints the current product's label a chosen number of times by filling a printer-language
    ''' template and sending it raw to the label printer. The template Etiqueta.prn must sit next to
    ''' the executable, and the printer name comes from Conf.ini.
    ''' </summary>
    Private Sub EtiquetasManuel()

        Dim Ren As rRenglones
        Dim Punt As Integer
        Dim Directorio As String
        Dim Formato As String
        Dim Codigo As String
        Dim Descripcion As String
        Dim Producto As Double
        Dim SegProducto As Double
        Dim Salida As String
        Dim NumEtiquetas As Integer

        ' Val turns a cancelled or non-numeric answer into 0, so the check below also stops on
        ' Cancel.
        NumEtiquetas = Val(InputBox("¿Cuantas etiquetas deseas imprimir?"))


        If (Val(NumEtiquetas) < 1) Then
            Exit Sub

        End If


        Directorio = AppPath() + "\Etiqueta.prn"

        If (File.Exists(Directorio) = False) Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", Directorio, True,
                    False, True)
            Exit Sub

        End If

        ' The template is read line by line with the legacy file functions. Each line gets
        ' vbNewLine appended, so the text sent to the printer ends with a line break even if the
        ' file does not.
        Punt = FreeFile()
        Formato = ""

        FileOpen(Punt, Directorio, OpenMode.Input, OpenAccess.Read)

        While Not EOF(Punt)
            Dim Linea As String = LineInput(Punt)
            Formato = Formato & Linea & vbNewLine
        End While

        FileClose(Punt)

        Dim Printer As New RawPrinterHelper()
        Dim NomPrint As String
        ' When Conf.ini has no IMPRESORAETIQUETAS entry, the default name given here is used, so a
        ' different printer needs that key set.
        NomPrint = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "IMPRESORAETIQUETAS",
                                   "4BARCODE 4B-2054L")

        Printer.OpenPrint(NomPrint)

        ' Renglon is the shared grid-row field that tmrPosicionar also reads, so it is reset here
        ' before printing.
        Renglon = 0
        Codigo = txtCodigo.Texto
        Descripcion = txtDescripcion.Texto
        Producto = txtPrecio1.Valor
        SegProducto = txtPrecio2.Valor

        ' Cadenas yields two description lines, Renglon1 and Renglon2. These go into the template
        ' together with the first two prices, the code and the label count. The whole result is
        ' sent in a single raw write.
        Ren = Cadenas(Descripcion)
        Salida = Reemplazar(Formato, Ren.Renglon1, Ren.Renglon2, Producto, SegProducto, Codigo, NumEtiquetas)

        Printer.SendStringToPrinter(NomPrint, Salida)
        Printer.ClosePrint()

    End Sub
#End Region

    ''' <summary>
    ''' Shows the description of the key typed in txtIdentificacion, read from CLAVEPRODSERV. An
    ''' empty key clears the label. A key with no matching row shows "NO ENCONTRADA".
    ''' </summary>
    Private Sub DameIdentificacion()
        Dim Con As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Dim Tabla As DataTable

        If txtIdentificacion.Texto = "" Then
            lblIdentificación.Text = ""
        Else
            Con = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Con.Conexion(Cnn)
            Tabla = New DataTable
            ' Single quotes are doubled before the key is put into the quoted SQL literal, so a
            ' key containing an apostrophe still forms a valid statement.
            Tabla = Con.LeerSQL("SELECT DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE='" & Replace(txtIdentificacion.Texto, "'", "''") & "'", Cnn)
            Cnn.Close()

            If Tabla.Rows.Count > 0 Then
                ' Only the first row is used if several rows share the same key.
                lblIdentificación.Text = CStr(Tabla.AsEnumerable()(0)(0))
                lblIdentificación.ForeColor = Label61.ForeColor
            Else
                lblIdentificación.Text = "NO ENCONTRADA"
                lblIdentificación.ForeColor = Label61.ForeColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup pattern as DameIdentificacion, but it reads the unit name from UNIDADES for
    ''' txtClaveUnidad.
    ''' </summary>
    Private Sub DameUnidad()
        Dim Con As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Dim Tabla As DataTable

        If txtClaveUnidad.Texto = "" Then
            lblUnidad.Text = ""
        Else
            Con = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Con.Conexion(Cnn)
            Tabla = New DataTable
            Tabla = Con.LeerSQL("SELECT NOMBRE FROM UNIDADES WHERE CLAVE='" & Replace(txtClaveUnidad.Texto, "'", "''") & "'", Cnn)
            Cnn.Close()

            If Tabla.Rows.Count > 0 Then
                lblUnidad.Text = CStr(Tabla.AsEnumerable()(0)(0))
                lblUnidad.ForeColor = Label61.ForeColor
            Else
                lblUnidad.Text = "NO ENCONTRADA"
                lblUnidad.ForeColor = Label61.ForeColor
            End If
        End If
    End Sub

#End Region

    Private Sub btnEtiquetas_Click(sender As Object, e As EventArgs) Handles btnEtiquetas.Click
        EtiquetasManuel()
    End Sub

    ''' <summary>
    ''' Opens a stock breakdown window for the product. A separate window is used for the combined
    ''' size-and-colour mode, and another for size-only or colour-only mode. The quantity is parsed
    ''' from the existence label with Val, so non-numeric label text becomes 0.
    ''' </summary>
    Private Sub btnExist_Click(sender As Object, e As EventArgs) Handles btnExist.Click
        Dim frmTallaYColor As frmExistTallaYColor
        Dim frmTallaColor As frmExistTallaColor

        If radTallaColor.Checked Then
            frmTallaYColor = New frmExistTallaYColor
            frmTallaYColor.Codigo = txtCodigo.Texto
            frmTallaYColor.Precio = txtPrecio1.Valor
            frmTallaYColor.Descripcion = txtDescripcion.Texto
            frmTallaYColor.Cantidad = Val(lblExistencia.Text)
            frmTallaYColor.Show()
        Else
            frmTallaColor = New frmExistTallaColor
            ' If neither radTallas nor radColores is checked, Talla keeps that form's default
            ' value.
            If radTallas.Checked Then
                frmTallaColor.Talla = True
            ElseIf radColores.Checked Then
                frmTallaColor.Talla = False
            End If
            frmTallaColor.Precio = txtPrecio1.Valor
            frmTallaColor.Codigo = txtCodigo.Texto
            frmTallaColor.Descripcion = txtDescripcion.Texto
            frmTallaColor.Cantidad = Val(lblExistencia.Text)
            frmTallaColor.Show()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user replace the average cost. On OK, the new value goes to both average-cost
    ''' boxes, both last-cost boxes and the Costo_Prom field, and then COSTO_PROM and ULT_COSTO are
    ''' written for this code. On cancel, nothing is written.
    ''' </summary>
    Private Sub btnCostoProm_Click(sender As Object, e As EventArgs) Handles btnCostoProm.Click
        Dim Con As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Dim frm As New frmCostoPromedio

        frm.Costo = txtCtoProm.Valor
        frm.ShowDialog()

        If frm.Ok Then
            txtCtoProm.Valor = frm.Costo
            txtCtoProm2.Valor = frm.Costo
            txtUltCto.Valor = frm.Costo
            txtUltCto2.Valor = frm.Costo
            Costo_Prom = frm.Costo
        Else
            Exit Sub
        End If

        Con = New clsConexiones.clsConexiones
        Cnn = New SqlConnection
        Con.Conexion(Cnn)
        With Con
            .EjecutaSQL("UPDATE INVENTARIO SET COSTO_PROM=" & txtCtoProm.Valor & ", ULT_COSTO=" & txtUltCto.Valor & " WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", Cnn)
        End With
        Cnn.Close()
    End Sub

    Private Sub radCtoPromedio_CheckedChanged(sender As Object, e As EventArgs) Handles radCtoPromedio.CheckedChanged
    End Sub

    Private Sub radUltCto_CheckedChanged(sender As Object, e As EventArgs) Handles radUltCto.CheckedChanged
    End Sub

    Private Sub radCtoPivote_CheckedChanged(sender As Object, e As EventArgs) Handles radCtoPivote.CheckedChanged
    End Sub

    ''' <summary>
    ''' Recomputes each profit percentage from its price and the chosen base cost: (price - cost) /
    ''' cost × 100, rounded to the DECIMALES setting. Example: with a base cost of 80 and Precio1 =
    ''' 100, Util1 = 0.25, and txtUtil1 shows 25. A price of zero or less gives 0%.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim CostoBase As Double
        Dim Decimales As Integer
        Dim Precio1, Precio2, Precio3, Precio4, Precio5, Precio6, Precio7, Precio8 As Double
        Dim Util1, Util2, Util3, Util4, Util5, Util6, Util7, Util8 As Double

        ' The base cost comes from whichever of the three cost radio buttons is checked.
        If radCtoPromedio.Checked Then
            CostoBase = txtCtoProm.Valor
        ElseIf radUltCto.Checked Then
            CostoBase = txtUltCto.Valor
        ElseIf radCtoPivote.Checked Then
            CostoBase = txtCtoPivote.Valor
        End If

        Precio1 = txtPrecio1.Valor
        Precio2 = txtPrecio2.Valor
        Precio3 = txtPrecio3.Valor
        Precio4 = txtPrecio4.Valor
        Precio5 = txtPrecio5.Valor
        Precio6 = txtPrecio6.Valor
        Precio7 = txtPrecio7.Valor
        Precio8 = txtPrecio8.Valor

        If Precio1 > 0 Then
            Util1 = (Precio1 - CostoBase) / CostoBase
        Else
            Util1 = 0
        End If
        If Precio2 > 0 Then
            Util2 = (Precio2 - CostoBase) / CostoBase
        Else
            Util2 = 0
        End If
        If Precio3 > 0 Then
            Util3 = (Precio3 - CostoBase) / CostoBase
        Else
            Util3 = 0
        End If
        If Precio4 > 0 Then
            Util4 = (Precio4 - CostoBase) / CostoBase
        Else
            Util4 = 0
        End If
        If Precio5 > 0 Then
            Util5 = (Precio5 - CostoBase) / CostoBase
        Else
            Util5 = 0
        End If
        If Precio6 > 0 Then
            Util6 = (Precio6 - CostoBase) / CostoBase
        Else
            Util6 = 0
        End If
        If Precio7 > 0 Then
            Util7 = (Precio7 - CostoBase) / CostoBase
        Else
            Util7 = 0
        End If
        If Precio8 > 0 Then
            Util8 = (Precio8 - CostoBase) / CostoBase
        Else
            Util8 = 0
        End If

        ' When Conf.ini has no DECIMALES entry, 2 decimals are used.
        Decimales = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "DECIMALES", 2)

        ' Only the percentages whose checkbox is ticked are overwritten. Unticked ones keep the
        ' value already shown.
        If chkUtil1.Checked Then txtUtil1.Valor = Math.Round(Util1 * 100, Decimales)
        If chkUtil2.Checked Then txtUtil2.Valor = Math.Round(Util2 * 100, Decimales)
        If chkUtil3.Checked Then txtUtil3.Valor = Math.Round(Util3 * 100, Decimales)
        If chkUtil4.Checked Then txtUtil4.Valor = Math.Round(Util4 * 100, Decimales)
        If chkUtil5.Checked Then txtUtil5.Valor = Math.Round(Util5 * 100, Decimales)
        If chkUtil6.Checked Then txtUtil6.Valor = Math.Round(Util6 * 100, Decimales)
        If chkUtil7.Checked Then txtUtil7.Valor = Math.Round(Util7 * 100, Decimales)
        If chkUtil8.Checked Then txtUtil8.Valor = Math.Round(Util8 * 100, Decimales)
    End Sub

    ''' <summary>
    ''' Caps the unit-of-measure combo at 10 typed characters. Once the text reaches 10, backspace
    ''' still passes so the user can shorten it, and any other key is replaced by a null character.
    ''' </summary>
    Private Sub cboUmedida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboUmedida.KeyPress
        Dim Tecla As Char

        If Len(cboUmedida.Text) = 10 Then
            Tecla = e.KeyChar
            If Tecla = ChrW(8) Then
                e.Handled = False
                Exit Sub
            End If
            e.Handled = True
            e.KeyChar = ChrW(0)
            e.Handled = False
        End If
    End Sub

    Private Sub txtCodigo2_txtLostFocus() Handles txtCodigo2.txtLostFocus
        Dim Con As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Dim Tabla As DataTable
        Dim SQL As String

        ' An empty barcode is always allowed, so Accept is re-enabled.
        If txtCodigo2.Texto = "" Then
            btnAceptar.Enabled = True
        Else
            Con = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Tabla = New DataTable
            Con.Conexion(Cnn)
            ' A barcode that already belongs to another product disables Accept until the field is
            ' cleared or changed to an unused code.
            SQL = "SELECT DESCRIPCION, CODIGO FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo2.Texto, "'", "''") & "' OR CODIGO2='" & Replace(txtCodigo2.Texto, "'", "''") & "'"
            Tabla = Con.LeerSQL(SQL, Cnn)
            Cnn.Close()
            ' Select returns a DataRow array, so rows can be removed from the table during the
            ' loop. Rows whose CODIGO is this product's own code are dropped, so a product
            ' matching its own barcode is not reported as a duplicate.
            For Each Fila As DataRow In Tabla.Select()
                If CStr(Fila("CODIGO")) = txtCodigo.Texto Then Tabla.Rows.Remove(Fila)
            Next

            If Tabla.Rows.Count > 0 Then
                ' The message shows the DESCRIPCION of the first remaining match.
                Mensaje.Mensaje("El código de barras que intentas capturar ya pertenece al producto", CStr(Tabla.AsEnumerable()(0)(0)), True, False, True)
                btnAceptar.Enabled = False
            Else
                btnAceptar.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies a grid position stored by CellEndEdit. The move is deferred to a timer tick instead
    ''' of being made while the edit is still ending. The timer disables itself so it fires only
    ''' once per request, and IniciarEdicion is cleared so that edit mode is started at most once.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(sender As Object, e As EventArgs) Handles tmrPosicionar.Tick
        KeyPreview = True
        tmrPosicionar.Enabled = False
        gridAlternos.CurrentCell = gridAlternos(Columna, Renglon)
        If IniciarEdicion Then gridAlternos.BeginEdit(True)
        IniciarEdicion = False
    End Sub

    ''' <summary>
    ''' Captures the active editing textbox in cellTextBox for use elsewhere in the form. It also
    ''' styles the cell being edited as bold 10-point white on red.
    ''' </summary>
    Private Sub gridAlternos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles gridAlternos.EditingControlShowing
        Dim txtCelda As TextBox
        Dim Estilo As DataGridViewCellStyle
        Dim txt As TextBox = CType(e.Control, TextBox)

        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        txtCelda = CType(e.Control, TextBox)
        Estilo = e.CellStyle

        With Estilo
            ' Static keeps one Font object per form instance. It is built from the font family of
            ' the first cell that is edited.
            Static Negrita As New Font(Estilo.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    ''' <summary>
    ''' Filters keys typed into the CANTIDAD column of the alternate-code grid. Digits, backspace
    ''' and a single decimal point pass, and "*" is let through untouched. Keys typed in other
    ''' columns are not filtered.
    ''' </summary>
    Private Sub validar_Keypress(sender As Object, e As KeyPressEventArgs)
        Dim Col As Integer = gridAlternos.CurrentCell.ColumnIndex
        Dim Tecla As Char
        Dim txt As TextBox

        If Col = gridAlternos.Columns("CANTIDAD").Index Then
            Tecla = e.KeyChar
            txt = CType(sender, TextBox)
            If Tecla = "*" Then
            Else
                ' In VB, And binds tighter than Or. A dot is therefore accepted only when the cell
                ' text has no dot yet, while digits and backspace are always accepted.
                If Char.IsNumber(Tecla) Or Tecla = ChrW(8) Or Tecla = "." And Not txt.Text.Contains(".") Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After an edit in the alternate-code grid, the handler records that codes changed and queues
    ''' a move to the CODALTERNO cell of the next row through tmrPosicionar.
    ''' </summary>
    Private Sub gridAlternos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles gridAlternos.CellEndEdit
        CodAlternoEditado = True

        If gridAlternos.Columns(e.ColumnIndex).Name = "CODALTERNO" Then
            ' An equivalence below 1, including an empty or non-numeric one that Val reads as 0,
            ' is set to 1 when a code is entered.
            If Val(gridAlternos("EQUIVALENCIA", e.RowIndex).Value) < 1 Then
                gridAlternos(gridAlternos.Columns("EQUIVALENCIA").Index, e.RowIndex).Value = 1
            End If
            Columna = gridAlternos.Columns("CODALTERNO").Index
            Renglon = e.RowIndex + 1
            tmrPosicionar.Enabled = True
        ElseIf gridAlternos.Columns(e.ColumnIndex).Name = "EQUIVALENCIA" Then
            Columna = gridAlternos.Columns("CODALTERNO").Index
            Renglon = e.RowIndex + 1
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the key help list. Only a confirmed choice replaces the key, and the description is
    ''' refreshed when the field loses focus.
    ''' </summary>
    Private Sub txtIdentificacion_btnClick() Handles txtIdentificacion.btnClick
        Dim frm As New frmAyudaIdentificacion
        frm.ShowDialog()
        If frm.Ok Then txtIdentificacion.Texto = frm.Clave
    End Sub

    Private Sub txtClaveUnidad_btnClick() Handles txtClaveUnidad.btnClick
        Dim frm As New frmAyudaUnidades
        frm.ShowDialog()
        If frm.Ok Then txtClaveUnidad.Texto = frm.Clave
    End Sub

    Private Sub txtIdentificacion_txtLostFocus() Handles txtIdentificacion.txtLostFocus
        DameIdentificacion()
    End Sub

    Private Sub txtClaveUnidad_txtLostFocus() Handles txtClaveUnidad.txtLostFocus
        DameUnidad()
    End Sub

    ''' <summary>
    ''' Same length cap as cboUmedida_KeyPress, but at 16 characters for the classification combo.
    ''' </summary>
    Private Sub cboClasificacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboClasificacion.KeyPress
        Dim Tecla As Char

        If Len(cboClasificacion.Text) = 16 Then
            Tecla = e.KeyChar
            If Tecla = ChrW(8) Then
                e.Handled = False
                Exit Sub
            End If
            e.Handled = True
            e.KeyChar = ChrW(0)
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies this product's eight prices, average cost and pivot cost to every product whose
    ''' TXTLIBRE1 equals this one's, including the product itself. An empty TXTLIBRE1 does nothing.
    ''' The confirmation defaults to No.
    ''' </summary>
    Private Sub btnCascada_Click(sender As Object, e As EventArgs)
        Dim Con As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Dim SQL As String

        If txtTxt1.Texto = "" Then
        Else
            If MsgBox("El siguiente es un proceso delicado." & vbNewLine & "¿Deseas igualar los productos similares con los precios de este código?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If

            Con = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Con.Conexion(Cnn)

            SQL = "UPDATE INVENTARIO SET PRECIO1=" & txtPrecio1.Valor &
                  ",PRECIO2=" & txtPrecio2.Valor &
                  ",PRECIO3=" & txtPrecio3.Valor &
                  ",PRECIO4=" & txtPrecio4.Valor &
                  ",PRECIO5=" & txtPrecio5.Valor &
                  ",PRECIO6=" & txtPrecio6.Valor &
                  ",PRECIO7=" & txtPrecio7.Valor &
                  ",PRECIO8=" & txtPrecio8.Valor &
                  ",COSTO_PROM=" & txtCtoProm.Valor &
                  ",CTO_PIVOTE=" & txtCtoPivote.Valor &
                  " WHERE TXTLIBRE1='" & Replace(txtTxt1.Texto, "'", "''") & "'"
            Con.EjecutaSQL(SQL, Cnn)
            Cnn.Close()

            MsgBox("Actualización de precios [Productos similares] realizada con éxito.")
        End If
    End Sub

    ''' <summary>
    ''' Adds a component chosen in frmArmadoKitts. It appends a grid row and inserts a KITTS row
    ''' linking the component code and quantity to this product's code as CODIGOPADRE.
    ''' </summary>
    Private Sub btnKitt_Click(sender As Object, e As EventArgs) Handles btnKittAdd.Click
        Dim frm As New frmArmadoKitts
        frm.CodigoPadre = txtCodigo.Texto
        frm.DescripcionPadre = txtDescripcion.Texto
        frm.ShowDialog()

        If frm.Ok Then
            gridKitt.Rows.Add()
            Dim Con As clsConexiones.clsConexiones
            Dim Cnn As SqlConnection
            ' The index of the row just added is the last one, Count - 1.
            Dim Ren As Integer = gridKitt.Rows.Count - 1

            gridKitt("CODIGO", Ren).Value = frm.Codigo
            gridKitt("DESCRIPCION", Ren).Value = frm.Descripcion
            gridKitt("CANTIDAD", Ren).Value = frm.Cantidad

            Con = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Con.Conexion(Cnn)
            With Con
                .EjecutaSQL("INSERT INTO KITTS (CODIGO, CANTIDAD, CODIGOPADRE)  VALUES ('" & Replace(frm.Codigo, "'", "''") & "'," & frm.Cantidad & ",'" & Replace(txtCodigo.Texto, "'", "''") & "')", Cnn)
            End With
            Cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected kit component from KITTS and then from the grid, after a confirmation
    ''' that defaults to No.
    ''' </summary>
    Private Sub btnKittDel_Click(sender As Object, e As EventArgs) Handles btnKittDel.Click
        Dim Con As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Dim CodigoKitt, DescripcionKitt As String

        Try
            If gridKitt.CurrentRow.Index < 0 Then
                Exit Sub
            End If

            CodigoKitt = CStr(gridKitt("CODIGO", gridKitt.CurrentRow.Index).Value)
            DescripcionKitt = CStr(gridKitt("DESCRIPCION", gridKitt.CurrentRow.Index).Value)

            If MsgBox("¿Deseas eliminar el codigo " & CodigoKitt & vbNewLine & DescripcionKitt & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If

            Con = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Con.Conexion(Cnn)
            Try
                With Con
                    ' The delete matches on both the parent code and the component code. If the
                    ' same component appears twice under this parent, every matching row is
                    ' removed.
                    .EjecutaSQL("DELETE FROM KITTS WHERE CODIGOPADRE='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODIGO='" & Replace(CodigoKitt, "'", "''") & "'", Cnn)
                End With
            Finally
                Cnn.Close()
            End Try

            ' The grid row is removed only after the DELETE has run. Any exception, such as having
            ' no current row, is caught and shown to the user.
            gridKitt.Rows.Remove(gridKitt.CurrentRow)
        Catch ex As Exception
            MsgBox("No se pudo eliminar el componente: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the quantity of the double-clicked kit component. Only the quantity is written back.
    ''' The KITTS row is updated first, and the grid cell is changed only after the update succeeds.
    ''' </summary>
    Private Sub gridKitt_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridKitt.CellDoubleClick
        Dim Cantidad As Double
        Dim CodigoKitt, DescripcionKitt As String
        Dim frm As frmArmadoKitts
        Dim Con As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection

        Try
            If gridKitt.CurrentRow.Index < 0 Then
                Exit Sub
            End If

            CodigoKitt = CStr(gridKitt("CODIGO", gridKitt.CurrentRow.Index).Value)
            DescripcionKitt = CStr(gridKitt("DESCRIPCION", gridKitt.CurrentRow.Index).Value)
            ' CDbl throws on an empty or non-numeric quantity cell, and the Catch below reports
            ' that to the user.
            Cantidad = CDbl(gridKitt("CANTIDAD", gridKitt.CurrentRow.Index).Value)

            frm = New frmArmadoKitts
            frm.Editar = True
            frm.CodigoPadre = txtCodigo.Texto
            frm.DescripcionPadre = txtDescripcion.Texto
            frm.Codigo = CodigoKitt
            frm.Descripcion = DescripcionKitt
            frm.Cantidad = Cantidad
            frm.ShowDialog()

            If frm.Ok Then
                Con = New clsConexiones.clsConexiones
                Cnn = New SqlConnection
                Con.Conexion(Cnn)
                With Con
                    .EjecutaSQL("UPDATE KITTS SET CANTIDAD=" & frm.Cantidad & " WHERE CODIGOPADRE='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODIGO='" & Replace(CodigoKitt, "'", "''") & "'", Cnn)
                End With
                Cnn.Close()

                gridKitt("CANTIDAD", gridKitt.CurrentRow.Index).Value = frm.Cantidad
            End If
        Catch ex As Exception
            MsgBox("No se pudo actualizar la cantidad: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Stores in txtTxt1 the picked PNG's file name without its folder and without its last four
    ''' characters. For example, "foto.png" becomes "foto". CheckFileExists is off, so a typed name
    ''' is accepted as is.
    ''' </summary>
    Private Sub txtTxt1_btnClick() Handles txtTxt1.btnClick
        Dim Ruta As String
        Dim Dialogo As New OpenFileDialog

        Dialogo.Filter = "Archivo de imágen (*.png)|*.png"
        Dialogo.Multiselect = False
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Ruta = AppPath() + "\Imagen"
        Dialogo.InitialDirectory = Ruta
        Dialogo.ShowDialog()

        If Dialogo.FileName <> "" Then
            Dim Archivo As String = Dialogo.FileName
            Archivo = Path.GetFileName(Archivo)
            Archivo = Mid(Archivo, 1, Len(Archivo) - 4)
            txtTxt1.Texto = Archivo
        End If
    End Sub

    Private Sub txtTxt1_Load(sender As Object, e As EventArgs) Handles txtTxt1.Load
    End Sub

    ''' <summary>
    ''' Loads the chosen PNG into Img1 and stores its base name in txtTxt1, the same way as
    ''' txtTxt1_btnClick.
    ''' </summary>
    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        Dim Ruta As String
        Dim Dialogo As New OpenFileDialog

        Dialogo.Filter = "Archivo de imágen (*.png)|*.png"
        Dialogo.Multiselect = False
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Ruta = AppPath() + "\Imagen"
        Dialogo.InitialDirectory = Ruta
        Dialogo.ShowDialog()

        If Dialogo.FileName <> "" Then
            Dim Archivo As String = Dialogo.FileName
            ' The picture is copied, so the file is not kept open. A name that does not exist
            ' is ignored, because the dialog does not check for it.
            If Not File.Exists(Archivo.Replace("\", IO.Path.DirectorySeparatorChar)) Then Exit Sub
            Dim imgAnterior As Image = Img1.Image
            Using imgArchivo As Image = Image.FromFile(Archivo.Replace("\", IO.Path.DirectorySeparatorChar))
                Img1.Image = New Bitmap(imgArchivo)
            End Using
            ' The previous image is disposed only after the new one is shown. It is skipped when
            ' it is the same object that imgNot holds, so imgNot's image stays usable.
            If imgAnterior IsNot Nothing AndAlso imgAnterior IsNot imgNot.Image Then imgAnterior.Dispose()
            Archivo = Path.GetFileName(Archivo)
            Archivo = Mid(Archivo, 1, Len(Archivo) - 4)
            txtTxt1.Texto = Archivo
        End If
    End Sub

    ''' <summary>
    ''' Registers a lot from the description text. The description is expected to contain
    ''' "L-&lt;lot&gt;" followed later by "C-&lt;MM/yyyy&gt;". Both CANTIDAD and PENDIENTES of the
    ''' new LOTES row are set to the current existence.
    ''' </summary>
    Private Sub btnLote_Click(sender As Object, e As EventArgs) Handles btnLote.Click
        Dim Descripcion As String = txtDescripcion.Texto

        If InStr(Descripcion, "L-") > 0 Then
            Dim Fecha As String
            Dim Con As clsConexiones.clsConexiones
            Dim Cnn As SqlConnection
            Dim Tabla As DataTable
            Dim Caducidad As Date
            Dim Hoy As String
            Dim Largo As Integer
            Dim Inicio As Integer = InStr(Descripcion, "L-")

            ' The description must contain "C-" after "L-". If "C-" is missing or comes first,
            ' the length is not positive and the click ends without saving.
            Largo = InStr(Descripcion, "C-") - Inicio
            If Largo <= 0 Then Exit Sub
            ' The lot text starts at "L-" and runs up to "C-", trimmed. For example, "ACEITE L-123
            ' C-05/2030" gives "L-123".
            Dim Lote As String = Trim(Mid(Descripcion, Inicio, Largo))

            Inicio = InStr(Descripcion, "C-") + 2
            Fecha = Mid(Descripcion, Inicio)
            ' Day 01 is prefixed so that the month/year text after "C-" can be read by CDate,
            ' which uses the current culture's date order. Text that is not a valid date makes
            ' CDate throw.
            Fecha = "01/" & Fecha
            Caducidad = CDate(Fecha)
            ' Both dates are written as yyyyMMdd text for the date columns.
            Dim FechaCad As String = Caducidad.ToString("yyyyMMdd")
            Hoy = Now.ToString("yyyyMMdd")

            Con = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Con.Conexion(Cnn)
            With Con
                .EjecutaSQL("INSERT INTO LOTES (CODIGO, CANTIDAD, LOTE, CADUCIDAD, PENDIENTES, FECHA) VALUES ('" & Replace(txtCodigo.Texto, "'", "''") & "'," & txtExistencia.Valor & ",'" & Replace(Lote, "'", "''") & "','" & FechaCad & "'," & txtExistencia.Valor & ",'" & Hoy & "')", Cnn)
            End With

            Tabla = New DataTable
            Tabla = Con.LeerSQL("SELECT FECHA, LOTE, CADUCIDAD, CANTIDAD, PENDIENTES FROM LOTES WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' ORDER BY CADUCIDAD ASC", Cnn)
            Cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' One-shot timer that moves focus to the description field.
    ''' </summary>
    Private Sub tmrDes_Tick(sender As Object, e As EventArgs) Handles tmrDes.Tick
        tmrDes.Enabled = False
        txtDescripcion.Enfoca()
    End Sub

    ''' <summary>
    ''' Opens the size window with the product's code, description, first price, line and average
    ''' cost. The window's fields are filled before ShowDialog. If the user confirms, this form is
    ''' closed.
    ''' </summary>
    Private Sub btnTallas_Click(sender As Object, e As EventArgs) Handles btnTallas.Click
        Dim frm As New frmTallas
        frm.Codigo = txtCodigo.Texto
        frm.Descripcion = txtDescripcion.Texto
        frm.Precio = txtPrecio1.Valor
        frm.Linea = cboLinea.Text
        frm.Costo = txtCtoProm.Valor
        frm.ShowDialog()
        If frm.Ok Then Close()
    End Sub

    Private Sub gridPresentaciones_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridPresentaciones.CellContentClick
    End Sub

End Class
