' Applies three kinds of promotion, held in the PromoPart, PromoPrecio and PromoDescto arrays, to
' the rows of Grid for the current document NotaActual. Each pass first totals quantities per
' promotion over the rows whose CODIGO is in that promotion's Codigos list. It then acts only on
' promotions whose Doctos list includes NotaActual. Rows are claimed through the POLITICA cell:
' the first pass writes "$", the later passes write "P", and the later passes only touch rows
' where it is still empty, so the pass order decides which promotion wins a row. Bundle discounts
' become rows of gridDescuento through CreaDescuento.
Imports System.Data.SqlClient

Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

#Region "QUITAR"
    ''' <summary>
    ''' Recomputes promotions for the whole grid from scratch: it first clears the promotion cells
    ''' of every row and the discount grid, so it can be run again after lines change.
    ''' </summary>
    Private Sub PoliticasPartidas()
        ' The PROMOCIONESFACT key in Conf.ini switches the feature; a value that converts to False
        ' ends the method before any grid cell is touched.
        Dim bOK As Boolean = Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False))
        If bOK Then Exit Sub
        ' The promotion arrays are read from index 1, so an upper bound of 0 in all three means
        ' nothing is configured and the method exits.
        bOK = UBound(PromoPart) = 0 And UBound(PromoPrecio) = 0 And UBound(PromoDescto) = 0
        If bOK Then Exit Sub
        ' Accumulators from a previous run are cleared so that the totals below reflect only the
        ' grid as it is now.
        For i As Integer = 1 To UBound(PromoPart)
            PromoPart(i).Acumulados = 0.0#
            PromoPart(i).MontoReal = 0.0#
            PromoPart(i).HayPromocion = False
        Next
        gridDescuento.Rows.Clear()
        Dim ModeloActual As String
        Dim CantidadActual As Double
        ' Clears the promotion marks of every row and adds the row's quantity and amount to every
        ' bundle promotion that lists its code. Exit For leaves only the code list, so a code
        ' listed in several promotions counts toward each of them. PIEPS and PIVA keep the tax
        ' rates of the last matching row.
        For j As Integer = 0 To Grid.Rows.Count - 1
            ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
            CantidadActual = Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value
            Dim TotalActual As Double = Grid.Item(Grid.Columns("TOTAL").Index, j).Value
            Dim PIEPS As Double = Grid.Item(Grid.Columns("%IEPS").Index, j).Value
            Dim PIVA As Double = Grid.Item(Grid.Columns("%IVA").Index, j).Value
            Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "" : Grid.Item(Grid.Columns("CP").Index, j).Value = ""
            Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = "" : Grid.Item(Grid.Columns("PP").Index, j).Value = ""
            For i As Integer = 1 To UBound(PromoPart)
                For n As Integer = 1 To UBound(PromoPart(i).Codigos)
                    If ModeloActual = PromoPart(i).Codigos(n) Then
                        PromoPart(i).Acumulados += CantidadActual
                        PromoPart(i).MontoReal += TotalActual
                        PromoPart(i).PIEPS = PIEPS
                        PromoPart(i).PIVA = PIVA
                        Exit For
                    End If
                Next
            Next
        Next
        Dim DescuentoGral As Double = 0.0#
        Dim CantTot As Double, DescTot As Double, Abono As Double, Acum As Double
        ' Only promotions whose Doctos contain NotaActual are applied; the GoTo jumps to Salta
        ' when it is found and otherwise skips to Siguiente.
        For i As Integer = 1 To UBound(PromoPart)
            For n As Integer = 1 To UBound(PromoPart(i).Doctos)
                If PromoPart(i).Doctos(n) = NotaActual Then GoTo Salta
            Next
            GoTo Siguiente
Salta:
            ' The Do loop runs once per promotion, except when a MINPZAS bundle is closed on a row
            ' and a later promotion exists; there Continue Do evaluates the same promotion again
            ' after RestaTodasPromociones.
            Do While True
                CantTot = 0.0# : DescTot = 0.0#
                ' Below the Cantidad threshold nothing is marked and DescTot stays 0, so no
                ' discount row is created.
                If PromoPart(i).Acumulados >= PromoPart(i).Cantidad Then
                    ' MAYOR prices every accumulated piece at PrecioOferta, so the discount is the
                    ' real amount minus that price times the number of pieces.
                    If PromoPart(i).SeAplica = "MAYOR" Then
                        Acum = PromoPart(i).PrecioOferta
                        CantTot = PromoPart(i).Acumulados
                        Abono = CantTot * PromoPart(i).PrecioOferta
                        DescTot = PromoPart(i).MontoReal - Acum * PromoPart(i).Acumulados
                    Else
                        ' Other modes treat PrecioOferta as the price of a whole bundle of
                        ' Cantidad pieces. With Cantidad 3, PrecioOferta 250 and 7 pieces
                        ' totalling 700, the average is 100 and 7 \ 3 gives 2 bundles. Abono is
                        ' then 500 and DescTot is 100*3*2 - 500 = 100; the leftover piece keeps
                        ' its price.
                        Acum = PromoPart(i).MontoReal / PromoPart(i).Acumulados
                        CantTot = PromoPart(i).Acumulados \ PromoPart(i).Cantidad
                        Abono = CantTot * PromoPart(i).PrecioOferta
                        DescTot = Acum * PromoPart(i).Cantidad * CantTot - Abono
                    End If
                    ' PrecioPromedio spreads the discount over all accumulated pieces; in the
                    ' example above, (700 - 100) / 7 ≈ 85.71.
                    Dim PrecProm As Double = (PromoPart(i).MontoReal - DescTot) / PromoPart(i).Acumulados
                    PromoPart(i).PrecioPromedio = PrecProm
                    PromoPart(i).HayPromocion = True
                    ' Cuantos counts the pieces still to be tagged for one bundle; MINPZAS
                    ' consumes it row by row.
                    Dim Cuantos As Double = PromoPart(i).Cantidad
                    For j As Integer = 0 To Grid.Rows.Count - 1
                        ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                        CantidadActual = Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value
                        ' Rows already claimed by an earlier bundle promotion are left alone, so a
                        ' row never carries two "$" promotions.
                        If Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "$" Then Continue For
                        For n As Integer = 1 To UBound(PromoPart(i).Codigos)
                            If PromoPart(i).SeAplica = "MINPZAS" Then
                                If ModeloActual = PromoPart(i).Codigos(n) And PromoPart(i).Acumulados >= PromoPart(i).Cantidad Then
                                    ' A row smaller than the remaining need is tagged whole at the
                                    ' per-piece bundle price PrecioOferta / Cantidad, and its
                                    ' quantity is subtracted from Cuantos.
                                    If Cuantos > CantidadActual Then
                                        Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "$"
                                        Grid.Item(Grid.Columns("CP").Index, j).Value = PromoPart(i).Clave
                                        Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = CantidadActual
                                        Grid.Item(Grid.Columns("PP").Index, j).Value = PromoPart(i).PrecioOferta / PromoPart(i).Cantidad
                                        Cuantos -= CantidadActual
                                    ElseIf Cuantos < CantidadActual And Cuantos > 0 Then
                                        Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "$"
                                        Grid.Item(Grid.Columns("CP").Index, j).Value = PromoPart(i).Clave
                                        Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = Cuantos
                                        Grid.Item(Grid.Columns("PP").Index, j).Value = ((PromoPart(i).PrecioOferta / PromoPart(i).Cantidad) * Cuantos + (CantidadActual - Cuantos) * Grid.Item(Grid.Columns("PRECIO").Index, j).Value) / CantidadActual
                                        Cuantos = 0.0#
                                        ' Unless this is the last promotion, the bundle is closed
                                        ' here. RestaTodasPromociones gets the code, Cantidad and
                                        ' row price, any pending discount is written once and
                                        ' zeroed, and Continue Do restarts this promotion with
                                        ' CantTot and DescTot reset.
                                        If i < UBound(PromoPart) Then
                                            RestaTodasPromociones(ModeloActual, PromoPart(i).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, j).Value)
                                            If DescTot > 0.0# Then
                                                CreaDescuento(PromoPart(i).Clave, PromoPart(i).PIEPS, PromoPart(i).PIVA, DescTot)
                                                DescTot = 0.0#
                                            End If
                                            Continue Do
                                        End If
                                    ElseIf Cuantos = CantidadActual Then
                                        Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "$"
                                        Grid.Item(Grid.Columns("CP").Index, j).Value = PromoPart(i).Clave
                                        Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = CantidadActual
                                        Grid.Item(Grid.Columns("PP").Index, j).Value = PromoPart(i).PrecioOferta / PromoPart(i).Cantidad
                                        Cuantos = 0.0#
                                        If i < UBound(PromoPart) Then
                                            RestaTodasPromociones(ModeloActual, PromoPart(i).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, j).Value)
                                            If DescTot > 0.0# Then
                                                CreaDescuento(PromoPart(i).Clave, PromoPart(i).PIEPS, PromoPart(i).PIVA, DescTot)
                                                DescTot = 0.0#
                                            End If
                                            Continue Do
                                        End If
                                    End If
                                    ' Keeps the average set above.
                                    PromoPart(i).PrecioPromedio = PrecProm
                                End If
                            ElseIf PromoPart(i).SeAplica = "MAYOR" Then
                                ' MAYOR tags every matching row with PrecioOferta as its price.
                                ' The discount is written on the first tagged row and zeroed, so
                                ' it is not written a second time after the loop.
                                If ModeloActual = PromoPart(i).Codigos(n) Then
                                    Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "$"
                                    Grid.Item(Grid.Columns("CP").Index, j).Value = PromoPart(i).Clave
                                    Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = CantidadActual
                                    Grid.Item(Grid.Columns("PP").Index, j).Value = PromoPart(i).PrecioOferta
                                    If DescTot > 0.0# Then
                                        CreaDescuento(PromoPart(i).Clave, PromoPart(i).PIEPS, PromoPart(i).PIVA, DescTot)
                                        DescTot = 0.0#
                                    End If
                                End If
                            ElseIf PromoPart(i).SeAplica = "SIEMPRE" Then
                                ' SIEMPRE only tags rows with the per-piece bundle price; its
                                ' discount, if any, is written after the Do loop.
                                If ModeloActual = PromoPart(i).Codigos(n) Then
                                    Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "$"
                                    Grid.Item(Grid.Columns("CP").Index, j).Value = PromoPart(i).Clave
                                    Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = CantidadActual
                                    Grid.Item(Grid.Columns("PP").Index, j).Value = PromoPart(i).PrecioOferta / PromoPart(i).Cantidad
                                End If
                            End If
                        Next
                    Next
                    ' Both threshold branches leave the loop after a single pass unless Continue
                    ' Do was taken above.
                    Exit Do
                End If
                Exit Do
            Loop
            ' Any discount not yet written inside the loop is written here once, as for SIEMPRE or
            ' for MINPZAS on the last promotion; MAYOR has already zeroed it by this point.
            DescuentoGral += DescTot
            If DescTot > 0.0# Then
                CreaDescuento(PromoPart(i).Clave, PromoPart(i).PIEPS, PromoPart(i).PIVA, DescTot)
            End If
Siguiente:
        Next
        ' The discount grid is shown only when at least one discount row exists.
        If gridDescuento.Rows.Count >= 1 Then gridDescuento.Visible = True Else gridDescuento.Visible = False
        For i As Integer = 1 To UBound(PromoPrecio)
            PromoPrecio(i).Acumulados = 0.0#
        Next
        ' The second pass totals quantities for the price-list promotions, with the same rule that
        ' a code counts toward every promotion listing it.
        For j As Integer = 0 To Grid.Rows.Count - 1
            ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
            CantidadActual = Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value
            For i As Integer = 1 To UBound(PromoPrecio)
                For n As Integer = 1 To UBound(PromoPrecio(i).Codigos)
                    If ModeloActual = PromoPrecio(i).Codigos(n) Then
                        PromoPrecio(i).Acumulados += CantidadActual
                        Exit For
                    End If
                Next
            Next
        Next
        ' Uses the same NotaActual filter as the first pass, jumping to Salta2 or skipping to
        ' Siguiente2.
        For i As Integer = 1 To UBound(PromoPrecio)
            For n As Integer = 1 To UBound(PromoPrecio(i).Doctos)
                If PromoPrecio(i).Doctos(n) = NotaActual Then GoTo Salta2
            Next
            GoTo Siguiente2
Salta2:
            CantTot = 0.0# : DescTot = 0.0#
            ' When the threshold is met, each unclaimed matching row takes its price from the
            ' promotion's list in INVENTARIO and is marked "P". That mark keeps the row out of
            ' later price promotions and out of the discount pass.
            If PromoPrecio(i).Acumulados >= PromoPrecio(i).Cantidad Then
                Dim Lista As Double = PromoPrecio(i).ListaPrecios
                For j As Integer = 0 To Grid.Rows.Count - 1
                    ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                    For n As Integer = 1 To UBound(PromoPrecio(i).Codigos)
                        If ModeloActual = PromoPrecio(i).Codigos(n) Then
                            If Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "" Then
                                Dim SqlConex As New clsConexiones.clsConexiones
                                Dim Con5 As New SqlConnection
                                SqlConex.Conexion(Con5)
                                Dim DT5 As New DataTable
                                ' Str puts a leading space before a non-negative number, so Trim
                                ' is needed to build a column name such as PRECIO2. Doubling
                                ' apostrophes keeps a code that contains one inside the SQL
                                ' literal.
                                DT5 = SqlConex.LeerSQL("SELECT PRECIO" & Trim(Str(PromoPrecio(i).ListaPrecios)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(ModeloActual, "'", "''") & "'", Con5)
                                If DT5.Rows.Count > 0 Then
                                    Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "P"
                                    Grid.Item(Grid.Columns("PRECIO").Index, j).Value = DT5(0)(0)
                                    ' Runs after PRECIO is written, so the row is recalculated
                                    ' with the new price.
                                    CalculosXPrecio(j)
                                End If
                                Con5.Close()
                            End If
                            Exit For
                        End If
                    Next
                Next
            Else
                ' Below the threshold, unclaimed matching rows go back to the document's own list
                ' PrecioActual and POLITICA stays empty. This undoes a list price applied on an
                ' earlier run, because the first pass cleared the "P" mark.
                For j As Integer = 0 To Grid.Rows.Count - 1
                    ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                    For n As Integer = 1 To UBound(PromoPrecio(i).Codigos)
                        If ModeloActual = PromoPrecio(i).Codigos(n) Then
                            If Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "" Then
                                Dim SqlConex As New clsConexiones.clsConexiones
                                Dim Con5 As New SqlConnection
                                SqlConex.Conexion(Con5)
                                Dim DT5 As New DataTable
                                DT5 = SqlConex.LeerSQL("SELECT PRECIO" & Trim(Str(PrecioActual)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(ModeloActual, "'", "''") & "'", Con5)
                                If DT5.Rows.Count > 0 Then
                                    Grid.Item(Grid.Columns("POLITICA").Index, j).Value = ""
                                    Grid.Item(Grid.Columns("PRECIO").Index, j).Value = DT5(0)(0)
                                    CalculosXPrecio(j)
                                End If
                                Con5.Close()
                            End If
                        End If
                    Next
                Next
            End If
Siguiente2:
        Next
        ' The third pass repeats the accumulation for the percentage-discount promotions.
        For i As Integer = 1 To UBound(PromoDescto)
            PromoDescto(i).Acumulados = 0.0#
        Next
        For j As Integer = 0 To Grid.Rows.Count - 1
            ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
            CantidadActual = Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value
            For i As Integer = 1 To UBound(PromoDescto)
                For n As Integer = 1 To UBound(PromoDescto(i).Codigos)
                    If ModeloActual = PromoDescto(i).Codigos(n) Then
                        PromoDescto(i).Acumulados += CantidadActual
                        Exit For
                    End If
                Next
            Next
        Next
        For i As Integer = 1 To UBound(PromoDescto)
            For n As Integer = 1 To UBound(PromoDescto(i).Doctos)
                If PromoDescto(i).Doctos(n) = NotaActual Then GoTo Salta3
            Next
            GoTo Siguiente3
Salta3:
            CantTot = 0.0# : DescTot = 0.0#
            ' When the threshold is met, unclaimed matching rows get the promotion's PDescto in
            ' %DESCTO, are recalculated and then marked "P", so a later discount promotion cannot
            ' override them.
            If PromoDescto(i).Acumulados >= PromoDescto(i).Cantidad Then
                Dim Descto As Double = PromoDescto(i).PDescto
                For j As Integer = 0 To Grid.Rows.Count - 1
                    ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                    For n As Integer = 1 To UBound(PromoDescto(i).Codigos)
                        If ModeloActual = PromoDescto(i).Codigos(n) Then
                            If Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "" Then
                                Grid.Item(Grid.Columns("%DESCTO").Index, j).Value = Descto
                                CalculosXPrecio(j)
                                Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "P"
                            End If
                            Exit For
                        End If
                    Next
                Next
            Else
                ' Otherwise, unclaimed matching rows fall back to the general discount from
                ' txtDescuentoGeneral and stay unmarked, so a later promotion can still claim
                ' them.
                For j As Integer = 0 To Grid.Rows.Count - 1
                    ModeloActual = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                    For n As Integer = 1 To UBound(PromoDescto(i).Codigos)
                        If ModeloActual = PromoDescto(i).Codigos(n) Then
                            If Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "" Then
                                Grid.Item(Grid.Columns("%DESCTO").Index, j).Value = txtDescuentoGeneral.Valor
                                CalculosXPrecio(j)
                            End If
                        End If
                    Next
                Next
            End If
Siguiente3:
        Next
    End Sub

#End Region


End Class
