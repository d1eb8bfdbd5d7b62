' Adds scanned or chosen products to the sale grid of the point-of-sale form and handles the
' function and arithmetic keys typed in the code box. Meter runs the checks set in Conf.ini
' (discontinued items, last cost floor, package multiples, stock) before it either appends a row
' or, when grouping is on, adds the quantity to an existing row with the same code. MeterVerdura
' appends a row with none of those checks. After each grid change the code calls Calculos and
' Totales to recompute the row and the sale totals, and calls BorraPoliticas on the product code
' when promotion rows follow it. RenglonPromo finds the product row above any trailing promotion
' rows, so the F4, plus and minus keys edit the product rather than the promotion.
Imports System.Data.SqlClient
Imports clsAccesos.clsAccesos
Imports clsMensaje.clsMensaje
Imports clsCalculos.clsCalculos
Imports clsDocto.clsDocto
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports LibPrintTicketMatriz
Imports LibPrintTicketMatriz.clsPrintTicket

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rounds up to the next whole number by negating, flooring with Int and negating back: 12.3
    ''' becomes -12.3, Int gives -13, and the result is 13, while 12.0 stays 12.
    ''' </summary>
    Private Function Neta(ByVal X As Double) As Long
        Return -Int(X * -1)
    End Function
    ''' <summary>
    ''' Validates one product entry and writes it into Grid. Each failed check shows a message (or
    ''' just moves focus) and returns without touching the grid, and only a completed entry reaches
    ''' the reset of the input boxes at L2.
    ''' </summary>
    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Precio As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal PDescto As Double)
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim Z As Integer
        Dim T As Integer
        Dim V As Integer
        Dim W As Integer
        Dim U As Integer
        Dim D As Integer
        Dim P As Integer
        Dim PrecioNeto As Double
        ' PartidaNeta is a form field that is read again from Conf.ini on every entry, so a
        ' changed setting applies to the next line; it decides whether line totals are rounded up
        ' with Neta.
        PartidaNeta = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "PARTIDANETA", False)
        Dim Descontinuados As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "DESCONTINUADOS", False)
        ' Status is form state set outside this method for the product last looked up, and the
        ' block applies only when DESCONTINUADOS is on in Conf.ini.
        If Descontinuados = True And Status = "D" Then
            Mensaje.Mensaje("No puedes vender un producto descontinuado", "", True, False, True)
            Exit Sub
        End If
        'Revisar los DESCONTINUADOS
        If Cantidad = 0 Then
            ' After the message, focus returns to whichever box the user fills first, as set by
            ' PrimeroCantidad.
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
            Exit Sub
        End If
        ' A non-empty CodigoMeter replaces the passed code, so the grid and the lookups below use
        ' that code instead.
        If CodigoMeter <> "" Then
            Codigo = CodigoMeter
        End If
        ' An empty description means there is no product to add, so the method only returns focus
        ' to the first input and shows no message.
        If Trim(Descripcion) = "" Then
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
            Exit Sub
        End If
        Dim xIncremento As Boolean = IncrementoPrecios()
        ' When a price increase is active, the percentage from PromosInc.ini is applied before the
        ' cost check below, so that check compares the raised price: with PORCINC 15, a price of
        ' 100 becomes 115.
        If xIncremento Then
            Dim xPorcInc As Double = ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "PORCINC", 0)
            Precio = Precio * (1 + (xPorcInc / 100))
        End If
        ' A discount passed by the caller takes priority; the visible discount box is used only
        ' when the caller passes 0.
        If txtPDescto.Visible = True And PDescto = 0 Then
            PDescto = txtPDescto.Valor
        End If
        Dim Abajo As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "ABAJO", False)
        ' With ABAJO on, the sale is refused when the price is below the ULT_COSTO of the first
        ' inventory row for the code. The connection is closed before the comparison because the
        ' value is already held in Dt.
        If Abajo = True Then
            Dim Con As New clsConexiones.clsConexiones
            Dim Cn As New SqlClient.SqlConnection
            Con.Conexion(Cn)
            Dim Dt As New DataTable
            Dim Cmd As New SqlClient.SqlCommand("SELECT ULT_COSTO FROM INVENTARIO WHERE CODIGO=@CODIGO", Cn)
            Cmd.Parameters.AddWithValue("@CODIGO", If(Codigo, ""))
            Dim Da As New SqlClient.SqlDataAdapter(Cmd)
            Da.Fill(Dt)
            Cn.Close()
            If Precio < Dt.Rows(0)(0) Then
                Mensaje.Mensaje("El precio de venta (" & Precio & ") es menor que el Ultimo Costo (" & Dt.Rows(0)(0) & ")", "Imposible vender", True, False, True)
                Exit Sub
            End If
        End If
        Dim PiezaxPaquete As Integer = 0
        ' NUMLIBRE1 holds the pieces per package. Above 0, the quantity must pass ValidaMultiplo;
        ' at 0 or less, only whole quantities are accepted, so 2.5 is rejected while 3 passes. The
        ' size is kept and later stored in the MULTIPLO column.
        If Multiplo = True Then
            Dim Con As New clsConexiones.clsConexiones
            Dim Cn As New SqlClient.SqlConnection
            Con.Conexion(Cn)
            Dim Dt As New DataTable
            Dim Cmd As New SqlClient.SqlCommand("SELECT NUMLIBRE1 FROM INVENTARIO WHERE CODIGO=@CODIGO", Cn)
            Cmd.Parameters.AddWithValue("@CODIGO", If(Codigo, ""))
            Dim Da As New SqlClient.SqlDataAdapter(Cmd)
            Da.Fill(Dt)
            Cn.Close()
            If Dt.Rows(0)(0) > 0 Then
                PiezaxPaquete = Dt.Rows(0)(0)
                If (ValidaMultiplo(Cantidad, PiezaxPaquete)) = False Then
                    Mensaje.Mensaje("La cantidad solicitada de " & Descripcion & " es incorrecta", "El multiplo son " & PiezaxPaquete & " piezas", True, False, True)
                    Exit Sub
                End If
            Else
                If Cantidad <> Int(Cantidad) Then
                    Mensaje.Mensaje("Este producto no se puede vender fraccionado", "", True, False, True)
                    Exit Sub
                End If
            End If
        End If
        ' The stock warning compares against the quantity text box, not the Cantidad argument, and
        ' lets the user continue after confirming; it is skipped when the register type is COBROS.
        If lblExistencia.Visible = True Then
            If TIPOCAJA <> "COBROS" Then
                If Val(lblExistencia.Text) < txtCantidad.Texto Then
                    If Not Mensaje.Mensaje("La cantidad a vender es mayor que la existencia", "Deseas continuar?", True, True, True) Then
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Columns are looked up by name, so the code still works if the grid columns are
        ' reordered.
        K = Grid.Columns("CODIGO").Index
        X = Grid.Columns("DESCRIPCION").Index
        J = Grid.Columns("CANTIDAD").Index
        P = Grid.Columns("PRECIO").Index
        Z = Grid.Columns("%IVA").Index
        Y = Grid.Columns("%IEPS").Index
        T = Grid.Columns("TOTAL").Index
        V = Grid.Columns("UMED").Index
        W = Grid.Columns("%DESCTO").Index
        D = Grid.Columns("PRECIO_NETO").Index
        ' Grouping applies only when Agrupar is on and Bool2 is off. The first row whose CODIGO
        ' matches jumps to L1, with U still holding that row's index.
        If Not Bool2 And Agrupar Then
            For U = 0 To Grid.Rows.Count - 1
                If Codigo = Grid(K, U).Value Then
                    GoTo L1
                End If
            Next
        End If
        'Verificar si el articulo esta en el grid
        PrecioNeto = (100 - PDescto) / 100 * Precio
        ' New-row path: the net price is the price less the discount percent, rounded to 4 places.
        ' With a price of 50 and a 10 percent discount it is 45, and 3 units give a total of 135.
        PrecioNeto = Math.Round(PrecioNeto, 4)
        I = Grid.Rows.Count
        Grid.Rows.Add()
        Grid(K, I).Value = Codigo
        Grid(X, I).Value = Descripcion
        Grid(V, I).Value = UMed
        Grid(J, I).Value = Cantidad
        Grid(P, I).Value = Precio
        Grid(Z, I).Value = PIVA
        Grid(Y, I).Value = PIEPS
        Grid(D, I).Value = PrecioNeto
        Grid(W, I).Value = PDescto
        Grid(T, I).Value = PrecioNeto * Cantidad
        ' With PartidaNeta, the line total is rounded up: a net price of 33.3333 times 3 gives
        ' 99.9999, which is stored as 100.
        If PartidaNeta Then
            Grid(T, I).Value = Neta(PrecioNeto * Cantidad)
        End If
        Grid("CP", I).Value = ""
        ' Bool2 marks the line with TIPO V, and the flag is cleared after the entry at L2.
        If Bool2 Then
            Grid("TIPO", I).Value = "V"
        End If
        If ExistenciaPOS Then
            Grid("EXISTENCIA", I).Value = Existencia
        End If
        If Multiplo = True Then
            Grid("MULTIPLO", I).Value = PiezaxPaquete
        End If
        ' Avanzo records the outcome of the entry: 1 for a new row, 2 for a quantity added to an
        ' existing row.
        Avanzo = 1
        Totales()
        Grid.Rows(I).Selected = True
        Grid.CurrentCell = Grid.Rows(I).Cells(0)
        GoTo L2
L1:
        'Añadir
        PrecioNeto = (100 - PDescto) / 100 * Precio
        PrecioNeto = Math.Round(PrecioNeto, 4)
        Cantidad = Grid(J, U).Value + Cantidad
        Grid(P, U).Value = Precio
        Grid(D, U).Value = PrecioNeto
        Grid(J, U).Value = Cantidad
        Grid(T, U).Value = PrecioNeto * Cantidad
        If PartidaNeta Then
            Grid(T, U).Value = Neta(PrecioNeto * Cantidad)
        End If
        Totales()
        Grid.Rows(U).Selected = True
        Grid.CurrentCell = Grid.Rows(U).Cells(0)
        Mensajito("Añadido a la venta")
        Avanzo = 2
L2:
        ' Both paths end here: the code box is emptied, quantity goes back to 1, price and
        ' discount to 0, and a timer is enabled to move focus to the quantity or code box
        ' depending on PrimeroCantidad.
        txtCodigo.Texto = ""
        txtCantidad.Texto = "1"
        txtPrecio.Valor = 0
        lblDescripcion.Text = ""
        txtPDescto.Valor = 0
        lblExistencia.Text = ""
        If PrimeroCantidad = True Then
            tmrCantidad.Enabled = True
        Else
            tmrCodigo.Enabled = True
        End If
        ' Leaving Bool2 mode hides the price input again, so the next entry follows the normal
        ' flow.
        If Bool2 Then
            Bool2 = False
            lblPrecio.Visible = False
            txtPrecio.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Appends a row the same way as Meter's new-row path, but skips the discontinued, price
    ''' increase, cost floor, multiple and stock checks. It also does no grouping, no Neta rounding
    ''' and no reset of the input boxes, so the total is always net price times quantity.
    ''' </summary>
    Sub MeterVerdura(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Precio As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal PDescto As Double)
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim Z As Integer
        Dim T As Integer
        Dim V As Integer
        Dim W As Integer
        Dim U As Integer
        Dim D As Integer
        Dim P As Integer
        Dim PrecioNeto As Double
        'Revisar los DESCONTINUADOS
        If Cantidad = 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
            Exit Sub
        End If
        If CodigoMeter <> "" Then
            Codigo = CodigoMeter
        End If
        If Trim(Descripcion) = "" Then
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
            Exit Sub
        End If
        If txtPDescto.Visible = True And PDescto = 0 Then
            PDescto = txtPDescto.Valor
        End If
        K = Grid.Columns("CODIGO").Index
        X = Grid.Columns("DESCRIPCION").Index
        J = Grid.Columns("CANTIDAD").Index
        P = Grid.Columns("PRECIO").Index
        Z = Grid.Columns("%IVA").Index
        Y = Grid.Columns("%IEPS").Index
        T = Grid.Columns("TOTAL").Index
        V = Grid.Columns("UMED").Index
        W = Grid.Columns("%DESCTO").Index
        D = Grid.Columns("PRECIO_NETO").Index
        PrecioNeto = (100 - PDescto) / 100 * Precio
        PrecioNeto = Math.Round(PrecioNeto, 4)
        I = Grid.Rows.Count
        Grid.Rows.Add()
        Grid(K, I).Value = Codigo
        Grid(X, I).Value = Descripcion
        Grid(V, I).Value = UMed
        Grid(J, I).Value = Cantidad
        Grid(P, I).Value = Precio
        Grid(Z, I).Value = PIVA
        Grid(Y, I).Value = PIEPS
        Grid(D, I).Value = PrecioNeto
        Grid(T, I).Value = PrecioNeto * Cantidad
        Grid(W, I).Value = PDescto
        Grid("CP", I).Value = ""
        If Bool2 Then
            Grid("TIPO", I).Value = "V"
        End If
        Avanzo = 1
        Totales()
        Grid.Rows(I).Selected = True
        Grid.CurrentCell = Grid.Rows(I).Cells(0)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns True when any running process is named TA, scanning the process list and stopping at
    ''' the first match.
    ''' </summary>
    Private Function verificarProceso() As Boolean
        Dim exists As Boolean = False
        Dim arrProceso() As Process = Process.GetProcesses()

        Dim proc As Process
        For Each proc In arrProceso
            If proc.ProcessName = "TA" Then
                exists = True
                Exit For
            End If
        Next proc

        Return exists
    End Function
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' A code picked in the verifier dialog is placed in the code box and sent through the same
    ''' path as a typed code.
    ''' </summary>
    Private Sub Verificador()
        Dim F As New frmVerificador
        F.ShowDialog()
        If F.OK Then
            txtCodigo.Texto = F.Codigo
            txtCodigo_Avanza()
        End If
    End Sub
    ''' <summary>
    ''' Opens the inventory lookup for the POS document type, starting from the current text.
    ''' Auto-advance is on when AUTOAVANCE is set or when IMPRIME2020 forces it, and it only fires
    ''' when the quantity, price and discount boxes are all hidden, since otherwise those still need
    ''' filling.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim Ayu As New AyudaInventario.clsAyudaInventario
        Ayu.TD = AyudaInventario.clsAyudaInventario.TipoDocto.POS
        Dim Avance As Boolean
        txtCodigo.ActualizaDato()
        Ayu.Mostrar2018(txtCodigo.Texto, True)
        Avance = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "AUTOAVANCE", False)
        Dim ImprimirCambio As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "IMPRIME2020", False)
        If ImprimirCambio = True Then
            Avance = True
        End If
        If Ayu.Ok Then
            txtCodigo.Texto = Ayu.Codigo
            txtCodigo.Enfoca()
            If Not txtCantidad.Visible And Not txtPrecio.Visible And Not txtPDescto.Visible Then
                If Avance Then
                    txtCodigo_Avanza()
                End If
            End If
        End If
        Ayu = Nothing
    End Sub
    ''' <summary>
    ''' Routes keys from the code box to sale actions. F4, plus and minus act only when the grid has
    ''' rows and the code box is empty, so a typed code is never mixed with editing the last line.
    ''' </summary>
    Private Sub txtCodigo_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyPush
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Verificador()
        ElseIf e.KeyCode = Keys.F3 Then
            e.Handled = True
            TipoNota()
        ElseIf e.KeyCode = Keys.F4 Then
            e.Handled = True
            If Grid.Rows.Count = 0 Then Exit Sub
            'Bloqueado
            Dim BloqueoF4 As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "BLOQUEARF4", False)
            If BloqueoF4 = True Then
                Exit Sub
            End If
            txtCodigo.ActualizaDato()
            If Len(txtCodigo.Texto) > 0 Then Exit Sub
            Dim R As Integer, C As Integer
            R = Grid.Rows.Count - 1 : C = Grid.Columns("CANTIDAD").Index
            ' When the last row is a promotion row (POLITICA X or K), F4 edits the product row
            ' above it, found by RenglonPromo. After the new quantity is set, BorraPoliticas
            ' removes the policies for that code before the row is recalculated.
            If Grid(Grid.Columns("POLITICA").Index, R).Value = "X" Or Grid(Grid.Columns("POLITICA").Index, R).Value = "K" Then
                Dim g As Integer, Cantidad As Double
                g = RenglonPromo()
                Cantidad = Grid(Grid.Columns("CANTIDAD").Index, RenglonPromo()).Value
                e.Handled = True
                Dim F2 As New frmCantidad
                F2.Descripcion = Grid(Grid.Columns("DESCRIPCION").Index, RenglonPromo()).Value
                F2.Cantidad = Grid(Grid.Columns("CANTIDAD").Index, RenglonPromo()).Value
                F2.Precio = Grid(Grid.Columns("PRECIO").Index, RenglonPromo()).Value
                F2.ShowDialog()
                If F2.Ok Then
                    Grid(Grid.Columns("CANTIDAD").Index, RenglonPromo()).Value = F2.Cantidad
                    Dim cVar As String
                    cVar = Grid("CODIGO", RenglonPromo()).Value
                    BorraPoliticas(cVar)

                    Calculos(Grid.CurrentCell.RowIndex, True)
                End If
                Totales()
                Exit Sub
            End If
            ' Otherwise F4 edits the current row. Calculos runs once before BorraPoliticas and
            ' again after it, so the row's figures reflect the state after the policies are
            ' removed.
            Dim Cantidad2 As Double = Grid(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value

            Dim F As New frmCantidad
            F.Descripcion = Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentCell.RowIndex).Value
            F.Cantidad = Grid(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value
            F.Precio = Grid(Grid.Columns("PRECIO").Index, Grid.CurrentCell.RowIndex).Value
            ' With Multiplo on, the dialog receives the package size that Meter stored in the
            ' MULTIPLO column.
            If Multiplo Then
                F.nMultiplo = Grid("MULTIPLO", Grid.CurrentCell.RowIndex).Value
            End If
            F.ShowDialog()
            If F.Ok Then
                Grid(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value = F.Cantidad
                Calculos(Grid.CurrentCell.RowIndex, True)
                Dim cVar As String
                cVar = Grid("CODIGO", Grid.CurrentCell.RowIndex).Value
                BorraPoliticas(cVar)
                Calculos(Grid.CurrentCell.RowIndex, True)
                Totales()
            End If
        ElseIf e.KeyCode = Keys.F5 Then
            e.Handled = True
            ' On a VENTAS register F5 switches the user; on other registers it clicks the shipping
            ' button when either that button or the credits button is visible.
            If TIPOCAJA = "VENTAS" Then
                CambiazoUsuario()
            ElseIf btnEnvio.Visible Or btnCreditos.Visible Then
                btnEnvio.PerformClick()
            End If
        ElseIf e.KeyCode = Keys.F6 Then
            If Grid.Rows.Count = 0 Then Exit Sub
            ActualizaPrecio(Grid.CurrentCell.RowIndex)
        ElseIf e.KeyCode = Keys.F9 Then
            e.Handled = True
            Pagar()
        ElseIf e.KeyCode = Keys.F11 Then
            e.Handled = True
            GrabarAbierta()
        ElseIf e.KeyCode = Keys.F12 Then
            e.Handled = True
            MostrarAbiertas()
        ElseIf e.KeyCode = Keys.Up Then
            If Grid.Rows.Count > 0 Then
                Grid.Focus()
                Grid.Rows(Grid.Rows.Count - 1).Selected = True
            End If
        ElseIf e.KeyCode = Keys.Add Then
            e.Handled = True
            If Grid.Rows.Count = 0 Then
                Exit Sub
            End If
            ' Plus adds to the last line, and BLOQUEARMAS in Conf.ini disables it.
            Dim BloqueoMas As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "BLOQUEARMAS", False)
            If BloqueoMas = True Then
                Exit Sub
            End If
            txtCodigo.ActualizaDato()
            If Len(txtCodigo.Texto) > 0 Then Exit Sub
            Dim R As Integer, C As Integer
            R = Grid.Rows.Count - 1 : C = Grid.Columns("CANTIDAD").Index
            ' With trailing promotion rows, the unit goes to the product row from RenglonPromo,
            ' followed by policy removal and a totals refresh.
            If Grid(Grid.Columns("POLITICA").Index, R).Value = "X" Or Grid(Grid.Columns("POLITICA").Index, R).Value = "K" Then
                Dim g As Integer
                e.Handled = True
                g = RenglonPromo()
                Grid(C, g).Value = Grid(C, g).Value + 1
                Calculos(g, True)
                Mensajito("Añadido a ultima partida")
                Dim cVar As String = Grid("CODIGO", RenglonPromo()).Value
                Calculos(Grid.CurrentRow.Index, True)
                BorraPoliticas(cVar)
                Totales()
            Else
                ' With Multiplo on and a package size stored, plus adds a whole package, so 12
                ' with MULTIPLO 6 becomes 18; without a size it adds 1.
                If Not Multiplo Then
                    Grid(C, R).Value = Grid(C, R).Value + 1
                Else
                    If Not Val(Grid("MULTIPLO", R).Value) = 0 Then
                        Grid("CANTIDAD", R).Value = Val(Grid("CANTIDAD", R).Value) + Val(Grid("MULTIPLO", R).Value)
                    Else
                        Grid(C, R).Value = Grid(C, R).Value + 1
                    End If
                End If

                Calculos(R, True)
                Mensajito("Añadido a última partida")
            End If
            tmrLimpiar.Enabled = True
        ElseIf e.KeyCode = Keys.Subtract Then
            If Grid.Rows.Count = 0 Then
                Exit Sub
            End If
            ' Minus is controlled by the same BLOQUEARMAS key as plus.
            Dim BloqueoMenos As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "BLOQUEARMAS", False)
            If BloqueoMenos = True Then
                Exit Sub
            End If
            txtCodigo.ActualizaDato()
            If Len(txtCodigo.Texto) > 0 Then Exit Sub
            Dim R As Integer, C As Integer
            R = Grid.Rows.Count - 1 : C = Grid.Columns("CANTIDAD").Index
            If Grid("POLITICA", R).Value = "X" Or Grid(Grid.Columns("POLITICA").Index, R).Value = "K" Then
                Dim g As Integer
                e.Handled = True
                g = RenglonPromo()
                ' Minus never takes a promoted product row below 1 unit.
                If Grid(C, g).Value > 1 Then
                    Grid(C, g).Value = Grid(C, g).Value - 1
                    Calculos(g, True)
                    Mensajito("Restado a ultima partida")
                    Dim cVar As String = Grid("CODIGO", RenglonPromo()).Value
                    Calculos(Grid.CurrentRow.Index, True)
                    BorraPoliticas(cVar)
                    Totales()
                End If
                tmrLimpiar.Enabled = True
            Else
                If Not Multiplo Then
                    If Grid(C, R).Value > 1 Then
                        Grid(C, R).Value = Grid(C, R).Value - 1
                        Calculos(R, True)
                        Mensajito("Restado a ultima partida")
                    End If
                Else
                    ' With a package size, minus removes one package only while more than one
                    ' package remains: 12 with MULTIPLO 6 becomes 6, and 6 stays 6.
                    If Not Val(Grid("MULTIPLO", R).Value) = 0 Then
                        If Grid("CANTIDAD", R).Value > Val(Grid("MULTIPLO", R).Value) Then
                            Grid("CANTIDAD", R).Value = Val(Grid("CANTIDAD", R).Value) - Val(Grid("MULTIPLO", R).Value)
                            Mensajito("Restado a ultima partida")
                        End If
                    Else
                        If Grid("CANTIDAD", R).Value > 1 Then
                            Grid("CANTIDAD", R).Value = Val(Grid("CANTIDAD", R).Value) - 1
                            Mensajito("Restado a ultima partida")
                        End If
                    End If

                End If
                ' Calculos runs for the last row even when no quantity changed, so its figures are
                ' refreshed in every case.
                Calculos(R, True)
                Mensajito("Restado a la última partida")
            End If
            tmrLimpiar.Enabled = True
        ElseIf e.KeyCode = Keys.F2 And e.Modifiers = Keys.Control Then
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' Walks upward from the last row past every row whose POLITICA is X or K and returns the first
    ''' other row, so for rows ordered product, X, K it returns 0. It relies on at least one such
    ''' row existing above the promotion rows.
    ''' </summary>
    Private Function RenglonPromo() As Integer
        Dim I As Integer
        I = Grid.Rows.Count - 1
        While Grid("POLITICA", I).Value = "X" Or Grid("POLITICA", I).Value = "K"
            I -= 1
        End While
        Return I
    End Function
End Class
