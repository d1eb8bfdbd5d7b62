' Recalculates the promotions on the order grid each time it is called, in four passes over Grid.
' The first pass clears every row's promotion markers (POLITICA, CP, CUANTOS, PP) and the
' gridDescuento rows, and totals the quantities and amounts of the PromoPart promotions. Per-line
' promotions from PromoPart then mark rows "$" and add discount rows through CreaDescuento.
' Price-list promotions from PromoPrecio reprice rows that are still unmarked from INVENTARIO and
' mark them "P", and percentage promotions from PromoDescto set %DESCTO on rows that are still
' unmarked. Because later passes only touch rows whose POLITICA is empty, PromoPart takes
' precedence over PromoPrecio, which takes precedence over PromoDescto, and within a family
' earlier array entries claim rows first.
Imports System.Math
Imports System.Data.SqlClient
Imports clsConexiones

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    Private Sub PoliticasPartidas()
        ' Nothing is recalculated, and no markers are cleared, when promotions are off in
        ' Conf.ini, the till is a COBROS till or noCumpleHora() returns true; the grid keeps
        ' whatever the previous call left in it.
        If Not CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then Exit Sub
        If TIPOCAJA = "COBROS" Then Exit Sub
        If noCumpleHora() Then Exit Sub
        ' The promotion arrays are used from index 1, so a UBound of 0 means an empty family; the
        ' method only returns here when all three families are empty.
        If (UBound(PromoPart) = 0 And UBound(PromoPrecio) = 0 And UBound(PromoDescto) = 0) Then Exit Sub
        ' Any exception aborts the remaining passes and is shown in a message box; rows already
        ' changed by earlier passes keep their new values.
        Try
            Dim cont As Integer
            Dim cod As String
            Dim x As Integer
            Dim cantidad As Double
            Dim UnidadCant As Double
            Dim Promedio As Double
            Dim Diferencia As Double
            Dim Pies As Double, PIVA As Double
            Dim Total As Double
            Dim Doctos As Integer

            'Acumulación de partidas por política por partidas (nuevo método))
            For x = 1 To UBound(PromoPart)
                ' Accumulators are rebuilt from zero on each call so that removed or edited rows
                ' no longer count toward a promotion.
                PromoPart(x).Acumulados = 0
                PromoPart(x).MontoReal = 0
                PromoPart(x).HayPromocion = False
            Next

            ' Discount rows are rebuilt from nothing; the per-line pass adds them back through
            ' CreaDescuento.
            gridDescuento.Rows.Clear()

            Dim pp As Integer

            For cont = 0 To Grid.Rows.Count - 1
                ' An empty CODIGO cell is read as an empty string; the later passes read the same
                ' cell without this check.
                If Grid(Grid.Columns("CODIGO").Index, cont).Value Is Nothing Then
                    cod = ""
                Else
                    cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                End If
                cantidad = Grid(Grid.Columns("CANTIDAD").Index, cont).Value
                Total = CDbl(Grid(Grid.Columns("TOTAL").Index, cont).Value)
                Pies = CDbl(Grid(Grid.Columns("%IEPS").Index, cont).Value)
                PIVA = CDbl(Grid(Grid.Columns("%IVA").Index, cont).Value)

                ' Clearing the markers lets each call start fresh: a "$" or "P" left by a previous
                ' call would otherwise block the later passes, which only act on rows whose
                ' POLITICA is empty.
                Grid(Grid.Columns("POLITICA").Index, cont).Value = ""
                Grid(Grid.Columns("CP").Index, cont).Value = 0
                Grid(Grid.Columns("CUANTOS").Index, cont).Value = 0
                Grid(Grid.Columns("PP").Index, cont).Value = 0

                'Acumula la cantidad de todos los articulos que participan en las promociones por Partidas si están en el pedido
                'y guarda el renglón del Grid donde está el código de la promoción
                For x = 1 To UBound(PromoPart)
                    ' Exit For only leaves the code list of the current promotion, so one row can
                    ' add to several promotions. Renglon ends up as the last grid row holding any
                    ' of the promotion's codes, PIEPS and PIVA come from that same row, and these
                    ' values are what CreaDescuento later receives.
                    For pp = 1 To UBound(PromoPart(x).Codigos)
                        If cod = PromoPart(x).Codigos(pp) Then
                            PromoPart(x).Acumulados = PromoPart(x).Acumulados + cantidad
                            PromoPart(x).MontoReal = PromoPart(x).MontoReal + Total
                            PromoPart(x).PIEPS = Pies
                            PromoPart(x).PIVA = PIVA
                            PromoPart(x).Renglon = cont
                            Exit For
                        End If
                    Next
                Next
            Next
            'AQUÍ EN ESTE CICLO SE CALCULA LA PROMOCIÓN EN PROMOCIONES POR PARTIDAS (PARTIDAS)
            Dim x1 As Integer
            Dim Acum As Double
            Dim PrecioFinal As Double
            Dim descuento As Double
            Dim DiferenciaTotal As Double

            DiferenciaTotal = 0
            For x1 = 1 To UBound(PromoPart)
                For y As Integer = 1 To UBound(PromoPart(x1).Doctos)
                    ' A promotion is only evaluated when NotaActual equals one of its Doctos
                    ' entries; the Exit For below stops the search after the first match, whether
                    ' or not the quantity threshold was reached.
                    If PromoPart(x1).Doctos(y) = NotaActual Then
                        Acum = 0
                        Diferencia = 0
                        'ACUMULA LAS CANTIDADES EN LAS PARTIDAS DEL PEDIDO, SI EL TOTAL DE LA CANTIDAD DEL BENEFICIO
                        'YA SE SUPERÓ SE PUEDE CALCULAR LOS BENEFICIOS DE LA PROMOCIÓN
                        If PromoPart(x1).Acumulados >= PromoPart(x1).Cantidad Then
                            ' With MAYOR, PrecioOferta is a unit price applied to every
                            ' accumulated piece: 5 pieces worth 500 with PrecioOferta 80 give
                            ' Diferencia = 500 - 5*80 = 100.
                            If PromoPart(x1).SeAplica = "MAYOR" Then
                                PrecioFinal = PromoPart(x1).PrecioOferta
                                Acum = PromoPart(x1).Acumulados  ' se calculan las veces en que se pasó el acumulado
                                UnidadCant = Acum * PromoPart(x1).PrecioOferta       ' Precio de las veces que se pasó, POR el precio normal
                                Diferencia = PromoPart(x1).MontoReal - (PrecioFinal * PromoPart(x1).Acumulados)
                            Else
                                ' Any other SeAplica value sells complete groups of Cantidad
                                ' pieces for PrecioOferta each. With Cantidad 3, PrecioOferta 100
                                ' and 7 pieces worth 280, Promedio = 40, Acum = 7 \ 3 = 2 groups,
                                ' UnidadCant = 200 and Diferencia = 40*3*2 - 200 = 40; the seventh
                                ' piece stays at its normal price.
                                Promedio = PromoPart(x1).MontoReal / PromoPart(x1).Acumulados
                                Acum = PromoPart(x1).Acumulados \ PromoPart(x1).Cantidad
                                UnidadCant = Acum * PromoPart(x1).PrecioOferta       ' Precio de las veces que se pasó, POR el precio normal
                                Diferencia = (Promedio * PromoPart(x1).Cantidad * Acum) - UnidadCant
                            End If

                            ' Promedio becomes the effective unit price after the discount: (280 -
                            ' 40) / 7 ≈ 34.29 in the group example.
                            Promedio = (PromoPart(x1).MontoReal - Diferencia) / PromoPart(x1).Acumulados
                            PromoPart(x1).PrecioPromedio = Promedio
                            PromoPart(x1).HayPromocion = True


                            'REPARTO LOS DESCUENTOS CALCULADOS A TODAS LAS FILAS DEL PEDIDO QUE SEAN DE LA PROMOCIÓN
                            'PARA ENVIÁRLAS COMO DESCUENTO
                            Total = PromoPart(x1).Cantidad * Acum
                            ' Total is reused here as the number of pieces the promotion still has
                            ' to spread over rows (6 for two groups of 3), and it counts down as
                            ' rows are claimed. Rows already marked "$" by an earlier promotion in
                            ' this call are skipped.
                            For cont = 0 To Grid.Rows.Count - 1
                                ' Unlike in the first pass, the code cell is read here without a
                                ' Nothing check.
                                cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                                cantidad = Grid(Grid.Columns("CANTIDAD").Index, cont).Value
                                If Grid(Grid.Columns("POLITICA").Index, cont).Value = "$" Then
                                    GoTo sigue
                                End If
                                For x = 1 To UBound(PromoPart(x1).Codigos)
                                    ''Operación de regalo o de diferencia si aquí desmadraron el order del pedido
                                    If PromoPart(x1).SeAplica = "MINPZAS" Then
                                        ' In MINPZAS, rows are filled in grid order: each matching
                                        ' row takes as many of the remaining pieces as it holds,
                                        ' and PP is the per-piece share of the group price,
                                        ' PrecioOferta / Cantidad (100/3 ≈ 33.33). With 6 pieces
                                        ' spread over rows of 4 and 3, the first row takes 4 and
                                        ' the second takes the last 2.
                                        If cod = PromoPart(x1).Codigos(x) And PromoPart(x1).Acumulados >= PromoPart(x1).Cantidad Then
                                            'el total es mayor a la cantidad comprada en este renglon
                                            If Total > cantidad Then
                                                Grid(Grid.Columns("POLITICA").Index, cont).Value = "$"
                                                Grid(Grid.Columns("CP").Index, cont).Value = PromoPart(x1).Clave
                                                Grid(Grid.Columns("CUANTOS").Index, cont).Value = cantidad
                                                Grid(Grid.Columns("PP").Index, cont).Value = PromoPart(x1).PrecioOferta / PromoPart(x1).Cantidad
                                                Total = Total - cantidad
                                                'se hace aquí porque como los regalos son automaticamente seleccionados y ordenados en el sistema
                                                'el último es al renglon que le caen todas las piezas restantes de la promoción 
                                                'el total es mayor a 0 y el total es menor a la cantidad comprada en este renglon

                                            ElseIf Total < cantidad And Total > 0 Then
                                                Grid(Grid.Columns("POLITICA").Index, cont).Value = "$"
                                                Grid(Grid.Columns("CP").Index, cont).Value = PromoPart(x1).Clave
                                                Grid(Grid.Columns("CUANTOS").Index, cont).Value = Total
                                                Grid(Grid.Columns("PP").Index, cont).Value = PromoPart(x1).PrecioOferta / PromoPart(x1).Cantidad
                                                Total = 0
                                                ' The discount row is created here and Diferencia is
                                                ' zeroed, so the creation after the row loop adds
                                                ' nothing a second time. Continue For also skips the
                                                ' PrecioPromedio line below.
                                                If x1 < UBound(PromoPart) Then
                                                    ' This call runs only when the entry is not the last
                                                    ' one in PromoPart; RestaTodasPromociones receives
                                                    ' the code, the pieces covered by the groups and the
                                                    ' row's PRECIO.
                                                    RestaTodasPromociones(cod, PromoPart(x1).Cantidad * Acum, CDbl(Grid(Grid.Columns("PRECIO").Index, cont).Value))
                                                    If Diferencia > 0 Then
                                                        CreaDescuento(PromoPart(x1).Clave, PromoPart(x1).Descripcion, CDbl(PromoPart(x1).PIEPS), CDbl(PromoPart(x1).PIVA), Diferencia, PromoPart(x1).Renglon)
                                                        Diferencia = 0
                                                    End If
                                                    Continue For
                                                End If

                                            ElseIf Total = cantidad Then
                                                ' An exact fit closes the promotion the same way as
                                                ' the partial row above. Once Total has reached 0,
                                                ' later matching rows fit none of these branches and
                                                ' stay unmarked.
                                                Grid(Grid.Columns("POLITICA").Index, cont).Value = "$"
                                                Grid(Grid.Columns("CP").Index, cont).Value = PromoPart(x1).Clave
                                                Grid(Grid.Columns("CUANTOS").Index, cont).Value = cantidad
                                                Grid(Grid.Columns("PP").Index, cont).Value = PromoPart(x1).PrecioOferta / PromoPart(x1).Cantidad
                                                Total = 0
                                                If x1 < UBound(PromoPart) Then
                                                    RestaTodasPromociones(cod, PromoPart(x1).Cantidad * Acum, CDbl(Grid(Grid.Columns("PRECIO").Index, cont).Value))
                                                    If Diferencia > 0 Then
                                                        CreaDescuento(PromoPart(x1).Clave, PromoPart(x1).Descripcion, CDbl(PromoPart(x1).PIEPS), CDbl(PromoPart(x1).PIVA), Diferencia, PromoPart(x1).Renglon)
                                                        Diferencia = 0
                                                    End If
                                                    Continue For
                                                End If

                                            End If
                                            PromoPart(x1).PrecioPromedio = Promedio
                                        End If

                                        ''AQUI SE CALCULAN LAS DIFERENCIAS EN LOS CASOS EN QUE LA CANTIDAD SE PASÓ
                                    ElseIf PromoPart(x1).SeAplica = "MAYOR" Then
                                        ' MAYOR marks every matching row at the unit offer price
                                        ' and creates the single discount row at the first match;
                                        ' zeroing Diferencia keeps later rows, and the check after
                                        ' the loop, from adding it again.
                                        If cod = PromoPart(x1).Codigos(x) Then
                                            Grid(Grid.Columns("POLITICA").Index, cont).Value = "$"
                                            Grid(Grid.Columns("CP").Index, cont).Value = PromoPart(x1).Clave
                                            Grid(Grid.Columns("CUANTOS").Index, cont).Value = cantidad
                                            Grid(Grid.Columns("PP").Index, cont).Value = PromoPart(x1).PrecioOferta
                                            If Diferencia > 0 Then
                                                CreaDescuento(PromoPart(x1).Clave, PromoPart(x1).Descripcion, CDbl(PromoPart(x1).PIEPS), CDbl(PromoPart(x1).PIVA), Diferencia, PromoPart(x1).Renglon)
                                                Diferencia = 0
                                            End If
                                        End If

                                    ElseIf PromoPart(x1).SeAplica = "SIEMPRE" Then
                                        ' SIEMPRE only marks rows here; its discount, if
                                        ' Diferencia is positive, is created after the row loop.
                                        If cod = PromoPart(x1).Codigos(x) Then
                                            Grid(Grid.Columns("POLITICA").Index, cont).Value = "$"
                                            Grid(Grid.Columns("CP").Index, cont).Value = PromoPart(x1).Clave
                                            Grid(Grid.Columns("CUANTOS").Index, cont).Value = cantidad
                                            Grid(Grid.Columns("PP").Index, cont).Value = PromoPart(x1).PrecioOferta / PromoPart(x1).Cantidad
                                        End If
                                    End If

                                Next
' The label sits at the end of the outer row loop body, so GoTo sigue moves straight on to the
' next grid row.
sigue:
                            Next
                            ' Only the part of Diferencia not already turned into a discount row
                            ' reaches DiferenciaTotal and the CreaDescuento call below.
                            DiferenciaTotal = DiferenciaTotal + Diferencia
                            If Diferencia > 0 Then
                                CreaDescuento(PromoPart(x1).Clave, PromoPart(x1).Descripcion, CDbl(PromoPart(x1).PIEPS), CDbl(PromoPart(x1).PIVA), Diferencia, PromoPart(x1).Renglon)
                            End If
                        End If
                        Exit For
                    End If
                Next
            Next

            ' gridDescuento is shown only when at least one discount row was created during the
            ' per-line pass.
            If gridDescuento.Rows.Count >= 1 Then
                gridDescuento.Visible = True
            Else
                gridDescuento.Visible = False
            End If

            'CALCULA LAS PROMOCIONES POR LISTAS (PRECIOS)
            Dim X2 As Integer
            Dim ordenlista As Double

            For X2 = 1 To UBound(PromoPrecio)
                PromoPrecio(X2).Acumulados = 0
            Next

            For cont = 0 To Grid.Rows.Count - 1
                cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                cantidad = Grid(Grid.Columns("CANTIDAD").Index, cont).Value
                For X2 = 1 To UBound(PromoPrecio)
                    For x = 1 To UBound(PromoPrecio(X2).Codigos)
                        ' Accumulation counts every matching row, including rows already marked
                        ' "$" by the per-line promotions, although only unmarked rows are repriced
                        ' below.
                        If cod = PromoPrecio(X2).Codigos(x) Then
                            PromoPrecio(X2).Acumulados = PromoPrecio(X2).Acumulados + cantidad
                            Exit For
                        End If
                    Next
                Next
            Next

            For X2 = 1 To UBound(PromoPrecio)
                For y As Integer = 1 To UBound(PromoPrecio(X2).Doctos)
                    If PromoPrecio(X2).Doctos(y) = NotaActual Then

                        Acum = 0
                        Diferencia = 0

                        ' A price-list promotion triggers when the total quantity of its codes
                        ' across the whole order reaches Cantidad.
                        If PromoPrecio(X2).Acumulados >= PromoPrecio(X2).Cantidad Then
                            ordenlista = PromoPrecio(X2).ListaPrecios         'Obtiene la lista de precios en la que se tiene que poner el pedido
                            For cont = 0 To Grid.Rows.Count - 1              'aquí pone la lista de precios el pedido
                                cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                                For x = 1 To UBound(PromoPrecio(X2).Codigos)
                                    If cod = PromoPrecio(X2).Codigos(x) Then
                                        ''Operación para lista de precios
                                        If Grid(Grid.Columns("POLITICA").Index, cont).Value = "" Then

                                            ' A new connection is opened, and closed below, for
                                            ' each row that is repriced.
                                            Dim Conecta As New clsConexiones.clsConexiones
                                            Dim Conn1 As New SqlClient.SqlConnection
                                            Conecta.Conexion(Conn1)

                                            Dim Tabla As New DataTable
                                            ' Trim(Str(...)) drops the leading space that Str
                                            ' gives positive numbers, so list 3 selects column
                                            ' PRECIO3; single quotes in the code are doubled
                                            ' before the code is placed in the SQL text.
                                            Tabla = Conecta.LeerSQL("SELECT PRECIO" + Trim(Str(PromoPrecio(X2).ListaPrecios)) + " FROM INVENTARIO WHERE CODIGO='" + Replace(cod, "'", "''") + "'", Conn1)

                                            If Tabla.Rows.Count > 0 Then
                                                Grid(Grid.Columns("POLITICA").Index, cont).Value = "P"
                                                Grid(Grid.Columns("PRECIO").Index, cont).Value = Tabla.Rows(0)(0)
                                                ' CalculosXPrecio(cont) recomputes the row after
                                                ' PRECIO changes, and the "P" marker set above makes
                                                ' the PromoDescto pass leave this row alone.
                                                CalculosXPrecio(cont)
                                            End If
                                            Conn1.Close()

                                        End If
                                        Exit For
                                    End If
                                Next
                            Next
                            'operación para regresar los precios a la lista original
                        Else
                            ' Below the threshold, unmarked matching rows are repriced from list
                            ' PrecioActual, which undoes a list price that a previous call may
                            ' have set; POLITICA stays empty.
                            For cont = 0 To Grid.Rows.Count - 1              'aquí pone la lista de precios el pedido
                                cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                                For x = 1 To UBound(PromoPrecio(X2).Codigos)
                                    If cod = PromoPrecio(X2).Codigos(x) Then
                                        If Grid(Grid.Columns("POLITICA").Index, cont).Value = "" Then

                                            Dim Conecta As New clsConexiones.clsConexiones
                                            Dim Conn1 As New SqlClient.SqlConnection
                                            Conecta.Conexion(Conn1)

                                            Dim Tabla As New DataTable
                                            Tabla = Conecta.LeerSQL("SELECT PRECIO" + Trim(Str(PrecioActual)) + " FROM INVENTARIO WHERE CODIGO='" + Replace(cod, "'", "''") + "'", Conn1)

                                            If Tabla.Rows.Count > 0 Then
                                                Grid(Grid.Columns("POLITICA").Index, cont).Value = ""
                                                Grid(Grid.Columns("PRECIO").Index, cont).Value = Tabla.Rows(0)(0)
                                                CalculosXPrecio(cont)
                                            End If
                                            Conn1.Close()

                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Exit For
                    End If
                Next
            Next


            Dim x8 As Integer
            For x8 = 1 To UBound(PromoDescto)
                PromoDescto(x8).Acumulados = 0
            Next
            ' This is the same accumulation as for price lists, counting matching rows whatever
            ' their POLITICA.
            For cont = 0 To Grid.Rows.Count - 1
                cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                cantidad = Grid(Grid.Columns("CANTIDAD").Index, cont).Value
                For x8 = 1 To UBound(PromoDescto)
                    For x = 1 To UBound(PromoDescto(x8).Codigos)
                        If cod = PromoDescto(x8).Codigos(x) Then
                            PromoDescto(x8).Acumulados = PromoDescto(x8).Acumulados + cantidad
                            Exit For
                        End If
                    Next
                Next
            Next


            For x8 = 1 To UBound(PromoDescto)
                ' The Integer Doctos declared at the top is used here as the index into this
                ' promotion's Doctos list.
                For Doctos = 1 To UBound(PromoDescto(x8).Doctos)
                    If PromoDescto(x8).Doctos(Doctos) = NotaActual Then

                        Acum = 0
                        Diferencia = 0
                        If PromoDescto(x8).Acumulados >= PromoDescto(x8).Cantidad Then
                            descuento = PromoDescto(x8).PDescto
                            For cont = 0 To Grid.Rows.Count - 1
                                cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                                For x = 1 To UBound(PromoDescto(x8).Codigos)
                                    If cod = PromoDescto(x8).Codigos(x) Then
                                        If Grid(Grid.Columns("POLITICA").Index, cont).Value = "" Then
                                            ' The percentage is written before CalculosXPrecio so
                                            ' that the recomputation uses it, and the row is
                                            ' marked "P" afterwards so that a later PromoDescto
                                            ' entry cannot apply a second percentage.
                                            Grid(Grid.Columns("%DESCTO").Index, cont).Value = descuento
                                            CalculosXPrecio(cont)
                                            Grid(Grid.Columns("POLITICA").Index, cont).Value = "P"
                                        End If
                                        Exit For
                                    End If
                                Next
                            Next
                            'operación para regresar los precios a la lista original
                        Else
                            For cont = 0 To Grid.Rows.Count - 1
                                cod = Grid(Grid.Columns("CODIGO").Index, cont).Value
                                For x = 1 To UBound(PromoDescto(x8).Codigos)
                                    If cod = PromoDescto(x8).Codigos(x) Then
                                        If Grid(Grid.Columns("POLITICA").Index, cont).Value = "" Then
                                            ' Below the threshold, unmarked matching rows go back
                                            ' to the general discount from txtDescuentoGeneral and
                                            ' are recomputed; their POLITICA stays empty.
                                            Grid(Grid.Columns("%DESCTO").Index, cont).Value = txtDescuentoGeneral.Valor
                                            CalculosXPrecio(cont)
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Error al calcular las Politicas en Partidas" + vbCr + ex.Message)
        End Try

    End Sub

End Class
