' Applies kit promotions to the sale grid and loads document-level promotion headers for the
' point-of-sale form. PoliticasKitts totals grid rows against each kit's contents in PromoKitt and
' works out how many whole kits the sale holds. It then tags kit rows with POLITICA "K", their kit
' price and units, and creates discount rows through CreaDescuentoKitt. CargaPoliticasCabeza fills
' PromoCabeza from the database with active policies whose date range covers the POS date, along
' with their document keys. Variables reads one grid row into a RenglonLLeno and writes 0 or empty
' text back into blank cells. PrecioPromedio looks a code up in PromoPart, and the PromoKitt,
' PromoCabeza and PromoPart arrays are all read from index 1.
Imports clsPOS.clsMinv
Imports System.Data.SqlClient
Imports clsPOS.clsFacturaGlobal
Imports clsPOS.clsDocto

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Runs only when the PROMOCIONES switch in Conf.ini is true, the till type is not COBROS and
    ''' noCumpleHora returns False. Each run rebuilds kit totals and K rows from the current grid
    ''' contents.
    ''' </summary>
    Private Sub PoliticasKitts()

        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then Exit Sub

        If TIPOCAJA = "COBROS" Then Exit Sub

        If noCumpleHora() Then Exit Sub

        'Pito la promo cargada
        If UBound(PromoKitt) = 0 Then Exit Sub

        Dim Codigo As String
        Dim Cantidad As Double
        Dim Precio As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim ImporteRecibe As Double
        Dim ImporteDescuento As Double
        Dim TotalDescuento As Double

        Dim i, j, k As Integer
        Dim p As Long
        Dim CantidadPromos As Integer

        Try
            'Limpiamos producto encontrado y cantidades del vector.
            For j = 1 To UBound(PromoKitt)
                ' Acumulados, MontoReal, HayPromocion and the per-item totals stay from the
                ' previous run, so they are zeroed before the grid is scanned.
                PromoKitt(j).Acumulados = 0
                PromoKitt(j).MontoReal = 0
                PromoKitt(j).HayPromocion = False
                For i = 1 To UBound(PromoKitt(j).Contenido)
                    PromoKitt(j).Contenido(i).Cantidad = 0
                    PromoKitt(j).Contenido(i).Encontrado = False
                Next
            Next
            ' Kit rows from an earlier pass are removed before they are built again.
            LimpiaRenglones("K")

            'Separamos articulos de promociones
            For j = 0 To Grid.Rows.Count - 1
                If Grid.Item(Grid.Columns("CODIGO").Index, j).Value Is Nothing Then
                    Codigo = ""
                Else
                    Codigo = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                End If
                ' Quantity, price and tax rates are read straight from the cells, without the
                ' blank-cell checks that Variables performs.
                Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value
                Precio = Grid.Item(Grid.Columns("PRECIO").Index, j).Value
                PIEPS = Grid.Item(Grid.Columns("%IEPS").Index, j).Value
                PIVA = Grid.Item(Grid.Columns("%IVA").Index, j).Value

                ' A row is matched against every kit. Exit For leaves only the content loop, so
                ' one product can count toward several kits, but only toward its first matching
                ' entry within each kit.
                For i = 1 To UBound(PromoKitt)
                    For k = 1 To UBound(PromoKitt(i).Contenido)
                        If Codigo = PromoKitt(i).Contenido(k).Codigo Then
                            If PromoKitt(i).Contenido(k).Cantidad = 0 Then
                                ' A product's unit price enters MontoReal only while its accumulated
                                ' Cantidad is still 0, so MontoReal is the full price of one kit.
                                ' Two rows of an item priced at 10, with 2 and 3 units, add 10,
                                ' while Cantidad ends at 5.
                                PromoKitt(i).MontoReal = PromoKitt(i).MontoReal + Precio
                            End If
                            PromoKitt(i).Contenido(k).Cantidad = PromoKitt(i).Contenido(k).Cantidad + Cantidad
                            PromoKitt(i).Acumulados = PromoKitt(i).Acumulados + Cantidad
                            PromoKitt(i).Contenido(k).Encontrado = True
                            PromoKitt(i).Contenido(k).PIEPS = PIEPS
                            PromoKitt(i).Contenido(k).PIVA = PIVA
                            Exit For
                        End If
                    Next
                Next
            Next

            'checamos si todos los articulos del Kitt estan presentes
            TotalDescuento = 0

            ' Only kits whose Doctos list holds NotaActual are evaluated; any other kit jumps
            ' straight to SigKIt.
            For i = 1 To UBound(PromoKitt)
                For k = 1 To UBound(PromoKitt(i).Doctos)
                    If PromoKitt(i).Doctos(k) = NotaActual Then GoTo AplicaKitt
                Next
                GoTo SigKIt

AplicaKitt:
                ImporteRecibe = 0
                ImporteDescuento = 0
                CantidadPromos = 0

                ' For every kit, CantidadKitts becomes the smallest whole quantity among its
                ' contents. Quantities 5, 3 and 2.5 go 5, then 3, then Int(2.5) = 2 kits. An item
                ' missing from the grid stays at 0 and gives 0 kits.
                For p = 1 To UBound(PromoKitt)
                    CantidadPromos = 0
                    For k = 1 To UBound(PromoKitt(p).Contenido)
                        If k = 1 Then
                            CantidadPromos = Int(PromoKitt(p).Contenido(k).Cantidad)
                        Else
                            If CantidadPromos > PromoKitt(p).Contenido(k).Cantidad Then CantidadPromos = Int(PromoKitt(p).Contenido(k).Cantidad)
                        End If
                    Next

                    PromoKitt(p).CantidadKitts = CantidadPromos
                Next

                'Calculamos el monto a recibir de cada Kitt para poder determinar el porcentaje de descuento que le corresponde a cada articulo
                For p = 1 To UBound(PromoKitt)
                    ' Kit i is flagged as promoted only when the number of content entries found
                    ' in the grid equals the number of entries it has.
                    CantidadPromos = 0
                    For k = 1 To UBound(PromoKitt(i).Contenido)
                        If PromoKitt(i).Contenido(k).Encontrado = True Then
                            CantidadPromos = CantidadPromos + 1
                        End If
                    Next

                    If CantidadPromos = UBound(PromoKitt(i).Contenido) Then PromoKitt(i).HayPromocion = True

                Next

                If PromoKitt(i).HayPromocion Then
                    CantidadPromos = PromoKitt(i).CantidadKitts
                    ' Total discount for kit i is the kit count times the gap between the full kit
                    ' price and the offer price. With MontoReal 30, PrecioOferta 25 and 2 kits, it
                    ' is 10. This figure only gates the discount rows and feeds TotalDescuento;
                    ' the rows are priced per grid line further down.
                    ImporteDescuento = ((CantidadPromos * PromoKitt(i).MontoReal) - (CantidadPromos * PromoKitt(i).PrecioOferta))

                    'Multiplicamos el numero de kitts para ajustar la cantidad de articulos que tiene que bajar para poder
                    For p = 1 To UBound(PromoKitt)
                        ' Each content Cantidad is reset to the kit count, one unit per kit, and
                        ' becomes the number of units still to be tagged. The grid pass below uses
                        ' it up.
                        If PromoKitt(p).HayPromocion Then
                            For k = 1 To UBound(PromoKitt(p).Contenido)
                                PromoKitt(p).Contenido(k).Cantidad = PromoKitt(p).CantidadKitts
                            Next
                        End If
                    Next

                    'Actualiza Politica en rejilla
                    For j = 0 To Grid.Rows.Count - 1
                        Codigo = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                        For p = 1 To UBound(PromoKitt)
                            If PromoKitt(p).HayPromocion Then
                                For k = 1 To UBound(PromoKitt(p).Contenido)
                                    If Codigo = PromoKitt(p).Contenido(k).Codigo And PromoKitt(p).Contenido(k).Cantidad > 0 Then
                                        Grid.Item(Grid.Columns("POLITICA").Index, j).Value = "K"
                                        Grid.Item(Grid.Columns("PP").Index, j).Value = PromoKitt(p).Contenido(k).Precio
                                        ' Units are handed out in grid order. With 2 units left, a
                                        ' row of 5 gets CUANTOS 2 and leaves 0. A row of 1 gets
                                        ' CUANTOS 1 and leaves 1 for the next row with the same
                                        ' code.
                                        If Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value > PromoKitt(p).Contenido(k).Cantidad Then
                                            Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = PromoKitt(p).Contenido(k).Cantidad
                                            PromoKitt(p).Contenido(k).Cantidad = 0
                                        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value = PromoKitt(p).Contenido(k).Cantidad Then
                                            Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = PromoKitt(p).Contenido(k).Cantidad
                                            PromoKitt(p).Contenido(k).Cantidad = 0
                                        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value < PromoKitt(p).Contenido(k).Cantidad Then
                                            Grid.Item(Grid.Columns("CUANTOS").Index, j).Value = Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value
                                            PromoKitt(p).Contenido(k).Cantidad = PromoKitt(p).Contenido(k).Cantidad - Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value
                                        End If
                                    End If
                                Next
                            Else
                                ' A later kit without a promotion clears the policy mark on rows
                                ' of the same code, even when an earlier kit in this loop has just
                                ' set it.
                                For k = 1 To UBound(PromoKitt(p).Contenido)
                                    If Codigo = PromoKitt(p).Contenido(k).Codigo Then
                                        Grid.Item(Grid.Columns("POLITICA").Index, j).Value = ""
                                    End If
                                Next
                            End If
                        Next
                    Next

                Else
                    'No hay promocion

                End If

                TotalDescuento = TotalDescuento + ImporteDescuento
                ' Discount rows are created only for kit i, and only when its total discount is
                ' positive.
                If ImporteDescuento > 0 Then
                    For j = 0 To Grid.Rows.Count - 1
                        If Grid.Item(Grid.Columns("CODIGO").Index, j).Value Is Nothing Then
                            Codigo = ""
                        Else
                            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, j).Value
                        End If
                        For p = 1 To UBound(PromoKitt)
                            If p = i AndAlso PromoKitt(p).HayPromocion Then
                                For k = 1 To UBound(PromoKitt(p).Contenido)
                                    If Codigo = PromoKitt(p).Contenido(k).Codigo Then
                                        ' These are Double, so fractional tax rates from the grid
                                        ' are kept on assignment, with 8.5 staying 8.5.
                                        Dim iva As Double
                                        Dim ieps As Double
                                        Dim descuento As Double
                                        iva = Grid.Item(Grid.Columns("%IVA").Index, j).Value
                                        ieps = Grid.Item(Grid.Columns("%IEPS").Index, j).Value
                                        ' The row discount is CUANTOS times the gap between list
                                        ' price and kit price. 2 units at PRECIO 12 and PP 10 give
                                        ' 4; zero or negative amounts create no row.
                                        descuento = (Grid.Item(Grid.Columns("CUANTOS").Index, j).Value * Grid.Item(Grid.Columns("PRECIO").Index, j).Value) - (Grid.Item(Grid.Columns("CUANTOS").Index, j).Value * Grid.Item(Grid.Columns("PP").Index, j).Value)
                                        If descuento > 0 Then
                                            CreaDescuentoKitt(PromoKitt(i).Clave, ieps, iva, descuento)
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    Next
                End If

SigKIt:
                ' Moves on to the next kit; the label gives the GoTo from the document check a
                ' place to land.
                Continue For
            Next

            ' With no kit discount in this pass, the K rows are cleared once more.
            If TotalDescuento = 0 Then
                LimpiaRenglones("K")
            End If

            ' The discount grid is shown only while it holds at least one row, whichever routine
            ' added them.
            If gridDescuento.Rows.Count >= 1 Then
                gridDescuento.Visible = True
            Else
                gridDescuento.Visible = False
            End If

        Catch ex As Exception
            ' Any error ends the pass with a message box, and the grid and kit state are left as
            ' far as the pass got.
            MsgBox("Error al procesar las Politicas en Kitts" & vbCr & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Exit For leaves only the inner loop, so when several PromoPart groups list the code, the
    ''' last one wins. A code no group lists returns the Double default of 0.
    ''' </summary>
    Private Function PrecioPromedio(ByVal Codigo As String) As Double

        Dim i, j As Integer

        For i = 1 To UBound(PromoPart)
            For j = 1 To UBound(PromoPart(i).Codigos)
                If Codigo = PromoPart(i).Codigos(j) Then
                    PrecioPromedio = PromoPart(i).PrecioPromedio
                    Exit For
                End If
            Next
        Next

    End Function

    ''' <summary>
    ''' Blank cells, whether Nothing or DBNull, are also written back into the grid as 0 or empty
    ''' text, so calling this fills in the row as a side effect. Numeric cells go through Val, which
    ''' keeps the leading number and stops at the first other character, so "12 pz" reads as 12 and
    ''' plain text reads as 0.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno

        Dim Cantidad As Double
        Dim Codigo As String
        Dim PDescto As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim Precio As Double
        Dim Descripcion As String

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            ' Val always treats a period as the decimal separator, whatever the regional settings.
            Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        ElseIf Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        ElseIf Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        ElseIf Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        ElseIf Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            PIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        ElseIf Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            PIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If

        With Variables
            .Cantidad = Cantidad
            .Codigo = Codigo
            .PDescto = PDescto
            .Precio = Precio
            .PIEPS = PIEPS
            .PIVA = PIVA
            .Descripcion = Descripcion
        End With

    End Function

    ''' <summary>
    ''' Rebuilds PromoCabeza from active DOCUMENTO policies, each with its discount percentage,
    ''' offer price and the document keys it applies to. Exits early when the PROMOCIONES switch is
    ''' off.
    ''' </summary>
    Private Sub CargaPoliticasCabeza()

        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then Exit Sub

        Dim clsLeer As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim dtLeer As New DataTable
        Dim dt As New DataTable

        Try

            clsLeer.Conexion(cnn)


            'Cargamos las politicas tipo pedido
            Dim SQLStr As String
            SQLStr = "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, " & _
               "POLITICAS.FECHAI, POLITICAS.FECHAF, POLITICAS.SEAPLICA, POLITICAS.CUANTO, " & _
               "POLITICAS.CANTIDAD,  POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, " & _
               "POLITICAS.PRECIO_OFERTA, POLITICAS.PRECIO " & _
               "FROM POLITICAS  WHERE POLITICAS.STATUS='A'  AND POLITICAS.TIPOPOLITICA='DOCUMENTO'"
            dtLeer = clsLeer.LeerSQL(SQLStr, cnn)

            Dim i As Integer = 0
            ' Clears the headers from any earlier load. Entries are appended from index 1, so
            ' UBound gives the number of loaded policies.
            ReDim PromoCabeza(0)
            i = 0
            Dim J As Integer

            If dtLeer.Rows.Count > 0 Then

                For Each Fila As Object In dtLeer.Rows
                    'leo encabezado activo
                    If Fila("VIGENCIA") = True Then
                        Dim FecI, FecF, FecH As Date
                        FecI = Fila("FECHAI")
                        FecF = Fila("FECHAF")
                        FecH = Global.clsPOS.modPOS.DameFechaPOS()

                        ' Both ends of the range are inclusive, so a policy that starts and ends
                        ' on the POS date is loaded.
                        If FecI <= FecH And FecF >= FecH Then
                            'politica vigente
                            i = i + 1
                            ReDim Preserve PromoCabeza(i)
                            PromoCabeza(i).Descto = Fila("PORC_DESCTO")
                            PromoCabeza(i).Precio = Fila("PRECIO_OFERTA")
                            J = 0
                            ' Single quotes in the key are doubled so the key stays whole inside
                            ' the SQL string literal.
                            Dim SQLDocto As String = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Convert.ToString(Fila("CLAVE")).Replace("'", "''") & "'"
                            dt = clsLeer.LeerSQL(SQLDocto, cnn)
                            ' Doctos is sized to the row count and filled from index 1. A policy
                            ' with no linked documents does not have Doctos resized here.
                            If dt.Rows.Count > 0 Then ReDim PromoCabeza(i).Doctos(dt.Rows.Count)
                            For Each rw As Object In dt.Rows
                                J = J + 1
                                PromoCabeza(i).Doctos(J) = rw("CLAVE_DOCTO")
                            Next
                        End If
                    End If
                Next
            End If


        Catch ex As Exception
            MsgBox("Error al cargar Politicas Cabeza" & vbCr & ex.Message)
        End Try

        ' Close sits after the Try block, so it also runs after an error that the Catch has
        ' reported.
        cnn.Close()

    End Sub

End Class
