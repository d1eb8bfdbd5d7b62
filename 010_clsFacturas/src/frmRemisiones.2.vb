' Builds and formats the columns of the discount grid and applies header-level and line-level
' promotions for the current document. ColumnasGridDescuento rebuilds gridDescuento from scratch
' and then calls AjustaGridDescuento, which applies widths read from POS.ini and sets number
' formats and hidden columns, so the column names added first must match the names the adjustment
' looks up. PoliticaCabeza is switched on by the PROMOCIONESFACT flag in Conf.ini; it picks a
' price level or a general discount for NotaActual from the PromoCabeza table and then
' recalculates through RecalcularTodo. RestaTodasPromociones takes quantities and amounts back out
' of the running totals kept in the PromoPart table.
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Printing

Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that procedures with a Handles cellTextBox clause receive the events
    ''' of whatever editing control is assigned to this field.
    ''' </summary>
    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

#Region "DecGrid"
    ''' <summary>
    ''' Clearing the columns first lets the method run again without duplicating them. Numeric
    ''' columns get a Double value type and a NullValue, so empty cells show 0 or 0.00 instead of a
    ''' blank.
    ''' </summary>
    Private Sub ColumnasGridDescuento()
        With gridDescuento
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")
            Dim colcantidad As DataGridViewTextBoxColumn
            colcantidad = New DataGridViewTextBoxColumn()
            colcantidad.DefaultCellStyle.NullValue = "0"
            colcantidad.HeaderText = "CANTIDAD"
            colcantidad.Name = "CANTIDAD"
            colcantidad.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colcantidad)
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            Dim ColPrecio As DataGridViewTextBoxColumn
            ColPrecio = New DataGridViewTextBoxColumn()
            ColPrecio.DefaultCellStyle.NullValue = "0.00"
            ColPrecio.HeaderText = "PRECIO"
            ColPrecio.Name = "PRECIO"
            ColPrecio.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColPrecio)
            Dim colDesc As DataGridViewTextBoxColumn
            colDesc = New DataGridViewTextBoxColumn()
            colDesc.DefaultCellStyle.NullValue = "0"
            colDesc.HeaderText = "%DESCTO"
            colDesc.Name = "%DESCTO"
            colDesc.ValueType = Type.GetType("System.Double")
            .Columns.Add(colDesc)
            Dim COlPreciodelDescto As DataGridViewTextBoxColumn
            COlPreciodelDescto = New DataGridViewTextBoxColumn()
            COlPreciodelDescto.DefaultCellStyle.NullValue = "0.00"
            COlPreciodelDescto.HeaderText = "PREC_DESC"
            COlPreciodelDescto.Name = "PREC_DESC"
            COlPreciodelDescto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(COlPreciodelDescto)
            Dim colIvaP As DataGridViewTextBoxColumn
            colIvaP = New DataGridViewTextBoxColumn()
            colIvaP.DefaultCellStyle.NullValue = "0"
            colIvaP.HeaderText = "%IVA"
            colIvaP.Name = "%IVA"
            colIvaP.ValueType = Type.GetType("System.Double")
            .Columns.Add(colIvaP)
            Dim colIepsP As DataGridViewTextBoxColumn
            colIepsP = New DataGridViewTextBoxColumn()
            colIepsP.DefaultCellStyle.NullValue = "0"
            colIepsP.HeaderText = "%IEPS"
            colIepsP.Name = "%IEPS"
            colIepsP.ValueType = Type.GetType("System.Double")
            .Columns.Add(colIepsP)

            Dim colSubTotal As DataGridViewTextBoxColumn
            colSubTotal = New DataGridViewTextBoxColumn()
            ' The N2 format set here is replaced by ##,##0.00 in AjustaGridDescuento, which runs
            ' later.
            colSubTotal.DefaultCellStyle.Format = "N2"
            colSubTotal.DefaultCellStyle.NullValue = "0.00"
            colSubTotal.HeaderText = "SUBTOTAL"
            colSubTotal.Name = "SUBTOTAL"
            colSubTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colSubTotal)
            Dim colDescuento As DataGridViewTextBoxColumn
            colDescuento = New DataGridViewTextBoxColumn()
            colDescuento.DefaultCellStyle.Format = "N2"
            colDescuento.DefaultCellStyle.NullValue = "0.00"
            colDescuento.HeaderText = "DESCUENTO"
            colDescuento.Name = "DESCUENTO"
            colDescuento.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colDescuento)
            Dim colSubMasDesc As DataGridViewTextBoxColumn
            colSubMasDesc = New DataGridViewTextBoxColumn()
            colSubMasDesc.DefaultCellStyle.Format = "N2"
            colSubMasDesc.DefaultCellStyle.NullValue = "0.00"
            colSubMasDesc.HeaderText = "SUB_DESC"
            colSubMasDesc.Name = "SUB_DESC"
            colSubMasDesc.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colSubMasDesc)
            Dim colIVA As DataGridViewTextBoxColumn
            colIVA = New DataGridViewTextBoxColumn()
            colIVA.DefaultCellStyle.Format = "N2"
            colIVA.DefaultCellStyle.NullValue = "0.00"
            colIVA.HeaderText = "IVA"
            colIVA.Name = "IVA"
            colIVA.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colIVA)
            Dim colIEPS As DataGridViewTextBoxColumn
            colIEPS = New DataGridViewTextBoxColumn()
            colIEPS.DefaultCellStyle.Format = "N2"
            colIEPS.DefaultCellStyle.NullValue = "0.00"
            colIEPS.HeaderText = "IEPS"
            colIEPS.Name = "IEPS"
            colIEPS.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colIEPS)
            Dim colTOTAL As DataGridViewTextBoxColumn
            colTOTAL = New DataGridViewTextBoxColumn()
            colTOTAL.DefaultCellStyle.Format = "N2"
            colTOTAL.DefaultCellStyle.NullValue = "0.00"
            colTOTAL.HeaderText = "TOTAL"
            colTOTAL.Name = "TOTAL"
            colTOTAL.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(colTOTAL)
            ' POLITICA and TIPO are plain text columns with no value type or null display.
            .Columns.Add("POLITICA", "POLITICA")
            .Columns.Add("TIPO", "TIPO")
            ' These fixed widths can still be overridden from POS.ini, because AjustaGridDescuento
            ' runs after them.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35

            ' With programmatic sort mode, clicking a header no longer reorders rows. Row order
            ' stays as the code fills it unless code calls Sort.
            AjustaGridDescuento()
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
    ''' <summary>
    ''' The string indexer returns Nothing for an unknown column name instead of throwing, so
    ''' callers can test a name before touching the column.
    ''' </summary>
    Private Function ExisteColumnaDescto(ByVal Columna As String) As Boolean
        If gridDescuento.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub AjustaGridDescuento()
        'Ajustamos columnas del control
        Dim KeyN As Integer
        Dim Nombre As String
        Dim Ancho As Integer

        ' The loop walks the columns of Grid, not gridDescuento. A width is read from section
        ' DATOS of POS.ini under each Grid column name and is applied only where gridDescuento has
        ' a column with the same name. For example, with CODIGO=80 in the file and CODIGO in both
        ' grids, the discount grid's CODIGO becomes 80 wide. A missing key returns the "-1"
        ' default and is skipped. Columns that exist only in gridDescuento keep their width.
        For KeyN = 0 To Grid.Columns.Count - 1
            Nombre = Grid.Columns(KeyN).Name
            Ancho = Val(modFacturas.ObtenerDatosIni(modFacturas.AppPath() & "\POS.ini", "DATOS", Nombre, "-1"))
            If Ancho <> -1 AndAlso ExisteColumnaDescto(Nombre) Then
                gridDescuento.Columns.Item(Nombre).Width = Ancho
            End If
        Next

        With gridDescuento
            ' Both patterns used here give thousands separators and two decimals, so 1234.5 shows
            ' as 1,234.50.
            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("PREC_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUB_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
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
            ' Hidden columns still hold values. After this, only RENGLON, UMED, CANTIDAD, CODIGO,
            ' DESCRIPCION, PRECIO, %DESCTO, TOTAL and TIPO are visible.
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

    ''' <summary>
    ''' With the flag off, the method returns before touching the price or the discount. Otherwise
    ''' the first promotion, in table order, that lists NotaActual among its documents decides what
    ''' is applied.
    ''' </summary>
    Private Sub PoliticaCabeza()
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then Return
        Dim n As Integer, z As Integer

        ' Both loops start at 1, so element 0 of PromoCabeza and of each Doctos array is never
        ' read.
        For n = 1 To UBound(PromoCabeza)
            For z = 1 To UBound(PromoCabeza(n).Doctos)
                If NotaActual = PromoCabeza(n).Doctos(z) Then
                    ' Price takes precedence. If a promotion has both a price and a discount, only
                    ' the price is applied and the general discount keeps its current value. If
                    ' neither is above zero, both stay as they were, but totals are still
                    ' recalculated.
                    If PromoCabeza(n).Precio > 0 Then
                        'Cargando precio
                        PrecioActual = PromoCabeza(n).Precio
                        ' Price levels count from 1 while combo indexes count from 0, so level 3
                        ' selects index 2.
                        cboPrecio.SelectedIndex = PrecioActual - 1
                    ElseIf PromoCabeza(n).Descto > 0 Then
                        'Cargando descuento
                        txtDescuentoGeneral.Valor = PromoCabeza(n).Descto
                    End If
                    RecalcularTodo()
                    ' Returning here ignores any later promotion that lists the same document.
                    Return
                End If
            Next z
        Next n

        ' When no promotion matches, the general discount is cleared and the current price level
        ' is reselected. This stops a discount left by an earlier matching document from carrying
        ' over.
        txtDescuentoGeneral.Valor = 0
        cboPrecio.SelectedIndex = PrecioActual - 1
        RecalcularTodo()

    End Sub

    ''' <summary>
    ''' Subtracts from every partial promotion whose code list contains Codigo. For example, with
    ''' Acumulado 2 and Precio 15.5, Acumulados drops by 2 and MontoReal by 31. A code listed in
    ''' three promotions is taken out of all three, and a code listed twice in one promotion is
    ''' subtracted twice there. Nothing stops the totals from going below zero.
    ''' </summary>
    Private Sub RestaTodasPromociones(ByVal Codigo As String, ByVal Acumulado As Double, Precio As Double)
        Dim n As Integer, z As Integer
        For n = 1 To UBound(PromoPart)
            For z = 1 To UBound(PromoPart(n).Codigos)
                If PromoPart(n).Codigos(z) = Codigo Then
                    PromoPart(n).Acumulados -= Acumulado
                    PromoPart(n).MontoReal -= (Acumulado * Precio)
                End If
            Next z
        Next n
    End Sub

#End Region

End Class
