' Computes kit promotions for a sales note held in the form's Grid and writes negative discount
' lines into gridDescuento. PoliticasKitts resets the shared PromoKitt array, accumulates grid
' quantities and prices for each kit component, and decides how many complete kits the note holds.
' It then marks the consumed rows through POLITICA, CUANTOS and PP and calls CreaDescuentoKitt for
' each one. Every discount builder splits a gross amount into subtotal, IVA and IEPS with the same
' formula and tags the row in TIPO, which LimpiaRenglones uses to remove rows by type before a
' rebuild. Price lookups read the shared PromoKitt and PromoPart arrays, whose slot 0 is skipped,
' and CalculosXPrecio recomputes one grid row's amounts from its captured values.
Imports ClassLibrary1.Mensaje
Imports clsConexiones.Conexiones
Imports clsFiltroVistas.FiltroVistas
Imports clsAccesos.Accesos
Imports clsMensaje.Mensaje
Imports System.Web.Services
Imports System.Data.SqlClient
Imports clsProcedures.Procedures
Imports clsInventario.Inventario
Imports clsCalculos.Calculos
Imports clsClientes.Clientes
Imports clsCrearTablas.CrearTablas
Imports clsDocto.Docto
Imports ReportesImpresiones.Reportes
Imports clsMinv.Minv
Imports clsFormasPago.FormasPago
Imports clsSyncRenreRo.SyncRenreRo
Imports clsCFDI.CFDI
Imports clsCrypto.Crypto
Imports clsReportesFacturas.ReportesFacturas
Imports clsTermica80.Termica80
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form

#Region " Estructuras "

#End Region

#Region " Functions y Subs "

    ''' <summary>
    ''' Rebuilds the kit discount rows for the current note. It runs only when the PROMOCIONESFACT
    ''' key in the DATOS section of Conf.ini is true. It reads CODIGO, CANTIDAD, PRECIO and the tax
    ''' columns and rewrites POLITICA, PP and CUANTOS, so those inputs must be filled before it is
    ''' called.
    ''' </summary>
    Private Sub PoliticasKitts()
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then
            Return
        End If
        Dim Cantidad As Double
        Dim CodigoPromo As String
        Dim PrecioNor As Double
        Dim TasaIEPS As Double
        Dim TasaIVA As Double

        ' PromoKitt uses slots from 1 up, so an upper bound of 0 means no kit is loaded; the
        ' method then returns before clearing anything, including old K rows.
        If UBound(PromoKitt) = 0 Then
            Return
        End If

        'Inicia desde 1 porque la promocion 0 es vacia
        For I As Integer = 1 To UBound(PromoKitt)
            ' Each run starts every kit from zero. The per-component Cantidad reset matters
            ' because the accumulation below tests it for 0 to spot a component's first row.
            PromoKitt(I).Acumulados = 0
            PromoKitt(I).MontoReal = 0
            PromoKitt(I).HayPromocion = False

            For J As Integer = 1 To UBound(PromoKitt(I).Contenido)
                PromoKitt(I).Contenido(J).Cantidad = 0
            Next
        Next

        ' Kit rows from an earlier run are removed before they are built again.
        LimpiaRenglones("K")

        '--Acumula Puestos y asigna monto real
        For N As Integer = 0 To Grid.Rows.Count - 1
            ' An empty grid row gives a Nothing code, which becomes an empty string so no
            ' component matches; its numeric cells convert to 0.
            If Grid(Grid.Columns("CODIGO").Index, N).Value Is Nothing Then
                CodigoPromo = ""
            Else
                CodigoPromo = Grid(Grid.Columns("CODIGO").Index, N).Value
            End If

            Cantidad = Grid(Grid.Columns("CANTIDAD").Index, N).Value
            PrecioNor = Grid(Grid.Columns("PRECIO").Index, N).Value
            TasaIEPS = Grid(Grid.Columns("%IEPS").Index, N).Value
            TasaIVA = Grid(Grid.Columns("%IVA").Index, N).Value

            'Recorro el numero de KITTS totales
            For I As Integer = 1 To UBound(PromoKitt)
                'Contenido
                For J As Integer = 1 To UBound(PromoKitt(I).Contenido)
                    ' Exit For leaves only the component loop, so one row can feed several kits
                    ' that share the code. MontoReal adds the unit price only on the first row
                    ' seen for each component, which makes it the normal price of one full kit:
                    ' components priced 50 and 30 give 80, even when the first component appears
                    ' on two rows.
                    If CodigoPromo = PromoKitt(I).Contenido(J).Codigo Then
                        If PromoKitt(I).Contenido(J).Cantidad = 0 Then
                            PromoKitt(I).MontoReal = PromoKitt(I).MontoReal + PrecioNor
                        End If
                        PromoKitt(I).Contenido(J).Cantidad = PromoKitt(I).Contenido(J).Cantidad + Cantidad
                        PromoKitt(I).Acumulados = PromoKitt(I).Acumulados + Cantidad
                        PromoKitt(I).Contenido(J).Encontrado = True
                        PromoKitt(I).Contenido(J).PIEPS = TasaIEPS
                        PromoKitt(I).Contenido(J).PIVA = TasaIVA
                        Exit For
                    End If
                Next
            Next
        Next

        ' Total sums the discounts of all kits priced in this loop, while Totl, Descuento and
        ' Contador are reset for each kit at Calcula.
        Dim Total As Double = 0
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim Totl As Double
        Dim Contador As Integer
        Dim Encontrados As Integer
        Dim Descuento As Double
        Dim MontoDescuento As Double

        ' Only kits whose Doctos list contains NotaActual are priced. The GoTo leaves the search
        ' as soon as a match is found, and unlisted kits jump straight to Siguiente without adding
        ' anything to Total.
        For I As Integer = 1 To UBound(PromoKitt)
            For J As Integer = 1 To UBound(PromoKitt(I).Doctos)
                If PromoKitt(I).Doctos(J) = NotaActual Then
                    GoTo Calcula
                End If
            Next
            GoTo Siguiente

Calcula:
            Totl = 0
            Descuento = 0
            Contador = 0

            'Encuentra la cantidad de KITTS que se hicieron, los que esten completos.
            For X As Long = 1 To UBound(PromoKitt)
                Contador = 0
                For K As Integer = 1 To UBound(PromoKitt(X).Contenido)
                    If K = 1 Then
                        Contador = PromoKitt(X).Contenido(K).Cantidad
                    Else
                        If Contador > PromoKitt(X).Contenido(K).Cantidad Then
                            Contador = PromoKitt(X).Contenido(K).Cantidad
                        End If
                    End If
                Next
                PromoKitt(X).CantidadKitts = Contador
            Next

            'Averiguo el precio real de las KITTS encontradas
            For X As Long = 1 To UBound(PromoKitt)
                'Contador de articulos que hicieron KITT
                Encontrados = 0
                For J As Integer = 1 To UBound(PromoKitt(X).Contenido)
                    If PromoKitt(X).Contenido(J).Encontrado = True Then
                        Encontrados = Encontrados + 1
                    End If
                Next
                'Cuando el renglon completo del KITT esta encontrado
                If Encontrados = UBound(PromoKitt(X).Contenido) Then
                    PromoKitt(X).HayPromocion = True
                End If
            Next

            'Ingresa descuento
            If PromoKitt(I).HayPromocion = True Then
                ' The kit discount is the normal price of the complete kits less their offer
                ' price: 2 kits with MontoReal 80 and PrecioOferta 60 give 2*80 - 2*60 = 40. This
                ' value only decides whether rows are created and feeds Total; the rows themselves
                ' carry per-row amounts computed further down.
                Descuento = PromoKitt(I).CantidadKitts * PromoKitt(I).MontoReal - PromoKitt(I).CantidadKitts * PromoKitt(I).PrecioOferta
                'Quita las Piezas Utilizadas en la promocion
                For X As Long = 1 To UBound(PromoKitt)
                    If PromoKitt(X).HayPromocion Then
                        For J As Integer = 1 To UBound(PromoKitt(X).Contenido)
                            PromoKitt(X).Contenido(J).Cantidad = PromoKitt(X).CantidadKitts
                        Next
                    End If
                Next

                '--Quita las Piezas de la nota
                For N As Integer = 0 To Grid.Rows.Count - 1
                    CodigoPromo = Grid(Grid.Columns("CODIGO").Index, N).Value
                    For X As Long = 1 To UBound(PromoKitt)
                        If PromoKitt(X).HayPromocion Then
                            For J As Integer = 1 To UBound(PromoKitt(X).Contenido)
                                If CodigoPromo = PromoKitt(X).Contenido(J).Codigo And PromoKitt(X).Contenido(J).Cantidad > 0 Then
                                    Grid(Grid.Columns("POLITICA").Index, N).Value = ("K")
                                    Grid(Grid.Columns("PP").Index, N).Value = PromoKitt(X).Contenido(J).Precio
                                    ' The first two branches act alike: the row takes the whole
                                    ' remaining budget, and only a row with fewer pieces than the
                                    ' budget leaves something for later rows.
                                    If Grid(Grid.Columns("CANTIDAD").Index, N).Value > PromoKitt(X).Contenido(J).Cantidad Then
                                        Grid(Grid.Columns("CUANTOS").Index, N).Value = PromoKitt(X).Contenido(J).Cantidad
                                        PromoKitt(X).Contenido(J).Cantidad = 0
                                    ElseIf Grid(Grid.Columns("CANTIDAD").Index, N).Value = PromoKitt(X).Contenido(J).Cantidad Then
                                        Grid(Grid.Columns("CUANTOS").Index, N).Value = PromoKitt(X).Contenido(J).Cantidad
                                        PromoKitt(X).Contenido(J).Cantidad = 0
                                    ElseIf Grid(Grid.Columns("CANTIDAD").Index, N).Value < PromoKitt(X).Contenido(J).Cantidad Then
                                        Grid(Grid.Columns("CUANTOS").Index, N).Value = Grid(Grid.Columns("CANTIDAD").Index, N).Value
                                        PromoKitt(X).Contenido(J).Cantidad = PromoKitt(X).Contenido(J).Cantidad - Grid(Grid.Columns("CANTIDAD").Index, N).Value
                                    End If
                                End If
                            Next
                        Else
                            'Quita la KITT
                            For J As Integer = 1 To UBound(PromoKitt(X).Contenido)
                                If CodigoPromo = PromoKitt(X).Contenido(J).Codigo Then
                                    Grid(Grid.Columns("POLITICA").Index, N).Value = ""
                                End If
                            Next
                        End If
                    Next
                Next
            End If

            ' Total is only compared with zero after the loop, so a positive and a negative kit
            ' discount that cancel count as no discount.
            Total = Total + Descuento
            If Descuento > 0 Then
                ' For the kit being priced, each grid row holding one of its components adds one
                ' discount row worth CUANTOS times the gap between the normal PRECIO and the kit
                ' price PP: 2 pieces at 50 with PP 40 give 2*50 - 2*40 = 20.
                For N As Integer = 0 To Grid.Rows.Count - 1
                    If Grid(Grid.Columns("CODIGO").Index, N).Value Is Nothing Then
                        CodigoPromo = ""
                    Else
                        CodigoPromo = Grid(Grid.Columns("CODIGO").Index, N).Value
                    End If
                    'Articulos de la KITT
                    For X As Long = 1 To UBound(PromoKitt)
                        If X = I AndAlso PromoKitt(X).HayPromocion Then
                            For J As Integer = 1 To UBound(PromoKitt(X).Contenido)
                                If CodigoPromo = PromoKitt(X).Contenido(J).Codigo Then
                                    ' The tax rates keep their decimals.
                                    PIVA = Grid(Grid.Columns("%IVA").Index, N).Value
                                    PIEPS = Grid(Grid.Columns("%IEPS").Index, N).Value

                                    MontoDescuento = Grid(Grid.Columns("CUANTOS").Index, N).Value * Grid(Grid.Columns("PRECIO").Index, N).Value - Grid(Grid.Columns("CUANTOS").Index, N).Value * Grid(Grid.Columns("PP").Index, N).Value
                                    ' The row's description is the kit's Clave, and
                                    ' CreaDescuentoKitt never merges rows, so a kit spread over
                                    ' three grid rows yields three discount rows.
                                    CreaDescuentoKitt(PromoKitt(I).Clave, PIEPS, PIVA, MontoDescuento)
                                End If
                            Next
                        End If
                    Next
                Next
            End If

Siguiente:
        Next
        ' When the priced kits' discounts sum to zero, every row tagged K is dropped again,
        ' including rows made by CreaDescuentoTasa, which uses the same tag.
        If Total = 0 Then
            LimpiaRenglones("K")
        End If
        'Muestra Renglones de Promociones
        If gridDescuento.Rows.Count >= 1 Then
            gridDescuento.Visible = True
        Else
            gridDescuento.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Appends a kit discount row without looking for an existing one. Monto is a gross amount that
    ''' includes taxes. It is split by removing IVA and then IEPS, so
    ''' Subtotal*(1+PIVA/100)*(1+PIEPS/100) = Monto. For Monto 125.28 with IVA 16 and IEPS 8, the
    ''' split gives Subtotal 100, IVA 16 and IEPS 9.28.
    ''' </summary>
    Private Sub CreaDescuentoKitt(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
        'Se supone que estan en ceros
        gridDescuento.Rows.Add(1)
        Dim MontoIVA As Double
        Dim MontoIEPS As Double
        Dim Indice As Integer
        Dim Subtotal As Double

        Indice = gridDescuento.Rows.Count - 1
        Subtotal = Monto / (1 + (PIVA / 100))
        Subtotal = Subtotal / (1 + (PIEPS / 100))
        MontoIVA = Subtotal * (PIVA / 100)
        ' IEPS is charged on the subtotal plus IVA, the order the two divisions above undo, so
        ' Subtotal, MontoIVA and MontoIEPS add back exactly to Monto (100 + 16 + 9.28 = 125.28).
        MontoIEPS = (Subtotal + MontoIVA) * (PIEPS / 100)

        ' The row is one unit of NA with code DESC and no percentage discount; every money column
        ' holds the negated value.
        gridDescuento(gridDescuento.Columns("CANTIDAD").Index, Indice).Value = 1
        gridDescuento(gridDescuento.Columns("UMED").Index, Indice).Value = "NA"
        gridDescuento(gridDescuento.Columns("CODIGO").Index, Indice).Value = "DESC"
        gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, Indice).Value = Concepto
        gridDescuento(gridDescuento.Columns("%DESCTO").Index, Indice).Value = 0
        gridDescuento(gridDescuento.Columns("PRECIO").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("%IEPS").Index, Indice).Value = PIEPS
        gridDescuento(gridDescuento.Columns("%IVA").Index, Indice).Value = PIVA

        gridDescuento(gridDescuento.Columns("PREC_DESC").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("DESCUENTO").Index, Indice).Value = 0
        gridDescuento(gridDescuento.Columns("SUB_DESC").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("IEPS").Index, Indice).Value = -MontoIEPS
        gridDescuento(gridDescuento.Columns("IVA").Index, Indice).Value = -MontoIVA
        gridDescuento(gridDescuento.Columns("TOTAL").Index, Indice).Value = -Monto

        ' The K tag lets LimpiaRenglones("K") drop this row when the kits are recalculated.
        gridDescuento(gridDescuento.Columns("TIPO").Index, Indice).Value = "K"
    End Sub

    ''' <summary>
    ''' Returns the PrecioPromedio of the PromoPart group that lists Codigo. Exit For leaves only
    ''' the inner loop, so when several groups list the code the last one wins, and an unlisted code
    ''' returns the Double default of 0.
    ''' </summary>
    Private Function PrecioPromedio(ByVal Codigo As String) As Double

        For I As Integer = 1 To UBound(PromoPart)
            For J As Integer = 1 To UBound(PromoPart(I).Codigos)
                If Codigo = PromoPart(I).Codigos(J) Then
                    PrecioPromedio = PromoPart(I).PrecioPromedio
                    Exit For
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Returns the kit price of the component whose code is Codigo. When several kits list the
    ''' code, the last one wins, and the result is 0 when none does.
    ''' </summary>
    Private Function PrecioPolitica(ByVal Codigo As String) As Double

        For I As Integer = 1 To UBound(PromoKitt)
            For J As Integer = 1 To UBound(PromoKitt(I).Contenido)
                If Codigo = PromoKitt(I).Contenido(J).Codigo Then
                    PrecioPolitica = PromoKitt(I).Contenido(J).Precio
                    Exit For
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Works out an effective unit price for Codigo across all its grid rows: the summed TOTAL of
    ''' those rows less the amount the kit policy takes off, divided by all their pieces. It reads
    ''' CantidadKitts as left by PoliticasKitts, using the count of the last kit that lists the
    ''' code, or 0 when none does.
    ''' </summary>
    Private Function PrecioRealPoliticaKitts(ByVal Codigo As String, ByVal PrecioKitt As Double, ByVal PrecioNormal As Double) As Double
        'Para la politica de KITTS obtengo el precio normal de todas las piezas compradas
        Dim Cantidad As Double
        Dim Total As Double = 0

        For N As Integer = 0 To Grid.Rows.Count - 1
            If Codigo = Grid(Grid.Columns("CODIGO").Index, N).Value Then
                Cantidad = Cantidad + Grid(Grid.Columns("CANTIDAD").Index, N).Value
                Total = Total + Grid(Grid.Columns("TOTAL").Index, N).Value
            End If
        Next

        Dim PiezasKitts As Integer
        'Piezas vendidas como KITTS, las que se rebajaron
        For I As Integer = 1 To UBound(PromoKitt)
            For J As Integer = 1 To UBound(PromoKitt(I).Contenido)
                If Codigo = PromoKitt(I).Contenido(J).Codigo Then
                    PiezasKitts = PromoKitt(I).CantidadKitts
                    Exit For
                End If
            Next
        Next

        ' With 5 pieces totalling 500 at a normal price of 100 and 2 kit pieces at 80,
        ' PiezasReales is 3 and MontoKitts 160. Monto is then 300 - 160 = 140, and the result is
        ' (500 - 140) / 5 = 72.
        Dim PiezasReales As Double = Cantidad - PiezasKitts
        Dim MontoKitts As Double = PiezasKitts * PrecioKitt
        Dim Monto As Double

        ' With 2 pieces totalling 200, all in kits at 80, Monto is 200 - 160 = 40 and the result
        ' is (200 - 40) / 2 = 80, the kit price. When no row has the code, Cantidad is 0 and the
        ' final Double division gives NaN or infinity rather than raising an error.
        If PiezasReales > 0 Then
            Monto = PrecioNormal * PiezasReales - MontoKitts
        Else
            ' When every piece went into kits, the amount taken off is the normal price of the kit
            ' pieces less their kit price.
            Monto = PrecioNormal * PiezasKitts - MontoKitts
        End If
        'Obtengo el monto real
        PrecioRealPoliticaKitts = (Total - Monto) / Cantidad

    End Function

    ''' <summary>
    ''' Removes every discount row whose TIPO equals Tipo, walking from the last row down so a
    ''' removal never shifts a row not yet visited. Tipo "K" covers both kit rows and rate rows from
    ''' CreaDescuentoTasa, while "$" rows from CreaDescuento stay.
    ''' </summary>
    Private Sub LimpiaRenglones(ByVal Tipo As String)
        Dim RowTipo As String

        For I As Integer = gridDescuento.Rows.Count - 1 To 0 Step -1
            RowTipo = gridDescuento(gridDescuento.Columns("TIPO").Index, I).Value
            If Tipo = RowTipo Then
                gridDescuento.Rows.RemoveAt(I)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the derived amount columns of one Grid row from the values captured for it in
    ''' Variables; the captured price, quantity and rates are not changed. clsCalculos does the
    ''' arithmetic from price, quantity, discount percent and the two tax rates, and this method
    ''' copies its results into PREC_DESC, SUBTOTAL, DESCUENTO, SUB_DESC, IVA, IEPS and TOTAL.
    ''' </summary>
    Private Sub CalculosXPrecio(ByVal Renglon As Integer)
        Dim r As RenglonLLeno
        Dim Codigo As String
        Dim Cantidad As Double
        Dim PDecto As Double
        Dim IVA As Double
        Dim IEPS As Double
        Dim Precio As Double

        '<<<<< SACA RENGLON TAL COMO ESTA CAPTURADO
        r = Variables(Renglon)

        With r
            Codigo = .Codigo
            Precio = .Precio
            Cantidad = .Cantidad
            PDecto = .PDescto
            IVA = .PIVA
            IEPS = .PIEPS
        End With

        Dim C As New clsCalculos.clsCalculos

        C.Precio = Precio
        C.Cantidad = Cantidad
        C.PDesc = PDecto
        ' The tax rates keep their decimals.
        C.IVA = IVA
        C.IEPS = IEPS
        ' The With block evaluates CalculosPOS once, so all seven columns come from the same
        ' result.
        With C.CalculosPOS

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
    ''' Adds a fixed-amount discount row named Concepto unless a row with the same description
    ''' already exists. An existing row is kept as it is even when Monto differs. The tax split
    ''' matches CreaDescuentoKitt, and the row is tagged "$", which kit recalculation does not
    ''' remove.
    ''' </summary>
    Private Sub CreaDescuento(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
        'Busca descuento, si no esta agrega
        For I As Integer = 0 To gridDescuento.Rows.Count - 1
            Dim Des As String = gridDescuento.Item(gridDescuento.Columns("DESCRIPCION").Index, I).Value
            If Des = Concepto Then
                Exit Sub
            End If
        Next

        gridDescuento.Rows.Add(1)
        Dim MontoIVA, MontoIEPS As Double
        Dim Indice As Integer
        Dim Subtotal As Double

        Indice = gridDescuento.Rows.Count - 1
        Subtotal = Monto / (1 + (PIVA / 100))
        Subtotal = Subtotal / (1 + (PIEPS / 100))
        MontoIVA = Subtotal * (PIVA / 100)
        MontoIEPS = (Subtotal + MontoIVA) * (PIEPS / 100)

        gridDescuento(gridDescuento.Columns("CANTIDAD").Index, Indice).Value = 1
        gridDescuento(gridDescuento.Columns("UMED").Index, Indice).Value = "NA"
        gridDescuento(gridDescuento.Columns("CODIGO").Index, Indice).Value = "DESC"
        gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, Indice).Value = Concepto
        gridDescuento(gridDescuento.Columns("%DESCTO").Index, Indice).Value = 0
        gridDescuento(gridDescuento.Columns("PRECIO").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("%IEPS").Index, Indice).Value = PIEPS
        gridDescuento(gridDescuento.Columns("%IVA").Index, Indice).Value = PIVA

        gridDescuento(gridDescuento.Columns("PREC_DESC").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("DESCUENTO").Index, Indice).Value = 0
        gridDescuento(gridDescuento.Columns("SUB_DESC").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("IEPS").Index, Indice).Value = -MontoIEPS
        gridDescuento(gridDescuento.Columns("IVA").Index, Indice).Value = -MontoIVA
        gridDescuento(gridDescuento.Columns("TOTAL").Index, Indice).Value = -Monto

        gridDescuento(gridDescuento.Columns("TIPO").Index, Indice).Value = "$"
    End Sub

    ''' <summary>
    ''' Adds a discount row for a pair of tax rates unless a row of any type already has the same
    ''' %IVA and %IEPS; the two Doubles must match exactly. Concept, amount and tax split work as in
    ''' CreaDescuento, but the row is tagged K, so PoliticasKitts clears it along with the kit rows.
    ''' </summary>
    Private Sub CreaDescuentoTasa(ByVal Concepto As String, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Monto As Double)
        'Busca descuento, si no esta agrega
        Dim ieps As Double
        Dim iva As Double

        For I As Integer = 0 To gridDescuento.Rows.Count - 1
            ' An empty %IVA or %IEPS cell reads as 0, so a request for rates 0 and 0 matches such
            ' a row and adds nothing.
            iva = gridDescuento.Item(gridDescuento.Columns("%IVA").Index, I).Value
            ieps = gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, I).Value
            If PIEPS = ieps And PIVA = iva Then
                Exit Sub
            End If
        Next

        gridDescuento.Rows.Add(1)
        Dim MontoIVA, MontoIEPS As Double
        Dim Indice As Integer
        Dim Subtotal As Double

        Indice = gridDescuento.Rows.Count - 1
        Subtotal = Monto / (1 + (PIVA / 100))
        Subtotal = Subtotal / (1 + (PIEPS / 100))
        MontoIVA = Subtotal * (PIVA / 100)
        MontoIEPS = (Subtotal + MontoIVA) * (PIEPS / 100)

        gridDescuento(gridDescuento.Columns("CANTIDAD").Index, Indice).Value = 1
        gridDescuento(gridDescuento.Columns("UMED").Index, Indice).Value = "NA"
        gridDescuento(gridDescuento.Columns("CODIGO").Index, Indice).Value = "DESC"
        gridDescuento(gridDescuento.Columns("DESCRIPCION").Index, Indice).Value = Concepto
        gridDescuento(gridDescuento.Columns("%DESCTO").Index, Indice).Value = 0
        gridDescuento(gridDescuento.Columns("PRECIO").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("%IEPS").Index, Indice).Value = PIEPS
        gridDescuento(gridDescuento.Columns("%IVA").Index, Indice).Value = PIVA

        gridDescuento(gridDescuento.Columns("PREC_DESC").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("DESCUENTO").Index, Indice).Value = 0
        gridDescuento(gridDescuento.Columns("SUB_DESC").Index, Indice).Value = -Subtotal
        gridDescuento(gridDescuento.Columns("IEPS").Index, Indice).Value = -MontoIEPS
        gridDescuento(gridDescuento.Columns("IVA").Index, Indice).Value = -MontoIVA
        gridDescuento(gridDescuento.Columns("TOTAL").Index, Indice).Value = -Monto

        gridDescuento(gridDescuento.Columns("TIPO").Index, Indice).Value = "K"
    End Sub

#End Region

End Class
