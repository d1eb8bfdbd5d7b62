' Applies kit promotions to the invoice grid and builds the matching discount rows in
' gridDescuento. PoliticasKitts tallies grid quantities into the shared PromoKitt array and
' decides which kits are complete and how many times. It then marks the component rows with
' POLITICA "K", PP and CUANTOS, and writes negative discount rows through CreaDescuentoKitt. The
' three discount-row creators share the same tax back-out arithmetic and differ only in their
' duplicate check and in the TIPO tag they write; the two cleanup routines remove rows by that tag
' and, for kits, by key. CalculosXPrecio recomputes one line's amounts, and the lookup functions
' read prices out of PromoPart and PromoKitt.
Imports clsFacturas.modFacturas
Imports clsInventario.clsInventario
Imports clsCrearTablas.clsCrearTablas
Imports clsFacturas.ctlImportes
Imports ClassLibrary1.clsCFDcrypto
Imports clsFacturas.modPropiedades
Imports ClassLibrary1
Imports System.Windows.Forms
Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes kit promotions from scratch on each call and does nothing unless PROMOCIONESFACT
    ''' in Conf.ini is true. When PromoKitt has upper bound 0 it also does nothing, because every
    ''' promotion array here is used from index 1.
    ''' </summary>
    Private Sub PoliticasKitts()
        ' se valida la politica actual en el grid
        ' si se ha convertido en promocion se canjea por la promocion 
        ' se actualiza la cantidad de kitts
        ' se elimina el renglon de descuento si quedan y ya no corresponden al codigo seleccionado
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then
            Exit Sub
        End If

        Dim CodigoActual As String
        Dim MontoReal As Double
        Dim Precio As Double
        Dim Cantidad As Double
        Dim i As Integer
        Dim x As Long

        Dim MontoTotal, MontoCorrresp, MontoDif As Double
        Dim PIEPS, PIVA As Double
        Dim TasaIEPS, TasaIVA As Double
        ' acumulamos la cantidad de cada codigo  
        If UBound(PromoKitt) <> 0 Then
            ' Counters are zeroed and each kit's earlier discount rows removed first, so repeated
            ' calls neither add on to the last pass's totals nor leave stale discounts behind.
            For i = 1 To UBound(PromoKitt)
                PromoKitt(i).Acumulados = 0
                PromoKitt(i).MontoReal = 0
                PromoKitt(i).HayPromocion = False
                For k = 1 To UBound(PromoKitt(i).Contenido)
                    PromoKitt(i).Contenido(k).Cantidad = 0
                    PromoKitt(i).Contenido(k).Encontrado = False
                Next
                ' Matches rows tagged "K" whose DESCRIPCION is the kit key, which is exactly what
                ' CreaDescuentoKitt writes as its concept.
                LimpiaRenglonesKitt(PromoKitt(i).Clave)
            Next
            Dim Cuantos As Integer
            ' An empty CODIGO cell becomes "" so it matches no real component code; CANTIDAD,
            ' PRECIO and the tax rates are read from every row regardless.
            For i = 0 To (Grid.Rows.Count - 1)
                If Grid(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then
                    CodigoActual = ""
                Else
                    CodigoActual = Grid(Grid.Columns("CODIGO").Index, i).Value
                End If
                Cantidad = Grid(Grid.Columns("CANTIDAD").Index, i).Value
                Precio = Grid(Grid.Columns("PRECIO").Index, i).Value

                PIEPS = Grid(Grid.Columns("%IEPS").Index, i).Value
                PIVA = Grid(Grid.Columns("%IVA").Index, i).Value

                For j = 1 To UBound(PromoKitt)
                    For k = 1 To UBound(PromoKitt(j).Contenido)
                        If CodigoActual = PromoKitt(j).Contenido(k).Codigo Then
                            ' The price is added only the first time a component is seen, so
                            ' MontoReal is one unit of each component: codes A at 10 and B at 5
                            ' give 15 even if A sits on two rows, using the price from A's first
                            ' row.
                            If PromoKitt(j).Contenido(k).Cantidad = 0 Then
                                PromoKitt(j).MontoReal = PromoKitt(j).MontoReal + Precio
                            End If
                            PromoKitt(j).Contenido(k).Cantidad = PromoKitt(j).Contenido(k).Cantidad + Cantidad
                            PromoKitt(j).Acumulados = PromoKitt(j).Acumulados + Cantidad
                            PromoKitt(j).Contenido(k).Encontrado = True
                            PromoKitt(j).Contenido(k).PIEPS = PIEPS
                            PromoKitt(j).Contenido(k).PIVA = PIVA
                            ' Leaves only the component loop, so the same code can still count
                            ' toward other kits that list it.
                            Exit For
                        End If
                    Next

                Next
            Next
            ' Counts how many of a kit's components appeared on at least one grid row.
            Dim Encontrado As Integer
            MontoTotal = 0
            ' Kit j applies only if NotaActual is among its Doctos; otherwise Continue For moves
            ' to the next kit, and the GoTo jumps past that skip.
            For j = 1 To UBound(PromoKitt)
                For k = 1 To UBound(PromoKitt(j).Doctos)
                    If PromoKitt(j).Doctos(k) = NotaActual Then
                        GoTo sigue
                    End If
                Next
                Continue For
sigue:
                MontoCorrresp = 0
                MontoDif = 0
                ' determina cuantos kitts 
                Cuantos = 0
                ' The kit count is the smallest accumulated component quantity, converted by CInt:
                ' components at 3, 2 and 5 give 2 kits. It is recomputed for every kit on each
                ' pass of j, from the Contenido quantities as they stand at that moment.
                For x = 1 To UBound(PromoKitt)
                    Cuantos = 0
                    For i = 1 To UBound(PromoKitt(x).Contenido)
                        If i = 1 Then
                            Cuantos = CInt(PromoKitt(x).Contenido(i).Cantidad)
                        Else
                            If Cuantos > PromoKitt(x).Contenido(i).Cantidad Then
                                Cuantos = CInt(PromoKitt(x).Contenido(i).Cantidad)
                            End If
                        End If
                    Next
                    PromoKitt(x).CantidadKitts = Cuantos
                Next
                ' A kit is complete only when every component was found; HayPromocion otherwise
                ' keeps the False set during the reset.
                For x = 1 To UBound(PromoKitt)
                    Encontrado = 0
                    For i = 1 To UBound(PromoKitt(x).Contenido)
                        If PromoKitt(x).Contenido(i).Encontrado Then
                            Encontrado = Encontrado + 1
                        End If
                    Next
                    If Encontrado = UBound(PromoKitt(x).Contenido) Then
                        PromoKitt(x).HayPromocion = True
                    End If
                Next
                ' When kit j is incomplete, MontoCorrresp stays 0, so it creates no discount rows
                ' and adds nothing to MontoTotal.
                If PromoKitt(j).HayPromocion Then

                    ' The discount is the gap between the regular kit value and the offer price,
                    ' times the number of kits. With 2 kits, MontoReal 15 and PrecioOferta 12
                    ' it is 6.
                    MontoCorrresp = PromoKitt(j).CantidadKitts * PromoKitt(j).MontoReal - PromoKitt(j).CantidadKitts * PromoKitt(j).PrecioOferta
                    ' se asigna a las cantidades surtidas la cantidad de kitts
                    For x = 1 To UBound(PromoKitt)
                        ' Each component's Cantidad is overwritten with the kit count and becomes
                        ' the number of units still to mark, consumed row by row in the loop
                        ' below.
                        If PromoKitt(x).HayPromocion Then
                            For i = 1 To UBound(PromoKitt(x).Contenido)
                                PromoKitt(x).Contenido(i).Cantidad = PromoKitt(x).CantidadKitts
                            Next
                        End If
                    Next
                    ' Rows are taken in grid order. With 2 kits and a component on rows of 1 and 3
                    ' units, the first row gets CUANTOS 1 (leaving 1) and the second gets CUANTOS
                    ' 1 (leaving 0), so later rows of that code are not marked.
                    For i = 0 To (Grid.Rows.Count - 1)
                        CodigoActual = Grid(Grid.Columns("CODIGO").Index, i).Value
                        For x = 1 To UBound(PromoKitt)
                            If PromoKitt(x).HayPromocion Then
                                For k = 1 To UBound(PromoKitt(x).Contenido)
                                    If CodigoActual = PromoKitt(x).Contenido(k).Codigo And PromoKitt(x).Contenido(k).Cantidad > 0 Then
                                        Grid(Grid.Columns("POLITICA").Index, i).Value = "K"
                                        Grid(Grid.Columns("PP").Index, i).Value = PromoKitt(x).Contenido(k).Precio
                                        ' Taken together, the three branches set CUANTOS to the
                                        ' smaller of the row quantity and the units left, and
                                        ' carry the remainder on to the next matching row.
                                        If Grid(Grid.Columns("CANTIDAD").Index, i).Value > PromoKitt(x).Contenido(k).Cantidad Then
                                            Grid(Grid.Columns("CUANTOS").Index, i).Value = PromoKitt(x).Contenido(k).Cantidad
                                            PromoKitt(x).Contenido(k).Cantidad = 0
                                        Else
                                            If Grid(Grid.Columns("CANTIDAD").Index, i).Value = PromoKitt(x).Contenido(k).Cantidad Then
                                                Grid(Grid.Columns("CUANTOS").Index, i).Value = PromoKitt(x).Contenido(k).Cantidad
                                                PromoKitt(x).Contenido(k).Cantidad = 0
                                            Else
                                                If Grid(Grid.Columns("CANTIDAD").Index, i).Value < PromoKitt(x).Contenido(k).Cantidad Then
                                                    Grid(Grid.Columns("CUANTOS").Index, i).Value = Grid(Grid.Columns("CANTIDAD").Index, i).Value
                                                    PromoKitt(x).Contenido(k).Cantidad = PromoKitt(x).Contenido(k).Cantidad - Grid(Grid.Columns("CANTIDAD").Index, i).Value
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                ' For an incomplete kit, POLITICA is cleared on rows with its
                                ' codes; a code listed in both a complete and an incomplete kit
                                ' ends up with whichever value the later kit in array order
                                ' writes.
                                For k = 1 To UBound(PromoKitt(x).Contenido)
                                    If CodigoActual = PromoKitt(x).Contenido(k).Codigo Then
                                        Grid(Grid.Columns("POLITICA").Index, i).Value = ""
                                    End If
                                Next
                            End If
                        Next
                    Next
                End If
                ' MontoTotal is used only after the loop, to decide whether any kit earned a
                ' discount at all.
                MontoTotal = MontoTotal + MontoCorrresp
                ' creamos el renglon de descuento    por kitt
                If MontoCorrresp > 0 Then
                    ' The rows written here use per-row amounts rather than MontoCorrresp: each
                    ' grid row of kit j's components gives one CreaDescuentoKitt call of CUANTOS ×
                    ' (PRECIO − PP), so CUANTOS 2, PRECIO 10 and PP 7 give 6, split by that row's
                    ' own IVA and IEPS rates.
                    For i = 0 To (Grid.Rows.Count - 1)
                        If Grid(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then
                            CodigoActual = ""
                        Else
                            CodigoActual = Grid(Grid.Columns("CODIGO").Index, i).Value
                        End If


                        For x = 1 To UBound(PromoKitt)
                            ' Only kit j is handled here; every other complete kit writes its rows
                            ' on its own pass of j.
                            If x = j AndAlso PromoKitt(x).HayPromocion Then
                                For k = 1 To UBound(PromoKitt(x).Contenido)
                                    If CodigoActual = PromoKitt(x).Contenido(k).Codigo Then
                                        TasaIVA = Grid(Grid.Columns("%IVA").Index, i).Value
                                        TasaIEPS = Grid(Grid.Columns("%IEPS").Index, i).Value
                                        MontoReal = (Grid(Grid.Columns("CUANTOS").Index, i).Value * Grid(Grid.Columns("PRECIO").Index, i).Value) - (Grid(Grid.Columns("CUANTOS").Index, i).Value * Grid(Grid.Columns("PP").Index, i).Value)
                                        CreaDescuentoKitt(PromoKitt(j).Clave, TasaIEPS, TasaIVA, MontoReal)
                                    End If
                                Next
                            End If
                        Next
                    Next
                End If
            Next j

            ' When no kit qualified, every TIPO "K" row is removed, including rows written by
            ' CreaDescuentoTasa.
            If MontoTotal = 0 Then
                LimpiaRenglones("K")
            End If
            ' The discount grid is shown whenever it holds at least one row of any type.
            If gridDescuento.Rows.Count >= 1 Then
                gridDescuento.Visible = True
            Else
                gridDescuento.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Appends one discount row per call with no duplicate check, so one kit can produce several
    ''' rows. Its concept is the kit key and its tag is "K", which is how LimpiaRenglonesKitt finds
    ''' it again.
    ''' </summary>
    Private Sub CreaDescuentoKitt(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
        Dim j As Integer
        Dim ConDescto As Double
        Dim IEPS As Double
        Dim IVA As Double

        gridDescuento.Rows.Add(1)
        j = gridDescuento.Rows.Count - 1

        ' Monto is treated as tax-inclusive: IVA and then IEPS are divided out, and IEPS is
        ' charged on base plus IVA, so the three parts add back to Monto. For example, 125.28 with
        ' IVA 16 and IEPS 8 splits into a base of 100, IVA of 16 and IEPS of 9.28.
        ConDescto = Monto / (1 + (PIVA / 100))
        ConDescto = ConDescto / (1 + (PIEPS / 100))

        IVA = ConDescto * (PIVA / 100)
        IEPS = (ConDescto + IVA) * (PIEPS / 100)

        ' Quantity 1 and code DESC, with every amount stored negative, so the row reduces any
        ' total that sums these columns.
        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, j).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, j).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, j).Value = "DESC"
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, j).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, j).Value = 0
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, j).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, j).Value = PIVA

        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, j).Value = 0

        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, j).Value = -IEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, j).Value = -IVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, j).Value = -Monto

        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, j).Value = "K"
    End Sub
    ''' <summary>
    ''' Returns the PrecioPromedio of the PromoPart entry listing Codigo, or 0, the Function's
    ''' default, when none does. Exit For leaves only the inner loop, so the search goes on and a
    ''' later entry listing the same code wins.
    ''' </summary>
    Private Function PrecioPromedio(ByVal Codigo As String) As Double
        Dim i As Integer
        Dim j As Integer
        For i = 1 To UBound(PromoPart)
            For j = 1 To UBound(PromoPart(i).Codigos)
                If Codigo = PromoPart(i).Codigos(j) Then
                    PrecioPromedio = PromoPart(i).PrecioPromedio
                    Exit For
                End If
            Next
        Next

    End Function
    ''' <summary>
    ''' Same lookup over the kit components: the Precio of the last PromoKitt component with this
    ''' code, or 0 when none matches.
    ''' </summary>
    Private Function PrecioPolitica(ByVal Codigo As String) As Double
        Dim i As Integer
        Dim j As Integer
        For i = 1 To UBound(PromoKitt)
            For j = 1 To UBound(PromoKitt(i).Contenido)
                If Codigo = PromoKitt(i).Contenido(j).Codigo Then
                    PrecioPolitica = PromoKitt(i).Contenido(j).Precio
                    Exit For
                End If
            Next
        Next

    End Function
    ''' <summary>
    ''' Gives an average unit price for Codigo across all its grid rows with kit pricing applied,
    ''' using the summed CANTIDAD and TOTAL of those rows and the kit count found in PromoKitt.
    ''' </summary>
    Private Function PrecioRealPoliticaKitts(ByVal Codigo As String, ByVal PrecioKitt As Double, ByVal PrecioNormal As Double) As Double
        Dim Acumulados As Double
        Dim Kitts As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ConDescuento As Double
        Dim PrecioNormales As Double
        Dim PrecioPromoKitts As Double

        Dim SubTotalNormales As Double

        Acumulados = 0
        PrecioPromoKitts = 0
        SubTotalNormales = 0
        For i = 0 To (Grid.Rows.Count - 1)
            If Codigo = Grid(Grid.Columns("CODIGO").Index, i).Value Then
                Acumulados = Acumulados + Grid(Grid.Columns("CANTIDAD").Index, i).Value
                SubTotalNormales = SubTotalNormales + Grid(Grid.Columns("TOTAL").Index, i).Value
            End If
        Next
        ' Only the inner loop is left on a match, so the count comes from the last kit listing the
        ' code, and it is 0 when no kit lists it.
        For j = 1 To UBound(PromoKitt)
            For k = 1 To UBound(PromoKitt(j).Contenido)
                If Codigo = PromoKitt(j).Contenido(k).Codigo Then
                    Kitts = PromoKitt(j).CantidadKitts
                    Exit For
                End If
            Next
        Next


        ConDescuento = Acumulados - Kitts

        PrecioPromoKitts = Kitts * PrecioKitt

        ' When every unit is inside a kit (ConDescuento is 0 or less), the price of one normal
        ' unit is used in place of the count of units outside kits.
        If ConDescuento > 0 Then
            PrecioNormales = (PrecioNormal * ConDescuento) - PrecioPromoKitts
        Else
            PrecioNormales = PrecioNormal - PrecioPromoKitts
        End If

        ' Example: 5 units totalling 50, 2 kits, PrecioKitt 7 and PrecioNormal 10 give 3 units
        ' outside kits, PrecioNormales of 30 − 14 = 16 and a result of (50 − 16) / 5 = 6.8. With
        ' no matching rows the Double division by 0 yields NaN or an infinity rather than raising.
        PrecioRealPoliticaKitts = (SubTotalNormales - PrecioNormales) / Acumulados
    End Function
    ''' <summary>
    ''' Walking from the last row to the first keeps the indices of rows not yet visited valid after
    ''' each RemoveAt.
    ''' </summary>
    Private Sub LimpiaRenglones(ByVal Tipo As String)
        Dim ThisTipo As String
        For i = (gridDescuento.Rows.Count - 1) To 0 Step -1
            ThisTipo = gridDescuento.Item(gridDescuento.Columns("TIPO").Index, i).Value
            If Tipo = ThisTipo Then
                gridDescuento.Rows.RemoveAt(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks backwards for the same reason; a row from CreaDescuentoTasa is also removed when its
    ''' concept equals the key, since it carries the same "K" tag.
    ''' </summary>
    Private Sub LimpiaRenglonesKitt(ByVal Clave As String)
        Dim ThisTipo As String
        Dim ThisDesc As String
        For i = (gridDescuento.Rows.Count - 1) To 0 Step -1
            ThisTipo = gridDescuento.Item(gridDescuento.Columns("TIPO").Index, i).Value
            ThisDesc = gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, i).Value
            If ThisTipo = "K" And ThisDesc = Clave Then
                gridDescuento.Rows.RemoveAt(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works from Variables(Renglon), not from the grid cells, so Variables must hold that row's
    ''' current data before the call; the arithmetic itself is done by clsCalculos.CalculosPOS.
    ''' </summary>
    Private Sub CalculosXPrecio(ByVal Renglon As Integer)

        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        With Variables(Renglon)
            Codigo = .Codigo
            Precio = .Precio
            Cantidad = .Cantidad
            PDescto = .PDescto
            PIVA = .PIVA
            PIEPS = .PIEPS
        End With

        'Calcular el precio con descuento, descuentos, subtotal, iva, ieps y total.

        Dim Calculos As New clsCalculos.clsCalculos
        Calculos.Precio = Precio
        Calculos.Cantidad = Cantidad
        Calculos.PDesc = PDescto
        Calculos.IVA = PIVA
        Calculos.IEPS = PIEPS
        Dim Res As clsCalculos.clsCalculos.Resultado

        Res = Calculos.CalculosPOS

        ' Only PREC_DESC through TOTAL are written; CODIGO, CANTIDAD and PRECIO in the grid stay
        ' as they were.
        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Res.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Res.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Res.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Res.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Res.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Res.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Res.Total
    End Sub
    ''' <summary>
    ''' Adds at most one row per concept, because a row of any type with the same DESCRIPCION stops
    ''' it. It uses the same tax split as CreaDescuentoKitt and the tag "$", so LimpiaRenglones("K")
    ''' leaves it in place.
    ''' </summary>
    Private Sub CreaDescuento(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
        Dim Encontrado As String
        For Y = 0 To gridDescuento.Rows.Count - 1
            Encontrado = gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Y).Value
            If Encontrado = Concepto Then
                Exit Sub
            End If
        Next
        Dim j As Integer
        Dim ConDescto As Double
        Dim IEPS As Double
        Dim IVA As Double
        gridDescuento.Rows.Add(1)
        j = gridDescuento.Rows.Count - 1

        ConDescto = Monto / (1 + (PIVA / 100))
        ConDescto = ConDescto / (1 + (PIEPS / 100))

        IVA = ConDescto * (PIVA / 100)
        IEPS = (ConDescto + IVA) * (PIEPS / 100)

        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, j).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, j).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, j).Value = "DESC"
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, j).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, j).Value = 0
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, j).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, j).Value = PIVA

        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, j).Value = 0

        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, j).Value = -IEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, j).Value = -IVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, j).Value = -Monto

        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, j).Value = "$"
    End Sub
    ''' <summary>
    ''' Adds a row only when no existing row of any type has this same IEPS and IVA pair, so a kit
    ''' row with those rates blocks it as well. It is tagged "K" and is therefore removed along with
    ''' kit rows by LimpiaRenglones("K").
    ''' </summary>
    Private Sub CreaDescuentoTasa(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
        Dim IVA1 As Double
        Dim IEPS1 As Double
        For i = 0 To gridDescuento.Rows.Count - 1
            IVA1 = gridDescuento.Item(gridDescuento.Columns("%IVA").Index, i).Value
            IEPS1 = gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, i).Value
            If PIEPS = IEPS1 And PIVA = IVA1 Then
                Exit Sub
            End If
        Next
        Dim j As Integer
        Dim ConDescto As Double
        Dim IEPS As Double
        Dim IVA As Double


        gridDescuento.Rows.Add(1)
        j = gridDescuento.Rows.Count - 1

        ConDescto = Monto / (1 + (PIVA / 100))
        ConDescto = ConDescto / (1 + (PIEPS / 100))

        IVA = ConDescto * (PIVA / 100)
        IEPS = (ConDescto + IVA) * (PIEPS / 100)

        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, j).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, j).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, j).Value = "DESC"
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, j).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, j).Value = 0
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, j).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, j).Value = PIVA

        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, j).Value = 0

        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, j).Value = -ConDescto
        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, j).Value = -IEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, j).Value = -IVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, j).Value = -Monto

        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, j).Value = "K"
    End Sub

End Class
