' Applies the promotions held in the PromoPart, PromoPrecio and PromoDescto arrays to the lines of
' the document grid, in three passes that run in a fixed order. The first pass clears each line's
' promotion marks and totals quantities and amounts per bundle promotion. It then marks qualifying
' lines with "$", the promotion key, the units covered and the promotional unit price, and posts
' money savings through CreaDescuento into gridDescuento. The second pass reprices lines from an
' inventory price list and the third sets a line discount percentage; each marks the lines it
' changes with "P" and calls CalculosXPrecio on them. Later passes touch only lines whose POLITICA
' is still empty, and a promotion takes effect only when NotaActual appears in its Doctos list.
Imports clsConexiones.clsConexiones
Imports clsFiltroVistas.clsFiltroVistas.eAccion
Imports clsFiltroVistas.clsFiltroVistas
Imports clsAccesos.clsAccesos
Imports clsAccesos.clsAccesos.eTipoPermiso
Imports clsMensaje.clsMensaje
Imports clsMensaje.clsMensaje.eTipoPregunta
Imports clsMensaje.clsMensaje.eTipoMsg
Imports clsProcedures.clsProcedures
Imports clsInventario.clsInventario
Imports clsInventario.clsInventario.eTipoMovInv
Imports clsCalculos.clsCalculos
Imports clsClientes.clsClientes
Imports clsCrearTablas.clsCrearTablas
Imports clsDocto.clsDocto
Imports clsDocto.clsDocto.eAccionDocto
Imports clsDocto.clsDocto.eTipoDocto
Imports clsDocto.clsDocto.eProcConsultaDocto
Imports ReportesImpresiones.clsReportes
Imports ReportesImpresiones.clsReportes.eTipoReporte
Imports System.Data.SqlClient
Imports clsProcedures
Imports clsTermica80.clsTermica80


Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds all promotion marks from the current grid each time it runs. The promotion arrays
    ''' are used from index 1 onward.
    ''' </summary>
    Private Sub PoliticasPartidas()
        Dim cantidad As Double, CodigoViejo As String, descbs As Double, ded As Integer, p As Integer
        Dim partesmultiplo As Double, montoxmultiplo As Double, montoMayor As Double, descuento As Double, descuentopart As Double
        Dim multiplos As Double, precioof As Double, fila As Integer, desctogral As Double
        Dim i As Integer, porcDescto As Double

        ' When the PROMOCIONESFACT setting in Conf.ini is false, nothing is changed, not even the
        ' existing marks on the lines.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then
            Exit Sub
        End If

        ' Index 0 of each promotion array is unused, so an upper bound of 0 in all three means no
        ' promotions are loaded and the grid is left as it is.
        If UBound(PromoPart) = 0 And UBound(PromoPrecio) = 0 And UBound(PromoDescto) = 0 Then
            Exit Sub
        End If

        ' Counters from an earlier run are zeroed so the totals reflect only the current grid
        ' contents.
        For p = 1 To UBound(PromoPart)
            PromoPart(p).Acumulados = 0
            PromoPart(p).MontoReal = 0
            PromoPart(p).HayPromocion = False
        Next
        ' The discount lines are rebuilt by this run through CreaDescuento, so the old ones are
        ' removed first.
        Me.gridDescuento.Rows.Clear()


        ' Every line's promotion marks are cleared before any pass runs, so the empty-POLITICA
        ' tests below start with all lines unclaimed.
        For fila = 0 To Grid.Rows.Count - 1
            CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
            cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, fila).Value
            montoxmultiplo = Grid.Item(Grid.Columns("TOTAL").Index, fila).Value
            ' The %IEPS and %IVA rates are held in these reused variables only so they can be
            ' copied into the matching promotions.
            partesmultiplo = Grid.Item(Grid.Columns("%IEPS").Index, fila).Value
            multiplos = Grid.Item(Grid.Columns("%IVA").Index, fila).Value
            Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = ""
            Grid.Item(Grid.Columns("CP").Index, fila).Value = ""
            Grid.Item(Grid.Columns("CUANTOS").Index, fila).Value = ""
            Grid.Item(Grid.Columns("PP").Index, fila).Value = ""


            'acumulo los codigos
            For p = 1 To UBound(PromoPart)
                ' Exit For leaves only this code list, so a product listed in several bundle
                ' promotions adds its quantity and TOTAL to each of them; PIEPS and PIVA end up
                ' holding the rates of the last matching line.
                For ded = 1 To UBound(PromoPart(p).Codigos)
                    If CodigoViejo = PromoPart(p).Codigos(ded) Then
                        PromoPart(p).Acumulados += cantidad
                        PromoPart(p).MontoReal += montoxmultiplo
                        PromoPart(p).PIEPS = partesmultiplo
                        PromoPart(p).PIVA = multiplos
                        Exit For
                    End If
                Next
            Next

        Next

        'creo el listado de descuentos por partida
        descbs = 0
        'reviso si paso a alguien
        For p = 1 To UBound(PromoPart)
            ' Exit For further down stops a repeated NotaActual entry in Doctos from applying the
            ' same promotion twice.
            For ded = 1 To UBound(PromoPart(p).Doctos)
                If PromoPart(p).Doctos(ded) = NotaActual Then
                    ' The Do loop runs once and leaves through Exit Do, unless a MINPZAS line
                    ' below restarts it with Continue Do to recompute this same promotion.
                    Do While True
                        descuentopart = 0
                        descuento = 0
                        ' Below the required quantity nothing is marked and descuento stays 0, so
                        ' no discount line is created.
                        If PromoPart(p).Acumulados >= PromoPart(p).Cantidad Then
                            If PromoPart(p).SeAplica = "MAYOR" Then
                                'calculo si aplica descuento
                                precioof = PromoPart(p).PrecioOferta
                                ' For MAYOR every accumulated unit is charged the offer price.
                                ' Example: 5 units with a real amount of 600 and PrecioOferta 100
                                ' give a saving of 600 - 100*5 = 100.
                                multiplos = PromoPart(p).Acumulados
                                montoMayor = multiplos * PromoPart(p).PrecioOferta 'Lo que se va a pagar
                                descuento = PromoPart(p).MontoReal - precioof * PromoPart(p).Acumulados 'Lo que me voy a ahorrar
                            Else
                                ' Otherwise PrecioOferta is the price of a pack of Cantidad units,
                                ' and only whole packs count. Example: Cantidad 3, PrecioOferta
                                ' 100, 7 units worth 280 give an average of 40 and 7\3 = 2 packs;
                                ' 200 is paid for packs worth 40*3*2 = 240, a saving of 40.
                                precioof = PromoPart(p).MontoReal / PromoPart(p).Acumulados
                                multiplos = PromoPart(p).Acumulados \ PromoPart(p).Cantidad
                                montoMayor = multiplos * PromoPart(p).PrecioOferta
                                descuento = (precioof * PromoPart(p).Cantidad * multiplos) - montoMayor
                            End If
                            ' Average net unit price after the saving; with the example above,
                            ' (280 - 40) / 7 is about 34.29.
                            desctogral = (PromoPart(p).MontoReal - descuento) / PromoPart(p).Acumulados
                            PromoPart(p).PrecioPromedio = desctogral
                            PromoPart(p).HayPromocion = True
                            ' descuentopart is reused as the count of units still to be marked,
                            ' starting at one pack.
                            descuentopart = PromoPart(p).Cantidad
                            For fila = 0 To Grid.Rows.Count - 1
                                CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
                                cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, fila).Value
                                ' Lines already marked "$" by this or an earlier bundle promotion
                                ' are skipped, so this pass never claims a line twice.
                                If Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "$" Then
                                    Continue For
                                End If
                                'paso los codigos a venta
                                For i = 1 To UBound(PromoPart(p).Codigos)
                                    ' MINPZAS marks lines in grid order until one pack's worth of
                                    ' units is covered.
                                    If PromoPart(p).SeAplica = "MINPZAS" Then
                                        If CodigoViejo = PromoPart(p).Codigos(i) And PromoPart(p).Acumulados >= PromoPart(p).Cantidad Then
                                            ' The whole line fits within the remaining pack units,
                                            ' so all of its units get the offer unit price and the
                                            ' remainder shrinks.
                                            If descuentopart > cantidad Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, fila).Value = PromoPart(p).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, fila).Value = cantidad
                                                Grid.Item(Grid.Columns("PP").Index, fila).Value = PromoPart(p).PrecioOferta / PromoPart(p).Cantidad
                                                descuentopart -= cantidad
                                            ElseIf descuentopart < cantidad And descuentopart > 0 Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, fila).Value = PromoPart(p).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, fila).Value = descuentopart
                                                Grid.Item(Grid.Columns("PP").Index, fila).Value = (PromoPart(p).PrecioOferta / PromoPart(p).Cantidad * descuentopart + ((cantidad - descuentopart) * Grid.Item(Grid.Columns("PRECIO").Index, fila).Value)) / cantidad
                                                descuentopart = 0
                                                ' When this is not the last bundle promotion,
                                                ' RestaTodasPromociones is called with the line's
                                                ' code, the pack size and the price. Any pending
                                                ' saving is posted once, and the Do loop then
                                                ' restarts this promotion from its current values.
                                                If p < UBound(PromoPart) Then
                                                    RestaTodasPromociones(CodigoViejo, PromoPart(p).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, fila).Value)
                                                    If descuento > 0 Then
                                                        CreaDescuento(PromoPart(p).Clave, PromoPart(p).PIEPS, PromoPart(p).PIVA, descuento)
                                                        descuento = 0
                                                    End If
                                                    Continue Do
                                                End If
                                            ElseIf descuentopart = cantidad Then
                                                Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "$"
                                                Grid.Item(Grid.Columns("CP").Index, fila).Value = PromoPart(p).Clave
                                                Grid.Item(Grid.Columns("CUANTOS").Index, fila).Value = cantidad
                                                Grid.Item(Grid.Columns("PP").Index, fila).Value = PromoPart(p).PrecioOferta / PromoPart(p).Cantidad
                                                descuentopart = 0
                                                ' Same follow-up as in the partial case:
                                                ' RestaTodasPromociones is called, the pending
                                                ' saving is posted once, and the promotion is
                                                ' recomputed.
                                                If p < UBound(PromoPart) Then
                                                    RestaTodasPromociones(CodigoViejo, PromoPart(p).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, fila).Value)
                                                    If descuento > 0 Then
                                                        CreaDescuento(PromoPart(p).Clave, PromoPart(p).PIEPS, PromoPart(p).PIVA, descuento)
                                                        descuento = 0
                                                    End If
                                                    Continue Do
                                                End If
                                            End If
                                            ' This is reached only when no restart happened, and
                                            ' it keeps the average set at the top.
                                            PromoPart(p).PrecioPromedio = desctogral
                                        End If
                                    ElseIf PromoPart(p).SeAplica = "MAYOR" Then
                                        ' MAYOR marks every matching line in full, with
                                        ' PrecioOferta as the unit price. The whole saving is
                                        ' posted on the first matching line and then zeroed, so
                                        ' later lines and the step after the loop do not post it
                                        ' again.
                                        If CodigoViejo = PromoPart(p).Codigos(i) Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "$"
                                            Grid.Item(Grid.Columns("CP").Index, fila).Value = PromoPart(p).Clave
                                            Grid.Item(Grid.Columns("CUANTOS").Index, fila).Value = cantidad
                                            Grid.Item(Grid.Columns("PP").Index, fila).Value = PromoPart(p).PrecioOferta
                                            If descuento > 0 Then
                                                CreaDescuento(PromoPart(p).Clave, PromoPart(p).PIEPS, PromoPart(p).PIVA, descuento)
                                                descuento = 0
                                            End If
                                        End If
                                    ElseIf PromoPart(p).SeAplica = "SIEMPRE" Then
                                        ' SIEMPRE marks every matching line in full at the
                                        ' per-unit pack price, without counting packs, but only
                                        ' once the quantity threshold above is reached; its saving
                                        ' is posted after the loop.
                                        If CodigoViejo = PromoPart(p).Codigos(i) Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "$"
                                            Grid.Item(Grid.Columns("CP").Index, fila).Value = PromoPart(p).Clave
                                            Grid.Item(Grid.Columns("CUANTOS").Index, fila).Value = cantidad
                                            Grid.Item(Grid.Columns("PP").Index, fila).Value = PromoPart(p).PrecioOferta / PromoPart(p).Cantidad
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Exit Do
                    Loop
                    ' Any saving not yet posted inside the loop is added to descbs and posted as
                    ' one discount line. This covers SIEMPRE, and MINPZAS when no restart
                    ' happened.
                    descbs += descuento
                    If descuento > 0 Then CreaDescuento(PromoPart(p).Clave, PromoPart(p).PIEPS, PromoPart(p).PIVA, descuento)
                    Exit For
                End If
            Next
        Next

        'mostrar el grid
        If gridDescuento.Rows.Count >= 1 Then
            ' The discount grid is shown only while it holds at least one row.
            gridDescuento.Visible = True
        Else
            gridDescuento.Visible = False
        End If

        'terminar de revisar las promociones de precios
        For p = 1 To UBound(PromoPrecio)
            ' Price-list promotions are recounted from zero; unlike bundle promotions, they track
            ' only quantity and not amount.
            PromoPrecio(p).Acumulados = 0
        Next
        'acumulo
        For fila = 0 To Grid.Rows.Count - 1
            'buscar el lugar donde se va a acumular
            CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
            cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, fila).Value
            ' A code listed in several price-list promotions adds its quantity to each of them.
            For i = 1 To UBound(PromoPrecio)
                For p = 1 To UBound(PromoPrecio(i).Codigos)
                    If CodigoViejo = PromoPrecio(i).Codigos(p) Then
                        PromoPrecio(i).Acumulados += cantidad
                        Exit For
                    End If
                Next
            Next
        Next
        'hago los cambios
        For i = 1 To UBound(PromoPrecio)
            For ded = 1 To UBound(PromoPrecio(i).Doctos)
                If PromoPrecio(i).Doctos(ded) = NotaActual Then
                    descuento = 0
                    descuentopart = 0
                    ' Reaching the quantity moves matching unclaimed lines to the promotion's
                    ' price list; falling short puts them back on the document's current list,
                    ' PrecioActual.
                    If PromoPrecio(i).Acumulados >= PromoPrecio(i).Cantidad Then
                        partesmultiplo = PromoPrecio(i).ListaPrecios
                        For fila = 0 To Grid.Rows.Count - 1
                            CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
                            For p = 1 To UBound(PromoPrecio(i).Codigos)
                                If CodigoViejo = PromoPrecio(i).Codigos(p) Then
                                    ' Only lines not claimed by the bundle pass or by an earlier
                                    ' price-list promotion are repriced, so the first qualifying
                                    ' promotion in array order wins.
                                    If Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "" Then
                                        'busco el precio
                                        Dim Precios As New clsConexiones.clsConexiones
                                        Dim conPrecios As New SqlClient.SqlConnection
                                        Precios.Conexion(conPrecios)
                                        Dim dtaPrecios As New DataTable
                                        ' The price column name is built from the list number, so
                                        ' list 2 reads PRECIO2. Single quotes in the code are
                                        ' doubled for the SQL literal, and a separate connection
                                        ' is set up and closed for each line repriced.
                                        dtaPrecios = Precios.LeerSQL("SELECT PRECIO" & Trim(Str(PromoPrecio(i).ListaPrecios)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(CodigoViejo, "'", "''") & "'", conPrecios)
                                        ' If the product is not found in INVENTARIO, the line
                                        ' keeps its price and stays unmarked, which leaves it free
                                        ' for later promotions.
                                        If dtaPrecios.Rows.Count > 0 Then
                                            ' The "P" mark keeps later price-list promotions and
                                            ' the discount pass below from changing this line.
                                            Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "P"
                                            Grid.Item(Grid.Columns("PRECIO").Index, fila).Value = dtaPrecios(0).Item(0)
                                            CalculosXPrecio(fila)
                                        End If
                                        conPrecios.Close()
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                    Else
                        For fila = 0 To Grid.Rows.Count - 1
                            CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
                            For p = 1 To UBound(PromoPrecio(i).Codigos)
                                If CodigoViejo = PromoPrecio(i).Codigos(p) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "" Then
                                        'busco el precio
                                        Dim Precios As New clsConexiones.clsConexiones
                                        Dim conPrecios As New SqlClient.SqlConnection
                                        Precios.Conexion(conPrecios)
                                        Dim dtaPrecios As New DataTable
                                        dtaPrecios = Precios.LeerSQL("SELECT PRECIO" & Trim(Str(PrecioActual)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(CodigoViejo, "'", "''") & "'", conPrecios)
                                        If dtaPrecios.Rows.Count > 0 Then
                                            ' POLITICA stays empty here, so a reverted line can
                                            ' still be taken by a later price-list or discount
                                            ' promotion.
                                            Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = ""
                                            Grid.Item(Grid.Columns("PRECIO").Index, fila).Value = dtaPrecios(0).Item(0)
                                            CalculosXPrecio(fila)
                                        End If
                                        conPrecios.Close()
                                    End If
                                End If
                            Next
                        Next
                    End If
                    Exit For
                End If
            Next
        Next
        'termino de revisar las promo de descuento
        For p = 1 To UBound(PromoDescto)
            ' Discount-percentage promotions are counted by quantity in the same way as price-list
            ' promotions.
            PromoDescto(p).Acumulados = 0
        Next
        'acumulo
        For fila = 0 To Grid.Rows.Count - 1
            'buscar el lugar donde se va a acumular
            CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
            cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, fila).Value
            For i = 1 To UBound(PromoDescto)
                For p = 1 To UBound(PromoDescto(i).Codigos)
                    If CodigoViejo = PromoDescto(i).Codigos(p) Then
                        PromoDescto(i).Acumulados += cantidad
                        Exit For
                    End If
                Next
            Next
        Next
        'hago los cambios
        For i = 1 To UBound(PromoDescto)
            For ded = 1 To UBound(PromoDescto(i).Doctos)
                If PromoDescto(i).Doctos(ded) = NotaActual Then
                    descuento = 0
                    descuentopart = 0
                    ' Reaching the quantity sets PDescto as the line's discount percentage;
                    ' falling short restores the general discount from txtDescuentoGeneral.
                    If PromoDescto(i).Acumulados >= PromoDescto(i).Cantidad Then
                        porcDescto = PromoDescto(i).PDescto
                        For fila = 0 To Grid.Rows.Count - 1
                            CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
                            For p = 1 To UBound(PromoDescto(i).Codigos)
                                If CodigoViejo = PromoDescto(i).Codigos(p) Then
                                    ' Lines marked "P" by the price-list pass are skipped, so a
                                    ' price-list promotion takes precedence over a percentage
                                    ' promotion on the same product.
                                    If Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "" Then
                                        'busco el precio
                                        Grid.Item(Grid.Columns("%DESCTO").Index, fila).Value = porcDescto
                                        ' The percentage must already be in the cell when
                                        ' CalculosXPrecio runs for the line. Setting "P"
                                        ' afterwards stops later discount promotions from
                                        ' overriding it.
                                        CalculosXPrecio(fila)
                                        Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "P"
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                    Else
                        For fila = 0 To Grid.Rows.Count - 1
                            CodigoViejo = Grid.Item(Grid.Columns("CODIGO").Index, fila).Value
                            For p = 1 To UBound(PromoDescto(i).Codigos)
                                If CodigoViejo = PromoDescto(i).Codigos(p) Then
                                    If Grid.Item(Grid.Columns("POLITICA").Index, fila).Value = "" Then
                                        'busco el precio
                                        Grid.Item(Grid.Columns("%DESCTO").Index, fila).Value = txtDescuentoGeneral.Valor
                                        CalculosXPrecio(fila)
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


End Class
