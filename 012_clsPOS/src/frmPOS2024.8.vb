' Turns a scanned or typed code in the point-of-sale capture box into a sale line. The text is
' split into an optional quantity before a "*" and a code. An empty code can trigger payment, and
' the literal SERV opens a service-payment dialog. Any other code is searched in INVENTARIO, then
' in ALTERNOS (which can replace the code and quantity and repeat the search), then read as a
' scale label whose digits give an amount or a quantity. A found product either goes straight to
' Meter, or its rates and unit are stored in CANTIDAD_, IEPS_PORC, IVA_PORC and UMEDIDA and focus
' moves to the quantity, price or discount box.
Imports System.Data.SqlClient

Partial Public Class frmPOS2024
    Inherits Form

    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        Avanzo = 0
        txtCodigo.Texto = Trim(txtCodigo.Texto)

        Dim Cantidad As Double
        Dim Con As clsConexiones.clsConexiones
        Dim Conn As SqlConnection
        Dim Codigo As String
        Dim dt As DataTable
        Dim PrecioCapturado As Double
        Dim OmitirPagoRapido As Boolean
        Dim frmServ As frmPagoServicios
        Dim CodigoBascula, ValorBascula, DigitosIniciales As String
        Dim ImporteBascula As Double
        Dim Prefijo As String
        Dim ValorNumerico As Boolean
        Dim frmDesc As frmDescripcion
        Dim frmAgranel As frmAgranelTouch

        ' A quantity prefix is taken only when "*" appears and the text is longer than one
        ' character. The Mid call keeps the "*", which Val ignores: "3*7501" gives "3*", so
        ' Cantidad is 3 and Codigo is "7501". Str writes " 3" with a leading space. A lone "*"
        ' skips this branch and stays as the code.
        If InStr(txtCodigo.Texto, "*") > 0 And Len(txtCodigo.Texto) > 1 Then
            Cantidad = Val(Mid(txtCodigo.Texto, 1, InStr(txtCodigo.Texto, "*")))
            txtCantidad.Texto = Str(Cantidad)
            Codigo = Mid(txtCodigo.Texto, InStr(txtCodigo.Texto, "*") + 1)
        Else
            Codigo = txtCodigo.Texto
            Cantidad = Val(txtCantidad.Texto)
        End If

        ' Unless DRAVORIO in Conf.ini is True (the default is False), Enter on an empty code with
        ' a positive total starts payment. This happens when the quantity box is hidden, or when
        ' it is shown and still holds exactly "1".
        OmitirPagoRapido = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DRAVORIO", CStr(False)))
        If Not OmitirPagoRapido Then
            If Codigo = "" And Not txtCantidad.Visible And txtTotal.Valor > 0 Then
                Pagar()
                Exit Sub
            End If
            If Codigo = "" And txtCantidad.Visible And txtCantidad.Texto = "1" And txtTotal.Valor > 0 Then
                Pagar()
                Exit Sub
            End If
        End If

        ' Bool2 is cleared on every attempt; only the BOOLLIBRE2 branch below sets it again.
        Bool2 = False

        ' This tests Codigo, not the whole text.
        If Len(Codigo) = 0 Then Exit Sub

        ' This compares the whole text, not Codigo, so "2*SERV" is searched as an ordinary code.
        ' Both lines are added with quantity 1 and zero tax rates and discount. The commission
        ' line is added only when the commission is positive.
        If UCase(txtCodigo.Texto) = "SERV" Then
            txtCodigo.Texto = "SERV"
            frmServ = New frmPagoServicios
            frmServ.ShowDialog()
            If frmServ.Ok Then
                Meter("SERV", frmServ.Descripcion, "SERV", 1, frmServ.Servicio, 0, 0, 0)
                If frmServ.Comision > 0 Then Meter("COMI", "COMISIÓN PAGO SERVICIO", "COMI", 1, frmServ.Comision, 0, 0, 0)
            End If
        Else
            Con = New clsConexiones.clsConexiones
            Conn = New SqlConnection
            dt = New DataTable
            Con.Conexion(Conn)

            Dim Encontrado As Boolean = False
            Dim PorBascula As Boolean = False

            ' Each pass searches INVENTARIO by CODIGO or CODIGO2. On a miss, ALTERNOS maps the
            ' code to another CODIGO and an EQUIVALENCIA quantity, and the search repeats with
            ' those. The loop ends with Encontrado set, or after an alternate search finds
            ' nothing, with PorBascula set if a scale label was read.
            Do
                If Not Multiplo Then
                    ' cboPrecio.Text names the price column, which is always the fifth column
                    ' (index 4); later code reads it by position. MULTIPLO is selected only when
                    ' Multiplo is on, which is the only case where that column is read.
                    dt = Con.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, " & cboPrecio.Text & ", BOOLLIBRE1, CODIGO,EXISTENCIA, BOOLLIBRE2, STATUS  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' or CODIGO2='" & Replace(Codigo, "'", "''") & "'", Conn)
                Else
                    dt = Con.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, " & cboPrecio.Text & ", BOOLLIBRE1, CODIGO, EXISTENCIA, BOOLLIBRE2, STATUS, NUMLIBRE1 AS MULTIPLO  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' or CODIGO2='" & Replace(Codigo, "'", "''") & "'", Conn)
                End If

                ' A row counts only when STATUS is "A" or "D". An inactive product falls through to the
                ' alternate lookup.
                If dt.Rows.Count > 0 AndAlso Not (dt.AsEnumerable(0)("STATUS") <> "A" And dt.AsEnumerable(0)("STATUS") <> "D") Then
                    Encontrado = True
                    Exit Do
                End If

                dt = Con.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", Conn)
                If dt.Rows.Count = 0 Then
                    ' A scale label is tried only when EtiquetaBascula is set and the code starts
                    ' with DIGITOSINICIALES from Conf.ini.
                    If EtiquetaBascula Then
                        DigitosIniciales = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOSINICIALES", "")
                        Prefijo = Mid(Codigo, 1, Len(DigitosIniciales))
                        If Prefijo = DigitosIniciales Then
                            ValorNumerico = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "VALOR", CStr(False)))
                            ' CodigoI, CodigoF, DigitoI and DigitoF are character positions within
                            ' the label. The value span is inclusive: with DigitoI 8 and DigitoF
                            ' 12, it takes 5 characters.
                            CodigoBascula = Mid(Codigo, CodigoI, CodigoF - Len(DigitosIniciales))
                            ValorBascula = Mid(Codigo, DigitoI, DigitoF - DigitoI + 1)
                            ImporteBascula = 0
                            ' A value of 0 or 1, or non-numeric text, leaves the label unread.
                            ' With VALOR True, Val drops leading zeros, so "00123" is searched as
                            ' "123".
                            If Val(ValorBascula) > 1 Then
                                If Not ValorNumerico Then
                                    Codigo = CodigoBascula
                                Else
                                    Codigo = CStr(Val(CodigoBascula))
                                End If
                                ' This search matches CODIGO only and does not check STATUS.
                                ' Columns 0 to 4 have the same meaning as in the main query, so
                                ' later positional reads still work. PRECIOBASE is PRECIO1.
                                dt = Con.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, " & cboPrecio.Text & ", BOOLLIBRE1, BOOLLIBRE2, EXISTENCIA, STATUS, PRECIO1 AS PRECIOBASE, NUMLIBRE1 AS MULTIPLO FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", Conn)
                                Conn.Close()
                                If dt.Rows.Count > 0 Then
                                    ' With PrecioBascula, the digits are an amount in hundredths:
                                    ' "01250" is 12.50. At a price of 25, the quantity is
                                    ' round(12.50/25, 3) = 0.5.
                                    If PrecioBascula Then
                                        If dt.AsEnumerable(0)(cboPrecio.Text) = dt.AsEnumerable(0)("PRECIOBASE") Then
                                            ImporteBascula = CDbl(ValorBascula) / 100
                                            Cantidad = Math.Round(ImporteBascula / dt.AsEnumerable(0)(4), 3)
                                        Else
                                            ImporteBascula = CDbl(ValorBascula) / 100
                                            Cantidad = Math.Round(ImporteBascula / dt.AsEnumerable(0)("PRECIOBASE"), 3)
                                            Meter(Codigo, CStr(dt.AsEnumerable(0)("DESCRIPCION")), CStr(dt.AsEnumerable(0)("UMEDIDA")), Cantidad, CDbl(dt.AsEnumerable(0)(4)), CDbl(dt.AsEnumerable(0)("P_IEPS")), CDbl(dt.AsEnumerable(0)("P_IVA")), txtDescuentoGeneral.Valor)
                                            Exit Sub
                                        End If
                                    Else
                                        ' Without PrecioBascula, the digits are a quantity in
                                        ' thousandths: "01250" gives 1.25.
                                        If Not PrecioBascula Then Cantidad = Val(ValorBascula) / 1000
                                    End If
                                    PorBascula = True
                                End If
                            End If
                        End If
                    End If
                    ' The loop ends here whether the label was read or not; PorBascula tells the
                    ' two cases apart.
                    Exit Do
                End If

                ' An alternate row replaces the code, and its EQUIVALENCIA overwrites any typed or
                ' prefixed quantity before the next search.
                Codigo = CStr(dt.AsEnumerable(0)(0))
                CodigoMeter = CStr(dt.AsEnumerable(0)(0))
                Cantidad = CDbl(dt.AsEnumerable(0)(1))
                txtCantidad.Texto = Str(Cantidad)
            Loop

            ' An unknown code closes the connection, shows the message and turns on tmrCantidad or
            ' tmrCodigo depending on PrimeroCantidad.
            If Not Encontrado And Not PorBascula Then
                Conn.Close()
                Mensaje.Desconocido()
                If PrimeroCantidad Then
                    tmrCantidad.Enabled = True
                Else
                    tmrCodigo.Enabled = True
                End If
                Exit Sub
            End If

            If Encontrado Then
                ' Taking CODIGO from the row means a match on CODIGO2 is added under the primary
                ' code.
                Codigo = CStr(dt.AsEnumerable(0)("CODIGO"))
                CodigoMeter = CStr(dt.AsEnumerable(0)("CODIGO"))
                Conn.Close()

                ' The price box shows only when the current note type allows price changes and
                ' CapturarPrecio is on.
                If TNotas(IDentificadorNota).MODIFICAR_PRECIOS And CapturarPrecio Then
                    txtPrecio.Visible = True
                    lblPrecio.Visible = True
                Else
                    txtPrecio.Visible = False
                    lblPrecio.Visible = False
                End If

                Status = CStr(dt.AsEnumerable(0)("STATUS"))
                lblDescripcion.Visible = True
                lblDescripcion.Text = CStr(dt.AsEnumerable(0)("DESCRIPCION"))
                Existencia = CDbl(dt.AsEnumerable(0)("EXISTENCIA"))
                If lblExistencia.Visible Then lblExistencia.Text = CStr(dt.AsEnumerable(0)("EXISTENCIA"))

                ' This applies to the inventory item whose CODIGO is "*". Writing the edited text
                ' into the DataTable row makes every later Meter call use it.
                If Codigo = "*" And ComodinPOS Then
                    frmDesc = New frmDescripcion
                    frmDesc.Descripcion = CStr(dt.AsEnumerable(0)("DESCRIPCION"))
                    frmDesc.ShowDialog()
                    If frmDesc.Ok Then
                        dt.AsEnumerable(0)("DESCRIPCION") = frmDesc.Descripcion
                        lblDescripcion.Text = frmDesc.Descripcion
                    End If
                End If

                ' Bulk and open-price handling is skipped when both the quantity and price boxes
                ' are shown.
                If Not (txtCantidad.Visible And txtPrecio.Visible) Then
                    If dt.AsEnumerable(0)("BOOLLIBRE1") = True Then
                        frmAgranel = New frmAgranelTouch
                        frmAgranel.CapturarPrecio = CBool(dt.AsEnumerable(0)("BOOLLIBRE2"))
                        frmAgranel.Descripcion = CStr(dt.AsEnumerable(0)("DESCRIPCION"))
                        frmAgranel.Precio = CDbl(dt.AsEnumerable(0)(4))
                        frmAgranel.ShowDialog()
                        ' Cancelling the bulk dialog adds no line.
                        If Not frmAgranel.Ok Then
                            Exit Sub
                        End If
                        Cantidad = frmAgranel.Cantidad
                        PrecioCapturado = frmAgranel.Precio
                        Meter(Codigo, CStr(dt.AsEnumerable(0)("DESCRIPCION")), CStr(dt.AsEnumerable(0)("UMEDIDA")), Cantidad, PrecioCapturado, CDbl(dt.AsEnumerable(0)("P_IEPS")), CDbl(dt.AsEnumerable(0)("P_IVA")), txtDescuentoGeneral.Valor)
                        Exit Sub
                    End If

                    ' An open-price item presets the price box to the list price, leaves Bool2
                    ' True and returns without adding a line.
                    If dt.AsEnumerable(0)("BOOLLIBRE2") = True Then
                        Bool2 = True
                        lblPrecio.Visible = True
                        txtPrecio.Visible = True
                        txtPrecio.Valor = CDbl(dt.AsEnumerable(0)(4))
                        txtPrecio.Enfoca()
                        Exit Sub
                    End If
                End If
            End If

            ' From here, dt holds either the inventory row or the scale row; columns 1 to 4 hold
            ' IEPS, IVA, unit and price in both. In quantity-first mode, the quantity prompt is
            ' skipped.
            If Not PrimeroCantidad Then
                If txtCantidad.Visible Then
                    CANTIDAD_ = Cantidad
                    IEPS_PORC = CDbl(dt.AsEnumerable(0)(1))
                    IVA_PORC = CDbl(dt.AsEnumerable(0)(2))
                    UMEDIDA = CStr(dt.AsEnumerable(0)(3))
                    lblDescripcion.Visible = True
                    lblDescripcion.Text = CStr(dt.AsEnumerable(0)("DESCRIPCION"))
                    txtPrecio.Valor = CDbl(dt.AsEnumerable(0)(4))
                    ' The box is filled with 1, or with MULTIPLO when the Multiplo option is on
                    ' and MULTIPLO is above 1. The resolved quantity is kept in CANTIDAD_.
                    If Not Multiplo Then
                        txtCantidad.Texto = "1"
                    Else
                        If dt.AsEnumerable(0)("MULTIPLO") > 1 Then
                            txtCantidad.Texto = CStr(dt.AsEnumerable(0)("MULTIPLO"))
                        Else
                            txtCantidad.Texto = "1"
                        End If
                    End If
                    txtCantidad.Enfoca()
                ElseIf txtPrecio.Visible Then
                    lblDescripcion.Visible = True
                    lblDescripcion.Text = CStr(dt.AsEnumerable(0)("DESCRIPCION"))
                    txtPrecio.Valor = CDbl(dt.AsEnumerable(0)(4))
                    CANTIDAD_ = Cantidad
                    IEPS_PORC = CDbl(dt.AsEnumerable(0)(1))
                    IVA_PORC = CDbl(dt.AsEnumerable(0)(2))
                    UMEDIDA = CStr(dt.AsEnumerable(0)(3))
                    ' Writing the resolved code back replaces any alternate, CODIGO2, prefix or
                    ' scale text in the box.
                    txtCodigo.Texto = Codigo
                    txtPrecio.Enfoca()
                ElseIf txtPDescto.Visible Then
                    txtPrecio.Valor = CDbl(dt.AsEnumerable(0)(4))
                    CANTIDAD_ = Cantidad
                    IEPS_PORC = CDbl(dt.AsEnumerable(0)(1))
                    IVA_PORC = CDbl(dt.AsEnumerable(0)(2))
                    UMEDIDA = CStr(dt.AsEnumerable(0)(3))
                    txtCodigo.Texto = Codigo
                    txtPDescto.Enfoca()
                Else
                    ' With no quantity, price or discount box shown, the line is added at once
                    ' with the list price and the general discount.
                    Meter(Codigo, CStr(dt.AsEnumerable(0)("DESCRIPCION")), CStr(dt.AsEnumerable(0)("UMEDIDA")), Cantidad, CDbl(dt.AsEnumerable(0)(4)), CDbl(dt.AsEnumerable(0)("P_IEPS")), CDbl(dt.AsEnumerable(0)("P_IVA")), txtDescuentoGeneral.Valor)
                End If
            ElseIf PrimeroCantidad Then
                ' Quantity-first mode uses the same price, discount and direct-add steps as above,
                ' without the quantity prompt.
                If txtPrecio.Visible Then
                    lblDescripcion.Visible = True
                    lblDescripcion.Text = CStr(dt.AsEnumerable(0)("DESCRIPCION"))
                    txtPrecio.Valor = CDbl(dt.AsEnumerable(0)(4))
                    CANTIDAD_ = Cantidad
                    IEPS_PORC = CDbl(dt.AsEnumerable(0)(1))
                    IVA_PORC = CDbl(dt.AsEnumerable(0)(2))
                    UMEDIDA = CStr(dt.AsEnumerable(0)(3))
                    txtCodigo.Texto = Codigo
                    txtPrecio.Enfoca()
                ElseIf txtPDescto.Visible Then
                    txtPrecio.Valor = CDbl(dt.AsEnumerable(0)(4))
                    CANTIDAD_ = Cantidad
                    IEPS_PORC = CDbl(dt.AsEnumerable(0)(1))
                    IVA_PORC = CDbl(dt.AsEnumerable(0)(2))
                    UMEDIDA = CStr(dt.AsEnumerable(0)(3))
                    txtCodigo.Texto = Codigo
                    txtPDescto.Enfoca()
                Else
                    Meter(Codigo, CStr(dt.AsEnumerable(0)("DESCRIPCION")), CStr(dt.AsEnumerable(0)("UMEDIDA")), Cantidad, CDbl(dt.AsEnumerable(0)(4)), CDbl(dt.AsEnumerable(0)("P_IEPS")), CDbl(dt.AsEnumerable(0)("P_IVA")), txtDescuentoGeneral.Valor)
                End If
            End If
        End If
    End Sub

End Class
