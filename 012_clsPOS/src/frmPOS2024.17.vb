' Handles switching between sale notes, kit promotions, discount rows and price entry for a
' point-of-sale form whose sale lines live in Grid. Choosing a note, from the sale buttons or from
' a new sale, goes through CambiaNota. CambiaNota removes the previous note's "X" discount rows,
' sets up the controls from TNotas and then runs the folio, header, price, line and kit policy
' passes in that order. PoliticasKitts matches grid rows against the PromoKitt table, marks the
' rows that make up complete kits with "#" and adds or updates one negative "K" row per kit
' through CreaDescuentoKitt. CreaDescuento adds or updates negative "X" rows, which BorraPoliticas
' later removes. Price entry checks the typed price and then either passes the line to Meter or
' moves focus to the line discount box.
Imports clsPOS.modPOS
Imports btnPedidos19.clsCorte2
Imports ExtControls.ventanas
Imports clsConexiones
Imports clsClientes.clsClientes
Imports clsInventario.clsMovimientosInventario
Imports ExtControls.metodosnumericos
Imports clsCxC.clsCxC
Imports LibPrintTicketMatriz.PrintTicket
Imports ReportesImpresiones.modReportes
Imports clsCxP.clsCxP
Imports System.text
Imports clsCalculos.clsCalculos
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds kit promotions from scratch on each call. It zeroes the per-kit tallies, adds grid
    ''' rows to the matching kit components, works out how many whole kits the note holds, marks the
    ''' rows that make up those kits and adds a negative discount row per kit. It only runs when all
    ''' of these hold: the PROMOCIONES key in Conf.ini reads true, the till is not a COBROS till,
    ''' noCumpleHora is false, the form is not in edit mode and PromoKitt has entries past index 0.
    ''' </summary>
    Private Sub PoliticasKitts()
        If Not CBool(modPOS.ObtenerDatosIni(modPOS.AppPath & "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then

        Else
            If modPOS.TIPOCAJA = "COBROS" Then Exit Sub

            If noCumpleHora() Then Exit Sub

            If Editar Then Exit Sub
            'Primero inicializa el arreglo a valores en 0
            If UBound(PromoKitt) = 0 Then Exit Sub

            Dim I, J, g, w As Integer
            Dim c, dblCantidad, elPrecio As Double
            Dim CodigoBuscar As String
            ' The tallies are cleared on every call, so counts from an earlier run of this method
            ' never carry over into this one.
            For I = 1 To UBound(PromoKitt)
                PromoKitt(I).Acumulados = 0
                PromoKitt(I).PrecioReal = 0
                PromoKitt(I).HayPromocion = False
                For J = 1 To UBound(PromoKitt(I).Contenido)
                    PromoKitt(I).Contenido(J).Cantidad = 0
                    PromoKitt(I).Contenido(J).Encontrado = False
                Next
            Next


            Grid.Refresh()
            Grid.Refresh()

            ' A row's quantity is added to every kit that lists its code. Exit For only stops the
            ' component search inside one kit, so a code listed in two kits counts toward both.
            For I = 0 To Grid.Rows.Count - 1
                If Grid.Item(Grid.Columns("CODIGO").Index, I).Value Is Nothing Then CodigoBuscar = "" Else CodigoBuscar = Grid.Item(Grid.Columns("CODIGO").Index, I).Value
                elPrecio = Grid.Item(Grid.Columns("PRECIO").Index, I).Value
                dblCantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value
                c = Grid.Item(Grid.Columns("PRECIO").Index, I).Value
                Dim PorcIeps As Double = Grid.Item(Grid.Columns("%IEPS").Index, I).Value
                Dim PorcIva As Double = Grid.Item(Grid.Columns("%IVA").Index, I).Value
                ' Rows marked "#" by an earlier run are unmarked here so the marking pass below
                ' starts fresh. Rows that still belong to a complete kit get "#" again further
                ' down.
                If Grid.Item("POLITICA", I).Value = "#" Then
                    Grid.Item(Grid.Columns("POLITICA").Index, I).Value = ""
                    Grid.Item(Grid.Columns("PP").Index, I).Value = 0
                End If
                For g = 1 To UBound(PromoKitt)

                    For J = 1 To UBound(PromoKitt(g).Contenido)
                        ' At this stage PrecioReal sums price times quantity over the matching
                        ' rows. Once the kit is complete it is replaced further down by the price
                        ' of a single kit.
                        If CodigoBuscar = PromoKitt(g).Contenido(J).Codigo Then
                            PromoKitt(g).PrecioReal = PromoKitt(g).PrecioReal + elPrecio * dblCantidad
                            PromoKitt(g).Contenido(J).Cantidad = PromoKitt(g).Contenido(J).Cantidad + dblCantidad
                            ' Encontrado turns true once the summed quantity reaches the
                            ' component's Meta. With a Meta of 2, two rows of 1 set it on the
                            ' second row.
                            If PromoKitt(g).Contenido(J).Cantidad >= PromoKitt(g).Contenido(J).Meta Then
                                PromoKitt(g).Contenido(J).Encontrado = True
                            End If
                            PromoKitt(g).Acumulados = dblCantidad
                            PromoKitt(g).Contenido(J).PIEPS = PorcIeps
                            PromoKitt(g).Contenido(J).PIVA = PorcIva

                            ' PrecioSINPromo keeps the price of the last matching row. Renglon
                            ' keeps the grid index of the last row that matched any component of
                            ' the kit, and CreaDescuentoKitt bases the new row's RENGLON on that
                            ' index.
                            PromoKitt(g).Contenido(J).PrecioSINPromo = elPrecio

                            PromoKitt(g).Renglon = I
                            Exit For
                        End If
                    Next
                Next
            Next

            Dim CuantosKitts, CuantosEncontrados As Integer
            Dim PrecioTotalKitts, ElDsctoKitts As Double
            Dim PorcIvaKitt, PorcIepsKitt As Double
            'Recorremos el arreglo buscando Politicas que apliquen para la Nota
            PrecioTotalKitts = 0
            ' A kit is evaluated only when one of its Doctos entries equals NotaActual. The Exit
            ' For at the end of this block stops after the first such entry, so each kit is
            ' handled at most once per call.
            For I = 1 To UBound(PromoKitt)
                For w = 1 To UBound(PromoKitt(I).Doctos)
                    If PromoKitt(I).Doctos(w) = NotaActual Then
                        ElDsctoKitts = 0
                        CuantosKitts = 0
                        ' Kit counts and HayPromocion are worked out for every kit, not only kit
                        ' I, because the unit reset and the discount search below look at all kits
                        ' with HayPromocion set.
                        For J = 1 To UBound(PromoKitt)
                            CuantosKitts = 0
                            ' The number of complete kits is the smallest number of times a
                            ' component's summed quantity holds its Meta. Quantities 3 and 2 with
                            ' Metas 1 and 2 give 1 kit. Int drops a partial kit.
                            For g = 1 To UBound(PromoKitt(J).Contenido)
                                If g = 1 Then
                                    CuantosKitts = Int(PromoKitt(J).Contenido(g).Cantidad / PromoKitt(J).Contenido(g).Meta)
                                Else
                                    If CuantosKitts > Int(PromoKitt(J).Contenido(g).Cantidad / PromoKitt(J).Contenido(g).Meta) Then CuantosKitts =
                                        Int(PromoKitt(J).Contenido(g).Cantidad / PromoKitt(J).Contenido(g).Meta)
                                End If
                            Next
                            PromoKitt(J).CantidadKitts = CuantosKitts
                        Next


                        'Revisamos que se cumplan todos los componentes del kitt
                        For J = 1 To UBound(PromoKitt)
                            'Checar en Politica que se cumplan todas las partidas de la Promo donde apliquen Partidas
                            CuantosEncontrados = 0
                            For g = 1 To UBound(PromoKitt(J).Contenido)
                                If PromoKitt(J).Contenido(g).Encontrado = True Then
                                    CuantosEncontrados = CuantosEncontrados + 1
                                End If
                            Next
                            ' A kit qualifies only when every one of its components reached its
                            ' Meta. A single short component leaves HayPromocion false, and the
                            ' kit gets no discount.
                            If CuantosEncontrados = UBound(PromoKitt(J).Contenido) Then
                                PromoKitt(J).HayPromocion = True
                            End If
                        Next


                        If PromoKitt(I).HayPromocion Then
                            CuantosKitts = PromoKitt(I).CantidadKitts
                            ' PrecioReal is reset to the price of one kit, that is Meta units of
                            ' each component at its last seen price, so the discount below scales
                            ' with CantidadKitts.
                            PromoKitt(I).PrecioReal = 0

                            For g = 1 To UBound(PromoKitt(I).Contenido)
                                PromoKitt(I).PrecioReal = PromoKitt(I).PrecioReal + PromoKitt(I).Contenido(g).PrecioSINPromo * PromoKitt(I).Contenido(g).Meta
                            Next

                            ' The discount is the number of kits times the gap between the Meta
                            ' units of each component and the offer price. With component prices 30
                            ' and 20, Metas of 1, an offer of 40 and 2 kits, PrecioReal is 50 and
                            ' the discount is 20.
                            ElDsctoKitts = CuantosKitts * PromoKitt(I).PrecioReal - CuantosKitts * PromoKitt(I).PrecioOferta

                            ' From here each component's Cantidad is reused as the count of units
                            ' still to mark, starting at the number of kits times its Meta.
                            For J = 1 To UBound(PromoKitt)
                                If PromoKitt(J).HayPromocion Then
                                    For g = 1 To UBound(PromoKitt(J).Contenido)
                                        PromoKitt(J).Contenido(g).Cantidad = PromoKitt(J).CantidadKitts * PromoKitt(J).Contenido(g).Meta
                                    Next
                                End If
                            Next

                            'Remarcamos partidas para facturar
                            For X = 0 To Grid.Rows.Count - 1
                                ' Rows are used up in grid order. CUANTOS gets the smaller of the
                                ' row quantity and the units the kit still needs, and the rest
                                ' carries over to the next matching row. With 3 units still
                                ' needed, rows of 2 and 5 get CUANTOS 2 and 1.
                                CodigoBuscar = Grid.Item(Grid.Columns("CODIGO").Index, X).Value
                                For J = 1 To UBound(PromoKitt)
                                    ' Only the kit being evaluated, I, marks rows here, although
                                    ' the loop walks every kit.
                                    If J = I AndAlso PromoKitt(J).HayPromocion Then
                                        For g = 1 To UBound(PromoKitt(J).Contenido)
                                            If CodigoBuscar = PromoKitt(J).Contenido(g).Codigo And
                                                PromoKitt(J).Contenido(g).Cantidad > 0 Then

                                                Grid.Item(Grid.Columns("POLITICA").Index, X).Value = "#"
                                                ' PP receives the component's Precio from PromoKitt,
                                                ' not the price shown in the grid row.
                                                Grid.Item(Grid.Columns("PP").Index, X).Value = PromoKitt(J).Contenido(g).Precio

                                                If Grid.Item(Grid.Columns("CANTIDAD").Index, X).Value >
                                                   PromoKitt(J).Contenido(g).Cantidad Then
                                                    Grid.Item(Grid.Columns("CUANTOS").Index, X).Value =
                                                        PromoKitt(J).Contenido(g).Cantidad
                                                    PromoKitt(J).Contenido(g).Cantidad = 0
                                                Else
                                                    If Grid.Item(Grid.Columns("CANTIDAD").Index, X).Value =
                                                       PromoKitt(J).Contenido(g).Cantidad Then
                                                        Grid.Item(Grid.Columns("CUANTOS").Index, X).Value =
                                                            PromoKitt(J).Contenido(g).Cantidad
                                                        PromoKitt(J).Contenido(g).Cantidad = 0
                                                    Else
                                                        If Grid.Item(Grid.Columns("CANTIDAD").Index, X).Value <
                                                           PromoKitt(J).Contenido(g).Cantidad Then
                                                            Grid.Item(Grid.Columns("CUANTOS").Index, X).Value =
                                                                Grid.Item(
                                                                    Grid.Columns("CANTIDAD").Index, X).Value
                                                            PromoKitt(J).Contenido(g).Cantidad =
                                                                PromoKitt(J).Contenido(g).Cantidad -
                                                                Grid.Item(Grid.Columns("CANTIDAD").Index, X).Value
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Else
                                    End If
                                Next
                            Next
                        Else
                        End If
                        ' ElDsctoKitts was reset to 0 for this kit, so it stays 0 and adds nothing
                        ' when the kit did not qualify.
                        PrecioTotalKitts = PrecioTotalKitts + ElDsctoKitts
                        If ElDsctoKitts > 0 Then

                            'Antes de Crear el Descuento Buscar el Concepto del Descuento
                            For X = 0 To Grid.Rows.Count - 1
                                ' The discount row is requested once for each grid row that
                                ' matches a component of any qualifying kit. CreaDescuentoKitt
                                ' only creates the row on the first call; later calls just reset
                                ' its quantity and total. The IVA and IEPS rates on the discount
                                ' row therefore come from the first matching row.
                                If Grid.Item(Grid.Columns("CODIGO").Index, X).Value Is Nothing Then CodigoBuscar = "" _
                                Else CodigoBuscar = Grid.Item(Grid.Columns("CODIGO").Index, X).Value
                                For J = 1 To UBound(PromoKitt)
                                    If PromoKitt(J).HayPromocion Then
                                        For g = 1 To UBound(PromoKitt(J).Contenido)
                                            If CodigoBuscar = PromoKitt(J).Contenido(g).Codigo Then
                                                ' PorcIvaKitt and PorcIepsKitt are Doubles, so
                                                ' fractional rates from the grid are kept.
                                                PorcIvaKitt = Grid.Item(Grid.Columns("%IVA").Index, X).Value
                                                PorcIepsKitt = Grid.Item(Grid.Columns("%IEPS").Index, X).Value
                                                Dim Descuento As Double
                                                ' Descuento is the saving for one kit; the discount
                                                ' row multiplies it by CantidadKitts to get its
                                                ' total.
                                                Descuento = (PromoKitt(I).PrecioReal - PromoKitt(I).PrecioOferta)
                                                If Descuento > 0 Then
                                                    CreaDescuentoKitt(PromoKitt(I).CantidadKitts, PromoKitt(I).Clave,
                                                                      PromoKitt(I).Descripcion, PorcIepsKitt,
                                                                      PorcIvaKitt, Descuento, PromoKitt(I).Renglon)
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            Next
                        End If
                        Exit For
                    End If
                Next
            Next
            If PrecioTotalKitts = 0 Then
            End If
        End If
    End Sub


    Private Sub BorraPoliticas()
        ' Rows are walked from the bottom up so that removing one does not shift the index of rows
        ' not yet checked. Only "X" rows from CreaDescuento are removed; "K" kit rows and "#"
        ' component rows stay.
        For I As Integer = Grid.Rows.Count - 1 To 0 Step -1
            If Grid.Item("POLITICA", I).Value = "X" Then
                Grid.Rows.RemoveAt(I)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each sale button first checks its own permission code through Acceso.Acceso, 666 to 673 for
    ''' notes 1 to 8. It then records the chosen index in IDentificadorNota before switching notes.
    ''' </summary>
    Private Sub btnVenta1_Click(sender As Object, e As EventArgs) Handles btnVenta1.Click
        If Not Acceso.Acceso(666, True, "") Then Exit Sub
        IDentificadorNota = 1
        CambiaNota(1)
    End Sub
    Private Sub btnVenta2_Click(sender As Object, e As EventArgs) Handles btnVenta2.Click
        If Not Acceso.Acceso(667, True, "") Then Exit Sub
        IDentificadorNota = 2
        CambiaNota(2)
    End Sub
    Private Sub btnVenta3_Click(sender As Object, e As EventArgs) Handles btnVenta3.Click
        If Not Acceso.Acceso(668, True, "") Then Exit Sub
        IDentificadorNota = 3
        CambiaNota(3)
    End Sub
    Private Sub btnVenta4_Click(sender As Object, e As EventArgs) Handles btnVenta4.Click
        If Not Acceso.Acceso(669, True, "") Then Exit Sub
        IDentificadorNota = 4
        CambiaNota(4)
    End Sub
    Private Sub btnVenta5_Click(sender As Object, e As EventArgs) Handles btnVenta5.Click
        If Not Acceso.Acceso(670, True, "") Then Exit Sub
        IDentificadorNota = 5
        CambiaNota(5)
    End Sub
    Private Sub btnVenta6_Click(sender As Object, e As EventArgs) Handles btnVenta6.Click
        If Not Acceso.Acceso(671, True, "") Then Exit Sub
        IDentificadorNota = 6
        CambiaNota(6)
    End Sub
    Private Sub btnVenta7_Click(sender As Object, e As EventArgs) Handles btnVenta7.Click
        If Not Acceso.Acceso(672, True, "") Then Exit Sub
        IDentificadorNota = 7
        CambiaNota(7)
    End Sub
    Private Sub btnVenta8_Click(sender As Object, e As EventArgs) Handles btnVenta8.Click
        If Not Acceso.Acceso(673, True, "") Then Exit Sub
        IDentificadorNota = 8
        CambiaNota(8)

    End Sub
    ''' <summary>
    ''' Switches the form to entry Nota of TNotas, which is indexed from 1. Picking the note that is
    ''' already active only resyncs the price list combo. Otherwise the "X" discount rows of the
    ''' previous note are removed before the new settings are applied.
    ''' </summary>
    Private Sub CambiaNota(Nota As Integer)
        If NotaActual = TNotas(Nota).Nota Then
            ' PrecioActual counts price lists from 1 while SelectedIndex counts from 0, so price
            ' list 2 selects item 1.
            cboPrecio.SelectedIndex = PrecioActual - 1
            Exit Sub
        Else
            BorraPoliticas()
        End If

        lblNota.Text = TNotas(Nota).Descripcion
        NotaActual = TNotas(Nota).Nota
        PrecioActual = TNotas(Nota).Precio
        If TNotas(Nota).CapturarDesctoCabezas = True Then

            txtDescuentoGeneral.Enabled = True
        Else
            txtDescuentoGeneral.Enabled = False
        End If
        cboPrecio.SelectedIndex = PrecioActual - 1
        ' Both branches reset the customer to the counter customer MOSTR; the note setting only
        ' decides whether the user can change it.
        If TNotas(Nota).CapturarCliente = True Then
            txtCliente.Enabled = True
            btnCliente.Enabled = True
            txtCliente.Texto = "MOSTR"
            txtNombreCliente.Texto = "VENTAS MOSTRADOR"
        Else
            txtCliente.Enabled = False
            txtCliente.Texto = "MOSTR"
            txtNombreCliente.Texto = "VENTAS MOSTRADOR"
            btnCliente.Enabled = False
        End If

        cboPrecio.Enabled = TNotas(Nota).MODIFICAR_PRECIOS
        ' The price box appears only when the note allows price changes and CapturarPrecio is also
        ' set. lblPrecio follows the box's visibility.
        If TNotas(Nota).MODIFICAR_PRECIOS = True And CapturarPrecio Then
            txtPrecio.Visible = True
        Else
            txtPrecio.Visible = False
        End If
        txtPDescto.Visible = TNotas(Nota).CapturarDesctoPartidas
        lblPDescto.Visible = TNotas(Nota).CapturarDesctoPartidas
        lblPrecio.Visible = txtPrecio.Visible
        ' In edit mode the method stops here, so no new folio is taken and no policy pass runs.
        If Editar Then Exit Sub
        ' The policy passes run in this order, and PoliticasKitts reads PRECIO and CANTIDAD from
        ' the grid as the calls before it left them.
        DameFolio()
        PoliticaCabeza()
        CambiaPrecios()
        PoliticasPartidas()
        PoliticasKitts()
        If txtCliente.Enabled Then
            tmrPosicionar.Enabled = True
        Else
            tmrPosicionar.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Adds or updates the one negative row that carries a kit's discount. An existing row whose
    ''' DESCRIPCION equals Descripcion is reused: its CANTIDAD becomes Cantidad and its TOTAL is
    ''' recomputed from its own PRECIO. Repeat calls therefore never add a second discount row.
    ''' </summary>
    Private Sub CreaDescuentoKitt(ByVal Cantidad As Integer, ByVal Concepto As String, ByVal Descripcion As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double, ByVal RenglonDesc As Integer)
        Dim Iva, Ieps As Double
        Dim Renglon As Integer
        Dim ConceptoGrid As String
        Dim Monto2 As Double

        For I As Integer = 0 To Grid.Rows.Count - 1
            ConceptoGrid = Grid.Item(Grid.Columns("DESCRIPCION").Index, I).Value
            If ConceptoGrid = Descripcion Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value = Cantidad
                Grid.Item(Grid.Columns("TOTAL").Index, I).Value = Cantidad * Grid.Item(Grid.Columns("PRECIO").Index, I).Value
                Exit Sub
            End If
        Next

        Grid.Rows.Add(1)

        Renglon = Grid.Rows.Count - 1
        ' RENGLON is set just past the component row it follows, so a Renglon of 4 gives 5.1.
        Grid.Item(Grid.Columns("RENGLON").Index, Renglon).Value = RenglonDesc + 1.1
        ' Monto2 strips IVA and then IEPS from the tax-included amount. For example, 116 with 16
        ' percent IVA and 0 IEPS gives 100.
        Monto2 = (Monto / (1.0 + (PIVA / 100.0)))
        Monto2 = (Monto2 / (1.0 + (PIEPS / 100.0)))

        Iva = Monto2 * (PIVA / 100)
        Ieps = (Monto2 + Iva) * (PIEPS / 100)

        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = "NA"
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Concepto
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
        ' PRECIO holds the discount for one kit and TOTAL the discount for all kits, both
        ' negative. A Monto of 20 with 2 kits gives -20 and -40.
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Monto * (-1)
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Cantidad * Monto * (-1)
        ' The "K" mark keeps this row out of BorraPoliticas, which only removes "X" rows.
        Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "K"

        Grid.Rows(Renglon).DefaultCellStyle.ForeColor = Color.Red

    End Sub
    Private Sub PromosPrevia(Concepto)

    End Sub
    ''' <summary>
    ''' Adds or updates a negative discount row for a line policy, taking Monto per unit. The row
    ''' named by RenglonRemover is dropped first and the field is cleared. A value of 0 means there
    ''' is nothing to remove, so row 0 cannot be dropped this way.
    ''' </summary>
    Private Sub CreaDescuento(ByVal Cantidad As Integer, ByVal Concepto As String, ByVal Descripcion As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double, ByVal RenglonDesc As Integer)
        Dim Iva, Ieps As Double
        Dim Renglon As Integer
        Dim ConceptoGrid As String
        Dim Monto2 As Double
        If RenglonRemover > 0 Then Grid.Rows.RemoveAt(RenglonRemover)
        RenglonRemover = 0
        For I As Integer = 0 To Grid.Rows.Count - 1
            ConceptoGrid = Grid.Item(Grid.Columns("DESCRIPCION").Index, I).Value
            If ConceptoGrid = Descripcion Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value = Cantidad
                Grid.Item(Grid.Columns("TOTAL").Index, I).Value = Cantidad * Grid.Item(Grid.Columns("PRECIO").Index, I).Value
                Exit Sub
            End If
        Next

        Grid.Rows.Add(1)

        Renglon = Grid.Rows.Count - 1


        ' Monto becomes the amount for all units, and PRECIO divides it back to one unit. A Monto
        ' of 5 with Cantidad 3 gives TOTAL -15 and PRECIO -5.
        Monto = Monto * Cantidad
        Monto2 = (Monto / (1.0 + PIVA / 100.0))
        Monto2 = (Monto2 / (1.0 + (PIEPS / 100.0)))

        Iva = Monto2 * (PIVA / 100)
        Ieps = (Monto2 + Iva) * (PIEPS / 100)
        Grid.Item(Grid.Columns("RENGLON").Index, Renglon).Value = RenglonDesc + 1.1
        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = "NA"
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Concepto
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = (Monto / Cantidad) * (-1)
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Monto * (-1)
        ' The "X" mark lets BorraPoliticas remove this row when the note changes.
        Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "X"

        Grid.Rows(Renglon).DefaultCellStyle.ForeColor = Color.Red
        Grid.Refresh()
    End Sub
    ''' <summary>
    ''' Checks the typed price when the price box advances. A price above 999999 needs the user's
    ''' confirmation. A zero or negative price is refused and focus goes back to the box.
    ''' </summary>
    Private Sub txtPrecio_Avanza() Handles txtPrecio.Avanza
        If txtPrecio.Valor > 999999 Then
            If Not Mensaje.Mensaje("El monto del precio es mayor a 999999", "¿Deseas continuar?", False, True, True) Then
                txtPrecio.Enfoca()
                Exit Sub
            End If
        End If
        If txtPrecio.Valor <= 0 Then
            Mensaje.Mensaje("No puedes capturar un precio igual o menor a 0", "", True, False, True)
            txtPrecio.Enfoca()
            Exit Sub
        End If
        ' When the line discount box is hidden, the item is added at once through Meter with the
        ' typed price and the general discount. When the box is visible, focus moves to it instead
        ' and no item is added here.
        If Not txtPDescto.Visible Then
            If txtCantidad.Texto = "0" Then
                Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
                txtCantidad.Enfoca()
                Exit Sub
            End If
            Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtPrecio.Valor, IEPS_PORC, IVA_PORC, txtDescuentoGeneral.Valor)
        Else
            txtPDescto.Enfoca()
        End If
    End Sub
    Private Sub txtPrecio_KeyPush(ByVal e As KeyEventArgs) Handles txtPrecio.KeyPush
        ' F6 is marked handled before the code check, so the key is consumed even when no product
        ' code has been entered.
        If e.KeyCode = Keys.F6 Then
            e.Handled = True
            If txtCodigo.Texto = "" Then Exit Sub
            'Buscar Precios Ofertas
            Dim Precios As New frmOtrosPrecios
            Precios.Codigo = txtCodigo.Texto
            Precios.Descripcion = lblDescripcion.Text
            Precios.Location = New Point(400, 300)
            ' The alternate price dialog is modal, and its price replaces the typed one only when
            ' it returns with Ok set.
            Precios.ShowDialog()
            If Precios.Ok Then txtPrecio.Valor = Precios.Precio
        End If
    End Sub

    Private Sub btnAbonoCxC_Click(sender As Object, e As EventArgs) Handles btnAbonoCxC.Click
        ' CreditoPOS takes priority: when both flags are set, only the ticket payment form opens.
        ' When neither flag is set, the button does nothing.
        If CreditoPOS Then
            Dim Pagos As New frmAbonoTickets
            Pagos.Show()
        ElseIf CxCPOS Then
            Dim cxc As New clsCxC.clsCxC
            cxc.CrearMovimiento(True)
        End If
    End Sub

    ''' <summary>
    ''' Starts a new sale: it clears the form, switches to the default note through CambiaNota,
    ''' re-enables the entry controls and leaves edit mode.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click

        Limpiar()
        lblPago.Visible = True
        txtPago.Visible = True
        lblCambio.Visible = True
        txtCambio.Visible = True

        CambiaNota(NotaDefault)
        btnNuevo.Visible = False
        btnGrabar.Enabled = True
        btnImprimir.Visible = False
        btnCFDI.Enabled = False
        lblStatus.Visible = False
        txtFecha.Fecha = modPOS.DameFechaPOS()
        txtUsuario.Texto = modPOS.GlobalUsuario
        txtID.Enabled = True
        txtID.Texto = ""
        btnShow.Enabled = True
        txtCodigo.Enabled = True
        lblCodigo.Enabled = True
        txtCantidad.Enabled = True
        lblCantidad.Enabled = True
        txtPrecio.Enabled = True
        lblPrecio.Enabled = True
        txtPDescto.Enabled = True
        lblPDescto.Enabled = True
        Borde.BorderColor = Color.Red
        btnCFDI.Enabled = False
        btnUltimo.Enabled = True
        btnEnvio.Enabled = True
        ' Leaving edit mode re-enables the line entry controls and clears Editar, so later calls
        ' to CambiaNota and PoliticasKitts no longer stop at their Editar checks.
        If Editar Then
            lblCodigo.Enabled = True
            txtCodigo.Enabled = True
            lblCantidad.Enabled = True
            txtCantidad.Enabled = True
            lblPrecio.Enabled = True
            txtPrecio.Enabled = True
            lblPDescto.Enabled = True
            txtPDescto.Enabled = True
            Editar = False
        End If
        CongelaNotas()
        ' A COBROS till starts tmrID instead of focusing an entry box. Otherwise focus goes to the
        ' quantity box first when PrimeroCantidad is set and the box is visible, and to the code
        ' box in every other case.
        If modPOS.TIPOCAJA = "COBROS" Then
            tmrID.Enabled = True
        Else
            If PrimeroCantidad And txtCantidad.Visible Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
        End If
    End Sub
End Class
