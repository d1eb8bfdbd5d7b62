' Backs the inventory edit form with input limits, catalog lookups and database writes triggered
' by control events. Each database action builds its own SqlConnection through clsConexiones, runs
' one statement or query, and closes it. In the alternate-codes grid, CellEndEdit stores a target
' in Columna and Renglon, and a later timer tick moves the cursor there. The name picked through
' txtTxt1's button becomes the TXTLIBRE1 key that the price cascade uses to find similar products.
Imports ExtControls
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.[Shared]
Imports System.Data.SqlClient

Imports System.IO

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Caps the text at 10 characters. At exactly that length, only Backspace passes through
    ''' unchanged.
    ''' </summary>
    Private Sub cboUmedida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboUmedida.KeyPress

        If Len(cboUmedida.Text) = 10 Then

            Select Case e.KeyChar
                Case ControlChars.Back
                    e.Handled = False
                    Exit Sub
            End Select

            e.Handled = True
            ' Any other key is replaced by the null character, so nothing is inserted. Text
            ' already longer than 10 is not blocked, because the check is for equality.
            e.KeyChar = Chr(0)
            e.Handled = False

        End If
    End Sub
    ''' <summary>
    ''' Checks that the barcode is not used by a different product, as either CODIGO or CODIGO2, and
    ''' enables btnAceptar based on the result. An empty field re-enables it without querying.
    ''' </summary>
    Private Sub txtCodigo2_txtLostFocus() Handles txtCodigo2.txtLostFocus

        If txtCodigo2.Texto = "" Then
            btnAceptar.Enabled = True
            Exit Sub
        End If

        Dim C As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlConnection
        Dim Tbl As New DataTable
        Dim Sql As String

        Call C.Conexion(CnSQL)

        ' Both comparisons use the same text with its quotes doubled, so O'1 becomes O''1 inside
        ' the literal.
        Sql = "SELECT DESCRIPCION, CODIGO FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo2.Texto, "'", "''") & "' OR CODIGO2='" & Replace(txtCodigo2.Texto, "'", "''") & "'"
        Tbl = C.LeerSQL(Sql, CnSQL)

        CnSQL.Close()
        ' The product being edited already carries its own barcode; only other products count.
        For Each Fila As DataRow In Tbl.Select()
            ' Tbl.Select() returns a separate array of rows, which is what allows rows to be
            ' removed from Tbl.Rows during the loop.
            If CStr(Fila("CODIGO")) = txtCodigo.Texto Then Tbl.Rows.Remove(Fila)
        Next

        ' A barcode already on another product disables Accept until the field is changed to an unused
        ' or empty code.
        If Tbl.Rows.Count > 0 Then

            ' Tbl(0)(0) is the DESCRIPCION of the first conflicting row, so the message names the
            ' product that owns the code.
            Call Mensaje.Mensaje("El código de barras que intentas capturar ya pertenece al producto", Tbl(0)(0), True, False, True)
            btnAceptar.Enabled = False
        Else
            btnAceptar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reassigned each time an editor is shown. It is Nothing when the editor is not a
    ''' DataGridViewTextBoxEditingControl.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Moves the current cell once per arming, because the timer disables itself. CellEndEdit arms
    ''' it, since changing CurrentCell inside CellEndEdit is a reentrant call that DataGridView
    ''' rejects.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(sender As Object, e As EventArgs) Handles tmrPosicionar.Tick
        Me.KeyPreview = True
        tmrPosicionar.Enabled = False
        ' Renglon must name an existing row, or Item throws.
        gridAlternos.CurrentCell = gridAlternos.Item(Columna, Renglon)
        If IniciarEdicion = True Then
            gridAlternos.BeginEdit(True)
        End If

        ' Clearing the flag means later ticks only select the cell unless the flag is set again.
        IniciarEdicion = False
    End Sub
    ''' <summary>
    ''' Styles the active editor in bold size 10, white on red. e.CellStyle affects only the editing
    ''' control, so the cell's normal look returns when editing ends.
    ''' </summary>
    Private Sub gridAlternos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles gridAlternos.EditingControlShowing
        ' This CType throws unless the editor derives from TextBox.
        Dim TxtBox As TextBox = CType(e.Control, TextBox)
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        With CType(e.Control, System.Windows.Forms.TextBox)
            With e.CellStyle
                ' Static builds the font once, from the first edited cell's family, and reuses it
                ' for every later edit.
                Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
                .Font = Negrita
                .BackColor = Color.Red
                .ForeColor = Color.White
            End With
        End With
    End Sub
    ''' <summary>
    ''' In the CANTIDAD column, accepts only digits, Backspace and one decimal point. Keys in other
    ''' columns pass unfiltered.
    ''' </summary>
    Private Sub validar_Keypress(sender As Object, e As KeyPressEventArgs)
        Dim col As Integer
        col = gridAlternos.CurrentCell.ColumnIndex
        If col = gridAlternos.Columns("CANTIDAD").Index Then
            Dim Car As Char
            Car = e.KeyChar
            Dim txtbox As TextBox
            txtbox = sender
            ' An asterisk leaves Handled at its default of False, so it is accepted.
            If Car = "*" Then Exit Sub

            ' A point is allowed only while the text has none. For example, with "3.5" a second
            ' "." is rejected.
            If Char.IsNumber(Car) Or Car = ControlChars.Back Or (Car = "." And Not txtbox.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' Any finished edit sets CodAlternoEditado. Only edits in CODALTERNO or EQUIVALENCIA schedule
    ''' the cursor.
    ''' </summary>
    Private Sub gridAlternos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles gridAlternos.CellEndEdit

        CodAlternoEditado = True
        If gridAlternos.Columns(e.ColumnIndex).Name() = "CODALTERNO" Then

            ' Only a DBNull value gets the default equivalence of 1. A cell whose Value is Nothing
            ' stays unchanged.
            If gridAlternos.Item(gridAlternos.Columns("EQUIVALENCIA").Index, e.RowIndex).Value Is DBNull.Value Then
                gridAlternos.Item(gridAlternos.Columns("EQUIVALENCIA").Index, e.RowIndex).Value = 1
            End If

            Columna = gridAlternos.Columns("CODALTERNO").Index
            ' For example, finishing row 0 sets Renglon to 1, so the tick selects CODALTERNO in
            ' row 1. IniciarEdicion is not set here.
            Renglon = e.RowIndex + 1

            tmrPosicionar.Enabled = True

        ElseIf gridAlternos.Columns(e.ColumnIndex).Name = "EQUIVALENCIA" Then

            Columna = gridAlternos.Columns("CODALTERNO").Index
            Renglon = e.RowIndex + 1

            tmrPosicionar.Enabled = True

        End If



    End Sub


    Private Sub txtIdentificacion_txtLostFocus() Handles txtIdentificacion.txtLostFocus

        Call DameIdentificacion()

    End Sub
    Private Sub txtClaveUnidad_txtLostFocus() Handles txtClaveUnidad.txtLostFocus

        Call DameUnidad()

    End Sub
    ''' <summary>
    ''' Shows the matching DESCRIPCION, or "NO ENCONTRADA" when no row matches. An empty key clears
    ''' the label without a query.
    ''' </summary>
    Private Sub DameIdentificacion()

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

        If Tbl.Rows.Count > 0 Then
            lblIdentificación.Text = Tbl(0)(0)
            lblIdentificación.ForeColor = Label61.ForeColor
        Else
            lblIdentificación.Text = "NO ENCONTRADA"
            lblIdentificación.ForeColor = Label61.ForeColor

        End If

    End Sub
    ''' <summary>
    ''' Follows the same pattern as DameIdentificacion, reading NOMBRE from UNIDADES.
    ''' </summary>
    Private Sub DameUnidad()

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
    ''' <summary>
    ''' Follows the same pattern as cboUmedida_KeyPress: at the cap, Backspace passes and other keys
    ''' become the null character.
    ''' </summary>
    Private Sub cboClasificacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboClasificacion.KeyPress
        ' The 16-character cap here applies to the length of cboClasificacion.Text.
        If Len(cboClasificacion.Text) = 16 Then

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

    ''' <summary>
    ''' Copies the eight prices, average cost and pivot cost to every row sharing this TXTLIBRE1,
    ''' including the current product if its stored value matches.
    ''' </summary>
    Private Sub btnCascada_Click(sender As Object, e As EventArgs) Handles btnCascada.Click
        If txtTxt1.Texto = "" Then Exit Sub

        ' DefaultButton2 makes No the default, so pressing Enter cancels.
        If MsgBox("El siguiente es un proceso delicado." & vbCrLf & _
                  "¿Deseas igualar los productos similares con los precios de este código?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

        Dim C As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlConnection
        Dim Sql As String

        Call C.Conexion(CnSQL)

        Sql = "UPDATE INVENTARIO SET " & _
            "PRECIO1=" & txtPrecio1.Valor & _
            ",PRECIO2=" & txtPrecio2.Valor & _
            ",PRECIO3=" & txtPrecio3.Valor & _
            ",PRECIO4=" & txtPrecio4.Valor & _
            ",PRECIO5=" & txtPrecio5.Valor & _
            ",PRECIO6=" & txtPrecio6.Valor & _
            ",PRECIO7=" & txtPrecio7.Valor & _
            ",PRECIO8=" & txtPrecio8.Valor & _
            ",COSTO_PROM=" & txtCtoProm.Valor & _
            ",CTO_PIVOTE=" & txtCtoPivote.Valor & _
            " WHERE TXTLIBRE1='" & Replace(txtTxt1.Texto, "'", "''") & "'"

        Call C.EjecutaSQL(Sql, CnSQL)

        CnSQL.Close()

        ' The message does not depend on how many rows matched, so zero matches still reports
        ' success.
        MsgBox("Actualización de precios [Productos similares] realizada con éxito.")

    End Sub

    ''' <summary>
    ''' Fills txtTxt1 with the base name of a .png file chosen from the Imagen folder under
    ''' AppPath().
    ''' </summary>
    Private Sub txtTxt1_btnClick() Handles txtTxt1.btnClick

        Dim D As New OpenFileDialog

        D.Filter = "Archivo de imágen (*.png)|*.png"
        D.Multiselect = False
        D.CheckFileExists = False
        D.Title = "Selección del archivo"

        Dim PathInicial As String

        PathInicial = AppPath()
        PathInicial = PathInicial & "\Imagen"

        D.InitialDirectory = PathInicial

        D.ShowDialog()

        If D.FileName = "" Then Exit Sub
        Dim ruta As String
        ruta = D.FileName
        ruta = Path.GetFileName(ruta)

        ' Drops the last four characters, so "shampoo.png" becomes "shampoo".
        ruta = Mid(ruta, 1, Len(ruta) - 4)

        txtTxt1.Texto = ruta

    End Sub

    Private Sub txtTxt1_Load(sender As Object, e As EventArgs) Handles txtTxt1.Load

    End Sub

    ''' <summary>
    ''' Shows the chosen .png in Img1 and stores the file's bytes as IMAGEN for the product whose
    ''' CODIGO is in txtCodigo.
    ''' </summary>
    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        Dim D As New OpenFileDialog

        D.Filter = "Gráficos de red portátiles (*.png)|*.png"
        D.Multiselect = False
        D.CheckFileExists = False
        D.Title = "Selección del archivo"
        D.ShowDialog()

        ' CheckFileExists is off, so a typed name that does not exist is caught here.
        If D.FileName = "" OrElse Not File.Exists(D.FileName) Then Exit Sub

        Dim ruta As String
        ruta = D.FileName

        Using Temp As Drawing.Image = Drawing.Image.FromFile(ruta)
            Dim Anterior As Drawing.Image = Img1.Image
            ' Image.FromFile locks the file until it is disposed. Copying into a new Bitmap lets
            ' Temp be released while Img1 keeps the picture.
            Img1.Image = New Bitmap(Temp)
            ' imgNot's image is never disposed here, so imgNot can keep showing it.
            If Anterior IsNot Nothing AndAlso Anterior IsNot imgNot.Image Then Anterior.Dispose()
        End Using


        Dim ImgSql() As Byte
        Dim Comando As SqlCommand
        Dim Sql As String
        Dim C As New clsConexiones.clsConexiones
        Dim Cnsql As New SqlConnection

        ' The stored bytes are the original file contents, not the Bitmap copy shown in Img1.
        ImgSql = File.ReadAllBytes(ruta)


        Call C.Conexion(Cnsql)

        Sql = "UPDATE INVENTARIO SET IMAGEN=@Imagen WHERE CODIGO=@Codigo"
        Comando = New SqlCommand(Sql, Cnsql)
        Comando.Parameters.Add("@Imagen", SqlDbType.Image)
        Comando.Parameters("@Imagen").Value = ImgSql
        ' If(..., "") turns a Nothing Texto into an empty string. When no row has that CODIGO,
        ' nothing changes and no message appears.
        Comando.Parameters.AddWithValue("@Codigo", If(txtCodigo.Texto, ""))
        Comando.ExecuteNonQuery()
        Cnsql.Close()
    End Sub


    ''' <summary>
    ''' Parses "L-&lt;lot&gt; C-&lt;month/year&gt;" from the description and inserts a lot whose
    ''' quantity and pending amount both equal the current existence. It then reloads gridLotes.
    ''' Without both markers, in that order, nothing happens.
    ''' </summary>
    Private Sub btnLote_Click(sender As Object, e As EventArgs) Handles btnLote.Click
        Dim Lote As String
        Dim lote2 As String = txtDescripcion.Texto

        Dim Caducidad As String
        Dim Elote As String
        Dim ECadu As String
        Dim EFechaCompra As String
        ' InStr finds the first occurrence of each marker, so a "C-" appearing before the first
        ' "L-" makes this condition false.
        If InStr(lote2, "L-") > 0 AndAlso InStr(lote2, "C-") > InStr(lote2, "L-") Then

            Dim Pos As Integer = InStr(lote2, "L-")
            Dim ACaracters As Integer = InStr(lote2, "C-") - Pos
            ' The lot keeps its "L-" prefix. For "ASPIRINA L-A123 C-…", Pos is 10 and the length
            ' is 17 − 10 = 7, so Mid gives "L-A123 ", which trims to "L-A123".
            Elote = Trim(Mid(lote2, Pos, ACaracters))


            Pos = InStr(lote2, "C-") + 2
            Caducidad = Mid(lote2, Pos)

            ' Prefixing "01/" makes the text after "C-" the first day of that month. CDate parses
            ' it using the current culture and throws on text that is not a date.
            Lote = "01/" & Caducidad
            Dim Fecha As Date = CDate(Lote)

            ECadu = Fecha.ToString("yyyyMMdd")
            EFechaCompra = Date.Now.ToString("yyyyMMdd")

            Dim C As New clsConexiones.clsConexiones
            Dim CnSQL As New SqlConnection
            Call C.Conexion(CnSQL)
            Call C.EjecutaSQL("INSERT INTO LOTES (CODIGO, CANTIDAD, LOTE, CADUCIDAD, PENDIENTES, FECHA) VALUES ('" & Replace(txtCodigo.Texto, "'", "''") & "'," & txtExistencia.Valor &
                              ",'" & Replace(Elote, "'", "''") & "','" & ECadu & "'," & txtExistencia.Valor & ",'" & EFechaCompra & "')", CnSQL)

            Dim Tbl As New DataTable
            ' The reload filters on Codigo, while the insert used txtCodigo.Texto. Lots are listed
            ' by earliest expiry first.
            Tbl = C.LeerSQL("SELECT FECHA, LOTE, CADUCIDAD, CANTIDAD, PENDIENTES FROM LOTES WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' ORDER BY CADUCIDAD ASC", CnSQL)

            gridLotes.DataSource = Tbl
            gridLotes.Refresh()
            gridLotes.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            gridLotes.Columns("CADUCIDAD").DefaultCellStyle.Format = "dd/MMM/yy"
            CnSQL.Close()

        End If

    End Sub

End Class
