' Applies kit promotions to the items of a remission and keeps a second grid of discount rows in
' step with the main item grid. PoliticasKitts reads the item grid and totals each kit's component
' quantities. It then decides how many complete kits the order holds, marks the item rows that
' fall under a kit and, through CreaDescuentoKitt, appends negative discount rows tagged "K". The
' three Crea routines share one tax back-out that splits a tax-inclusive amount into base, IVA and
' IEPS; they differ only in how they avoid duplicates and how they tag the row. Shared state lives
' in the PromoKitt and PromoPart arrays, used from index 1, and in the TIPO column that
' LimpiaRenglones filters on.
Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in stages. It resets the counters and old kit discount rows, tallies grid rows into
    ''' kit contents, marks rows and computes the saving for each kit that applies to the current
    ''' note, and finally drops every "K" row if no kit saved anything. It returns early when the
    ''' PROMOCIONESFACT key in Conf.ini is false, or when PromoKitt's upper bound is 0, meaning slot
    ''' 0 is the only one and there are no kits.
    ''' </summary>
    Private Sub PoliticasKitts()
        Dim Codigo As String
        Dim Cantidad, PrecioUnitario, SubtotalRenglon As Double
        Dim Renglon As Integer
        Dim PIEPS, PIVA, SubTotalSinDesc, TotalKitts, ImporteKitts As Double
        Dim i, X, y, D As Integer
        ' IEPS is later reused as a running minimum when kits are counted, not only as a rate.
        Dim IVA, IEPS As Double
        Dim Encontrados As Integer

        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then
            Exit Sub
        End If

        If UBound(PromoKitt) = 0 Then
            Exit Sub
        End If

        ' Each kit's counters must start at zero because the tally below only adds; quantities
        ' left from an earlier call would inflate the kit count.
        For i = 1 To UBound(PromoKitt)
            PromoKitt(i).Acumulados = 0
            PromoKitt(i).MontoReal = 0
            PromoKitt(i).HayPromocion = False
            For y = 1 To UBound(PromoKitt(i).Contenido)
                PromoKitt(i).Contenido(y).Cantidad = 0
                PromoKitt(i).Contenido(y).Encontrado = False
            Next
            ' Walks the discount grid backwards so RemoveAt does not shift rows not yet checked.
            ' Only "K" rows whose description is this kit's Clave are removed here; other "K" rows
            ' stay until LimpiaRenglones.
            For y = gridDescuento.Rows.Count - 1 To 0 Step -1
                If gridDescuento.Item(gridDescuento.Columns("TIPO").Index, y).Value = "K" And gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, y).Value = PromoKitt(i).Clave Then gridDescuento.Rows.RemoveAt(y)
            Next
        Next

        For Renglon = 0 To Grid.Rows.Count - 1
            ' An empty code cell becomes the empty string so the code comparisons below work on a
            ' String.
            If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
            End If

            Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value

            PrecioUnitario = Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value

            PIEPS = Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value

            PIVA = Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value

            ' A code is tallied into every kit that lists it. Exit For leaves only the content
            ' loop, so a component shared by several kits counts in each of them.
            For i = 1 To UBound(PromoKitt)
                For y = 1 To UBound(PromoKitt(i).Contenido)
                    If Codigo = PromoKitt(i).Contenido(y).Codigo Then
                        ' MontoReal gathers one unit price per distinct component, taken from the
                        ' first matching row; components priced 100 and 50 give MontoReal 150
                        ' whatever the quantities.
                        If PromoKitt(i).Contenido(y).Cantidad = 0 Then
                            PromoKitt(i).MontoReal += PrecioUnitario
                        End If
                        PromoKitt(i).Contenido(y).Cantidad += Cantidad
                        PromoKitt(i).Acumulados += Cantidad
                        PromoKitt(i).Contenido(y).Encontrado = True
                        PromoKitt(i).Contenido(y).PIEPS = PIEPS
                        PromoKitt(i).Contenido(y).PIVA = PIVA
                        Exit For
                    End If
                Next
            Next

        Next


        'Kitt -------------------------------------------------------------------------
        TotalKitts = 0
        ' Only kits whose Doctos list contains NotaActual are applied to this note.
        For X = 1 To UBound(PromoKitt)
            For i = 1 To UBound(PromoKitt(X).Doctos)
                If PromoKitt(X).Doctos(i) = NotaActual Then
                    Exit For
                End If
            Next
            ' After the search, i is past the upper bound only when no document matched, so this
            ' test means "found"; an empty Doctos list never passes.
            If i <= UBound(PromoKitt(X).Doctos) Then

                ImporteKitts = 0
                SubTotalSinDesc = 0

                IEPS = 0

                ' The number of whole kits is the smallest component quantity, kept in IEPS:
                ' quantities 3, 5 and 2 give CantidadKitts 2. This runs for every kit on each pass
                ' of X, so later passes see quotas already changed by earlier kits.
                For Renglon = 1 To UBound(PromoKitt)
                    IEPS = 0
                    For i = 1 To UBound(PromoKitt(Renglon).Contenido)
                        If i = 1 Then
                            IEPS = PromoKitt(Renglon).Contenido(i).Cantidad
                        Else
                            If IEPS > PromoKitt(Renglon).Contenido(i).Cantidad Then
                                IEPS = PromoKitt(Renglon).Contenido(i).Cantidad
                            End If
                        End If
                    Next
                    PromoKitt(Renglon).CantidadKitts = IEPS
                Next
                'Traigo el monto measurado
                For Renglon = 1 To UBound(PromoKitt)
                    ' A kit applies only when every one of its components was found in the grid.
                    Encontrados = 0
                    For i = 1 To UBound(PromoKitt(Renglon).Contenido)
                        If PromoKitt(Renglon).Contenido(i).Encontrado Then
                            Encontrados = Encontrados + 1
                        End If
                    Next
                    If Encontrados = UBound(PromoKitt(Renglon).Contenido) Then
                        PromoKitt(Renglon).HayPromocion = True
                    End If
                Next

                'Si hay promoción aquí sí la meto

                If PromoKitt(X).HayPromocion Then
                    'Busco el precio en los renglones
                    ImporteKitts = PromoKitt(X).CantidadKitts * PromoKitt(X).MontoReal - PromoKitt(X).CantidadKitts * PromoKitt(X).PrecioOferta
                    ' Each applying kit's component quantities become a quota of CantidadKitts
                    ' units to mark in the grid; with 2 kits, each component marks at most 2
                    ' units.
                    For Renglon = 1 To UBound(PromoKitt)
                        If PromoKitt(Renglon).HayPromocion Then
                            For i = 1 To UBound(PromoKitt(Renglon).Contenido)
                                'Si hay repetidos no sé qué podría pasar
                                PromoKitt(Renglon).Contenido(i).Cantidad = PromoKitt(Renglon).CantidadKitts
                            Next
                        End If
                    Next

                    'Fin ----

                    For D = 0 To Grid.Rows.Count - 1

                        Codigo = Grid.Item(Grid.Columns("CODIGO").Index, D).Value

                        ' Kits are visited in array order for each row; a later kit without a
                        ' promotion that also lists the code blanks POLITICA even after an earlier
                        ' kit set it to "K".
                        For Renglon = 1 To UBound(PromoKitt)
                            If PromoKitt(Renglon).HayPromocion Then

                                For i = 1 To UBound(PromoKitt(Renglon).Contenido)

                                    ' A row is marked only while its component still has quota
                                    ' left, so units beyond the kit count keep normal pricing.
                                    If Codigo = PromoKitt(Renglon).Contenido(i).Codigo And PromoKitt(Renglon).Contenido(i).Cantidad > 0 Then
                                        'Aquí cuando lo encuentra
                                        Grid.Item(Grid.Columns("POLITICA").Index, D).Value = "K"

                                        'PRECIO PROMEDIO
                                        Grid.Item(Grid.Columns("PP").Index, D).Value = PromoKitt(Renglon).Contenido(i).Precio

                                        ' CUANTOS gets the smaller of the row quantity and the
                                        ' remaining quota, and the quota drops by that amount.
                                        ' Example: quota 3 over rows of 2 and 2 gives CUANTOS 2
                                        ' then 1, leaving quota 0.
                                        If Grid.Item(Grid.Columns("CANTIDAD").Index, D).Value > PromoKitt(Renglon).Contenido(i).Cantidad Then

                                            Grid.Item(Grid.Columns("CUANTOS").Index, D).Value = PromoKitt(Renglon).Contenido(i).Cantidad

                                            PromoKitt(Renglon).Contenido(i).Cantidad = 0

                                        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, D).Value = PromoKitt(Renglon).Contenido(i).Cantidad Then

                                            Grid.Item(Grid.Columns("CUANTOS").Index, D).Value = PromoKitt(Renglon).Contenido(i).Cantidad

                                            PromoKitt(Renglon).Contenido(i).Cantidad = 0

                                        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, D).Value < PromoKitt(Renglon).Contenido(i).Cantidad Then

                                            Grid.Item(Grid.Columns("CUANTOS").Index, D).Value = _
                                            Grid.Item(Grid.Columns("CANTIDAD").Index, D).Value

                                            PromoKitt(Renglon).Contenido(i).Cantidad -= Grid.Item(Grid.Columns("CANTIDAD").Index, D).Value

                                        End If

                                    End If

                                Next
                            Else
                                ' Rows whose code belongs to a kit that does not apply lose their
                                ' kit marking.
                                For i = 1 To UBound(PromoKitt(Renglon).Contenido)
                                    If Codigo = PromoKitt(Renglon).Contenido(i).Codigo Then
                                        Grid.Item(Grid.Columns("POLITICA").Index, D).Value = ""
                                    End If
                                Next
                                'Recorro aquí los productos que hay en la política X y Quito
                                'las claves K
                            End If
                        Next

                    Next

                End If

                ' ImporteKitts is kits times (MontoReal minus PrecioOferta): 2 kits, MontoReal 150
                ' and PrecioOferta 120 give 60. It stays 0 when kit X has no promotion.
                TotalKitts = TotalKitts + (ImporteKitts)

                ' Discount rows are written only when kit X saves money; a zero or negative saving
                ' adds nothing.
                If ImporteKitts > 0 Then

                    For D = 0 To Grid.Rows.Count - 1

                        If Grid.Item(Grid.Columns("CODIGO").Index, D).Value Is Nothing Then
                            Codigo = ""
                        Else
                            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, D).Value
                        End If

                        For Renglon = 1 To UBound(PromoKitt)
                            ' Renglon = X restricts the work to kit X; the loop over all kits only
                            ' serves to reach it.
                            If Renglon = X AndAlso PromoKitt(Renglon).HayPromocion Then

                                For i = 1 To UBound(PromoKitt(Renglon).Contenido)
                                    If Codigo = PromoKitt(Renglon).Contenido(i).Codigo Then

                                        IVA = Grid.Item(Grid.Columns("%IVA").Index, D).Value
                                        IEPS = Grid.Item(Grid.Columns("%IEPS").Index, D).Value

                                        ' Each row's discount is CUANTOS times (PRECIO minus PP);
                                        ' CUANTOS 2, PRECIO 50 and PP 40 give 20, passed on as a
                                        ' tax-inclusive amount.
                                        SubtotalRenglon = (Grid.Item(Grid.Columns("CUANTOS").Index, D).Value * Grid.Item(Grid.Columns("PRECIO").Index, D).Value) - (Grid.Item(Grid.Columns("CUANTOS").Index, D).Value * Grid.Item(Grid.Columns("PP").Index, D).Value)

                                        ' A discount row is added for every grid row whose code
                                        ' belongs to the current kit. This path does not merge rows
                                        ' by concept.
                                        CreaDescuentoKitt(PromoKitt(X).Clave, IEPS, IVA, SubtotalRenglon)

                                    End If
                                Next
                            End If
                        Next
                    Next

                End If

            End If
        Next

        ' When no kit produced a saving, every "K" row is removed, including rows created by
        ' CreaDescuentoTasa.
        If TotalKitts = 0 Then
            LimpiaRenglones("K")
        End If

        ' The discount grid is shown only while it has rows.
        If gridDescuento.Rows.Count >= 1 Then
            gridDescuento.Visible = True
        Else
            gridDescuento.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Appends a negative discount row with no duplicate check, so repeated calls with the same
    ''' concept add separate rows. Monto is divided by (1+IVA) and then by (1+IEPS) to get the base.
    ''' IVA is taken on the base and IEPS on base plus IVA, so the three parts add back to Monto.
    ''' </summary>
    Private Sub CreaDescuentoKitt(ByVal Concepto As String, _
                                  ByVal PIEPS As Double, _
                                  ByVal PIVA As Double, _
                                  ByVal Monto As Double)

        Dim Renglon As Integer

        Dim MontoP, CalcIVA, CalcIEPS As Double

        gridDescuento.Rows.Add(1)

        Renglon = gridDescuento.Rows.Count - 1

        ' Example: Monto 116, IVA 16 and IEPS 8 give 116/1.16 = 100, then 100/1.08 ≈ 92.59; IVA ≈
        ' 14.81 and IEPS ≈ (92.59+14.81)×0.08 ≈ 8.59, summing to 116.
        MontoP = Monto / (1 + (PIVA / 100))

        MontoP = MontoP / (1 + (PIEPS / 100))

        CalcIVA = MontoP * (PIVA / 100)

        CalcIEPS = (MontoP + CalcIVA) * (PIEPS / 100)

        ' All amounts are stored negated so the row subtracts from totals; quantity 1 makes price,
        ' subtotal and discounted subtotal all equal the base.
        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Renglon).Value = "DESC"
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = -MontoP

        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Renglon).Value = -CalcIEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, Renglon).Value = -CalcIVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Renglon).Value = -Monto
        ' The "K" tag lets PoliticasKitts and LimpiaRenglones find and remove these rows on the
        ' next pass.
        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Renglon).Value = "K"

    End Sub

    ''' <summary>
    ''' Returns the PrecioPromedio of the PromoPart group that lists the code. If several do, the
    ''' last one wins because Exit For leaves only the inner loop; if none does, the result is 0.
    ''' </summary>
    Private Function PrecioPromedio(ByVal Codigo As String) As Double
        Dim i, y As Integer
        For i = 1 To UBound(PromoPart)
            For y = 1 To UBound(PromoPart(i).Codigos)
                If Codigo = PromoPart(i).Codigos(y) Then
                    PrecioPromedio = PromoPart(i).PrecioPromedio
                    Exit For
                End If
            Next
        Next

        Return PrecioPromedio


    End Function

    ''' <summary>
    ''' Same lookup over kit contents: returns the component Precio from the last kit that lists the
    ''' code, or 0 when no kit does.
    ''' </summary>
    Private Function PrecioPolitica(ByVal Codigo As String) As Double
        Dim i, y As Integer
        For i = 1 To UBound(PromoKitt)
            For y = 1 To UBound(PromoKitt(i).Contenido)
                If Codigo = PromoKitt(i).Contenido(y).Codigo Then
                    PrecioPolitica = PromoKitt(i).Contenido(y).Precio
                    Exit For
                End If
            Next
        Next

        Return PrecioPolitica


    End Function

    ''' <summary>
    ''' Averages the per-unit price of a code across its grid rows after splitting its units into
    ''' kit units and leftovers. It sums CANTIDAD and TOTAL over rows with the code, then takes as
    ''' Piso the CantidadKitts of the last kit that lists it, or 0 if none does.
    ''' </summary>
    Private Function PrecioRealPoliticaKitts(ByVal Codigo As String, _
                                             ByVal PrecioKitt As Double, _
                                             ByVal PrecioNormal As Double) As Double

        Dim i, X, Piso As Integer

        Dim Cantidad, Sobrantes As Double

        Dim TotalPromo, PrecioNormalPromo, PrecioPromo As Double

        TotalPromo = 0
        PrecioPromo = 0

        ' When no row matches, Cantidad stays 0 and the final Double division yields a non-finite
        ' value rather than an exception.
        For i = 0 To Grid.Rows.Count - 1
            If Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value Then
                Cantidad += Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                TotalPromo += Grid.Item(Grid.Columns("TOTAL").Index, i).Value
            End If
        Next

        For X = 1 To UBound(PromoKitt)
            For i = 1 To UBound(PromoKitt(X).Contenido)
                If Codigo = PromoKitt(X).Contenido(i).Codigo Then
                    Piso = PromoKitt(X).CantidadKitts
                    Exit For
                End If
            Next
        Next

        ' Example: 5 units, rows totaling 500, Piso 2, PrecioKitt 80 and PrecioNormal 100 give
        ' Sobrantes 3, PrecioPromo 160 and PrecioNormalPromo 300 − 160 = 140, so the result is
        ' (500 − 140)/5 = 72.
        Sobrantes = Cantidad - Piso

        PrecioPromo = Piso * PrecioKitt

        ' With no leftovers, the normal price counts once instead of being multiplied by
        ' Sobrantes.
        If Sobrantes > 0 Then
            PrecioNormalPromo = PrecioNormal * Sobrantes - PrecioPromo
        Else
            PrecioNormalPromo = PrecioNormal - PrecioPromo
        End If

        'Piso es la cantidad de Kitts
        'Cantidad - Piso es cuantas aplican a otra promoción

        Return (TotalPromo - PrecioNormalPromo) / Cantidad

    End Function

    ''' <summary>
    ''' Removes every discount row whose TIPO equals Tipo, going from the bottom so removals skip no
    ''' rows; "K" rows from CreaDescuentoKitt and CreaDescuentoTasa go together.
    ''' </summary>
    Private Sub LimpiaRenglones(ByVal Tipo As String)
        Dim y As Integer
        Dim Tipos As String
        For y = gridDescuento.Rows.Count - 1 To 0 Step -1
            Tipos = gridDescuento.Item(gridDescuento.Columns("TIPO").Index, y).Value
            If Tipo = Tipos Then
                gridDescuento.Rows.RemoveAt(y)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes one item row's derived amounts from the values held in Variables(Renglon), not
    ''' from the grid cells. The arithmetic is done by CalculosPOS; this routine copies the inputs
    ''' in and writes the seven results from PREC_DESC through TOTAL, leaving PRECIO and CANTIDAD
    ''' untouched.
    ''' </summary>
    Private Sub CalculosXPrecio(ByVal Renglon As Integer)
        Dim Rl As RenglonLLeno
        Dim calculos As clsCalculos.clsCalculos
        Dim r As clsCalculos.clsCalculos.Resultado
        Dim Codigo As String
        Dim Costo, Cantidad, PDesc, IVA, IEPS As Double

        Rl = Variables(Renglon)
        Codigo = Rl.Codigo
        Costo = Rl.Precio
        Cantidad = Rl.Cantidad
        PDesc = Rl.PDescto
        IVA = Rl.PIVA
        IEPS = Rl.PIEPS

        calculos = New clsCalculos.clsCalculos

        calculos.Precio = Costo
        calculos.Cantidad = Cantidad
        calculos.PDesc = PDesc
        calculos.IVA = IVA
        calculos.IEPS = IEPS

        r = calculos.CalculosPOS()

        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = r.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = r.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = r.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = r.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = r.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = r.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = r.Total

    End Sub

    ''' <summary>
    ''' Adds a "$" discount row unless a row of any TIPO already has the same description, so a
    ''' concept appears at most once and a later call with another amount is ignored.
    ''' </summary>
    Private Sub CreaDescuento(ByVal Concepto As String, _
                                  ByVal PIEPS As Double, _
                                  ByVal PIVA As Double, _
                                  ByVal Monto As Double)

        Dim Existe As String
        Dim i, Renglon As Integer
        Dim MontoP, CalcIVA, CalcIEPS As Double

        For i = 0 To gridDescuento.Rows.Count - 1
            Existe = gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, i).Value
            If Existe = Concepto Then
                Exit Sub
            End If
        Next

        gridDescuento.Rows.Add(1)

        Renglon = gridDescuento.Rows.Count - 1

        ' Same split as CreaDescuentoKitt: with IEPS 0, Monto 58 and IVA 16 give base 50 and IVA
        ' 8.
        MontoP = Monto / (1 + (PIVA / 100))

        MontoP = MontoP / (1 + (PIEPS / 100))

        CalcIVA = MontoP * (PIVA / 100)

        CalcIEPS = (MontoP + CalcIVA) * (PIEPS / 100)

        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Renglon).Value = "DESC"
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = -MontoP

        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Renglon).Value = -CalcIEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, Renglon).Value = -CalcIVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Renglon).Value = -Monto
        ' The "$" tag keeps these rows out of the kit cleanup, which removes only "K" rows.
        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Renglon).Value = "$"

    End Sub

    ''' <summary>
    ''' Adds at most one discount row per IEPS and IVA rate pair: if any existing row, whatever its
    ''' concept or tag, already has both rates, the call does nothing. The row is tagged "K", so
    ''' PoliticasKitts removes it when no kit saves anything.
    ''' </summary>
    Private Sub CreaDescuentoTasa(ByVal Concepto As String, _
                          ByVal PIEPS As Double, _
                          ByVal PIVA As Double, _
                          ByVal Monto As Double)

        Dim IVA, IEPS As Double
        Dim i, Renglon As Integer
        Dim MontoP, CalcIVA, CalcIEPS As Double

        For i = 0 To gridDescuento.Rows.Count - 1
            IVA = gridDescuento.Item(gridDescuento.Columns("%IVA").Index, i).Value
            IEPS = gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, i).Value
            ' Rates are compared as exact Doubles, so only identical values count as the same
            ' pair.
            If PIEPS = IEPS And PIVA = IVA Then
                Exit Sub
            End If
        Next

        gridDescuento.Rows.Add(1)

        Renglon = gridDescuento.Rows.Count - 1

        MontoP = Monto / (1 + (PIVA / 100))

        MontoP = MontoP / (1 + (PIEPS / 100))

        CalcIVA = MontoP * (PIVA / 100)

        CalcIEPS = (MontoP + CalcIVA) * (PIEPS / 100)

        gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento.Item(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Renglon).Value = "DESC"
        gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Concepto
        gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = -MontoP
        gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = -MontoP

        gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Renglon).Value = -CalcIEPS
        gridDescuento.Item(gridDescuento.Columns("IVA").Index, Renglon).Value = -CalcIVA
        gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Renglon).Value = -Monto
        gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Renglon).Value = "K"

    End Sub


End Class
