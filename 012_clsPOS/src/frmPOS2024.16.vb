' Recomputes promotion pricing on the point-of-sale form's item grid. PoliticasPartidas first
' undoes the row markings left by its previous run. It then applies three promotion tables in a
' fixed order: bundle or bulk offers (PromoPart), price-list switches (PromoPrecio) and percentage
' discounts (PromoDescto). A table entry takes effect only when one of its documents equals
' NotaActual and the summed grid quantity of its codes reaches its Cantidad. The POLITICA column
' carries state between steps and calls: "$" marks a row sold under a PromoPart offer, "P" a row
' repriced or discounted by the later tables, and an empty value a row still open. AñadeCP records
' in the CP column which PromoPart key covers a row.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports CLASSLIBRARY1
Imports Newtonsoft.Json.Linq
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call first clears the grid markings from earlier calls and then rebuilds them from the
    ''' current quantities, so calling it again after a row changes re-evaluates every promotion.
    ''' The order of the three tables matters, because later tables skip rows that earlier ones
    ''' claimed.
    ''' </summary>
    Private Sub PoliticasPartidas()
        If Not CBool(modPOS.ObtenerDatosIni(modPOS.AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then Exit Sub
        If TIPOCAJA = "COBROS" Then Exit Sub
        If NoCumpleHora() Then Exit Sub

        If Editar Then Exit Sub
        ' The promotion arrays are read from index 1 onward and index 0 is skipped by every loop,
        ' so an upper bound of 0 in all three means no promotions are loaded.
        If UBound(PromoPart) = 0 And UBound(PromoPrecio) = 0 And UBound(PromoDescto) = 0 Then Exit Sub

        Try

            ' Acumulados and MontoReal are sums rebuilt from scratch on each call; without this
            ' reset the quantities from the previous call would be counted again.
            For i = 1 To UBound(PromoPart)
                PromoPart(i).Acumulados = 0
                PromoPart(i).MontoReal = 0
                PromoPart(i).HayPromocion = False
            Next

            Grid.Refresh()

            ' One pass over the grid both undoes earlier promotion effects and sums quantities and
            ' totals per PromoPart entry.
            For i = 0 To Grid.Rows.Count - 1
                Dim Codigo As String
                ' An empty code cell becomes an empty string, so Codigo always holds a string for
                ' the comparisons below.
                If Grid.Item(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then
                    Codigo = ""
                Else
                    Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                End If
                Dim Cant As Double = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                Dim Total As Double = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                Dim PIEPS As Double = Grid.Item(Grid.Columns("%IEPS").Index, i).Value
                Dim Piva As Double = Grid.Item(Grid.Columns("%IVA").Index, i).Value

                ' A "$" row only needs its marks cleared, because its price was never changed. A
                ' "P" row had its price or discount replaced, so the list price from DamePrecio
                ' and a zero discount are restored and the row is recalculated before the marks
                ' are cleared.
                If Grid("POLITICA", i).Value = "$" Then
                    Grid.Item(Grid.Columns("POLITICA").Index, i).Value = ""
                    Grid.Item(Grid.Columns("PP").Index, i).Value = 0
                ElseIf Grid("POLITICA", i).Value = "P" Then
                    Grid.Item(Grid.Columns("PRECIO").Index, i).Value = DamePrecio(Grid.Item(Grid.Columns("CODIGO").Index, i).Value)
                    Grid.Item(Grid.Columns("%DESCTO").Index, i).Value = 0
                    Grid.Rows(i).DefaultCellStyle.ForeColor = Color.Black
                    Calculos(i, False)
                    Grid.Item(Grid.Columns("POLITICA").Index, i).Value = ""
                    Grid.Item(Grid.Columns("PP").Index, i).Value = 0
                End If

                ' A row can count toward several PromoPart entries; Exit For stops only the code
                ' search inside one entry. PIEPS, PIVA and Renglon end up holding the values of
                ' the last matching row, and these are what CreaDescuento receives.
                For j = 1 To UBound(PromoPart)
                    For y = 1 To UBound(PromoPart(j).Codigos)
                        If Codigo = PromoPart(j).Codigos(y) Then
                            PromoPart(j).Acumulados = PromoPart(j).Acumulados + Cant
                            PromoPart(j).MontoReal = PromoPart(j).MontoReal + Total
                            PromoPart(j).PIEPS = PIEPS
                            PromoPart(j).PIVA = Piva
                            PromoPart(j).Renglon = i
                            Exit For
                        End If
                    Next
                Next
            Next

            ' MDescto sums whatever discount is left in Descto after each entry's pass.
            Dim MDescto As Double = 0
            For i = 1 To UBound(PromoPart)
                For z = 1 To UBound(PromoPart(i).Doctos)
                    ' An entry applies only when the current document is in its Doctos list. The
                    ' Exit For at the end processes each entry once, even if NotaActual appears
                    ' more than once.
                    If PromoPart(i).Doctos(z) = NotaActual Then
                        Dim Promos As Double
                        Dim Descto As Double
                        Dim YaDescontado As Boolean = False
                        ' The Do block normally runs once and is left by Exit Do. It repeats only
                        ' through Continue Do in the MINPZAS branch, which recomputes Promos and
                        ' Descto after RestaTodasPromociones. YaDescontado stops the discount line
                        ' from being created a second time on the repeat.
                        Do
                            Promos = 0
                            Descto = 0
                            If PromoPart(i).Acumulados >= PromoPart(i).Cantidad Then

                                Dim Precio As Double
                                Dim PrecioProm As Double
                                ' MAYOR prices every accumulated piece at PrecioOferta. For
                                ' example, 5 pieces totalling 100 with an offer of 15 give Descto
                                ' 100 - 75 = 25 and CuantasPromos 5.
                                If PromoPart(i).SeAplica = "MAYOR" Then
                                    Precio = PromoPart(i).PrecioOferta
                                    Promos = PromoPart(i).Acumulados
                                    PrecioProm = (Promos * PromoPart(i).PrecioOferta)
                                    Descto = PromoPart(i).MontoReal - (Precio * PromoPart(i).Acumulados)
                                    PromoPart(i).CuantasPromos = Promos
                                Else
                                    ' Other modes price whole bundles. For example, 7 pieces
                                    ' totalling 70 give an average Precio of 10; with Cantidad 3,
                                    ' Promos = 7 \ 3 = 2 bundles, and with PrecioOferta 25, Descto
                                    ' = 10*3*2 - 50 = 10. The \ operator turns both values into
                                    ' whole numbers before dividing.
                                    Precio = PromoPart(i).MontoReal / PromoPart(i).Acumulados
                                    Promos = PromoPart(i).Acumulados \ PromoPart(i).Cantidad
                                    PrecioProm = (Promos * PromoPart(i).PrecioOferta)
                                    Descto = (Precio * PromoPart(i).Cantidad * Promos) - PrecioProm
                                    PromoPart(i).CuantasPromos = Promos
                                End If

                                Dim PrecioPromedio As Double
                                ' Spreads the discount over all accumulated pieces: in the bundle
                                ' example, (70 - 10) / 7 ≈ 8.57.
                                PrecioPromedio = (PromoPart(i).MontoReal - Descto) / PromoPart(i).Acumulados
                                PromoPart(i).PrecioPromedio = PrecioPromedio
                                PromoPart(i).HayPromocion = True
                                ' Pieces covered by whole bundles: 3 * 2 = 6 in the example, so
                                ' the seventh piece is not counted in any row's CUANTOS.
                                Dim CopiaCantidad As Double = PromoPart(i).Cantidad * Promos

                                For a = 0 To Grid.Rows.Count - 1
                                    Dim Cliente As String = Grid.Item(Grid.Columns("CODIGO").Index, a).Value
                                    Dim Cant As Double = Grid.Item(Grid.Columns("CANTIDAD").Index, a).Value
                                    ' Rows already marked "$" by an earlier entry, or by an
                                    ' earlier Do pass, are skipped, so a later entry cannot claim
                                    ' them.
                                    If Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "$" Then
                                    Else
                                        For x = 1 To UBound(PromoPart(i).Codigos)
                                            If PromoPart(i).SeAplica = "MINPZAS" Then
                                                If (Cliente = PromoPart(i).Codigos(x)) And (PromoPart(i).Acumulados >= PromoPart(i).Cantidad) Then
                                                    ' CopiaCantidad hands out the Promos bundles of Cantidad
                                                    ' pieces across matching rows in grid order. A row
                                                    ' larger than what remains gets only the remainder
                                                    ' in CUANTOS. Once it reaches zero, no later row is
                                                    ' marked.
                                                    If CopiaCantidad > Cant Then
                                                        Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "$"
                                                        AñadeCP(PromoPart(i).Clave, a)
                                                        Grid.Item(Grid.Columns("CUANTOS").Index, a).Value = Cant
                                                        ' PP is the per-piece offer price: PrecioOferta 25
                                                        ' over Cantidad 3 gives about 8.33.
                                                        Grid.Item(Grid.Columns("PP").Index, a).Value = PromoPart(i).PrecioOferta / PromoPart(i).Cantidad
                                                        CopiaCantidad = CopiaCantidad - Cant
                                                    ElseIf (CopiaCantidad < Cant) And (CopiaCantidad > 0) Then
                                                        Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "$"
                                                        AñadeCP(PromoPart(i).Clave, a)
                                                        Grid.Item(Grid.Columns("CUANTOS").Index, a).Value = CopiaCantidad
                                                        Grid.Item(Grid.Columns("PP").Index, a).Value = PromoPart(i).PrecioOferta / PromoPart(i).Cantidad
                                                        CopiaCantidad = 0
                                                        ' For every entry but the last, the row that uses up
                                                        ' the bundles calls RestaTodasPromociones with the
                                                        ' bundled quantity and the row's price, then
                                                        ' restarts the Do block. For the last entry, the
                                                        ' discount is instead created after the loop.
                                                        If i < UBound(PromoPart) Then
                                                            RestaTodasPromociones(Cliente, (PromoPart(i).Cantidad * Promos), Grid.Item(Grid.Columns("PRECIO").Index, a).Value)
                                                            If Descto > 0 AndAlso Not YaDescontado Then
                                                                ' Descto is split evenly per promotion, and the
                                                                ' discount line is created only once for this
                                                                ' entry across all passes. Example:
                                                                ' Descto 10 over 2 promotions gives 5 each.
                                                                Descto = Descto / PromoPart(i).CuantasPromos
                                                                CreaDescuento(PromoPart(i).CuantasPromos, PromoPart(i).Clave, PromoPart(i).Descripcion, PromoPart(i).PIEPS, PromoPart(i).PIVA, Descto, PromoPart(i).Renglon)
                                                                YaDescontado = True
                                                                Descto = 0
                                                            End If
                                                            Continue Do
                                                        End If
                                                    ElseIf CopiaCantidad = Cant Then
                                                        Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "$"
                                                        AñadeCP(PromoPart(i).Clave, a)
                                                        Grid.Item(Grid.Columns("CUANTOS").Index, a).Value = Cant
                                                        Grid.Item(Grid.Columns("PP").Index, a).Value = PromoPart(i).PrecioOferta / PromoPart(i).Cantidad
                                                        ' Only this exact-fit branch also zeroes the row's
                                                        ' %DESCTO.
                                                        Grid.Item(Grid.Columns("%DESCTO").Index, a).Value = 0
                                                        CopiaCantidad = 0
                                                        If i < UBound(PromoPart) Then
                                                            RestaTodasPromociones(Cliente, (PromoPart(i).Cantidad * Promos), Grid.Item(Grid.Columns("PRECIO").Index, a).Value)
                                                            If Descto > 0 AndAlso Not YaDescontado Then
                                                                Descto = Descto / PromoPart(i).CuantasPromos
                                                                CreaDescuento(PromoPart(i).CuantasPromos, PromoPart(i).Clave, PromoPart(i).Descripcion, PromoPart(i).PIEPS, PromoPart(i).PIVA, Descto, PromoPart(i).Renglon)
                                                                YaDescontado = True
                                                                Descto = 0
                                                            End If
                                                            Continue Do
                                                        End If
                                                    End If
                                                    ' Keeps the discounted average set above for all
                                                    ' accumulated pieces.
                                                    PromoPart(i).PrecioPromedio = PrecioPromedio
                                                End If
                                            ElseIf PromoPart(i).SeAplica = "MAYOR" Then
                                                ' MAYOR marks every matching row in full. PP carries
                                                ' PrecioOferta undivided, because in this mode
                                                ' Descto treats the offer as the price of each
                                                ' piece.
                                                If (Cliente = PromoPart(i).Codigos(x)) Then
                                                    Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "$"
                                                    AñadeCP(PromoPart(i).Clave, a)
                                                    Grid.Item(Grid.Columns("CUANTOS").Index, a).Value = Cant
                                                    Grid.Item(Grid.Columns("PP").Index, a).Value = PromoPart(i).PrecioOferta
                                                    ' Descto is divided by CuantasPromos (25 / 5 = 5 in
                                                    ' the MAYOR example) and created once, on the first
                                                    ' matching row. It is then zeroed, so later rows,
                                                    ' the MDescto sum and the check after the loop add
                                                    ' nothing more.
                                                    If Descto > 0 Then
                                                        Descto = Descto / PromoPart(i).CuantasPromos
                                                        CreaDescuento(PromoPart(i).CuantasPromos, PromoPart(i).Clave, PromoPart(i).Descripcion, PromoPart(i).PIEPS, PromoPart(i).PIVA, Descto, PromoPart(i).Renglon)
                                                        Descto = 0
                                                    End If
                                                End If
                                            ElseIf PromoPart(i).SeAplica = "SIEMPRE" Then
                                                ' SIEMPRE marks every matching row in full, with no
                                                ' bundle limit; its discount is created after the Do
                                                ' block.
                                                If (Cliente = PromoPart(i).Codigos(x)) Then
                                                    Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "$"
                                                    AñadeCP(PromoPart(i).Clave, a)
                                                    Grid.Item(Grid.Columns("CUANTOS").Index, a).Value = Cant
                                                    Grid.Item(Grid.Columns("PP").Index, a).Value = PromoPart(i).PrecioOferta / PromoPart(i).Cantidad
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            Else
                                ' Below the threshold, no row is marked and Descto stays 0, so no
                                ' discount line is created for this entry.
                                Exit Do
                            End If
                            Exit Do
                        Loop
                        ' Reached after the single pass or after the last Continue Do. Descto is
                        ' still nonzero here only when no discount line was already created inside
                        ' the loop.
                        MDescto = MDescto + Descto
                        If Descto > 0 AndAlso Not YaDescontado Then
                            Descto = Descto / PromoPart(i).CuantasPromos
                            CreaDescuento(PromoPart(i).CuantasPromos, PromoPart(i).Clave, PromoPart(i).Descripcion, PromoPart(i).PIEPS, PromoPart(i).PIVA, Descto, PromoPart(i).Renglon)
                        End If
                        Exit For
                    End If
                Next
            Next

            ' Price-list promotions count only quantities, and these are recomputed on each call
            ' like the PromoPart sums.
            For i = 1 To UBound(PromoPrecio)
                PromoPrecio(i).Acumulados = 0
            Next

            For i = 0 To Grid.Rows.Count - 1
                Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                Dim Cant As Double = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                For j = 1 To UBound(PromoPrecio)
                    For y = 1 To UBound(PromoPrecio(j).Codigos)
                        If Codigo = PromoPrecio(j).Codigos(y) Then
                            PromoPrecio(j).Acumulados = PromoPrecio(j).Acumulados + Cant
                            Exit For
                        End If
                    Next
                Next
            Next


            For i = 1 To UBound(PromoPrecio)
                For z = 1 To UBound(PromoPrecio(i).Doctos)
                    If PromoPrecio(i).Doctos(z) = NotaActual Then
                        Dim Promos As Double = 0
                        Dim Descto As Double = 0
                        ' When the threshold is met, unclaimed rows take their price from column
                        ' PRECIOn of INVENTARIO, where n is ListaPrecios. Str puts a leading space
                        ' before positive numbers and Trim removes it, so list 2 becomes PRECIO2.
                        If PromoPrecio(i).Acumulados >= PromoPrecio(i).Cantidad Then
                            Dim ListaPrecios As Double = PromoPrecio(i).ListaPrecios
                            For a = 0 To Grid.Rows.Count - 1
                                Dim Cliente As String = Grid.Item(Grid.Columns("CODIGO").Index, a).Value
                                For x = 1 To UBound(PromoPrecio(i).Codigos)
                                    If Cliente = PromoPrecio(i).Codigos(x) Then
                                        If Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "" Then
                                            ' A new connection is set up through Conexion for each
                                            ' matching row and closed after the read. Single
                                            ' quotes in the code are doubled so the SQL literal
                                            ' stays intact.
                                            Dim cxn As New clsConexiones.clsConexiones
                                            Dim con As New SqlConnection
                                            cxn.Conexion(con)
                                            Dim dtrv As New DataTable
                                            dtrv = cxn.LeerSQL("SELECT PRECIO" & Trim(Str(PromoPrecio(i).ListaPrecios)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(Cliente, "'", "''") & "'", con)
                                            ' If the code is not found in INVENTARIO, the row
                                            ' stays unmarked and keeps its current price.
                                            If dtrv.Rows.Count > 0 Then
                                                ' Marking the row "P" makes the next call's reset
                                                ' restore the DamePrecio price, and makes the
                                                ' PromoDescto step below skip the row.
                                                Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "P"
                                                Grid.Item(Grid.Columns("PRECIO").Index, a).Value = dtrv(0)(0)
                                                Grid.Rows(a).DefaultCellStyle.ForeColor = Color.Green
                                                Calculos(a, False)
                                            End If
                                            con.Close()
                                        End If
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            ' Threshold not met: matching rows still marked "P" go back to the
                            ' price from the PrecioActual list and to black text.
                            For a = 0 To Grid.Rows.Count - 1
                                Dim Cliente As String = Grid.Item(Grid.Columns("CODIGO").Index, a).Value
                                For x = 1 To UBound(PromoPrecio(i).Codigos)
                                    If Cliente = PromoPrecio(i).Codigos(x) Then
                                        If Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "P" Then
                                            Grid.Item(Grid.Columns("POLITICA").Index, a).Value = ""
                                            Grid.Rows(a).DefaultCellStyle.ForeColor = Color.Black
                                            Dim cxn As New clsConexiones.clsConexiones
                                            Dim con As New SqlConnection
                                            cxn.Conexion(con)
                                            Dim dtrv As New DataTable
                                            dtrv = cxn.LeerSQL("SELECT PRECIO" & Trim(Str(PrecioActual)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(Cliente, "'", "''") & "'", con)
                                            If dtrv.Rows.Count > 0 Then
                                                Grid.Item(Grid.Columns("PRECIO").Index, a).Value = dtrv(0)(0)
                                                Calculos(a, False)
                                            End If
                                            con.Close()
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                Next
            Next


            ' Discount promotions are also counted from scratch on each call.
            For i = 1 To UBound(PromoDescto)
                PromoDescto(i).Acumulados = 0
            Next

            For i = 0 To Grid.Rows.Count - 1
                Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                Dim Cant As Double = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
                For j = 1 To UBound(PromoDescto)
                    For y = 1 To UBound(PromoDescto(j).Codigos)
                        If Codigo = PromoDescto(j).Codigos(y) Then
                            PromoDescto(j).Acumulados = PromoDescto(j).Acumulados + Cant
                            Exit For
                        End If
                    Next
                Next
            Next


            For i = 1 To UBound(PromoDescto)
                For z = 1 To UBound(PromoDescto(i).Doctos)
                    If PromoDescto(i).Doctos(z) = NotaActual Then
                        Dim Promos As Double = 0
                        Dim Descto As Double = 0
                        ' Threshold met: each unclaimed matching row gets PDescto as its %DESCTO
                        ' before Calculos, so the recalculation uses the new percentage. The row
                        ' is then marked "P", so later entries leave it alone and the next call's
                        ' reset zeroes the discount.
                        If PromoDescto(i).Acumulados >= PromoDescto(i).Cantidad Then
                            Dim Desctosx As Double = PromoDescto(i).PDescto
                            For a = 0 To Grid.Rows.Count - 1
                                Dim Codigo As String
                                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, a).Value
                                For x = 1 To UBound(PromoDescto(i).Codigos)
                                    If Codigo = PromoDescto(i).Codigos(x) Then
                                        If Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "" Then
                                            Grid.Item(Grid.Columns("%DESCTO").Index, a).Value = Desctosx
                                            Calculos(a, False)
                                            Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "P"
                                        End If
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            ' Threshold not met: unclaimed matching rows fall back to the general
                            ' discount from txtDescuentoGeneral and stay unmarked.
                            For a = 0 To Grid.Rows.Count - 1
                                Dim Codigo As String
                                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, a).Value
                                For x = 1 To UBound(PromoDescto(i).Codigos)
                                    If Codigo = PromoDescto(i).Codigos(x) Then
                                        If Grid.Item(Grid.Columns("POLITICA").Index, a).Value = "" Then
                                            Grid.Item(Grid.Columns("%DESCTO").Index, a).Value = txtDescuentoGeneral.Valor
                                            Calculos(a, False)
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any failure stops the remaining steps and leaves the rows changed so far as they
            ' are; the user sees only this message.
            MsgBox("Error al calcular las Politicas en Partidas" & vbCr & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores a PromoPart key in the row's CP column. If the row held a different key,
    ''' RenglonRemover gets the index of the first row whose CODIGO equals the old key. It stays 0
    ''' when the cell was empty, the key is unchanged or no row matches.
    ''' </summary>
    Private Sub AñadeCP(ByVal NuevaCP As String, ByVal Renglon As Integer)
        'Se crea una Promoción de Precio, Se la tuvieramos en CP
        RenglonRemover = 0
        If Grid.Item(Grid.Columns("CP").Index, Renglon).Value <> "" Then
            Dim AnteriorCP As String = Grid.Item("CP", Renglon).Value
            ' When the same key is applied again, nothing is marked for removal and the cell is
            ' left as it is.
            If AnteriorCP = NuevaCP Then Exit Sub
            For i = 0 To Grid.Rows.Count - 1
                If Grid.Item("CODIGO", i).Value = AnteriorCP Then
                    RenglonRemover = i
                    Exit For
                End If
            Next
        End If
        Grid.Item("CP", Renglon).Value = NuevaCP
    End Sub


End Class
