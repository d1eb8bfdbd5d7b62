' Builds the discount grid of the remission form and applies promotions to it.
' ColumnasGridDescuento recreates the grid's columns and then calls AjustaGridDescuento, which
' takes saved widths from POS.ini, sets number formats and hides the calculated columns.
' PoliticaCabeza works only when Conf.ini enables it: it looks up NotaActual in PromoCabeza and
' applies that promotion's price level or general discount, then calls RecalcularTodo.
' RestaTodasPromociones takes a quantity and its amount off every PromoPart entry that lists a
' product code. PromoCabeza, PromoPart, NotaActual and PrecioActual are shared state that these
' methods read and change.
Partial Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that any handler written with Handles cellTextBox follows whatever
    ''' editing control is assigned to this field.
    ''' </summary>
    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

#Region "Declaraciones"

#End Region

#Region "GridDescuentos"

    ''' <summary>
    ''' The columns are cleared first, so calling this again rebuilds the grid and does not add
    ''' duplicate columns.
    ''' </summary>
    Private Sub ColumnasGridDescuento()
        With Me.gridDescuento
            Dim col As DataGridViewTextBoxColumn
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")
            col = New DataGridViewTextBoxColumn
            ' NullValue is only the text shown while the cell holds no value, so an empty quantity
            ' appears as 0.
            col.DefaultCellStyle.NullValue = "0"
            col.HeaderText = "CANTIDAD"
            col.Name = "CANTIDAD"
            ' Typing the column as Double makes the grid parse edited text into a number and not
            ' keep it as a string.
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "PRECIO"
            col.Name = "PRECIO"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.NullValue = "0"
            col.HeaderText = "%DESCTO"
            col.Name = "%DESCTO"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "PREC_DESC"
            col.Name = "PREC_DESC"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.NullValue = "0"
            col.HeaderText = "%IVA"
            col.Name = "%IVA"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.NullValue = "0"
            col.HeaderText = "%IEPS"
            col.Name = "%IEPS"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)


            col = New DataGridViewTextBoxColumn
            ' This N2 format is later replaced by the "##,##0.00" pattern that AjustaGridDescuento
            ' sets.
            col.DefaultCellStyle.Format = "N2"
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "SUBTOTAL"
            col.Name = "SUBTOTAL"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.Format = "N2"
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "DESCUENTO"
            col.Name = "DESCUENTO"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.Format = "N2"
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "SUB_DESC"
            col.Name = "SUB_DESC"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.Format = "N2"
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "IVA"
            col.Name = "IVA"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.Format = "N2"
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "IEPS"
            col.Name = "IEPS"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.DefaultCellStyle.Format = "N2"
            col.DefaultCellStyle.NullValue = "0.00"
            col.HeaderText = "TOTAL"
            col.Name = "TOTAL"
            col.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(col)

            .Columns.Add("POLITICA", "POLITICA")

            .Columns.Add("TIPO", "TIPO")

            ' These fixed widths are set before AjustaGridDescuento runs, so a width saved in
            ' POS.ini takes priority over them.
            .Columns.Item("RENGLON").Width = 20
            .Columns.Item("UMED").Width = 35
            .Columns.Item("%DESCTO").Width = 35
            .Columns.Item("%IVA").Width = 35
            .Columns.Item("%IEPS").Width = 35

            ' This call must come after every column is added, because it looks up columns by
            ' name, and a missing name returns Nothing.
            Call AjustaGridDescuento()

            For Each Columna As DataGridViewColumn In .Columns
                ' Programmatic sort mode stops a header click from sorting the rows on its own.
                Columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Looking up a column by a name it does not have returns Nothing, so a missing column gives
    ''' False and does not throw.
    ''' </summary>
    Private Function ExisteColumnaDescto(ByVal Columna As String) As Boolean
        If Me.gridDescuento.Columns(Columna) Is Nothing Then
            Return False
        End If
        Return True
    End Function

    Private Sub AjustaGridDescuento()

        Dim i As Integer = 0
        Dim Position As Integer
        Dim Giro As String
        ' The loop goes over the columns of Grid, not gridDescuento, and uses each column name as
        ' a key in POS.ini.
        For i = 0 To Me.Grid.Columns.Count - 1
            Giro = Grid.Columns(i).Name
            ' Val turns the text read from the file into a number, and the "-1" default means a
            ' missing key is skipped; for example, CANTIDAD=80 under [DATOS] makes CANTIDAD 80
            ' wide.
            Position = Val(modFacturas.ObtenerDatosIni(modFacturas.AppPath() & "\POS.ini", "DATOS", Giro, "-1"))
            If Position <> -1 Then
                ' A width is applied only when gridDescuento also has a column with the same name.
                If ExisteColumnaDescto(Giro) Then
                    Me.gridDescuento.Columns(Giro).Width = Position
                End If
            End If
        Next

        With gridDescuento
            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PREC_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("SUB_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The grouping pattern shows 1234.5 as 1,234.50, with the separators of the current
            ' culture.
            .Columns("SUBTOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("DESCUENTO").DefaultCellStyle.Format = "##,##0.00"
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' These calculated columns stay in the grid but are hidden; RENGLON, UMED, CANTIDAD,
            ' CODIGO, DESCRIPCION, PRECIO, %DESCTO, TOTAL and TIPO remain visible.
            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("SUBTOTAL").Visible = False
            .Columns("SUB_DESC").Visible = False
            .Columns("PREC_DESC").Visible = False
            .Columns("DESCUENTO").Visible = False
            .Columns("IVA").Visible = False
            .Columns("IEPS").Visible = False
            .Columns("POLITICA").Visible = False
        End With

    End Sub

#End Region

#Region "Politicas"

    Private Sub PoliticaCabeza()
        'Checa Politicas
        Dim Continuar As Boolean
        ' VB converts the value read from the file to Boolean, and a missing key gives False, so
        ' by default no header promotion is applied.
        Continuar = modFacturas.ObtenerDatosIni(modFacturas.AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)
        If Not Continuar Then
            Exit Sub
        End If
        ' Both loops start at index 1, so element 0 of each array is never checked.
        For I = 1 To UBound(PromoCabeza)
            For j = 1 To UBound(PromoCabeza(I).Doctos)
                ' The first promotion that lists the current note is used; a price level takes
                ' precedence over a discount, and when both are zero the promotion only triggers a
                ' recalculation.
                If NotaActual = PromoCabeza(I).Doctos(j) Then
                    If PromoCabeza(I).Precio > 0 Then
                        PrecioActual = PromoCabeza(I).Precio
                        ' PrecioActual counts from 1 and the combo index counts from 0, so price
                        ' level 3 selects index 2.
                        Me.cboPrecio.SelectedIndex = PrecioActual - 1
                    ElseIf PromoCabeza(I).Descto > 0 Then
                        Me.txtDescuentoGeneral.Valor = PromoCabeza(I).Descto
                    End If
                    RecalcularTodo()
                    Exit Sub
                End If
            Next
        Next

        ' When no promotion matches, the general discount goes back to 0 and the current price
        ' level is selected again before recalculating.
        Me.txtDescuentoGeneral.Valor = 0
        Me.cboPrecio.SelectedIndex = PrecioActual - 1
        RecalcularTodo()
    End Sub

    ''' <summary>
    ''' Every promotion whose code list has Codigo is reduced once for each time the code appears;
    ''' for example, Acumulado 2 and Precio 50 take 2 off Acumulados and 100 off MontoReal.
    ''' </summary>
    Private Sub RestaTodasPromociones(ByVal Codigo As String, ByVal Acumulado As Double, ByVal Precio As Double)
        For I = 1 To UBound(PromoPart)
            For j = 1 To UBound(PromoPart(I).Codigos)
                If PromoPart(I).Codigos(j) = Codigo Then
                    PromoPart(I).Acumulados -= Acumulado
                    PromoPart(I).MontoReal -= Acumulado * Precio
                End If
            Next
        Next
    End Sub


#End Region

End Class
