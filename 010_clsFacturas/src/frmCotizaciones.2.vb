' Runs the quotation entry form's line-item grid, fills rows from the product catalog, checks the
' salesperson key and loads the document types the user may create. ColumnasGrid rebuilds the grid
' columns, then calls AjustaGrid to apply saved widths and the configured decimal format.
' LLenaRenglon looks up a row's code, writes its description, tax rate, unit and optionally its
' price, then hands the row to Calculos. CargarConf fills cboDocumento and the Doctos array in
' parallel, so index i of one matches index i of the other. It also sets the shared Tipo, Familia
' and Concepto values and picks the default document.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsFacturas.modFacturas
Imports clsFacturas.ModGrid

Partial Public Class frmCotizaciones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' KeyPress events are handled only while this field holds the grid's current text editor.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim key As Char
        key = e.KeyChar

        ' Typed apostrophes become hyphens, so keystrokes never put a single quote into cell text.
        If key = "'" Then
            e.KeyChar = "-"c
        End If
    End Sub

    ''' <summary>
    ''' Reads the CODIGO cell of row Renglon and fills that row from the product record. When
    ''' BuscaPrecio is False the PRECIO cell keeps whatever it already holds.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaPrecio As Boolean)
        Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        Dim objConns As New clsConexiones.clsConexiones
        Dim MICONN As New SqlClient.SqlConnection
        ' If no connection can be opened the row is left untouched and no message is shown.
        If objConns.Conexion(MICONN) = False Then
            Exit Sub
        End If
        ' The selected price-list text is appended as a column name, so cboPrecio.Text must match
        ' a column of the product data; the same name is read back when the price is copied.
        Dim dr As DataRow = objConns.BuscaCodigo(Codigo, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, " + cboPrecio.Text, MICONN)
        MICONN.Close()
        ' An unknown code shows up as DBNull in the first requested field. In that case only
        ' DESCRIPCION is cleared; the other cells keep their old values and Calculos is not run.
        If dr(0) Is DBNull.Value Then
            Mensaje.Mensaje("Código desconocido", "", True, False, True)
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
        Else
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = dr("DESCRIPCION")
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = dr("P_IVA")
            ' %IEPS is always set to 0, even though P_IEPS is fetched.
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            'PRECIO DE LA LISTA
            If BuscaPrecio Then
                Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = dr(cboPrecio.Text)
            End If
            Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = dr("UMEDIDA").ToString
            ' Calculos runs last, after every input cell of the row has been written.
            Calculos(Renglon)
        End If

    End Sub

    ''' <summary>
    ''' An empty key skips the check. An unknown key shows a message and flags txtVendedor. A valid
    ''' key clears every error on ErrorProvider1.
    ''' </summary>
    Private Sub DatosVendedor()

        If Len(txtVendedor.Texto) = 0 Then
            Exit Sub
        End If

        Dim objProcedures As New clsProcedures.clsProcedures
        Dim dr As DataRow

        dr = objProcedures.BuscaVendedor(txtVendedor.Texto)
        ' An unknown key is recognised by an empty NOMBRE field in the returned row.
        If Len(dr("NOMBRE")) = 0 Then
            MsgBox("Clave de vendedor invalida.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtVendedor, "Clave de vendedor invalida.")
        Else
            ErrorProvider1.Clear()
        End If

        objProcedures = Nothing

    End Sub

    Private Sub CargarConf()
        Tipo = "VENTAS"
        Familia = "COTIZACIONES"
        Dim objConns As New clsConexiones.clsConexiones
        Dim MICONN As New SqlClient.SqlConnection
        If objConns.Conexion(MICONN) = False Then
            Exit Sub
        End If

        Dim dt As New DataTable
        dt = objConns.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='COTIZACIONES' ORDER BY CLAVE", MICONN)

        cboDocumento.Items.Clear()

        Dim i As Integer
        Dim dr As DataRow
        ' Access IDs follow row position in CLAVE order: the first row checks 707, the second 708,
        ' and so on. The counter advances for every row, including rejected ones, so the ID stays
        ' tied to the row, not to the combo index.
        Dim Acces As Integer = 706  'ACCESO PARA REALIZAR MOVIMIENTOS
        For Each dr In dt.Rows
            Acces = Acces + 1
            If Acceso.Acceso(Acces, False, "") Then
                cboDocumento.Items.Add(dr(1))
                ' Count - 1 after Add is the new item's index, which keeps Doctos(i) aligned with
                ' combo item i.
                Doctos(cboDocumento.Items.Count - 1).Clave = dr(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = dr(1)
            End If
        Next

        Concepto = ""
        ' The default concept is fetched only when not editing or when Editando is set. Otherwise
        ' Concepto stays empty and control falls to the no-default branch below.
        If Editar = False Or Editando Then
            Concepto = objConns.BuscaDefault(Tipo, Familia, MICONN)
        End If

        MICONN.Close()

        ' The first document whose key equals the default is selected, and the method returns
        ' before the checks below.
        For i = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                cboDocumento.SelectedIndex = i
                Exit Sub
            End If
        Next

        ' This is reached when no allowed document matches the default. Because an empty Concepto
        ' exits here, the empty-list branch below runs only when a default exists but the user may
        ' create no document.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por default.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If

        If cboDocumento.Items.Count = 0 Then
            MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
            btnAceptar.Enabled = False
            txtFecha.Enabled = False
            txtCliente.Enabled = False
            cboPrecio.Enabled = False
            Grid.Enabled = False
            txtVendedor.Enabled = False
            txtObservaciones.Enabled = False
            cboDocumento.Focus()
            Exit Sub
        End If


    End Sub


    ''' <summary>
    ''' Clears and rebuilds every column. Later code addresses columns by name, so these names must
    ''' not change. Numeric columns are typed Double and show their NullValue text in empty cells.
    ''' </summary>
    Private Sub ColumnasGrid()
        Dim grd As DataGridView = Grid
        grd.Columns.Clear()

        grd.Columns.Add("RENGLON", "RENGLON")
        grd.Columns.Add("UMED", "UMED")

        Dim tb_can As New DataGridViewTextBoxColumn()
        tb_can.DefaultCellStyle.NullValue = "0"
        tb_can.HeaderText = "CANTIDAD"
        tb_can.Name = "CANTIDAD"
        tb_can.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_can)

        grd.Columns.Add("CODIGO", "CODIGO")
        grd.Columns.Add("DESCRIPCION", "DESCRIPCION")

        Dim tb_pre As New DataGridViewTextBoxColumn()
        tb_pre.DefaultCellStyle.NullValue = "0.00"
        tb_pre.HeaderText = "PRECIO"
        tb_pre.Name = "PRECIO"
        tb_pre.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_pre)

        Dim tb_dct As New DataGridViewTextBoxColumn()
        tb_dct.DefaultCellStyle.NullValue = "0"
        tb_dct.HeaderText = "%DESCTO"
        tb_dct.Name = "%DESCTO"
        tb_dct.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_dct)

        Dim tb_phd As New DataGridViewTextBoxColumn()
        tb_phd.DefaultCellStyle.NullValue = "0.00"
        tb_phd.HeaderText = "PREC_DESC"
        tb_phd.Name = "PREC_DESC"
        tb_phd.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_phd)

        Dim tb_piv As New DataGridViewTextBoxColumn()
        tb_piv.DefaultCellStyle.NullValue = "0"
        tb_piv.HeaderText = "%IVA"
        tb_piv.Name = "%IVA"
        tb_piv.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_piv)

        Dim tb_pie As New DataGridViewTextBoxColumn()
        tb_pie.DefaultCellStyle.NullValue = "0"
        tb_pie.HeaderText = "%IEPS"
        tb_pie.Name = "%IEPS"
        tb_pie.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_pie)

        Dim tb_sub As New DataGridViewTextBoxColumn()
        tb_sub.DefaultCellStyle.Format = "N2"
        tb_sub.DefaultCellStyle.NullValue = "0.00"
        tb_sub.HeaderText = "SUBTOTAL"
        tb_sub.Name = "SUBTOTAL"
        tb_sub.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_sub)

        Dim tb_iva As New DataGridViewTextBoxColumn()
        tb_iva.DefaultCellStyle.Format = "N2"
        tb_iva.DefaultCellStyle.NullValue = "0.00"
        tb_iva.HeaderText = "DESCUENTO"
        tb_iva.Name = "DESCUENTO"
        tb_iva.ValueType = Type.GetType("System.Double")
        ' The local variable names do not follow the columns they build; only the Name set on each
        ' column is used elsewhere.
        grd.Columns.Add(tb_iva)

        Dim tb_sbd As New DataGridViewTextBoxColumn()
        tb_sbd.DefaultCellStyle.Format = "N2"
        tb_sbd.DefaultCellStyle.NullValue = "0.00"
        tb_sbd.HeaderText = "SUB_DESC"
        tb_sbd.Name = "SUB_DESC"
        tb_sbd.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_sbd)

        Dim tb_ddc As New DataGridViewTextBoxColumn()
        tb_ddc.DefaultCellStyle.Format = "N2"
        tb_ddc.DefaultCellStyle.NullValue = "0.00"
        tb_ddc.HeaderText = "IVA"
        tb_ddc.Name = "IVA"
        tb_ddc.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_ddc)

        Dim tb_tot As New DataGridViewTextBoxColumn()
        tb_tot.DefaultCellStyle.Format = "N2"
        tb_tot.DefaultCellStyle.NullValue = "0.00"
        tb_tot.HeaderText = "IEPS"
        tb_tot.Name = "IEPS"
        tb_tot.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_tot)

        Dim tb_tpt As New DataGridViewTextBoxColumn()
        tb_tpt.DefaultCellStyle.Format = "N2"
        tb_tpt.DefaultCellStyle.NullValue = "0.00"
        tb_tpt.HeaderText = "TOTAL"
        tb_tpt.Name = "TOTAL"
        tb_tpt.ValueType = Type.GetType("System.Double")
        grd.Columns.Add(tb_tpt)

        grd.Columns.Add("TIPO", "TIPO")

        ' These widths are set before AjustaGrid, so any width saved in the ini file overrides
        ' them.
        grd.Columns("RENGLON").Width = 20
        grd.Columns("UMED").Width = 35
        grd.Columns("%DESCTO").Width = 35
        grd.Columns("%IVA").Width = 35
        grd.Columns("%IEPS").Width = 35

        grd.Columns.Add("ABAJO", "ABAJO")
        grd.Columns("ABAJO").Visible = False

        ' AjustaGrid must run after every column exists, because it addresses columns by name.
        AjustaGrid()

        For Each Column As DataGridViewColumn In grd.Columns
            ' With Programmatic sort mode, clicking a header does not sort the grid on its own.
            Column.SortMode = DataGridViewColumnSortMode.Programmatic
        Next



        grd = Nothing
    End Sub


    Private Sub AjustaGrid()
        'obtengo el valor del ini
        Dim Ancho As Integer
        Dim Decimales As Integer
        Dim Format As String

        For i As Integer = 0 To Grid.Columns.Count - 1
            Dim col As String = Grid.Columns.Item(i).Name
            ' Each column's width is read from COTIZACIONES.ini, section DATOS, with the column
            ' name as key. A missing key returns "-1", which leaves the width unchanged.
            Ancho = Val(ObtenerDatosIni(AppPath() + "\COTIZACIONES.ini", "DATOS", col, "-1"))
            If Ancho <> -1 Then
                Grid.Columns.Item(i).Width = Ancho
            End If
        Next

        ' Values 2, 3 and 4 give that many decimals. Any other value falls back to two; for
        ' example, 5 gives "#,##0.00".
        Decimales = Val(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "DECIMALES", 2))
        If Decimales = 2 Then
            Format = "#,##0.00"
        ElseIf Decimales = 3 Then
            Format = "#,##0.000"
        ElseIf Decimales = 4 Then
            Format = "#,##0.0000"
        Else
            Format = "#,##0.00"
        End If

        With Grid
            .Columns("PRECIO").DefaultCellStyle.Format = Format
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            If ExisteColumna("PREC_DESC") Then
                .Columns("PREC_DESC").DefaultCellStyle.Format = Format
                .Columns("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("PREC_DESC").Visible = False
            End If

            If ExisteColumna("PREC_DESC") Then
                .Columns("SUB_DESC").DefaultCellStyle.Format = Format
                .Columns("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("SUB_DESC").Visible = False
            End If

            .Columns("SUBTOTAL").DefaultCellStyle.Format = Format
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            .Columns("DESCUENTO").DefaultCellStyle.Format = Format
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCUENTO").Visible = False
            .Columns("IVA").DefaultCellStyle.Format = Format
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS").DefaultCellStyle.Format = Format
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TOTAL").DefaultCellStyle.Format = Format
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' SUBTOTAL, IVA and IEPS are hidden first. When Paper is True, SUBTOTAL, TOTAL and
            ' SUB_DESC are shown again, so the Paper block must come after these hides.
            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False

            If Paper Then
                .Columns.Item("SUBTOTAL").Visible = True
                .Columns.Item("TOTAL").Visible = True
                .Columns("SUB_DESC").Visible = True

            End If


        End With


    End Sub

    ''' <summary>
    ''' Tells whether the row's table has a column with this name; the DataTable column indexer
    ''' returns Nothing for an unknown name instead of throwing.
    ''' </summary>
    Private Function ExisteColumnaEquivalencia(ByVal Columna As String, ByVal dr As DataRow) As Boolean
        If dr.Table.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The grid's column-by-name indexer returns Nothing for an absent name, which this check
    ''' relies on.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function


End Class
