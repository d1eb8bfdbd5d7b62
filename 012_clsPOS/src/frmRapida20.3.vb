' Sets up and runs a quick item-entry grid form. On load it styles the grid from Tema.ini and
' Conf.ini, then ColumnasGrid rebuilds every column and hands off to AjustaGrid, which applies
' saved widths and number formats and uses ExisteColumna to reach the optional price columns.
' Conf.ini flags set the visibility of the reference field and the initial state of two
' checkboxes. When the quantity box advances, the form either adds the current item through Meter
' and resets the inputs, or moves focus to the cost or code box, depending on PrimeroCantidad and
' whether the cost box is visible. A timer tick disables the timer and focuses the code box.
Partial Public Class frmRapida20
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid's columns are rebuilt before the font and row height are set, so those settings
    ''' land on the final column set.
    ''' </summary>
    Private Sub frmRapida_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim colorGrid As Long

        Dim Letra, Altorenglon As Integer

        Grid.RowsDefaultCellStyle.BackColor = Color.White

        ' Reads the alternating-row color from Tema.ini as a packed ARGB integer; the number
        ' passed is used when the key is missing.
        colorGrid = ObtenerDatosIni(AppPath() + "\Tema.ini", "DATOS", "COLORGRID", -984833)
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(colorGrid)

        ColumnasGrid()
        CargarConf("COMPRAS")

        ' The label and textbox share one setting, so txtRefProv always has the same visibility as
        ' lblRefProv.
        lblRefProv.Visible = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "AFECTARCXP", False))
        txtRefProv.Visible = lblRefProv.Visible

        txtFecha.Fecha = DameFechaPOS()
        chkAfectar.Checked = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "AFECTACOMPRA", False))
        chkCosto.Checked = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CAPTURACOSTORAPIDA", False))


        Letra = 15
        Altorenglon = 40
        ' Font size and row height come from Conf.ini, defaulting to 15 and 40; CInt raises an
        ' error if the stored text is not numeric.
        Letra = CInt(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "TFUENTE", 15))
        Altorenglon = CInt(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ALTORENGLON", 40))


        Grid.DefaultCellStyle.Font = New Font("Arial", Letra)
        ' RowTemplate only shapes rows added after this point; rows already in the grid keep their
        ' height.
        Grid.RowTemplate.Height = Altorenglon

        Dim COl As Color

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the columns in a fixed order; AjustaGrid is called only after COSTO,
    ''' %IVA, %IEPS, TOTAL, PRECIO1 and UMED exist, because it indexes them by name.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")


            Dim ColTexto As DataGridViewTextBoxColumn

            ColTexto = New DataGridViewTextBoxColumn()
            ' The column holds strings, and NullValue makes an empty cell display "0" without
            ' storing a value.
            ColTexto.DefaultCellStyle.NullValue = "0"
            ColTexto.HeaderText = "CANTIDAD"
            ColTexto.Name = "CANTIDAD"
            ColTexto.ValueType = System.Type.GetType("System.String")
            .Columns.Add(ColTexto)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("UMED", "UMED")

            Dim ColCosto As DataGridViewTextBoxColumn
            ColCosto = New DataGridViewTextBoxColumn()
            ColCosto.DefaultCellStyle.NullValue = "0.00"
            ColCosto.HeaderText = "COSTO"
            ColCosto.Name = "COSTO"
            ColCosto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColCosto)

            Dim ColDescto As DataGridViewTextBoxColumn
            ColDescto = New DataGridViewTextBoxColumn()
            ColDescto.DefaultCellStyle.NullValue = "0"
            ColDescto.HeaderText = "%DESCTO"
            ColDescto.Name = "%DESCTO"
            ColDescto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColDescto)

            Dim ColIva As DataGridViewTextBoxColumn
            ColIva = New DataGridViewTextBoxColumn()
            ColIva.DefaultCellStyle.NullValue = "0"
            ColIva.HeaderText = "%IVA"
            ColIva.Name = "%IVA"
            ColIva.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColIva)

            ColIva = New DataGridViewTextBoxColumn()
            ColIva.DefaultCellStyle.NullValue = "0"
            ColIva.HeaderText = "%IEPS"
            ColIva.Name = "%IEPS"
            ColIva.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColIva)

            Dim colTOTAL As DataGridViewTextBoxColumn
            colTOTAL = New DataGridViewTextBoxColumn()
            colTOTAL.DefaultCellStyle.Format = "N2"
            colTOTAL.DefaultCellStyle.NullValue = "0.00"
            colTOTAL.HeaderText = "TOTAL"
            colTOTAL.Name = "TOTAL"
            colTOTAL.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colTOTAL)

            Dim colPrecio1 As DataGridViewTextBoxColumn
            colPrecio1 = New DataGridViewTextBoxColumn()
            colPrecio1.DefaultCellStyle.NullValue = "0.00"
            colPrecio1.HeaderText = "PRECIO1"
            colPrecio1.Name = "PRECIO1"
            colPrecio1.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colPrecio1)

            ' HASTAPRECIO sets how many price columns appear: 2 adds PRECIO2, 3 adds PRECIO2 and
            ' PRECIO3, 4 adds PRECIO2 through PRECIO4, and 1 (the default) or any other value
            ' leaves only PRECIO1. For example, 3 gives PRECIO1, PRECIO2, PRECIO3 before EXIST.
            Dim CantidadDecimales As Integer = CInt(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "HASTAPRECIO", 1))

            If CantidadDecimales = 2 Then
                Dim colPrecio2 As DataGridViewTextBoxColumn
                colPrecio2 = New DataGridViewTextBoxColumn()
                colPrecio2.DefaultCellStyle.NullValue = "0.00"
                colPrecio2.HeaderText = "PRECIO2"
                colPrecio2.Name = "PRECIO2"
                colPrecio2.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(colPrecio2)
            ElseIf CantidadDecimales = 3 Then
                Dim colPrecio2 As DataGridViewTextBoxColumn
                colPrecio2 = New DataGridViewTextBoxColumn()
                colPrecio2.DefaultCellStyle.NullValue = "0.00"
                colPrecio2.HeaderText = "PRECIO2"
                colPrecio2.Name = "PRECIO2"
                colPrecio2.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(colPrecio2)

                Dim colPrecio3 As DataGridViewTextBoxColumn
                colPrecio3 = New DataGridViewTextBoxColumn()
                colPrecio3.DefaultCellStyle.NullValue = "0.00"
                colPrecio3.HeaderText = "PRECIO3"
                colPrecio3.Name = "PRECIO3"
                colPrecio3.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(colPrecio3)
            ElseIf CantidadDecimales = 4 Then
                Dim colPrecio2 As DataGridViewTextBoxColumn
                colPrecio2 = New DataGridViewTextBoxColumn()
                colPrecio2.DefaultCellStyle.NullValue = "0.00"
                colPrecio2.HeaderText = "PRECIO2"
                colPrecio2.Name = "PRECIO2"
                colPrecio2.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(colPrecio2)

                Dim colPrecio3 As DataGridViewTextBoxColumn
                colPrecio3 = New DataGridViewTextBoxColumn()
                colPrecio3.DefaultCellStyle.NullValue = "0.00"
                colPrecio3.HeaderText = "PRECIO3"
                colPrecio3.Name = "PRECIO3"
                colPrecio3.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(colPrecio3)

                Dim colPrecio4 As DataGridViewTextBoxColumn
                colPrecio4 = New DataGridViewTextBoxColumn()
                colPrecio4.DefaultCellStyle.NullValue = "0.00"
                colPrecio4.HeaderText = "PRECIO4"
                colPrecio4.Name = "PRECIO4"
                colPrecio4.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(colPrecio4)
            End If




            ' EXIST is added after whatever price columns were created, so its index shifts with
            ' HASTAPRECIO.
            Dim colExist As DataGridViewTextBoxColumn
            colExist = New DataGridViewTextBoxColumn()
            colExist.DefaultCellStyle.NullValue = "0.00"
            colExist.HeaderText = "EXIST"
            colExist.Name = "EXIST"
            colExist.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colExist)

            Dim Solo As Boolean = False

            ' %DESCTO stays in the grid and can hold values, but it is hidden.
            .Columns.Item("%DESCTO").Visible = False
            .Columns("PRECIO1").Visible = True
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            AjustaGrid()

            ' Programmatic sort mode stops header clicks from sorting; rows are reordered only if
            ' code calls Sort.
            For Each Col As DataGridViewColumn In .Columns
                Col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Applies per-column widths from the DATOSRAPIDA section of POS.ini, keyed by column name,
    ''' then formats and right-aligns the numeric columns and hides %IVA, %IEPS and UMED.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim Ancho As Integer = 0
        Dim Columna As String
        Dim AnchoPOS As Integer

        For I As Integer = 0 To Grid.Columns.Count - 1

            Columna = Grid.Columns.Item(I).Name

            ' The "-1" default marks a missing key and leaves the width unchanged; any other
            ' value, such as 120 stored under CODIGO, becomes the width. Val turns non-numeric
            ' text into 0, which is not -1 and so is applied.
            AnchoPOS = Val(ObtenerDatosIni(AppPath() + "\POS.ini", "DATOSRAPIDA", Columna, "-1"))
            If AnchoPOS <> -1 Then
                Grid.Columns.Item(I).Width = AnchoPOS
            End If

        Next


        With Grid
            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("%IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("%IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PRECIO1").DefaultCellStyle.Format = "##,##0.00"
            .Columns("PRECIO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("UMED").Visible = False

            ' PRECIO2 to PRECIO4 exist only when HASTAPRECIO created them, so each one is checked
            ' before it is formatted.
            If ExisteColumna("PRECIO2") = True Then
                .Columns("PRECIO2").DefaultCellStyle.Format = "##,##0.00"
                .Columns("PRECIO2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If ExisteColumna("PRECIO3") = True Then
                .Columns("PRECIO3").DefaultCellStyle.Format = "##,##0.00"
                .Columns("PRECIO3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If ExisteColumna("PRECIO4") = True Then
                .Columns("PRECIO4").DefaultCellStyle.Format = "##,##0.00"
                .Columns("PRECIO4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

        End With




    End Sub

    ''' <summary>
    ''' The string indexer of the column collection returns Nothing for an unknown name, and the
    ''' test below depends on that to report a missing column.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        Dim columnas As DataGridViewColumn
        Dim Existe As Boolean

        columnas = Grid.Columns.Item(Columna)
        If columnas Is Nothing Then
            Existe = False
        Else
            Existe = True
        End If

        ExisteColumna = Existe
    End Function

    ''' <summary>
    ''' ActualizaDato runs first so that the checks below read the value just entered.
    ''' </summary>
    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza
        Dim U As String
        txtCantidad.ActualizaDato()

        ' With PrimeroCantidad False and the cost box hidden, a quantity above zero adds the line
        ' at once, using txtCosto.Valor as the cost. Zero, a negative number or non-numeric text
        ' (Val gives 0) beeps and keeps focus on the quantity box. If the cost box is visible,
        ' focus moves to it instead.
        If PrimeroCantidad = False Then
            If txtCosto.Visible = False Then
                If Val(txtCantidad.Texto) > 0 Then
                    ' After Meter, the inputs are reset for the next item: the description is
                    ' cleared, the quantity goes back to 1, the code is emptied and the code box
                    ' takes focus.
                    Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtCosto.Valor, IEPS_PORC, IVA_PORC, 0)
                    lblDescripcion.Text = ""
                    txtCantidad.Texto = "1"
                    txtCodigo.Texto = ""
                    txtCodigo.Enfoca()
                Else
                    Beep()
                    txtCantidad.Enfoca()
                End If
            Else
                If txtCosto.Visible = True Then
                    txtCosto.Enfoca()
                End If
            End If
        Else
            ' The quantity typed first stays in its box, and focus moves to the code box.
            If PrimeroCantidad = True Then
                U = txtCantidad.Texto
                txtCodigo.Enfoca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The timer fires once: it disables itself on the first tick and then focuses the code box.
    ''' </summary>
    Private Sub tmrCodigo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCodigo.Tick
        tmrCodigo.Enabled = 0
        txtCodigo.Enfoca()
    End Sub

End Class
