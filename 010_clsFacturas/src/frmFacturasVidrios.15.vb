' Captures, stamps, prints and cancels a glass-trade invoice. CargarConf fills the document combo
' and Doctos. Each choice runs CargaComportamiento, which copies the DEF_DOCTOS flags into form
' fields, and DatosCliente adds the customer's price list, discount and credit. Grid_CellEndEdit
' reads those fields while a line is typed: product look-up, price and taxes, stock check and
' Calculos, with the next cell left in Renglon and Columna for tmrPosicionar. ActualizaPartida,
' DameDocumento, CreaCargo and CreaAbonoXRemision run their commands on the connection and
' transaction passed in, so they commit or roll back with it.
Imports System.Data.SqlClient

''' <summary>
''' Members and handlers of the glass-trade invoice that its other pieces call or its controls raise, the same as
''' the invoice form's (frmFacturas), of which this form is a copy: grid helpers, links to the source documents,
''' receivables charge and credit, customer and seller look-up, document and price choice, policies and
''' configuration, line edit, new, stamp, print, cancel, F3 and the ticket panel.
''' </summary>
Partial Public Class frmFacturasVidrios

    Dim NoCortar As Boolean = False

    ''' <summary>
    ''' True when the grid has a column with this name; the name indexer of the grid's column
    ''' collection returns Nothing for an unknown name instead of throwing.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The same test on the table behind a data row, used to see whether the product look-up row
    ''' carries an EQUIVALENCIA column.
    ''' </summary>
    Private Function ExisteColumnaEquivalencia(ByVal Columna As String, ByVal dr As DataRow) As Boolean
        If dr.Table.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>Applies the general discount to every line and recalculates it.</summary>
    Private Sub RecalcularTodo()
        ' Every line gets the header discount in %DESCTO, replacing whatever discount it had, and
        ' is recalculated one by one.
        Dim n As Integer
        For n = 0 To Grid.Rows.Count - 1
            Grid.Item(Grid.Columns("%DESCTO").Index, n).Value = txtDescuentoGeneral.Valor
            Calculos(n)
        Next
    End Sub

    ''' <summary>True while no POS ticket has been added to this invoice.</summary>
    Private Function ArrayNulo() As Boolean
        Return Tickets Is Nothing
    End Function

    Private Sub DatosVendedor()

        If Len(txtVendedor.Texto) = 0 Then
            Exit Sub
        End If

        Dim objProcedures As New clsProcedures.clsProcedures
        Dim dr As DataRow

        ' The seller is valid when BuscaVendedor returns a row with a non-empty NOMBRE. Otherwise
        ' a message shows and the error icon marks the box; a later valid key clears it.
        dr = objProcedures.BuscaVendedor(txtVendedor.Texto)
        If Len(dr("NOMBRE")) = 0 Then
            MsgBox("Clave de vendedor invalida.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtVendedor, "Clave de vendedor invalida.")
        Else
            ErrorProvider1.Clear()
        End If

        objProcedures = Nothing

    End Sub

    ''' <summary>Adds the invoiced quantity to the linked order, quote or delivery note line.</summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cvSql As SqlCommand
        Dim Tabla As String = ""
        ' Ref picks the source table: P for orders, C for quotes and R for delivery notes, so R
        ' updates REMISIONES_part; any other letter leaves Tabla empty.
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If

        ' ENLAZADOS keeps how much of the source line has been invoiced; this adds the invoiced
        ' quantity, and the order and quote branches of btnCancelar_Click subtract it again.
        Dim sql As String = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        cvSql = New SqlCommand(sql, cnl)
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
        cvSql.Parameters.AddWithValue("@ID", ID)
        cvSql.ExecuteNonQuery()

        ' Only an order line also lowers the product's PENDXSURTIR; cancelling an order-based
        ' invoice raises it back by the same quantity.
        If Ref = "P" Then
            sql = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            cvSql = New SqlCommand(sql, cnl)
            cvSql.Transaction = Trans
            cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
            ' A Nothing code is sent as an empty string, since AddWithValue with Nothing leaves
            ' the parameter without a value and the command fails.
            cvSql.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            cvSql.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>The stock document (concept-folio) of the delivery note with this reference.</summary>
    Private Function DameDocumento(ByVal Referencia As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String
        ' Returns DOCUMENTO and FOLIO of the delivery note joined with a hyphen, so REM and 7 give
        ' REM-7, or an empty string when no note has this reference.
        Dim cvSql As New SqlCommand("SELECT DOCUMENTO, FOLIO FROM REMISIONES_CAB WHERE REFERENCIA=@Referencia", cnl)
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Referencia", Referencia)
        Dim Tabla As New DataTable
        Tabla.Load(cvSql.ExecuteReader())
        If Tabla.Rows.Count = 0 Then Return ""
        Return Tabla.Rows(0)("DOCUMENTO") & "-" & Tabla.Rows(0)("FOLIO")
    End Function

    ''' <summary>The receivables charge of this invoice (008 clsCxC, reached late-bound).</summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, Optional ByVal Observaciones As String = "") As String

        ' Returns an empty string without touching receivables when they are off. It does the
        ' same, after telling the user, when the document affects receivables but has no charge
        ' concept.
        If gloAfectarCxC = False Then
            Return ""
        End If
        If AfectaCxC And ConceptoCxC = "" Then
            modFacturas.Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
            Return ""
        End If

        ' The object is typed Object, so the calls on it are bound late and resolved at run time.
        Dim clsCargo As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        ' The charge is for the invoice total, referenced as serie-folio with concept-folio as its
        ' document; ValidaMovimientoCxC looks it up by these same keys when the invoice is
        ' cancelled.
        Msg1 = clsCargo.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, txtVendedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto, Observaciones, 0, False, False, "A", 0, False, "", "", False, "F")
        clsCargo = Nothing
        Return Msg1
    End Function

    ''' <summary>Re-creates on this invoice a payment that was made on the delivery note it invoices.</summary>
    Private Function CreaAbonoXRemision(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Cliente As String, ByVal Documento As String, ByVal ConceptoAbono As String, ByVal Fecha As Date, ByVal FechaVenc As Date, ByVal Monto As Double, ByVal Vendedor As String) As String
        ' The payment takes this invoice's serie-folio as its reference and the Documento passed
        ' in as its document, at the amount, dates and seller given.
        Dim clsAbono As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        Msg1 = clsAbono.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoAbono, txtUsuario.Texto, Cliente, Vendedor, Fecha, FechaVenc, True, Monto, txtSerie.Texto & "-" & txtFolio.Texto, Documento, "", 0, False, False, "A", 0, False, "", "", False, "F")
        clsAbono = Nothing
        Return Msg1
    End Function

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        ' The customer picker is late-bound; a chosen key goes into the box, and focus returns
        ' there so that leaving the box runs DatosCliente.
        Dim mostrar As Object = Tardio("clsClientes.clsClientes")
        With mostrar
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        mostrar = Nothing
        txtCliente.Enfoca()
    End Sub

    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        ' Opening the customer editor needs permission 1102. An empty key sends focus back, and a
        ' key with no name loaded means the customer was not found.
        If Acceso.Acceso(1102, True, "") = False Then Exit Sub
        If Len(txtCliente.Texto) = 0 Then txtCliente.Enfoca() : Exit Sub
        If Len(txtNombreCliente.Texto) = 0 Then Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True) : txtCliente.Enfoca() : Exit Sub

        Dim oCte As Object = Tardio("clsClientes.clsClientes")
        oCte.EditarCliente(txtCliente.Texto, False)
    End Sub

    ''' <summary>Loads the customer's name, price list, seller, status and credit terms (as the delivery note form does).</summary>
    Private Sub DatosCliente()
        ' Loads the customer row by key and sets the name, price list, seller and status check,
        ' plus the credit panel when receivables apply; any error ends in a message box with its
        ' text.
        Try
            If Len(txtCliente.Texto) = 0 Then
                btnCliente.Enabled = False
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                Exit Sub
            End If

            Dim oData As New clsConexiones.clsConexiones
            Dim cnSIAC As New SqlConnection
            ' When Conexion does not open the connection, the query below throws and the Catch
            ' shows the error.
            oData.Conexion(cnSIAC)
            Dim Cmd As New SqlCommand("SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, STATUS, PRECIO, VENDEDOR FROM CLIENTES WHERE CLAVE=@Clave", cnSIAC)
            Cmd.Parameters.AddWithValue("@Clave", txtCliente.Texto)
            Dim tbl As New DataTable
            tbl.Load(Cmd.ExecuteReader())
            cnSIAC.Close()

            ' An unknown key clears the name and hides the credit and receivables controls.
            If tbl.Rows.Count = 0 Then
                modFacturas.Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                lblContado.Visible = False
                txtNombreCliente.Texto = ""
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                txtSaldo.Visible = False
                Exit Sub
            End If

            With tbl.Rows(0)
                txtNombreCliente.Texto = .Item("NOMBRE")
                btnCliente.Enabled = True
                txtFechaVencimiento.Fecha = DameFecha()

                ' PRECIO is a 1-based list number, so 3 selects combo index 2, and zero falls back
                ' to the document's LISTA_PRECIOS. A changed index reprices the lines through
                ' cboPrecio_SelectedIndexChanged.
                If .Item("PRECIO") > 0 Then
                    cboPrecio.SelectedIndex = .Item("PRECIO") - 1
                ElseIf LISTA_PRECIOS > 0 Then
                    cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
                End If

                If txtVendedor.Visible = True Then
                    txtVendedor.Texto = .Item("VENDEDOR")
                End If

                ' Any status but A disables Aceptar and stops before the credit data; S and C also
                ' explain why, while other letters only disable the button.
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

                ' The credit panel needs receivables on both globally and for this document;
                ' otherwise the cash discount applies.
                If gloAfectarCxC And AfectaCxC Then
                    lblContado.Visible = True
                    Dim CLIENTE_CREDITO As Boolean = .Item("CREDITO")
                    panelCredito.Visible = CLIENTE_CREDITO
                    lblDiasCredito.Visible = CLIENTE_CREDITO
                    txtDiasCredito.Visible = CLIENTE_CREDITO
                    txtFechaVencimiento.Visible = CLIENTE_CREDITO
                    If CLIENTE_CREDITO Then
                        lblContado.Text = "CLIENTE DE CREDITO"
                        txtDiasCredito.Texto = .Item("DIAS_CREDITO")
                        btnAnalisisCxC.Visible = True
                        txtlimCredito.Valor = .Item("LIM_CREDITO")
                        txtSaldoTotal.Valor = .Item("SALDO")
                        ' Available credit is limit minus balance, floored at 0: a limit of 5000
                        ' and a balance of 6200 give -1200, shown as 0.
                        txtMontoMax.Valor = .Item("LIM_CREDITO") - .Item("SALDO")
                        If txtMontoMax.Valor < 0 Then txtMontoMax.Valor = 0
                        ' The due date is the invoice date plus the customer's days;
                        ' txtDiasCredito_txtLostFocus recomputes it when the days are edited.
                        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)
                        txtDescuentoGeneral.Valor = .Item("DESCTO_CREDITO")
                    Else
                        txtDescuentoGeneral.Valor = .Item("DESCTO_CONTADO")
                        lblContado.Text = "CLIENTE DE CONTADO"
                        txtDiasCredito.Texto = 0
                    End If
                Else
                    txtDescuentoGeneral.Valor = .Item("DESCTO_CONTADO")
                End If
                ErrorProvider1.Clear()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        ' Doctos holds the document types in the order of the combo items.
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        ' Every change of document reloads the serie, folio, flags and price list from DEF_DOCTOS
        ' and SERIES.
        CargaComportamiento(Concepto)
    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        ' Another price list reprices every line.
        CambiaPrecios()
    End Sub

    Private Sub cboDocumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboDocumento.KeyPress, cboPrecio.KeyPress
        ' Enter moves on like Tab.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Val turns an empty or non-numeric entry into 0, which puts the due date on the invoice date
    ''' itself.
    ''' </summary>
    Private Sub txtDiasCredito_txtLostFocus() Handles txtDiasCredito.txtLostFocus
        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, Val(txtDiasCredito.Texto))
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ' A new invoice opens in a fresh window, as the purchase form does.
        Dim Nueva As New frmFacturasVidrios
        Nueva.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stamps the saved invoice through 003's clsTimbrado with its lines and totals, as frmFacturaRemisiones does;
    ''' once stamped the button shows the CFDI.
    ''' </summary>
    Private Sub btnCFDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFDI.Click
        ' The stamping object is late-bound; TardioEnum is given the nested enum and member names
        ' to supply the Factura value.
        Dim Fact As Object = Tardio("clsCFDI.clsTimbrado")
        Fact.Serie = txtSerie.Texto
        Fact.Folio = txtFolio.Texto
        Fact.Cliente = txtCliente.Texto
        Fact.TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "Factura")
        ' Once stamped, the button reads Ver CFDI and the click only asks for it to be shown,
        ' skipping the line table.
        If btnCFDI.Text = "Ver CFDI" Then
            Fact.Ver = True
            Fact.MostrarVidrios()
            Exit Sub
        End If

        Dim dtPartidas As New DataTable
        ' The column names and the value order in Rows.Add must match one for one. Grid PRECIO
        ' fills PRECIONETO, DESCUENTO fills DESCTO and PREC_DESC fills PRECIOCONDESC, while
        ' PRECIOSINIMP is always 0.
        For Each Columna As String In {"CODIGO", "CANTIDAD", "UMEDIDA", "DESCRIPCION", "PRECIONETO", "PRECIOSINIMP", "SUBTOTAL", "DESCTO", "%DESCTO", "IEPS", "IVA", "TOTAL", "%IEPS", "%IVA", "PRECIOCONDESC", "TIPO", "ALTO", "ANCHO", "MTS"}
            dtPartidas.Columns.Add(Columna)
        Next
        For I As Integer = 0 To Grid.Rows.Count - 1
            ' Rows without a description are left out of the table.
            If Len(Grid(Grid.Columns("DESCRIPCION").Index, I).Value) = 0 Then Continue For
            ' Renglon is a fresh copy on each pass, so the lambda reads this row and not a shared
            ' loop variable.
            Dim Renglon As Integer = I
            ' Valor reads a numeric cell: Nothing becomes 0 and text goes through Val, so 12.5
            ' stays 12.5 and an empty text gives 0.
            Dim Valor = Function(Columna As String) Val(If(Grid(Grid.Columns(Columna).Index, Renglon).Value, 0).ToString)
            dtPartidas.Rows.Add(Grid(Grid.Columns("CODIGO").Index, I).Value, Valor("CANTIDAD"), Grid(Grid.Columns("UMED").Index, I).Value, _
                                Grid(Grid.Columns("DESCRIPCION").Index, I).Value, Valor("PRECIO"), 0, Valor("SUBTOTAL"), Valor("DESCUENTO"), Valor("%DESCTO"), _
                                Valor("IEPS"), Valor("IVA"), Valor("TOTAL"), Valor("%IEPS"), Valor("%IVA"), Valor("PREC_DESC"), _
                                If(Grid(Grid.Columns("TIPO").Index, I).Value, "").ToString, Valor("ALTO"), Valor("ANCHO"), Valor("MTS"))
        Next

        If Len(txtObservaciones.Text) > 0 Then Fact.Observaciones = txtObservaciones.Text
        With Fact
            .FacturaPeriodo = False
            .Vendedor = txtVendedor.Texto
            .FechaVenc = ""
            .ListaPrecio = cboPrecio.SelectedIndex + 1
            .Subtotal = txtSubTotal.Valor.ToString
            .Descuento = txtDescuento.Valor.ToString
            .IVA = txtIVA.Valor.ToString
            .IEPS = txtIEPS.Valor.ToString
            .Total = txtTotal.Valor.ToString
            .dtPartidas = dtPartidas
            .MostrarVidrios()
            ' Ok after the stamping dialog switches the button to viewing.
            If .Ok Then btnCFDI.Text = "Ver CFDI"
        End With
    End Sub

    ''' <summary>Prints the saved invoice on its format (frmRuta) through the print library, or shows its CFDI once stamped.</summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' With the print button relabelled Ver CFDI, it sets the CFDI button's text first so that
        ' btnCFDI_Click takes its view-only path.
        If btnImprimir.Text = "&Ver CFDI" Then
            btnCFDI.Text = "Ver CFDI"
            btnCFDI_Click(sender, e)
        Else
            ImprimeDocumento(frmRuta.tipoDocumento.Facturas, "FACTURAS", txtSerie.Texto, txtFolio.Texto, "Impresión de Factura")
        End If
    End Sub

    ''' <summary>
    ''' Cancels the invoice. POS-ticket invoices and counter-customer (MOSTR) invoices take their
    ''' own routines. Any other has its links, stock, header status, receivables charge and cash
    ''' income reversed in one transaction, and only a successful commit updates the screen and
    ''' starts the remote syncs.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim oCxC As Object
        Dim IdMovCardex As Long

        ' No is the default button, so Enter alone keeps the invoice.
        If MsgBox("¿Deseas cancelar la Factura?", MsgBoxStyle.YesNo + vbQuestion + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' All four markers in the observations mark an invoice made from a POS ticket, which
        ' CancelaTicket handles on its own.
        If InStr(txtObservaciones.Text, "ID:") > 0 And InStr(txtObservaciones.Text, "CAJA:") > 0 And InStr(txtObservaciones.Text, "[") > 0 And InStr(txtObservaciones.Text, "]") > 0 Then
            Call CancelaTicket(txtObservaciones.Text)
            Exit Sub
        End If

        If txtCliente.Texto = "MOSTR" Then
            CancelaFacturaMostrador()
            Exit Sub
        End If

        ' With receivables off there are no checks, oCxC stays Nothing and IdMovCardex stays 0;
        ' the later cancel call tests the same flag.
        If gloAfectarCxC = False Then GoTo Saltar
        oCxC = Tardio("clsCxC.clsCxC")

        If AfectaCxC = True Then
            If lblContado.Text <> "CONTADO" Then
                ' A credit invoice with payments applied cannot be cancelled until those payments
                ' are.
                If Abonos <> 0 Then
                    MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Looks the charge up by customer, serie-folio and concept-folio, the keys
                ' CreaCargo gave it: serie A, folio 15 and concept FAC give A-15 and FAC-15. A
                ' miss only warns, and the cancel goes on with Id 0.
                IdMovCardex = oCxC.ValidaMovimientoCxC(txtCliente.Texto, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto)
                If IdMovCardex > 0 Then

                Else
                    MsgBox("No se encontró el registro de CxC")
                End If
            End If
        End If
Saltar:
        'Procesar los movimientos de cancelacion
        Dim oConSQL_Local As New clsConexiones.clsConexiones
        Dim CnLocal As New SqlClient.SqlConnection

        If oConSQL_Local.Conexion(CnLocal) = False Then Exit Sub

        Dim TransLocal As SqlClient.SqlTransaction
        ' All the steps below share this transaction; the Catch rolls back every one of them.
        TransLocal = CnLocal.BeginTransaction("COMPRA")

        Dim MsgCancelaCxC As String = ""
        Try
            Dim Dtb As New DataTable
            Dim Sqlstring As String = ""
            'Cancelar Documentos
            If strTipo = "P" Then
                ' For an invoice made from orders (strTipo P), each line whose REFERENCIA holds an
                ' order line ID gives its quantity back to ENLAZADOS and to the product's
                ' PENDXSURTIR, the reverse of ActualizaPartida.
                Dtb = oConSQL_Local.LeerSQLAtomico("SELECT CODIGO, CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", CnLocal, TransLocal)

                Dim RowRall As DataRow
                For Each RowRall In Dtb.Rows
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE PEDIDOS_PART SET ENLAZADOS=ENLAZADOS - " & RowRall("CANTIDAD") & " WHERE ID=" & RowRall("REFERENCIA"), CnLocal, TransLocal)
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE INVENTARIO SET PENDXSURTIR=PENDXSURTIR + " & RowRall("CANTIDAD") & " WHERE CODIGO='" & Replace(RowRall("CODIGO").ToString(), "'", "''") & "'", CnLocal, TransLocal)

                Next
            ElseIf strTipo = "C" Then
                ' For an invoice made from quotes (strTipo C), only the quote line's ENLAZADOS is
                ' lowered.
                Dtb = oConSQL_Local.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM COTIZACIONES_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", CnLocal, TransLocal)

                Dim RowRall As DataRow
                For Each RowRall In Dtb.Rows
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE COTIZACIONES_PART SET ENLAZADOS=ENLAZADOS - " & RowRall("CANTIDAD") & " WHERE ID=" & RowRall("REFERENCIA"), CnLocal, TransLocal)
                Next
            End If

            If gloAfectarInventario = True Then
                Dim oMov_Local As New clsMinv.clsMinv
                Dim Costo As Double
                Dim Precio As Double

                oMov_Local.Inicializa(True, False)
                oMov_Local.CostoPromedio = AfectaCtoPromedio
                oMov_Local.UltimoCosto = AfectaUltCosto

                Dim k As Integer
                For k = 0 To Grid.Rows.Count - 1
                    ' The loop stops at the first row whose CANTIDAD is empty.
                    If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, k).Value) = 0 Then Exit For

                    ' Each line's cost is looked up against the invoice's concept-folio document.
                    Costo = oMov_Local.DameCostoPartida(Grid.Item(Grid.Columns("CODIGO").Index, k).Value, Concepto & "-" & txtFolio.Texto, CnLocal, TransLocal)
                    ' When Paper is False the grid price goes through PrecioMENOSIVA with the
                    ' line's %IEPS and %IVA; when Paper is True it is taken as it is.
                    If Paper = False Then
                        Precio = PrecioMENOSIVA(Grid.Item(Grid.Columns("PRECIO").Index, k).Value, Grid.Item(Grid.Columns("%IEPS").Index, k).Value, Grid.Item(Grid.Columns("%IVA").Index, k).Value)
                    ElseIf Paper = True Then
                        Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, k).Value)
                    End If

                    oMov_Local.AddPartida("F", Grid.Item(Grid.Columns("CODIGO").Index, k).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, k).Value, Costo, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, "C_" & Concepto, txtFolio.Texto, True, False, "MATRIZ", "", False, "", 0)
                Next

                ' The collected lines post as an entry under C_ plus the concept, in the same
                ' transaction.
                oMov_Local.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, CnLocal, TransLocal, False, True)

                oMov_Local = Nothing
            End If
            ' The header is marked C by serie and folio, with apostrophes doubled inside the
            ' literals.
            Sqlstring = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO='" & Replace(txtFolio.Texto, "'", "''") & "'"
            oConSQL_Local.EjecutaSQLAtomico(Sqlstring, CnLocal, TransLocal)

            ' Because the charge is cancelled inside the transaction, a later failure rolls it
            ' back too; its message decides the remote sync after the commit.
            If AfectaCxC = True AndAlso gloAfectarCxC = True Then MsgCancelaCxC = oCxC.CancelaMovimientoCxCAtomico(IdMovCardex, CnLocal, TransLocal, "")

            'Afectar Formas de Pago
            If lblContado.Text = "CONTADO" And FormaPago = True Then
                Dim oFP As New clsFormasPago.clsIngresos
                ' A cash sale with payment forms gets its total back as a negative EFECT outflow.
                oFP.GrabaIngreso(0, "EFECT", -txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Egreso, False, CnLocal, TransLocal)
                oFP = Nothing
            End If

            TransLocal.Commit()
            CnLocal.Close()
        Catch ex As Exception
            ' A rollback that itself fails is logged to the console; both paths close the
            ' connection and report the first error.
            Try
                TransLocal.Rollback()
                CnLocal.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                CnLocal.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        lblCancelado.Visible = True
        btnCancelar.Enabled = False

        Mensaje.Mensaje("Factura cancelado con éxito.", "", True, False, True)

        Dim oProc As New clsProcedures.clsProcedures

        ' Runs only after the commit has succeeded.
        oProc.EnviarExistenciasCloud()


        oProc = Nothing

        ' The remote charge is cancelled only when the local cancel returned exactly this text and
        ' both cloud flags are on. A remote connection failure just shows a message and leaves the
        ' local cancellation in place.
        If MsgCancelaCxC = "Movimiento cancelado con éxito." Then
            'Actualizar CxC a la nube
            If gloCLOUDCxC = True And gloCLOUDRegistroCxC = True Then

                Dim oCloudSyncSap As New clsSyncRenreRo.clsSyncRenreRo
                Dim oMsgError As New clsSyncRenreRo.clsMensaje

                oMsgError = oCloudSyncSap.CancelaCargoCxC(txtSerie.Texto & "-" & txtFolio.Texto, "")
                If oMsgError.Mensaje = "No es posible conectar con el servidor remoto" Then
                    Mensaje.Mensaje("Error al enviar movimiento a CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                End If

                oCloudSyncSap = Nothing
            End If
        End If

        Exit Sub


    End Sub

    Private Sub frmFacturasVidrios_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '-------------------------
        '   SCAN DE PRECIOS
        '-------------------------
        If e.KeyCode = Keys.F3 Then
            ' F3 is swallowed and presses Aceptar.
            e.Handled = True
            btnAceptar.PerformClick()

        End If
        '-------------------------
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        MeteTicket()
    End Sub

    ''' <summary>
    ''' Loads into PromoKitt the active KITTS policies linked to at least one document, when
    ''' PROMOCIONESFACT is set in Conf.ini. Index 0 of PromoKitt, of each Contenido and of each
    ''' Doctos stays empty and data starts at 1, so two accepted policies give PromoKitt slots 0 to
    ''' 2, with 1 and 2 filled.
    ''' </summary>
    Private Sub CargaPoliticasKitts()
        Dim Leer As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim reg As DataRow
        Dim regD As DataRow
        Dim regP As DataRow
        Dim Dts, DtsTKitt As DataTable
        Dim SQL, SQLDocto As String
        Dim AuxKitt As Integer
        Dim indice As Integer
        Dim iRenDocto As Integer
        Dim FechaIv As DateTime
        Dim FechaFv As DateTime
        Dim FechaPos As DateTime
        Dim UsaKitt As Boolean
        ' The INI value is converted from text to Boolean; a missing key falls back to False.
        UsaKitt = ObtenerDatosIni(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)

        If UsaKitt = False Then
            Exit Sub
        End If

        Call Leer.Conexion(Conexion)
        Try
        Dts = New DataTable
        DtsTKitt = New DataTable
        AuxKitt = 0
        ' A policy linked to several documents is read once.
        SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " &
              " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA  FROM         dbo.POLITICAS" &
              " WHERE EXISTS (SELECT * FROM dbo.POL_DOCTOS WHERE dbo.POLITICAS.CLAVE = dbo.POL_DOCTOS.CLAVE_POL)" &
              " AND dbo.POLITICAS.TIPOPOLITICA='KITTS' " &
              " AND dbo.POLITICAS.STATUS = 'A'"
        Dts = Leer.LeerSQL(SQL, Conexion)
        ReDim PromoKitt(0)
        AuxKitt = 0
        If Dts.Rows.Count > 0 Then
            For Each reg In Dts.Rows
                ' A policy with VIGENCIA checked is kept only while the POS date lies between
                ' FECHAI and FECHAF, both ends included; a policy without VIGENCIA is always kept.
                If reg("VIGENCIA") = True Then
                    FechaIv = reg("FECHAI")
                    FechaFv = reg("FECHAF")
                    FechaPos = DameFechaPOS()
                    'VIGENCIA
                    If FechaIv <= FechaPos And FechaFv >= FechaPos Then
                    Else
                        GoTo Continuar_Con_Siguiente
                    End If
                End If
                AuxKitt = AuxKitt + 1
                ' Each accepted policy grows the array by one, keeping the earlier entries.
                ReDim Preserve PromoKitt(AuxKitt)
                PromoKitt(AuxKitt).Clave = reg("CLAVE")
                PromoKitt(AuxKitt).Vigencia = reg("VIGENCIA")
                PromoKitt(AuxKitt).FechaI = reg("FECHAI")
                PromoKitt(AuxKitt).FechaF = reg("FECHAF")
                PromoKitt(AuxKitt).PrecioOferta = reg("PRECIO_OFERTA")

                'Capturamos los componentes de la kitt  la politica y precios.
                indice = 0
                SQL = "SELECT CODIGO, CANTIDAD, PRECIO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(reg("CLAVE").ToString, "'", "''") & "'"
                DtsTKitt = Leer.LeerSQL(SQL, Conexion)
                If DtsTKitt.Rows.Count > 0 Then
                    ' Contenido is sized to the number of component rows and filled from index 1
                    ' up, so three components give slots 0 to 3.
                    ReDim Preserve PromoKitt(AuxKitt).Contenido(DtsTKitt.Rows.Count)
                End If
                For Each regD In DtsTKitt.Rows
                    indice = indice + 1
                    PromoKitt(AuxKitt).Contenido(indice).Codigo = regD("CODIGO")
                    PromoKitt(AuxKitt).Contenido(indice).Cantidad = regD("CANTIDAD")
                    PromoKitt(AuxKitt).Contenido(indice).Precio = regD("PRECIO")
                Next

                'Capturamos los doctos que aceptan la prom0ci0n.
                iRenDocto = 0
                SQLDocto = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(reg("CLAVE").ToString, "'", "''") & "'"
                DtsTKitt = Leer.LeerSQL(SQLDocto, Conexion)
                If DtsTKitt.Rows.Count > 0 Then
                    ' Doctos follows the same 1-based layout and holds the document keys that
                    ' accept the policy.
                    ReDim Preserve PromoKitt(AuxKitt).Doctos(DtsTKitt.Rows.Count)
                End If
                For Each regP In DtsTKitt.Rows
                    iRenDocto = iRenDocto + 1
                    PromoKitt(AuxKitt).Doctos(iRenDocto) = regP("CLAVE_DOCTO")
                Next
Continuar_Con_Siguiente:
            Next
        End If
        Finally
            ' The connection closes even when a read fails; the error itself still propagates to
            ' the caller.
            Conexion.Close()
        End Try
    End Sub

    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        ' Every apostrophe typed into a grid cell editor becomes a hyphen.
        If e.KeyChar = "'" Then
            e.KeyChar = "-"
        End If
    End Sub

    ''' <summary>
    ''' Fills the document combo with the VENTAS/FACTURAS documents the user may make, then selects
    ''' the default one, which loads its behaviour through the combo's change event.
    ''' </summary>
    Private Sub CargarConf()
        Dim i As Integer
        Dim Conex As New clsConexiones.clsConexiones
        Dim ConexionAccesos As New SqlClient.SqlConnection
        Dim RegD As DataRow
        Dim DTS As DataTable
        Tipo = "VENTAS"
        Familia = "FACTURAS"

        If Conex.Conexion(ConexionAccesos) = False Then
            Exit Sub
        End If


        DTS = New DataTable
        ' Documents are listed by ID when DEF_DOCTOS has that column, otherwise by CLAVE.
        If Conex.ExisteColumna("ID", "DEF_DOCTOS") Then
            DTS = Conex.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='FACTURAS' ORDER BY ID", ConexionAccesos)
        Else
            DTS = Conex.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='FACTURAS' ORDER BY CLAVE", ConexionAccesos)
        End If

        Me.cboDocumento.Items.Clear()
        For Each RegD In DTS.Rows
            ' The permission number is 859 plus the row's position among all rows read: the first
            ' row checks 859 and the third checks 861, whether or not earlier rows were allowed.
            If Acceso.Acceso(858 + i + 1, False, "") = True Then
                Me.cboDocumento.Items.Add(RegD(1))
                ' Doctos is written at the index of the item just added, which keeps each combo
                ' index and its Doctos entry aligned for cboDocumento_SelectedIndexChanged.
                Doctos(Me.cboDocumento.Items.Count - 1).Clave = RegD(0)
                Doctos(Me.cboDocumento.Items.Count - 1).Descripcion = RegD(1)
            End If
            i = i + 1
        Next

        Concepto = ""
        ' Selecting the default in the combo fires cboDocumento_SelectedIndexChanged; a default
        ' the user may not make is not in the combo and stays unselected.
        Concepto = Conex.BuscaDefault(Tipo, Familia, ConexionAccesos)
        ConexionAccesos.Close()

        For i = 0 To Me.cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                Me.cboDocumento.SelectedIndex = i
                Exit For
            End If
        Next

        ' Without a default, Aceptar is disabled; with a default but no allowed document, every
        ' capture control is disabled as well.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            If Me.cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.", MsgBoxStyle.OkOnly)
                btnAceptar.Enabled = False
                txtFecha.Enabled = False
                txtCliente.Enabled = False
                cboPrecio.Enabled = False
                cboElaboracion.Enabled = False
                Grid.Enabled = False
                txtVendedor.Enabled = False
                txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If
        End If

    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Dim CODIGO As String
        If Editar = True Then
            If (Grid.CurrentRow.Index >= 0) Then
                CODIGO = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the end of each grid edit by column. Moving the cursor is left to tmrPosicionar
    ''' through Renglon, Columna and IniciarEdicion, since changing the current cell inside
    ''' CellEndEdit raises a reentrancy error. Any exception is swallowed, leaving the line as it
    ''' stands.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim CODIGO As String
        Dim Cantidad As Double
        Dim Existencia As Double
        Try

            NoCortar = True
            If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then

                'Evaluación de Cantidad editada en el Grid.
                'Validamos que la cantidad no sea 0.
                If CDbl(Grid(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    ' A zero quantity is refused: the line is recalculated and the cursor goes
                    ' back to the same cell.
                    Mensaje.Mensaje("La cantidad no debe ser 0.", "", True, False, True)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    Calculos(e.RowIndex)
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If

                'Validamos si en el campo Cantidad hay más de 6 digitos en cuyo caso tomamos el código de barras para interpretarlo como la cantidad correspondiente con @ y neto del producto.
                If Len(CStr(Grid(e.ColumnIndex, e.RowIndex).Value)) > 6 And NoCortar = False Then
                    Dim CodigoLocal As String
                    CodigoLocal = Grid(e.ColumnIndex, e.RowIndex).Value
                    CODIGO = CodigoLocal
                    Grid(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value = CodigoLocal
                    GoTo Acceso
                End If
                'Validamos si en el campo Cantidad hay más de 1 digitos en cuyo caso ninguna venta es de un digito.
                'En dicho caso obtenemos la existencia.
                Try
                    ' A quantity of two or more characters on a line that has a description
                    ' re-reads the stock and jumps to the stock check, so 12 is checked against
                    ' stock while 5 goes straight to Calculos. A failed stock read is ignored.
                    If Len(Grid(e.ColumnIndex, e.RowIndex).Value) > 1 Then
                        If Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then

                            Existencia = DameExistencia(Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value)
                            GoTo Validacion_Existencia

                        End If
                    End If
                Catch exExistencia As Exception

                End Try
                Calculos(e.RowIndex)

                ' After a plain quantity the cursor moves one column right on the same row.
                Renglon = e.RowIndex
                Columna = Grid.Columns(e.ColumnIndex).Index + 1
                tmrPosicionar.Enabled = True

            ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then

                CODIGO = Grid(e.ColumnIndex, e.RowIndex).Value
                'Evaluación de código editado en el Grid.

                If CODIGO = "" Then Exit Sub
                ' The code is stored in upper case before the look-up.
                CODIGO = CODIGO.ToUpper
                Grid(e.ColumnIndex, e.RowIndex).Value = CODIGO
Acceso:

                Dim Conex As New clsConexiones.clsConexiones
                Dim Conexion As New SqlClient.SqlConnection

                If Conex.Conexion(Conexion) = False Then
                    Exit Sub
                End If

                Dim MultiMonedaCapturar As Boolean
                ' With MONEDA set in Conf.ini, the look-up also brings the product's MONEDA
                ' column.
                MultiMonedaCapturar = ObtenerDatosIni(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Conf.ini", "DATOS", "MONEDA", False)

                Dim reg As DataRow
                If MultiMonedaCapturar = False Then
                    ' The combo text of the selected price list serves as the column name, and the
                    ' same text reads the price back from the row.
                    reg = Conex.BuscaCodigo(CODIGO, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA," & cboPrecio.Text & ", TIPO ", Conexion)
                Else
                    reg = Conex.BuscaCodigo(CODIGO, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA," & cboPrecio.Text & ", TIPO, MONEDA ", Conexion)
                End If
                Conexion.Close()

                ' A DBNull first column means the code was not found: the line is emptied,
                ' recalculated to zeros and the cursor returns to the code cell.
                If reg(0) Is System.DBNull.Value Then
                    Mensaje.Mensaje("Código desconocido", "", True, False, True)
                    Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                    Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                    Grid(Grid.Columns("PRECIO").Index, e.RowIndex).Value = 0
                    Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = 0
                    Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = 0
                    Calculos(e.RowIndex)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Conexion.Close()
                    Exit Sub
                Else
                    If ExisteColumnaEquivalencia("EQUIVALENCIA", reg) Then
                        ' When the look-up row has EQUIVALENCIA, that value replaces the quantity.
                        Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = reg("EQUIVALENCIA")
                    End If
                    Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value = reg("CODIGO")
                    Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = reg("DESCRIPCION")

                    Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = reg("P_IVA")
                    Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = reg("P_IEPS")
                    Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = reg("TIPO")
                    ' Height, width and meters start at 0 (as CargaRemisionesXDia fills them): a glass line ("V", "T")
                    ' takes them next, and every line saves them.
                    For Each Medida As String In New String() {"ALTO", "ANCHO", "MTS"}
                        If Grid(Grid.Columns(Medida).Index, e.RowIndex).Value Is Nothing Then Grid(Grid.Columns(Medida).Index, e.RowIndex).Value = 0.0
                    Next
                    Dim PrecioLocal As Double
                    ' The price passes through text on its way to Double.
                    PrecioLocal = reg(cboPrecio.Text).ToString


                    ' With chkIVA visible, prices are stored without IVA: 116 at 16% becomes 100.
                    If chkIVA.Visible = True Then
                        PrecioLocal = PrecioLocal / (1 + (reg("P_IVA") / 100))
                    End If
                    Grid(Grid.Columns("PRECIO").Index, e.RowIndex).Value = PrecioLocal

                    Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = reg("UMEDIDA").ToString

                    Existencia = reg("EXISTENCIA")


                    'Validación de existencia. 
Validacion_Existencia:

                    ' Stock is checked only when inventory is affected, negatives are not allowed
                    ' and the line's TIPO is not S. Stock 3 against quantity 5 stops here and
                    ' sends the cursor to CANTIDAD.
                    If gloAfectarInventario And Not gloPermitirNegativos And Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value <> "S" Then

                        Cantidad = Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value

                        If Cantidad > Existencia Then
                            Mensaje.Mensaje("La existencia (" & Existencia & ") es menor que la cantidad que se desea facturar (" & Cantidad & ").", "", True, False, True)
                            Renglon = e.RowIndex
                            Columna = Grid.Columns("CANTIDAD").Index
                            tmrPosicionar.Enabled = True
                            Exit Sub
                        End If

                    End If
                    ' Reached only when the stock check passed or did not apply.
                    Calculos(e.RowIndex)

                    Dim MontoRetailxNordavio As Boolean
                    MontoRetailxNordavio = ObtenerDatosIni(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Conf.ini", "DATOS", "NORDAVIO", False)
                    ' The next cell is chosen in this order: UMED when NORDAVIO is set, then
                    ' PRECIO when prices are editable, then %DESCTO, otherwise CANTIDAD of the
                    ' next row.
                    If MontoRetailxNordavio = True Then
                        Columna = Grid.Columns("UMED").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    ElseIf MODIFICAR_PRECIOS Then
                        Columna = Grid.Columns("PRECIO").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    ElseIf CapturarDesctoPartidas Then
                        Columna = Grid.Columns("%DESCTO").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    Else
                        Renglon = e.RowIndex + 1
                        Columna = Grid.Columns("CANTIDAD").Index
                        tmrPosicionar.Enabled = True
                    End If
                End If

            ElseIf Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then

                ' A new price recalculates the line, then the cursor goes to %DESCTO when line
                ' discounts are captured, or else to the next row's CANTIDAD.
                Calculos(e.RowIndex)
                If CapturarDesctoPartidas Then
                    Columna = Grid.Columns("%DESCTO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If

            ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
                Calculos(e.RowIndex)
                ' With several discounts the cursor walks %DESCTO, %DESCTO2 and %DESCTO3 before
                ' the next row; otherwise it goes straight to the next row's CANTIDAD.
                If VariosDescuentos = True Then
                    Columna = Grid.Columns("%DESCTO2").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If

            ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO2" Then
                ' %DESCTO2 always continues to %DESCTO3.
                Calculos(e.RowIndex)
                IniciarEdicion = True
                Columna = Grid.Columns("%DESCTO3").Index
                tmrPosicionar.Enabled = True

            ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO3" Then
                Calculos(e.RowIndex)
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "UMED" Then
                ' After the unit the cursor follows the same order as after a product: PRECIO,
                ' then %DESCTO, then the next row.
                Calculos(e.RowIndex)
                If MODIFICAR_PRECIOS Then
                    Columna = Grid.Columns("PRECIO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                ElseIf CapturarDesctoPartidas Then
                    Columna = Grid.Columns("%DESCTO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If
            ElseIf Grid.Columns(e.ColumnIndex).Name = "ALTO" Or Grid.Columns(e.ColumnIndex).Name = "ANCHO" Then
                ' A glass line's height and width give its meters and amounts (Calculos).
                Calculos(e.RowIndex)
            End If
        Catch EX As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies one document's DEF_DOCTOS flags into form fields that the grid, save and cancel code
    ''' read. An empty concept or no connection changes nothing, and a missing row disables Aceptar.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        Dim Leer As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim reg As DataRow
        Dim dtsql As DataTable
        Dim SQL As String

        If Concepto = "" Then
            Exit Sub
        End If

        If Leer.Conexion(Conexion) = False Then
            Exit Sub
        End If

        SQL = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC," &
        " COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, " &
        " CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE " &
        " FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        dtsql = Leer.LeerSQL(SQL, Conexion)

        ' An unknown concept leaves the earlier settings in place, except that Aceptar is
        ' disabled.
        If dtsql.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            Conexion.Close()
            Exit Sub
        Else
            btnAceptar.Enabled = True
        End If
        ' The user shown comes from the session and is reset with every change of document.
        txtUsuario.Texto = GlobalUsuario

        reg = dtsql.Rows(0)
        Me.Text = "[" & Concepto & "] " & reg("CONCEPTO")
        txtSerie.Texto = reg("SERIE")
        CapturarDesctoCabeza = reg("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = reg("CAPTURA_DESC_PART")
        AfectaCxC = reg("AFECTA_CXC")
        auxAfectaCxC = AfectaCxC
        ' ConceptoCxC is refreshed only for documents that affect receivables; for others it keeps
        ' its earlier value.
        If AfectaCxC = True Then
            ConceptoCxC = reg("CONCEPTOCXCP")
        End If
        AfectaCtoPromedio = reg("COSTO_PROMEDIO")
        AfectaUltCosto = reg("ULTIMO_COSTO")

        CapturaVendedor = reg("CAPTURA_VENDEDOR")
        PRECIO_CABEZA = reg("PRECIO_CABEZA")
        MODIFICAR_PRECIOS = reg("MODIFICAR_PRECIOS")
        LISTA_PRECIOS = reg("LISTA_PRECIOS")
        PrecioActual = LISTA_PRECIOS

        txtVendedor.Visible = CapturaVendedor
        lblVendedor.Visible = CapturaVendedor
        lblPrecio.Enabled = PRECIO_CABEZA
        cboPrecio.Enabled = PRECIO_CABEZA
        ' LISTA_PRECIOS is 1-based, so list 2 selects index 1, and a change of index reprices the
        ' lines.
        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
        SePuedeCancelar = reg("CANCELABLE")

        ' The folio shown comes from ACTUAL of the document's serie; a serie missing from SERIES
        ' disables Aceptar.
        dtsql = Leer.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", Conexion)
        Conexion.Close()

        If dtsql.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            txtFolio.Texto = dtsql(0)(0)
        End If
        lblDesctoGeneral.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza

    End Sub

    ''' <summary>
    ''' Returns 0 when no connection opens; a code missing from INVENTARIO raises an error, which
    ''' the caller's Try absorbs.
    ''' </summary>
    Private Function DameExistencia(ByVal Codigo As String) As Double
        Dim Existencia As Double
        Dim Leer As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim dtsql As DataTable

        If Leer.Conexion(Conexion) = False Then
            Exit Function
        End If

        dtsql = New DataTable
        dtsql = Leer.LeerSQL("Select existencia from Inventario where Codigo='" & Replace(Codigo, "'", "''") & "'", Conexion)
        Existencia = dtsql(0)(0)
        Conexion.Close()

        Return Existencia

    End Function

    ''' <summary>
    ''' Cancels a counter-customer invoice. The ticket headers in CABEZAS billed to serie-folio go
    ''' back to status A and unbilled, and the invoice with that REFERENCIA is marked C, so serie B
    ''' and folio 20 match B-20. Stock and receivables are not touched.
    ''' </summary>
    Private Sub CancelaFacturaMostrador()
        Dim tbl As New DataTable
        Dim on2 As New clsConexiones.clsConexiones
        Dim cn2 As New SqlConnection
        If Not on2.Conexion(cn2) Then Exit Sub

        Dim strSql As String
        strSql = "UPDATE CABEZAS SET STATUS='A', FACTURADO=0 WHERE FACTURA='" + Replace(txtSerie.Texto, "'", "''") + "-" + Replace(txtFolio.Texto, "'", "''") + "'"
        on2.EjecutaSQL(strSql, cn2)

        strSql = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE REFERENCIA='" + Replace(txtSerie.Texto, "'", "''") + "-" + Replace(txtFolio.Texto, "'", "''") + "'"
        on2.EjecutaSQL(strSql, cn2)
        cn2.Close()
        btnCancelar.Enabled = False
        MsgBox("Factura del periodo cancelada con éxito")
    End Sub

End Class
