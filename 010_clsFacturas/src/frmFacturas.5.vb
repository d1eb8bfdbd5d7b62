' Works out kit promotions on the invoice lines in Grid and turns them into negative discount rows
' in gridDescuento. PoliticasKitts drives the process. It clears earlier kit rows, rebuilds the
' counters in the shared PromoKitt array from the grid, and works out how many whole kits each
' qualifying promotion contains. It then tags the matching grid rows with POLITICA, PP and CUANTOS
' and calls CreaDescuentoKitt once per tagged row. The CreaDescuento family shares one tax split
' of an inclusive amount, and the LimpiaRenglones pair removes rows by their TIPO tag.
' CalculosXPrecio separately recomputes one grid row's totals through clsCalculos.
Imports clsFacturas.modFacturas
Imports clsFacturas.modCalculos
Imports clsFacturas.modVariables
Imports clsFacturas.modMensajes
Imports clsFacturas.modSeriales
Imports clsFacturas.modProyectos
Imports System.Drawing.Printing
Imports clsFacturas.modExportar

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the PROMOCIONESFACT flag is on and kits are defined. It recomputes every kit
    ''' from scratch on each call, so it can be rerun after any change to Grid.
    ''' </summary>
    Private Sub PoliticasKitts()

        Dim Cantidad As Double
        Dim Codigo As String

        ' Reads DATOS/PROMOCIONESFACT from Conf.ini in the application folder; when it is False
        ' neither grid is touched.
        If (ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) = False Then Exit Sub

        ' PromoKitt is used from index 1 upward, so an upper bound of 0 means no kit is loaded.
        If UBound(PromoKitt) = 0 Then Exit Sub

        ' Kit rows from an earlier run are removed so that a rerun does not add them a second time.
        LimpiaRenglonesKitt()

        ' These counters are summed by the grid scan below, so they must start at zero each run or
        ' earlier totals would inflate the kit counts.
        For t = 1 To UBound(PromoKitt)
            PromoKitt(t).Acumulados = 0
            PromoKitt(t).MontoReal = 0
            PromoKitt(t).HayPromocion = False

            For g = 1 To UBound(PromoKitt(t).Contenido)
                PromoKitt(t).Contenido(g).Cantidad = 0
            Next
        Next

        Dim PrecOferKitts As Double

        'Calculamos Acumulados y Cantidades del kitt por cada renglon del kitt
        For p = 0 To Grid.Rows.Count - 1

            If Grid(Grid.Columns("CODIGO").Index, p).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = Grid(Grid.Columns("CODIGO").Index, p).Value
            End If
            ' The cell values are Objects converted to Double on assignment, so a non-numeric cell
            ' raises a conversion error here.
            Cantidad = Grid(Grid.Columns("CANTIDAD").Index, p).Value
            PrecOferKitts = Grid(Grid.Columns("PRECIO").Index, p).Value
            Dim PIEPSKitt As Double = Grid(Grid.Columns("%IEPS").Index, p).Value
            Dim PIVAKitt As Double = Grid(Grid.Columns("%IVA").Index, p).Value

            For w = 1 To UBound(PromoKitt)
                For g = 1 To UBound(PromoKitt(w).Contenido)

                    ' MontoReal gains a row's price only the first time its component is seen. It
                    ' therefore ends as one unit price per component, the regular price of one
                    ' kit. Components priced 30 and 20 give 50, even when the 30 item appears on
                    ' two rows. Exit For leaves only the component loop, so a code listed in two
                    ' kits counts toward both.
                    If Codigo = PromoKitt(w).Contenido(g).Codigo Then
                        'Montos sin IVA,IEPS   Cantidad, Precio
                        If PromoKitt(w).Contenido(g).Cantidad = 0 Then PromoKitt(w).MontoReal = PromoKitt(w).MontoReal + PrecOferKitts
                        PromoKitt(w).Contenido(g).Cantidad = PromoKitt(w).Contenido(g).Cantidad + Cantidad
                        PromoKitt(w).Acumulados = PromoKitt(w).Acumulados + Cantidad
                        PromoKitt(w).Contenido(g).Encontrado = True
                        PromoKitt(w).Contenido(g).PIEPS = PIEPSKitt
                        PromoKitt(w).Contenido(g).PIVA = PIVAKitt
                        Exit For
                    End If
                Next
            Next
        Next

        ' Sums the discount of every kit that applied; if it stays 0, all "K" rows are removed at
        ' the end.
        Dim DescuentosKitt As Double = 0

        'Buscamos Cuantas Promociones se pueden aplicar
        For w = 1 To UBound(PromoKitt)
            For z = 1 To UBound(PromoKitt(w).Doctos)

                ' A kit is evaluated only when NotaActual is among its Doctos; after a match, the
                ' Exit For near the end stops scanning the rest of that kit's Doctos.
                If PromoKitt(w).Doctos(z) = Me.NotaActual Then

                    Dim Faltantes As Double = 0
                    Dim MontoDesc As Double = 0
                    Dim Cuantos As Integer = 0

                    ' For every kit, CantidadKitts becomes its smallest component quantity, the
                    ' number of complete kits present. Quantities 3, 2 and 5 give 2. Cuantos is an
                    ' Integer, so a fractional quantity such as 2.5 is rounded to even, giving 2.
                    For m = 1 To UBound(PromoKitt)

                        Cuantos = 0

                        For g = 1 To UBound(PromoKitt(m).Contenido)
                            If g = 1 Then
                                Cuantos = PromoKitt(m).Contenido(g).Cantidad
                            Else
                                If Cuantos > PromoKitt(m).Contenido(g).Cantidad Then
                                    Cuantos = PromoKitt(m).Contenido(g).Cantidad
                                End If
                            End If
                        Next

                        PromoKitt(m).CantidadKitts = Cuantos
                    Next

                    ' Kit w qualifies when the count of components flagged Encontrado equals its
                    ' number of components.
                    For m = 1 To UBound(PromoKitt)
                        Dim Cant As Integer = 0
                        For g = 1 To UBound(PromoKitt(w).Contenido)
                            If PromoKitt(w).Contenido(g).Encontrado = True Then
                                Cant = Cant + 1
                            End If
                        Next
                        If Cant = UBound(PromoKitt(w).Contenido) Then PromoKitt(w).HayPromocion = True
                    Next

                    If PromoKitt(w).HayPromocion = True Then
                        ' The discount is CantidadKitts times the gap between the kit's regular price
                        ' and its offer price. For example, 2 kits with MontoReal 50 and
                        ' PrecioOferta 40 give 20.
                        MontoDesc = PromoKitt(w).CantidadKitts * PromoKitt(w).MontoReal - PromoKitt(w).CantidadKitts * PromoKitt(w).PrecioOferta

                        'Antes de descontar ponemos las cantidades que se descontaran en cada renglon
                        For m = 1 To UBound(PromoKitt)
                            ' From here each component's Cantidad is overwritten with the kit
                            ' count and means units still to assign to the promotion, not units
                            ' found.
                            If PromoKitt(m).HayPromocion = True Then
                                For g = 1 To UBound(PromoKitt(m).Contenido)
                                    PromoKitt(m).Contenido(g).Cantidad = PromoKitt(m).CantidadKitts
                                Next
                            End If
                        Next

                        'Lo buscamos en el Grid
                        For p = 0 To Grid.Rows.Count - 1
                            Codigo = Grid(Grid.Columns("CODIGO").Index, p).Value

                            ' For each qualifying kit, a row carrying one of its codes is tagged
                            ' "K" and given the component's kit price in PP. CUANTOS receives the
                            ' units still to assign, capped by the row's quantity.
                            For m = 1 To UBound(PromoKitt)
                                If PromoKitt(m).HayPromocion = True Then
                                    For g = 1 To UBound(PromoKitt(m).Contenido)

                                        ' The Cantidad > 0 test lets a code spread over several
                                        ' rows be filled row by row until the kit count is used
                                        ' up.
                                        If Codigo = PromoKitt(m).Contenido(g).Codigo And PromoKitt(m).Contenido(g).Cantidad > 0 Then
                                            Grid(Grid.Columns("POLITICA").Index, p).Value = "K"
                                            Grid(Grid.Columns("PP").Index, p).Value = PromoKitt(m).Contenido(g).Precio

                                            ' Worked example: with 2 units left, a row of 5 gets
                                            ' CUANTOS 2 and leaves 0. With 2 left, a row of 1 gets
                                            ' CUANTOS 1 and leaves 1 for the next row with that
                                            ' code.
                                            If Grid(Grid.Columns("CANTIDAD").Index, p).Value > PromoKitt(m).Contenido(g).Cantidad Then
                                                Grid(Grid.Columns("CUANTOS").Index, p).Value = PromoKitt(m).Contenido(g).Cantidad
                                                PromoKitt(m).Contenido(g).Cantidad = 0
                                            ElseIf Grid(Grid.Columns("CANTIDAD").Index, p).Value = PromoKitt(m).Contenido(g).Cantidad Then
                                                Grid(Grid.Columns("CUANTOS").Index, p).Value = PromoKitt(m).Contenido(g).Cantidad
                                                PromoKitt(m).Contenido(g).Cantidad = 0
                                            ElseIf Grid(Grid.Columns("CANTIDAD").Index, p).Value < PromoKitt(m).Contenido(g).Cantidad Then
                                                Grid(Grid.Columns("CUANTOS").Index, p).Value = Grid(Grid.Columns("CANTIDAD").Index, p).Value
                                                PromoKitt(m).Contenido(g).Cantidad = PromoKitt(m).Contenido(g).Cantidad - (Grid(Grid.Columns("CANTIDAD").Index, p).Value)
                                            End If
                                        End If
                                    Next
                                Else
                                    ' This branch runs once per kit, so a code that belongs both
                                    ' to a qualifying kit and to one that is not ends with
                                    ' whichever kit comes later in PromoKitt.
                                    For g = 1 To UBound(PromoKitt(m).Contenido)
                                        'Lo Reseteamos si tiene política K
                                        If Codigo = PromoKitt(m).Contenido(g).Codigo Then
                                            Grid(Grid.Columns("POLITICA").Index, p).Value = ""
                                        End If
                                    Next
                                End If
                            Next
                        Next
                    End If
                    ' MontoDesc stays 0 unless kit w qualified, so only qualifying kits add to the
                    ' total.
                    DescuentosKitt = DescuentosKitt + MontoDesc

                    ' The amount written out is computed per grid row, not from MontoDesc: CUANTOS
                    ' times (PRECIO minus PP). With CUANTOS 2, PRECIO 30 and PP 25 the row yields
                    ' 10.
                    If MontoDesc > 0 Then

                        'Marcamos Renglones a Descontar
                        For p = 0 To Grid.Rows.Count - 1
                            If Grid(Grid.Columns("CODIGO").Index, p).Value Is Nothing Then
                                Codigo = ""
                            Else
                                Codigo = Grid(Grid.Columns("CODIGO").Index, p).Value
                            End If

                            For m = 1 To UBound(PromoKitt)
                                If m = w And PromoKitt(m).HayPromocion = True Then
                                    For g = 1 To UBound(PromoKitt(m).Contenido)

                                        If Codigo = PromoKitt(m).Contenido(g).Codigo Then
                                            'CUANTOS
                                            Dim PIVAr As Integer
                                            Dim PIEPSr As Integer
                                            Dim MontoDescAP As Double
                                            ' PIVAr and PIEPSr are Integers, so a whole rate such
                                            ' as 16 passes unchanged but a fractional rate is
                                            ' rounded before reaching CreaDescuentoKitt.
                                            PIVAr = Grid(Grid.Columns("%IVA").Index, p).Value
                                            PIEPSr = Grid(Grid.Columns("%IEPS").Index, p).Value

                                            MontoDescAP = ((Grid(Grid.Columns("CUANTOS").Index, p).Value * Grid(Grid.Columns("PRECIO").Index, p).Value) - (Grid(Grid.Columns("CUANTOS").Index, p).Value * Grid(Grid.Columns("PP").Index, p).Value))

                                            ' Adds one discount row per matching grid row,
                                            ' labelled with the kit's Clave. CreaDescuentoKitt
                                            ' makes no duplicate check, which is why
                                            ' LimpiaRenglonesKitt runs first.
                                            CreaDescuentoKitt(PromoKitt(w).Clave, PIEPSr, PIVAr, MontoDescAP)

                                        End If
                                    Next
                                End If
                            Next
                        Next

                    End If

                    ' Leaves only the Doctos loop, so the next kit in PromoKitt is still
                    ' evaluated.
                    Exit For
                End If
            Next
        Next

        ' With no kit discount, every row tagged "K" is removed, including rows added by
        ' CreaDescuentoTasa, which uses the same tag.
        If DescuentosKitt = 0 Then LimpiaRenglones("K")
        If gridDescuento.Rows.Count >= 1 Then gridDescuento.Visible = True Else gridDescuento.Visible = False

    End Sub

    ''' <summary>
    ''' Monto is tax-inclusive. The base is found by dividing out IVA and then IEPS; IVA is taken on
    ''' the base and IEPS on base plus IVA. Monto 116 with IVA 16 and IEPS 0 gives Precio 100, IVA
    ''' 16 and IEPS 0.
    ''' </summary>
    Private Sub CreaDescuentoKitt(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)

        gridDescuento.Rows.Add(1)

        Dim Renglon As Integer = Me.gridDescuento.Rows.Count - 1
        Dim Precio As Double
        Dim IVA As Double
        Dim IEPS As Double

        Precio = Monto / (1 + (PIVA / 100))
        Precio = Precio / (1 + (PIEPS / 100))
        IVA = (Precio * (PIVA / 100))
        IEPS = ((Precio + IVA) * (PIEPS / 100))

        ' The row always has quantity 1, and every amount is stored negated so that it subtracts
        ' from the invoice totals. The "K" tag is what both cleanup methods look for.
        gridDescuento(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento(gridDescuento.Columns("CODIGO").Index, Renglon).Value = "DESC"
        gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Concepto
        gridDescuento(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        gridDescuento(gridDescuento.Columns("PRECIO").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("IEPS").Index, Renglon).Value = (-IEPS)
        gridDescuento(gridDescuento.Columns("IVA").Index, Renglon).Value = (-IVA)
        gridDescuento(gridDescuento.Columns("TOTAL").Index, Renglon).Value = (-Monto)
        gridDescuento(gridDescuento.Columns("TIPO").Index, Renglon).Value = "K"

    End Sub

    ''' <summary>
    ''' Returns PrecioPromedio of a PromoPart promotion that lists the code. Exit For leaves only
    ''' the inner loop, so the last matching promotion wins; with no match the result is 0.
    ''' </summary>
    Private Function PrecioPromedio(ByVal Codigo As String) As Double

        For w = 1 To UBound(PromoPart)
            For g = 1 To UBound(PromoPart(w).Codigos)
                If Codigo = PromoPart(w).Codigos(g) Then
                    PrecioPromedio = PromoPart(w).PrecioPromedio
                    Exit For
                End If
            Next
        Next

    End Function

    ''' <summary>
    ''' Returns the component's kit price from the last kit in PromoKitt containing the code, or 0
    ''' when none does.
    ''' </summary>
    Private Function PrecioPolitica(ByVal Codigo As String) As Double

        For w = 1 To UBound(PromoKitt)
            For g = 1 To UBound(PromoKitt(w).Contenido)
                If Codigo = PromoKitt(w).Contenido(g).Codigo Then
                    PrecioPolitica = PromoKitt(w).Contenido(g).Precio
                    Exit For
                End If
            Next
        Next

    End Function

    ''' <summary>
    ''' Adds up the quantity and TOTAL of every grid row with the code and takes CantidadKitts from
    ''' the last kit containing it. Example: quantity 3, total 90, 2 kits, PrecioKitt 25,
    ''' PrecioNormal 30 give Faltantes 1, Descuentos 50 and MontoNormal -20, returning (90 + 20) / 3
    ''' = 36.67.
    ''' </summary>
    Private Function PrecioRealPoliticaKitts(ByVal Codigo As String, ByVal PrecioKitt As Double, ByVal PrecioNormal As Double) As Double

        Dim Cantidad As Double = 0
        Dim Faltantes As Double
        Dim Descuentos As Double = 0
        Dim MontoNormal As Double
        Dim CantKitts As Integer
        Dim DescuentoTotal As Double = 0

        'Encontrar Cantidades de Articulos que se dieron con Precion Normal

        For Renglon As Integer = 0 To Grid.Rows.Count - 1
            If Codigo = Grid(Grid.Columns("CODIGO").Index, Renglon).Value Then
                Cantidad = Cantidad + Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value
                DescuentoTotal = DescuentoTotal + Grid(Grid.Columns("TOTAL").Index, Renglon).Value
            End If
        Next

        For w = 1 To UBound(PromoKitt)
            For g = 1 To UBound(PromoKitt(w).Contenido)
                If Codigo = PromoKitt(w).Contenido(g).Codigo Then
                    CantKitts = PromoKitt(w).CantidadKitts
                    Exit For
                End If
            Next
        Next

        ' Faltantes is the number of units outside complete kits; when it is 0 or less,
        ' MontoNormal is based on a single unit of PrecioNormal.
        Faltantes = Cantidad - CantKitts

        Descuentos = (CantKitts * PrecioKitt)

        If Faltantes > 0 Then
            MontoNormal = ((PrecioNormal * Faltantes) - Descuentos)
        Else
            MontoNormal = (PrecioNormal - Descuentos)
        End If

        ' If no row has the code, Cantidad is 0 and this Double division returns NaN or infinity
        ' instead of raising an error.
        Return ((DescuentoTotal - MontoNormal) / Cantidad)

    End Function

    ''' <summary>
    ''' Removes every discount row whose TIPO equals Tipo. Walking from the last row back keeps
    ''' RemoveAt from shifting rows that have not been visited yet.
    ''' </summary>
    Private Sub LimpiaRenglones(ByVal Tipo As String)

        Dim Renglon As String

        For g = Me.gridDescuento.Rows.Count - 1 To 0 Step -1

            Renglon = Me.gridDescuento(gridDescuento.Columns("TIPO").Index, g).Value

            If Tipo = Renglon Then

                Me.gridDescuento.Rows.RemoveAt(g)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes only "K" rows whose DESCRIPCION equals the Clave of a loaded kit. "K" rows with any
    ''' other description, such as rate rows from CreaDescuentoTasa, stay.
    ''' </summary>
    Private Sub LimpiaRenglonesKitt()

        Dim Renglon As String
        Dim Concepto As String

        For g = Me.gridDescuento.Rows.Count - 1 To 0 Step -1

            Renglon = Me.gridDescuento(gridDescuento.Columns("TIPO").Index, g).Value
            Concepto = Me.gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, g).Value

            If Renglon = "K" Then
                For w = 1 To UBound(PromoKitt)
                    If Concepto = PromoKitt(w).Clave Then
                        ' The Exit For stops after one removal, so row g is not removed again when
                        ' another kit has the same Clave.
                        Me.gridDescuento.Rows.RemoveAt(g)
                        Exit For
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Takes the line's inputs from Variables(Renglon) rather than from the grid cells, so that
    ''' entry must be current for the row. The computed columns are then rewritten from the result
    ''' of CalculosPOS.
    ''' </summary>
    Private Sub CalculosXPrecio(ByVal Renglon As Integer)
        Dim v As frmFacturas.RenglonLLeno = Variables(Renglon)

        Dim Codigo As String = v.Codigo
        Dim Precio As Double = v.Precio
        Dim Cantidad As Double = v.Cantidad
        Dim PDescto As Double = v.PDescto
        Dim PIVA As Double = v.PIVA
        Dim PIEPS As Double = v.PIEPS

        Dim Calculo As New clsCalculos.clsCalculos

        'Cargamos Valores
        Calculo.Precio = Precio
        Calculo.Cantidad = Cantidad
        Calculo.PDesc = PDescto
        Calculo.IVA = PIVA
        Calculo.IEPS = PIEPS

        'Aqui es el proceso de los Calculos 
        Dim Resultados As clsCalculos.clsCalculos.Resultado = Calculo.CalculosPOS()

        Grid(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc      'Precio con Descuento
        Grid(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal             'Subtotal
        Grid(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos          'Descuentos
        Grid(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc         'SubTotal con Descuentos
        Grid(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA                       'IVA
        Grid(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS                     'IEPS
        Grid(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total               'Total

    End Sub

    ''' <summary>
    ''' Adds a "$" discount row unless a row with the same DESCRIPCION exists already. In that case
    ''' the existing row is kept and this Monto is ignored; the tax split is the same as in
    ''' CreaDescuentoKitt.
    ''' </summary>
    Private Sub CreaDescuento(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)

        Dim Renglon As Integer
        Dim C As String

        For g = 0 To Me.gridDescuento.Rows.Count - 1

            C = Me.gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, g).Value

            If C = Concepto Then
                Exit Sub
            End If
        Next

        gridDescuento.Rows.Add(1)

        Renglon = Me.gridDescuento.Rows.Count - 1
        Dim Precio As Double
        Dim IVA As Double
        Dim IEPS As Double

        Precio = Monto / (1 + (PIVA / 100))
        Precio = Precio / (1 + (PIEPS / 100))
        IVA = (Precio * (PIVA / 100))
        IEPS = ((Precio + IVA) * (PIEPS / 100))

        gridDescuento(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento(gridDescuento.Columns("CODIGO").Index, Renglon).Value = "DESC"
        gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Concepto
        gridDescuento(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        gridDescuento(gridDescuento.Columns("PRECIO").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("IEPS").Index, Renglon).Value = (-IEPS)
        gridDescuento(gridDescuento.Columns("IVA").Index, Renglon).Value = (-IVA)
        gridDescuento(gridDescuento.Columns("TOTAL").Index, Renglon).Value = (-Monto)
        gridDescuento(gridDescuento.Columns("TIPO").Index, Renglon).Value = "$"

    End Sub

    ''' <summary>
    ''' Allows at most one row per pair of IVA and IEPS rates: any existing row with both rates
    ''' equal, of any TIPO, stops the add. The new row is tagged "K", so LimpiaRenglones("K") also
    ''' removes it.
    ''' </summary>
    Private Sub CreaDescuentoTasa(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)

        Dim Renglon As Integer
        Dim C As Double

        For g = 0 To Me.gridDescuento.Rows.Count - 1

            ' The rates are compared as Doubles, so a row whose %IVA or %IEPS cell is empty or
            ' non-numeric raises a conversion error here.
            C = Me.gridDescuento(gridDescuento.Columns("%IVA").Index, g).Value
            Dim D As Double = Me.gridDescuento(gridDescuento.Columns("%IEPS").Index, g).Value

            If PIEPS = D And PIVA = C Then
                Exit Sub
            End If

        Next

        gridDescuento.Rows.Add(1)

        Renglon = Me.gridDescuento.Rows.Count - 1
        Dim Precio As Double
        Dim IVA As Double
        Dim IEPS As Double

        Precio = Monto / (1 + (PIVA / 100))
        Precio = Precio / (1 + (PIEPS / 100))
        IVA = (Precio * (PIVA / 100))
        IEPS = ((Precio + IVA) * (PIEPS / 100))

        gridDescuento(gridDescuento.Columns("CANTIDAD").Index, Renglon).Value = 1
        gridDescuento(gridDescuento.Columns("UMED").Index, Renglon).Value = "NA"
        gridDescuento(gridDescuento.Columns("CODIGO").Index, Renglon).Value = "DESC"
        gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, Renglon).Value = Concepto
        gridDescuento(gridDescuento.Columns("%DESCTO").Index, Renglon).Value = 0
        gridDescuento(gridDescuento.Columns("PRECIO").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("%IEPS").Index, Renglon).Value = PIEPS
        gridDescuento(gridDescuento.Columns("%IVA").Index, Renglon).Value = PIVA
        gridDescuento(gridDescuento.Columns("PREC_DESC").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("DESCUENTO").Index, Renglon).Value = 0
        gridDescuento(gridDescuento.Columns("SUB_DESC").Index, Renglon).Value = (-Precio)
        gridDescuento(gridDescuento.Columns("IEPS").Index, Renglon).Value = (-IEPS)
        gridDescuento(gridDescuento.Columns("IVA").Index, Renglon).Value = (-IVA)
        gridDescuento(gridDescuento.Columns("TOTAL").Index, Renglon).Value = (-Monto)
        gridDescuento(gridDescuento.Columns("TIPO").Index, Renglon).Value = "K"

    End Sub

End Class
