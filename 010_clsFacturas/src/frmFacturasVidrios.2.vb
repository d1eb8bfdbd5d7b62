' Lays out and formats the discount grid of the glass invoice form, and applies the promotions
' held in PromoCabeza and PromoPart. ColumnasGridDescuento rebuilds every column and then calls
' AjustaGridDescuento, which replaces widths with values from FACTURA.ini and hides the computed
' columns. PoliticaCabeza matches NotaActual against each header promotion's document list, sets
' either the price level or the general discount, and recalculates. RestaTodasPromociones removes
' a quantity and its amount from the running totals of every item promotion that lists a given
' code.
Imports clsFacturas.modFacturas

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

Private Sub ColumnasGridDescuento()

    With gridDescuento
        ' Clearing first lets the method run again without duplicating columns; each column name
        ' is later used as a lookup key and as the FACTURA.ini key.
        .Columns.Clear()
        Dim DColumnPs, DColumnim, DColumnPD As DataGridViewTextBoxColumn
        Dim DColumnPM, DColumnPC, DColumnIE As DataGridViewTextBoxColumn
        Dim DColumnI As DataGridViewTextBoxColumn
        Dim DColumnSU, DColumnDE, DColumnSD, DColumnAD As DataGridViewTextBoxColumn
        Dim DColumnT0 As DataGridViewTextBoxColumn
        ' The two-argument Add creates a plain text column with no ValueType, unlike the typed
        ' numeric columns below.
        .Columns.Add("RENGLON", "RENGLON")
        .Columns.Add("UMED", "UMED")
        DColumnPs = New DataGridViewTextBoxColumn()
        ' NullValue is the text shown for an empty cell, and ValueType Double makes an edited cell
        ' parse into a Double.
        DColumnPs.DefaultCellStyle.NullValue = "0"
        DColumnPs.HeaderText = "CANTIDAD" : DColumnPs.Name = "CANTIDAD"
        DColumnPs.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnPs)

        .Columns.Add("CODIGO", "CODIGO")
        .Columns.Add("DESCRIPCION", "DESCRIPCION")
        DColumnPM = New DataGridViewTextBoxColumn()
        DColumnPM.DefaultCellStyle.NullValue = "0.00"
        DColumnPM.HeaderText = "PRECIO" : DColumnPM.Name = "PRECIO"
        DColumnPM.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnPM)

        DColumnPD = New DataGridViewTextBoxColumn()
        DColumnPD.DefaultCellStyle.NullValue = "0"
        DColumnPD.HeaderText = "%DESCTO" : DColumnPD.Name = "%DESCTO"
        DColumnPD.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnPD)

        DColumnPC = New DataGridViewTextBoxColumn()
        DColumnPC.DefaultCellStyle.NullValue = "0.00"
        DColumnPC.HeaderText = "PREC_DESC" : DColumnPC.Name = "PREC_DESC"
        DColumnPC.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnPC)

        DColumnim = New DataGridViewTextBoxColumn()
        DColumnim.DefaultCellStyle.NullValue = "0"
        DColumnim.HeaderText = "%IVA" : DColumnim.Name = "%IVA"
        DColumnim.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnim)

        DColumnIE = New DataGridViewTextBoxColumn()
        DColumnIE.DefaultCellStyle.NullValue = "0"
        DColumnIE.HeaderText = "%IEPS" : DColumnIE.Name = "%IEPS"
        DColumnIE.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnIE)

        DColumnSU = New DataGridViewTextBoxColumn()
        ' This N2 format is replaced by "##,##0.00" in AjustaGridDescuento.
        DColumnSU.DefaultCellStyle.Format = "N2"
        DColumnSU.DefaultCellStyle.NullValue = "0.00"
        DColumnSU.HeaderText = "SUBTOTAL" : DColumnSU.Name = "SUBTOTAL"
        DColumnSU.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnSU)

        DColumnDE = New DataGridViewTextBoxColumn()
        DColumnDE.DefaultCellStyle.Format = "N2"
        DColumnDE.DefaultCellStyle.NullValue = "0.00"
        DColumnDE.HeaderText = "DESCUENTO" : DColumnDE.Name = "DESCUENTO"
        DColumnDE.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnDE)

        DColumnSD = New DataGridViewTextBoxColumn()
        DColumnSD.DefaultCellStyle.Format = "N2"
        DColumnSD.DefaultCellStyle.NullValue = "0.00"
        DColumnSD.HeaderText = "SUB_DESC" : DColumnSD.Name = "SUB_DESC"
        DColumnSD.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnSD)

        DColumnAD = New DataGridViewTextBoxColumn()
        DColumnAD.DefaultCellStyle.Format = "N2"
        DColumnAD.DefaultCellStyle.NullValue = "0.00"
        DColumnAD.HeaderText = "IVA" : DColumnAD.Name = "IVA"
        DColumnAD.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnAD)

        DColumnI = New DataGridViewTextBoxColumn()
        DColumnI.DefaultCellStyle.Format = "N2"
        DColumnI.DefaultCellStyle.NullValue = "0.00"
        DColumnI.HeaderText = "IEPS" : DColumnI.Name = "IEPS"
        DColumnI.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnI)

        DColumnT0 = New DataGridViewTextBoxColumn()
        DColumnT0.DefaultCellStyle.Format = "N2"
        DColumnT0.DefaultCellStyle.NullValue = "0.00"
        DColumnT0.HeaderText = "TOTAL" : DColumnT0.Name = "TOTAL"
        DColumnT0.ValueType = Type.GetType("System.Double")
        .Columns.Add(DColumnT0)

        .Columns.Add("POLITICA", "POLITICA")
        .Columns.Add("TIPO", "TIPO")

        ' These widths are defaults only, because AjustaGridDescuento runs afterwards and applies
        ' any width stored in FACTURA.ini.
        .Columns("RENGLON").Width = 20
        .Columns("UMED").Width = 35
        .Columns("%DESCTO").Width = 35
        .Columns("%IVA").Width = 35
        .Columns("%IEPS").Width = 35
        ' This call must come after every column is added, because it looks columns up by name.
        AjustaGridDescuento()

        ' Programmatic mode stops a header click from sorting rows by itself.
        For Each column As DataGridViewColumn In .Columns
            column.SortMode = DataGridViewColumnSortMode.Programmatic
        Next
    End With
End Sub


    Private Sub AjustaGridDescuento()
        Dim i As Integer
        Dim Valor As Integer, Texto As String

        For i = 0 To gridDescuento.Columns.Count - 1
            Texto = gridDescuento.Columns(i).Name
            ' A stored entry such as PRECIO=80 under [DATOS] sets width 80, and Val("80.7")
            ' becomes 81 through CInt rounding; a missing key returns "-1", which keeps the
            ' current width.
            Valor = CInt(Val(ObtenerDatosIni(AppPath() & "\FACTURA.ini", "DATOS", Texto, "-1")))
            If Not (Valor = -1) Then
                gridDescuento.Columns(i).Width = Valor
            End If
        Next

        With Me.gridDescuento
            ' Both format patterns here give group separators and two decimals, so 1234.5 displays
            ' as 1,234.50 in a culture that uses a comma separator.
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
            ' Hidden columns stay in the grid and keep their values; only their display changes.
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
        'Buscar si hay alguna política para este documento, Cargarle politicas
        Dim a As Integer, b As Integer, Ini As Boolean

        ' If PROMOCIONESFACT is off or missing, the method returns without touching the discount
        ' or price or recalculating; text that CBool cannot convert throws.
        Ini = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", CStr(False)))
        If Not Ini Then Exit Sub
        ' Both loops start at 1, so element 0 of PromoCabeza and of each Doctos array is never
        ' checked.
        For a = 1 To UBound(PromoCabeza)
            For b = 1 To UBound(PromoCabeza(a).Doctos)
                Ini = (NotaActual = PromoCabeza(a).Doctos(b))
                If Ini Then
                    ' A positive Precio wins over Descto. For example, Precio 2 makes PrecioActual
                    ' 2 and selects index 1 of the zero-based combo. If neither value is positive,
                    ' the totals are still recalculated and the current discount stays.
                    If PromoCabeza(a).Precio > 0 Then
                        PrecioActual = CInt(PromoCabeza(a).Precio)
                        cboPrecio.SelectedIndex = PrecioActual - 1
                    ElseIf PromoCabeza(a).Descto > 0 Then
                        txtDescuentoGeneral.Valor = PromoCabeza(a).Descto
                    End If
                    ' The first matching promotion ends the search, so later matches are ignored.
                    RecalcularTodo()
                    Exit Sub
                End If
            Next
        Next
        ' With no match, the general discount is cleared and the combo is reset to the current
        ' price level; a PrecioActual of 0 gives index -1, which clears the selection.
        txtDescuentoGeneral.Valor = 0
        cboPrecio.SelectedIndex = PrecioActual - 1
        RecalcularTodo()
    End Sub

    ''' <summary>
    ''' Subtracts Acumulado from Acumulados and Acumulado times Precio from MontoReal; for example,
    ''' 3 units at 10.5 take 3 and 31.5. Nothing stops either total from going below zero.
    ''' </summary>
    Private Sub RestaTodasPromociones(ByVal Codigo As String, ByVal Acumulado As Double, ByVal Precio As Double)
        Dim a As Integer, b As Integer
        For a = 1 To UBound(PromoPart)
            For b = 1 To UBound(PromoPart(a).Codigos)
                ' A code that appears twice in one promotion's list is subtracted twice, and each
                ' matching promotion is reduced.
                If PromoPart(a).Codigos(b) = Codigo Then
                    PromoPart(a).Acumulados = PromoPart(a).Acumulados - Acumulado
                    PromoPart(a).MontoReal = PromoPart(a).MontoReal - (Acumulado * Precio)
                End If
            Next
        Next
    End Sub

End Class
