' Members of frmRemisionesTapas: the product entry, Neta and the line entry. The line entry (Meter, Mensajito, the
' focus and message timers, Totales) is the piece frmRemisiones20.4.vb holds for the same screen; the product entry
' and Neta are those of frmRemisiones20 (frmRemisiones20.10.vb), with the fields they use.
Partial Public Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    Private PartidaNeta As Boolean = False
    Private Status As String
    Private Existencia As Double

    ''' <summary>
    ''' Rounds up to the next whole number, never down: 12.3 gives 13 and 12 stays 12.
    ''' </summary>
    Private Function Neta(ByVal X As Double) As Long
        ' Int floors toward negative infinity, so negating before and after gives the ceiling:
        ' -12.3 floors to -13, and negating gives 13.
        Return -Int(X * -1)
    End Function

    ''' <summary>
    ''' Finds the typed code (or "qty*code") by CODIGO, CODIGO2 or an alternate, and moves on to the quantity, the
    ''' price or the discount that is shown, or adds the line when none is.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        Avanzo = 0
        txtCodigo.Texto = Trim(txtCodigo.Texto)
        Dim Con As New clsConexiones.clsConexiones, Conn As New SqlClient.SqlConnection, dt As DataTable
        Dim Codigo As String, Cantidad As Double
        ' For "3*ABC", Mid up to and including the asterisk gives "3*", and Val stops at the "*",
        ' so Cantidad is 3 and Codigo is "ABC". A lone "*" fails the length test and is looked up
        ' as a code.
        If InStr(txtCodigo.Texto, "*") > 0 And Len(txtCodigo.Texto) > 1 Then
            Cantidad = Val(Mid(txtCodigo.Texto, 1, InStr(txtCodigo.Texto, "*")))
            txtCantidad.Texto = Str(Cantidad)
            Codigo = Mid(txtCodigo.Texto, InStr(txtCodigo.Texto, "*") + 1)
        Else
            Codigo = txtCodigo.Texto
            Cantidad = Val(txtCantidad.Texto)
        End If
        Bool2 = False
        ' Bool2 is cleared before this exit, so an empty entry also ends any free-price mode left
        ' from an earlier line.
        If Len(txtCodigo.Texto) = 0 Then Exit Sub

        If Not Con.Conexion(Conn) Then Exit Sub
        ' Looks in INVENTARIO first. On a miss, ALTERNOS maps the alternate code to its main code,
        ' and its EQUIVALENCIA replaces the typed quantity; the loop then retries INVENTARIO. It
        ' ends when a product is found or the alternate is unknown.
        Do
            ' The fifth column is the price list named in cboPrecio, which is why the price is
            ' read later by position as R(4).
            dt = Con.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, " & cboPrecio.Text & ", BOOLLIBRE2, CODIGO, EXISTENCIA, STATUS FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' or CODIGO2='" & Replace(Codigo, "'", "''") & "'", Conn)
            If dt.Rows.Count > 0 Then Exit Do
            dt = Con.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", Conn)
            If dt.Rows.Count = 0 Then Exit Do
            Codigo = CStr(dt(0)(0))
            Cantidad = CDbl(dt(0)(1))
            txtCantidad.Texto = Str(Cantidad)
        Loop
        Conn.Close()
        ' An empty table here comes from either query, so both an unknown code and an unknown
        ' alternate end up at this message.
        If dt.Rows.Count = 0 Then
            Mensaje.Desconocido()
            If PrimeroCantidad Then tmrCantidad.Enabled = True Else tmrCodigo.Enabled = True
            Exit Sub
        End If

        Dim R As DataRow = dt(0)
        ' The stored CODIGO replaces what was typed (a CODIGO2 or an alternate). CodigoMeter
        ' carries it into Meter until Totales clears it.
        Codigo = CStr(R("CODIGO")) : CodigoMeter = Codigo
        Status = CStr(R("STATUS"))
        Existencia = CDbl(R("EXISTENCIA"))
        If MostrarExistencias Then lblExistencia.Text = CStr(R("EXISTENCIA"))
        lblDescripcion.Visible = True
        lblDescripcion.Text = CStr(R("DESCRIPCION"))
        CANTIDAD_ = Cantidad
        IEPS_PORC = CDbl(R("P_IEPS"))
        IVA_PORC = CDbl(R("P_IVA"))
        UMEDIDA = CStr(R("UMEDIDA"))
        txtPrecio.Valor = CDbl(R(4))
        txtCodigo.Texto = Codigo
        ' A product whose price is captured at sale (BOOLLIBRE2) shows the price entry for this one line.
        If CBool(R("BOOLLIBRE2")) Then
            Bool2 = True
            lblPrecio.Visible = True
            txtPrecio.Visible = True
        End If

        ' Focus goes to the first entry still needed: quantity (only when it was not entered
        ' first), then price, then discount. Meter is called from here only when none of them is
        ' shown.
        If Not PrimeroCantidad And txtCantidad.Visible Then
            txtCantidad.Enfoca()
        ElseIf txtPrecio.Visible Then
            txtPrecio.Enfoca()
        ElseIf txtPDescto.Visible Then
            txtPDescto.Enfoca()
        Else
            Meter(Codigo, CStr(R("DESCRIPCION")), UMEDIDA, Cantidad, txtPrecio.Valor, IEPS_PORC, IVA_PORC, txtDescuentoGeneral.Valor)
        End If
    End Sub

    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        ' The object is late-bound, so its members are resolved at run time.
        Dim Ayuda As Object = Tardio("clsInventario.clsInventario")
        Ayuda.Mostrar(txtCodigo.Texto)
        ' On OK the chosen code is processed as if typed. Otherwise the box is emptied and nothing
        ' more happens.
        txtCodigo.Texto = If(Ayuda.OK, Ayuda.Codigo, "")
        If Len(txtCodigo.Texto) > 0 Then txtCodigo_Avanza()
    End Sub


    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Precio As Double,
                       ByVal PIEPS As Double, ByVal PIVA As Double, ByVal PDescto As Double)

        ' The flags are read from Conf.ini on every call with False as the default, so edits to
        ' the file apply from the next line.
        PartidaNeta = CType(modFacturas.ObtenerDatosIni(modFacturas.AppPath() + "\Conf.ini", "DATOS", "PARTIDANETA", False), Boolean)


        Dim CodigoC As Integer
        Dim CantidadC As Integer
        Dim DescProd As Integer
        Dim UMedC As Integer
        Dim DescuentoC As Integer
        Dim PrecioNeto As Integer
        Dim IEPSC As Integer
        Dim IVAC As Integer
        Dim PrecioC As Integer
        Dim TotalC As Integer
        Dim i As Integer
        Dim Descontinuados As Boolean
        Dim Paso As Double
        Dim ipos As Integer
        Dim NoReg As Integer
        Dim Abajo As Boolean

        Descontinuados = CType(modFacturas.ObtenerDatosIni(modFacturas.AppPath() + "\Conf.ini", "DATOS", "DESCONTINUADOS", False), Boolean)

        ' Status is the STATUS of the last product found by txtCodigo_Avanza, not necessarily of
        ' Codigo.
        If (Status = "D") And (Descontinuados = True) Then
            modFacturas.Mensaje.Mensaje("No puedes vender un producto descontinuado", , True, False, True)
            Exit Sub
        End If

        If Cantidad = 0 Then
            modFacturas.Mensaje.Mensaje("La cantidad no puede ser 0", , True, False, True)
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
            Return
        End If

        ' Prefers the code from the last lookup. Totales empties CodigoMeter after each line, so
        ' the argument is used when no lookup preceded this call.
        If CodigoMeter <> "" Then Codigo = CodigoMeter

        If Trim(Descripcion) = "" Then
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
            Return
        End If

        ' The line discount entry is used only when the passed discount is 0. For example, a
        ' general discount of 0 with 10 typed gives 10.
        If (txtPDescto.Visible = True) And (PDescto = 0) Then PDescto = txtPDescto.valor

        Abajo = CType(modFacturas.ObtenerDatosIni(modFacturas.AppPath() + "\Conf.ini", "DATOS", "ABAJO", False), Boolean)

        If Abajo = True Then
            Dim Con As New clsConexiones.clsConexiones
            Dim consue As New SqlClient.SqlConnection
            Con.Conexion(consue)
            Dim tab As New DataTable
            Dim cmd As New SqlClient.SqlCommand("SELECT ULT_COSTO FROM INVENTARIO WHERE CODIGO=@CODIGO", consue)
            cmd.Parameters.AddWithValue("@CODIGO", Codigo)
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(tab)
            consue.Close()
            ' A sale below the product's ULT_COSTO is refused, and nothing is added or cleared.
            If Precio < tab(0)(0) Then
                modFacturas.Mensaje.Mensaje("El precio de venta (" + CType(Precio, String) + ") es menor que el Ultimo Costo (" & tab(0)(0) & ")", "Imposible vender", True, False, True)
                Exit Sub
            End If
        End If

        i = 0
        CodigoC = Grid.Columns("CODIGO").Index
        DescProd = Grid.Columns("DESCRIPCION").Index
        CantidadC = Grid.Columns("CANTIDAD").Index
        PrecioC = Grid.Columns("PRECIO").Index
        IVAC = Grid.Columns("%IVA").Index
        IEPSC = Grid.Columns("%IEPS").Index
        TotalC = Grid.Columns("TOTAL").Index
        UMedC = Grid.Columns("UMED").Index
        DescuentoC = Grid.Columns("%DESCTO").Index
        PrecioNeto = Grid.Columns("PRECIO_NETO").Index

        ' Free-price lines never merge, so each keeps its own price. With Agrupar off, every entry
        ' is a new row.
        If (Bool2 = True) Or (Agrupar = False) Then GoTo NoAgrupar

        ' Jumps on the first row with the same code and leaves i pointing at it for Juntar. If no
        ' row matches, execution falls through to NoAgrupar.
        For i = 0 To Grid.Rows.Count - 1

            If Codigo = Grid(CodigoC, i).Value Then
                GoTo Juntar
            End If

        Next

NoAgrupar:

        ' Net unit price after the percentage discount. Precio 100 with PDescto 15 gives 85,
        ' rounded here to 4 decimals.
        Paso = (100 - PDescto) / 100 * Precio
        Paso = Math.Round(Paso, 4)
        NoReg = Grid.Rows.Count
        Grid.Rows.Add()
        Grid(CodigoC, NoReg).Value = Codigo
        Grid(DescProd, NoReg).Value = Descripcion
        Grid(UMedC, NoReg).Value = UMed
        Grid(CantidadC, NoReg).Value = Cantidad
        Grid(PrecioC, NoReg).Value = Precio
        Grid(IVAC, NoReg).Value = PIVA
        Grid(IEPSC, NoReg).Value = PIEPS
        Grid(PrecioNeto, NoReg).Value = Paso
        Grid(DescuentoC, NoReg).Value = PDescto
        Grid(TotalC, NoReg).Value = Paso * Cantidad
        ' With PARTIDANETA on, the line total is rounded up to whole units: 85.5 × 3 = 256.5
        ' becomes 257.
        If PartidaNeta = True Then Grid(TotalC, NoReg).Value = Neta(Paso * Cantidad)
        Grid.Item("CP", NoReg).Value = ""
        ' TIPO "V" marks a line whose price was captured at sale.
        If Bool2 = True Then Grid.Item("TIPO", NoReg).Value = "V"
        ' Avanzo is 1 after a new row and 2 after a merge. txtCodigo_Avanza resets it to 0.
        Avanzo = 1
        Totales()
        Grid.Rows(NoReg).Selected = True
        Grid.CurrentCell = Grid.Rows(NoReg).Cells(0)

        GoTo Limpiar
Juntar:

        ' Here the net price is rounded to 2 decimals. The existing row gets the new price, and
        ' its quantity grows by the new amount (2 already plus 3 gives 5). The total is recomputed
        ' on the summed quantity, while %DESCTO is left as it was.
        Paso = (100 - PDescto) / 100 * Precio
        Paso = Math.Round(Paso, 2)
        Cantidad = Grid(CantidadC, i).Value + Cantidad
        Grid(PrecioC, i).Value = Precio
        Grid(PrecioNeto, i).Value = Paso
        Grid(CantidadC, i).Value = Cantidad
        Grid(TotalC, i).Value = Paso * Cantidad
        If PartidaNeta = True Then Grid(TotalC, i).Value = Neta(Paso * Cantidad)
        Totales()
        Grid.Rows(i).Selected = True
        Grid.CurrentCell = Grid.Rows(i).Cells(0)
        Mensajito("Añadido a la venta")
        Avanzo = 2
Limpiar:
        ' Both branches end here. The entries are reset, and the focus move is left to a one-shot
        ' timer.
        txtCodigo.Texto = ""
        txtCantidad.Texto = "1"
        txtPrecio.valor = 0
        lblDescripcion.Text = ""
        txtPDescto.valor = 0
        lblExistencia.Text = ""
        If PrimeroCantidad = True Then
            tmrCantidad.Enabled = True
        Else
            tmrCodigo.Enabled = True
        End If
        ' Hides the price entry that BOOLLIBRE2 showed for this line only.
        If Bool2 = True Then
            Bool2 = False
            Me.lblPrecio.Visible = False
            Me.txtPrecio.Visible = False
        End If

    End Sub

    Private Sub Mensajito(ByVal Texto As String)
        Me.lblMensaje.Text = Texto
        Me.lblMensaje.Visible = True
        ' tmrMensaje hides the label on its first tick.
        Me.tmrMensaje.Enabled = True
    End Sub


    Private Sub tmrCantidad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCantidad.Tick
        ' Each focus timer disables itself, so it fires once and moves focus after the current
        ' event has finished.
        tmrCantidad.Enabled = False
        Me.txtCantidad.Enfoca()
    End Sub

    Private Sub tmrPrecio_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPrecio.Tick
        tmrPrecio.Enabled = False
        Me.txtPrecio.Enfoca()
    End Sub

    Private Sub tmrCodigo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCodigo.Tick
        tmrCodigo.Enabled = False
        Me.txtCodigo.Enfoca()
    End Sub

    Private Sub tmrMensaje_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMensaje.Tick
        tmrMensaje.Enabled = False
        Me.lblMensaje.Visible = False
    End Sub

    ''' <summary>
    ''' Recomputes every summary box from all grid rows, so it must run after any change to a row.
    ''' </summary>
    Private Sub Totales()

        Dim i As Integer
        Dim SubTotal As Double
        Dim Descuento As Double
        Dim IVA As Double
        Dim IEPS As Double
        Dim PesosT As Double
        Dim ImpT As frmRemisionesTapas.DetalleImpuestos
        Dim ImpT2 As frmRemisionesTapas.DetalleImpuestos
        Dim Redondeo50 As Boolean
        Dim Truncado As Double
        Dim Parcial As Double
        Dim Cantidad1 As Double

        ' Clearing CodigoMeter here keeps a code from one line from leaking into the next Meter
        ' call.
        CodigoMeter = ""
        SubTotal = 0
        Cantidad1 = 0
        Descuento = 0
        IEPS = 0
        IVA = 0
        PesosT = 0

        For i = 0 To Grid.Rows.Count - 1
            ' Rows whose TOTAL is DBNull add nothing to any sum.
            If Grid(Grid.Columns("TOTAL").Index, i).Value IsNot DBNull.Value Then
                ' The gross amount (price × quantity) and the discounted part of it are each split
                ' by PrecioSINImp. Subtotal and discount take the pre-tax parts, and the taxes are
                ' the gross taxes minus those on the discount.
                ImpT2 = PrecioSINImp(Grid.Item("PRECIO", i).Value * Grid.Item("CANTIDAD", i).Value, Grid.Item("%IEPS", i).Value, Grid.Item("%IVA", i).Value)
                SubTotal += ImpT2.Precio

                ImpT = PrecioSINImp((Grid.Item("PRECIO", i).Value * Grid.Item("CANTIDAD", i).Value) * (Grid.Item("%DESCTO", i).Value / 100), Grid.Item("%IEPS", i).Value, Grid.Item("%IVA", i).Value)
                Descuento += ImpT.Precio
                IVA = IVA + ImpT2.IVA - ImpT.IVA
                IEPS = IEPS + ImpT2.IEPS - ImpT.IEPS
                ' The total adds the TOTAL column, so it reflects net prices and any whole-unit
                ' rounding rather than subtotal minus discount.
                PesosT += Val(Grid(Grid.Columns("TOTAL").Index, i).Value)
                Cantidad1 += Val(Grid(Grid.Columns("CANTIDAD").Index, i).Value)
            End If
        Next

        Redondeo50 = CType(modFacturas.ObtenerDatosIni(modFacturas.AppPath() + "\Conf.ini", "DATOS", "REDONDEO50", False), Boolean)
        ' The tenth digit picks the rounding. 123.27 becomes 123.3, so .3 gives 123.5, and 123.84
        ' becomes 124. Tenths of .0 or .5 leave the amount unchanged.
        If Redondeo50 = True Then

            Truncado = Math.Round(PesosT, 1)
            Parcial = Math.Round(Truncado Mod 1, 1)
            If (Parcial = 0.1) Or (Parcial = 0.2) Then
                PesosT = Int(PesosT)
            ElseIf (Parcial = 0.3) Or (Parcial = 0.4) Or (Parcial = 0.6) Or (Parcial = 0.7) Then
                PesosT = Int(PesosT) + 0.5
            ElseIf (Parcial = 0.8) Or (Parcial = 0.9) Then
                PesosT = Int(PesosT) + 1
            End If

        End If

        txtSubTotal.Valor = SubTotal
        txtDescuento.Valor = Descuento
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        txtTotal.Valor = PesosT
        PesosT = Math.Round(PesosT, 2)
        txtTotal.Valor = PesosT
        ' The line count is one less than Grid.RowCount.
        txtPartidas.Texto = CType(Grid.RowCount - 1, String)
        txtArticulos.Texto = Cantidad1.ToString
    End Sub
End Class
