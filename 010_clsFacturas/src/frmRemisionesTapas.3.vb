' Sets up the item grid of the remissions form and loads the sales remission documents the current
' user may issue. ColumnasGrid builds the columns, shows or hides the internal pricing columns
' from the VER flag in Conf.ini, and then calls AjustaGrid to apply saved widths from POS.ini and
' number formats. CargarConf reads the VENTAS/REMISIONES rows of DEF_DOCTOS, adds each permitted
' one to cboDocumento and, at the same index, to Doctos, then preselects the default document.
' Later code resolves a selection by position, so the combo items and Doctos must stay
' index-aligned.
Partial Public Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    Private Sub ColumnasGrid()

        With Grid
            ' Clearing first lets the method be rerun without duplicate columns; AjustaGrid later
            ' looks these columns up by name, so the names given here must match.
            .Columns.Clear()

            .Columns.Add("RENGLON", "RENGLON")

            Dim columna2 As New DataGridViewTextBoxColumn
            ' NullValue only sets what an empty cell displays. CANTIDAD is typed as String unlike
            ' the numeric columns, so code reading quantities must convert the text.
            columna2.DefaultCellStyle.NullValue = "0"
            columna2.HeaderText = "CANTIDAD"
            columna2.Name = "CANTIDAD"
            columna2.ValueType = Type.GetType("System.String")
            .Columns.Add(columna2)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("UMED", "UMED")

            Dim PRECIO As New DataGridViewTextBoxColumn
            PRECIO.DefaultCellStyle.NullValue = "0.00"
            PRECIO.HeaderText = "PRECIO"
            PRECIO.Name = "PRECIO"
            PRECIO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECIO)

            Dim columna3 As New DataGridViewTextBoxColumn
            columna3.DefaultCellStyle.NullValue = "0"
            columna3.HeaderText = "%DESCTO"
            columna3.Name = "%DESCTO"
            columna3.ValueType = Type.GetType("System.Double")
            .Columns.Add(columna3)

            Dim IVA As New DataGridViewTextBoxColumn
            IVA.DefaultCellStyle.NullValue = "0"
            IVA.HeaderText = "%IVA"
            IVA.Name = "%IVA"
            IVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(IVA)

            Dim IEPS As New DataGridViewTextBoxColumn
            IEPS.DefaultCellStyle.NullValue = "0"
            IEPS.HeaderText = "%IEPS"
            IEPS.Name = "%IEPS"
            IEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS)

            Dim COLTOTAL As New DataGridViewTextBoxColumn
            ' AjustaGrid later replaces this format with "##,##0.00", which also shows two
            ' decimals with thousands grouping.
            COLTOTAL.DefaultCellStyle.Format = "N2"
            COLTOTAL.DefaultCellStyle.NullValue = "0.00"
            COLTOTAL.HeaderText = "TOTAL"
            COLTOTAL.Name = "TOTAL"
            COLTOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(COLTOTAL)

            Dim PNETO As New DataGridViewTextBoxColumn
            PNETO.DefaultCellStyle.NullValue = "0.00"
            PNETO.HeaderText = "PRECIO_NETO"
            PNETO.Name = "PRECIO_NETO"
            PNETO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PNETO)

            .Columns.Add("TIPO", "TIPO")
            .Columns.Add("POLITICA", "POLITICA")

            Dim PP As New DataGridViewTextBoxColumn
            PP.DefaultCellStyle.NullValue = "0.00"
            PP.HeaderText = "PP"
            PP.Name = "PP"
            PP.ValueType = Type.GetType("System.Double")
            .Columns.Add(PP)

            .Columns.Add("CP", "CP")

            Dim CUANTOS As New DataGridViewTextBoxColumn
            CUANTOS.DefaultCellStyle.NullValue = "0.00"
            CUANTOS.HeaderText = "CUANTOS"
            CUANTOS.Name = "CUANTOS"
            CUANTOS.ValueType = Type.GetType("System.Double")
            .Columns.Add(CUANTOS)

            Dim vista As Boolean = False
            ' The VER key under DATOS decides whether the six internal columns below are shown,
            ' and False is passed as the fallback value.
            vista = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VER", False)
            .Columns("TIPO").Visible = vista
            .Columns("PRECIO_NETO").Visible = vista
            .Columns("POLITICA").Visible = vista
            .Columns("PP").Visible = vista
            .Columns("CP").Visible = vista
            .Columns("CUANTOS").Visible = vista

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Must run after every column exists, because AjustaGrid reaches PRECIO, %IVA, %IEPS,
            ' TOTAL and UMED by name, and a missing name yields Nothing there.
            AjustaGrid()
            For Each columna As DataGridViewColumn In .Columns
                ' Programmatic mode stops a header click from reordering rows, so rows are only
                ' sorted when code asks for it.
                columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

        End With

    End Sub

    Private Sub AjustaGrid()
        Dim i, valor As Integer
        Dim col As String
        For i = 0 To Grid.Columns.Count - 1
            col = Grid.Columns(i).Name
            ' Each column's width is stored in POS.ini under its own name, for example CODIGO=120
            ' gives width 120. The "-1" fallback marks a missing key and leaves the designer width
            ' unchanged.
            valor = Val(ObtenerDatosIni(AppPath() & "\POS.ini", "DATOS", col, "-1"))
            If valor <> -1 Then Grid.Columns(i).Width = valor
        Next

        With Me.Grid
            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("%IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("%IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' These three columns are hidden whatever the VER flag says.
            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("UMED").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Checks the grid's own columns by name, since Columns.Item returns Nothing for an unknown
    ''' name. The CX.ExisteColumna call in CargarConf is a separate database check.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean

        If Grid.Columns.Item(Columna) Is Nothing Then Return False

        Return True
    End Function

    Private Sub CargarConf()


        Dim I As Integer
        ' These fields are fixed here and later passed to BuscaDefault to look up the default
        ' document.
        Tipo = "VENTAS"
        Familia = "REMISIONES"

        Dim CX As New clsConexiones.clsConexiones
        Dim R As DataRow
        Dim DT As New DataTable
        Dim CN As New SqlClient.SqlConnection

        ' If no connection is made, the method leaves silently, and the combo and the inputs stay
        ' as they were.
        If CX.Conexion(CN) = False Then Exit Sub

        ' The sort order matters because permission numbers below are handed out by row position.
        If CX.ExisteColumna("ID", "DEF_DOCTOS") Then
            DT = CX.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' and FAMILIA='REMISIONES' ORDER BY ID", CN)
        Else
            DT = CX.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' and FAMILIA='REMISIONES' ORDER BY CLAVE", CN)
        End If

        cboDocumento.Items.Clear()
        ' The counter rises before each check, so the first row checks permission 807, the second
        ' 808, and so on. A denied row still uses up its number: with three rows and the second
        ' denied, the combo holds rows 1 and 3 in Doctos(0) and Doctos(1).
        I = 806

        For Each R In DT.Rows
            I = I + 1


            If Acceso.Acceso(I, False, "") Then
                cboDocumento.Items.Add(R(1))
                ' Doctos is indexed by the new combo count minus one, which keeps it in step with
                ' the combo. It needs at least as many slots as there are permitted rows.
                Doctos(cboDocumento.Items.Count - 1).Clave = R(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = R(1)
            End If
        Next

        Concepto = ""

        ' When editing, Concepto stays empty, so the loop below selects nothing and the existing
        ' document's choice is left to other code.
        If Editar = False Then
            Concepto = CX.BuscaDefault(Tipo, Familia, CN)
        End If

        CN.Close()

        ' The loop selects by Clave. If the default key belongs to a document the user may not
        ' issue, nothing is selected.
        For I = 0 To cboDocumento.Items.Count - 1
            If Doctos(I).Clave = Concepto Then
                cboDocumento.SelectedIndex = I
                Exit For
            End If
        Next

        ' With documents in the list, this check returns before the empty-list check, so only
        ' btnAceptar is disabled and the other inputs stay enabled.
        If Concepto = "" AndAlso Editar = False AndAlso cboDocumento.Items.Count > 0 Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If

        ' With no permitted documents, every input is disabled so that nothing can be captured,
        ' and focus is left on the empty combo.
        If cboDocumento.Items.Count = 0 Then
            MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
            btnAceptar.Enabled = False
            txtFecha.Enabled = False
            txtCliente.Enabled = False
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            Me.Grid.Enabled = False
            txtVendedor.Enabled = False
            txtObservaciones.Enabled = False
            cboDocumento.Focus()
        End If
    End Sub
End Class
