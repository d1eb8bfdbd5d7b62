' Applies three kinds of quantity-triggered promotions to the rows of the invoice grid, and only
' when the PROMOCIONESFACT flag in Conf.ini is set. The bundle and offer-price promotions in
' PromoPart run first. They mark rows with "$" in POLITICA and turn the amount charged above the
' offer into a separate discount row through CreaDescuento. PromoPrecio then swaps row prices to
' another price list, and PromoDescto sets a line discount percentage; both mark the rows they
' change with "P". Each pass touches only rows whose POLITICA is still empty, so earlier passes
' take precedence, and a promotion counts only if NotaActual appears in its Doctos list.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System.Data.OleDb


Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

#Region "Promociones"
    ''' <summary>
    ''' All three promotion arrays are walked from index 1, so an upper bound of 0 means there are
    ''' none of that kind. Accumulated quantities and amounts are rebuilt from the grid on every
    ''' call rather than carried over between calls.
    ''' </summary>
    Private Sub PoliticasPartidas()
        Dim Cantidad As Double
        Dim CodArt As String
        Dim x, r, ixx As Integer

        Dim MontoSobrante, PromoxDoc, TotalAcumulado, PrecioUnitarioOferta, PromedioPrecioOferta, CantidadPromo, ListaOferta, PDescto As Double

        ' The ini value is converted with CBool, and a false value skips all promotion handling.
        If Not CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then Exit Sub
        ' With no promotions of any kind there is nothing to evaluate, so the grid is left
        ' untouched.
        If UBound(PromoPart) = 0 And UBound(PromoPrecio) = 0 And UBound(PromoDescto) = 0 Then Exit Sub

        'PARTIDAS---------------------
        For x = 1 To UBound(PromoPart)
            ' Totals from an earlier run are cleared because the row loop below only adds to them.
            PromoPart(x).Acumulados = 0
            PromoPart(x).MontoReal = 0
            PromoPart(x).HayPromocion = False
        Next

        ' Discount rows are rebuilt from scratch on each run. The visibility check after the
        ' bundle pass depends on this list holding only discounts created in this call.
        gridDescuento.Rows.Clear()
        For r = 0 To Grid.Rows.Count - 1
            CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value
            Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value

            Dim Monto_Total As Double = Grid.Item(Grid.Columns("TOTAL").Index, r).Value
            Dim Porc_IEPS As Double = Grid.Item(Grid.Columns("%IEPS").Index, r).Value
            Dim Porc_IVA As Double = Grid.Item(Grid.Columns("%IVA").Index, r).Value

            ' Marks from a previous run, including the "P" marks of the price and discount passes,
            ' are cleared for every row. Without this, stale marks would make the later passes
            ' skip rows.
            Grid.Item(Grid.Columns("POLITICA").Index, r).Value = ""
            Grid.Item(Grid.Columns("CP").Index, r).Value = ""
            Grid.Item(Grid.Columns("CUANTOS").Index, r).Value = ""
            Grid.Item(Grid.Columns("PP").Index, r).Value = ""

            ' A row adds its quantity and total to every promotion that lists its code. Exit For
            ' only leaves the code loop, so each row is counted at most once per promotion.
            For x = 1 To UBound(PromoPart)
                For ixx = 1 To UBound(PromoPart(x).Codigos)
                    If CodArt = PromoPart(x).Codigos(ixx) Then

                        PromoPart(x).Acumulados += Cantidad
                        PromoPart(x).MontoReal += Monto_Total
                        ' The tax rates come from the last matching row and are passed to
                        ' CreaDescuento for the discount row.
                        PromoPart(x).PIEPS = Porc_IEPS
                        PromoPart(x).PIVA = Porc_IVA

                        Exit For
                    End If
                Next
            Next
        Next

        Dim TotDcto As Double = 0
        For x = 1 To UBound(PromoPart)
            For n = 1 To UBound(PromoPart(x).Doctos)
                ' The promotion applies only to note types listed in Doctos. The Exit For at the
                ' end processes it once, even if the type is listed twice.
                If PromoPart(x).Doctos(n) = NotaActual Then
                    ' The Do body runs exactly once because it ends with Exit Do; it serves only
                    ' as a block.
                    Do
                        MontoSobrante = 0
                        TotalAcumulado = 0
                        ' Below the required quantity, MontoSobrante stays 0, so no rows are
                        ' marked and no discount is created for this promotion.
                        If PromoPart(x).Acumulados >= PromoPart(x).Cantidad Then
                            ' Under MAYOR, PrecioOferta is a unit price applied to every
                            ' accumulated unit. For example, 10 units totalling 1000 with an offer
                            ' of 80 give a surplus of 1000 - 800 = 200.
                            If PromoPart(x).SeAplica = "MAYOR" Then
                                PrecioUnitarioOferta = PromoPart(x).PrecioOferta
                                TotalAcumulado = PromoPart(x).Acumulados
                                PromoxDoc = TotalAcumulado * PromoPart(x).PrecioOferta

                                MontoSobrante = (PromoPart(x).MontoReal - (PrecioUnitarioOferta * PromoPart(x).Acumulados))
                            Else
                                ' Otherwise PrecioOferta is the price of one bundle of Cantidad
                                ' units, and the surplus is measured against the average real unit
                                ' price.
                                PrecioUnitarioOferta = PromoPart(x).MontoReal / PromoPart(x).Acumulados
                                ' Integer division gives the number of complete bundles. For
                                ' example, 7 units with a bundle of 3 give 2 bundles.
                                TotalAcumulado = PromoPart(x).Acumulados \ PromoPart(x).Cantidad
                                PromoxDoc = TotalAcumulado * PromoPart(x).PrecioOferta

                                ' Continuing the example with a real total of 280: the average is
                                ' 40, 2 bundles cost 200 at the offer, and the surplus is 40 * 3 *
                                ' 2 - 200 = 40.
                                MontoSobrante = (PrecioUnitarioOferta * PromoPart(x).Cantidad * TotalAcumulado) - PromoxDoc
                            End If

                            ' With those numbers the average becomes (280 - 40) / 7, about 34.29
                            ' per unit.
                            PromedioPrecioOferta = (PromoPart(x).MontoReal - MontoSobrante) / PromoPart(x).Acumulados
                            PromoPart(x).PrecioPromedio = PromedioPrecioOferta
                            PromoPart(x).HayPromocion = True


                            ' CantidadPromo counts how many units of one bundle are still to be
                            ' marked across the matching rows.
                            CantidadPromo = PromoPart(x).Cantidad
                            For r = 0 To Grid.Rows.Count - 1
                                CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value
                                Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value

                                ' Rows already claimed by an earlier promotion in this pass are
                                ' skipped, so a row carries at most one bundle promotion.
                                If Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "$" Then
                                    Continue For
                                End If

                                For ixx = 1 To UBound(PromoPart(x).Codigos)
                                    If PromoPart(x).SeAplica = "MINPZAS" Then
                                        If CodArt = PromoPart(x).Codigos(ixx) And PromoPart(x).Acumulados >= PromoPart(x).Cantidad Then
                                            ' There are three cases: the row is smaller than what
                                            ' remains, the row holds more than what remains
                                            ' (partial), or it matches exactly. Once CantidadPromo
                                            ' reaches 0, none of the cases fire for later rows.
                                            If CantidadPromo > Cantidad Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, r).Value = PromoPart(x).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, r).Value = Cantidad
                                                Grid.Item(Grid.Columns("PP").Index, r).Value = PromoPart(x).PrecioOferta / PromoPart(x).Cantidad
                                                CantidadPromo = CantidadPromo - Cantidad
                                            ElseIf CantidadPromo < Cantidad And CantidadPromo > 0 Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, r).Value = PromoPart(x).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, r).Value = CantidadPromo
                                                ' Only CantidadPromo units get the per-unit offer
                                                ' price, and the rest keep PRECIO. For example, with
                                                ' 3 for 100, 2 units remaining, and a row of 5 at
                                                ' 40: (33.33 * 2 + 3 * 40) / 5, about 37.33.
                                                Grid.Item(Grid.Columns("PP").Index, r).Value = ((((PromoPart(x).PrecioOferta / PromoPart(x).Cantidad) * CantidadPromo) + ((Cantidad - CantidadPromo) * (Grid.Item(Grid.Columns("PRECIO").Index, r).Value))) / Cantidad)
                                                CantidadPromo = 0
                                                ' When this is not the last promotion, the other
                                                ' promotions are adjusted through
                                                ' RestaTodasPromociones. The discount is created
                                                ' here, and zeroing MontoSobrante keeps the check
                                                ' after the loop from creating a second one.
                                                If x < UBound(PromoPart) Then
                                                    'no al final de la lista de promos
                                                    RestaTodasPromociones(CodArt, PromoPart(x).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, r).Value)
                                                    'para hacer el descuento segun promocion
                                                    If MontoSobrante > 0 Then
                                                        CreaDescuento(PromoPart(x).Clave, PromoPart(x).PIEPS, PromoPart(x).PIVA, MontoSobrante)
                                                        MontoSobrante = 0
                                                    End If
                                                    ' Continue For resumes the code loop of the same
                                                    ' row, so the PrecioPromedio assignment below is not
                                                    ' reached for this row.
                                                    Continue For
                                                End If
                                            ElseIf CantidadPromo = Cantidad Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, r).Value = PromoPart(x).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, r).Value = Cantidad
                                                Grid.Item(Grid.Columns("PP").Index, r).Value = PromoPart(x).PrecioOferta / PromoPart(x).Cantidad
                                                CantidadPromo = 0
                                                If x < UBound(PromoPart) Then
                                                    'no al final de la lista de promos
                                                    RestaTodasPromociones(CodArt, PromoPart(x).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, r).Value)
                                                    'para hacer el descuento segun promocion
                                                    If MontoSobrante > 0 Then
                                                        CreaDescuento(PromoPart(x).Clave, PromoPart(x).PIEPS, PromoPart(x).PIVA, MontoSobrante)
                                                        MontoSobrante = 0
                                                    End If
                                                    Continue For
                                                End If
                                            End If

                                            ' This keeps the average set above, the real price less
                                            ' the surplus spread over all accumulated units.
                                            PromoPart(x).PrecioPromedio = PromedioPrecioOferta
                                        End If
                                    ElseIf PromoPart(x).SeAplica = "MAYOR" Then
                                        ' Every matching row is marked at the unit offer price,
                                        ' with no limit on units. The discount row is created on
                                        ' the first match only, because MontoSobrante is zeroed
                                        ' afterwards.
                                        If CodArt = PromoPart(x).Codigos(ixx) Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "$"
                                            Grid.Item(Grid.Columns("CP").Index, r).Value = PromoPart(x).Clave
                                            Grid.Item(Grid.Columns("CUANTOS").Index, r).Value = Cantidad
                                            Grid.Item(Grid.Columns("PP").Index, r).Value = PromoPart(x).PrecioOferta

                                            If MontoSobrante > 0 Then
                                                CreaDescuento(PromoPart(x).Clave, PromoPart(x).PIEPS, PromoPart(x).PIVA, MontoSobrante)
                                                MontoSobrante = 0
                                            End If
                                        End If
                                    ElseIf PromoPart(x).SeAplica = "SIEMPRE" Then
                                        ' Rows get the per-unit bundle price here. The surplus is
                                        ' left for the discount created after the loop.
                                        If CodArt = PromoPart(x).Codigos(ixx) Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "$"
                                            Grid.Item(Grid.Columns("CP").Index, r).Value = PromoPart(x).Clave
                                            Grid.Item(Grid.Columns("CUANTOS").Index, r).Value = Cantidad
                                            Grid.Item(Grid.Columns("PP").Index, r).Value = PromoPart(x).PrecioOferta / PromoPart(x).Cantidad
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Exit Do
                    Loop While (True)
                    ' Only the surplus not already turned into a discount row is added to TotDcto.
                    TotDcto += MontoSobrante
                    ' Covers the SIEMPRE case and any MINPZAS surplus that was not consumed while
                    ' marking rows.
                    If MontoSobrante > 0 Then
                        CreaDescuento(PromoPart(x).Clave, PromoPart(x).PIEPS, PromoPart(x).PIVA, MontoSobrante)
                    End If
                    Exit For
                End If
            Next
        Next

        ' The discount grid is shown only when the bundle pass created at least one discount row.
        If gridDescuento.Rows.Count >= 1 Then gridDescuento.Visible = True Else gridDescuento.Visible = False

        'PRECIOS------------------------
        For p = 1 To UBound(PromoPrecio)
            ' The price pass counts quantities independently of the bundle pass, using the same
            ' accumulation pattern.
            PromoPrecio(p).Acumulados = 0
        Next

        For r = 0 To Grid.Rows.Count - 1
            CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value
            Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value

            For x = 1 To UBound(PromoPrecio)
                For ixx = 1 To UBound(PromoPrecio(x).Codigos)
                    If CodArt = PromoPrecio(x).Codigos(ixx) Then

                        PromoPrecio(x).Acumulados += Cantidad

                        Exit For
                    End If
                Next
            Next
        Next

        For x = 1 To UBound(PromoPrecio)
            For n = 1 To UBound(PromoPrecio(x).Doctos)
                ' As in the bundle pass, only promotions listing the current note type apply, and
                ' each is handled once.
                If PromoPrecio(x).Doctos(n) = NotaActual Then
                    MontoSobrante = 0
                    TotalAcumulado = 0

                    ' When the quantity is reached, matching rows are repriced from the
                    ' promotion's price list.
                    If PromoPrecio(x).Acumulados >= PromoPrecio(x).Cantidad Then

                        ListaOferta = PromoPrecio(x).ListaPrecios

                        For r = 0 To Grid.Rows.Count - 1
                            CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value

                            For ixx = 1 To UBound(PromoPrecio(x).Codigos)
                                If CodArt = PromoPrecio(x).Codigos(ixx) Then
                                    ' Rows holding a bundle mark, or already repriced by an
                                    ' earlier price promotion, are left as they are.
                                    If Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "" Then
                                        Dim cSql As New clsConexiones.clsConexiones
                                        Dim cnPrecio As New SqlClient.SqlConnection
                                        cSql.Conexion(cnPrecio)
                                        Dim dtPrecio As New DataTable
                                        ' The column name is built from the list number. Str
                                        ' leaves a leading space for positive numbers, which Trim
                                        ' removes, and doubling single quotes keeps the code valid
                                        ' inside the SQL literal.
                                        dtPrecio = cSql.LeerSQL("SELECT PRECIO" & Trim(Str(PromoPrecio(x).ListaPrecios)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(CodArt, "'", "''") & "'", cnPrecio)
                                        If dtPrecio.Rows.Count > 0 Then
                                            ' If the code is not found in INVENTARIO, the row is
                                            ' left unmarked and its price unchanged.
                                            Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "P"
                                            Grid.Item(Grid.Columns("PRECIO").Index, r).Value = dtPrecio(0).Item(0)
                                            Call CalculosXPrecio(r)
                                        End If

                                        ' A connection is opened and closed for each repriced row.
                                        cnPrecio.Close()
                                    End If

                                    Exit For
                                End If
                            Next
                        Next
                    Else
                        ' Below the threshold, matching unclaimed rows revert to the PrecioActual
                        ' list. Because marks were cleared at the start, rows repriced by a
                        ' previous run go back to the normal price.
                        For r = 0 To Grid.Rows.Count - 1
                            CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value

                            For ixx = 1 To UBound(PromoPrecio(x).Codigos)
                                If CodArt = PromoPrecio(x).Codigos(ixx) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "" Then
                                        Dim cSql As New clsConexiones.clsConexiones
                                        Dim cnPrecio As New SqlClient.SqlConnection
                                        cSql.Conexion(cnPrecio)
                                        Dim dtPrecio As New DataTable
                                        dtPrecio = cSql.LeerSQL("SELECT PRECIO" & Trim(Str(PrecioActual)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(CodArt, "'", "''") & "'", cnPrecio)
                                        If dtPrecio.Rows.Count > 0 Then
                                            ' The row stays unmarked, so the discount pass can
                                            ' still apply to it.
                                            Grid.Item(Grid.Columns("POLITICA").Index, r).Value = ""
                                            Grid.Item(Grid.Columns("PRECIO").Index, r).Value = dtPrecio(0).Item(0)
                                            Call CalculosXPrecio(r)
                                        End If

                                        cnPrecio.Close()
                                    End If
                                End If
                            Next
                        Next
                    End If
                    Exit For
                End If
            Next
        Next

        'DESCUENTOS---------------------------------

        For p = 1 To UBound(PromoDescto)
            ' The discount pass follows the same counting and threshold pattern as the price pass.
            PromoDescto(p).Acumulados = 0
        Next

        For r = 0 To Grid.Rows.Count - 1
            CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value
            Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value

            For x = 1 To UBound(PromoDescto)
                For ixx = 1 To UBound(PromoDescto(x).Codigos)
                    If CodArt = PromoDescto(x).Codigos(ixx) Then

                        PromoDescto(x).Acumulados += Cantidad

                        Exit For
                    End If
                Next
            Next
        Next

        For x = 1 To UBound(PromoDescto)
            For n = 1 To UBound(PromoDescto(x).Doctos)
                If PromoDescto(x).Doctos(n) = NotaActual Then
                    MontoSobrante = 0
                    TotalAcumulado = 0

                    ' When the quantity is reached, every matching unclaimed row gets the
                    ' promotion's discount percentage.
                    If PromoDescto(x).Acumulados >= PromoDescto(x).Cantidad Then

                        PDescto = PromoDescto(x).PDescto

                        For r = 0 To Grid.Rows.Count - 1
                            CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value

                            For ixx = 1 To UBound(PromoDescto(x).Codigos)
                                If CodArt = PromoDescto(x).Codigos(ixx) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "" Then

                                        ' The row is recalculated with the new percentage before
                                        ' it is marked, so later discount promotions skip it.
                                        Grid.Item(Grid.Columns("%DESCTO").Index, r).Value = PDescto
                                        Call CalculosXPrecio(r)

                                        Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "P"
                                    End If

                                    Exit For
                                End If

                            Next
                        Next
                    Else
                        ' Below the threshold, matching unclaimed rows go back to the general
                        ' discount and are recalculated, without being marked.
                        For r = 0 To Grid.Rows.Count - 1
                            CodArt = Grid.Item(Grid.Columns("CODIGO").Index, r).Value

                            For ixx = 1 To UBound(PromoDescto(x).Codigos)
                                If CodArt = PromoDescto(x).Codigos(ixx) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, r).Value = "" Then

                                        Grid.Item(Grid.Columns("%DESCTO").Index, r).Value = txtDescuentoGeneral.Valor
                                        Call CalculosXPrecio(r)

                                    End If
                                End If
                            Next
                        Next
                    End If
                    ' Each discount promotion is applied once, even if its note type appears more
                    ' than once in Doctos.
                    Exit For
                End If
            Next
        Next
    End Sub

#End Region

End Class
