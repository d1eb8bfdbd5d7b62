' Works out kit promotions for the invoice grid: it finds products in Grid that belong to
' configured kits, counts how many complete kits the lines form, tags the lines a kit uses and
' adds negative discount rows to gridDescuento. PoliticasKitts runs the whole pass and rebuilds
' the PromoKitt counters from Grid on every call. It clears earlier "K" rows through
' LimpiaRenglones and then adds one row per kit line through CreaDescuentoKitt. The three discount
' builders share one tax back-out and differ only in their duplicate check and TIPO tag. The
' lookup helpers scan PromoPart and PromoKitt, whose entries are used from index 1.
Partial Public Class frmFacturasFer
   Inherits System.Windows.Forms.Form


#Region "Tabla Pedimentos"

   ''' <summary>
   ''' Rebuilds every kit counter from Grid, then applies only the kits whose Doctos list contains
   ''' NotaActual, writing POLITICA, PP and CUANTOS into Grid and one discount row per kit line into
   ''' gridDescuento.
   ''' </summary>
   Private Sub PoliticasKitts()
      ' The promotion switch is read from Conf.ini under DATOS; when it is off, the grid and the
      ' discount rows are left exactly as they were.
      If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then
         Exit Sub 'No aplica ninguna promoción
      End If

      ' PromoKitt is used from index 1, so an upper bound of 0 means that no kit is loaded.
      If UBound(PromoKitt) = 0 Then
         Exit Sub
      End If

      Dim Codigo As String
      Dim Cantidad, Precio As Double
      Dim PIEPS, PIVA As Double
      Dim TasaIEPS, TasaIVA As Integer
      ' Each call must start from zero, because the counters below only accumulate and would
      ' otherwise add to the results of the previous pass.
      For i = 1 To UBound(PromoKitt)
         PromoKitt(i).Acumulados = 0
         PromoKitt(i).MontoReal = 0
         PromoKitt(i).HayPromocion = False
         For y = 1 To UBound(PromoKitt(i).Contenido)
            PromoKitt(i).Contenido(y).Cantidad = 0
         Next
      Next

      ' Blank codes become "" so they never match a kit component; several rows with the same code
      ' add up in that component.
      For i = 0 To Grid.Rows.Count - 1
         If Grid.Item(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then
            Codigo = ""
         Else
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
         End If
         Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
         Precio = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
         PIEPS = Grid.Item(Grid.Columns("%IEPS").Index, i).Value
         PIVA = Grid.Item(Grid.Columns("%IVA").Index, i).Value
         ' Exit For leaves only the component loop, so one code can count toward several different
         ' kits, though only once within each kit.
         For x = 1 To UBound(PromoKitt)
            For y = 1 To UBound(PromoKitt(x).Contenido)
               If Codigo = PromoKitt(x).Contenido(y).Codigo Then
                  ' MontoReal collects the unit price of each component once, when that component
                  ' is first met, so it is the normal price of one full kit. Example: components
                  ' priced 100 and 50 give 150.
                  If PromoKitt(x).Contenido(y).Cantidad = 0 Then
                     PromoKitt(x).MontoReal += Precio
                  End If
                  PromoKitt(x).Contenido(y).Cantidad += Cantidad
                  PromoKitt(x).Acumulados += Cantidad
                  PromoKitt(x).Contenido(y).Encontrado = True
                  PromoKitt(x).Contenido(y).PIEPS = PIEPS
                  PromoKitt(x).Contenido(y).PIVA = PIVA
                  Exit For
               End If
            Next
         Next
      Next

      ' Ganancia is the saving of the current kit and TotalGanancia sums the savings of every
      ' applied kit, which decides the cleanup after the loop.
      Dim Ganancia, TotalGanancia, OfertasNormales As Double
      Dim Cantidades, Combinaciones As Integer
      TotalGanancia = 0
      ' Earlier kit rows are dropped first, so a re-run does not stack discounts.
      LimpiaRenglones("K")
      For i = 1 To UBound(PromoKitt)
         For d = 1 To UBound(PromoKitt(i).Doctos)
            ' A kit is applied only when the current document is listed among its Doctos.
            If PromoKitt(i).Doctos(d) = NotaActual Then
               OfertasNormales = 0
               Ganancia = 0
               Combinaciones = 0
               ' The number of complete kits is the smallest component quantity. Example:
               ' quantities 3, 2 and 5 give CantidadKitts = 2; a component with no grid row keeps
               ' 0, which gives 0 kits.
               For x = 1 To UBound(PromoKitt)
                  Combinaciones = 0
                  For z = 1 To UBound(PromoKitt(x).Contenido)
                     If z = 1 Then
                        Combinaciones = PromoKitt(x).Contenido(z).Cantidad
                     Else
                        If Combinaciones > PromoKitt(x).Contenido(z).Cantidad Then Combinaciones = PromoKitt(x).Contenido(z).Cantidad
                     End If
                  Next
                  PromoKitt(x).CantidadKitts = Combinaciones
               Next

               ' HayPromocion is set for kit i when every one of its components was seen in the
               ' grid.
               For x = 1 To UBound(PromoKitt)
                  Cantidades = 0
                  For z = 1 To UBound(PromoKitt(i).Contenido)
                     If PromoKitt(i).Contenido(z).Encontrado Then
                        Cantidades += 1
                     End If
                  Next
                  If Cantidades = UBound(PromoKitt(i).Contenido) Then PromoKitt(i).HayPromocion = True
               Next

               If PromoKitt(i).HayPromocion Then
                  ' The saving is the number of kits times the gap between normal and offer price.
                  ' Example: 2 kits, MontoReal 150, PrecioOferta 120 give 2*150 - 2*120 = 60.
                  Ganancia = (PromoKitt(i).CantidadKitts * PromoKitt(i).MontoReal) - (PromoKitt(i).CantidadKitts * PromoKitt(i).PrecioOferta)
                  ' Each component's Cantidad is reused here as the number of units still to be
                  ' assigned to kits, starting at CantidadKitts.
                  For x = 1 To UBound(PromoKitt)
                     If PromoKitt(x).HayPromocion Then
                        For z = 1 To UBound(PromoKitt(x).Contenido)
                           PromoKitt(x).Contenido(z).Cantidad = PromoKitt(x).CantidadKitts
                        Next
                     End If
                  Next

                  ' Grid rows are handed kit units in row order until each component's allowance
                  ' runs out.
                  For z = 0 To Grid.Rows.Count - 1
                     Codigo = Grid.Item(Grid.Columns("CODIGO").Index, z).Value
                     For x = 1 To UBound(PromoKitt)
                        If PromoKitt(x).HayPromocion Then
                           For y = 1 To UBound(PromoKitt(x).Contenido)
                              ' Only components with units left are tagged, so extra rows of the
                              ' same code stay at normal price.
                              If Codigo = PromoKitt(x).Contenido(y).Codigo And PromoKitt(x).Contenido(y).Cantidad > 0 Then
                                 Grid.Item(Grid.Columns("POLITICA").Index, z).Value = "K"
                                 Grid.Item(Grid.Columns("PP").Index, z).Value = PromoKitt(x).Contenido(y).Precio
                                 ' CUANTOS is the smaller of the row quantity and the units left.
                                 ' Example: with 2 units left, a row of 3 gets 2 and leaves 0; a
                                 ' row of 1 gets 1 and leaves 1.
                                 If Grid.Item(Grid.Columns("CANTIDAD").Index, z).Value > PromoKitt(x).Contenido(y).Cantidad Then
                                    Grid.Item(Grid.Columns("CUANTOS").Index, z).Value = PromoKitt(x).Contenido(y).Cantidad
                                    PromoKitt(x).Contenido(y).Cantidad = 0
                                 ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, z).Value = PromoKitt(x).Contenido(y).Cantidad Then
                                    Grid.Item(Grid.Columns("CUANTOS").Index, z).Value = PromoKitt(x).Contenido(y).Cantidad
                                    PromoKitt(x).Contenido(y).Cantidad = 0
                                 ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, z).Value < PromoKitt(x).Contenido(y).Cantidad Then
                                    Grid.Item(Grid.Columns("CUANTOS").Index, z).Value = Grid.Item(Grid.Columns("CANTIDAD").Index, z).Value
                                    PromoKitt(x).Contenido(y).Cantidad -= Grid.Item(Grid.Columns("CANTIDAD").Index, z).Value
                                 End If
                              End If
                           Next
                        Else
                           ' Rows whose code belongs to a kit that was not completed lose their
                           ' POLITICA tag.
                           For y = 1 To UBound(PromoKitt(x).Contenido)
                              If Codigo = PromoKitt(x).Contenido(y).Codigo Then Grid.Item(Grid.Columns("POLITICA").Index, z).Value = ""
                           Next
                        End If
                     Next
                  Next
               End If

               ' TotalGanancia stays 0 when no listed kit was complete or no kit saved anything.
               TotalGanancia += Ganancia
               If Ganancia > 0 Then
                  ' A discount row is created for each grid row that holds a component of kit i,
                  ' named after the kit's Clave.
                  For z = 0 To Grid.Rows.Count - 1
                     If Grid.Item(Grid.Columns("CODIGO").Index, z).Value Is Nothing Then
                        Codigo = ""
                     Else
                        Codigo = Grid.Item(Grid.Columns("CODIGO").Index, z).Value
                     End If
                     For x = 1 To UBound(PromoKitt)
                        If x = i AndAlso PromoKitt(x).HayPromocion Then
                           For y = 1 To UBound(PromoKitt(x).Contenido)
                              If Codigo = PromoKitt(x).Contenido(y).Codigo Then
                                 TasaIVA = Grid.Item(Grid.Columns("%IVA").Index, z).Value
                                 TasaIEPS = Grid.Item(Grid.Columns("%IEPS").Index, z).Value
                                 ' The row discount is the units in the kit times the gap between
                                 ' the normal price and the kit price. Example: CUANTOS 2, PRECIO
                                 ' 100, PP 80 give 40.
                                 Dim Monto As Double = (Grid.Item(Grid.Columns("CUANTOS").Index, z).Value * Grid.Item(Grid.Columns("PRECIO").Index, z).Value) - (Grid.Item(Grid.Columns("CUANTOS").Index, z).Value * Grid.Item(Grid.Columns("PP").Index, z).Value)
                                 CreaDescuentoKitt(PromoKitt(i).Clave, TasaIEPS, TasaIVA, Monto)
                              End If
                           Next
                        End If
                     Next
                  Next
               End If
               ' Once kit i has been handled for the current document, its remaining Doctos
               ' entries are skipped, so a repeated entry cannot apply it twice.
               Exit For
            End If
         Next
      Next

      ' Kit discount rows are removed before the kits are evaluated and again when no kit produced
      ' savings. This also removes rows
      ' from CreaDescuentoTasa, since those carry the same "K" type.
      If TotalGanancia = 0 Then
         LimpiaRenglones("K")
      End If

      ' The discount grid is shown only while it holds at least one row of any type.
      If gridDescuento.Rows.Count >= 1 Then
         gridDescuento.Visible = True
      Else
         gridDescuento.Visible = False
      End If
   End Sub

   ''' <summary>
   ''' Adds a one-unit discount row for a tax-inclusive Monto without checking for duplicates, so
   ''' each call adds a row; the "K" tag lets LimpiaRenglones remove it later.
   ''' </summary>
   Private Sub CreaDescuentoKitt(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
      gridDescuento.Rows.Add(1)
      Dim Row = gridDescuento.Rows.Count - 1

      Dim NewPrecio, NewIVA, NewIEPS As Double
      NewPrecio = Monto
      ' The taxes are backed out in the reverse order of how they are built up. Example: Monto
      ' 125.28, IVA 16, IEPS 8 give 125.28/1.16 = 108, then 108/1.08 = 100.
      NewPrecio = NewPrecio / (1 + (PIVA / 100))
      NewPrecio = NewPrecio / (1 + (PIEPS / 100))
      NewIVA = NewPrecio * (PIVA / 100)
      ' IEPS is charged on the price plus IVA, so price, IVA and IEPS add back to Monto: 100 + 16
      ' + 9.28 = 125.28.
      NewIEPS = (NewPrecio + NewIVA) * (PIEPS / 100)

      gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Row).Value = 1
      gridDescuento.Item(gridDescuento.Columns("UMED").Index, Row).Value = "NA"
      gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Row).Value = "DESC"
      gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Row).Value = Concepto
      gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Row).Value = 0
      ' Every amount is stored negative so that the row subtracts from the invoice totals.
      gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Row).Value = PIEPS
      gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Row).Value = PIVA
      gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Row).Value = 0
      gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Row).Value = -(NewIEPS)
      gridDescuento.Item(gridDescuento.Columns("IVA").Index, Row).Value = -(NewIVA)
      gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Row).Value = -(Monto)
      gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Row).Value = "K"
   End Sub
#End Region

   ''' <summary>
   ''' Returns the average price of the PromoPart group that contains the code. Exit For leaves only
   ''' the inner loop, so the last matching group wins, and an unknown code returns 0.
   ''' </summary>
   Private Function PrecioPromedio(ByVal Codigo As String) As Double
      For i = 1 To UBound(PromoPart)
         For y = 1 To UBound(PromoPart(i).Codigos)
            If Codigo = PromoPart(i).Codigos(y) Then
               PrecioPromedio = PromoPart(i).PrecioPromedio
               Exit For
            End If
         Next
      Next
   End Function

   ''' <summary>
   ''' Returns the kit price of the code from the last kit that lists it, or 0 when no kit contains
   ''' the code.
   ''' </summary>
   Private Function PrecioPolitica(ByVal Codigo As String) As Double
      For i = 1 To UBound(PromoKitt)
         For y = 1 To UBound(PromoKitt(i).Contenido)
            If Codigo = PromoKitt(i).Contenido(y).Codigo Then
               PrecioPolitica = PromoKitt(i).Contenido(y).Precio
               Exit For
            End If
         Next
      Next
   End Function

   ''' <summary>
   ''' Works out an effective unit price for a code from its billed grid total, its kit units and
   ''' its normal price.
   ''' </summary>
   Private Function PrecioRealPoliticaKitts(ByVal Codigo As String, ByVal PrecioKitt As Double, ByVal PrecioNormal As Double) As Double
      Dim CantidadFacturada, TotalFacturado, TotalDevuelto As Double
      Dim UnidadesParaKitts As Integer
      Dim TotalNormal, TotalKitt As Double
      TotalFacturado = 0
      TotalKitt = 0
      ' Quantities and TOTAL values are summed over every grid row with this code.
      For i = 0 To Grid.Rows.Count - 1
         If Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value Then
            CantidadFacturada += Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
            TotalFacturado += Grid.Item(Grid.Columns("TOTAL").Index, i).Value
         End If
      Next

      ' The kit count is taken from the last kit that contains the code, and it stays 0 when the
      ' code is in no kit.
      For i = 1 To UBound(PromoKitt)
         For y = 1 To UBound(PromoKitt(i).Contenido)
            If Codigo = PromoKitt(i).Contenido(y).Codigo Then
               UnidadesParaKitts = PromoKitt(i).CantidadKitts
               Exit For
            End If
         Next
      Next

      ' TotalNormal is the number of units billed outside kits.
      TotalNormal = CantidadFacturada - UnidadesParaKitts
      TotalKitt = UnidadesParaKitts * PrecioKitt
      ' Example: 3 units billed for 300, 2 kits, PrecioKitt 80, PrecioNormal 100 give TotalNormal
      ' 1, TotalKitt 160, TotalDevuelto 100 - 160 = -60, and a result of (300 + 60)/3 = 120.
      If TotalNormal > 0 Then
         TotalDevuelto = (PrecioNormal * TotalNormal) - TotalKitt
      Else
         TotalDevuelto = PrecioNormal - TotalKitt
      End If

      ' When no row matches, CantidadFacturada is 0, and this Double division gives NaN or
      ' infinity instead of throwing an error.
      PrecioRealPoliticaKitts = (TotalFacturado - TotalDevuelto) / CantidadFacturada
   End Function

   ''' <summary>
   ''' Removes every discount row whose TIPO equals Tipo.
   ''' </summary>
   Private Sub LimpiaRenglones(ByVal Tipo As String)
      ' The loop walks backward because each RemoveAt shifts the rows after it, and going forward
      ' would skip the row that slides into the freed index.
      For i = gridDescuento.Rows.Count - 1 To 0 Step -1
         Dim TipoL As String = gridDescuento.Item(gridDescuento.Columns("TIPO").Index, i).Value
         If Tipo = TipoL Then gridDescuento.Rows.RemoveAt(i)
      Next
   End Sub

   ''' <summary>
   ''' Recomputes one grid row from the values held for it in Variables, so that entry and the grid
   ''' row must share the same index.
   ''' </summary>
   Private Sub CalculosXPrecio(ByVal Renglon As Integer)
      Dim RenglonRes As RenglonLLeno
      RenglonRes = Variables(Renglon)

      Dim Codigo As String
      Dim Cantidad, Precio As Double
      Dim PDescto, PIVA, PIEPS As Double
      With RenglonRes
         Codigo = .Codigo
         Precio = .Precio
         Cantidad = .Cantidad
         PDescto = .PDescto
         PIVA = .PIVA
         PIEPS = .PIEPS
      End With

      Dim Costos As New clsCalculos.clsCalculos
      Costos.Precio = Precio
      Costos.Cantidad = Cantidad
      Costos.PDesc = PDescto
      Costos.IVA = PIVA
      Costos.IEPS = PIEPS
      ' CalculosPOS produces the price after discount, the subtotals, the taxes and the total,
      ' which overwrite the computed columns of the row.
      With Costos.CalculosPOS()
         Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = .PrecioConDesc
         Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = .Subtotal
         Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = .Descuentos
         Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = .SubtotalDesc
         Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = .IVA
         Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = .IEPS
         Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = .Total
      End With
   End Sub

   ''' <summary>
   ''' Adds a discount row only once per Concepto, with the same tax back-out as the kit rows; its
   ''' "$" tag keeps it out of LimpiaRenglones("K").
   ''' </summary>
   Private Sub CreaDescuento(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
      Dim DescripcionBuffer As String
      ' The search compares descriptions in every row, whatever its TIPO.
      For i = 0 To gridDescuento.Rows.Count - 1
         DescripcionBuffer = gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, i).Value
         If DescripcionBuffer = Concepto Then Exit Sub 'YA EXISTE LA POLITICA NO SE INSERTA OTRO RENGLON
      Next
      gridDescuento.Rows.Add(1)
      Dim Row = gridDescuento.Rows.Count - 1

      Dim NewPrecio, NewIVA, NewIEPS As Double
      NewPrecio = Monto
      NewPrecio = NewPrecio / (1 + (PIVA / 100))
      NewPrecio = NewPrecio / (1 + (PIEPS / 100))
      NewIVA = NewPrecio * (PIVA / 100)
      NewIEPS = (NewPrecio + NewIVA) * (PIEPS / 100)

      gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Row).Value = 1
      gridDescuento.Item(gridDescuento.Columns("UMED").Index, Row).Value = "NA"
      gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Row).Value = "DESC"
      gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Row).Value = Concepto
      gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Row).Value = 0
      gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Row).Value = PIEPS
      gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Row).Value = PIVA
      gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Row).Value = 0
      gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Row).Value = -(NewIEPS)
      gridDescuento.Item(gridDescuento.Columns("IVA").Index, Row).Value = -(NewIVA)
      gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Row).Value = -(Monto)
      gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Row).Value = "$"
   End Sub

   ''' <summary>
   ''' Adds at most one discount row per pair of IEPS and IVA rates, using the same tax back-out.
   ''' </summary>
   Private Sub CreaDescuentoTasa(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
      For i = 0 To gridDescuento.Rows.Count - 1
         Dim IVAL As Double = gridDescuento.Item(gridDescuento.Columns("%IVA").Index, i).Value
         Dim IEPSL As Double = gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, i).Value
         ' Any existing row with the same pair of rates blocks the insert, including kit rows and
         ' "$" rows, so the Monto of a later call for those rates is dropped.
         If PIEPS = IEPSL And PIVA = IVAL Then Exit Sub
      Next
      gridDescuento.Rows.Add(1)
      Dim Row = gridDescuento.Rows.Count - 1

      Dim NewPrecio, NewIVA, NewIEPS As Double
      NewPrecio = Monto
      NewPrecio = NewPrecio / (1 + (PIVA / 100))
      NewPrecio = NewPrecio / (1 + (PIEPS / 100))
      NewIVA = NewPrecio * (PIVA / 100)
      NewIEPS = (NewPrecio + NewIVA) * (PIEPS / 100)

      gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Row).Value = 1
      gridDescuento.Item(gridDescuento.Columns("UMED").Index, Row).Value = "NA"
      gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Row).Value = "DESC"
      gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, Row).Value = Concepto
      gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Row).Value = 0
      gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Row).Value = PIEPS
      gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Row).Value = PIVA
      gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Row).Value = 0
      gridDescuento.Item(gridDescuento.Columns("SUB_DESC").Index, Row).Value = -(NewPrecio)
      gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Row).Value = -(NewIEPS)
      gridDescuento.Item(gridDescuento.Columns("IVA").Index, Row).Value = -(NewIVA)
      gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Row).Value = -(Monto)
      gridDescuento.Item(gridDescuento.Columns("TIPO").Index, Row).Value = "K"
   End Sub

End Class
