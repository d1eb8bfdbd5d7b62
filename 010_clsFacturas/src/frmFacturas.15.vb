' Handles part of the invoice form: keyboard flow between fields, reordering of grid lines,
' picking a stored price, and a few document actions. The sort button copies each grid line into
' an array, looks up each code's LINEA and UBICACION in INVENTARIO, orders the array by the
' criterion in OrdenadoX, and rewrites the grid through LLenaRenglonReferenciado. Price picking
' takes two steps. tmrPosicionarPrecios opens a floating panel that CargarPrecios fills with the
' item's five stored prices. RegresaPrecio then writes the chosen price back to the row saved in
' RengloPrecios and recalculates that row and the totals. Several handlers end by setting the
' shared Renglon and Columna fields and enabling tmrPosicionar, while charge creation runs
' CreaCargo inside one SQL transaction that is rolled back on error.
Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the third discount field advances, focus goes to the next visible header field, first
    ''' credit days and then salesperson; only if neither is shown does the cursor go to the grid.
    ''' </summary>
    Private Sub txtDescto3_Avanza() Handles txtDescto3.Avanza
        If txtDiasCredito.Visible Then
            txtDiasCredito.Enfoca()
        ElseIf txtVendedor.Visible Then
            txtVendedor.Enfoca()
        Else
            ' Row 0 and the CANTIDAD column are stored in the shared Renglon and Columna fields
            ' before tmrPosicionar is enabled, so the target is set before the timer runs.
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    Private Sub txtDescuentoGeneral_Load(sender As System.Object, e As System.EventArgs) Handles txtDescuentoGeneral.Load

    End Sub

    Private Sub txtDescto2_Load(sender As System.Object, e As System.EventArgs) Handles txtDescto2.Load

    End Sub

    Private Sub Grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtDescto3_Load(sender As System.Object, e As System.EventArgs) Handles txtDescto3.Load

    End Sub

    Private Sub txtDescto2_txtLostFocus() Handles txtDescto2.txtLostFocus
        ' Prices are recomputed only when the value differs from DesctoAnterior2, so tabbing
        ' through the field without editing triggers no recalculation.
        If txtDescto2.Valor <> DesctoAnterior2 Then
            CambiaPrecios(True)
        End If
    End Sub

    Private Sub txtDescto3_txtLostFocus() Handles txtDescto3.txtLostFocus
        ' Same rule as the second discount, compared against DesctoAnterior3.
        If txtDescto3.Valor <> DesctoAnterior3 Then
            CambiaPrecios(True)
        End If
    End Sub

    Private Sub btnSort_Click(sender As System.Object, e As System.EventArgs) Handles btnSort.Click
        Dim Arr() As Arreglo
        Dim Temporal1 As Arreglo
        Dim Renglon As Integer
        Dim Resp As New frmSort

        ' If the sort dialog is cancelled, the grid is left exactly as it was; the chosen
        ' criterion is read from OrdenadoX further down.
        Resp.ShowDialog()
        If Not Resp.Ok Then Exit Sub

        ' Rows.Count - 2 excludes the grid's trailing new-row placeholder; with 4 counted rows,
        ' data rows 0 to 2 are read, and with only the placeholder, Renglones is -1 and no loop
        ' runs.
        Dim Renglones As Integer = Grid.Rows.Count - 2
        For Renglon = 0 To Renglones
            ' The array grows by one element per row while keeping the elements already filled.
            ReDim Preserve Arr(Renglon)
            With Arr(Renglon)
                .Codigo = CStr(Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value)
                .Descripcion = CStr(Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value)
                .Cantidad = CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
                .UMed = CStr(Grid.Item(Grid.Columns("UMED").Index, Renglon).Value)
                .PDesc = CDbl(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
                .Precio = CDbl(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
                .PrecioLista = CDbl(Grid.Item(Grid.Columns("PRECIO_LISTA").Index, Renglon).Value)
                .PIEPS = CDbl(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
                .PIVA = CDbl(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
                ' ID and REF are copied only when those columns exist; otherwise the record keeps
                ' its default values.
                If ExisteColumna("ID") Then .ID = CLng(Grid.Item(Grid.Columns("ID").Index, Renglon).Value)
                If ExisteColumna("REF") Then .Ref = CStr(Grid.Item(Grid.Columns("REF").Index, Renglon).Value)
                .Tipo = CStr(Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value)
            End With
        Next

        Dim Conn As New clsConexiones.clsConexiones()
        Dim Cnn As New SqlClient.SqlConnection()
        Dim Codigo As String
        Dim Nombres As String, Lin As String
        Dim Tabla As New DataTable()

        Conn.Conexion(Cnn)

        For Renglon = 0 To Renglones
            ' Each code is looked up on its own, with single quotes doubled inside the literal;
            ' the first returned row supplies LINEA.
            Tabla = Conn.LeerSQL("SELECT LINEA, UBICACION FROM INVENTARIO WHERE CODIGO='" & Replace(Arr(Renglon).Codigo, "'", "''") & "'", Cnn)
            Arr(Renglon).Linea = Tabla(0).Item("LINEA")
            ' A null UBICACION is stored as an empty string, so the location comparisons below
            ' always compare strings; empty locations sort ahead of non-empty ones.
            If Tabla(0).Item("UBICACION") IsNot System.DBNull.Value Then
                Arr(Renglon).Ubicacion = Tabla(0).Item("UBICACION")
            Else
                Arr(Renglon).Ubicacion = ""
            End If
        Next
        ' The connection is needed only for the lookups, so it is closed before the in-memory
        ' sort.
        Cnn.Close()

        ' Exchange sort: each position X is compared with every later Y and swapped when X sorts
        ' after Y. Ordering codes C, A, B by code gives A, C, B after X=0 and A, B, C after X=1.
        For X = 0 To Renglones - 1
            For Y = X + 1 To Renglones
                Temporal1.Codigo = Arr(X).Codigo
                Temporal1.Cantidad = Arr(X).Cantidad
                Temporal1.Descripcion = Arr(X).Descripcion
                Select Case OrdenadoX
                    Case Orden.CODIGO
                        If Arr(X).Codigo > Arr(Y).Codigo Then
                            Temporal1 = Arr(Y)
                            Arr(Y) = Arr(X)
                            Arr(X) = Temporal1
                        End If

                    Case Orden.DESCRIPCION
                        If Arr(X).Descripcion > Arr(Y).Descripcion Then
                            Temporal1 = Arr(Y)
                            Arr(Y) = Arr(X)
                            Arr(X) = Temporal1
                        End If

                    Case Orden.LineaCodigo
                        ' The composite order compares Linea first, and uses Codigo only to break
                        ' ties between equal lines.
                        If Arr(X).Linea > Arr(Y).Linea Or (Arr(X).Linea = Arr(Y).Linea And Arr(X).Codigo > Arr(Y).Codigo) Then
                            Temporal1 = Arr(Y)
                            Arr(Y) = Arr(X)
                            Arr(X) = Temporal1
                        End If
                    Case Orden.LineaDescripcion
                        ' Same as above, with Descripcion as the tie-breaker inside each line.
                        If Arr(X).Linea > Arr(Y).Linea Or (Arr(X).Linea = Arr(Y).Linea And Arr(X).Descripcion > Arr(Y).Descripcion) Then
                            Temporal1 = Arr(Y)
                            Arr(Y) = Arr(X)
                            Arr(X) = Temporal1
                        End If

                    Case Orden.UbicacionCodigo
                        ' The location comes first and the code breaks ties; a blank location
                        ' ranks before any named one.
                        If Arr(X).Ubicacion > Arr(Y).Ubicacion Or (Arr(X).Ubicacion = Arr(Y).Ubicacion And Arr(X).Codigo > Arr(Y).Codigo) Then
                            Temporal1 = Arr(Y)
                            Arr(Y) = Arr(X)
                            Arr(X) = Temporal1
                        End If
                    Case Orden.UbicacionDescripcion
                        If Arr(X).Ubicacion > Arr(Y).Ubicacion Or (Arr(X).Ubicacion = Arr(Y).Ubicacion And Arr(X).Descripcion > Arr(Y).Descripcion) Then
                            Temporal1 = Arr(Y)
                            Arr(Y) = Arr(X)
                            Arr(X) = Temporal1
                        End If

                End Select
            Next
        Next

        ' Rows.Count - 1 counts only the data rows, so the cleared grid gets the same number of
        ' blank rows back; 4 counted rows give 3 blank rows.
        Dim Rento As Integer = Grid.Rows.Count - 1
        Grid.Rows.Clear()
        If Rento > 0 Then Grid.Rows.Add(Rento)

        Dim Len As String = ""
        Lin = ""
        ' Rento is reused from here on as the target row index, starting at 0 and advancing in
        ' step with Renglon.
        Rento = 0

        For Renglon = 0 To Renglones
            Dim ID As Long = Arr(Renglon).ID
            Codigo = Arr(Renglon).Codigo
            Dim Cantidad As Double = Arr(Renglon).Cantidad
            Dim Precio, PrecioLista As Double
            Precio = CDbl(Arr(Renglon).Precio)
            PrecioLista = CDbl(Arr(Renglon).PrecioLista)
            Dim PDesc As Double = CDbl(Arr(Renglon).PDesc)
            Nombres = CStr(Arr(Renglon).Descripcion)
            Dim PIEPS As Double = CDbl(Arr(Renglon).PIEPS)
            Dim PIVA As Double = CDbl(Arr(Renglon).PIVA)
            Dim UMed As String = CStr(Arr(Renglon).UMed)
            Tipo = CStr(Arr(Renglon).Tipo)

            ' Each sorted record is written into grid row Rento, so the grid ends up in the
            ' array's new order.
            LLenaRenglonReferenciado(Lin, ID, Rento, Cantidad, Codigo, Nombres, UMed, Precio, PrecioLista, PDesc, PIEPS, PIVA, Tipo)

            Rento += 1
        Next
    End Sub

    Private Sub txtDoctoReferencia_Load(sender As System.Object, e As System.EventArgs) Handles txtDoctoReferencia.Load

    End Sub

    Private Sub tmrPosicionarPrecios_Tick(sender As Object, e As System.EventArgs) Handles tmrPosicionarPrecios.Tick
        Dim rc As Rectangle

        ' Both timers are switched off first, so this handler runs once per activation and
        ' tmrPosicionar does not move the cursor while the panel is open.
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        ' The current row is saved because RegresaPrecio writes the chosen price into
        ' RengloPrecios after focus has moved to gridPrecios.
        RengloPrecios = Grid.CurrentRow.Index
        CargarPrecios(strCodigoPrecios)
        rc = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)

        ' The panel is placed over the current cell by adding the cell rectangle, which is
        ' measured from the grid, to the grid's own location; a cell at (120,40) in a grid at
        ' (10,80) puts the panel at (130,120).
        panelPrecios.Location = New System.Drawing.Point(rc.Location.X + Grid.Location.X, rc.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True
        gridPrecios.Focus()
        ' The first price is preselected, so pressing Enter at once picks Precio1.
        gridPrecios.CurrentCell = gridPrecios(0, 0)
    End Sub

    ''' <summary>
    ''' Loads Precio1 to Precio5 of one code as five one-column rows. The code must exist in
    ''' Inventario, because Rows(0) throws when no row comes back.
    ''' </summary>
    Private Sub CargarPrecios(ByVal Codigo As String)
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim Row As DataRow
        Dim Tabla As New DataTable()

        Conn.Conexion(Cnn)
        Tabla = Conn.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", Cnn)
        Cnn.Close()
        Row = Tabla.Rows(0)
        With gridPrecios
            ' Columns and rows are rebuilt on every call, so prices from the previous item never
            ' remain.
            .Columns.Clear()
            .Rows.Clear()

            .Columns.Add("Precio", "Precio")
            .Rows.Add(Row.Item(0))
            .Rows.Add(Row.Item(1))
            .Rows.Add(Row.Item(2))
            .Rows.Add(Row.Item(3))
            .Rows.Add(Row.Item(4))
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub gridPrecios_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles gridPrecios.KeyDown
        ' Enter is marked handled so the grid does not move to the next row before RegresaPrecio
        ' reads the current one.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            RegresaPrecio()

            tmrPosicionar.Enabled = True
        End If
    End Sub

    Private Sub gridPrecios_LostFocus(sender As Object, e As System.EventArgs) Handles gridPrecios.LostFocus
        ' Leaving the price grid only hides the panel, so clicking elsewhere closes it without
        ' changing the line's price.
        panelPrecios.Visible = False
    End Sub

    Private Sub gridPrecios_DoubleClick(sender As Object, e As System.EventArgs) Handles gridPrecios.DoubleClick
        ' Double-click picks the price the same way as Enter; RegresaPrecio itself enables
        ' tmrPosicionar in both of its branches.
        RegresaPrecio()
    End Sub

    Private Sub RegresaPrecio()

        Dim Precio As Double = CDbl(gridPrecios.Item(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value)
        Grid.Item(Grid.Columns("PRECIO").Index, RengloPrecios).Value = Precio
        panelPrecios.Visible = False
        ' The row is recalculated before Totales, so the document totals include the new price.
        Calculos(RengloPrecios)
        Grid.Enabled = True
        Grid.Focus()
        ' With line discounts enabled, the cursor goes to %DESCTO and editing starts there;
        ' otherwise it goes to the next row's quantity, so a price picked on row 2 leads to row 3.
        If CapturarDesctoPartidas Then
            Columna = Grid.Columns("%DESCTO").Index
            IniciarEdicion = True
            tmrPosicionar.Enabled = True
        Else
            Renglon = RengloPrecios + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True
        End If

        Totales()
    End Sub

    Private Sub btnExtras_Click(sender As Object, e As System.EventArgs) Handles btnExtras.Click
        Dim NuevaVentana As New frmExtras()
        NuevaVentana.Serie = txtSerie.Texto
        ' The folio text must be numeric, because CLng throws on anything else; the extras window
        ' opens without blocking this form.
        NuevaVentana.Folio = CLng(txtFolio.Texto)
        NuevaVentana.IDDocto = ID
        NuevaVentana.Tipo = "FACT"
        NuevaVentana.Show()
    End Sub

    Private Sub radNotas_CheckedChanged(sender As Object, e As System.EventArgs) Handles radNotas.CheckedChanged
        ' CheckedChanged also fires on uncheck, so only the newly checked option changes the
        ' visibility of the filters.
        If radNotas.Checked Then
            chkActivas.Visible = True
            chkPagadas.Visible = True
        End If
    End Sub

    Private Sub radRemisiones_CheckedChanged(sender As Object, e As System.EventArgs) Handles radRemisiones.CheckedChanged
        If radRemisiones.Checked Then
            chkActivas.Visible = False
            chkPagadas.Visible = False
        End If
    End Sub

    Private Sub txtPRetIVA_txtLostFocus() Handles txtPRetIVA.txtLostFocus
        ' Totals are recomputed whenever either retention percentage field loses focus.
        Totales()
    End Sub

    Private Sub txtPRetISR_txtLostFocus() Handles txtPRetISR.txtLostFocus
        Totales()
    End Sub

    Private Sub lblContado_Click(sender As Object, e As System.EventArgs) Handles lblContado.Click
        ' The conversion runs only on a cash document and only when ALTALIX in Conf.ini is true;
        ' it defaults to False.
        If lblContado.Text = "CONTADO" Then
            Dim Altalix As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTALIX", CStr(False)))
            If Altalix Then
                Dim Conn As New clsConexiones.clsConexiones
                Dim Cnn As New SqlClient.SqlConnection
                Dim Tran As SqlClient.SqlTransaction
                Dim Msg As String

                ' If no connection can be opened, the click does nothing and shows no message.
                If Not Conn.Conexion(Cnn) Then Exit Sub
                Tran = Cnn.BeginTransaction("COMPRA")
                Try
                    ConceptoCxC = "FACT"
                    ' ConceptoCxC is a shared field assigned just before CreaCargo, inside the
                    ' same transaction as the header update.
                    Msg = CreaCargo(Cnn, Tran, "")
                    ' The header's balance is set to the full total with no payments and is marked
                    ' CREDITO, in the same transaction as the charge, so both commit together or
                    ' neither does.
                    Conn.EjecutaSQLAtomico("UPDATE FACTURAS_CAB SET SALDO=TOTAL, ABONOS=0, FORMA_PAGO='CREDITO' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & CLng(txtFolio.Texto), Cnn, Tran)
                    lblContado.Text = "CREDITO"
                    Tran.Commit()
                    Cnn.Close()
                    MsgBox(Msg & vbCrLf & "CARGO CREADO CON ÉXITO")
                Catch ex As Exception
                    ' The rollback sits in its own Try, so even if the rollback fails the
                    ' connection is closed, the cursor is reset, and the original error is
                    ' reported.
                    Try
                        Tran.Rollback()
                        Cnn.Close()
                        Me.Cursor = Cursors.Default
                        Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                        Exit Sub
                    Catch ex2 As Exception
                        Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                        Console.WriteLine("  Message: {0}", ex2.Message)
                        Cnn.Close()
                        Me.Cursor = Cursors.Default
                        Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                    End Try
                End Try
            End If
        End If
    End Sub

    Private Sub btnAyuda_Click(sender As Object, e As System.EventArgs) Handles btnAyuda.Click
        ' Switches the grid to edit only on F2 and reveals and enables the CFDI button.
        Grid.EditMode = DataGridViewEditMode.EditOnF2
        btnCFDI.Visible = True
        btnCFDI.Enabled = True
    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        ' Creates a charge manually, only in edit mode and after confirmation; unlike the
        ' cash-to-credit conversion, it changes neither the header nor ConceptoCxC.
        If Not Editar Then Exit Sub
        If Not Mensaje.Mensaje("¿Deseas crear el cargo del documento?", "", True, True, True) Then Exit Sub
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim Tran As SqlClient.SqlTransaction
        Dim Msg As String

        If Not Conn.Conexion(Cnn) Then Exit Sub
        Tran = Cnn.BeginTransaction("COMPRA")
        Try
            Msg = CreaCargo(Cnn, Tran, "")
            Tran.Commit()
            Cnn.Close()
            Mensaje.Mensaje(Msg, "", True, False, True)
        Catch ex As Exception
            Try
                ' Rollback failures are ignored so the connection is still closed and the original
                ' error is shown.
                Tran.Rollback()
            Catch
            End Try
            Cnn.Close()
            Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub txtTC_Load(sender As System.Object, e As System.EventArgs) Handles txtTC.Load

    End Sub

    Private Sub txtTC_txtLostFocus() Handles txtTC.txtLostFocus
        ' The exchange rate is saved to Conf.ini each time the field loses focus, then prices are
        ' recalculated with False, where the discount handlers pass True.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TC", CStr(txtTC.Valor))
        CambiaPrecios(False)
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        Dim Renglones As Integer
        Dim Renglon As Integer
        Dim Precio As Double

        ' VAT is added to the lines only when the document's IVA is zero, so a document that
        ' already carries VAT is left as it is.
        If txtIVA.Valor > 0 Then Exit Sub
        Renglones = Grid.Rows.Count - 2
        ' Every data row gets a 16 rate; the placeholder row is skipped by the Count - 2 bound.
        For Renglon = 0 To Renglones
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 16
            ' The new price comes from PrecioMASIVA with 0 and 16 as arguments and is rounded to 2
            ' decimals.
            Precio = PrecioMASIVA(Grid("PRECIO", Renglon).Value, 0, 16)
            Precio = Math.Round(Precio, 2)
            Grid("PRECIO", Renglon).Value = Precio
            ' IVA is 16 percent of the row's current SUBTOTAL, so a subtotal of 100 gives 16, and
            ' TOTAL becomes the new price times the quantity.
            Grid("IVA", Renglon).Value = Grid("SUBTOTAL", Renglon).Value * 0.16
            Grid("TOTAL", Renglon).Value = Precio * Grid("CANTIDAD", Renglon).Value
        Next

        Totales()
    End Sub

    Public Structure DefineRutas
        Public Caja As Integer
        Public Ruta As String
    End Structure

    Public Structure Documentos
        Public Clave As String
        Public Descripcion As String
    End Structure

    Private Structure PromoDesctos
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public PDescto As Double
    End Structure

    Private Structure PromoKitts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        ''' <summary>
        ''' Each element of Contenido is a PromoKittsDetalle entry, whose Encontrado flag is per
        ''' component.
        ''' </summary>
        Public Contenido() As PromoKittsDetalle
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public CantidadKitts As Double
        Public PrecioOferta As Double
        Public HayPromocion As Boolean
    End Structure

    Private Structure PromoKittsDetalle
        Public Codigo As String
        Public Cantidad As Double
        Public Precio As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public Encontrado As Boolean
    End Structure

    Private Structure PromoParts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public PrecioOferta As Double
        Public SeAplica As String
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public PrecioPromedio As Double
        Public HayPromocion As Boolean
        Public PIEPS As Double
        Public PIVA As Double
    End Structure

    Private Structure PromoPrecios
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public ListaPrecios As Integer
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
    End Structure

    Public Structure PromoCabezas
        Public Clave As String
        Public Aplica As Boolean
        Public Precio As Double
        Public Descto As Double
        Public PrecioOferta As Double
        Public Acumulativa As Boolean
        Public Sustitutiva As Boolean
        Public Doctos() As String
    End Structure

    Public Structure RTickets
        Public Caja As String
        Public ID As Long
        Public Referencia As String
    End Structure

    Private Structure RenglonLLeno
        Public Codigo As String
        Public Precio As Double
        Public Cantidad As Double
        Public PDescto As Double
        Public PIVA As Double
        Public PIEPS As Double
        Public Descripcion As String
    End Structure

    Private Structure T016
        Public Tasa0 As Double
        Public Tasa16 As Double
    End Structure

    ''' <summary>
    ''' The fields match the values that the sort handler reads from each grid column.
    ''' </summary>
    Private Structure Temporal
        Public Cantidad As Double
        Public UMed As String
        Public Codigo As String
        Public Descripcion As String
        Public PDesc As Double
        Public Precio As Double
        Public PrecioLista As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public ID As Long
        Public Ref As String
        Public Tipo As String
    End Structure

End Class
