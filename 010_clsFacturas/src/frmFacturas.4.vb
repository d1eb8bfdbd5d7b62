' Reprices the lines of an invoice grid according to the promotions that apply to the current
' note, in three passes over the same rows. Piece-based promotions in PromoPart run first. They
' add up matching quantities and totals, compute a discount, tag rows with "$" and post discount
' lines through CreaDescuento. Price-list promotions in PromoPrecio then reload prices from the
' INVENTARIO table for rows that are still untagged and tag them "P". Percentage promotions in
' PromoDescto last set %DESCTO on rows that are still untagged. The POLITICA column is the shared
' state that stops a later pass from overwriting a row an earlier pass claimed, so the order of
' the passes matters.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Web.Services
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports BigTextLibrary
Imports clsTermica80
Imports ReportesImpresiones

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the promotion effects from the current grid on each call. The POLITICA, CP,
    ''' CUANTOS and PP columns and every promotion tally are cleared before anything is reapplied,
    ''' so each call decides the tags again. Rows are changed in place and recalculated through
    ''' CalculosXPrecio.
    ''' </summary>
    Private Sub PoliticasPartidas()
        Dim i As Integer
        Dim PreciAux As Double
        Dim Codigo As String
        Dim CantidadVendida As Double
        Dim PIEPS, TotalRenglon, PIVA As Double
        Dim PromoP, TotalDescto As Double
        Dim Dscto, PromoDes, PrecioPromo As Double
        Dim Aux, Apuntador As Integer
        Dim Renglon As Integer
        Dim CCantidad As Double
        Dim pLista, pDscto As Double
        Dim clsLeer, clsLeer2 As clsConexiones.clsConexiones
        Dim CnxSAP, CnxSAP2 As SqlConnection
        Dim Tabla, Tabla10 As DataTable

        ' Promotions are skipped entirely unless the PROMOCIONESFACT setting in Conf.ini reads
        ' true; False is passed as the fallback value.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", CStr(False)) = False Then
        Else
            ' The promotion arrays are used from index 1 upward, so an upper bound of 0 means an
            ' array holds no promotions. The method exits early only when all three arrays are
            ' empty.
            If UBound(PromoPart) = 0 And UBound(PromoPrecio) = 0 And UBound(PromoDescto) = 0 Then
                Exit Sub
            End If

            ' The tallies must be reset because they build up in the shared PromoPart array across
            ' calls.
            For Aux = 1 To UBound(PromoPart)
                PromoPart(Aux).Acumulados = 0
                PromoPart(Aux).MontoReal = 0
                PromoPart(Aux).HayPromocion = False 'Hay Promocion
            Next

            'Buscar por Clave de Promocion a Ver si Existe
            gridDescuento.Rows.Clear()
            ' Pass 1 tally: a row adds its quantity and total to every piece promotion that lists
            ' its code. Exit For leaves only that one promotion's code search, so one row can
            ' count toward several promotions. The tax rates kept are those of the last matching
            ' row.
            For Renglon = 0 To Grid.Rows.Count - 1
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                CantidadVendida = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
                TotalRenglon = Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value
                PIEPS = Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value
                PIVA = Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value
                ' Clearing the tags here releases every row before the passes assign them again.
                Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = ""
                Grid.Item(Grid.Columns("CP").Index, Renglon).Value = ""
                Grid.Item(Grid.Columns("CUANTOS").Index, Renglon).Value = ""
                Grid.Item(Grid.Columns("PP").Index, Renglon).Value = ""


                For Aux = 1 To UBound(PromoPart)
                    For i = 1 To UBound(PromoPart(Aux).Codigos)
                        If (Codigo = PromoPart(Aux).Codigos(i)) Then
                            PromoPart(Aux).Acumulados = PromoPart(Aux).Acumulados + CantidadVendida
                            PromoPart(Aux).MontoReal = PromoPart(Aux).MontoReal + TotalRenglon
                            PromoPart(Aux).PIEPS = PIEPS
                            PromoPart(Aux).PIVA = PIVA

                            Exit For
                        End If
                    Next
                Next

            Next

            TotalDescto = 0

            ' Only promotions whose Doctos list contains NotaActual are applied. The Exit For at
            ' the end stops the Doctos search after the first match, so a duplicate entry does not
            ' apply a promotion twice.
            For Aux = 1 To UBound(PromoPart)
                For Apuntador = 1 To UBound(PromoPart(Aux).Doctos)
                    If PromoPart(Aux).Doctos(Apuntador) = NotaActual Then
                        ' The Do block normally runs once and leaves at Exit Do. Continue Do in
                        ' the MINPZAS branch restarts it for the same promotion, with PromoP and
                        ' Dscto reset and the threshold checked again against whatever Acumulados
                        ' then holds.
                        Do
                            PromoP = 0
                            Dscto = 0
                            If PromoPart(Aux).Acumulados >= PromoPart(Aux).Cantidad Then
                                ' MAYOR charges PrecioOferta per unit on every accumulated piece.
                                ' For example, 10 pieces totaling 1000 with an offer price of 80
                                ' give a discount of 1000 - 800 = 200.
                                If PromoPart(Aux).SeAplica = "MAYOR" Then
                                    PrecioPromo = PromoPart(Aux).PrecioOferta
                                    PromoP = PromoPart(Aux).Acumulados
                                    PromoDes = PromoP * PromoPart(Aux).PrecioOferta
                                    Dscto = (PromoPart(Aux).MontoReal - (PrecioPromo * PromoPart(Aux).Acumulados))
                                Else
                                    ' Other modes price complete sets. With 7 pieces totaling 700
                                    ' (average 100), Cantidad 3 and PrecioOferta 250, PromoP is 7
                                    ' \ 3 = 2 sets, PromoDes is 500 and Dscto is 100 * 3 * 2 - 500
                                    ' = 100. CLng rounds fractional quantities to whole numbers
                                    ' before the integer division.
                                    PrecioPromo = PromoPart(Aux).MontoReal / PromoPart(Aux).Acumulados
                                    PromoP = CLng(PromoPart(Aux).Acumulados) \ CLng(PromoPart(Aux).Cantidad)
                                    PromoDes = PromoP * PromoPart(Aux).PrecioOferta
                                    Dscto = (PrecioPromo * PromoPart(Aux).Cantidad * PromoP) - PromoDes
                                End If

                                ' Average unit price after the discount; in the example above,
                                ' (700 - 100) / 7 is about 85.71.
                                PreciAux = (PromoPart(Aux).MontoReal - Dscto) / PromoPart(Aux).Acumulados
                                PromoPart(Aux).PrecioPromedio = PreciAux

                                PromoPart(Aux).HayPromocion = True 'Hay Promocion

                                ' CCantidad is how many pieces are still to be placed under the
                                ' promotion as MINPZAS rows are tagged in grid order.
                                CCantidad = PromoPart(Aux).Cantidad
                                For Renglon = 0 To Grid.Rows.Count - 1
                                    Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                                    CantidadVendida = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
                                    ' Rows already tagged "$" by an earlier piece promotion are
                                    ' skipped, so a row is claimed by at most one of them.
                                    If Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value <> "$" Then

                                        For i = 1 To UBound(PromoPart(Aux).Codigos)
                                            If PromoPart(Aux).SeAplica = "MINPZAS" Then
                                                If Codigo = PromoPart(Aux).Codigos(i) And PromoPart(Aux).Acumulados >= PromoPart(Aux).Cantidad Then
                                                    ' The row fits entirely within the remaining
                                                    ' promotional quantity. All its pieces get the
                                                    ' per-piece offer price PrecioOferta / Cantidad, and
                                                    ' the remainder shrinks by the row's quantity.
                                                    If CCantidad > CantidadVendida Then
                                                        Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "$"
                                                        Grid.Item(Grid.Columns("CP").Index, Renglon).Value = PromoPart(Aux).Clave
                                                        Grid.Item(Grid.Columns("CUANTOS").Index, Renglon).Value = CantidadVendida
                                                        Grid.Item(Grid.Columns("PP").Index, Renglon).Value = PromoPart(Aux).PrecioOferta / PromoPart(Aux).Cantidad
                                                        CCantidad = CCantidad - CantidadVendida
                                                    ElseIf CCantidad < CantidadVendida And CCantidad > 0 Then
                                                        Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "$"
                                                        Grid.Item(Grid.Columns("CP").Index, Renglon).Value = PromoPart(Aux).Clave
                                                        Grid.Item(Grid.Columns("CUANTOS").Index, Renglon).Value = CCantidad
                                                        Grid.Item(Grid.Columns("PP").Index, Renglon).Value = (PromoPart(Aux).PrecioOferta / PromoPart(Aux).Cantidad * CCantidad + (CantidadVendida - CCantidad) * Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value) / CantidadVendida
                                                        CCantidad = 0
                                                        ' Unless this is the last piece promotion,
                                                        ' RestaTodasPromociones is called with the row's
                                                        ' code, the set size and its price. Any pending
                                                        ' discount is then posted and cleared, so the post
                                                        ' after the loop does not repeat it, and the Do
                                                        ' block restarts for this promotion.
                                                        If Aux < UBound(PromoPart) Then
                                                            RestaTodasPromociones(Codigo, PromoPart(Aux).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
                                                            If Dscto > 0 Then
                                                                CreaDescuento(PromoPart(Aux).Clave, PromoPart(Aux).PIEPS, PromoPart(Aux).PIVA, Dscto)
                                                                Dscto = 0
                                                            End If
                                                            Continue Do
                                                        End If
                                                    ElseIf CCantidad = CantidadVendida Then
                                                        Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "$"
                                                        Grid.Item(Grid.Columns("CP").Index, Renglon).Value = PromoPart(Aux).Clave
                                                        Grid.Item(Grid.Columns("CUANTOS").Index, Renglon).Value = CantidadVendida
                                                        Grid.Item(Grid.Columns("PP").Index, Renglon).Value = PromoPart(Aux).PrecioOferta / PromoPart(Aux).Cantidad
                                                        CCantidad = 0
                                                        If Aux < UBound(PromoPart) Then
                                                            RestaTodasPromociones(Codigo, PromoPart(Aux).Cantidad, Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
                                                            If Dscto > 0 Then
                                                                CreaDescuento(PromoPart(Aux).Clave, PromoPart(Aux).PIEPS, PromoPart(Aux).PIVA, Dscto)
                                                                Dscto = 0
                                                            End If
                                                            Continue Do
                                                        End If
                                                    End If

                                                    PromoPart(Aux).PrecioPromedio = PreciAux
                                                End If
                                            ElseIf PromoPart(Aux).SeAplica = "MAYOR" Then
                                                If Codigo = PromoPart(Aux).Codigos(i) Then
                                                    Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "$"
                                                    Grid.Item(Grid.Columns("CP").Index, Renglon).Value = PromoPart(Aux).Clave
                                                    Grid.Item(Grid.Columns("CUANTOS").Index, Renglon).Value = CantidadVendida
                                                    Grid.Item(Grid.Columns("PP").Index, Renglon).Value = PromoPart(Aux).PrecioOferta
                                                    If Dscto > 0 Then
                                                        CreaDescuento(PromoPart(Aux).Clave, PromoPart(Aux).PIEPS, PromoPart(Aux).PIVA, Dscto)
                                                        Dscto = 0
                                                    End If
                                                End If
                                            ElseIf PromoPart(Aux).SeAplica = "SIEMPRE" Then
                                                If Codigo = PromoPart(Aux).Codigos(i) Then
                                                    Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "$"
                                                    Grid.Item(Grid.Columns("CP").Index, Renglon).Value = PromoPart(Aux).Clave
                                                    Grid.Item(Grid.Columns("CUANTOS").Index, Renglon).Value = CantidadVendida
                                                    Grid.Item(Grid.Columns("PP").Index, Renglon).Value = PromoPart(Aux).PrecioOferta / PromoPart(Aux).Cantidad
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                            Exit Do
                        Loop

                        ' Any discount not already posted inside the row loop is posted here; a
                        ' zero or negative Dscto posts nothing.
                        TotalDescto = TotalDescto + Dscto
                        If Dscto > 0 Then
                            CreaDescuento(PromoPart(Aux).Clave, PromoPart(Aux).PIEPS, PromoPart(Aux).PIVA, Dscto)
                        End If
                        Exit For
                    End If
                Next
            Next

            ' The discount grid is shown only when it holds at least one row.
            If gridDescuento.Rows.Count >= 1 Then
                gridDescuento.Visible = True
            Else
                gridDescuento.Visible = False
            End If


            'Primero se acumulan los que son por Nota
            For Aux = 1 To UBound(PromoPrecio)
                PromoPrecio(Aux).Acumulados = 0
            Next

            ' Pass 2 tally uses the same matching rule as pass 1 but counts quantities only.
            For Renglon = 0 To Grid.Rows.Count - 1
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                CantidadVendida = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value

                For Aux = 1 To UBound(PromoPrecio)
                    For i = 1 To UBound(PromoPrecio(Aux).Codigos)
                        If (Codigo = PromoPrecio(Aux).Codigos(i)) Then
                            PromoPrecio(Aux).Acumulados = PromoPrecio(Aux).Acumulados + CantidadVendida

                            Exit For
                        End If
                    Next
                Next
            Next

            'SE CAMBIA DE LISTA
            For Aux = 1 To UBound(PromoPrecio)
                For Apuntador = 1 To UBound(PromoPrecio(Aux).Doctos)
                    If PromoPrecio(Aux).Doctos(Apuntador) = NotaActual Then
                        PromoP = 0
                        Dscto = 0
                        ' When the threshold is met, untagged matching rows take their price from
                        ' the promotion's list. The column name is built from the list number, so
                        ' list 2 reads PRECIO2; Trim removes the leading space that Str adds to
                        ' positive numbers.
                        If PromoPrecio(Aux).Acumulados >= PromoPrecio(Aux).Cantidad Then
                            pLista = PromoPrecio(Aux).ListaPrecios
                            For Renglon = 0 To Grid.Rows.Count - 1
                                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                                For i = 1 To UBound(PromoPrecio(Aux).Codigos)
                                    If Codigo = PromoPrecio(Aux).Codigos(i) Then
                                        If Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "" Then
                                            clsLeer = New clsConexiones.clsConexiones
                                            CnxSAP = New SqlConnection
                                            clsLeer.Conexion(CnxSAP)
                                            Tabla = New DataTable
                                            ' Single quotes in the code are doubled so the SQL
                                            ' string literal stays well formed. A new connection
                                            ' is opened for each repriced row and closed after the
                                            ' read.
                                            Tabla = clsLeer.LeerSQL("SELECT PRECIO" & Trim(Str(PromoPrecio(Aux).ListaPrecios)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", CnxSAP)
                                            If Tabla.Rows.Count > 0 Then
                                                With Tabla.Rows(0)
                                                    Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "P"
                                                    Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = .Item(0)
                                                End With
                                                ' CalculosXPrecio recomputes the row's amounts from
                                                ' the new PRECIO, and the "P" tag keeps pass 3 from
                                                ' touching this row.
                                                CalculosXPrecio(Renglon)
                                            End If
                                            CnxSAP.Close()
                                        End If
                                        Exit For
                                    End If
                                Next
                            Next
                        Else

                            ' Below the threshold, untagged matching rows are repriced from the
                            ' list in PrecioActual and left untagged. A row moved to the
                            ' promotional list by an earlier call therefore returns to the current
                            ' list once quantities drop.
                            For Renglon = 0 To Grid.Rows.Count - 1
                                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                                For i = 1 To UBound(PromoPrecio(Aux).Codigos)

                                    If Codigo = PromoPrecio(Aux).Codigos(i) Then

                                        If Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "" Then
                                            clsLeer2 = New clsConexiones.clsConexiones
                                            CnxSAP2 = New SqlConnection
                                            clsLeer2.Conexion(CnxSAP2)
                                            Tabla10 = New DataTable
                                            Tabla10 = clsLeer2.LeerSQL("SELECT PRECIO" & Trim(Str(PrecioActual)) & " FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", CnxSAP2)
                                            If Tabla10.Rows.Count > 0 Then
                                                With Tabla10.Rows(0)
                                                    Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = ""
                                                    Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = .Item(0)
                                                End With
                                                CalculosXPrecio(Renglon)
                                            End If
                                            CnxSAP2.Close()
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Exit For
                    End If
                Next
            Next

            For Aux = 1 To UBound(PromoDescto)
                PromoDescto(Aux).Acumulados = 0
            Next

            ' Pass 3 tally for percentage promotions uses the same matching rule.
            For Renglon = 0 To Grid.Rows.Count - 1
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                CantidadVendida = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value

                For Aux = 1 To UBound(PromoDescto)
                    For i = 1 To UBound(PromoDescto(Aux).Codigos)
                        If Codigo = PromoDescto(Aux).Codigos(i) Then
                            PromoDescto(Aux).Acumulados = PromoDescto(Aux).Acumulados + CantidadVendida

                            Exit For
                        End If
                    Next
                Next
            Next

            For Aux = 1 To UBound(PromoDescto)
                For Apuntador = 1 To UBound(PromoDescto(Aux).Doctos)
                    If PromoDescto(Aux).Doctos(Apuntador) = NotaActual Then
                        PromoP = 0
                        Dscto = 0
                        ' When the threshold is met, untagged matching rows get the promotion's
                        ' percentage and are recalculated, and only then tagged "P". Later
                        ' percentage promotions in this pass, and rows repriced in pass 2, are
                        ' therefore left alone.
                        If PromoDescto(Aux).Acumulados >= PromoDescto(Aux).Cantidad Then
                            pDscto = PromoDescto(Aux).PDescto
                            For Renglon = 0 To Grid.Rows.Count - 1
                                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                                For i = 1 To UBound(PromoDescto(Aux).Codigos)
                                    If Codigo = PromoDescto(Aux).Codigos(i) Then
                                        If Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "" Then
                                            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = pDscto
                                            CalculosXPrecio(Renglon)
                                            Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "P"
                                        End If
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            ' Below the threshold, untagged matching rows fall back to the general
                            ' discount in txtDescuentoGeneral and stay untagged, so a later
                            ' promotion listing the same code can still claim them.
                            For Renglon = 0 To Grid.Rows.Count - 1
                                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
                                For i = 1 To UBound(PromoDescto(Aux).Codigos)
                                    If Codigo = PromoDescto(Aux).Codigos(i) Then
                                        If Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "" Then
                                            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = txtDescuentoGeneral.Valor
                                            CalculosXPrecio(Renglon)
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

End Class
