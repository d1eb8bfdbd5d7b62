' Captures inventory items into a grid for a goods-receipt window and keeps the running totals in
' step. A code that is typed or picked through the inventory help goes to txtCodigo_Avanza. It
' resolves the code against INVENTARIO or, failing that, ALTERNOS, then either moves focus to the
' quantity or cost box or passes the item straight to Meter. Meter adds a new row, or adds the
' quantity to the row already holding that code, then calls Totales and clears the inputs.
' Form-level fields such as CodigoMeter, Status and Precio1 to Precio4 carry the lookup's values
' to Meter, and Totales clears CodigoMeter after each insert.
Imports System.Data.SqlClient

Partial Public Class frmRapida20
    Inherits System.Windows.Forms.Form

#Region "Dar formato al grid"
    'Variable necesaria para setear los numeros como Numericos y acomodarlos a la derecha
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
#End Region

#Region "Recepción"
    ''' <summary>
    ''' Backs both taxes out of a tax-included price by dividing by both factors, so IVA ends up
    ''' charged on price plus IEPS. For 125.28 with 8% IEPS and 16% IVA: 125.28/1.08/1.16 = 100,
    ''' IEPS = 8 and IVA = (100 + 8) * 0.16 = 17.28, which add back to 125.28.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        Dim Impuestos As New DetalleImpuestos
        Impuestos.Precio = Precio / (1 + (PORC_IEPS / 100)) / (1 + (PORC_IVA / 100))
        Impuestos.IEPS = Impuestos.Precio * (PORC_IEPS / 100)
        ' When PORC_IVA is zero or negative, the IVA member is not assigned here.
        If PORC_IVA > 0 Then
            Impuestos.IVA = (Impuestos.Precio + Impuestos.IEPS) * (PORC_IVA / 100)
        End If
        Return Impuestos
    End Function

    ''' <summary>
    ''' Opens the inventory help in adjustment mode, seeded with the current text. On a confirmed
    ''' pick the code is written back, and when AUTOAVANCE is set in Conf.ini the lookup runs at
    ''' once, as if the user had advanced.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.Ajustes
        txtCodigo.ActualizaDato()
        Ayuda.Mostrar2018(txtCodigo.Texto, True)
        If Ayuda.Ok = True Then
            txtCodigo.Texto = Ayuda.Codigo
            txtCodigo.Enfoca()
            If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOAVANCE", False) = True Then
                txtCodigo_Avanza()
            End If
        End If
        Ayuda = Nothing
    End Sub

    ''' <summary>
    ''' Resolves the typed code to one inventory item and routes it by screen layout.
    ''' PrimeroCantidad and the visibility of the quantity and cost boxes decide between two paths.
    ''' Either focus moves to one of those boxes, with the item's values held in form fields, or the
    ''' item goes straight to Meter.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        ' Avanzo goes back to 0 here; Meter sets it to 1 for a new line or 2 for a merged one.
        Avanzo = 0
        ' Cantidad stays 0 unless the code is an alternate, in which case it takes the
        ' EQUIVALENCIA from ALTERNOS.
        Dim Cantidad As Double
        Dim Codigo As String = txtCodigo.Texto
        ' An empty code means the item entry is finished, so focus moves on to the observations
        ' box.
        If Len(txtCodigo.Texto) = 0 Then
            txtObservaciones.Enfoca()
            Exit Sub
        Else
            Dim Con As New clsConexiones.clsConexiones
            Dim eConexion As New SqlConnection
            Dim Existe As New DataTable
            Con.Conexion(eConexion)
            ' The loop ends only when an INVENTARIO row with STATUS "A" or "D" is found by CODIGO or
            ' CODIGO2. Otherwise the code is looked up in ALTERNOS, replaced by its main code, and
            ' the search runs again. An unknown alternate shows the message and leaves the sub.
            Do While True
                ' Single quotes are doubled so that a code containing an apostrophe still forms a
                ' valid SQL literal.
                Existe = Con.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA,  ULT_COSTO , BOOLLIBRE1, CODIGO,EXISTENCIA, BOOLLIBRE2, TXTLIBRE1, PRECIO1, PRECIO2, PRECIO3, PRECIO4, STATUS  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' or CODIGO2='" & Replace(Codigo, "'", "''") & "'", eConexion)
                If Existe.Rows.Count > 0 Then
                    ' An inactive item (neither "A" nor "D") is handled like a missing code, so its
                    ' alternate mapping is tried.
                    If Existe(0)("STATUS") <> "A" And Existe(0)("STATUS") <> "D" Then
                        GoTo Estatus
                    End If
                End If
                If Existe.Rows.Count = 0 Then
Estatus:
                    Existe = Con.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", eConexion)
                    If Existe.Rows.Count = 0 Then
                        eConexion.Close()
                        Mensaje.Desconocido()
                        Exit Sub
                    Else
                        ' Codigo takes the main code so the next pass of the loop searches
                        ' INVENTARIO for it. CodigoMeter keeps it so that Meter stores the main
                        ' code rather than the alternate.
                        Codigo = Existe(0)(0)
                        CodigoMeter = Existe(0)(0)
                        Cantidad = CType(Existe(0)(1), Double)
                        txtCantidad.Texto = Str(Cantidad)
                    End If
                Else
                    Exit Do
                End If
            Loop
            eConexion.Close()
            ' Codigo is read back from the row, so a match found through CODIGO2 is replaced by
            ' the item's CODIGO.
            Codigo = Existe(0)("CODIGO")
            CodigoMeter = Existe(0)("CODIGO")
            Status = Existe(0)("STATUS")
            lblDescripcion.Visible = True
            lblDescripcion.Text = Existe(0)("DESCRIPCION")
            If lblExistencia.Visible = True Then
                lblExistencia.Text = Existe(0)("EXISTENCIA")
            End If
            Precio1 = Existe(0)("PRECIO1")
            Precio2 = Existe(0)("PRECIO2")
            Precio3 = Existe(0)("PRECIO3")
            Precio4 = Existe(0)("PRECIO4")
            Dim PedirLote As Boolean
            PedirLote = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", False)
            If PrimeroCantidad = False Then
                If txtCantidad.Visible = True Then
                    CANTIDAD_ = Cantidad
                    ' Positions 1 to 4 follow the SELECT column order: P_IEPS, P_IVA, UMEDIDA and
                    ' ULT_COSTO.
                    IEPS_PORC = Existe(0)(1)
                    IVA_PORC = Existe(0)(2)
                    UMEDIDA = Existe(0)(3)
                    lblDescripcion.Visible = True
                    lblDescripcion.Text = Existe(0)("DESCRIPCION")
                    txtCosto.Valor = Existe(0)(4)
                    ' The quantity box is reset to 1 even after an alternate wrote its equivalence
                    ' there; that equivalence stays in CANTIDAD_.
                    txtCantidad.Texto = "1"
                    txtCantidad.Enfoca()
                Else
                    If txtCosto.Visible = True Then
                        lblDescripcion.Visible = True
                        lblDescripcion.Text = Existe(0)("DESCRIPCION")
                        txtCosto.Valor = Existe(0)(4)
                        CANTIDAD_ = Cantidad
                        IEPS_PORC = Existe(0)(1)
                        IVA_PORC = Existe(0)(2)
                        UMEDIDA = Existe(0)(3)
                        txtCodigo.Texto = Codigo
                        txtCosto.Enfoca()
                    Else
                        ' With no box to ask for a quantity, a plain code adds one unit and an
                        ' alternate adds its equivalence.
                        If Cantidad = 0 Then
                            Cantidad = 1
                        End If
                        Meter(Codigo, Existe(0)("DESCRIPCION"), Existe(0)("UMEDIDA"), Cantidad, Existe(0)(4), Existe(0)("P_IEPS"), Existe(0)("P_IVA"), 0)
                    End If
                End If
            ElseIf PrimeroCantidad = True Then
                If txtCosto.Visible = True Then
                    lblDescripcion.Visible = True
                    lblDescripcion.Text = Existe(0)("DESCRIPCION")
                    txtCosto.Valor = Existe(0)(4)
                    CANTIDAD_ = Cantidad
                    IEPS_PORC = Existe(0)(1)
                    IVA_PORC = Existe(0)(2)
                    UMEDIDA = Existe(0)(3)
                    txtCodigo.Texto = Codigo
                    txtCosto.Enfoca()
                Else
                    Meter(Codigo, Existe(0)("DESCRIPCION"), Existe(0)("UMEDIDA"), Cantidad, Existe(0)(4), Existe(0)("P_IEPS"), Existe(0)("P_IVA"), 0)
                End If
            End If
        End If
    End Sub

    Private Sub Pagar()

    End Sub

    ''' <summary>
    ''' Validates an item and writes it to the grid, merging by code, then refreshes the totals and
    ''' clears the input boxes for the next code.
    ''' </summary>
    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Precio As Double, ByVal PIEPS As Double, ByVal PIVA As Double, Optional ByVal PDescto As Double = 0)

        ' Discontinued items (STATUS "D" from the last lookup) are blocked only when
        ' DESCONTINUADOS is set in Conf.ini.
        Dim Descontinuado As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DESCONTINUADOS", False)
        If Descontinuado = True And Status = "D" Then
            Mensaje.Mensaje("No puedes registrar un producto descontinuado", "", True, False, True)
            Exit Sub
        End If

        If Cantidad = 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            txtCodigo.Enfoca()
            Exit Sub
        End If


        ' A non-empty CodigoMeter left by an alternate lookup overrides the passed code; Totales
        ' clears it after each insert.
        If Not CodigoMeter = "" Then
            Codigo = CodigoMeter
        End If

        ' A blank description aborts without touching the grid and returns focus to the code box.
        If Trim(Descripcion) = "" Then
            txtCodigo.Enfoca()
            Exit Sub
        End If

        Dim Abajo As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)
        If HayLote = True Then
            Dim Lote As New clsLotes.clsLote
            Lote.Lote(Codigo)
        End If

        Dim i, Line As Integer
        Dim Cant As Double
        Dim coCantidad, coCodigo, coDescripcion, coDescto, coPrecio, coPiva, coPieps, coTotal, coUm, coCostoImp As Integer
        coCodigo = Grid.Columns("CODIGO").Index
        coDescripcion = Grid.Columns("DESCRIPCION").Index
        coCantidad = Grid.Columns("CANTIDAD").Index
        coPrecio = Grid.Columns("COSTO").Index
        coPiva = Grid.Columns("%IVA").Index
        coPieps = Grid.Columns("%IEPS").Index
        coTotal = Grid.Columns("TOTAL").Index
        coUm = Grid.Columns("UMED").Index ' columna UMED
        coDescto = Grid.Columns("%DESCTO").Index

        ' Lines are keyed by code. The first row with the same code jumps to Move and receives the
        ' extra quantity instead of a new row being added.
        For i = 0 To Grid.Rows.Count - 1
            If Codigo = Grid.Item(coCodigo, i).Value Then
                Line = i
                GoTo Move
            End If
        Next
        ' Unit cost after the percentage discount, rounded to 4 decimals. For example, Precio 50
        ' with PDescto 10 gives 0.9 * 50 = 45, and 3 units total 135.
        Cant = ((100 - PDescto) / 100) * Precio
        Cant = Math.Round(Cant, 4)
        Line = Grid.Rows.Count
        Grid.Rows.Add()
        Grid.Item(coCodigo, Line).Value = Codigo
        Grid.Item(coDescripcion, Line).Value = Descripcion
        Grid.Item(coUm, Line).Value = UMed
        Grid.Item(coCantidad, Line).Value = Cantidad
        Grid.Item(coPrecio, Line).Value = Precio
        Grid.Item(coPiva, Line).Value = PIVA
        Grid.Item(coPieps, Line).Value = PIEPS
        Grid.Item(coCostoImp, Line).Value = Cant
        Grid.Item(coTotal, Line).Value = Cant * Cantidad
        Grid.Item(coDescto, Line).Value = PDescto
        ' PRECIO1 is written unconditionally; PRECIO2 to PRECIO4 are written only when
        ' ExisteColumna finds those columns.
        Grid.Item("PRECIO1", Line).Value = Precio1
        If ExisteColumna("PRECIO2") = True Then
            Grid.Item("PRECIO2", Line).Value = Precio2
        End If
        If ExisteColumna("PRECIO3") = True Then
            Grid.Item("PRECIO3", Line).Value = Precio3
        End If
        If ExisteColumna("PRECIO4") = True Then
            Grid.Item("PRECIO4", Line).Value = Precio4
        End If
        Grid.Item("EXIST", Line).Value = lblExistencia.Text

        Avanzo = 1
        Totales()
        Grid.Rows(Line).Selected = True
        Grid.CurrentCell = Grid.Rows(Line).Cells(0)
        GoTo cont
Move:
        ' On an existing line the discounted cost is kept to 4 decimals, as on a new line.
        Cant = ((100 - PDescto) / 100) * Precio
        Cant = Math.Round(Cant, 4)
        ' Quantities accumulate, and the row's cost is replaced by the latest price. A row holding
        ' 2 that receives 3 becomes 5, and at a cost of 45 its total is 225.
        Cantidad = Grid.Item(coCantidad, Line).Value + Cantidad
        Grid.Item(coPrecio, Line).Value = Precio
        Grid.Item(coCostoImp, Line).Value = Cant
        Grid.Item(coCantidad, Line).Value = Cantidad
        Grid.Item(coTotal, Line).Value = Cant * Cantidad
        Totales()
        Grid.Rows(Line).Selected = True
        Grid.CurrentCell = Grid.Rows(Line).Cells(0)
        Mensajito("Añadido a la venta")
        Avanzo = 2
cont:
        ' Both paths end here: the inputs are cleared for the next code and tmrCodigo is started.
        txtCodigo.Texto = ""
        txtCantidad.Texto = "1"
        txtCosto.Valor = 0
        lblDescripcion.Text = ""
        lblExistencia.Text = ""
        tmrCodigo.Enabled = True
    End Sub

    ''' <summary>
    ''' Numbers RENGLON and sums TOTAL and CANTIDAD over the rows whose TOTAL is not DBNull.
    ''' txtTotal gets the unrounded sum, while lblTotal shows it rounded to 2 decimals with
    ''' thousands separators.
    ''' </summary>
    Private Sub Totales()
        ' Clearing CodigoMeter here ends the alternate-code override once the line is stored, so
        ' the next Meter call uses its own code.
        CodigoMeter = ""
        Dim Importe As Double = 0
        Dim Cantidad, Descuento As Double
        Dim Desc As Double = 0
        Dim Costo As Double = 0
        Dim Line As Integer
        Dim coTotal As Double = 0
        For Line = 0 To Grid.Rows.Count - 1
            If Not Grid.Item(Grid.Columns("TOTAL").Index, Line).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("RENGLON").Index, Line).Value = Line + 1
                ' Val turns each cell's value into a number before it is added to the sums.
                coTotal = coTotal + Val(Grid.Item(Grid.Columns("TOTAL").Index, Line).Value)
                Cantidad = Cantidad + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Line).Value)
            End If
        Next
        txtTotal.Valor = coTotal
        coTotal = Math.Round(coTotal, 2)
        lblTotal.Text = Format(coTotal, "#,##0.00")
        txtPartidas.Texto = CStr(Grid.RowCount - 1)
        txtArticulos.Texto = Cantidad.ToString
    End Sub

    ''' <summary>
    ''' An empty grid closes at once. Otherwise confirmation is asked only while btnAceptar is
    ''' enabled, and declining keeps the window open.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        If Grid.Rows.Count = 0 Then
            Me.Close()
            Exit Sub
        End If

        If btnAceptar.Enabled = True Then
            If Mensaje.Mensaje("¿Deseas cerrar la ventana de recepción de mercancia?", "", True, True, True) = False Then
                Exit Sub
            End If
        End If

        Me.Close()
    End Sub

    Private Sub txtProveedor_Avanza() Handles txtProveedor.Avanza
        txtCodigo.Enfoca()
    End Sub
#End Region
    ''' <summary>
    ''' The supplier catalog is created late-bound through Tardio, so Mostrar, OK and Clave are
    ''' resolved at run time. Focus returns to the supplier box whether or not a supplier was
    ''' chosen.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim Ayuda As Object = Tardio("clsProveedores.clsProveedores")
        With Ayuda
            .Mostrar()
            If .OK = True Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Ayuda = Nothing
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtProveedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub txtCodigo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub
    ''' <summary>
    ''' The timer disables itself first, so each start focuses the quantity box only once.
    ''' </summary>
    Private Sub tmrCantidad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCantidad.Tick
        tmrCantidad.Enabled = False
        txtCantidad.Enfoca()
    End Sub

    ''' <summary>
    ''' Shows a short status message and starts tmrMensaje, which hides it again.
    ''' </summary>
    Private Sub Mensajito(ByVal Texto As String)
        lblMensaje.Text = Texto
        lblMensaje.Visible = True
        tmrMensaje.Enabled = True
    End Sub

    ''' <summary>
    ''' Disabling the timer on its first tick makes each Mensajito call hide the label once.
    ''' </summary>
    Private Sub tmrMensaje_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMensaje.Tick
        tmrMensaje.Enabled = False
        lblMensaje.Visible = False
    End Sub

End Class
