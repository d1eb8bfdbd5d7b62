' Drives the header and printing side of the remission (delivery note) form. Choosing a document
' type loads its settings from DEF_DOCTOS, which then steer price list, discount, vendor and
' credit fields. Entering a client fills its name, discounts and credit limits, which in turn
' re-price the grid rows and set the due date. Focus moves from the discount field through credit
' days and vendor into the grid, where a timer positions the cell. The print handler re-reads the
' saved remission and its lines from the database and draws them at fixed page positions.
Imports clsConexiones.clsConexiones
Imports clsClientes.clsVendedores
Imports clsClientes.clsClientes
Imports clsDocto.clsDoctos
Imports clsDocto.clsDocto
Imports clsProcedures.clsProcedures
Imports clsCalculos.clsCalculos
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsCxc.clsCxC
Imports clsFacturas.frmFacturas
Imports clsReportesCxC.clsReportesCxC

Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the header from the CLIENTES row for the typed key and turns buttons and credit
    ''' controls on or off to match; any exception is shown in a message box and leaves the form as
    ''' far as it got.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            ' An empty key clears the client-dependent buttons and skips the database lookup.
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                btnCliente.Enabled = False
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                Exit Sub
            End If

            Dim oData As New clsConexiones.clsConexiones
            Dim cnSIAC As New SqlClient.SqlConnection
            oData.Conexion(cnSIAC)
            ' Apostrophes in the key are doubled so they stay inside the SQL string literal.
            Dim Sql As String = "SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, STATUS, PRECIO, VENDEDOR FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'"
            Dim tbl As DataTable = oData.LeerSQL(Sql, cnSIAC)
            cnSIAC.Close()


            ' An unknown key flags the field, hides the client-dependent controls and leaves
            ' btnAceptar as it was.
            If tbl.Rows.Count = 0 Then
                modFacturas.Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)

                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                lblContado.Visible = False
                txtNombreCliente.Texto = ""
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                txtSaldo.Visible = False

            Else
                With tbl.Rows(0)

                    txtNombreCliente.Texto = .Item("NOMBRE")

                    btnCliente.Enabled = True

                    txtFechaVencimiento.Fecha = DameFecha()

                    If Len(txtNombreCliente.Texto) > 0 Then

                        btnCliente.Enabled = True

                        ' Only the counter client MOSTR lets the user type a name, and it also
                        ' starts tmrMostr.
                        If txtCliente.Texto = "MOSTR" Then
                            txtNombreCliente.Enabled = True
                            tmrMostr.Enabled = True
                        Else
                            txtNombreCliente.Enabled = False
                        End If

                        ' PRECIO holds a 1-based list number, so PRECIO 3 selects combo index 2;
                        ' zero falls back to the document's default list.
                        If .Item("PRECIO") > 0 Then
                            cboPrecio.SelectedIndex = .Item("PRECIO") - 1
                        Else
                            cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
                        End If

                        If txtVendedor.Visible = True Then
                            txtVendedor.Texto = .Item("VENDEDOR")
                        End If


                        ' Any status other than A disables accepting and returns before credit and
                        ' discount are set; only S and C get a message.
                        If .Item("STATUS") <> "A" Then
                            If .Item("STATUS") = "S" Then
                                MsgBox("El Status del cliente es Suspendido, y no se le puede vender.", MsgBoxStyle.Information)
                            ElseIf .Item("STATUS") = "C" Then
                                MsgBox("El Status del cliente es Cancelado, y no se le puede vender.", MsgBoxStyle.Information)
                            End If
                            btnAceptar.Enabled = False
                            Exit Sub
                        Else
                            btnAceptar.Enabled = True
                        End If

                        Dim CLIENTE_CREDITO As Boolean

                        ' Credit handling needs both the global CxC switch and the current
                        ' document's AFECTA_CXC flag.
                        If gloAfectarCxC And AfectaCxC Then
                            lblContado.Visible = True

                            CLIENTE_CREDITO = .Item("CREDITO")

                            panelCredito.Visible = CLIENTE_CREDITO
                            lblDiasCredito.Visible = CLIENTE_CREDITO
                            txtDiasCredito.Visible = CLIENTE_CREDITO
                            lblFechaVencimiento.Visible = CLIENTE_CREDITO
                            txtFechaVencimiento.Visible = CLIENTE_CREDITO

                            If CLIENTE_CREDITO Then


                                lblContado.Text = "CLIENTE DE CREDITO"


                                txtDiasCredito.Texto = .Item("DIAS_CREDITO")

                                btnAnalisisCxC.Visible = True

                                txtlimCredito.Valor = .Item("LIM_CREDITO")
                                txtSaldoTotal.Valor = .Item("SALDO")
                                ' Available credit is limit minus balance, floored at zero; a
                                ' limit of 10000 with balance 12500 gives -2500, shown as 0.
                                txtMontoMax.Valor = .Item("LIM_CREDITO") - .Item("SALDO")
                                If txtMontoMax.Valor < 0 Then txtMontoMax.Valor = 0

                                panelCredito.Visible = True


                                ' The due date is the document date plus the client's credit days.
                                txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)


                                ' The cloud balance controls appear only when cloud CxC is on.
                                If gloCLOUDCxC Then
                                    btnWS.Visible = True
                                    txtSaldo.Visible = True
                                    imgSync.Visible = True

                                    SaldoNube()

                                Else

                                    imgSync.Visible = False
                                    btnWS.Visible = False
                                    txtSaldo.Visible = False

                                End If

                                ' Credit clients get the credit discount, cash clients the cash
                                ' discount with zero credit days.
                                txtDescuentoGeneral.Valor = .Item("DESCTO_CREDITO")
                            Else
                                txtDescuentoGeneral.Valor = .Item("DESCTO_CONTADO")
                                lblContado.Text = "CLIENTE DE CONTADO"
                                txtDiasCredito.Texto = 0
                            End If
                        Else
                            ' Without CxC the cash discount applies whatever the client's credit
                            ' flag says.
                            txtDescuentoGeneral.Valor = .Item("DESCTO_CONTADO")
                        End If

                        ErrorProvider1.Clear()
                    End If
                End With
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has an empty body, so the call from DatosCliente does nothing; the cloud balance is filled
    ''' only by btnWS_Click.
    ''' </summary>
    Private Sub SaldoNube()
    End Sub

    ''' <summary>
    ''' Sends a Tab key so the next control in tab order takes focus.
    ''' </summary>
    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Validates the typed vendor key through BuscaVendedor; an empty key is not checked.
    ''' </summary>
    Private Sub DatosVendedor()
        If Len(txtVendedor.Texto) = 0 Then

            Exit Sub
        End If

        Dim oProc As New clsProcedures.clsProcedures

        Dim tbl As DataRow = oProc.BuscaVendedor(txtVendedor.Texto)

        ' A returned row with an empty NOMBRE counts as an invalid key.
        If Len(tbl("NOMBRE")) = 0 Then
            MsgBox("Clave de vendedor invalida.", MsgBoxStyle.Information)

            ErrorProvider1.SetError(txtVendedor, "Clave de vendedor invalida.")
            lblNombreVendedor.Text = ""
        Else
            lblNombreVendedor.Text = tbl("NOMBRE")
            ErrorProvider1.Clear()
        End If

        oProc = Nothing
    End Sub

    ''' <summary>
    ''' Returns a copy of the string with each apostrophe replaced by a space, one character at a
    ''' time; an empty string returns empty.
    ''' </summary>
    Private Function QuitaRaros(ByVal Cadena As String) As String
        Dim Retorna, NewCadena As String

        Retorna = ""

        For i = 1 To Len(Cadena)
            NewCadena = Mid(Cadena, i, 1)

            If NewCadena = "'" Then
                NewCadena = " "
            End If
            Retorna = Retorna & NewCadena

        Next i

        Return Retorna
    End Function

    ''' <summary>
    ''' Opens the client lookup created by Tardio from its class name; the chosen key is copied only
    ''' when the user confirms.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim oCte As Object = Tardio("clsClientes.clsClientes")

        With oCte

            .Mostrar()

            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        oCte = Nothing

        txtCliente.Enfoca()
    End Sub

    ''' <summary>
    ''' Changing the price list re-prices every filled grid row, keeping their discounts.
    ''' </summary>
    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        CambiaPrecios()
    End Sub

    ''' <summary>
    ''' Saves each column's new width in REMISIONES.ini under DATOS, keyed by column name.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\REMISIONES.ini", "DATOS", e.Column.Name, e.Column.Width)

    End Sub

    ''' <summary>
    ''' Loads one DEF_DOCTOS row into the form-level flags that control series, folio, discounts,
    ''' CxC, costs, vendor and price list.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then
            Exit Sub
        End If


        Dim oData As New clsConexiones.clsConexiones
        Dim cnSIAC As New SqlClient.SqlConnection
        ' A failed connection leaves the previous settings unchanged without a message.
        If oData.Conexion(cnSIAC) = False Then
            Exit Sub
        End If

        Dim Sql As String
        Sql = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, " & _
                " CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CAPTURA_IVA, CANCELABLE " & _
                " FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"

        Dim Tbl As DataTable = oData.LeerSQL(Sql, cnSIAC)

        cnSIAC.Close()

        ' With no definition row the document cannot be accepted.
        If Tbl.Rows.Count = 0 Then
            modFacturas.Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If

        txtUsuario.Texto = GlobalUsuario
        With Tbl.Rows(0)
            Me.Text = "[" & Concepto & "] " & .Item("CONCEPTO")
            txtSerie.Texto = .Item("SERIE")
            txtFolio.Texto = .Item("FOLIO")

            CapturarDesctoCabeza = .Item("CAPTURA_DESC_CAB")
            CapturarDesctoPartidas = .Item("CAPTURA_DESC_PART")
            AfectaCxC = .Item("AFECTA_CXC")
            ' auxAfectaCxC keeps a separate copy of the document's CxC flag.
            auxAfectaCxC = AfectaCxC
            CapturaIVA = .Item("CAPTURA_IVA")
            If AfectaCxC Then ConceptoCxC = .Item("CONCEPTOCXCP")
            AfectaCtoPromedio = .Item("COSTO_PROMEDIO")
            AfectaUltCosto = .Item("ULTIMO_COSTO")
            CapturaVendedor = .Item("CAPTURA_VENDEDOR")
            PRECIO_CABEZA = .Item("PRECIO_CABEZA")
            MODIFICAR_PRECIOS = .Item("MODIFICAR_PRECIOS")
            LISTA_PRECIOS = .Item("LISTA_PRECIOS")
            PrecioActual = LISTA_PRECIOS
            txtVendedor.Visible = CapturaVendedor
            lblVendedor.Visible = CapturaVendedor
            lblPrecio.Enabled = PRECIO_CABEZA
            cboPrecio.Enabled = PRECIO_CABEZA

            ' LISTA_PRECIOS is 1-based; when this changes the combo index, SelectedIndexChanged
            ' fires and re-prices the grid.
            cboPrecio.SelectedIndex = LISTA_PRECIOS - 1

            SePuedeCancelar = .Item("CANCELABLE")

            AfectaCxC = .Item("AFECTA_CXC")
            If AfectaCxC Then ConceptoCxC = .Item("CONCEPTOCXCP")

            lblDesctoGeneral.Visible = CapturarDesctoCabeza
            txtDescuentoGeneral.Visible = CapturarDesctoCabeza



        End With

    End Sub

    ''' <summary>
    ''' Re-reads each filled row's price from the list named by the combo text, converting dollar
    ''' items when enabled, and recomputes the row.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Dim cnSIAC As New SqlClient.SqlConnection
        Try
            Dim oData As New clsConexiones.clsConexiones
            If oData.Conexion(cnSIAC) = False Then
                Exit Sub
            End If

            Dim Clave As String
            Dim Tbl As DataRow
            Dim Precio As Double
            Dim AplicarDolar As Boolean

            ' Rows are filled from the top, so the first row with a null quantity ends the loop.
            For Renglon As Integer = 0 To Grid.Rows.Count - 1
                If Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then Exit For

                Clave = Grid(Grid.Columns("CODIGO").Index, Renglon).Value
                ' A row without a code stops the whole pass and closes the connection.
                If Clave Is Nothing Then cnSIAC.Close() : Exit Sub

                ' The combo text is used as the price column name, followed by P_IVA and MONEDA;
                ' the first field of the returned row is read as the price.
                Tbl = oData.BuscaCodigo(Clave, cboPrecio.Text & ", P_IVA, MONEDA", cnSIAC)

                Precio = Tbl(0)

                ' The Conf.ini MONEDA switch is read again for every row.
                AplicarDolar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)

                If AplicarDolar Then
                    If Tbl("MONEDA") = "USD" Then
                        ' USD items are multiplied by the exchange rate; 10.00 at a rate of 17.50
                        ' becomes 175.00.
                        Precio = Precio * txtTC.Valor
                    End If
                End If

                Grid(Grid.Columns("PRECIO").Index, Renglon).Value = Precio

                ' When asked, every row's discount is overwritten with the header's general
                ' discount.
                If CambiarDescto Then
                    Grid(Grid.Columns("%DESCTO").Index, Renglon).Value = txtDescuentoGeneral.Valor
                End If
                Calculos(Renglon)
            Next
            cnSIAC.Close()

        Catch ex As Exception
            cnSIAC.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a document type sets Concepto, loads its behavior and re-prices every row with the
    ''' general discount.
    ''' </summary>
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave

        NotaActual = Concepto

        CargaComportamiento(Concepto)

        CambiaPrecios(True)

        ' Header, line and kit policies are applied only for a new document, not while editing.
        If Not Editar Then

            PoliticaCabeza()

            PoliticasPartidas()

            PoliticasKitts()

        End If

        txtCliente.Enfoca()

    End Sub

    ''' <summary>
    ''' Stores the target cell (row 0, CANTIDAD) and lets tmrPosicionar move there after the grid
    ''' has focus.
    ''' </summary>
    Private Sub txtVendedor_Avanza() Handles txtVendedor.Avanza
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        tmrPosicionar.Enabled = True
    End Sub

    ''' <summary>
    ''' Leaving the vendor field validates it and shows the vendor name.
    ''' </summary>
    Private Sub txtVendedor_txtLostFocus() Handles txtVendedor.txtLostFocus
        DatosVendedor()
    End Sub

    ''' <summary>
    ''' Opens the vendor help created by Tardio; the key is copied only on confirmation.
    ''' </summary>
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim ayuda As Object = Tardio("clsClientes.clsVendedores")

        ayuda.AyudaVendedores()

        If ayuda.Ok Then
            txtVendedor.Texto = ayuda.Clave
        End If

        ayuda = Nothing

        txtVendedor.Enfoca()
    End Sub


    ''' <summary>
    ''' Focus order after the discount: credit days if shown, else vendor if shown, else the first
    ''' grid quantity cell.
    ''' </summary>
    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza

        If txtDiasCredito.Visible Then
            txtDiasCredito.Enfoca()
        ElseIf txtVendedor.Visible Then
            txtVendedor.Enfoca()
        Else
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Same order from credit days: vendor if visible and enabled, else the grid.
    ''' </summary>
    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        If txtVendedor.Visible And txtVendedor.Enabled Then
            txtVendedor.Focus()
        Else
            Renglon = 0

            Columna = Grid.Columns("CANTIDAD").Index

            Grid.Focus()

            tmrPosicionar.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Blank or non-numeric input becomes "0" because Val returns 0, then the due date is
    ''' recomputed.
    ''' </summary>
    Private Sub txtDiasCredito_txtLostFocus() Handles txtDiasCredito.txtLostFocus

        If Val(txtDiasCredito.Texto) = 0 Then txtDiasCredito.Texto = "0"

        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)

    End Sub

    ''' <summary>
    ''' Shows CxC movements for the document key built as serie-folio.
    ''' </summary>
    Private Sub btnHistory_Click(sender As Object, e As EventArgs) Handles btnHistory.Click

        Dim oCnx As Object = Tardio("clsCxC.clsCxC")

        oCnx.DetalleMovimientos(txtSerie.Texto & "-" & txtFolio.Texto)

        oCnx = Nothing

    End Sub

    ''' <summary>
    ''' Opens the CxC analysis for the current client key and name.
    ''' </summary>
    Private Sub btnAnalisisCxC_Click(sender As Object, e As EventArgs) Handles btnAnalisisCxC.Click

        Dim oCnx As Object = Tardio("clsReportesCxC.clsReportesCxC")
        oCnx.DetalleAnalisis(txtCliente.Texto, txtNombreCliente.Texto)
        oCnx = Nothing

    End Sub

    ''' <summary>
    ''' Reads the client's balance from the sync service; Finally restores the cursor even on the
    ''' early exit for an empty key.
    ''' </summary>
    Private Sub btnWS_Click(sender As Object, e As EventArgs) Handles btnWS.Click

        Me.Cursor = Cursors.WaitCursor
        Try
            If txtCliente.Texto = "" Then Exit Sub

            Dim oCnx As New clsSyncRenreRo.clsSyncRenreRo
            txtSaldo.Valor = oCnx.SaldoCliente(txtCliente.Texto)
            oCnx = Nothing
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Remembers the discount on entry so the exit handler can tell whether it changed.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub

    ''' <summary>
    ''' Only a changed discount re-prices, since that pass overwrites every row's discount.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then
            CambiaPrecios(True)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the price picker is consumed here so the picker grid does not move its selection,
    ''' then the chosen price is returned.
    ''' </summary>
    Private Sub gridPrecios_KeyDown(sender As Object, e As KeyEventArgs) Handles gridPrecios.KeyDown
        If e.KeyCode = Keys.Enter Then

            e.Handled = True
            RegresaPrecio()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The picker panel hides whenever its grid loses focus.
    ''' </summary>
    Private Sub gridPrecios_LostFocus(sender As Object, e As EventArgs) Handles gridPrecios.LostFocus
        panelPrecios.Visible = False
    End Sub

    Private Sub gridPrecios_DoubleClick(sender As Object, e As EventArgs) Handles gridPrecios.DoubleClick
        RegresaPrecio()
    End Sub

    ''' <summary>
    ''' Copies the chosen price into grid row RengloPrecios, recalculates that row and the totals,
    ''' and moves on in the grid.
    ''' </summary>
    Private Sub RegresaPrecio()


        Dim Importe As Double = gridPrecios(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value

        Grid(Grid.Columns("PRECIO").Index, RengloPrecios).Value = Importe

        panelPrecios.Visible = False

        Calculos(RengloPrecios)

        Grid.Enabled = True
        Grid.Focus()

        ' With line discounts, the next stop is the discount column opened for editing; otherwise
        ' the quantity cell of the next row.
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

'    Private Enum sAlineacion
'        Izquierda
'        Derecha
'    End Enum

    Private Sub PrintNordavio_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        ' Renders one page from the saved remission found by series and folio joined to its
        ' client, then its lines joined to inventory by the header ID.
        Dim Fuente As New Font("Arial", 8)


        Dim Arriba As Double = e.MarginBounds.Top
        'Declaramos los objetos a imprimir
        Dim Importe, Cantidad, Precio As Double
        Dim Sql As String



        Dim Descripcion As String

        Dim Unidad As String

        Dim Izquierda As Double = 0
        Dim Posy As Double = 122


        Dim NumRenglon As Integer = 12
        Dim LineaBlanco As Integer = 100
        Dim PosyAux As Integer
        PosyAux = 122 - LineaBlanco


        Dim cnSIAC As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim Tabla As New DataTable

        cnSIAC.Conexion(Conn)

        Dim IDFactura As Long

        Sql = "SELECT     dbo.CLIENTES.*, dbo.REMISIONES_CAB.* " & _
               "FROM         dbo.REMISIONES_CAB INNER JOIN " & _
        " dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE " & _
         " WHERE dbo.REMISIONES_CAB.SERIE = '" & Replace(txtSerie.Texto, "'", "''") & "' AND dbo.REMISIONES_CAB.FOLIO = " & Val(txtFolio.Texto)

        Tabla = cnSIAC.LeerSQL(Sql, Conn)

        IDFactura = Tabla(0)("ID")

        Dim tblDet As New DataTable

        Sql = "SELECT     dbo.REMISIONES_PART.*, dbo.INVENTARIO.* " & _
        "FROM  dbo.REMISIONES_PART INNER JOIN " & _
        " dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO" & _
        " WHERE dbo.REMISIONES_PART.IDDOCTO = " & IDFactura

        tblDet = cnSIAC.LeerSQL(Sql, Conn)

        Conn.Close()


        Dim Fecha As String = Format(txtFecha.Fecha, "dd/MMM/yy")
        e.Graphics.DrawString(Fecha, Fuente, Brushes.Black, 200, 100)

        ' Series, folio, name and address go to fixed coordinates on the page.
        ImprimeTexto(Tabla(0)("SERIE") & " - " & Tabla(0)("FOLIO"), 540, 40, sAlineacion.Izquierda, e)

        ImprimeTexto(Tabla(0)("NOMBRE"), 220, 140, sAlineacion.Izquierda, e)
        ImprimeTexto(Tabla(0)("CALLE") & "  " & Tabla(0)("NO_EXT") & "  " & Tabla(0)("NO_INT"), 220, 160, sAlineacion.Izquierda, e)

        ImprimeTexto(Tabla(0)("LOCALIDAD") & ", " & Tabla(0)("ESTADO"), 220, 180, sAlineacion.Izquierda, e)


        With tblDet

            ' Line items start at 250 and move down 16 per row; every line is drawn on this one
            ' page.
            Posy = 250

            For Each fila As DataRow In tblDet.Rows
                Cantidad = fila.Item("CANTIDAD")
                Descripcion = Trim(fila.Item("DESCRIPCION"))
                Precio = fila.Item("PRECIO_LISTA")

                Importe = fila.Item("TOTAL")

                Unidad = fila.Item("UMEDIDA")

                ImprimeTexto(Format(Cantidad, "#,##0.00") & " " & Unidad, 180, Posy, sAlineacion.Izquierda, e)
                ImprimeTexto(Descripcion, 260, Posy, sAlineacion.Izquierda, e)
                ImprimeTexto(Format(Precio, "#,##0.00"), 450, Posy, sAlineacion.Derecha, e)
                ImprimeTexto(Format(Importe, "#,##0.00"), 550, Posy, sAlineacion.Derecha, e)

                Posy = Posy + 16

            Next
        End With

        ' The document total is printed at a fixed position below the lines.
        ImprimeTexto(Format(Tabla(0)("TOTAL"), "#,##0.00"), 550, 600, sAlineacion.Derecha, e)


    End Sub

    ''' <summary>
    ''' Draws text at a point for left alignment; right alignment places it at the bottom-right of
    ''' an 80-wide box starting at X, so its right edge sits at X plus 80.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 8)
        Dim Fuente As New Font("Arial", Tamaño)

        Dim sFormat As New StringFormat(StringFormatFlags.NoClip)

        If Alineación = sAlineacion.Derecha Then
            sFormat.Alignment = StringAlignment.Far
            sFormat.LineAlignment = StringAlignment.Far

            e.Graphics.DrawString(Texto, Fuente, Brushes.Black,
                                  New Rectangle(X, Y, 80, Fuente.Height), sFormat)
        Else
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, X, Y)
        End If
        Fuente.Dispose()
        sFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the extras form without blocking, passing series, folio, document ID and type REM.
    ''' </summary>
    Private Sub btnExtras_Click(sender As Object, e As EventArgs) Handles btnExtras.Click
        Dim f As New frmExtras
        f.Serie = txtSerie.Texto
        f.Folio = txtFolio.Texto
        f.IDDocto = ID
        f.Tipo = "REM"
        f.Show()


    End Sub

End Class
