' Recalculates promotional pricing on the invoice grid each time it runs, applying three kinds of
' promotion in a fixed order: quantity offers from PromoPart, price-list switches from
' PromoPrecio, and percentage discounts from PromoDescto. A promotion counts only when NotaActual
' appears in its Doctos list. Its threshold is checked against the total quantity of grid rows
' whose code is in its Codigos. Offer rows get POLITICA "$" and rows given a promotional price
' list or discount get "P", and each later pass only touches rows whose POLITICA is still empty,
' so earlier passes take precedence. Offer savings are posted as separate lines through
' CreaDescuento, and changed prices or discounts are followed by CalculosXPrecio on the row.
Imports ClassLibrary1
Imports System.Drawing.Printing
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

#Region "Cambio Precio Status"

    ''' <summary>
    ''' The promotion arrays and their Codigos and Doctos lists are read from index 1, so slot 0 of
    ''' each is never consulted.
    ''' </summary>
    Private Sub PoliticasPartidas()

        Dim vCantidad As Double
        Dim Codigo As String
        Dim g As Integer, i As Integer, Y As Integer, X As Integer
        Dim YYY As Double, IIII As Double
        Dim DescParaCalculo As Double
        Dim PIEPS As Double, PIVA As Double, CantidadVendida As Double, TotalPartida As Double
        Dim MontoTotalPartida As Double, PromedioPartida As Double, MontoOferta As Double, MontoDescuento As Double
        Dim MontoDescuentoTotal As Double, PorcentajeDescuento As Double
        ' Nothing runs unless the PROMOCIONESFACT setting in the DATOS section of Conf.ini
        ' evaluates to True.
        If ObtenerDatosIni(AppPath & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then Exit Sub
        ' An upper bound of 0 means an array holds only the unused slot 0, so with all three empty
        ' there is nothing to apply.
        If UBound(PromoPart) = 0 And UBound(PromoPrecio) = 0 And UBound(PromoDescto) = 0 Then Exit Sub

        ' Counters are rebuilt from the current grid on every run; without this reset, quantities
        ' and amounts from earlier calls would keep adding up.
        For X = 1 To UBound(PromoPart)
            PromoPart(X).Acumulados = 0
            PromoPart(X).MontoReal = 0
            PromoPart(X).HayPromocion = False
        Next
        ' Discount lines are generated again below, so any from a previous run are dropped first.
        gridDescuento.Rows.Clear()
        For g = 0 To Grid.Rows.Count - 1
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
            vCantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, g).Value
            TotalPartida = Grid.Item(Grid.Columns("TOTAL").Index, g).Value
            PIEPS = Grid.Item(Grid.Columns("%IEPS").Index, g).Value
            PIVA = Grid.Item(Grid.Columns("%IVA").Index, g).Value
            ' Clearing these markers lets every row compete for promotions again, since the later
            ' passes treat an empty POLITICA as a free row; a row tagged in an earlier run is
            ' re-evaluated from scratch.
            Grid.Item(Grid.Columns("POLITICA").Index, g).Value = ""
            Grid.Item(Grid.Columns("CP").Index, g).Value = ""
            Grid.Item(Grid.Columns("CUANTOS").Index, g).Value = ""
            Grid.Item(Grid.Columns("PP").Index, g).Value = ""
            ' A row adds its quantity and total to every offer that lists its code, not just the
            ' first; the Exit For only stops scanning one offer's code list. The IEPS and IVA
            ' rates kept are those of the last matching row.
            For X = 1 To UBound(PromoPart)
                For Y = 1 To UBound(PromoPart(X).Codigos)
                    If Codigo = CType(PromoPart(X).Codigos(Y), String) Then
                        PromoPart(X).Acumulados += vCantidad
                        PromoPart(X).MontoReal = PromoPart(X).MontoReal + TotalPartida
                        PromoPart(X).PIEPS = PIEPS
                        PromoPart(X).PIVA = PIVA
                        Exit For
                    End If
                Next
            Next
        Next
        MontoDescuentoTotal = 0
        For X = 1 To UBound(PromoPart)
            For Y = 1 To UBound(PromoPart(X).Doctos)
                ' An offer applies only when the current document is among its Doctos; the Exit
                ' For at the end applies it once even if that entry is listed twice.
                If PromoPart(X).Doctos(Y) = NotaActual Then
' Jumped back to once a MINPZAS set is complete, so the discount, average and quota YYY are
' recomputed from the current accumulators and rows not yet marked "$" can fill a new set.
Reinicia:
                    MontoDescuento = 0
                    DescParaCalculo = 0
                    If PromoPart(X).Acumulados >= PromoPart(X).Cantidad Then
                        Select Case PromoPart(X).SeAplica
                            ' MAYOR gives every unit PrecioOferta. E.g. 12 units worth 1,200 with
                            ' PrecioOferta 90 give MontoDescuento 1,200 - 1,080 = 120.
                            Case "MAYOR"
                                MontoOferta = PromoPart(X).PrecioOferta
                                CantidadVendida = PromoPart(X).Acumulados
                                MontoTotalPartida = CantidadVendida * PromoPart(X).PrecioOferta
                                MontoDescuento = PromoPart(X).MontoReal - (MontoOferta * PromoPart(X).Acumulados)
                            Case Else
                                ' Other rules price complete sets of Cantidad units at
                                ' PrecioOferta per set. E.g. 7 units worth 700, Cantidad 3,
                                ' PrecioOferta 250: average 100, 7 \ 3 = 2 sets, offer total 500,
                                ' MontoDescuento 100 * 3 * 2 - 500 = 100; the leftover unit keeps
                                ' its price.
                                MontoOferta = PromoPart(X).MontoReal / PromoPart(X).Acumulados
                                CantidadVendida = PromoPart(X).Acumulados \ PromoPart(X).Cantidad
                                MontoTotalPartida = CantidadVendida * PromoPart(X).PrecioOferta
                                MontoDescuento = ((MontoOferta * PromoPart(X).Cantidad) * CantidadVendida) - MontoTotalPartida
                        End Select
                        ' Average unit price after the saving; with the numbers above, (700 - 100)
                        ' / 7 ≈ 85.71.
                        PromedioPartida = ((PromoPart(X).MontoReal - MontoDescuento) / PromoPart(X).Acumulados)
                        PromoPart(X).PrecioPromedio = PromedioPartida
                        PromoPart(X).HayPromocion = True
                        ' YYY is the number of pieces still needed to complete the current set;
                        ' matching rows consume it in grid order.
                        YYY = PromoPart(X).Cantidad
                        For g = 0 To Grid.Rows.Count - 1
                            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
                            vCantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, g).Value
                            ' Rows already claimed by an earlier offer, or by this one before a
                            ' restart, are skipped so a row is not claimed by two offers.
                            If Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "$" Then
                                GoTo Siguiente1
                            End If
                            For i = 1 To UBound(PromoPart(X).Codigos)
                                Select Case PromoPart(X).SeAplica
                                    Case "MINPZAS"
                                        If Codigo = CType(PromoPart(X).Codigos(i), String) And PromoPart(X).Acumulados >= PromoPart(X).Cantidad Then
                                            ' The whole row fits in what is left of the set: all
                                            ' its pieces take the per-piece set price PrecioOferta
                                            ' / Cantidad, and the quota shrinks by the row's
                                            ' quantity.
                                            If YYY > vCantidad Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, g).Value = PromoPart(X).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, g).Value = vCantidad
                                                Grid.Item(Grid.Columns("PP").Index, g).Value = PromoPart(X).PrecioOferta / PromoPart(X).Cantidad
                                                YYY = YYY - vCantidad
                                            ElseIf YYY < vCantidad And YYY > 0 Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, g).Value = PromoPart(X).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, g).Value = YYY
                                                Grid.Item(Grid.Columns("PP").Index, g).Value = (((PromoPart(X).PrecioOferta / PromoPart(X).Cantidad) * YYY) + ((vCantidad - YYY) * Grid.Item(Grid.Columns("PRECIO").Index, g).Value)) / vCantidad
                                                YYY = 0
                                                ' When the set is complete and later offers exist,
                                                ' RestaTodasPromociones is called with the code, set
                                                ' size and row price, the pending discount is
                                                ' posted, and this offer is evaluated again; for the
                                                ' last offer no restart happens and its discount is
                                                ' posted after the row loop.
                                                If X < UBound(PromoPart) Then
                                                    RestaTodasPromociones(Codigo, PromoPart(X).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, g).Value)
                                                    If MontoDescuento > 0 Then
                                                        Call CreaDescuento(PromoPart(X).Clave, PromoPart(X).PIEPS, PromoPart(X).PIVA, MontoDescuento)
                                                        MontoDescuento = 0
                                                    End If
                                                    GoTo Reinicia
                                                End If
                                            ElseIf YYY = vCantidad Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, g).Value = PromoPart(X).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, g).Value = vCantidad
                                                Grid.Item(Grid.Columns("PP").Index, g).Value = PromoPart(X).PrecioOferta / PromoPart(X).Cantidad
                                                YYY = 0
                                                If X < UBound(PromoPart) Then
                                                    RestaTodasPromociones(Codigo, PromoPart(X).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, g).Value)
                                                    If MontoDescuento > 0 Then
                                                        Call CreaDescuento(PromoPart(X).Clave, PromoPart(X).PIEPS, PromoPart(X).PIVA, MontoDescuento)
                                                        MontoDescuento = 0
                                                    End If
                                                    GoTo Reinicia
                                                End If
                                            End If
                                            ' This keeps the average stored above for MINPZAS
                                            ' whenever a code matches.
                                            PromoPart(X).PrecioPromedio = PromedioPartida
                                        End If
                                    ' MAYOR marks every matching row at PrecioOferta per unit; the
                                    ' whole discount is posted at the first matching row and then
                                    ' zeroed so it is not posted a second time after the loop.
                                    Case "MAYOR"
                                        If Codigo = CType(PromoPart(X).Codigos(i), String) Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "$"
                                            Grid.Item(Grid.Columns("CP").Index, g).Value = PromoPart(X).Clave
                                            Grid.Item(Grid.Columns("CUANTOS").Index, g).Value = vCantidad
                                            Grid.Item(Grid.Columns("PP").Index, g).Value = PromoPart(X).PrecioOferta
                                            If MontoDescuento > 0 Then
                                                Call CreaDescuento(PromoPart(X).Clave, PromoPart(X).PIEPS, PromoPart(X).PIVA, MontoDescuento)
                                                MontoDescuento = 0
                                            End If
                                        End If
                                    ' SIEMPRE marks matching rows at the per-piece set price but
                                    ' posts nothing here; its discount is posted after the row
                                    ' loop.
                                    Case "SIEMPRE"
                                        If Codigo = CType(PromoPart(X).Codigos(i), String) Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "$"
                                            Grid.Item(Grid.Columns("CP").Index, g).Value = PromoPart(X).Clave
                                            Grid.Item(Grid.Columns("CUANTOS").Index, g).Value = vCantidad
                                            Grid.Item(Grid.Columns("PP").Index, g).Value = PromoPart(X).PrecioOferta / PromoPart(X).Cantidad
                                        End If
                                End Select
                            Next
Siguiente1:
                        Next g
                    End If
                    MontoDescuentoTotal = MontoDescuentoTotal + MontoDescuento
                    ' Posts whatever discount was not already posted inside the row loop; when the
                    ' threshold was not met MontoDescuento is still 0 and nothing is posted.
                    If MontoDescuento > 0 Then
                        Call CreaDescuento(PromoPart(X).Clave, PromoPart(X).PIEPS, PromoPart(X).PIVA, MontoDescuento)
                    End If
                    Exit For
                End If
            Next
        Next

        ' The discount grid is shown only when at least one discount line exists after the offer
        ' pass.
        If gridDescuento.Rows.Count >= 1 Then
            gridDescuento.Visible = True
        Else
            gridDescuento.Visible = False
        End If

        ' Second pass, price-list promotions: counted the same way as the offers, but by quantity
        ' only.
        For X = 1 To UBound(PromoPrecio)
            PromoPrecio(X).Acumulados = 0
        Next
        For g = 0 To Grid.Rows.Count - 1
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
            vCantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, g).Value
            For X = 1 To UBound(PromoPrecio)
                For Y = 1 To UBound(PromoPrecio(X).Codigos)
                    If Codigo = CType(PromoPrecio(X).Codigos(Y), String) Then
                        PromoPrecio(X).Acumulados = PromoPrecio(X).Acumulados + vCantidad
                        Exit For
                    End If
                Next
            Next
        Next

        For X = 1 To UBound(PromoPrecio)
            For Y = 1 To UBound(PromoPrecio(X).Doctos)
                If PromoPrecio(X).Doctos(Y) = NotaActual Then
                    MontoDescuento = 0
                    DescParaCalculo = 0
                    ' When the threshold is met, free rows of listed codes switch to the
                    ' promotion's price list; otherwise they are set back to the list in
                    ' PrecioActual, which undoes a switch made by an earlier run now that POLITICA
                    ' has been cleared.
                    If PromoPrecio(X).Acumulados >= PromoPrecio(X).Cantidad Then
                        IIII = PromoPrecio(X).ListaPrecios
                        For g = 0 To Grid.Rows.Count - 1
                            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
                            For i = 1 To UBound(PromoPrecio(X).Codigos)
                                If Codigo = CType(PromoPrecio(X).Codigos(i), String) Then
                                    ' Only rows not claimed by an offer are repriced; a row that
                                    ' gets the new price is tagged "P" so the discount pass leaves
                                    ' it alone.
                                    If Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "" Then
                                        Dim oConexion As New clsConexiones.clsConexiones
                                        Dim Conn As New SqlConnection
                                        oConexion.Conexion(Conn)
                                        Dim dtPrecio As New DataTable
                                        ' Str gives a leading space for positive numbers, which
                                        ' Trim removes, so list 2 selects column PRECIO2. Quotes
                                        ' in the code are doubled to keep it inside the SQL
                                        ' literal. A code missing from INVENTARIO leaves the row
                                        ' untouched.
                                        dtPrecio = oConexion.LeerSQL("SELECT PRECIO" & Trim(Str(PromoPrecio(X).ListaPrecios)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", Conn)
                                        If dtPrecio.Rows.Count > 0 Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "P"
                                            Grid.Item(Grid.Columns("PRECIO").Index, g).Value = dtPrecio(0)(0)
                                            Call CalculosXPrecio(g)
                                        End If
                                        ' A new connection is opened and closed for each row
                                        ' repriced here.
                                        Conn.Close()
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                    Else
                        For g = 0 To Grid.Rows.Count - 1
                            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
                            For i = 1 To UBound(PromoPrecio(X).Codigos)
                                If Codigo = CType(PromoPrecio(X).Codigos(i), String) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "" Then
                                        Dim oConexion As New clsConexiones.clsConexiones
                                        Dim Conn As New SqlConnection
                                        oConexion.Conexion(Conn)
                                        Dim dtPrecio As New DataTable
                                        dtPrecio = oConexion.LeerSQL("SELECT PRECIO" & Trim(Str(PrecioActual)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", Conn)
                                        If dtPrecio.Rows.Count > 0 Then
                                            ' POLITICA stays empty here, so the row remains open
                                            ' to the percentage-discount pass.
                                            Grid.Item(Grid.Columns("POLITICA").Index, g).Value = ""
                                            Grid.Item(Grid.Columns("PRECIO").Index, g).Value = dtPrecio(0)(0)
                                            Call CalculosXPrecio(g)
                                        End If
                                        Conn.Close()
                                    End If
                                End If
                            Next
                        Next
                    End If
                    Exit For
                End If
            Next
        Next

        ' Third pass, percentage discounts: counted like the price-list promotions.
        For X = 1 To UBound(PromoDescto)
            PromoDescto(X).Acumulados = 0
        Next
        For g = 0 To Grid.Rows.Count - 1
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
            vCantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, g).Value
            For X = 1 To UBound(PromoDescto)
                For Y = 1 To UBound(PromoDescto(X).Codigos)
                    If Codigo = CType(PromoDescto(X).Codigos(Y), String) Then
                        PromoDescto(X).Acumulados = PromoDescto(X).Acumulados + vCantidad
                        Exit For
                    End If
                Next
            Next
        Next

        For X = 1 To UBound(PromoDescto)
            For Y = 1 To UBound(PromoDescto(X).Doctos)
                If PromoDescto(X).Doctos(Y) = NotaActual Then
                    MontoDescuento = 0
                    DescParaCalculo = 0
                    ' When the threshold is met, each free row of a listed code gets PDescto as
                    ' its %DESCTO and is tagged "P"; rows tagged by the offer or price-list passes
                    ' keep their own pricing.
                    If PromoDescto(X).Acumulados >= PromoDescto(X).Cantidad Then
                        PorcentajeDescuento = PromoDescto(X).PDescto
                        For g = 0 To Grid.Rows.Count - 1
                            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
                            For i = 1 To UBound(PromoDescto(X).Codigos)
                                If Codigo = CType(PromoDescto(X).Codigos(i), String) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "" Then
                                        Grid.Item(Grid.Columns("%DESCTO").Index, g).Value = PorcentajeDescuento
                                        Call CalculosXPrecio(g)
                                        Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "P"
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                    Else
                        ' Below the threshold, free rows of listed codes fall back to the general
                        ' discount in txtDescuentoGeneral, replacing any promotional percentage
                        ' left from an earlier run.
                        For g = 0 To Grid.Rows.Count - 1
                            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, g).Value
                            For i = 1 To UBound(PromoDescto(X).Codigos)
                                If Codigo = CType(PromoDescto(X).Codigos(i), String) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, g).Value = "" Then
                                        Grid.Item(Grid.Columns("%DESCTO").Index, g).Value = txtDescuentoGeneral.Valor
                                        Call CalculosXPrecio(g)
                                    End If
                                End If
                            Next
                        Next
                    End If
                    Exit For
                End If
            Next
        Next

    End Sub


#End Region

End Class
