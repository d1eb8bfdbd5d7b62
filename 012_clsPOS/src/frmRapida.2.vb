' Runs a quick-capture form that receives merchandise by product code into a grid and keeps
' running totals. txtCodigo_Avanza resolves the typed code against INVENTARIO, falling back to
' ALTERNOS. It then either parks the product data in form fields and moves focus to the quantity
' or cost box, or calls Meter directly. Meter merges the product into an existing grid row or
' appends a new one, then calls Totales and clears the inputs. The methods share form-level state:
' CodigoMeter, Status, Precio1, Avanzo and the stashed tax percentages. Totales resets CodigoMeter
' after each insertion.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsPOS.modPOS

Partial Public Class frmRapida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Strips IEPS and then IVA out of a tax-inclusive price, applying IVA on top of price plus
    ''' IEPS. For example, 125.28 with 8% IEPS and 16% IVA gives Precio 100, IEPS 8 and IVA
    ''' (100+8)*0.16 = 17.28, which add back to 125.28.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        Dim DI As New DetalleImpuestos
        DI.Precio = Precio / (1 + PORC_IEPS / 100) / (1 + PORC_IVA / 100)
        DI.IEPS = DI.Precio * (PORC_IEPS / 100)
        ' With a zero IVA rate, the IVA field keeps its default value.
        If PORC_IVA > 0 Then
            DI.IVA = (DI.Precio + DI.IEPS) * (PORC_IVA / 100)
        End If

        Return DI
    End Function

    ''' <summary>
    ''' Opens the inventory help dialog seeded with the current text and copies the chosen code back
    ''' into the box.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim FI As New AyudaInventario.clsAyudaInventario
        FI.TD = AyudaInventario.clsAyudaInventario.TipoDocto.Inventario
        txtCodigo.ActualizaDato()
        FI.Mostrar2018(txtCodigo.Texto, True)
        If FI.Ok Then
            txtCodigo.Texto = FI.Codigo
            txtCodigo.Enfoca()
            ' When AUTOAVANCE is set, the selected code is looked up at once, as if the user had
            ' pressed advance.
            If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOAVANCE", False) Then
                txtCodigo_Avanza()
            End If
        End If
        FI = Nothing
    End Sub

    ''' <summary>
    ''' Validates the entered code and decides whether to ask for quantity, ask for cost, or add the
    ''' line straight away. Avanzo is reset here so that Meter can record 1 for a new row or 2 for a
    ''' merged one.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        Dim CantAlterno As Double
        Avanzo = 0
        Dim s As String = txtCodigo.Texto
        ' An empty code moves the user on to the observations field instead of searching.
        If Len(txtCodigo.Texto) = 0 Then
            txtObservaciones.Enfoca()
            Exit Sub
        End If
        'VALIDAR EL PRODUCTO _________________________________________________________________________________________________________________
        Dim c As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim Inv As New DataTable
        c.Conexion(cnn)
        ' Looks up the code as CODIGO or CODIGO2 and only accepts a row with STATUS "A" or "D". Otherwise
        ' it tries the code as an alternate, swaps in the base code with its EQUIVALENCIA as the
        ' quantity, and searches again.
        Do While True
            Inv = c.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA,  ULT_COSTO , BOOLLIBRE1, CODIGO,EXISTENCIA, BOOLLIBRE2, TXTLIBRE1, PRECIO1, STATUS " & _
                            " FROM INVENTARIO WHERE CODIGO='" & Replace(s, "'", "''") & "' or CODIGO2='" & Replace(s, "'", "''") & "'", cnn)
            If Inv.Rows.Count > 0 Then
                ' Only active ("A") or discontinued ("D") products end the search. Any other
                ' status falls through to the alternate-code lookup.
                If Inv(0).Item("STATUS") = "A" Or Inv(0).Item("STATUS") = "D" Then Exit Do
            End If
            Inv = c.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(s, "'", "''") & "'", cnn)
            ' When no alternate exists either, Inv is empty and the code is reported as unknown
            ' below.
            If Inv.Rows.Count = 0 Then Exit Do 'SI NO HAY ALTERNOS SALIMOS Y VALIDAMOS EL CÓDIGO DE ABAJO QUE NO EXISTE
            s = Inv(0).Item(0)
            CodigoMeter = Inv(0).Item(0)
            ' The alternate's EQUIVALENCIA becomes the quantity, so one scan of an alternate code
            ' can stand for several base units.
            CantAlterno = Inv(0).Item(1)
            txtCantidad.Texto = Str(CantAlterno)
        Loop
        cnn.Close()


        ' After the loop, a non-empty table can only be the INVENTARIO row with STATUS "A" or "D".
        If Inv.Rows.Count = 0 Then
            Mensaje.Desconocido()
            Exit Sub
        End If
        cnn.Close()

        ' s now holds the base product code even when the user typed CODIGO2 or an alternate.
        s = Inv(0).Item("CODIGO")
        CodigoMeter = Inv(0).Item("CODIGO")

        Status = Inv(0).Item("STATUS")
        lblDescripcion.Visible = True
        lblDescripcion.Text = Inv(0).Item("DESCRIPCION")

        If lblExistencia.Visible Then
            lblExistencia.Text = Inv(0).Item("EXISTENCIA")
        End If



        ' Precio1 is read later by Meter to fill the PRECIO column of a new row.
        Precio1 = Inv(0).Item("PRECIO1")

        Dim Lote As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", False)

        ' Without PrimeroCantidad, a visible quantity box takes precedence over a visible cost
        ' box. If neither is visible, the line is added immediately.
        If Not PrimeroCantidad Then
            If txtCantidad.Visible = True Then
                ' The product data is stored in form fields because the row is added later, from
                ' the quantity or cost step rather than here.
                CANTIDAD_ = CantAlterno
                IEPS_PORC = Inv(0).Item(1)
                IVA_PORC = Inv(0).Item(2)
                UMEDIDA = Inv(0).Item(3)
                lblDescripcion.Visible = True
                lblDescripcion.Text = Inv(0).Item("DESCRIPCION")
                txtCosto.Valor = Inv(0).Item(4)
                txtCantidad.Texto = "1"
                txtCantidad.Enfoca()
            ElseIf txtCosto.Visible = True Then
                lblDescripcion.Visible = True
                lblDescripcion.Text = Inv(0).Item("DESCRIPCION")
                txtCosto.Valor = Inv(0).Item(4)

                CANTIDAD_ = CantAlterno
                IEPS_PORC = Inv(0).Item(1)
                IVA_PORC = Inv(0).Item(2)
                UMEDIDA = Inv(0).Item(3)

                txtCodigo.Texto = s
                txtCosto.Enfoca()

            Else
                ' A zero CantAlterno means no alternate was used, so one unit is added. The last
                ' cost is used as the price, with no discount.
                Meter(s, Inv(0).Item("DESCRIPCION"), Inv(0).Item("UMEDIDA"), IIf(CantAlterno = 0, 1, CantAlterno), Inv(0).Item("ULT_COSTO"), Inv(0).Item("P_IEPS"), Inv(0).Item("P_IVA"), 0)
            End If
        ElseIf PrimeroCantidad Then
            If txtCosto.Visible = True Then
                lblDescripcion.Visible = True
                lblDescripcion.Text = Inv(0).Item("DESCRIPCION")
                txtCosto.Valor = Inv(0).Item("ULT_COSTO")
                CANTIDAD_ = CantAlterno
                IEPS_PORC = Inv(0).Item(1)
                IVA_PORC = Inv(0).Item(2)
                UMEDIDA = Inv(0).Item(3)

                txtCodigo.Texto = s
                txtCosto.Enfoca()
            Else
                Meter(s, Inv(0).Item("DESCRIPCION"), Inv(0).Item("UMEDIDA"), IIf(CantAlterno = 0, 1, CantAlterno), Inv(0).Item("ULT_COSTO"), Inv(0).Item("P_IEPS"), Inv(0).Item("P_IVA"), 0)
            End If
        End If
    End Sub

    Private Sub Pagar()

    End Sub
    ''' <summary>
    ''' Adds Cantidad of a product to the grid at Precio less PDescto percent, rounded to 4
    ''' decimals. The line is rejected for a discontinued product when DESCONTINUADOS is on, for a
    ''' zero quantity, or for a blank description.
    ''' </summary>
    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Precio As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal PDescto As Double)
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DESCONTINUADOS", False) And Status = "D" Then
            Mensaje.Mensaje("No puedes registrar un producto descontinuado", "", True, False, True)
            Exit Sub
        End If
        If Cantidad = 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            txtCodigo.Enfoca()
            Exit Sub
        End If
        ' A code resolved by the lookup overrides the Codigo argument.
        If CodigoMeter <> "" Then Codigo = CodigoMeter
        If Trim(Descripcion) = "" Then
            txtCodigo.Enfoca()
            Exit Sub
        End If

        Dim Abajo As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)


        ' When HayLote is set, the lot handler is invoked for the code before the grid is touched.
        If HayLote Then

            Dim L As New clsLotes.clsLote

            L.Lote(Codigo)
        End If


        ' Column positions are looked up by header name, so the grid columns must exist under
        ' these names.
        Dim ColCodigo As Integer = Grid.Columns("CODIGO").Index
        Dim ColDescripcion As Integer = Grid.Columns("DESCRIPCION").Index
        Dim ColCantidad As Integer = Grid.Columns("CANTIDAD").Index
        Dim ColCosto As Integer = Grid.Columns("COSTO").Index
        Dim ColIVA As Integer = Grid.Columns("%IVA").Index
        Dim ColPIEPS As Integer = Grid.Columns("%IEPS").Index
        Dim ColPIMPORTE As Integer = Grid.Columns("TOTAL").Index
        Dim ColUMed As Integer = Grid.Columns("UMED").Index

        Dim ColDescto As Integer = Grid.Columns("%DESCTO").Index
        Dim ColPUnitario As Integer

        'validamos si ya existe en el grid --------------------
        For t As Integer = 0 To Grid.Rows.Count - 1
            If Codigo = Grid(ColCodigo, t).Value Then
                Dim RowExiste As Integer = t          'si existe en el grid entonces se queda el renglon en que esta

                'calculamos los precios
                Dim PreUnitario As Double = (100 - PDescto) / 100 * Precio
                PreUnitario = Math.Round(PreUnitario, 4)

                'actualizamos el grid
                Cantidad = Grid(ColCantidad, RowExiste).Value + Cantidad
                Grid(ColCosto, RowExiste).Value = Precio
                Grid(ColPUnitario, RowExiste).Value = PreUnitario 'este valor debe ser el precio unitario que se paga
                Grid(ColCantidad, RowExiste).Value = Cantidad
                Grid(ColPIMPORTE, RowExiste).Value = PreUnitario * Cantidad
                Totales()
                Grid.Rows(RowExiste).Selected = True
                Grid.CurrentCell = Grid.Rows(RowExiste).Cells(0)
                Mensajito("Añadido a la venta")
                ' The Limpiar jump skips the new-row code but still clears the inputs.
                Avanzo = 2
                GoTo Limpiar
            End If
        Next

        Dim PrecioUnitario As Double = (100 - PDescto) / 100 * Precio   'precio unitario
        PrecioUnitario = Math.Round(PrecioUnitario, 4)

        Dim Row As Integer
        Row = Grid.Rows.Count
        ' Adding at index Rows.Count means the new row sits at the position read just before the
        ' Add.
        Grid.Rows.Add()
        Grid(ColCodigo, Row).Value = Codigo
        Grid(ColDescripcion, Row).Value = Descripcion
        Grid(ColUMed, Row).Value = UMed
        Grid(ColCantidad, Row).Value = Cantidad
        Grid(ColCosto, Row).Value = Precio
        Grid(ColIVA, Row).Value = PIVA
        Grid(ColPIEPS, Row).Value = PIEPS
        Grid(ColPUnitario, Row).Value = PrecioUnitario          'aqui guardamos el precio variable que se paga
        Grid(ColPIMPORTE, Row).Value = PrecioUnitario * Cantidad
        Grid(ColDescto, Row).Value = PDescto
        Grid("PRECIO", Row).Value = Precio1
        Grid("EXIST", Row).Value = lblExistencia.Text
        Avanzo = 1
        Totales()
        Grid.Rows(Row).Selected = True
        Grid.CurrentCell = Grid.Rows(Row).Cells(0)


' The inputs are reset for the next scan whether a row was merged or added.
Limpiar:
        txtCodigo.Texto = ""
        txtCantidad.Texto = "1"
        txtCosto.Valor = 0
        lblDescripcion.Text = ""
        lblExistencia.Text = ""
        tmrCodigo.Enabled = True
    End Sub
    ''' <summary>
    ''' Sums TOTAL and CANTIDAD over every row whose TOTAL is not DBNull and renumbers RENGLON from
    ''' 1 for those rows. It also clears CodigoMeter, so a resolved code is used for only one
    ''' insertion.
    ''' </summary>
    Private Sub Totales()


        Dim CANTIDAD_ As Double
        CodigoMeter = ""
        Dim SUBTOTAL As Double = 0
        Dim TOTIEPS As Double = 0
        Dim TOTIVA As Double = 0
        Dim DESCTO As Double = 0
        Dim TOTAL As Double = 0
        For y As Integer = 0 To Grid.Rows.Count - 1
            With Grid
                If Not .Item("TOTAL", y).Value Is DBNull.Value Then
                    .Item("RENGLON", y).Value = y + 1
                    TOTAL += Val(.Item("TOTAL", y).Value)
                    CANTIDAD_ += Val(.Item("CANTIDAD", y).Value)
                End If
            End With
        Next

        ' txtTotal gets the unrounded sum. Only the label shows the total rounded to 2 decimals.
        txtTotal.Valor = TOTAL
        TOTAL = Math.Round(TOTAL, 2)
        lblTotal.Text = Format(TOTAL, "#,##0.00")
        txtPartidas.Texto = CStr(Grid.RowCount - 1)
        txtArticulos.Texto = CANTIDAD_.ToString


    End Sub
    ''' <summary>
    ''' The window closes without asking when the grid is empty. With rows present, it asks only
    ''' while btnAceptar is enabled.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        If Grid.Rows.Count = 0 Then
            Me.Close()
        Else
            If btnAceptar.Enabled Then
                If Not Mensaje.Mensaje("¿Deseas cerrar la ventana de recepción de mercancia?", "", True, True, True) Then Exit Sub
            End If
            Me.Close()
        End If
    End Sub

    Private Sub txtProveedor_Avanza() Handles txtProveedor.Avanza
        txtCodigo.Enfoca()
    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        ' The supplier component is created by class name and used late-bound through Object, so
        ' Mostrar, OK and Clave are resolved at run time.
        Dim Pr As Object = Tardio("clsProveedores.clsProveedores")
        With Pr
            .Mostrar()
            If .OK Then
                txtProveedor.Texto = .Clave
            End If
        End With
        Pr = Nothing
        txtProveedor.Enfoca()
    End Sub
    Private Sub txtProveedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub
    Private Sub txtCodigo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub
    Private Sub tmrCantidad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCantidad.Tick
        tmrCantidad.Enabled = False
        txtCantidad.Enfoca()
    End Sub
    ''' <summary>
    ''' Shows a transient notice. tmrMensaje hides it on its first tick and then stops itself.
    ''' </summary>
    Private Sub Mensajito(ByVal Texto As String)
        lblMensaje.Text = Texto
        lblMensaje.Visible = True
        tmrMensaje.Enabled = True
    End Sub

    Private Sub tmrMensaje_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMensaje.Tick
        tmrMensaje.Enabled = False
        lblMensaje.Visible = False
    End Sub

    ''' <summary>
    ''' Applies the alternate row colour from Tema.ini and sets up the grid columns and the COMPRAS
    ''' configuration. It then reads the form options from Conf.ini.
    ''' </summary>
    Private Sub frmRapida_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TF, AR As Integer

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Dim cGris As Long = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORGRID", -984833)
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(cGris)

        ColumnasGrid()
        CargarConf("COMPRAS")

        lblRefProv.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTARCXP", False)
        txtRefProv.Visible = lblRefProv.Visible

        txtFecha.Fecha = DameFechaPOS()
        chkAfectar.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTACOMPRA", False)
        chkCosto.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAPTURACOSTORAPIDA", False)

        ' The font size defaults to 15 and the row height to 40 when Conf.ini has no TFUENTE or
        ' ALTORENGLON.
        TF = 15 : AR = 40
        TF = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", TF)
        AR = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", AR)
        Grid.DefaultCellStyle.Font = New Font("Arial", TF)
        Grid.RowTemplate.Height = AR
    End Sub
End Class
