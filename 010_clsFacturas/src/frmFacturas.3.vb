' Builds the discount grid's columns and applies header-level and per-code promotion rules to the
' invoice form. ColumnasGridDescuento recreates every column of gridDescuento and then calls
' AjustaGridDescuento, which looks columns up by name, so it must run after they exist.
' PoliticaCabeza matches NotaActual against the PromoCabeza table, sets either the price list or
' the general discount, and always ends with RecalcularTodo. RestaTodasPromociones lowers the
' counters in the PromoPart table for one product code. All of these work on form state held
' elsewhere in the partial class: PromoCabeza, PromoPart, PrecioActual, NotaActual, cboPrecio and
' txtDescuentoGeneral.
Imports System.Data.SqlClient
Imports System.Math
Imports ClsTermica80
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods of the form attach to this editing control's events through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Clearing first means each call rebuilds the grid from scratch, so calling it again never
    ''' leaves duplicate columns.
    ''' </summary>
    Private Sub ColumnasGridDescuento()
        With gridDescuento
            .Columns.Clear()

            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")
            Dim dgTextCantidad As New DataGridViewTextBoxColumn
            ' Typed Double columns use NullValue so that an empty cell shows "0" or "0.00" rather
            ' than a blank.
            dgTextCantidad.DefaultCellStyle.NullValue = "0"
            dgTextCantidad.HeaderText = "CANTIDAD"
            dgTextCantidad.Name = "CANTIDAD"
            dgTextCantidad.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextCantidad)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim dgTextPrecio As New DataGridViewTextBoxColumn
            dgTextPrecio.DefaultCellStyle.NullValue = "0.00"
            dgTextPrecio.HeaderText = "PRECIO"
            dgTextPrecio.Name = "PRECIO"
            dgTextPrecio.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextPrecio)

            Dim dgTextPDes As New DataGridViewTextBoxColumn
            dgTextPDes.DefaultCellStyle.NullValue = "0"
            dgTextPDes.HeaderText = "%DESCTO"
            dgTextPDes.Name = "%DESCTO"
            dgTextPDes.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextPDes)

            Dim dgTextPrecioDesc As New DataGridViewTextBoxColumn
            dgTextPrecioDesc.DefaultCellStyle.NullValue = "0.00"
            dgTextPrecioDesc.HeaderText = "PREC_DESC"
            dgTextPrecioDesc.Name = "PREC_DESC"
            dgTextPrecioDesc.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextPrecioDesc)

            Dim dgTextIVA As New DataGridViewTextBoxColumn
            dgTextIVA.DefaultCellStyle.NullValue = "0"
            dgTextIVA.HeaderText = "%IVA"
            dgTextIVA.Name = "%IVA"
            dgTextIVA.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextIVA)

            Dim dgTextIEPS As New DataGridViewTextBoxColumn
            dgTextIEPS.DefaultCellStyle.NullValue = "0"
            dgTextIEPS.HeaderText = "%IEPS"
            dgTextIEPS.Name = "%IEPS"
            dgTextIEPS.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextIEPS)

            Dim dgTextSubTotal As New DataGridViewTextBoxColumn
            dgTextSubTotal.DefaultCellStyle.Format = "N2"
            dgTextSubTotal.DefaultCellStyle.NullValue = "0.00"
            dgTextSubTotal.HeaderText = "SUBTOTAL"
            dgTextSubTotal.Name = "SUBTOTAL"
            dgTextSubTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextSubTotal)

            Dim dgTextDescuento As New DataGridViewTextBoxColumn
            dgTextDescuento.DefaultCellStyle.Format = "N2"
            dgTextDescuento.DefaultCellStyle.NullValue = "0.00"
            dgTextDescuento.HeaderText = "DESCUENTO"
            dgTextDescuento.Name = "DESCUENTO"
            dgTextDescuento.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextDescuento)

            Dim dgTextSubTotalDesc As New DataGridViewTextBoxColumn
            dgTextSubTotalDesc.DefaultCellStyle.Format = "N2"
            dgTextSubTotalDesc.DefaultCellStyle.NullValue = "0.00"
            dgTextSubTotalDesc.HeaderText = "SUB_DESC"
            dgTextSubTotalDesc.Name = "SUB_DESC"
            dgTextSubTotalDesc.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextSubTotalDesc)

            Dim dgTextIVATotal As New DataGridViewTextBoxColumn
            dgTextIVATotal.DefaultCellStyle.Format = "N2"
            dgTextIVATotal.DefaultCellStyle.NullValue = "0.00"
            dgTextIVATotal.HeaderText = "IVA"
            dgTextIVATotal.Name = "IVA"
            dgTextIVATotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextIVATotal)

            Dim dgTextIEPSTotal As New DataGridViewTextBoxColumn
            dgTextIEPSTotal.DefaultCellStyle.Format = "N2"
            dgTextIEPSTotal.DefaultCellStyle.NullValue = "0.00"
            dgTextIEPSTotal.HeaderText = "IEPS"
            dgTextIEPSTotal.Name = "IEPS"
            dgTextIEPSTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextIEPSTotal)

            Dim dgTextTotal As New DataGridViewTextBoxColumn
            dgTextTotal.DefaultCellStyle.Format = "N2"
            dgTextTotal.DefaultCellStyle.NullValue = "0.00"
            dgTextTotal.HeaderText = "TOTAL"
            dgTextTotal.Name = "TOTAL"
            dgTextTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(dgTextTotal)

            .Columns.Add("POLITICA", "POLITICA")
            .Columns.Add("TIPO", "TIPO")

            ' Only the narrow columns get fixed widths here; the rest keep their defaults unless
            ' AjustaGridDescuento changes them.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35

            AjustaGridDescuento()

            ' Programmatic sort mode stops a header click from reordering rows on its own, so rows
            ' change order only when code sorts them.
            For Each columna As DataGridViewColumn In .Columns
                columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With

    End Sub

    Private Sub AjustaGridDescuento()
        Dim Columna As Integer = 0
        Dim nombre As String = ""
        Dim ancho As Integer

        ' Column widths are read from FACTURA.ini, section DATOS, keyed by column name, and
        ' applied to the columns of Grid. The default "-1" marks a missing entry, and that column
        ' keeps its width.
        For Columna = 0 To Grid.Columns.Count() - 1
            nombre = Grid.Columns(Columna).Name
            ancho = Val(ObtenerDatosIni(AppPath() & "\FACTURA.ini", "DATOS", nombre, "-1"))
            If ancho <> -1 Then
                Grid.Columns(Columna).Width = ancho
            End If
        Next

        With gridDescuento
            ' Both "#,##0.00" and "##,##0.00" group thousands and keep two decimals, so 1234.5
            ' shows as "1,234.50". These formats replace the N2 set when the columns were created.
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

            ' Rates and intermediate amounts stay in the row for the calculations but are hidden.
            ' RENGLON, UMED, CANTIDAD, CODIGO, DESCRIPCION, PRECIO, %DESCTO, TOTAL and TIPO stay
            ' visible.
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

    Private Sub PoliticaCabeza()
        Dim CounterP As Integer
        Dim CounterC As Integer
        Dim Vuelta As Integer

        'Se Busca si algun documento cae en Politica en Orden ascendente esto es que si cae en una de la variantes,
        'sera antes la primera, por lo que Solo se buscara hasta que caiga en alguna de las Politicas, para no
        'hacer busquedas innesarias
        '----------------------------------------------------------------------------------------

        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then
            ' When promotions are switched off in Conf.ini, the price list and the general
            ' discount are left untouched and no recalculation happens.
            Exit Sub
        End If
        ' Both loops start at 1, so element 0 of PromoCabeza and of each Doctos array is never
        ' checked. The first policy whose Doctos list contains NotaActual wins, and the method
        ' then exits.
        For CounterP = 1 To UBound(PromoCabeza)
            For CounterC = 1 To UBound(PromoCabeza(CounterP).Doctos)
                If NotaActual = PromoCabeza(CounterP).Doctos(CounterC) Then
                    ' A price-list policy takes priority over a discount, so a policy never
                    ' applies both. For example, Precio 3 selects list 3, which is combo index 2.
                    If PromoCabeza(CounterP).Precio > 0 Then
                        ' CInt rounds any fractional Precio before it becomes the price-list
                        ' number.
                        PrecioActual = CInt(PromoCabeza(CounterP).Precio)
                        cboPrecio.SelectedIndex = PrecioActual - 1
                    ElseIf PromoCabeza(CounterP).Descto > 0 Then
                        txtDescuentoGeneral.Valor = PromoCabeza(CounterP).Descto
                    End If
                    ' The grid totals must be recomputed after the price list or the discount
                    ' changes, and the early exit skips the reset below.
                    RecalcularTodo()
                    Exit Sub
                End If
            Next CounterC
        Next CounterP

        ' No policy matched, so the general discount is cleared and the current price list is
        ' selected again. This undoes a discount left over from a document that did match a
        ' policy.
        txtDescuentoGeneral.Valor = 0

        cboPrecio.SelectedIndex = PrecioActual - 1
        RecalcularTodo()
    End Sub

    ''' <summary>
    ''' Reverses the quantity and amount a line added to each promotion that lists Codigo. For
    ''' example, Acumulado 3 at Precio 10.50 lowers Acumulados by 3 and MontoReal by 31.50.
    ''' </summary>
    Private Sub RestaTodasPromociones(ByVal Codigo As String, ByVal Acumulado As Double, ByVal Precio As Double)
        Dim CounterP As Integer
        Dim CounterC As Integer
        Dim Vuelta As Integer

        'Se Busca el Codigo en los Codigos de las Promociones
        '----------------------------------------------------------------------------------------

        For CounterP = 1 To UBound(PromoPart)
            ' Neither loop exits on a match. The subtraction is therefore applied to every
            ' promotion containing the code, and again for each time the code appears in one
            ' promotion's list. Index 0 is skipped in both arrays.
            For CounterC = 1 To UBound(PromoPart(CounterP).Codigos)
                If PromoPart(CounterP).Codigos(CounterC) = Codigo Then
                    PromoPart(CounterP).Acumulados = PromoPart(CounterP).Acumulados - Acumulado
                    PromoPart(CounterP).MontoReal = PromoPart(CounterP).MontoReal - (Acumulado * Precio)
                End If
            Next CounterC
        Next CounterP
    End Sub

End Class
